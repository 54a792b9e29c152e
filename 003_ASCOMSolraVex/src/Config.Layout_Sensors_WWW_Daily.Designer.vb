Partial Class Config
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart7()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Config))
        '
        'Relays
        '
        Me.Relays.Location = New System.Drawing.Point(4, 22)
        Me.Relays.Name = "Relays"
        Me.Relays.Padding = New System.Windows.Forms.Padding(3)
        Me.HelpProvider1.SetShowHelp(Me.Relays, True)
        Me.Relays.Size = New System.Drawing.Size(422, 461)
        Me.Relays.TabIndex = 1
        Me.Relays.Text = "Relays"
        Me.Relays.UseVisualStyleBackColor = True
        '
        'Sensors
        '
        Me.Sensors.Controls.Add(Me.GroupBox_SensorRole)
        Me.Sensors.Controls.Add(Me.GroupBox_SensorsName)
        Me.HelpProvider1.SetHelpKeyword(Me.Sensors, "470")
        Me.HelpProvider1.SetHelpNavigator(Me.Sensors, System.Windows.Forms.HelpNavigator.TopicId)
        Me.Sensors.Location = New System.Drawing.Point(4, 22)
        Me.Sensors.Name = "Sensors"
        Me.Sensors.Padding = New System.Windows.Forms.Padding(3)
        Me.HelpProvider1.SetShowHelp(Me.Sensors, True)
        Me.Sensors.Size = New System.Drawing.Size(422, 461)
        Me.Sensors.TabIndex = 2
        Me.Sensors.Text = "Sensors"
        Me.Sensors.UseVisualStyleBackColor = True
        '
        'GroupBox_SensorRole
        '
        Me.GroupBox_SensorRole.Controls.Add(Me.Def_Sensor_Role_Number_02_Rotate_CCW)
        Me.GroupBox_SensorRole.Controls.Add(Me.Def_Sensor_Role_Number_01_Az_Counter)
        Me.GroupBox_SensorRole.Controls.Add(Me.Label59)
        Me.GroupBox_SensorRole.Controls.Add(Me.Label60)
        Me.GroupBox_SensorRole.Controls.Add(Me.Def_Sensor_Role_Number_13_Free_Input)
        Me.GroupBox_SensorRole.Controls.Add(Me.Def_Sensor_Role_Number_12_Power_Failure)
        Me.GroupBox_SensorRole.Controls.Add(Me.Def_Sensor_Role_Number_11_Observatory_Safe)
        Me.GroupBox_SensorRole.Controls.Add(Me.Def_Sensor_Role_Number_10_Cloud_Sensor)
        Me.GroupBox_SensorRole.Controls.Add(Me.Def_Sensor_Role_Number_09_Rain_Sensor)
        Me.GroupBox_SensorRole.Controls.Add(Me.Def_Sensor_Role_Number_08_Scope_At_Home)
        Me.GroupBox_SensorRole.Controls.Add(Me.Def_Sensor_Role_Number_07_Shutter_2_Close)
        Me.GroupBox_SensorRole.Controls.Add(Me.Def_Sensor_Role_Number_06_Shutter_2_Open)
        Me.GroupBox_SensorRole.Controls.Add(Me.Def_Sensor_Role_Number_05_Shutter_1_Close)
        Me.GroupBox_SensorRole.Controls.Add(Me.Label137)
        Me.GroupBox_SensorRole.Controls.Add(Me.Label136)
        Me.GroupBox_SensorRole.Controls.Add(Me.Label135)
        Me.GroupBox_SensorRole.Controls.Add(Me.Label134)
        Me.GroupBox_SensorRole.Controls.Add(Me.Label133)
        Me.GroupBox_SensorRole.Controls.Add(Me.Label132)
        Me.GroupBox_SensorRole.Controls.Add(Me.Label129)
        Me.GroupBox_SensorRole.Controls.Add(Me.Label128)
        Me.GroupBox_SensorRole.Controls.Add(Me.Label61)
        Me.GroupBox_SensorRole.Controls.Add(Me.Def_Sensor_Role_Number_04_Shutter_1_Open)
        Me.GroupBox_SensorRole.Controls.Add(Me.Label62)
        Me.GroupBox_SensorRole.Controls.Add(Me.Def_Sensor_Role_Number_03_Home)
        Me.GroupBox_SensorRole.Controls.Add(Me.Label63)
        Me.HelpProvider1.SetHelpKeyword(Me.GroupBox_SensorRole, "470")
        Me.HelpProvider1.SetHelpNavigator(Me.GroupBox_SensorRole, System.Windows.Forms.HelpNavigator.TopicId)
        Me.GroupBox_SensorRole.Location = New System.Drawing.Point(8, 9)
        Me.GroupBox_SensorRole.Name = "GroupBox_SensorRole"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox_SensorRole, True)
        Me.GroupBox_SensorRole.Size = New System.Drawing.Size(155, 354)
        Me.GroupBox_SensorRole.TabIndex = 64
        Me.GroupBox_SensorRole.TabStop = False
        Me.GroupBox_SensorRole.Text = "Role for Sensors Number"
        '
        'Def_Sensor_Role_Number_02_Rotate_CCW
        '
        Me.Def_Sensor_Role_Number_02_Rotate_CCW.Location = New System.Drawing.Point(113, 45)
        Me.Def_Sensor_Role_Number_02_Rotate_CCW.Name = "Def_Sensor_Role_Number_02_Rotate_CCW"
        Me.Def_Sensor_Role_Number_02_Rotate_CCW.Size = New System.Drawing.Size(28, 20)
        Me.Def_Sensor_Role_Number_02_Rotate_CCW.TabIndex = 1
        Me.Def_Sensor_Role_Number_02_Rotate_CCW.Text = "2"
        '
        'Def_Sensor_Role_Number_01_Az_Counter
        '
        Me.Def_Sensor_Role_Number_01_Az_Counter.Location = New System.Drawing.Point(113, 19)
        Me.Def_Sensor_Role_Number_01_Az_Counter.Name = "Def_Sensor_Role_Number_01_Az_Counter"
        Me.Def_Sensor_Role_Number_01_Az_Counter.Size = New System.Drawing.Size(28, 20)
        Me.Def_Sensor_Role_Number_01_Az_Counter.TabIndex = 0
        Me.Def_Sensor_Role_Number_01_Az_Counter.Text = "1"
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.Location = New System.Drawing.Point(7, 22)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(59, 13)
        Me.Label59.TabIndex = 2
        Me.Label59.Text = "Az Counter"
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.Location = New System.Drawing.Point(7, 48)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(67, 13)
        Me.Label60.TabIndex = 3
        Me.Label60.Text = "Rotate CCW"
        '
        'Def_Sensor_Role_Number_13_Free_Input
        '
        Me.Def_Sensor_Role_Number_13_Free_Input.Location = New System.Drawing.Point(113, 329)
        Me.Def_Sensor_Role_Number_13_Free_Input.Name = "Def_Sensor_Role_Number_13_Free_Input"
        Me.Def_Sensor_Role_Number_13_Free_Input.Size = New System.Drawing.Size(28, 20)
        Me.Def_Sensor_Role_Number_13_Free_Input.TabIndex = 4
        Me.Def_Sensor_Role_Number_13_Free_Input.Text = "13"
        '
        'Def_Sensor_Role_Number_12_Power_Failure
        '
        Me.Def_Sensor_Role_Number_12_Power_Failure.Location = New System.Drawing.Point(113, 303)
        Me.Def_Sensor_Role_Number_12_Power_Failure.Name = "Def_Sensor_Role_Number_12_Power_Failure"
        Me.Def_Sensor_Role_Number_12_Power_Failure.Size = New System.Drawing.Size(28, 20)
        Me.Def_Sensor_Role_Number_12_Power_Failure.TabIndex = 4
        Me.Def_Sensor_Role_Number_12_Power_Failure.Text = "12"
        '
        'Def_Sensor_Role_Number_11_Observatory_Safe
        '
        Me.Def_Sensor_Role_Number_11_Observatory_Safe.Location = New System.Drawing.Point(113, 277)
        Me.Def_Sensor_Role_Number_11_Observatory_Safe.Name = "Def_Sensor_Role_Number_11_Observatory_Safe"
        Me.Def_Sensor_Role_Number_11_Observatory_Safe.Size = New System.Drawing.Size(28, 20)
        Me.Def_Sensor_Role_Number_11_Observatory_Safe.TabIndex = 4
        Me.Def_Sensor_Role_Number_11_Observatory_Safe.Text = "11"
        '
        'Def_Sensor_Role_Number_10_Cloud_Sensor
        '
        Me.Def_Sensor_Role_Number_10_Cloud_Sensor.Location = New System.Drawing.Point(113, 251)
        Me.Def_Sensor_Role_Number_10_Cloud_Sensor.Name = "Def_Sensor_Role_Number_10_Cloud_Sensor"
        Me.Def_Sensor_Role_Number_10_Cloud_Sensor.Size = New System.Drawing.Size(28, 20)
        Me.Def_Sensor_Role_Number_10_Cloud_Sensor.TabIndex = 4
        Me.Def_Sensor_Role_Number_10_Cloud_Sensor.Text = "10"
        '
        'Def_Sensor_Role_Number_09_Rain_Sensor
        '
        Me.Def_Sensor_Role_Number_09_Rain_Sensor.Location = New System.Drawing.Point(113, 225)
        Me.Def_Sensor_Role_Number_09_Rain_Sensor.Name = "Def_Sensor_Role_Number_09_Rain_Sensor"
        Me.Def_Sensor_Role_Number_09_Rain_Sensor.Size = New System.Drawing.Size(28, 20)
        Me.Def_Sensor_Role_Number_09_Rain_Sensor.TabIndex = 4
        Me.Def_Sensor_Role_Number_09_Rain_Sensor.Text = "9"
        '
        'Def_Sensor_Role_Number_08_Scope_At_Home
        '
        Me.Def_Sensor_Role_Number_08_Scope_At_Home.Location = New System.Drawing.Point(113, 199)
        Me.Def_Sensor_Role_Number_08_Scope_At_Home.Name = "Def_Sensor_Role_Number_08_Scope_At_Home"
        Me.Def_Sensor_Role_Number_08_Scope_At_Home.Size = New System.Drawing.Size(28, 20)
        Me.Def_Sensor_Role_Number_08_Scope_At_Home.TabIndex = 4
        Me.Def_Sensor_Role_Number_08_Scope_At_Home.Text = "8"
        '
        'Def_Sensor_Role_Number_07_Shutter_2_Close
        '
        Me.Def_Sensor_Role_Number_07_Shutter_2_Close.Location = New System.Drawing.Point(113, 173)
        Me.Def_Sensor_Role_Number_07_Shutter_2_Close.Name = "Def_Sensor_Role_Number_07_Shutter_2_Close"
        Me.Def_Sensor_Role_Number_07_Shutter_2_Close.Size = New System.Drawing.Size(28, 20)
        Me.Def_Sensor_Role_Number_07_Shutter_2_Close.TabIndex = 4
        Me.Def_Sensor_Role_Number_07_Shutter_2_Close.Text = "7"
        '
        'Def_Sensor_Role_Number_06_Shutter_2_Open
        '
        Me.Def_Sensor_Role_Number_06_Shutter_2_Open.Location = New System.Drawing.Point(113, 148)
        Me.Def_Sensor_Role_Number_06_Shutter_2_Open.Name = "Def_Sensor_Role_Number_06_Shutter_2_Open"
        Me.Def_Sensor_Role_Number_06_Shutter_2_Open.Size = New System.Drawing.Size(28, 20)
        Me.Def_Sensor_Role_Number_06_Shutter_2_Open.TabIndex = 4
        Me.Def_Sensor_Role_Number_06_Shutter_2_Open.Text = "6"
        '
        'Def_Sensor_Role_Number_05_Shutter_1_Close
        '
        Me.Def_Sensor_Role_Number_05_Shutter_1_Close.Location = New System.Drawing.Point(113, 123)
        Me.Def_Sensor_Role_Number_05_Shutter_1_Close.Name = "Def_Sensor_Role_Number_05_Shutter_1_Close"
        Me.Def_Sensor_Role_Number_05_Shutter_1_Close.Size = New System.Drawing.Size(28, 20)
        Me.Def_Sensor_Role_Number_05_Shutter_1_Close.TabIndex = 4
        Me.Def_Sensor_Role_Number_05_Shutter_1_Close.Text = "5"
        '
        'Label137
        '
        Me.Label137.AutoSize = True
        Me.Label137.Location = New System.Drawing.Point(7, 332)
        Me.Label137.Name = "Label137"
        Me.Label137.Size = New System.Drawing.Size(55, 13)
        Me.Label137.TabIndex = 5
        Me.Label137.Text = "Free Input"
        '
        'Label136
        '
        Me.Label136.AutoSize = True
        Me.Label136.Location = New System.Drawing.Point(7, 306)
        Me.Label136.Name = "Label136"
        Me.Label136.Size = New System.Drawing.Size(71, 13)
        Me.Label136.TabIndex = 5
        Me.Label136.Text = "Power Failure"
        '
        'Label135
        '
        Me.Label135.AutoSize = True
        Me.Label135.Location = New System.Drawing.Point(7, 280)
        Me.Label135.Name = "Label135"
        Me.Label135.Size = New System.Drawing.Size(89, 13)
        Me.Label135.TabIndex = 5
        Me.Label135.Text = "Observatory Safe"
        '
        'Label134
        '
        Me.Label134.AutoSize = True
        Me.Label134.Location = New System.Drawing.Point(7, 254)
        Me.Label134.Name = "Label134"
        Me.Label134.Size = New System.Drawing.Size(70, 13)
        Me.Label134.TabIndex = 5
        Me.Label134.Text = "Cloud Sensor"
        '
        'Label133
        '
        Me.Label133.AutoSize = True
        Me.Label133.Location = New System.Drawing.Point(7, 228)
        Me.Label133.Name = "Label133"
        Me.Label133.Size = New System.Drawing.Size(65, 13)
        Me.Label133.TabIndex = 5
        Me.Label133.Text = "Rain Sensor"
        '
        'Label132
        '
        Me.Label132.AutoSize = True
        Me.Label132.Location = New System.Drawing.Point(7, 202)
        Me.Label132.Name = "Label132"
        Me.Label132.Size = New System.Drawing.Size(82, 13)
        Me.Label132.TabIndex = 5
        Me.Label132.Text = "Scope At Home"
        '
        'Label129
        '
        Me.Label129.AutoSize = True
        Me.Label129.Location = New System.Drawing.Point(7, 176)
        Me.Label129.Name = "Label129"
        Me.Label129.Size = New System.Drawing.Size(79, 13)
        Me.Label129.TabIndex = 5
        Me.Label129.Text = "Shutter 2 Close"
        '
        'Label128
        '
        Me.Label128.AutoSize = True
        Me.Label128.Location = New System.Drawing.Point(7, 151)
        Me.Label128.Name = "Label128"
        Me.Label128.Size = New System.Drawing.Size(79, 13)
        Me.Label128.TabIndex = 5
        Me.Label128.Text = "Shutter 2 Open"
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.Location = New System.Drawing.Point(7, 126)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(79, 13)
        Me.Label61.TabIndex = 5
        Me.Label61.Text = "Shutter 1 Close"
        '
        'Def_Sensor_Role_Number_04_Shutter_1_Open
        '
        Me.Def_Sensor_Role_Number_04_Shutter_1_Open.Location = New System.Drawing.Point(113, 97)
        Me.Def_Sensor_Role_Number_04_Shutter_1_Open.Name = "Def_Sensor_Role_Number_04_Shutter_1_Open"
        Me.Def_Sensor_Role_Number_04_Shutter_1_Open.Size = New System.Drawing.Size(28, 20)
        Me.Def_Sensor_Role_Number_04_Shutter_1_Open.TabIndex = 4
        Me.Def_Sensor_Role_Number_04_Shutter_1_Open.Text = "4"
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.Location = New System.Drawing.Point(7, 100)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(79, 13)
        Me.Label62.TabIndex = 5
        Me.Label62.Text = "Shutter 1 Open"
        '
        'Def_Sensor_Role_Number_03_Home
        '
        Me.Def_Sensor_Role_Number_03_Home.Location = New System.Drawing.Point(113, 71)
        Me.Def_Sensor_Role_Number_03_Home.Name = "Def_Sensor_Role_Number_03_Home"
        Me.Def_Sensor_Role_Number_03_Home.Size = New System.Drawing.Size(28, 20)
        Me.Def_Sensor_Role_Number_03_Home.TabIndex = 4
        Me.Def_Sensor_Role_Number_03_Home.Text = "3"
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.Location = New System.Drawing.Point(7, 74)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(79, 13)
        Me.Label63.TabIndex = 5
        Me.Label63.Text = "Dome At Home"
        '
        'WWW
        '
        Me.WWW.Controls.Add(Me.GroupBox11)
        Me.WWW.Controls.Add(Me.GroupBox13)
        Me.WWW.Location = New System.Drawing.Point(4, 22)
        Me.WWW.Name = "WWW"
        Me.WWW.Padding = New System.Windows.Forms.Padding(3)
        Me.WWW.Size = New System.Drawing.Size(422, 461)
        Me.WWW.TabIndex = 8
        Me.WWW.Text = "WWW"
        Me.WWW.UseVisualStyleBackColor = True
        '
        'GroupBox11
        '
        Me.GroupBox11.Controls.Add(Me.Def_Ftp_Server_HTML_Export_MaximDL_Camera_State)
        Me.GroupBox11.Controls.Add(Me.Def_Ftp_Server_HTML_Export_Telescope_State)
        Me.GroupBox11.Controls.Add(Me.Def_Ftp_Server_HTML_Export_CloudSensorData)
        Me.GroupBox11.Controls.Add(Me.Def_Ftp_Server_HTML_Export_WeatherData)
        Me.GroupBox11.Controls.Add(Me.Def_Ftp_Server_HTML_Export_SkyCondition_JPG)
        Me.GroupBox11.Controls.Add(Me.Def_Ftp_Server_HTML_Export_DomeRadar_JPG)
        Me.GroupBox11.Controls.Add(Me.Def_Ftp_Server_HTML_Export_DomeState_JPG)
        Me.GroupBox11.Controls.Add(Me.Def_Ftp_Server_HTML_Export_InternalSensors)
        Me.GroupBox11.Controls.Add(Me.Def_Ftp_Server_HTML_Export_Dome_State)
        Me.GroupBox11.Location = New System.Drawing.Point(8, 343)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(409, 112)
        Me.GroupBox11.TabIndex = 1
        Me.GroupBox11.TabStop = False
        Me.GroupBox11.Text = "HTML Template Export"
        '
        'Def_Ftp_Server_HTML_Export_MaximDL_Camera_State
        '
        Me.Def_Ftp_Server_HTML_Export_MaximDL_Camera_State.AutoSize = True
        Me.Def_Ftp_Server_HTML_Export_MaximDL_Camera_State.Location = New System.Drawing.Point(129, 20)
        Me.Def_Ftp_Server_HTML_Export_MaximDL_Camera_State.Name = "Def_Ftp_Server_HTML_Export_MaximDL_Camera_State"
        Me.Def_Ftp_Server_HTML_Export_MaximDL_Camera_State.Size = New System.Drawing.Size(137, 17)
        Me.Def_Ftp_Server_HTML_Export_MaximDL_Camera_State.TabIndex = 0
        Me.Def_Ftp_Server_HTML_Export_MaximDL_Camera_State.Text = "MaximDL Camera State"
        Me.Def_Ftp_Server_HTML_Export_MaximDL_Camera_State.UseVisualStyleBackColor = True
        '
        'Def_Ftp_Server_HTML_Export_Telescope_State
        '
        Me.Def_Ftp_Server_HTML_Export_Telescope_State.AutoSize = True
        Me.Def_Ftp_Server_HTML_Export_Telescope_State.Location = New System.Drawing.Point(129, 43)
        Me.Def_Ftp_Server_HTML_Export_Telescope_State.Name = "Def_Ftp_Server_HTML_Export_Telescope_State"
        Me.Def_Ftp_Server_HTML_Export_Telescope_State.Size = New System.Drawing.Size(104, 17)
        Me.Def_Ftp_Server_HTML_Export_Telescope_State.TabIndex = 0
        Me.Def_Ftp_Server_HTML_Export_Telescope_State.Text = "Telescope State"
        Me.Def_Ftp_Server_HTML_Export_Telescope_State.UseVisualStyleBackColor = True
        '
        'Def_Ftp_Server_HTML_Export_CloudSensorData
        '
        Me.Def_Ftp_Server_HTML_Export_CloudSensorData.AutoSize = True
        Me.Def_Ftp_Server_HTML_Export_CloudSensorData.Location = New System.Drawing.Point(274, 43)
        Me.Def_Ftp_Server_HTML_Export_CloudSensorData.Name = "Def_Ftp_Server_HTML_Export_CloudSensorData"
        Me.Def_Ftp_Server_HTML_Export_CloudSensorData.Size = New System.Drawing.Size(122, 17)
        Me.Def_Ftp_Server_HTML_Export_CloudSensorData.TabIndex = 0
        Me.Def_Ftp_Server_HTML_Export_CloudSensorData.Text = "Cloud Sensor Status"
        Me.Def_Ftp_Server_HTML_Export_CloudSensorData.UseVisualStyleBackColor = True
        '
        'Def_Ftp_Server_HTML_Export_WeatherData
        '
        Me.Def_Ftp_Server_HTML_Export_WeatherData.AutoSize = True
        Me.Def_Ftp_Server_HTML_Export_WeatherData.Location = New System.Drawing.Point(274, 20)
        Me.Def_Ftp_Server_HTML_Export_WeatherData.Name = "Def_Ftp_Server_HTML_Export_WeatherData"
        Me.Def_Ftp_Server_HTML_Export_WeatherData.Size = New System.Drawing.Size(136, 17)
        Me.Def_Ftp_Server_HTML_Export_WeatherData.TabIndex = 0
        Me.Def_Ftp_Server_HTML_Export_WeatherData.Text = "Weather Station Status"
        Me.Def_Ftp_Server_HTML_Export_WeatherData.UseVisualStyleBackColor = True
        '
        'Def_Ftp_Server_HTML_Export_SkyCondition_JPG
        '
        Me.Def_Ftp_Server_HTML_Export_SkyCondition_JPG.AutoSize = True
        Me.Def_Ftp_Server_HTML_Export_SkyCondition_JPG.Location = New System.Drawing.Point(274, 66)
        Me.Def_Ftp_Server_HTML_Export_SkyCondition_JPG.Name = "Def_Ftp_Server_HTML_Export_SkyCondition_JPG"
        Me.Def_Ftp_Server_HTML_Export_SkyCondition_JPG.Size = New System.Drawing.Size(105, 17)
        Me.Def_Ftp_Server_HTML_Export_SkyCondition_JPG.TabIndex = 0
        Me.Def_Ftp_Server_HTML_Export_SkyCondition_JPG.Text = "SkyCondition.jpg"
        Me.Def_Ftp_Server_HTML_Export_SkyCondition_JPG.UseVisualStyleBackColor = True
        '
        'Def_Ftp_Server_HTML_Export_DomeRadar_JPG
        '
        Me.Def_Ftp_Server_HTML_Export_DomeRadar_JPG.AutoSize = True
        Me.Def_Ftp_Server_HTML_Export_DomeRadar_JPG.Location = New System.Drawing.Point(129, 66)
        Me.Def_Ftp_Server_HTML_Export_DomeRadar_JPG.Name = "Def_Ftp_Server_HTML_Export_DomeRadar_JPG"
        Me.Def_Ftp_Server_HTML_Export_DomeRadar_JPG.Size = New System.Drawing.Size(100, 17)
        Me.Def_Ftp_Server_HTML_Export_DomeRadar_JPG.TabIndex = 0
        Me.Def_Ftp_Server_HTML_Export_DomeRadar_JPG.Text = "DomeRadar.jpg"
        Me.Def_Ftp_Server_HTML_Export_DomeRadar_JPG.UseVisualStyleBackColor = True
        '
        'Def_Ftp_Server_HTML_Export_DomeState_JPG
        '
        Me.Def_Ftp_Server_HTML_Export_DomeState_JPG.AutoSize = True
        Me.Def_Ftp_Server_HTML_Export_DomeState_JPG.Location = New System.Drawing.Point(6, 66)
        Me.Def_Ftp_Server_HTML_Export_DomeState_JPG.Name = "Def_Ftp_Server_HTML_Export_DomeState_JPG"
        Me.Def_Ftp_Server_HTML_Export_DomeState_JPG.Size = New System.Drawing.Size(96, 17)
        Me.Def_Ftp_Server_HTML_Export_DomeState_JPG.TabIndex = 0
        Me.Def_Ftp_Server_HTML_Export_DomeState_JPG.Text = "DomeState.jpg"
        Me.Def_Ftp_Server_HTML_Export_DomeState_JPG.UseVisualStyleBackColor = True
        '
        'Def_Ftp_Server_HTML_Export_InternalSensors
        '
        Me.Def_Ftp_Server_HTML_Export_InternalSensors.AutoSize = True
        Me.Def_Ftp_Server_HTML_Export_InternalSensors.Location = New System.Drawing.Point(6, 43)
        Me.Def_Ftp_Server_HTML_Export_InternalSensors.Name = "Def_Ftp_Server_HTML_Export_InternalSensors"
        Me.Def_Ftp_Server_HTML_Export_InternalSensors.Size = New System.Drawing.Size(127, 17)
        Me.Def_Ftp_Server_HTML_Export_InternalSensors.TabIndex = 0
        Me.Def_Ftp_Server_HTML_Export_InternalSensors.Text = "Card Internal Sensors"
        Me.Def_Ftp_Server_HTML_Export_InternalSensors.UseVisualStyleBackColor = True
        '
        'Def_Ftp_Server_HTML_Export_Dome_State
        '
        Me.Def_Ftp_Server_HTML_Export_Dome_State.AutoSize = True
        Me.Def_Ftp_Server_HTML_Export_Dome_State.Location = New System.Drawing.Point(7, 20)
        Me.Def_Ftp_Server_HTML_Export_Dome_State.Name = "Def_Ftp_Server_HTML_Export_Dome_State"
        Me.Def_Ftp_Server_HTML_Export_Dome_State.Size = New System.Drawing.Size(80, 17)
        Me.Def_Ftp_Server_HTML_Export_Dome_State.TabIndex = 0
        Me.Def_Ftp_Server_HTML_Export_Dome_State.Text = "Dome state"
        Me.Def_Ftp_Server_HTML_Export_Dome_State.UseVisualStyleBackColor = True
        '
        'GroupBox13
        '
        Me.GroupBox13.Controls.Add(Me.Def_Ftp_Server_Enable_MaximDL_Photo_Export)
        Me.GroupBox13.Controls.Add(Me.Def_Ftp_Server_Enable_Html_Export)
        Me.GroupBox13.Controls.Add(Me.Def_Ftp_Server_Enable_Command_Proccesor)
        Me.GroupBox13.Controls.Add(Me.Def_Ftp_Server_Enable_Current_Dome_Status)
        Me.GroupBox13.Controls.Add(Me.Label201)
        Me.GroupBox13.Controls.Add(Me.Label159)
        Me.GroupBox13.Controls.Add(Me.Label204)
        Me.GroupBox13.Controls.Add(Me.Label203)
        Me.GroupBox13.Controls.Add(Me.Label202)
        Me.GroupBox13.Controls.Add(Me.Label192)
        Me.GroupBox13.Controls.Add(Me.Label190)
        Me.GroupBox13.Controls.Add(Me.Label191)
        Me.GroupBox13.Controls.Add(Me.Label148)
        Me.GroupBox13.Controls.Add(Me.Label158)
        Me.GroupBox13.Controls.Add(Me.Label111)
        Me.GroupBox13.Controls.Add(Me.Label189)
        Me.GroupBox13.Controls.Add(Me.Label_Def_Ftp_Server_Address)
        Me.GroupBox13.Controls.Add(Me.Def_Ftp_Server_Loop_MaximDL_Photo_Export)
        Me.GroupBox13.Controls.Add(Me.Def_Ftp_Server_Loop_Html_Export)
        Me.GroupBox13.Controls.Add(Me.Def_Ftp_Server_Loop_Command_Proccesor)
        Me.GroupBox13.Controls.Add(Me.Def_Ftp_Server_Loop_Current_Dome_Status)
        Me.GroupBox13.Controls.Add(Me.Def_Ftp_Server_Password)
        Me.GroupBox13.Controls.Add(Me.Def_Ftp_Server_MaximDL_Photo_FileName)
        Me.GroupBox13.Controls.Add(Me.Def_Ftp_Server_HTML_Template_FileName)
        Me.GroupBox13.Controls.Add(Me.Def_Ftp_Server_Current_Dome_Status_FileName)
        Me.GroupBox13.Controls.Add(Me.Def_Ftp_Server_Command_FileName)
        Me.GroupBox13.Controls.Add(Me.Def_Ftp_Server_UserName)
        Me.GroupBox13.Controls.Add(Me.Def_Ftp_Server_Address)
        Me.GroupBox13.Location = New System.Drawing.Point(8, 6)
        Me.GroupBox13.Name = "GroupBox13"
        Me.GroupBox13.Size = New System.Drawing.Size(408, 331)
        Me.GroupBox13.TabIndex = 0
        Me.GroupBox13.TabStop = False
        Me.GroupBox13.Text = "FTP / HTTP Server Parameters"
        '
        'Def_Ftp_Server_Enable_MaximDL_Photo_Export
        '
        Me.Def_Ftp_Server_Enable_MaximDL_Photo_Export.AutoSize = True
        Me.Def_Ftp_Server_Enable_MaximDL_Photo_Export.Location = New System.Drawing.Point(333, 247)
        Me.Def_Ftp_Server_Enable_MaximDL_Photo_Export.Name = "Def_Ftp_Server_Enable_MaximDL_Photo_Export"
        Me.Def_Ftp_Server_Enable_MaximDL_Photo_Export.Size = New System.Drawing.Size(15, 14)
        Me.Def_Ftp_Server_Enable_MaximDL_Photo_Export.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.Def_Ftp_Server_Enable_MaximDL_Photo_Export, "Enable upload active MaximDL doc to your WWW server." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.Def_Ftp_Server_Enable_MaximDL_Photo_Export.UseVisualStyleBackColor = True
        '
        'Def_Ftp_Server_Enable_Html_Export
        '
        Me.Def_Ftp_Server_Enable_Html_Export.AutoSize = True
        Me.Def_Ftp_Server_Enable_Html_Export.Location = New System.Drawing.Point(333, 212)
        Me.Def_Ftp_Server_Enable_Html_Export.Name = "Def_Ftp_Server_Enable_Html_Export"
        Me.Def_Ftp_Server_Enable_Html_Export.Size = New System.Drawing.Size(15, 14)
        Me.Def_Ftp_Server_Enable_Html_Export.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.Def_Ftp_Server_Enable_Html_Export, "Enable upload HTML page with observatory status")
        Me.Def_Ftp_Server_Enable_Html_Export.UseVisualStyleBackColor = True
        '
        'Def_Ftp_Server_Enable_Command_Proccesor
        '
        Me.Def_Ftp_Server_Enable_Command_Proccesor.AutoSize = True
        Me.Def_Ftp_Server_Enable_Command_Proccesor.Location = New System.Drawing.Point(333, 176)
        Me.Def_Ftp_Server_Enable_Command_Proccesor.Name = "Def_Ftp_Server_Enable_Command_Proccesor"
        Me.Def_Ftp_Server_Enable_Command_Proccesor.Size = New System.Drawing.Size(15, 14)
        Me.Def_Ftp_Server_Enable_Command_Proccesor.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.Def_Ftp_Server_Enable_Command_Proccesor, "Enable procces Command from WWW page")
        Me.Def_Ftp_Server_Enable_Command_Proccesor.UseVisualStyleBackColor = True
        '
        'Def_Ftp_Server_Enable_Current_Dome_Status
        '
        Me.Def_Ftp_Server_Enable_Current_Dome_Status.AutoSize = True
        Me.Def_Ftp_Server_Enable_Current_Dome_Status.Location = New System.Drawing.Point(333, 141)
        Me.Def_Ftp_Server_Enable_Current_Dome_Status.Name = "Def_Ftp_Server_Enable_Current_Dome_Status"
        Me.Def_Ftp_Server_Enable_Current_Dome_Status.Size = New System.Drawing.Size(15, 14)
        Me.Def_Ftp_Server_Enable_Current_Dome_Status.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.Def_Ftp_Server_Enable_Current_Dome_Status, "Enable Current Observatory Status upload to WWW server")
        Me.Def_Ftp_Server_Enable_Current_Dome_Status.UseVisualStyleBackColor = True
        '
        'Label201
        '
        Me.Label201.AutoSize = True
        Me.Label201.Location = New System.Drawing.Point(359, 120)
        Me.Label201.Name = "Label201"
        Me.Label201.Size = New System.Drawing.Size(31, 13)
        Me.Label201.TabIndex = 5
        Me.Label201.Text = "Loop"
        '
        'Label159
        '
        Me.Label159.AutoSize = True
        Me.Label159.Location = New System.Drawing.Point(318, 120)
        Me.Label159.Name = "Label159"
        Me.Label159.Size = New System.Drawing.Size(40, 13)
        Me.Label159.TabIndex = 5
        Me.Label159.Text = "Enable"
        '
        'Label204
        '
        Me.Label204.AutoSize = True
        Me.Label204.Location = New System.Drawing.Point(391, 248)
        Me.Label204.Name = "Label204"
        Me.Label204.Size = New System.Drawing.Size(12, 13)
        Me.Label204.TabIndex = 4
        Me.Label204.Text = "s"
        '
        'Label203
        '
        Me.Label203.AutoSize = True
        Me.Label203.Location = New System.Drawing.Point(391, 213)
        Me.Label203.Name = "Label203"
        Me.Label203.Size = New System.Drawing.Size(12, 13)
        Me.Label203.TabIndex = 4
        Me.Label203.Text = "s"
        '
        'Label202
        '
        Me.Label202.AutoSize = True
        Me.Label202.Location = New System.Drawing.Point(391, 180)
        Me.Label202.Name = "Label202"
        Me.Label202.Size = New System.Drawing.Size(12, 13)
        Me.Label202.TabIndex = 4
        Me.Label202.Text = "s"
        '
        'Label192
        '
        Me.Label192.AutoSize = True
        Me.Label192.Location = New System.Drawing.Point(391, 142)
        Me.Label192.Name = "Label192"
        Me.Label192.Size = New System.Drawing.Size(12, 13)
        Me.Label192.TabIndex = 4
        Me.Label192.Text = "s"
        '
        'Label190
        '
        Me.Label190.AutoSize = True
        Me.Label190.Location = New System.Drawing.Point(10, 79)
        Me.Label190.Name = "Label190"
        Me.Label190.Size = New System.Drawing.Size(53, 13)
        Me.Label190.TabIndex = 4
        Me.Label190.Text = "Password"
        '
        'Label191
        '
        Me.Label191.AutoSize = True
        Me.Label191.Location = New System.Drawing.Point(9, 247)
        Me.Label191.Name = "Label191"
        Me.Label191.Size = New System.Drawing.Size(82, 26)
        Me.Label191.TabIndex = 3
        Me.Label191.Text = "MaximDL Photo" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "File Name" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Label148
        '
        Me.Label148.AutoSize = True
        Me.Label148.Location = New System.Drawing.Point(9, 212)
        Me.Label148.Name = "Label148"
        Me.Label148.Size = New System.Drawing.Size(87, 26)
        Me.Label148.TabIndex = 3
        Me.Label148.Text = "HTML Template " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "File Name" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Label158
        '
        Me.Label158.AutoSize = True
        Me.Label158.Location = New System.Drawing.Point(9, 141)
        Me.Label158.Name = "Label158"
        Me.Label158.Size = New System.Drawing.Size(77, 26)
        Me.Label158.TabIndex = 3
        Me.Label158.Text = "Current Status " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "File Name"
        '
        'Label111
        '
        Me.Label111.AutoSize = True
        Me.Label111.Location = New System.Drawing.Point(10, 176)
        Me.Label111.Name = "Label111"
        Me.Label111.Size = New System.Drawing.Size(57, 26)
        Me.Label111.TabIndex = 3
        Me.Label111.Text = "Command " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "File Name"
        '
        'Label189
        '
        Me.Label189.AutoSize = True
        Me.Label189.Location = New System.Drawing.Point(10, 51)
        Me.Label189.Name = "Label189"
        Me.Label189.Size = New System.Drawing.Size(60, 13)
        Me.Label189.TabIndex = 3
        Me.Label189.Text = "User Name"
        '
        'Label_Def_Ftp_Server_Address
        '
        Me.Label_Def_Ftp_Server_Address.AutoSize = True
        Me.Label_Def_Ftp_Server_Address.Location = New System.Drawing.Point(10, 22)
        Me.Label_Def_Ftp_Server_Address.Name = "Label_Def_Ftp_Server_Address"
        Me.Label_Def_Ftp_Server_Address.Size = New System.Drawing.Size(73, 26)
        Me.Label_Def_Ftp_Server_Address.TabIndex = 2
        Me.Label_Def_Ftp_Server_Address.Text = "Ftp Server " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Address (URI)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Def_Ftp_Server_Loop_MaximDL_Photo_Export
        '
        Me.Def_Ftp_Server_Loop_MaximDL_Photo_Export.Location = New System.Drawing.Point(362, 244)
        Me.Def_Ftp_Server_Loop_MaximDL_Photo_Export.Name = "Def_Ftp_Server_Loop_MaximDL_Photo_Export"
        Me.Def_Ftp_Server_Loop_MaximDL_Photo_Export.Size = New System.Drawing.Size(23, 20)
        Me.Def_Ftp_Server_Loop_MaximDL_Photo_Export.TabIndex = 1
        Me.Def_Ftp_Server_Loop_MaximDL_Photo_Export.Text = "60"
        Me.ToolTip1.SetToolTip(Me.Def_Ftp_Server_Loop_MaximDL_Photo_Export, "The time interval between successive uploads.")
        '
        'Def_Ftp_Server_Loop_Html_Export
        '
        Me.Def_Ftp_Server_Loop_Html_Export.Location = New System.Drawing.Point(362, 209)
        Me.Def_Ftp_Server_Loop_Html_Export.Name = "Def_Ftp_Server_Loop_Html_Export"
        Me.Def_Ftp_Server_Loop_Html_Export.Size = New System.Drawing.Size(23, 20)
        Me.Def_Ftp_Server_Loop_Html_Export.TabIndex = 1
        Me.Def_Ftp_Server_Loop_Html_Export.Text = "60"
        Me.ToolTip1.SetToolTip(Me.Def_Ftp_Server_Loop_Html_Export, "The time interval between successive " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "updates the HTML status file " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "on " & _
        "WWW server")
        '
        'Def_Ftp_Server_Loop_Command_Proccesor
        '
        Me.Def_Ftp_Server_Loop_Command_Proccesor.Location = New System.Drawing.Point(362, 176)
        Me.Def_Ftp_Server_Loop_Command_Proccesor.Name = "Def_Ftp_Server_Loop_Command_Proccesor"
        Me.Def_Ftp_Server_Loop_Command_Proccesor.Size = New System.Drawing.Size(23, 20)
        Me.Def_Ftp_Server_Loop_Command_Proccesor.TabIndex = 1
        Me.Def_Ftp_Server_Loop_Command_Proccesor.Text = "60"
        Me.ToolTip1.SetToolTip(Me.Def_Ftp_Server_Loop_Command_Proccesor, "The time interval between successive " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "reading and proccesing  commands " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "fr" & _
                "om WWW serwer" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'Def_Ftp_Server_Loop_Current_Dome_Status
        '
        Me.Def_Ftp_Server_Loop_Current_Dome_Status.Location = New System.Drawing.Point(362, 138)
        Me.Def_Ftp_Server_Loop_Current_Dome_Status.Name = "Def_Ftp_Server_Loop_Current_Dome_Status"
        Me.Def_Ftp_Server_Loop_Current_Dome_Status.Size = New System.Drawing.Size(23, 20)
        Me.Def_Ftp_Server_Loop_Current_Dome_Status.TabIndex = 1
        Me.Def_Ftp_Server_Loop_Current_Dome_Status.Text = "60"
        Me.ToolTip1.SetToolTip(Me.Def_Ftp_Server_Loop_Current_Dome_Status, "The time interval between successive " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "updates the status file on the WWW server")
        '
        'Def_Ftp_Server_Password
        '
        Me.Def_Ftp_Server_Password.Location = New System.Drawing.Point(103, 76)
        Me.Def_Ftp_Server_Password.Name = "Def_Ftp_Server_Password"
        Me.Def_Ftp_Server_Password.Size = New System.Drawing.Size(299, 20)
        Me.Def_Ftp_Server_Password.TabIndex = 1
        Me.Def_Ftp_Server_Password.Text = "YourPassword"
        Me.ToolTip1.SetToolTip(Me.Def_Ftp_Server_Password, "Your password")
        Me.Def_Ftp_Server_Password.UseSystemPasswordChar = True
        '
        'Def_Ftp_Server_MaximDL_Photo_FileName
        '
        Me.Def_Ftp_Server_MaximDL_Photo_FileName.Location = New System.Drawing.Point(103, 244)
        Me.Def_Ftp_Server_MaximDL_Photo_FileName.Name = "Def_Ftp_Server_MaximDL_Photo_FileName"
        Me.Def_Ftp_Server_MaximDL_Photo_FileName.Size = New System.Drawing.Size(221, 20)
        Me.Def_Ftp_Server_MaximDL_Photo_FileName.TabIndex = 1
        Me.Def_Ftp_Server_MaximDL_Photo_FileName.Text = "MaximDL_Last_Photo.jpg"
        Me.ToolTip1.SetToolTip(Me.Def_Ftp_Server_MaximDL_Photo_FileName, "File with the active document opened into MaximDL." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "This file will be uploaded" & _
        " to your WWW server into jpg file format.")
        '
        'Def_Ftp_Server_HTML_Template_FileName
        '
        Me.Def_Ftp_Server_HTML_Template_FileName.Location = New System.Drawing.Point(103, 209)
        Me.Def_Ftp_Server_HTML_Template_FileName.Name = "Def_Ftp_Server_HTML_Template_FileName"
        Me.Def_Ftp_Server_HTML_Template_FileName.Size = New System.Drawing.Size(221, 20)
        Me.Def_Ftp_Server_HTML_Template_FileName.TabIndex = 1
        Me.Def_Ftp_Server_HTML_Template_FileName.Text = "Temlate_Observatory_Page.html"
        Me.ToolTip1.SetToolTip(Me.Def_Ftp_Server_HTML_Template_FileName, resources.GetString("Def_Ftp_Server_HTML_Template_FileName.ToolTip"))
        '
        'Def_Ftp_Server_Current_Dome_Status_FileName
        '
        Me.Def_Ftp_Server_Current_Dome_Status_FileName.Location = New System.Drawing.Point(103, 138)
        Me.Def_Ftp_Server_Current_Dome_Status_FileName.Name = "Def_Ftp_Server_Current_Dome_Status_FileName"
        Me.Def_Ftp_Server_Current_Dome_Status_FileName.Size = New System.Drawing.Size(221, 20)
        Me.Def_Ftp_Server_Current_Dome_Status_FileName.TabIndex = 1
        Me.Def_Ftp_Server_Current_Dome_Status_FileName.Text = "CurrentDomeStatus.txt"
        Me.ToolTip1.SetToolTip(Me.Def_Ftp_Server_Current_Dome_Status_FileName, "File with the current status data of the observatory." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "This file wil be uploade" & _
        "d to your WWW server." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'Def_Ftp_Server_Command_FileName
        '
        Me.Def_Ftp_Server_Command_FileName.Location = New System.Drawing.Point(103, 173)
        Me.Def_Ftp_Server_Command_FileName.Name = "Def_Ftp_Server_Command_FileName"
        Me.Def_Ftp_Server_Command_FileName.Size = New System.Drawing.Size(221, 20)
        Me.Def_Ftp_Server_Command_FileName.TabIndex = 1
        Me.Def_Ftp_Server_Command_FileName.Text = "WWW_Command_Log.txt"
        Me.ToolTip1.SetToolTip(Me.Def_Ftp_Server_Command_FileName, "File with dome commands " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "generated by WWW server." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "This fi" & _
        "le will be downloaded " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "from your WWW server and proccesed by driver.")
        '
        'Def_Ftp_Server_UserName
        '
        Me.Def_Ftp_Server_UserName.Location = New System.Drawing.Point(103, 48)
        Me.Def_Ftp_Server_UserName.Name = "Def_Ftp_Server_UserName"
        Me.Def_Ftp_Server_UserName.Size = New System.Drawing.Size(299, 20)
        Me.Def_Ftp_Server_UserName.TabIndex = 1
        Me.Def_Ftp_Server_UserName.Text = "YourUserName"
        Me.ToolTip1.SetToolTip(Me.Def_Ftp_Server_UserName, "Your user name")
        '
        'Def_Ftp_Server_Address
        '
        Me.Def_Ftp_Server_Address.Location = New System.Drawing.Point(103, 19)
        Me.Def_Ftp_Server_Address.Name = "Def_Ftp_Server_Address"
        Me.Def_Ftp_Server_Address.Size = New System.Drawing.Size(299, 20)
        Me.Def_Ftp_Server_Address.TabIndex = 1
        Me.Def_Ftp_Server_Address.Text = "ftp://ftp.YourServerName.com/Directory/"
        Me.ToolTip1.SetToolTip(Me.Def_Ftp_Server_Address, "for eq: " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ftp://ftp.FtpServerAddress.com/" & _
        "Directory/" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "c:\MiveVia\DomeStatus_Out\" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "\\Dome\MiveVia\DomeStarus_Out\")
        '
        'Daily
        '
        Me.Daily.Controls.Add(Me.GroupBox17)
        Me.Daily.Controls.Add(Me.GroupBox21)
        Me.Daily.Controls.Add(Me.GroupBox16)
        Me.Daily.Controls.Add(Me.GroupBox_Daily_Finish)
        Me.Daily.Controls.Add(Me.Label215)
        Me.Daily.Controls.Add(Me.Label212)
        Me.Daily.Controls.Add(Me.GroupBox_Daily_Start)
        Me.Daily.Location = New System.Drawing.Point(4, 22)
        Me.Daily.Name = "Daily"
        Me.Daily.Padding = New System.Windows.Forms.Padding(3)
        Me.Daily.Size = New System.Drawing.Size(422, 461)
        Me.Daily.TabIndex = 9
        Me.Daily.Text = "Daily Operations"
        Me.Daily.UseVisualStyleBackColor = True
        '
        'GroupBox17
        '
        Me.GroupBox17.Controls.Add(Me.Def_Daily_Activate_Daily_Scripts)
        Me.GroupBox17.Location = New System.Drawing.Point(7, 6)
        Me.GroupBox17.Name = "GroupBox17"
        Me.GroupBox17.Size = New System.Drawing.Size(409, 48)
        Me.GroupBox17.TabIndex = 7
        Me.GroupBox17.TabStop = False
        Me.GroupBox17.Text = "Daily Scripts"
        Me.ToolTip1.SetToolTip(Me.GroupBox17, resources.GetString("GroupBox17.ToolTip"))
        '
        'Def_Daily_Activate_Daily_Scripts
        '
        Me.Def_Daily_Activate_Daily_Scripts.AutoSize = True
        Me.Def_Daily_Activate_Daily_Scripts.Location = New System.Drawing.Point(6, 19)
        Me.Def_Daily_Activate_Daily_Scripts.Name = "Def_Daily_Activate_Daily_Scripts"
        Me.Def_Daily_Activate_Daily_Scripts.Size = New System.Drawing.Size(120, 17)
        Me.Def_Daily_Activate_Daily_Scripts.TabIndex = 6
        Me.Def_Daily_Activate_Daily_Scripts.Text = "Enable Daily Scripts"
        Me.ToolTip1.SetToolTip(Me.Def_Daily_Activate_Daily_Scripts, "Enable or disable daily scripts exeqution")
        Me.Def_Daily_Activate_Daily_Scripts.UseVisualStyleBackColor = True
        '
        'GroupBox21
        '
        Me.GroupBox21.Controls.Add(Me.Planet_AZ_Label)
        Me.GroupBox21.Controls.Add(Me.Planet_DEC_Label)
        Me.GroupBox21.Controls.Add(Me.Planet_Set_Label)
        Me.GroupBox21.Controls.Add(Me.Planet_ALT_Label)
        Me.GroupBox21.Controls.Add(Me.Planet_RA_Label)
        Me.GroupBox21.Controls.Add(Me.Planet_Rise_Label)
        Me.GroupBox21.Controls.Add(Me.Label218)
        Me.GroupBox21.Controls.Add(Me.Label217)
        Me.GroupBox21.Controls.Add(Me.Label216)
        Me.GroupBox21.Controls.Add(Me.Label208)
        Me.GroupBox21.Controls.Add(Me.Label207)
        Me.GroupBox21.Controls.Add(Me.Label206)
        Me.GroupBox21.Controls.Add(Me.Def_Daily_Telescope_Slew_To_Object)
        Me.GroupBox21.Controls.Add(Me.Label209)
        Me.GroupBox21.Controls.Add(Me.Def_Daily_Object_Selector)
        Me.GroupBox21.Location = New System.Drawing.Point(202, 185)
        Me.GroupBox21.Name = "GroupBox21"
        Me.GroupBox21.Size = New System.Drawing.Size(214, 188)
        Me.GroupBox21.TabIndex = 4
        Me.GroupBox21.TabStop = False
        Me.GroupBox21.Text = "Object"
        Me.ToolTip1.SetToolTip(Me.GroupBox21, "Calculate Sun or Moon " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "rise/set time and position.")
        '
        'Planet_AZ_Label
        '
        Me.Planet_AZ_Label.AutoSize = True
        Me.Planet_AZ_Label.Location = New System.Drawing.Point(147, 163)
        Me.Planet_AZ_Label.Name = "Planet_AZ_Label"
        Me.Planet_AZ_Label.Size = New System.Drawing.Size(49, 13)
        Me.Planet_AZ_Label.TabIndex = 7
        Me.Planet_AZ_Label.Text = "00:00:00"
        '
        'Planet_DEC_Label
        '
        Me.Planet_DEC_Label.AutoSize = True
        Me.Planet_DEC_Label.Location = New System.Drawing.Point(147, 133)
        Me.Planet_DEC_Label.Name = "Planet_DEC_Label"
        Me.Planet_DEC_Label.Size = New System.Drawing.Size(49, 13)
        Me.Planet_DEC_Label.TabIndex = 7
        Me.Planet_DEC_Label.Text = "00:00:00"
        '
        'Planet_Set_Label
        '
        Me.Planet_Set_Label.AutoSize = True
        Me.Planet_Set_Label.Location = New System.Drawing.Point(147, 58)
        Me.Planet_Set_Label.Name = "Planet_Set_Label"
        Me.Planet_Set_Label.Size = New System.Drawing.Size(34, 13)
        Me.Planet_Set_Label.TabIndex = 7
        Me.Planet_Set_Label.Text = "00:00"
        '
        'Planet_ALT_Label
        '
        Me.Planet_ALT_Label.AutoSize = True
        Me.Planet_ALT_Label.Location = New System.Drawing.Point(57, 163)
        Me.Planet_ALT_Label.Name = "Planet_ALT_Label"
        Me.Planet_ALT_Label.Size = New System.Drawing.Size(49, 13)
        Me.Planet_ALT_Label.TabIndex = 7
        Me.Planet_ALT_Label.Text = "00:00:00"
        '
        'Planet_RA_Label
        '
        Me.Planet_RA_Label.AutoSize = True
        Me.Planet_RA_Label.Location = New System.Drawing.Point(57, 133)
        Me.Planet_RA_Label.Name = "Planet_RA_Label"
        Me.Planet_RA_Label.Size = New System.Drawing.Size(49, 13)
        Me.Planet_RA_Label.TabIndex = 7
        Me.Planet_RA_Label.Text = "00:00:00"
        '
        'Planet_Rise_Label
        '
        Me.Planet_Rise_Label.AutoSize = True
        Me.Planet_Rise_Label.Location = New System.Drawing.Point(57, 58)
        Me.Planet_Rise_Label.Name = "Planet_Rise_Label"
        Me.Planet_Rise_Label.Size = New System.Drawing.Size(34, 13)
        Me.Planet_Rise_Label.TabIndex = 7
        Me.Planet_Rise_Label.Text = "00:00"
        '
        'Label218
        '
        Me.Label218.AutoSize = True
        Me.Label218.Location = New System.Drawing.Point(57, 151)
        Me.Label218.Name = "Label218"
        Me.Label218.Size = New System.Drawing.Size(27, 13)
        Me.Label218.TabIndex = 7
        Me.Label218.Text = "ALT"
        '
        'Label217
        '
        Me.Label217.AutoSize = True
        Me.Label217.Location = New System.Drawing.Point(147, 150)
        Me.Label217.Name = "Label217"
        Me.Label217.Size = New System.Drawing.Size(21, 13)
        Me.Label217.TabIndex = 7
        Me.Label217.Text = "AZ"
        '
        'Label216
        '
        Me.Label216.AutoSize = True
        Me.Label216.Location = New System.Drawing.Point(57, 121)
        Me.Label216.Name = "Label216"
        Me.Label216.Size = New System.Drawing.Size(22, 13)
        Me.Label216.TabIndex = 7
        Me.Label216.Text = "RA"
        '
        'Label208
        '
        Me.Label208.AutoSize = True
        Me.Label208.Location = New System.Drawing.Point(147, 120)
        Me.Label208.Name = "Label208"
        Me.Label208.Size = New System.Drawing.Size(29, 13)
        Me.Label208.TabIndex = 7
        Me.Label208.Text = "DEC"
        '
        'Label207
        '
        Me.Label207.AutoSize = True
        Me.Label207.Location = New System.Drawing.Point(57, 45)
        Me.Label207.Name = "Label207"
        Me.Label207.Size = New System.Drawing.Size(34, 13)
        Me.Label207.TabIndex = 7
        Me.Label207.Text = "Raise"
        '
        'Label206
        '
        Me.Label206.AutoSize = True
        Me.Label206.Location = New System.Drawing.Point(147, 45)
        Me.Label206.Name = "Label206"
        Me.Label206.Size = New System.Drawing.Size(23, 13)
        Me.Label206.TabIndex = 7
        Me.Label206.Text = "Set"
        '
        'Def_Daily_Telescope_Slew_To_Object
        '
        Me.Def_Daily_Telescope_Slew_To_Object.AutoSize = True
        Me.Def_Daily_Telescope_Slew_To_Object.Location = New System.Drawing.Point(8, 87)
        Me.Def_Daily_Telescope_Slew_To_Object.Name = "Def_Daily_Telescope_Slew_To_Object"
        Me.Def_Daily_Telescope_Slew_To_Object.Size = New System.Drawing.Size(149, 30)
        Me.Def_Daily_Telescope_Slew_To_Object.TabIndex = 6
        Me.Def_Daily_Telescope_Slew_To_Object.Text = "Slew Telescope to object " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "when script start"
        Me.ToolTip1.SetToolTip(Me.Def_Daily_Telescope_Slew_To_Object, "Enable slew telescope to the Sun or Moon position")
        Me.Def_Daily_Telescope_Slew_To_Object.UseVisualStyleBackColor = True
        '
        'Label209
        '
        Me.Label209.AutoSize = True
        Me.Label209.Location = New System.Drawing.Point(3, 22)
        Me.Label209.Name = "Label209"
        Me.Label209.Size = New System.Drawing.Size(37, 13)
        Me.Label209.TabIndex = 0
        Me.Label209.Text = "Select"
        '
        'Def_Daily_Object_Selector
        '
        Me.Def_Daily_Object_Selector.FormattingEnabled = True
        Me.Def_Daily_Object_Selector.Items.AddRange(New Object() {"Sun", "Moon"})
        Me.Def_Daily_Object_Selector.Location = New System.Drawing.Point(60, 19)
        Me.Def_Daily_Object_Selector.Name = "Def_Daily_Object_Selector"
        Me.Def_Daily_Object_Selector.Size = New System.Drawing.Size(131, 21)
        Me.Def_Daily_Object_Selector.TabIndex = 2
        Me.Def_Daily_Object_Selector.Text = "Sun"
        Me.ToolTip1.SetToolTip(Me.Def_Daily_Object_Selector, "Select object (Sun or Moon) " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "for calculate exequte time " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Daily_Sta" & _
        "rt and Daily_Finish scripts")
        '
        'GroupBox16
        '
        Me.GroupBox16.Controls.Add(Me.Def_Daily_Day_Sunday)
        Me.GroupBox16.Controls.Add(Me.Def_Daily_Day_Saturday)
        Me.GroupBox16.Controls.Add(Me.Def_Daily_Day_Friday)
        Me.GroupBox16.Controls.Add(Me.Def_Daily_Day_Thursday)
        Me.GroupBox16.Controls.Add(Me.Def_Daily_Day_Wednesday)
        Me.GroupBox16.Controls.Add(Me.Def_Daily_Day_Tuesday)
        Me.GroupBox16.Controls.Add(Me.Def_Daily_Day_Monday)
        Me.GroupBox16.Location = New System.Drawing.Point(6, 185)
        Me.GroupBox16.Name = "GroupBox16"
        Me.GroupBox16.Size = New System.Drawing.Size(190, 188)
        Me.GroupBox16.TabIndex = 5
        Me.GroupBox16.TabStop = False
        Me.GroupBox16.Text = "Period"
        Me.ToolTip1.SetToolTip(Me.GroupBox16, "Run scripts only on selected week days")
        '
        'Def_Daily_Day_Sunday
        '
        Me.Def_Daily_Day_Sunday.AutoSize = True
        Me.Def_Daily_Day_Sunday.Location = New System.Drawing.Point(6, 156)
        Me.Def_Daily_Day_Sunday.Name = "Def_Daily_Day_Sunday"
        Me.Def_Daily_Day_Sunday.Size = New System.Drawing.Size(62, 17)
        Me.Def_Daily_Day_Sunday.TabIndex = 6
        Me.Def_Daily_Day_Sunday.Text = "Sunday"
        Me.Def_Daily_Day_Sunday.UseVisualStyleBackColor = True
        '
        'Def_Daily_Day_Saturday
        '
        Me.Def_Daily_Day_Saturday.AutoSize = True
        Me.Def_Daily_Day_Saturday.Location = New System.Drawing.Point(6, 133)
        Me.Def_Daily_Day_Saturday.Name = "Def_Daily_Day_Saturday"
        Me.Def_Daily_Day_Saturday.Size = New System.Drawing.Size(68, 17)
        Me.Def_Daily_Day_Saturday.TabIndex = 6
        Me.Def_Daily_Day_Saturday.Text = "Saturday"
        Me.Def_Daily_Day_Saturday.UseVisualStyleBackColor = True
        '
        'Def_Daily_Day_Friday
        '
        Me.Def_Daily_Day_Friday.AutoSize = True
        Me.Def_Daily_Day_Friday.Location = New System.Drawing.Point(6, 110)
        Me.Def_Daily_Day_Friday.Name = "Def_Daily_Day_Friday"
        Me.Def_Daily_Day_Friday.Size = New System.Drawing.Size(54, 17)
        Me.Def_Daily_Day_Friday.TabIndex = 6
        Me.Def_Daily_Day_Friday.Text = "Friday"
        Me.Def_Daily_Day_Friday.UseVisualStyleBackColor = True
        '
        'Def_Daily_Day_Thursday
        '
        Me.Def_Daily_Day_Thursday.AutoSize = True
        Me.Def_Daily_Day_Thursday.Location = New System.Drawing.Point(6, 87)
        Me.Def_Daily_Day_Thursday.Name = "Def_Daily_Day_Thursday"
        Me.Def_Daily_Day_Thursday.Size = New System.Drawing.Size(70, 17)
        Me.Def_Daily_Day_Thursday.TabIndex = 6
        Me.Def_Daily_Day_Thursday.Text = "Thursday"
        Me.Def_Daily_Day_Thursday.UseVisualStyleBackColor = True
        '
        'Def_Daily_Day_Wednesday
        '
        Me.Def_Daily_Day_Wednesday.AutoSize = True
        Me.Def_Daily_Day_Wednesday.Location = New System.Drawing.Point(6, 64)
        Me.Def_Daily_Day_Wednesday.Name = "Def_Daily_Day_Wednesday"
        Me.Def_Daily_Day_Wednesday.Size = New System.Drawing.Size(83, 17)
        Me.Def_Daily_Day_Wednesday.TabIndex = 6
        Me.Def_Daily_Day_Wednesday.Text = "Wednesday"
    End Sub

End Class
