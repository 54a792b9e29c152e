Partial Class MiveViaMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        '      
        'Label_DomeRadar
        '      
        Me.Label_DomeRadar.Size = New System.Drawing.Size(59, 9)
        Me.Label_DomeRadar.TabIndex = 77
        Me.Label_DomeRadar.Text = "Dome Radar"
        '      
        'GroupBox7
        '      
        Me.GroupBox7.Controls.Add(Me.GoTo_Encoder_Value)
        Me.GroupBox7.Controls.Add(Me.ButtonSyncScope)
        Me.GroupBox7.Controls.Add(Me.ButtonPark)
        Me.GroupBox7.Controls.Add(Me.Button_Weather_Protect)
        Me.GroupBox7.Controls.Add(Me.ButtonWindSync)
        Me.GroupBox7.Controls.Add(Me.ButtonHome)
        Me.GroupBox7.Controls.Add(Me.ButtonDerotate)
        Me.GroupBox7.Controls.Add(Me.CheckBox_Map_Standard)
        Me.GroupBox7.Controls.Add(Me.Button_ENC_GoTo)
        Me.GroupBox7.Controls.Add(Me.Label_MapPointStatus)
        Me.GroupBox7.Controls.Add(Me.ButtonGoTo)
        Me.GroupBox7.Controls.Add(Me.Oposite_Position)
        Me.GroupBox7.Controls.Add(Me.CurrentDomeGoToPosition)
        Me.GroupBox7.Controls.Add(Me.Button_ASCOM_Shutter_Open)
        Me.GroupBox7.Controls.Add(Me.ButtonCCW)
        Me.GroupBox7.Controls.Add(Me.ButtonSkyTrack)
        Me.GroupBox7.Controls.Add(Me.Button_ASCOM_Shutter_Stop)
        Me.GroupBox7.Controls.Add(Me.ButtonDomeStop)
        Me.GroupBox7.Controls.Add(Me.Button_ASCOM_Shutter_Close)
        Me.GroupBox7.Controls.Add(Me.ButtonCW)
        Me.GroupBox7.Location = New System.Drawing.Point(216, 6)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(225, 163)
        Me.GroupBox7.TabIndex = 77
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Dome Command"
        '      
        'GroupBox_Shutter_1
        '      
        Me.GroupBox_Shutter_1.Controls.Add(Me.Button_Shuter_1_On)
        Me.GroupBox_Shutter_1.Controls.Add(Me.Button_Shuter_1_Stop)
        Me.GroupBox_Shutter_1.Controls.Add(Me.Button_Shuter_1_Off)
        Me.GroupBox_Shutter_1.Location = New System.Drawing.Point(216, 270)
        Me.GroupBox_Shutter_1.Name = "GroupBox_Shutter_1"
        Me.GroupBox_Shutter_1.Size = New System.Drawing.Size(65, 97)
        Me.GroupBox_Shutter_1.TabIndex = 77
        Me.GroupBox_Shutter_1.TabStop = False
        Me.GroupBox_Shutter_1.Text = "Shutter 1"
        '      
        'TabPage_Sensors
        '      
        Me.TabPage_Sensors.BackColor = System.Drawing.Color.White
        Me.TabPage_Sensors.Controls.Add(Me.GroupBox20)
        Me.TabPage_Sensors.Controls.Add(Me.GroupBox16)
        Me.TabPage_Sensors.Controls.Add(Me.GroupBox15)
        Me.TabPage_Sensors.Controls.Add(Me.GroupBox14)
        Me.TabPage_Sensors.Controls.Add(Me.GroupBox5)
        Me.TabPage_Sensors.Controls.Add(Me.Label28)
        Me.TabPage_Sensors.Location = New System.Drawing.Point(4, 22)
        Me.TabPage_Sensors.Name = "TabPage_Sensors"
        Me.TabPage_Sensors.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage_Sensors.Size = New System.Drawing.Size(447, 373)
        Me.TabPage_Sensors.TabIndex = 1
        Me.TabPage_Sensors.Text = "Sensors"
        '      
        'GroupBox16
        '      
        Me.GroupBox16.Controls.Add(Me.CheckBox_RainSensor)
        Me.GroupBox16.Controls.Add(Me.CheckBox_CloudSensor)
        Me.GroupBox16.Controls.Add(Me.CheckBox_ScopeAtHome)
        Me.GroupBox16.Controls.Add(Me.CheckBox_FreeInput)
        Me.GroupBox16.Controls.Add(Me.CheckBox_ObservSafe)
        Me.GroupBox16.Controls.Add(Me.CheckBox_PowerFailure)
        Me.GroupBox16.Location = New System.Drawing.Point(325, 7)
        Me.GroupBox16.Name = "GroupBox16"
        Me.GroupBox16.Size = New System.Drawing.Size(116, 128)
        Me.GroupBox16.TabIndex = 74
        Me.GroupBox16.TabStop = False
        Me.GroupBox16.Text = "V2 Card Sensors"
        '      
        'CheckBox_RainSensor
        '      
        Me.CheckBox_RainSensor.AutoSize = True
        Me.CheckBox_RainSensor.Location = New System.Drawing.Point(7, 71)
        Me.CheckBox_RainSensor.Name = "CheckBox_RainSensor"
        Me.CheckBox_RainSensor.Size = New System.Drawing.Size(84, 17)
        Me.CheckBox_RainSensor.TabIndex = 74
        Me.CheckBox_RainSensor.Text = "Rain Sensor"
        Me.CheckBox_RainSensor.UseVisualStyleBackColor = True
        '      
        'CheckBox_CloudSensor
        '      
        Me.CheckBox_CloudSensor.AutoSize = True
        Me.CheckBox_CloudSensor.Location = New System.Drawing.Point(7, 53)
        Me.CheckBox_CloudSensor.Name = "CheckBox_CloudSensor"
        Me.CheckBox_CloudSensor.Size = New System.Drawing.Size(89, 17)
        Me.CheckBox_CloudSensor.TabIndex = 74
        Me.CheckBox_CloudSensor.Text = "Cloud Sensor"
        Me.CheckBox_CloudSensor.UseVisualStyleBackColor = True
        '      
        'CheckBox_ScopeAtHome
        '      
        Me.CheckBox_ScopeAtHome.AutoSize = True
        Me.CheckBox_ScopeAtHome.Location = New System.Drawing.Point(7, 90)
        Me.CheckBox_ScopeAtHome.Name = "CheckBox_ScopeAtHome"
        Me.CheckBox_ScopeAtHome.Size = New System.Drawing.Size(101, 17)
        Me.CheckBox_ScopeAtHome.TabIndex = 74
        Me.CheckBox_ScopeAtHome.Text = "Scope At Home"
        Me.CheckBox_ScopeAtHome.UseVisualStyleBackColor = True
        '      
        'CheckBox_FreeInput
        '      
        Me.CheckBox_FreeInput.AutoSize = True
        Me.CheckBox_FreeInput.Location = New System.Drawing.Point(7, 108)
        Me.CheckBox_FreeInput.Name = "CheckBox_FreeInput"
        Me.CheckBox_FreeInput.Size = New System.Drawing.Size(74, 17)
        Me.CheckBox_FreeInput.TabIndex = 74
        Me.CheckBox_FreeInput.Text = "Free Input"
        Me.CheckBox_FreeInput.UseVisualStyleBackColor = True
        '      
        'CheckBox_ObservSafe
        '      
        Me.CheckBox_ObservSafe.AutoSize = True
        Me.CheckBox_ObservSafe.Location = New System.Drawing.Point(7, 34)
        Me.CheckBox_ObservSafe.Name = "CheckBox_ObservSafe"
        Me.CheckBox_ObservSafe.Size = New System.Drawing.Size(108, 17)
        Me.CheckBox_ObservSafe.TabIndex = 73
        Me.CheckBox_ObservSafe.Text = "Observatory Safe"
        Me.CheckBox_ObservSafe.UseVisualStyleBackColor = True
        '      
        'CheckBox_PowerFailure
        '      
        Me.CheckBox_PowerFailure.AutoSize = True
        Me.CheckBox_PowerFailure.Location = New System.Drawing.Point(7, 15)
        Me.CheckBox_PowerFailure.Name = "CheckBox_PowerFailure"
        Me.CheckBox_PowerFailure.Size = New System.Drawing.Size(90, 17)
        Me.CheckBox_PowerFailure.TabIndex = 73
        Me.CheckBox_PowerFailure.Text = "Power Failure"
        Me.CheckBox_PowerFailure.UseVisualStyleBackColor = True
        '      
        'GroupBox15
        '      
        Me.GroupBox15.Controls.Add(Me.Label_DewPoint)
        Me.GroupBox15.Controls.Add(Me.Label32)
        Me.GroupBox15.Controls.Add(Me.Label_Preassure)
        Me.GroupBox15.Controls.Add(Me.Label27)
        Me.GroupBox15.Controls.Add(Me.Label_Humidity)
        Me.GroupBox15.Controls.Add(Me.Label26)
        Me.GroupBox15.Controls.Add(Me.Label_TemperatureHumSensor)
        Me.GroupBox15.Controls.Add(Me.Label25)
        Me.GroupBox15.Controls.Add(Me.Label_TemperatureOutsideDome)
        Me.GroupBox15.Controls.Add(Me.Label23)
        Me.GroupBox15.Controls.Add(Me.Label_TemperatureInDome)
        Me.GroupBox15.Controls.Add(Me.Label9)
        Me.GroupBox15.Controls.Add(Me.Label_CardBatteryPower)
        Me.GroupBox15.Controls.Add(Me.Label31)
        Me.GroupBox15.Controls.Add(Me.Label_CardInternalPower)
        Me.GroupBox15.Controls.Add(Me.Label30)
        Me.GroupBox15.Controls.Add(Me.Label_ShutterBatteryPower)
        Me.GroupBox15.Controls.Add(Me.Label8)
        Me.GroupBox15.Controls.Add(Me.Label_ShutterInternalPower)
        Me.GroupBox15.Controls.Add(Me.Label6)
        Me.GroupBox15.Controls.Add(Me.Label_ShutterLinkStrength)
        Me.GroupBox15.Controls.Add(Me.Label1)
        Me.GroupBox15.Location = New System.Drawing.Point(216, 141)
        Me.GroupBox15.Name = "GroupBox15"
        Me.GroupBox15.Size = New System.Drawing.Size(225, 198)
        Me.GroupBox15.TabIndex = 72
        Me.GroupBox15.TabStop = False
        Me.GroupBox15.Text = "V2 Card Internal Envirovment Sensors"
        '      
        'Label_DewPoint
        '      
        Me.Label_DewPoint.AutoSize = True
        Me.Label_DewPoint.Location = New System.Drawing.Point(150, 174)
        Me.Label_DewPoint.Name = "Label_DewPoint"
        Me.Label_DewPoint.Size = New System.Drawing.Size(19, 13)
        Me.Label_DewPoint.TabIndex = 3
        Me.Label_DewPoint.Text = "??"
        '      
        'Label32
        '      
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(6, 175)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(56, 13)
        Me.Label32.TabIndex = 2
        Me.Label32.Text = "Dew Point"
        '      
        'Label_Preassure
        '      
        Me.Label_Preassure.AutoSize = True
        Me.Label_Preassure.Location = New System.Drawing.Point(150, 161)
        Me.Label_Preassure.Name = "Label_Preassure"
        Me.Label_Preassure.Size = New System.Drawing.Size(19, 13)
        Me.Label_Preassure.TabIndex = 1
        Me.Label_Preassure.Text = "??"
        '      
        'Label27
        '      
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(6, 162)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(48, 13)
        Me.Label27.TabIndex = 1
        Me.Label27.Text = "Pressure"
        '      
        'Label_Humidity
        '      
        Me.Label_Humidity.AutoSize = True
        Me.Label_Humidity.Location = New System.Drawing.Point(150, 148)
        Me.Label_Humidity.Name = "Label_Humidity"
        Me.Label_Humidity.Size = New System.Drawing.Size(19, 13)
        Me.Label_Humidity.TabIndex = 1
        Me.Label_Humidity.Text = "??"
        '      
        'Label26
        '      
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(6, 148)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(47, 13)
        Me.Label26.TabIndex = 1
        Me.Label26.Text = "Humidity"
        '      
        'Label_TemperatureHumSensor
        '      
        Me.Label_TemperatureHumSensor.AutoSize = True
        Me.Label_TemperatureHumSensor.Location = New System.Drawing.Point(150, 135)
        Me.Label_TemperatureHumSensor.Name = "Label_TemperatureHumSensor"
        Me.Label_TemperatureHumSensor.Size = New System.Drawing.Size(19, 13)
        Me.Label_TemperatureHumSensor.TabIndex = 1
        Me.Label_TemperatureHumSensor.Text = "??"
        '      
        'Label25
        '      
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(6, 135)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(131, 13)
        Me.Label25.TabIndex = 1
        Me.Label25.Text = "Temperature Hum. Sensor"
        '      
        'Label_TemperatureOutsideDome
        '      
        Me.Label_TemperatureOutsideDome.AutoSize = True
        Me.Label_TemperatureOutsideDome.Location = New System.Drawing.Point(150, 122)
        Me.Label_TemperatureOutsideDome.Name = "Label_TemperatureOutsideDome"
        Me.Label_TemperatureOutsideDome.Size = New System.Drawing.Size(19, 13)
        Me.Label_TemperatureOutsideDome.TabIndex = 1
        Me.Label_TemperatureOutsideDome.Text = "??"
        '      
        'Label23
        '      
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(6, 122)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(137, 13)
        Me.Label23.TabIndex = 1
        Me.Label23.Text = "Temperature Outside Dome"
        '      
        'Label_TemperatureInDome
        '      
        Me.Label_TemperatureInDome.AutoSize = True
        Me.Label_TemperatureInDome.Location = New System.Drawing.Point(150, 109)
        Me.Label_TemperatureInDome.Name = "Label_TemperatureInDome"
        Me.Label_TemperatureInDome.Size = New System.Drawing.Size(19, 13)
        Me.Label_TemperatureInDome.TabIndex = 1
        Me.Label_TemperatureInDome.Text = "??"
        '      
        'Label9
        '      
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(6, 109)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(110, 13)
        Me.Label9.TabIndex = 1
        Me.Label9.Text = "Temperature In Dome"
        '      
        'Label_CardBatteryPower
        '      
        Me.Label_CardBatteryPower.AutoSize = True
        Me.Label_CardBatteryPower.Location = New System.Drawing.Point(150, 88)
        Me.Label_CardBatteryPower.Name = "Label_CardBatteryPower"
        Me.Label_CardBatteryPower.Size = New System.Drawing.Size(19, 13)
        Me.Label_CardBatteryPower.TabIndex = 1
        Me.Label_CardBatteryPower.Text = "??"
        '      
        'Label31
        '      
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(6, 88)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(98, 13)
        Me.Label31.TabIndex = 1
        Me.Label31.Text = "Card Battery Power"
        '      
        'Label_CardInternalPower
        '      
        Me.Label_CardInternalPower.AutoSize = True
        Me.Label_CardInternalPower.Location = New System.Drawing.Point(150, 74)
        Me.Label_CardInternalPower.Name = "Label_CardInternalPower"
        Me.Label_CardInternalPower.Size = New System.Drawing.Size(19, 13)
        Me.Label_CardInternalPower.TabIndex = 0
        Me.Label_CardInternalPower.Text = "??"
        '      
        'Label30
        '      
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(6, 74)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(100, 13)
        Me.Label30.TabIndex = 0
        Me.Label30.Text = "Card Internal Power"
        '      
        'Label_ShutterBatteryPower
        '      
        Me.Label_ShutterBatteryPower.AutoSize = True
        Me.Label_ShutterBatteryPower.Location = New System.Drawing.Point(150, 61)
        Me.Label_ShutterBatteryPower.Name = "Label_ShutterBatteryPower"
        Me.Label_ShutterBatteryPower.Size = New System.Drawing.Size(19, 13)
        Me.Label_ShutterBatteryPower.TabIndex = 1
        Me.Label_ShutterBatteryPower.Text = "??"
        '      
        'Label8
        '      
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(6, 60)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(110, 13)
        Me.Label8.TabIndex = 1
        Me.Label8.Text = "Shutter Battery Power"
        '      
        'Label_ShutterInternalPower
        '      
        Me.Label_ShutterInternalPower.AutoSize = True
        Me.Label_ShutterInternalPower.Location = New System.Drawing.Point(150, 47)
        Me.Label_ShutterInternalPower.Name = "Label_ShutterInternalPower"
        Me.Label_ShutterInternalPower.Size = New System.Drawing.Size(19, 13)
        Me.Label_ShutterInternalPower.TabIndex = 0
        Me.Label_ShutterInternalPower.Text = "??"
        '      
        'Label6
        '      
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 47)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(112, 13)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Shutter Internal Power"
        '      
        'Label_ShutterLinkStrength
        '      
        Me.Label_ShutterLinkStrength.AutoSize = True
        Me.Label_ShutterLinkStrength.Location = New System.Drawing.Point(150, 20)
        Me.Label_ShutterLinkStrength.Name = "Label_ShutterLinkStrength"
        Me.Label_ShutterLinkStrength.Size = New System.Drawing.Size(19, 13)
        Me.Label_ShutterLinkStrength.TabIndex = 0
        Me.Label_ShutterLinkStrength.Text = "??"
        '      
        'Label1
        '      
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(107, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Shutter Link Strength"
        '      
        'GroupBox14
        '      
        Me.GroupBox14.Controls.Add(Me.Label_Ascom_Shutter_Status)
        Me.GroupBox14.Controls.Add(Me.CheckBox_AtPark)
        Me.GroupBox14.Controls.Add(Me.CheckBox_AtHome)
        Me.GroupBox14.Controls.Add(Me.CheckBox_Slaved)
        Me.GroupBox14.Controls.Add(Me.CheckBox_Sleving)
        Me.GroupBox14.Location = New System.Drawing.Point(190, 7)
        Me.GroupBox14.Name = "GroupBox14"
        Me.GroupBox14.Size = New System.Drawing.Size(129, 128)
        Me.GroupBox14.TabIndex = 71
        Me.GroupBox14.TabStop = False
        Me.GroupBox14.Text = "Ascom Properties"
        '      
        'Label_Ascom_Shutter_Status
        '      
        Me.Label_Ascom_Shutter_Status.AutoSize = True
        Me.Label_Ascom_Shutter_Status.Location = New System.Drawing.Point(4, 95)
        Me.Label_Ascom_Shutter_Status.Name = "Label_Ascom_Shutter_Status"
        Me.Label_Ascom_Shutter_Status.Size = New System.Drawing.Size(44, 13)
        Me.Label_Ascom_Shutter_Status.TabIndex = 4
        Me.Label_Ascom_Shutter_Status.Text = "Shutter:"
        '      
        'CheckBox_AtPark
        '      
        Me.CheckBox_AtPark.AutoSize = True
        Me.CheckBox_AtPark.Location = New System.Drawing.Point(7, 75)
        Me.CheckBox_AtPark.Name = "CheckBox_AtPark"
        Me.CheckBox_AtPark.Size = New System.Drawing.Size(58, 17)
        Me.CheckBox_AtPark.TabIndex = 3
        Me.CheckBox_AtPark.Text = "AtPark"
        Me.CheckBox_AtPark.UseVisualStyleBackColor = True
        '      
        'CheckBox_AtHome
        '      
        Me.CheckBox_AtHome.AutoSize = True
        Me.CheckBox_AtHome.Location = New System.Drawing.Point(7, 55)
        Me.CheckBox_AtHome.Name = "CheckBox_AtHome"
        Me.CheckBox_AtHome.Size = New System.Drawing.Size(64, 17)
        Me.CheckBox_AtHome.TabIndex = 2
        Me.CheckBox_AtHome.Text = "AtHome"
        Me.CheckBox_AtHome.UseVisualStyleBackColor = True
        '      
        'CheckBox_Slaved
        '      
        Me.CheckBox_Slaved.AutoSize = True
        Me.CheckBox_Slaved.Location = New System.Drawing.Point(7, 35)
        Me.CheckBox_Slaved.Name = "CheckBox_Slaved"
        Me.CheckBox_Slaved.Size = New System.Drawing.Size(59, 17)
        Me.CheckBox_Slaved.TabIndex = 1
        Me.CheckBox_Slaved.Text = "Slaved"
        Me.CheckBox_Slaved.UseVisualStyleBackColor = True
        '      
        'CheckBox_Sleving
        '      
        Me.CheckBox_Sleving.AutoSize = True
        Me.CheckBox_Sleving.Location = New System.Drawing.Point(7, 15)
        Me.CheckBox_Sleving.Name = "CheckBox_Sleving"
        Me.CheckBox_Sleving.Size = New System.Drawing.Size(63, 17)
        Me.CheckBox_Sleving.TabIndex = 0
        Me.CheckBox_Sleving.Text = "Slewing"
        Me.CheckBox_Sleving.UseVisualStyleBackColor = True
        '      
        'Label28
        '      
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(299, 22)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(0, 13)
        Me.Label28.TabIndex = 1
        '      
        'TabPage_Relays
        '      
        Me.TabPage_Relays.BackColor = System.Drawing.Color.White
        Me.TabPage_Relays.Controls.Add(Me.GroupBox6)
        Me.TabPage_Relays.Controls.Add(Me.GroupBox19)
        Me.TabPage_Relays.Controls.Add(Me.GroupBox18)
        Me.TabPage_Relays.Controls.Add(Me.GroupBox17)
        Me.TabPage_Relays.Controls.Add(Me.GroupBox4)
        Me.TabPage_Relays.Location = New System.Drawing.Point(4, 22)
        Me.TabPage_Relays.Name = "TabPage_Relays"
        Me.TabPage_Relays.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage_Relays.Size = New System.Drawing.Size(447, 373)
        Me.TabPage_Relays.TabIndex = 5
        Me.TabPage_Relays.Text = "Relays"
        '      
        'GroupBox6
        '      
        Me.GroupBox6.Controls.Add(Me.Label_Relay3)
        Me.GroupBox6.Controls.Add(Me.Relay4)
        Me.GroupBox6.Controls.Add(Me.Relay3)
        Me.GroupBox6.Controls.Add(Me.Label_Relay4)
        Me.GroupBox6.Location = New System.Drawing.Point(9, 73)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(156, 55)
        Me.GroupBox6.TabIndex = 74
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Shutter 1 Relays Control"
        '      
        'Label_Relay3
        '      
        Me.Label_Relay3.AutoSize = True
        Me.Label_Relay3.Location = New System.Drawing.Point(32, 16)
        Me.Label_Relay3.Name = "Label_Relay3"
        Me.Label_Relay3.Size = New System.Drawing.Size(39, 13)
        Me.Label_Relay3.TabIndex = 28
        Me.Label_Relay3.Text = "Label3"
        '      
        'Relay4
        '      
        Me.Relay4.AutoSize = True
        Me.Relay4.Location = New System.Drawing.Point(9, 33)
        Me.Relay4.Name = "Relay4"
        Me.Relay4.Size = New System.Drawing.Size(15, 14)
        Me.Relay4.TabIndex = 16
        Me.Relay4.UseVisualStyleBackColor = True
        '      
        'Relay3
        '      
        Me.Relay3.AutoSize = True
        Me.Relay3.Location = New System.Drawing.Point(9, 16)
        Me.Relay3.Name = "Relay3"
        Me.Relay3.Size = New System.Drawing.Size(15, 14)
        Me.Relay3.TabIndex = 15
        Me.Relay3.UseVisualStyleBackColor = True
        '      
        'Label_Relay4
        '      
        Me.Label_Relay4.AutoSize = True
        Me.Label_Relay4.Location = New System.Drawing.Point(32, 34)
        Me.Label_Relay4.Name = "Label_Relay4"
        Me.Label_Relay4.Size = New System.Drawing.Size(39, 13)
        Me.Label_Relay4.TabIndex = 29
        Me.Label_Relay4.Text = "Label3"
        '      
        'GroupBox19
        '      
        Me.GroupBox19.Controls.Add(Me.Relay_Rel_4)
        Me.GroupBox19.Controls.Add(Me.Label_Relay10)
        Me.GroupBox19.Controls.Add(Me.Relay_Rel_3)
        Me.GroupBox19.Controls.Add(Me.Label_Relay9)
        Me.GroupBox19.Controls.Add(Me.Relay_Rel_2)
        Me.GroupBox19.Controls.Add(Me.Label_Relay11)
        Me.GroupBox19.Controls.Add(Me.Relay_Rel_1)
        Me.GroupBox19.Controls.Add(Me.Label_Relay12)
        Me.GroupBox19.Location = New System.Drawing.Point(173, 103)
        Me.GroupBox19.Name = "GroupBox19"
        Me.GroupBox19.Size = New System.Drawing.Size(173, 94)
        Me.GroupBox19.TabIndex = 73
        Me.GroupBox19.TabStop = False
        Me.GroupBox19.Text = "Free Relays"
        '      
        'Relay_Rel_4
        '      
        Me.Relay_Rel_4.AutoSize = True
        Me.Relay_Rel_4.Location = New System.Drawing.Point(10, 72)
        Me.Relay_Rel_4.Name = "Relay_Rel_4"
        Me.Relay_Rel_4.Size = New System.Drawing.Size(15, 14)
        Me.Relay_Rel_4.TabIndex = 20
        Me.Relay_Rel_4.UseVisualStyleBackColor = True
        '      
        'Label_Relay10
        '      
        Me.Label_Relay10.AutoSize = True
        Me.Label_Relay10.Location = New System.Drawing.Point(33, 36)
        Me.Label_Relay10.Name = "Label_Relay10"
        Me.Label_Relay10.Size = New System.Drawing.Size(39, 13)
        Me.Label_Relay10.TabIndex = 33
        Me.Label_Relay10.Text = "Label3"
        '      
        'Relay_Rel_3
        '      
        Me.Relay_Rel_3.AutoSize = True
        Me.Relay_Rel_3.Location = New System.Drawing.Point(10, 53)
        Me.Relay_Rel_3.Name = "Relay_Rel_3"
        Me.Relay_Rel_3.Size = New System.Drawing.Size(15, 14)
        Me.Relay_Rel_3.TabIndex = 20
        Me.Relay_Rel_3.UseVisualStyleBackColor = True
        '      
        'Label_Relay9
        '      
        Me.Label_Relay9.AutoSize = True
        Me.Label_Relay9.Location = New System.Drawing.Point(33, 18)
        Me.Label_Relay9.Name = "Label_Relay9"
        Me.Label_Relay9.Size = New System.Drawing.Size(39, 13)
        Me.Label_Relay9.TabIndex = 33
        Me.Label_Relay9.Text = "Label3"
        '      
        'Relay_Rel_2
        '      
        Me.Relay_Rel_2.AutoSize = True
        Me.Relay_Rel_2.Location = New System.Drawing.Point(10, 36)
        Me.Relay_Rel_2.Name = "Relay_Rel_2"
        Me.Relay_Rel_2.Size = New System.Drawing.Size(15, 14)
        Me.Relay_Rel_2.TabIndex = 20
        Me.Relay_Rel_2.UseVisualStyleBackColor = True
        '      
        'Label_Relay11
        '      
        Me.Label_Relay11.AutoSize = True
        Me.Label_Relay11.Location = New System.Drawing.Point(33, 53)
        Me.Label_Relay11.Name = "Label_Relay11"
        Me.Label_Relay11.Size = New System.Drawing.Size(39, 13)
        Me.Label_Relay11.TabIndex = 33
        Me.Label_Relay11.Text = "Label3"
        '      
        'Relay_Rel_1
        '      
        Me.Relay_Rel_1.AutoSize = True
        Me.Relay_Rel_1.Location = New System.Drawing.Point(10, 18)
        Me.Relay_Rel_1.Name = "Relay_Rel_1"
        Me.Relay_Rel_1.Size = New System.Drawing.Size(15, 14)
        Me.Relay_Rel_1.TabIndex = 20
        Me.Relay_Rel_1.UseVisualStyleBackColor = True
        '      
        'Label_Relay12
        '      
        Me.Label_Relay12.AutoSize = True
        Me.Label_Relay12.Location = New System.Drawing.Point(33, 72)
        Me.Label_Relay12.Name = "Label_Relay12"
        Me.Label_Relay12.Size = New System.Drawing.Size(39, 13)
        Me.Label_Relay12.TabIndex = 33
        Me.Label_Relay12.Text = "Label3"
        '      
        'GroupBox18
        '      
        Me.GroupBox18.Controls.Add(Me.Relay_Scope)
        Me.GroupBox18.Controls.Add(Me.Relay_CCD)
        Me.GroupBox18.Controls.Add(Me.Label_Relay8)
        Me.GroupBox18.Controls.Add(Me.Relay_Light)
        Me.GroupBox18.Controls.Add(Me.Label_Relay7)
        Me.GroupBox18.Controls.Add(Me.Label_Relay6)
        Me.GroupBox18.Controls.Add(Me.Label_Relay5)
        Me.GroupBox18.Controls.Add(Me.Relay_Fan)
        Me.GroupBox18.Location = New System.Drawing.Point(173, 7)
        Me.GroupBox18.Name = "GroupBox18"
        Me.GroupBox18.Size = New System.Drawing.Size(173, 90)
        Me.GroupBox18.TabIndex = 72
        Me.GroupBox18.TabStop = False
        Me.GroupBox18.Text = "Power Control"
        '      
        'Relay_Scope
        '      
        Me.Relay_Scope.AutoSize = True
        Me.Relay_Scope.Location = New System.Drawing.Point(10, 16)
        Me.Relay_Scope.Name = "Relay_Scope"
        Me.Relay_Scope.Size = New System.Drawing.Size(15, 14)
        Me.Relay_Scope.TabIndex = 17
        Me.Relay_Scope.UseVisualStyleBackColor = True
        '      
        'Relay_CCD
        '      
        Me.Relay_CCD.AutoSize = True
        Me.Relay_CCD.Location = New System.Drawing.Point(10, 33)
        Me.Relay_CCD.Name = "Relay_CCD"
        Me.Relay_CCD.Size = New System.Drawing.Size(15, 14)
        Me.Relay_CCD.TabIndex = 18
        Me.Relay_CCD.UseVisualStyleBackColor = True
        '      
        'Label_Relay8
        '      
        Me.Label_Relay8.AutoSize = True
        Me.Label_Relay8.Location = New System.Drawing.Point(33, 68)
        Me.Label_Relay8.Name = "Label_Relay8"
        Me.Label_Relay8.Size = New System.Drawing.Size(39, 13)
        Me.Label_Relay8.TabIndex = 33
        Me.Label_Relay8.Text = "Label3"
        '      
        'Relay_Light
        '      
        Me.Relay_Light.AutoSize = True
        Me.Relay_Light.Location = New System.Drawing.Point(10, 51)
        Me.Relay_Light.Name = "Relay_Light"
        Me.Relay_Light.Size = New System.Drawing.Size(15, 14)
        Me.Relay_Light.TabIndex = 19
        Me.Relay_Light.UseVisualStyleBackColor = True
        '      
        'Label_Relay7
        '      
        Me.Label_Relay7.AutoSize = True
        Me.Label_Relay7.Location = New System.Drawing.Point(33, 51)
        Me.Label_Relay7.Name = "Label_Relay7"
        Me.Label_Relay7.Size = New System.Drawing.Size(39, 13)
        Me.Label_Relay7.TabIndex = 32
        Me.Label_Relay7.Text = "Label3"
        '      
        'Label_Relay6
        '      
        Me.Label_Relay6.AutoSize = True
        Me.Label_Relay6.Location = New System.Drawing.Point(33, 33)
        Me.Label_Relay6.Name = "Label_Relay6"
        Me.Label_Relay6.Size = New System.Drawing.Size(39, 13)
        Me.Label_Relay6.TabIndex = 31
        Me.Label_Relay6.Text = "Label3"
        '      
        'Label_Relay5
        '      
        Me.Label_Relay5.AutoSize = True
        Me.Label_Relay5.Location = New System.Drawing.Point(33, 16)
        Me.Label_Relay5.Name = "Label_Relay5"
        Me.Label_Relay5.Size = New System.Drawing.Size(39, 13)
        Me.Label_Relay5.TabIndex = 30
        Me.Label_Relay5.Text = "Label3"
        '      
        'Relay_Fan
        '      
        Me.Relay_Fan.AutoSize = True
        Me.Relay_Fan.Location = New System.Drawing.Point(10, 68)
        Me.Relay_Fan.Name = "Relay_Fan"
        Me.Relay_Fan.Size = New System.Drawing.Size(15, 14)
        Me.Relay_Fan.TabIndex = 20
        Me.Relay_Fan.UseVisualStyleBackColor = True
        '      
        'GroupBox17
        '      
        Me.GroupBox17.Controls.Add(Me.Label_Relay2)
        Me.GroupBox17.Controls.Add(Me.Relay_Dome_CCW)
        Me.GroupBox17.Controls.Add(Me.Relay_Dome_CW)
        Me.GroupBox17.Controls.Add(Me.Label_Relay1)
        Me.GroupBox17.Location = New System.Drawing.Point(9, 6)
        Me.GroupBox17.Name = "GroupBox17"
        Me.GroupBox17.Size = New System.Drawing.Size(158, 55)
        Me.GroupBox17.TabIndex = 71
        Me.GroupBox17.TabStop = False
        Me.GroupBox17.Text = "Dome Rotate"
        '      
        'Label_Relay2
        '      
        Me.Label_Relay2.AutoSize = True
        Me.Label_Relay2.Location = New System.Drawing.Point(33, 34)
        Me.Label_Relay2.Name = "Label_Relay2"
        Me.Label_Relay2.Size = New System.Drawing.Size(39, 13)
        Me.Label_Relay2.TabIndex = 27
        Me.Label_Relay2.Text = "Label3"
        '      
        'Relay_Dome_CCW
        '      
        Me.Relay_Dome_CCW.AutoSize = True
        Me.Relay_Dome_CCW.Location = New System.Drawing.Point(10, 16)
        Me.Relay_Dome_CCW.Name = "Relay_Dome_CCW"
        Me.Relay_Dome_CCW.Size = New System.Drawing.Size(15, 14)
        Me.Relay_Dome_CCW.TabIndex = 13
        Me.Relay_Dome_CCW.UseVisualStyleBackColor = True
        '      
        'Relay_Dome_CW
        '      
        Me.Relay_Dome_CW.AutoSize = True
        Me.Relay_Dome_CW.Location = New System.Drawing.Point(10, 33)
        Me.Relay_Dome_CW.Name = "Relay_Dome_CW"
        Me.Relay_Dome_CW.Size = New System.Drawing.Size(15, 14)
        Me.Relay_Dome_CW.TabIndex = 14
        Me.Relay_Dome_CW.UseVisualStyleBackColor = True
        '      
        'Label_Relay1
        '      
        Me.Label_Relay1.AutoSize = True
        Me.Label_Relay1.Location = New System.Drawing.Point(33, 16)
        Me.Label_Relay1.Name = "Label_Relay1"
        Me.Label_Relay1.Size = New System.Drawing.Size(39, 13)
        Me.Label_Relay1.TabIndex = 26
        Me.Label_Relay1.Text = "Label3"
        '      
        'GroupBox4
        '      
        Me.GroupBox4.Controls.Add(Me.Relay14)
        Me.GroupBox4.Controls.Add(Me.Relay13)
        Me.GroupBox4.Controls.Add(Me.Label_Relay13)
        Me.GroupBox4.Controls.Add(Me.Label_Relay14)
        Me.GroupBox4.Location = New System.Drawing.Point(9, 142)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(158, 55)
        Me.GroupBox4.TabIndex = 70
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Shutter 2 Relays Control"
        '      
        'Relay14
        '      
        Me.Relay14.AutoSize = True
        Me.Relay14.Location = New System.Drawing.Point(10, 35)
        Me.Relay14.Name = "Relay14"
        Me.Relay14.Size = New System.Drawing.Size(15, 14)
        Me.Relay14.TabIndex = 35
        Me.Relay14.UseVisualStyleBackColor = True
        '      
        'Relay13
        '      
        Me.Relay13.AutoSize = True
        Me.Relay13.Location = New System.Drawing.Point(10, 17)
        Me.Relay13.Name = "Relay13"
        Me.Relay13.Size = New System.Drawing.Size(15, 14)
        Me.Relay13.TabIndex = 34
        Me.Relay13.UseVisualStyleBackColor = True
        '      
        'Label_Relay13
        '      
        Me.Label_Relay13.AutoSize = True
        Me.Label_Relay13.Location = New System.Drawing.Point(33, 17)
        Me.Label_Relay13.Name = "Label_Relay13"
        Me.Label_Relay13.Size = New System.Drawing.Size(39, 13)
        Me.Label_Relay13.TabIndex = 37
        Me.Label_Relay13.Text = "Label3"
        '      
        'Label_Relay14
        '      
        Me.Label_Relay14.AutoSize = True
        Me.Label_Relay14.Location = New System.Drawing.Point(33, 35)
        Me.Label_Relay14.Name = "Label_Relay14"
        Me.Label_Relay14.Size = New System.Drawing.Size(39, 13)
        Me.Label_Relay14.TabIndex = 36
        Me.Label_Relay14.Text = "Label3"
        '      
        'TabPage_Script
        '      
        Me.TabPage_Script.BackColor = System.Drawing.Color.White
        Me.TabPage_Script.Controls.Add(Me.ButtonScript_Load)
        Me.TabPage_Script.Controls.Add(Me.Label35)
        Me.TabPage_Script.Controls.Add(Me.Button_Add_Line)
        Me.TabPage_Script.Controls.Add(Me.ComboBoxScript_Parameter2)
        Me.TabPage_Script.Controls.Add(Me.ComboBoxScript_Parameter1)
        Me.TabPage_Script.Controls.Add(Me.ComboBox_Script_Command)
        Me.TabPage_Script.Controls.Add(Me.Label34)
        Me.TabPage_Script.Controls.Add(Me.Label33)
        Me.TabPage_Script.Controls.Add(Me.Label29)
        Me.TabPage_Script.Controls.Add(Me.ButtonScript_Save)
        Me.TabPage_Script.Controls.Add(Me.ScriptRichTextBox)
        Me.TabPage_Script.Controls.Add(Me.ScriptName)
        Me.TabPage_Script.Controls.Add(Me.Button_ScriptClear)
        Me.TabPage_Script.Controls.Add(Me.Button_Script_Run)
        Me.TabPage_Script.Location = New System.Drawing.Point(4, 22)
        Me.TabPage_Script.Name = "TabPage_Script"
        Me.TabPage_Script.Size = New System.Drawing.Size(447, 373)
        Me.TabPage_Script.TabIndex = 6
        Me.TabPage_Script.Text = "Scripts"
        '      
        'Button_Add_Line
        '      
        Me.Button_Add_Line.Location = New System.Drawing.Point(3, 309)
        Me.Button_Add_Line.Name = "Button_Add_Line"
        Me.Button_Add_Line.Size = New System.Drawing.Size(76, 28)
        Me.Button_Add_Line.TabIndex = 14
        Me.Button_Add_Line.Text = "Add Line"
        Me.Button_Add_Line.UseVisualStyleBackColor = True
        '      
        'Label34
        '      
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(369, 294)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(61, 13)
        Me.Label34.TabIndex = 10
        Me.Label34.Text = "Parameter2"
        '      
        'Label33
        '      
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(269, 294)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(61, 13)
        Me.Label33.TabIndex = 9
        Me.Label33.Text = "Parameter1"
        '      
        'Label29
        '      
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(85, 293)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(54, 13)
        Me.Label29.TabIndex = 8
        Me.Label29.Text = "Command"
        '      
        'ButtonScript_Save
        '      
        Me.ButtonScript_Save.Location = New System.Drawing.Point(4, 39)
        Me.ButtonScript_Save.Name = "ButtonScript_Save"
        Me.ButtonScript_Save.Size = New System.Drawing.Size(77, 24)
        Me.ButtonScript_Save.TabIndex = 7
        Me.ButtonScript_Save.Text = "Save"
        Me.ToolTip1.SetToolTip(Me.ButtonScript_Save, "Save Script")
        Me.ButtonScript_Save.UseVisualStyleBackColor = True
        '      
        'Button_ScriptClear
        '      
        Me.Button_ScriptClear.Location = New System.Drawing.Point(4, 98)
        Me.Button_ScriptClear.Name = "Button_ScriptClear"
        Me.Button_ScriptClear.Size = New System.Drawing.Size(76, 24)
        Me.Button_ScriptClear.TabIndex = 4
        Me.Button_ScriptClear.Text = "Script Clear"
        Me.ToolTip1.SetToolTip(Me.Button_ScriptClear, "Cleaar Script Text")
        Me.Button_ScriptClear.UseVisualStyleBackColor = True
        '      
        'Button_Script_Run
        '      
        Me.Button_Script_Run.Location = New System.Drawing.Point(3, 69)
        Me.Button_Script_Run.Name = "Button_Script_Run"
        Me.Button_Script_Run.Size = New System.Drawing.Size(76, 23)
        Me.Button_Script_Run.TabIndex = 0
        Me.Button_Script_Run.Text = "Run Script"
        Me.ToolTip1.SetToolTip(Me.Button_Script_Run, "Run Script")
        Me.Button_Script_Run.UseVisualStyleBackColor = True
        '      
        'TabPage_Weather
        '      
        Me.TabPage_Weather.BackColor = System.Drawing.Color.White
        Me.TabPage_Weather.Controls.Add(Me.GroupBox13)
        Me.TabPage_Weather.Controls.Add(Me.GroupBox12)
        Me.TabPage_Weather.Controls.Add(Me.GroupBox11)
        Me.TabPage_Weather.Controls.Add(Me.GroupBox10)
        Me.TabPage_Weather.Location = New System.Drawing.Point(4, 22)
        Me.TabPage_Weather.Name = "TabPage_Weather"
        Me.TabPage_Weather.Size = New System.Drawing.Size(447, 373)
        Me.TabPage_Weather.TabIndex = 2
        Me.TabPage_Weather.Text = "Weather"
        '      
        'GroupBox13
        '      
        Me.GroupBox13.Controls.Add(Me.Label_DayNightSensorStatus)
        Me.GroupBox13.Controls.Add(Me.Label_CloudSensorData)
        Me.GroupBox13.Controls.Add(Me.Label24)
        Me.GroupBox13.Controls.Add(Me.Label_SwitchStatus)
        Me.GroupBox13.Controls.Add(Me.Label_WindSensorStatus)
        Me.GroupBox13.Controls.Add(Me.Label_RainSensorStatus)
        Me.GroupBox13.Controls.Add(Me.Label_CloudSensorStatus)
        Me.GroupBox13.Controls.Add(Me.Label_Allow_Open_Shutter)
        Me.GroupBox13.Controls.Add(Me.Label39)
        Me.GroupBox13.Controls.Add(Me.Label22)
        Me.GroupBox13.Controls.Add(Me.Label21)
        Me.GroupBox13.Controls.Add(Me.Label20)
        Me.GroupBox13.Controls.Add(Me.Label18)
        Me.GroupBox13.Location = New System.Drawing.Point(252, 178)
        Me.GroupBox13.Name = "GroupBox13"
        Me.GroupBox13.Size = New System.Drawing.Size(186, 182)
        Me.GroupBox13.TabIndex = 89
        Me.GroupBox13.TabStop = False
        Me.GroupBox13.Text = "Cloud Sensor Status"
        '      
        'Label_DayNightSensorStatus
        '      
        Me.Label_DayNightSensorStatus.AutoSize = True
        Me.Label_DayNightSensorStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, (CType(238, Byte)))
        Me.Label_DayNightSensorStatus.Location = New System.Drawing.Point(64, 29)
        Me.Label_DayNightSensorStatus.Name = "Label_DayNightSensorStatus"
        Me.Label_DayNightSensorStatus.Size = New System.Drawing.Size(65, 13)
        Me.Label_DayNightSensorStatus.TabIndex = 88
        Me.Label_DayNightSensorStatus.Text = "Day/Night"
        '      
        'Label_CloudSensorData
        '      
        Me.Label_CloudSensorData.AutoSize = True
        Me.Label_CloudSensorData.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, (CType(238, Byte)))
        Me.Label_CloudSensorData.Location = New System.Drawing.Point(6, 14)
        Me.Label_CloudSensorData.Name = "Label_CloudSensorData"
        Me.Label_CloudSensorData.Size = New System.Drawing.Size(34, 13)
        Me.Label_CloudSensorData.TabIndex = 2
        Me.Label_CloudSensorData.Text = "Data"
        '      
        'Label24
        '      
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(6, 29)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(56, 13)
        Me.Label24.TabIndex = 87
        Me.Label24.Text = "Day/Night"
        '      
        'Label_SwitchStatus
        '      
        Me.Label_SwitchStatus.AutoSize = True
        Me.Label_SwitchStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, (CType(238, Byte)))
        Me.Label_SwitchStatus.Location = New System.Drawing.Point(64, 96)
        Me.Label_SwitchStatus.Name = "Label_SwitchStatus"
        Me.Label_SwitchStatus.Size = New System.Drawing.Size(81, 13)
        Me.Label_SwitchStatus.TabIndex = 86
        Me.Label_SwitchStatus.Text = "SwitchStatus"
        '      
        'Label_WindSensorStatus
        '      
        Me.Label_WindSensorStatus.AutoSize = True
        Me.Label_WindSensorStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, (CType(238, Byte)))
        Me.Label_WindSensorStatus.Location = New System.Drawing.Point(64, 74)
        Me.Label_WindSensorStatus.Name = "Label_WindSensorStatus"
        Me.Label_WindSensorStatus.Size = New System.Drawing.Size(36, 13)
        Me.Label_WindSensorStatus.TabIndex = 86
        Me.Label_WindSensorStatus.Text = "Wind"
        '      
        'Label_RainSensorStatus
        '      
        Me.Label_RainSensorStatus.AutoSize = True
        Me.Label_RainSensorStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, (CType(238, Byte)))
        Me.Label_RainSensorStatus.Location = New System.Drawing.Point(64, 59)
        Me.Label_RainSensorStatus.Name = "Label_RainSensorStatus"
        Me.Label_RainSensorStatus.Size = New System.Drawing.Size(33, 13)
        Me.Label_RainSensorStatus.TabIndex = 85
        Me.Label_RainSensorStatus.Text = "Rain"
        '      
        'Label_CloudSensorStatus
        '      
        Me.Label_CloudSensorStatus.AutoSize = True
        Me.Label_CloudSensorStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, (CType(238, Byte)))
        Me.Label_CloudSensorStatus.Location = New System.Drawing.Point(64, 44)
        Me.Label_CloudSensorStatus.Name = "Label_CloudSensorStatus"
        Me.Label_CloudSensorStatus.Size = New System.Drawing.Size(45, 13)
        Me.Label_CloudSensorStatus.TabIndex = 84
        Me.Label_CloudSensorStatus.Text = "Clouds"
        '      
        'Label_Allow_Open_Shutter
        '      
        Me.Label_Allow_Open_Shutter.AutoSize = True
        Me.Label_Allow_Open_Shutter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, (CType(238, Byte)))
        Me.Label_Allow_Open_Shutter.Location = New System.Drawing.Point(7, 140)
        Me.Label_Allow_Open_Shutter.Name = "Label_Allow_Open_Shutter"
        Me.Label_Allow_Open_Shutter.Size = New System.Drawing.Size(114, 26)
        Me.Label_Allow_Open_Shutter.TabIndex = 3
        Me.Label_Allow_Open_Shutter.Text = "Allow open Shutter" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Status"
        '      
        'Label39
        '      
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(6, 89)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(39, 26)
        Me.Label39.TabIndex = 82
        Me.Label39.Text = "Safe " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Switch"
        '      
        'Label22
        '      
        Me.Label22.AutoSize = True
        Me.Label22.ForeColor = System.Drawing.Color.DimGray
        Me.Label22.Location = New System.Drawing.Point(7, 124)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(116, 13)
        Me.Label22.TabIndex = 83
        Me.Label22.Text = "Weather Condition Info"
        '      
        'Label21
        '      
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(6, 74)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(32, 13)
        Me.Label21.TabIndex = 82
        Me.Label21.Text = "Wind"
        '      
        'Label20
        '      
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(6, 59)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(29, 13)
        Me.Label20.TabIndex = 81
        Me.Label20.Text = "Rain"
        '      
        'Label18
        '      
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(6, 44)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(39, 13)
        Me.Label18.TabIndex = 80
        Me.Label18.Text = "Clouds"
        '      
        'GroupBox12
        '      
        Me.GroupBox12.Controls.Add(Me.Label_Hw_Rain)
        Me.GroupBox12.Controls.Add(Me.Label_WeatherStationData)
        Me.GroupBox12.Controls.Add(Me.Label19)
        Me.GroupBox12.Controls.Add(Me.Label_Hw_Preassure)
        Me.GroupBox12.Controls.Add(Me.Label_Hw_Dew_Point)
        Me.GroupBox12.Controls.Add(Me.Label_Hw_Outdor_Hum)
        Me.GroupBox12.Controls.Add(Me.Label_HW_Indor_Hum)
        Me.GroupBox12.Controls.Add(Me.Label_Hw_OutDor_Temp)
        Me.GroupBox12.Controls.Add(Me.Label_HW_Indor_Temp)
        Me.GroupBox12.Controls.Add(Me.Label_HW_WindDirection)
        Me.GroupBox12.Controls.Add(Me.Label_HW_WindSpid)
        Me.GroupBox12.Controls.Add(Me.Label17)
        Me.GroupBox12.Controls.Add(Me.Label16)
        Me.GroupBox12.Controls.Add(Me.Label15)
        Me.GroupBox12.Controls.Add(Me.Label14)
        Me.GroupBox12.Controls.Add(Me.Label13)
        Me.GroupBox12.Controls.Add(Me.Label12)
        Me.GroupBox12.Controls.Add(Me.Label11)
        Me.GroupBox12.Controls.Add(Me.Label10)
        Me.GroupBox12.Location = New System.Drawing.Point(3, 178)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Size = New System.Drawing.Size(243, 182)
        Me.GroupBox12.TabIndex = 78
        Me.GroupBox12.TabStop = False
        Me.GroupBox12.Text = "WeatherStation"
        '      
        'Label_Hw_Rain
        '      
        Me.Label_Hw_Rain.AutoSize = True
        Me.Label_Hw_Rain.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, (CType(238, Byte)))
        Me.Label_Hw_Rain.Location = New System.Drawing.Point(103, 147)
        Me.Label_Hw_Rain.Name = "Label_Hw_Rain"
        Me.Label_Hw_Rain.Size = New System.Drawing.Size(33, 13)
        Me.Label_Hw_Rain.TabIndex = 17
        Me.Label_Hw_Rain.Text = "Rain"
        '      
        'Label_WeatherStationData
        '      
        Me.Label_WeatherStationData.AutoSize = True
        Me.Label_WeatherStationData.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, (CType(238, Byte)))
        Me.Label_WeatherStationData.Location = New System.Drawing.Point(6, 14)
        Me.Label_WeatherStationData.Name = "Label_WeatherStationData"
        Me.Label_WeatherStationData.Size = New System.Drawing.Size(34, 13)
        Me.Label_WeatherStationData.TabIndex = 2
        Me.Label_WeatherStationData.Text = "Data"
        '      
        'Label19
        '      
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (CType(238, Byte)))
        Me.Label19.Location = New System.Drawing.Point(6, 147)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(29, 13)
        Me.Label19.TabIndex = 16
        Me.Label19.Text = "Rain"
        '      
        'Label_Hw_Preassure
        '      
        Me.Label_Hw_Preassure.AutoSize = True
        Me.Label_Hw_Preassure.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, (CType(238, Byte)))
        Me.Label_Hw_Preassure.Location = New System.Drawing.Point(103, 134)
        Me.Label_Hw_Preassure.Name = "Label_Hw_Preassure"
        Me.Label_Hw_Preassure.Size = New System.Drawing.Size(63, 13)
        Me.Label_Hw_Preassure.TabIndex = 15
        Me.Label_Hw_Preassure.Text = "Preassure"
        '      
        'Label_Hw_Dew_Point
        '      
        Me.Label_Hw_Dew_Point.AutoSize = True
        Me.Label_Hw_Dew_Point.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, (CType(238, Byte)))
        Me.Label_Hw_Dew_Point.Location = New System.Drawing.Point(103, 119)
        Me.Label_Hw_Dew_Point.Name = "Label_Hw_Dew_Point"
    End Sub
End Class
