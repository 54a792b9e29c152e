Partial Class Config
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Config))
        '
        'Label107
        '
        Label107.Location = New System.Drawing.Point(7, 61)
        Label107.Name = "Label107"
        Label107.Size = New System.Drawing.Size(65, 26)
        Label107.TabIndex = 72
        Label107.Text = "Max Rotate:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(Angle)"
        '
        'Label40
        '
        Label40.AutoSize = True
        Label40.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Label40.Location = New System.Drawing.Point(133, 20)
        Label40.Name = "Label40"
        Label40.Size = New System.Drawing.Size(22, 13)
        Label40.TabIndex = 16
        Label40.Text = "ms"
        '
        'Def_DomeStopPause
        '
        HelpProvider1.SetHelpKeyword(Def_DomeStopPause, "530")
        HelpProvider1.SetHelpNavigator(Def_DomeStopPause, System.Windows.Forms.HelpNavigator.TopicId)
        Def_DomeStopPause.Location = New System.Drawing.Point(100, 17)
        Def_DomeStopPause.Name = "Def_DomeStopPause"
        HelpProvider1.SetShowHelp(Def_DomeStopPause, True)
        Def_DomeStopPause.Size = New System.Drawing.Size(34, 20)
        Def_DomeStopPause.TabIndex = 0
        Def_DomeStopPause.Text = "2000"
        ToolTip1.SetToolTip(Def_DomeStopPause, "Dome Pause after stop command")
        '
        'Label41
        '
        Label41.AutoSize = True
        Label41.Location = New System.Drawing.Point(6, 21)
        Label41.Name = "Label41"
        Label41.Size = New System.Drawing.Size(96, 17)
        Label41.TabIndex = 2
        Label41.Text = "Dome Stop Pause"
        Label41.UseCompatibleTextRendering = True
        '
        'GroupBox_ProgramFlow
        '
        GroupBox_ProgramFlow.Controls.Add(Me.Def_Card_Disable_Calibration_Request)
        GroupBox_ProgramFlow.Controls.Add(Me.Def_Precision)
        GroupBox_ProgramFlow.Controls.Add(Me.Label47)
        GroupBox_ProgramFlow.Controls.Add(Me.Def_Card_Restart_After_USB_Connection_Lost)
        GroupBox_ProgramFlow.Controls.Add(Me.Label84)
        GroupBox_ProgramFlow.Controls.Add(Me.Label151)
        GroupBox_ProgramFlow.Controls.Add(Me.Def_GoToPowerFail_Counter_Max)
        GroupBox_ProgramFlow.Controls.Add(Me.Label149)
        GroupBox_ProgramFlow.Controls.Add(Me.Def_Low_Battery_Treshold_Dome)
        GroupBox_ProgramFlow.Controls.Add(Me.Label150)
        GroupBox_ProgramFlow.Controls.Add(Me.Label126)
        GroupBox_ProgramFlow.Controls.Add(Me.Def_Card_NegHomeSensor)
        GroupBox_ProgramFlow.Controls.Add(Me.Label110)
        GroupBox_ProgramFlow.Controls.Add(Me.Label145)
        GroupBox_ProgramFlow.Controls.Add(Me.Def_DomeAzCounter_Min)
        GroupBox_ProgramFlow.Controls.Add(Me.Def_DomeAzCounter_Max)
        GroupBox_ProgramFlow.Controls.Add(Me.Def_Low_Battery_Treshold_Shutter)
        GroupBox_ProgramFlow.Controls.Add(Me.Label144)
        GroupBox_ProgramFlow.Controls.Add(Me.Label155)
        GroupBox_ProgramFlow.Controls.Add(Me.Label127)
        GroupBox_ProgramFlow.Controls.Add(Me.Label16)
        GroupBox_ProgramFlow.Controls.Add(Me.Def_Card_Name)
        GroupBox_ProgramFlow.Controls.Add(Me.Label56)
        GroupBox_ProgramFlow.Controls.Add(Me.Def_Card_USBdress)
        GroupBox_ProgramFlow.Controls.Add(Me.Label46)
        GroupBox_ProgramFlow.Controls.Add(Me.Label125)
        GroupBox_ProgramFlow.Controls.Add(Me.Label44)
        GroupBox_ProgramFlow.Controls.Add(Me.Def_DebounceTime_Sensors)
        GroupBox_ProgramFlow.Controls.Add(Me.Label124)
        GroupBox_ProgramFlow.Controls.Add(Me.Def_DebounceTime_Counter)
        GroupBox_ProgramFlow.Controls.Add(Me.Label45)
        HelpProvider1.SetHelpKeyword(GroupBox_ProgramFlow, "480")
        HelpProvider1.SetHelpNavigator(GroupBox_ProgramFlow, System.Windows.Forms.HelpNavigator.TopicId)
        GroupBox_ProgramFlow.Location = New System.Drawing.Point(8, 3)
        GroupBox_ProgramFlow.Name = "GroupBox_ProgramFlow"
        HelpProvider1.SetShowHelp(GroupBox_ProgramFlow, True)
        GroupBox_ProgramFlow.Size = New System.Drawing.Size(245, 326)
        GroupBox_ProgramFlow.TabIndex = 61
        GroupBox_ProgramFlow.TabStop = False
        GroupBox_ProgramFlow.Text = "Card Configuration"
        '
        'Def_Card_Disable_Calibration_Request
        '
        Me.Def_Card_Disable_Calibration_Request.AutoSize = True
        Me.Def_Card_Disable_Calibration_Request.Location = New System.Drawing.Point(145, 205)
        Me.Def_Card_Disable_Calibration_Request.Name = "Def_Card_Disable_Calibration_Request"
        Me.Def_Card_Disable_Calibration_Request.Size = New System.Drawing.Size(90, 30)
        Me.Def_Card_Disable_Calibration_Request.TabIndex = 88
        Me.Def_Card_Disable_Calibration_Request.Text = "Disable Calib." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Request"
        ToolTip1.SetToolTip(Me.Def_Card_Disable_Calibration_Request, "Set this option for RollOffRoof observatory")
        Me.Def_Card_Disable_Calibration_Request.UseVisualStyleBackColor = True
        '
        'Def_Precision
        '
        Me.Def_Precision.FormattingEnabled = True
        Me.Def_Precision.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "15", "20", "25", "30", "40", "50", "60", "70", "80", "90", "100", "150", "200"})
        Me.Def_Precision.Location = New System.Drawing.Point(159, 265)
        Me.Def_Precision.Name = "Def_Precision"
        Me.Def_Precision.Size = New System.Drawing.Size(50, 21)
        Me.Def_Precision.TabIndex = 87
        Me.Def_Precision.Text = "1"
        ToolTip1.SetToolTip(Me.Def_Precision, "Chose telescop and dome position compare precision" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "in encoder ti" & _
        "cks")
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(6, 265)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(88, 26)
        Me.Label47.TabIndex = 86
        Me.Label47.Text = "Position compare" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "precision"
        '
        'Def_Card_Restart_After_USB_Connection_Lost
        '
        Me.Def_Card_Restart_After_USB_Connection_Lost.AutoSize = True
        Me.Def_Card_Restart_After_USB_Connection_Lost.Location = New System.Drawing.Point(8, 235)
        Me.Def_Card_Restart_After_USB_Connection_Lost.Name = "Def_Card_Restart_After_USB_Connection_Lost"
        Me.Def_Card_Restart_After_USB_Connection_Lost.Size = New System.Drawing.Size(128, 30)
        Me.Def_Card_Restart_After_USB_Connection_Lost.TabIndex = 85
        Me.Def_Card_Restart_After_USB_Connection_Lost.Text = "Card Reset After " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "USB Connection Lost"
        ToolTip1.SetToolTip(Me.Def_Card_Restart_After_USB_Connection_Lost, "Card can do yourself cold restart after detect " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "that there is no USB connecti" & _
        "on to PC computer." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "For proper work you must have main power connected " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "via Rel1 relay (Reset)" & _
        ".")
        Me.Def_Card_Restart_After_USB_Connection_Lost.UseVisualStyleBackColor = True
        '
        'Label84
        '
        Label84.AutoSize = True
        Label84.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Label84.Location = New System.Drawing.Point(215, 268)
        Label84.Name = "Label84"
        Label84.Size = New System.Drawing.Size(24, 13)
        Label84.TabIndex = 84
        Label84.Text = "clk"
        '
        'Label151
        '
        Label151.AutoSize = True
        Label151.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Label151.Location = New System.Drawing.Point(215, 304)
        Label151.Name = "Label151"
        Label151.Size = New System.Drawing.Size(24, 13)
        Label151.TabIndex = 84
        Label151.Text = "clk"
        '
        'Def_GoToPowerFail_Counter_Max
        '
        Me.Def_GoToPowerFail_Counter_Max.Location = New System.Drawing.Point(159, 301)
        Me.Def_GoToPowerFail_Counter_Max.Name = "Def_GoToPowerFail_Counter_Max"
        Me.Def_GoToPowerFail_Counter_Max.Size = New System.Drawing.Size(50, 20)
        Me.Def_GoToPowerFail_Counter_Max.TabIndex = 83
        Me.Def_GoToPowerFail_Counter_Max.Text = "5"
        Me.Def_GoToPowerFail_Counter_Max.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ToolTip1.SetToolTip(Me.Def_GoToPowerFail_Counter_Max, "Max Power Fail Count befor shutter close")
        '
        'Label149
        '
        Label149.AutoSize = True
        Label149.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Label149.Location = New System.Drawing.Point(215, 185)
        Label149.Name = "Label149"
        Label149.Size = New System.Drawing.Size(15, 13)
        Label149.TabIndex = 82
        Label149.Text = "V"
        '
        'Def_Low_Battery_Treshold_Dome
        '
        Me.Def_Low_Battery_Treshold_Dome.Location = New System.Drawing.Point(159, 182)
        Me.Def_Low_Battery_Treshold_Dome.Name = "Def_Low_Battery_Treshold_Dome"
        Me.Def_Low_Battery_Treshold_Dome.Size = New System.Drawing.Size(50, 20)
        Me.Def_Low_Battery_Treshold_Dome.TabIndex = 80
        Me.Def_Low_Battery_Treshold_Dome.Text = "0"
        Me.Def_Low_Battery_Treshold_Dome.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ToolTip1.SetToolTip(Me.Def_Low_Battery_Treshold_Dome, "Value = 0 disable shutter auto close  on low battery " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'Label150
        '
        Label150.AutoSize = True
        Label150.Location = New System.Drawing.Point(5, 185)
        Label150.Name = "Label150"
        Label150.Size = New System.Drawing.Size(138, 13)
        Label150.TabIndex = 81
        Label150.Text = "Low Dome Battery Treshold"
        '
        'Label126
        '
        Label126.AutoSize = True
        Label126.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Label126.Location = New System.Drawing.Point(215, 138)
        Label126.Name = "Label126"
        Label126.Size = New System.Drawing.Size(24, 13)
        Label126.TabIndex = 31
        Label126.Text = "clk"
        '
        'Def_Card_NegHomeSensor
        '
        Me.Def_Card_NegHomeSensor.AutoSize = True
        HelpProvider1.SetHelpString(Me.Def_Card_NegHomeSensor, "Please select proper Home Sensor type")
        Me.Def_Card_NegHomeSensor.Location = New System.Drawing.Point(8, 212)
        Me.Def_Card_NegHomeSensor.Name = "Def_Card_NegHomeSensor"
        HelpProvider1.SetShowHelp(Me.Def_Card_NegHomeSensor, True)
        Me.Def_Card_NegHomeSensor.Size = New System.Drawing.Size(133, 17)
        Me.Def_Card_NegHomeSensor.TabIndex = 77
        Me.Def_Card_NegHomeSensor.Text = "Negative HomeSensor"
        Me.Def_Card_NegHomeSensor.UseVisualStyleBackColor = True
        '
        'Label110
        '
        Label110.AutoSize = True
        Label110.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Label110.Location = New System.Drawing.Point(215, 116)
        Label110.Name = "Label110"
        Label110.Size = New System.Drawing.Size(24, 13)
        Label110.TabIndex = 31
        Label110.Text = "clk"
        '
        'Label145
        '
        Label145.AutoSize = True
        Label145.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Label145.Location = New System.Drawing.Point(215, 161)
        Label145.Name = "Label145"
        Label145.Size = New System.Drawing.Size(15, 13)
        Label145.TabIndex = 31
        Label145.Text = "V"
        '
        'Def_DomeAzCounter_Min
        '
        Me.Def_DomeAzCounter_Min.Location = New System.Drawing.Point(159, 135)
        Me.Def_DomeAzCounter_Min.Name = "Def_DomeAzCounter_Min"
        Me.Def_DomeAzCounter_Min.Size = New System.Drawing.Size(50, 20)
        Me.Def_DomeAzCounter_Min.TabIndex = 27
        Me.Def_DomeAzCounter_Min.Text = "-16000"
        Me.Def_DomeAzCounter_Min.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ToolTip1.SetToolTip(Me.Def_DomeAzCounter_Min, "Min value of MiveVia USB Card Az counter" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "use -9000 for 1.0,  1.1 and 1.2 c" & _
        "ard" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "use -16000 for 2.0 card" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Set this value to 0 to disable this func" & _
        "tion for 2.0 card only" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'Def_DomeAzCounter_Max
        '
        Me.Def_DomeAzCounter_Max.Location = New System.Drawing.Point(159, 113)
        Me.Def_DomeAzCounter_Max.Name = "Def_DomeAzCounter_Max"
        Me.Def_DomeAzCounter_Max.Size = New System.Drawing.Size(50, 20)
        Me.Def_DomeAzCounter_Max.TabIndex = 27
        Me.Def_DomeAzCounter_Max.Text = "16000"
        Me.Def_DomeAzCounter_Max.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ToolTip1.SetToolTip(Me.Def_DomeAzCounter_Max, "Max value of MiveVia USB Card Az counter" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "use 9000 for 1.0,  1.1 and 1.2 card" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
        "use 16000 for 2.0 card" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Set this value to 0 to disable this function for 2.0 card only")
        '
        'Def_Low_Battery_Treshold_Shutter
        '
        Me.Def_Low_Battery_Treshold_Shutter.Location = New System.Drawing.Point(159, 158)
        Me.Def_Low_Battery_Treshold_Shutter.Name = "Def_Low_Battery_Treshold_Shutter"
        Me.Def_Low_Battery_Treshold_Shutter.Size = New System.Drawing.Size(50, 20)
        Me.Def_Low_Battery_Treshold_Shutter.TabIndex = 29
        Me.Def_Low_Battery_Treshold_Shutter.Text = "0"
        Me.Def_Low_Battery_Treshold_Shutter.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ToolTip1.SetToolTip(Me.Def_Low_Battery_Treshold_Shutter, "Value = 0 disable shutter auto close on low battery ")
        '
        'Label144
        '
        Label144.AutoSize = True
        Label144.Location = New System.Drawing.Point(5, 161)
        Label144.Name = "Label144"
        Label144.Size = New System.Drawing.Size(144, 13)
        Label144.TabIndex = 30
        Label144.Text = "Low Shutter Battery Treshold"
        '
        'Label155
        '
        Label155.AutoSize = True
        Label155.Location = New System.Drawing.Point(5, 295)
        Label155.Name = "Label155"
        Label155.Size = New System.Drawing.Size(112, 26)
        Label155.TabIndex = 30
        Label155.Text = "Max Fail Signal Count " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "before shutter close"
        '
        'Label127
        '
        Label127.AutoSize = True
        Label127.Location = New System.Drawing.Point(5, 138)
        Label127.Name = "Label127"
        Label127.Size = New System.Drawing.Size(109, 13)
        Label127.TabIndex = 28
        Label127.Text = "Az Counter Min Value"
        '
        'Label16
        '
        Label16.AutoSize = True
        Label16.Location = New System.Drawing.Point(5, 116)
        Label16.Name = "Label16"
        Label16.Size = New System.Drawing.Size(112, 13)
        Label16.TabIndex = 28
        Label16.Text = "Az Counter Max Value"
        '
        'Def_Card_Name
        '
        Me.Def_Card_Name.FormattingEnabled = True
        Me.Def_Card_Name.Items.AddRange(New Object() {"Simulator", "MiveViaUSB v0.9", "MiveViaUSB v1.0", "MiveViaUSB v1.1", "MiveViaUSB v1.2", "MiveViaUSB v2.0 f2.9", "MiveViaUSB v2.0 f3.2", "MiveViaUSB v2.1 f3.6", "---------------------------", "S" & _
                "copeDome USB 2.1 RollOffRoof", "Seletek PlatyPlus RollOffRoof", "Audurino RollOffRoof"})
        Me.Def_Card_Name.Location = New System.Drawing.Point(69, 21)
        Me.Def_Card_Name.Name = "Def_Card_Name"
        Me.Def_Card_Name.Size = New System.Drawing.Size(170, 21)
        Me.Def_Card_Name.TabIndex = 26
        Me.Def_Card_Name.Text = "Simulator"
        ToolTip1.SetToolTip(Me.Def_Card_Name, "Select Io Card")
        '
        'Label56
        '
        Label56.AutoSize = True
        Label56.Location = New System.Drawing.Point(7, 23)
        Label56.Name = "Label56"
        Label56.Size = New System.Drawing.Size(56, 13)
        Label56.TabIndex = 25
        Label56.Text = "Card Type"
        '
        'Def_Card_USBdress
        '
        Me.Def_Card_USBdress.Location = New System.Drawing.Point(159, 45)
        Me.Def_Card_USBdress.Name = "Def_Card_USBdress"
        Me.Def_Card_USBdress.Size = New System.Drawing.Size(50, 20)
        Me.Def_Card_USBdress.TabIndex = 20
        Me.Def_Card_USBdress.Text = "0"
        Me.Def_Card_USBdress.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ToolTip1.SetToolTip(Me.Def_Card_USBdress, "Card USB Port Number - for future use")
        '
        'Label46
        '
        Label46.AutoSize = True
        Label46.Location = New System.Drawing.Point(5, 48)
        Label46.Name = "Label46"
        Label46.Size = New System.Drawing.Size(89, 13)
        Label46.TabIndex = 21
        Label46.Text = "USB Card Adress"
        '
        'Label125
        '
        Label125.AutoSize = True
        Label125.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Label125.Location = New System.Drawing.Point(215, 93)
        Label125.Name = "Label125"
        Label125.Size = New System.Drawing.Size(22, 13)
        Label125.TabIndex = 19
        Label125.Text = "ms"
        '
        'Label44
        '
        Label44.AutoSize = True
        Label44.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Label44.Location = New System.Drawing.Point(215, 71)
        Label44.Name = "Label44"
        Label44.Size = New System.Drawing.Size(22, 13)
        Label44.TabIndex = 19
        Label44.Text = "ms"
        '
        'Def_DebounceTime_Sensors
        '
        Me.Def_DebounceTime_Sensors.Location = New System.Drawing.Point(159, 90)
        Me.Def_DebounceTime_Sensors.Name = "Def_DebounceTime_Sensors"
        Me.Def_DebounceTime_Sensors.Size = New System.Drawing.Size(50, 20)
        Me.Def_DebounceTime_Sensors.TabIndex = 17
        Me.Def_DebounceTime_Sensors.Text = "30"
        Me.Def_DebounceTime_Sensors.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ToolTip1.SetToolTip(Me.Def_DebounceTime_Sensors, "Shutter sensors debounce time")
        '
        'Label124
        '
        Label124.AutoSize = True
        Label124.Location = New System.Drawing.Point(5, 93)
        Label124.Name = "Label124"
        Label124.Size = New System.Drawing.Size(124, 13)
        Label124.TabIndex = 18
        Label124.Text = "Sensors Debounce Time"
        '
        'Def_DebounceTime_Counter
        '
        Me.Def_DebounceTime_Counter.Location = New System.Drawing.Point(159, 68)
        Me.Def_DebounceTime_Counter.Name = "Def_DebounceTime_Counter"
        Me.Def_DebounceTime_Counter.Size = New System.Drawing.Size(50, 20)
        Me.Def_DebounceTime_Counter.TabIndex = 17
        Me.Def_DebounceTime_Counter.Text = "2"
        Me.Def_DebounceTime_Counter.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ToolTip1.SetToolTip(Me.Def_DebounceTime_Counter, "Encoder debounce time")
        '
        'Label45
        '
        Label45.AutoSize = True
        Label45.Location = New System.Drawing.Point(5, 71)
        Label45.Name = "Label45"
        Label45.Size = New System.Drawing.Size(120, 13)
        Label45.TabIndex = 18
        Label45.Text = "Counter DebounceTime"
        '
        'Label163
        '
        Label163.AutoSize = True
        Label163.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Label163.Location = New System.Drawing.Point(373, 46)
        Label163.Name = "Label163"
        Label163.Size = New System.Drawing.Size(20, 13)
        Label163.TabIndex = 90
        Label163.Text = "°C"
        '
        'Def_Temp_Offset_Out
        '
        Me.Def_Temp_Offset_Out.Location = New System.Drawing.Point(366, 87)
        Me.Def_Temp_Offset_Out.Name = "Def_Temp_Offset_Out"
        Me.Def_Temp_Offset_Out.Size = New System.Drawing.Size(27, 20)
        Me.Def_Temp_Offset_Out.TabIndex = 89
        Me.Def_Temp_Offset_Out.Text = "0"
        Me.Def_Temp_Offset_Out.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ToolTip1.SetToolTip(Me.Def_Temp_Offset_Out, "Temperature offset for calibrating Thermometer OUT")
        '
        'Def_Temp_Offset_Humidity
        '
        Me.Def_Temp_Offset_Humidity.Location = New System.Drawing.Point(366, 113)
        Me.Def_Temp_Offset_Humidity.Name = "Def_Temp_Offset_Humidity"
        Me.Def_Temp_Offset_Humidity.Size = New System.Drawing.Size(27, 20)
        Me.Def_Temp_Offset_Humidity.TabIndex = 88
        Me.Def_Temp_Offset_Humidity.Text = "0"
        Me.Def_Temp_Offset_Humidity.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ToolTip1.SetToolTip(Me.Def_Temp_Offset_Humidity, "Temperature offset for calibrating Humidity Sensor ")
        '
        'Def_Temp_Offset_In
        '
        Me.Def_Temp_Offset_In.Location = New System.Drawing.Point(366, 61)
        Me.Def_Temp_Offset_In.Name = "Def_Temp_Offset_In"
        Me.Def_Temp_Offset_In.Size = New System.Drawing.Size(27, 20)
        Me.Def_Temp_Offset_In.TabIndex = 87
        Me.Def_Temp_Offset_In.Text = "0"
        Me.Def_Temp_Offset_In.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ToolTip1.SetToolTip(Me.Def_Temp_Offset_In, "Temperature offset for calibrating Thermometer IN")
        '
        'Label154
        '
        Label154.AutoSize = True
        Label154.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Label154.Location = New System.Drawing.Point(113, 18)
        Label154.Name = "Label154"
        Label154.Size = New System.Drawing.Size(20, 13)
        Label154.TabIndex = 31
        Label154.Text = "°C"
        '
        'Def_Thermometers_Delta_Temp
        '
        Me.Def_Thermometers_Delta_Temp.Location = New System.Drawing.Point(76, 16)
        Me.Def_Thermometers_Delta_Temp.Name = "Def_Thermometers_Delta_Temp"
        Me.Def_Thermometers_Delta_Temp.Size = New System.Drawing.Size(31, 20)
        Me.Def_Thermometers_Delta_Temp.TabIndex = 29
        Me.Def_Thermometers_Delta_Temp.Text = "0"
        Me.Def_Thermometers_Delta_Temp.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ToolTip1.SetToolTip(Me.Def_Thermometers_Delta_Temp, "Set value >0 for fan control " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "or <0 for heater control" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Set value to 0 (zero" & _
        ") for turn off this option" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "DeltaT = LastTempIn - LastTempOut")
        '
        'Label153
        '
        Label153.AutoSize = True
        Label153.Location = New System.Drawing.Point(6, 16)
        Label153.Name = "Label153"
        Label153.Size = New System.Drawing.Size(61, 13)
        Label153.TabIndex = 30
        Label153.Text = "Delta temp."
        '
        'GroupBox_Shutter_Auto_Close
        '
        GroupBox_Shutter_Auto_Close.Controls.Add(Me.Def_Use_Card_PCLink_Sensor)
        GroupBox_Shutter_Auto_Close.Controls.Add(Me.Def_Use_Card_Cloud_Sensor)
        GroupBox_Shutter_Auto_Close.Controls.Add(Me.Def_Use_Card_Rain_Sensor)
        GroupBox_Shutter_Auto_Close.Controls.Add(Me.Def_Use_Bad_Weather)
        GroupBox_Shutter_Auto_Close.Controls.Add(Me.Def_Use_Low_Shutter_Battery_Treshold)
        GroupBox_Shutter_Auto_Close.Controls.Add(Me.Def_Use_Low_Dome_Battery_Treshold)
        GroupBox_Shutter_Auto_Close.Controls.Add(Me.Def_Use_Card_NoPower_Sensor)
        GroupBox_Shutter_Auto_Close.Controls.Add(Me.Def_Use_Card_FreeInput_Sensor)
        GroupBox_Shutter_Auto_Close.Location = New System.Drawing.Point(262, 7)
        GroupBox_Shutter_Auto_Close.Name = "GroupBox_Shutter_Auto_Close"
        GroupBox_Shutter_Auto_Close.Size = New System.Drawing.Size(155, 157)
        GroupBox_Shutter_Auto_Close.TabIndex = 79
        GroupBox_Shutter_Auto_Close.TabStop = False
        GroupBox_Shutter_Auto_Close.Text = "Close Shutter on signal from:"
        ToolTip1.SetToolTip(GroupBox_Shutter_Auto_Close, "This function works with 2.0 card only ")
        '
        'Def_Use_Card_PCLink_Sensor
        '
        Me.Def_Use_Card_PCLink_Sensor.AutoSize = True
        Me.Def_Use_Card_PCLink_Sensor.Location = New System.Drawing.Point(6, 135)
        Me.Def_Use_Card_PCLink_Sensor.Name = "Def_Use_Card_PCLink_Sensor"
        Me.Def_Use_Card_PCLink_Sensor.Size = New System.Drawing.Size(128, 17)
        Me.Def_Use_Card_PCLink_Sensor.TabIndex = 80
        Me.Def_Use_Card_PCLink_Sensor.Text = "Lost USB Connection"
        ToolTip1.SetToolTip(Me.Def_Use_Card_PCLink_Sensor, "Select this option to close shutter " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "when card have problem " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "with USB connection")
        Me.Def_Use_Card_PCLink_Sensor.UseVisualStyleBackColor = True
        '
        'Def_Use_Card_Cloud_Sensor
        '
        Me.Def_Use_Card_Cloud_Sensor.AutoSize = True
        Me.Def_Use_Card_Cloud_Sensor.Location = New System.Drawing.Point(6, 20)
        Me.Def_Use_Card_Cloud_Sensor.Name = "Def_Use_Card_Cloud_Sensor"
        Me.Def_Use_Card_Cloud_Sensor.Size = New System.Drawing.Size(89, 17)
        Me.Def_Use_Card_Cloud_Sensor.TabIndex = 79
        Me.Def_Use_Card_Cloud_Sensor.Text = "Cloud Sensor"
        ToolTip1.SetToolTip(Me.Def_Use_Card_Cloud_Sensor, "Select option to close shutter on Cloud Sensor ")
        Me.Def_Use_Card_Cloud_Sensor.UseVisualStyleBackColor = True
        '
        'Def_Use_Card_Rain_Sensor
        '
        Me.Def_Use_Card_Rain_Sensor.AutoSize = True
        Me.Def_Use_Card_Rain_Sensor.Location = New System.Drawing.Point(6, 37)
        Me.Def_Use_Card_Rain_Sensor.Name = "Def_Use_Card_Rain_Sensor"
        Me.Def_Use_Card_Rain_Sensor.Size = New System.Drawing.Size(84, 17)
        Me.Def_Use_Card_Rain_Sensor.TabIndex = 78
        Me.Def_Use_Card_Rain_Sensor.Text = "Rain Sensor"
        ToolTip1.SetToolTip(Me.Def_Use_Card_Rain_Sensor, "Select option to close shutter on Rain Sensor")
        Me.Def_Use_Card_Rain_Sensor.UseVisualStyleBackColor = True
        '
        'Def_Use_Bad_Weather
        '
        Me.Def_Use_Bad_Weather.AutoSize = True
        Me.Def_Use_Bad_Weather.Location = New System.Drawing.Point(6, 119)
        Me.Def_Use_Bad_Weather.Name = "Def_Use_Bad_Weather"
        Me.Def_Use_Bad_Weather.Size = New System.Drawing.Size(89, 17)
        Me.Def_Use_Bad_Weather.TabIndex = 78
        Me.Def_Use_Bad_Weather.Text = "Bad Weather"
        ToolTip1.SetToolTip(Me.Def_Use_Bad_Weather, "Select this option to close shutter " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "on bad weather signal " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "from weather station" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
        "(rain, clouds, too hi wind speed)")
        Me.Def_Use_Bad_Weather.UseVisualStyleBackColor = True
        '
        'Def_Use_Low_Shutter_Battery_Treshold
        '
        Me.Def_Use_Low_Shutter_Battery_Treshold.AutoSize = True
        Me.Def_Use_Low_Shutter_Battery_Treshold.Location = New System.Drawing.Point(6, 103)
        Me.Def_Use_Low_Shutter_Battery_Treshold.Name = "Def_Use_Low_Shutter_Battery_Treshold"
        Me.Def_Use_Low_Shutter_Battery_Treshold.Size = New System.Drawing.Size(119, 17)
        Me.Def_Use_Low_Shutter_Battery_Treshold.TabIndex = 78
        Me.Def_Use_Low_Shutter_Battery_Treshold.Text = "Low Shutter Battery"
        ToolTip1.SetToolTip(Me.Def_Use_Low_Shutter_Battery_Treshold, "Select this option to close shutter on Low Shutter Battery Treshold")
        Me.Def_Use_Low_Shutter_Battery_Treshold.UseVisualStyleBackColor = True
        '
        'Def_Use_Low_Dome_Battery_Treshold
        '
        Me.Def_Use_Low_Dome_Battery_Treshold.AutoSize = True
        Me.Def_Use_Low_Dome_Battery_Treshold.Location = New System.Drawing.Point(6, 87)
        Me.Def_Use_Low_Dome_Battery_Treshold.Name = "Def_Use_Low_Dome_Battery_Treshold"
        Me.Def_Use_Low_Dome_Battery_Treshold.Size = New System.Drawing.Size(113, 17)
        Me.Def_Use_Low_Dome_Battery_Treshold.TabIndex = 78
        Me.Def_Use_Low_Dome_Battery_Treshold.Text = "Low Dome Battery"
        ToolTip1.SetToolTip(Me.Def_Use_Low_Dome_Battery_Treshold, "Select this option to close shutter on Low Dome Battery Treshold")
        Me.Def_Use_Low_Dome_Battery_Treshold.UseVisualStyleBackColor = True
        '
        'Def_Use_Card_NoPower_Sensor
        '
        Me.Def_Use_Card_NoPower_Sensor.AutoSize = True
        Me.Def_Use_Card_NoPower_Sensor.Location = New System.Drawing.Point(6, 71)
        Me.Def_Use_Card_NoPower_Sensor.Name = "Def_Use_Card_NoPower_Sensor"
        Me.Def_Use_Card_NoPower_Sensor.Size = New System.Drawing.Size(73, 17)
        Me.Def_Use_Card_NoPower_Sensor.TabIndex = 78
        Me.Def_Use_Card_NoPower_Sensor.Text = "No Power"
        ToolTip1.SetToolTip(Me.Def_Use_Card_NoPower_Sensor, "Select option to close shutter on No Power Input ")
        Me.Def_Use_Card_NoPower_Sensor.UseVisualStyleBackColor = True
        '
        'Def_Use_Card_FreeInput_Sensor
        '
        Me.Def_Use_Card_FreeInput_Sensor.AutoSize = True
        Me.Def_Use_Card_FreeInput_Sensor.Location = New System.Drawing.Point(6, 54)
        Me.Def_Use_Card_FreeInput_Sensor.Name = "Def_Use_Card_FreeInput_Sensor"
        Me.Def_Use_Card_FreeInput_Sensor.Size = New System.Drawing.Size(74, 17)
        Me.Def_Use_Card_FreeInput_Sensor.TabIndex = 78
        Me.Def_Use_Card_FreeInput_Sensor.Text = "Free Input"
        ToolTip1.SetToolTip(Me.Def_Use_Card_FreeInput_Sensor, "Select option to close shutter on Free Input ")
        Me.Def_Use_Card_FreeInput_Sensor.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        TabControl1.Controls.Add(Me.Dome)
        TabControl1.Controls.Add(CardConfiguration)
        TabControl1.Controls.Add(Telescope)
        TabControl1.Controls.Add(Program)
        TabControl1.Controls.Add(DomeHeat)
        TabControl1.Controls.Add(Me.Weather)
        TabControl1.Controls.Add(Relays)
        TabControl1.Controls.Add(Sensors)
        TabControl1.Controls.Add(WWW)
        TabControl1.Controls.Add(Daily)
        HelpProvider1.SetHelpKeyword(TabControl1, "450")
        HelpProvider1.SetHelpNavigator(TabControl1, System.Windows.Forms.HelpNavigator.TopicId)
        TabControl1.Location = New System.Drawing.Point(4, 0)
        TabControl1.Name = "TabControl1"
        TabControl1.SelectedIndex = 0
        HelpProvider1.SetShowHelp(TabControl1, True)
        TabControl1.Size = New System.Drawing.Size(430, 487)
        TabControl1.TabIndex = 68
        TabControl1.TabStop = False
        '
        'Dome
        '
        Me.Dome.BackColor = System.Drawing.Color.Transparent
        Me.Dome.Controls.Add(GroupBox14)
        Me.Dome.Controls.Add(GroupBox4)
        Me.Dome.Controls.Add(GroupBox_DomeRotate)
        Me.Dome.Controls.Add(GroupBox_MovmentDelays)
        Me.Dome.Controls.Add(GroupBox_DomeGeometry)
        Me.Dome.Controls.Add(GroupBox_DomeMechanics)
        Me.Dome.Controls.Add(GroupBox_SensorsPosition)
        HelpProvider1.SetHelpKeyword(Me.Dome, "450")
        HelpProvider1.SetHelpNavigator(Me.Dome, System.Windows.Forms.HelpNavigator.TopicId)
        Me.Dome.Location = New System.Drawing.Point(4, 22)
        Me.Dome.Name = "Dome"
        Me.Dome.Padding = New System.Windows.Forms.Padding(3)
        HelpProvider1.SetShowHelp(Me.Dome, True)
        Me.Dome.Size = New System.Drawing.Size(422, 461)
        Me.Dome.TabIndex = 0
        Me.Dome.Text = "Dome"
        Me.Dome.UseVisualStyleBackColor = True
        '
        'GroupBox14
        '
        GroupBox14.Controls.Add(Me.Def_Shutter_1_SensorDelay)
        GroupBox14.Controls.Add(Me.Def_Shutter_1_MaxOpeningTime)
        GroupBox14.Controls.Add(Label79)
        GroupBox14.Controls.Add(Label57)
        GroupBox14.Controls.Add(Label80)
        GroupBox14.Controls.Add(Label81)
        GroupBox14.Location = New System.Drawing.Point(253, 6)
        GroupBox14.Name = "GroupBox14"
        GroupBox14.Size = New System.Drawing.Size(156, 71)
        GroupBox14.TabIndex = 74
        GroupBox14.TabStop = False
        GroupBox14.Text = "Shutter 1 Movment Limits"
        '
        'Def_Shutter_1_SensorDelay
        '
        HelpProvider1.SetHelpKeyword(Me.Def_Shutter_1_SensorDelay, "530")
        HelpProvider1.SetHelpNavigator(Me.Def_Shutter_1_SensorDelay, System.Windows.Forms.HelpNavigator.TopicId)
        Me.Def_Shutter_1_SensorDelay.Location = New System.Drawing.Point(94, 19)
        Me.Def_Shutter_1_SensorDelay.Name = "Def_Shutter_1_SensorDelay"
        HelpProvider1.SetShowHelp(Me.Def_Shutter_1_SensorDelay, True)
        Me.Def_Shutter_1_SensorDelay.Size = New System.Drawing.Size(38, 20)
        Me.Def_Shutter_1_SensorDelay.TabIndex = 17
        Me.Def_Shutter_1_SensorDelay.Text = "3000"
        ToolTip1.SetToolTip(Me.Def_Shutter_1_SensorDelay, "Max time for start the movment of shutter 1" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Set value to 0 (zero) for disable this function")
        '
        'Def_Shutter_1_MaxOpeningTime
        '
        HelpProvider1.SetHelpKeyword(Me.Def_Shutter_1_MaxOpeningTime, "530")
        HelpProvider1.SetHelpNavigator(Me.Def_Shutter_1_MaxOpeningTime, System.Windows.Forms.HelpNavigator.TopicId)
        Me.Def_Shutter_1_MaxOpeningTime.Location = New System.Drawing.Point(94, 43)
        Me.Def_Shutter_1_MaxOpeningTime.Name = "Def_Shutter_1_MaxOpeningTime"
        HelpProvider1.SetShowHelp(Me.Def_Shutter_1_MaxOpeningTime, True)
        Me.Def_Shutter_1_MaxOpeningTime.Size = New System.Drawing.Size(38, 20)
        Me.Def_Shutter_1_MaxOpeningTime.TabIndex = 20
        Me.Def_Shutter_1_MaxOpeningTime.Text = "50"
        ToolTip1.SetToolTip(Me.Def_Shutter_1_MaxOpeningTime, "Shutter 1 opening or closing max time" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Set value to 0 (zero) for disable this " & _
        "function")
        '
        'Label79
        '
        Label79.AutoSize = True
        Label79.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Label79.Location = New System.Drawing.Point(133, 22)
        Label79.Name = "Label79"
        Label79.Size = New System.Drawing.Size(22, 13)
        Label79.TabIndex = 19
        Label79.Text = "ms"
        '
        'Label57
        '
        Label57.AutoSize = True
        Label57.Location = New System.Drawing.Point(10, 16)
        Label57.Name = "Label57"
        Label57.Size = New System.Drawing.Size(58, 17)
        Label57.TabIndex = 18
        Label57.Text = "Start delay"
        Label57.UseCompatibleTextRendering = True
        '
        'Label80
        '
        Label80.AutoSize = True
        Label80.Location = New System.Drawing.Point(10, 39)
        Label80.Name = "Label80"
        Label80.Size = New System.Drawing.Size(78, 30)
        Label80.TabIndex = 21
        Label80.Text = "Max opening " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "time" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Label80.UseCompatibleTextRendering = True
        '
        'Label81
        '
        Label81.AutoSize = True
        Label81.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Label81.Location = New System.Drawing.Point(133, 46)
        Label81.Name = "Label81"
        Label81.Size = New System.Drawing.Size(13, 13)
        Label81.TabIndex = 22
        Label81.Text = "s"
        '
        'GroupBox4
        '
        GroupBox4.Controls.Add(Me.Button_Def_Rotate_Range_To)
        GroupBox4.Controls.Add(Label107)
        GroupBox4.Controls.Add(Label105)
        GroupBox4.Controls.Add(Me.Def_Rotate_Range_To)
        GroupBox4.Controls.Add(Me.Def_Max_Derotate_Angle)
        GroupBox4.Controls.Add(Label109)
        GroupBox4.Controls.Add(Label106)
        GroupBox4.Controls.Add(Me.Def_Rotate_Range_From)
        GroupBox4.Controls.Add(Me.Button_Def_Rotate_Range_From)
        GroupBox4.Controls.Add(Label103)
        GroupBox4.Controls.Add(Label104)
        GroupBox4.Location = New System.Drawing.Point(253, 361)
        GroupBox4.Name = "GroupBox4"
        GroupBox4.Size = New System.Drawing.Size(157, 94)
        GroupBox4.TabIndex = 73
        GroupBox4.TabStop = False
        GroupBox4.Text = "Rotate Limits"
        ToolTip1.SetToolTip(GroupBox4, resources.GetString("GroupBox4.ToolTip"))
        '
        'Button_Def_Rotate_Range_To
        '
        Me.Button_Def_Rotate_Range_To.BackgroundImage = My.Resources.Resources.ArrowRight
        Me.Button_Def_Rotate_Range_To.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_Def_Rotate_Range_To.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button_Def_Rotate_Range_To.Location = New System.Drawing.Point(62, 39)
        Me.Button_Def_Rotate_Range_To.Margin = New System.Windows.Forms.Padding(5)
        Me.Button_Def_Rotate_Range_To.Name = "Button_Def_Rotate_Range_To"
        Me.Button_Def_Rotate_Range_To.Size = New System.Drawing.Size(16, 16)
        Me.Button_Def_Rotate_Range_To.TabIndex = 86
        Me.Button_Def_Rotate_Range_To.UseVisualStyleBackColor = True
        '
        'Label105
        '
        Label105.AutoSize = True
        Label105.Location = New System.Drawing.Point(7, 41)
        Label105.Name = "Label105"
        Label105.Size = New System.Drawing.Size(20, 13)
        Label105.TabIndex = 37
        Label105.Text = "To"
        '
        'Def_Rotate_Range_To
        '
        HelpProvider1.SetHelpKeyword(Me.Def_Rotate_Range_To, "530")
        HelpProvider1.SetHelpNavigator(Me.Def_Rotate_Range_To, System.Windows.Forms.HelpNavigator.TopicId)
        Me.Def_Rotate_Range_To.Location = New System.Drawing.Point(103, 38)
        Me.Def_Rotate_Range_To.Name = "Def_Rotate_Range_To"
        HelpProvider1.SetShowHelp(Me.Def_Rotate_Range_To, True)
        Me.Def_Rotate_Range_To.Size = New System.Drawing.Size(34, 20)
        Me.Def_Rotate_Range_To.TabIndex = 35
        Me.Def_Rotate_Range_To.Text = "0"
        ToolTip1.SetToolTip(Me.Def_Rotate_Range_To, "Max dome rotation azimuth value")
        '
        'Label106
        '
        Label106.AutoSize = True
        Label106.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Label106.Location = New System.Drawing.Point(140, 41)
        Label106.Name = "Label106"
        Label106.Size = New System.Drawing.Size(12, 13)
        Label106.TabIndex = 36
        Label106.Text = "°"
        '
        'Def_Rotate_Range_From
        '
        HelpProvider1.SetHelpKeyword(Me.Def_Rotate_Range_From, "530")
        HelpProvider1.SetHelpNavigator(Me.Def_Rotate_Range_From, System.Windows.Forms.HelpNavigator.TopicId)
        Me.Def_Rotate_Range_From.Location = New System.Drawing.Point(103, 16)
        Me.Def_Rotate_Range_From.Name = "Def_Rotate_Range_From"
        HelpProvider1.SetShowHelp(Me.Def_Rotate_Range_From, True)
        Me.Def_Rotate_Range_From.Size = New System.Drawing.Size(34, 20)
        Me.Def_Rotate_Range_From.TabIndex = 32
        Me.Def_Rotate_Range_From.Text = "0"
        ToolTip1.SetToolTip(Me.Def_Rotate_Range_From, "Min dome rotation azimuth value")
        '
        'Button_Def_Rotate_Range_From
        '
        Me.Button_Def_Rotate_Range_From.BackgroundImage = My.Resources.Resources.ArrowRight
        Me.Button_Def_Rotate_Range_From.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_Def_Rotate_Range_From.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button_Def_Rotate_Range_From.Location = New System.Drawing.Point(62, 17)
        Me.Button_Def_Rotate_Range_From.Margin = New System.Windows.Forms.Padding(5)
        Me.Button_Def_Rotate_Range_From.Name = "Button_Def_Rotate_Range_From"
        Me.Button_Def_Rotate_Range_From.Size = New System.Drawing.Size(16, 16)
        Me.Button_Def_Rotate_Range_From.TabIndex = 87
        Me.Button_Def_Rotate_Range_From.UseVisualStyleBackColor = True
        '
        'Label103
        '
        Label103.AutoSize = True
        Label103.Location = New System.Drawing.Point(7, 19)
        Label103.Name = "Label103"
        Label103.Size = New System.Drawing.Size(30, 13)
        Label103.TabIndex = 34
        Label103.Text = "From"
        '
        'Label104
        '
        Label104.AutoSize = True
        Label104.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Label104.Location = New System.Drawing.Point(140, 19)
        Label104.Name = "Label104"
        Label104.Size = New System.Drawing.Size(12, 13)
        Label104.TabIndex = 33
        Label104.Text = "°"
        '
        'GroupBox_DomeRotate
        '
        GroupBox_DomeRotate.Controls.Add(Label108)
        GroupBox_DomeRotate.Controls.Add(DomeWay_Counter)
        GroupBox_DomeRotate.Controls.Add(Def_DomeStopPause)
        GroupBox_DomeRotate.Controls.Add(Label87)
        GroupBox_DomeRotate.Controls.Add(Def_DomeInertia)
        GroupBox_DomeRotate.Controls.Add(Label88)
        GroupBox_DomeRotate.Controls.Add(Label86)
        GroupBox_DomeRotate.Controls.Add(Label82)
        GroupBox_DomeRotate.Controls.Add(Label41)
        GroupBox_DomeRotate.Controls.Add(Label40)
        GroupBox_DomeRotate.Controls.Add(Def_Rotate_TimeCheck)
        GroupBox_DomeRotate.Controls.Add(Label83)
        GroupBox_DomeRotate.Controls.Add(Label89)
        GroupBox_DomeRotate.Controls.Add(Def_RotateMinDelta)
        HelpProvider1.SetHelpKeyword(GroupBox_DomeRotate, "780")
        HelpProvider1.SetHelpNavigator(GroupBox_DomeRotate, System.Windows.Forms.HelpNavigator.TopicId)
        GroupBox_DomeRotate.Location = New System.Drawing.Point(253, 157)
        GroupBox_DomeRotate.Name = "GroupBox_DomeRotate"
        HelpProvider1.SetShowHelp(GroupBox_DomeRotate, True)
        GroupBox_DomeRotate.Size = New System.Drawing.Size(157, 152)
        GroupBox_DomeRotate.TabIndex = 69
        GroupBox_DomeRotate.TabStop = False
        GroupBox_DomeRotate.Text = "Dome Rotate"
        GroupBox_DomeRotate.UseCompatibleTextRendering = True
        '
        'Label87
        '
        Label87.AutoSize = True
        Label87.Location = New System.Drawing.Point(7, 95)
        Label87.Name = "Label87"
        Label87.Size = New System.Drawing.Size(67, 13)
        Label87.TabIndex = 28
        Label87.Text = "Dome Inertia"
        '
        'Def_DomeInertia
        '
        HelpProvider1.SetHelpKeyword(Me.Def_DomeInertia, "530")
        HelpProvider1.SetHelpNavigator(Me.Def_DomeInertia, System.Windows.Forms.HelpNavigator.TopicId)
        Me.Def_DomeInertia.Location = New System.Drawing.Point(102, 89)
        Me.Def_DomeInertia.Name = "Def_DomeInertia"
        HelpProvider1.SetShowHelp(Me.Def_DomeInertia, True)
        Me.Def_DomeInertia.Size = New System.Drawing.Size(27, 20)
        Me.Def_DomeInertia.TabIndex = 26
        Me.Def_DomeInertia.Text = "3"
        ToolTip1.SetToolTip(Me.Def_DomeInertia, "Dome inertia counter error")
        '
        'Label88
        '
        Label88.AutoSize = True
        Label88.Location = New System.Drawing.Point(7, 73)
        Label88.Name = "Label88"
        Label88.Size = New System.Drawing.Size(75, 13)
        Label88.TabIndex = 30
        Label88.Text = "Time to check"
        '
        'Label86
        '
        Label86.AutoSize = True
        Label86.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Label86.Location = New System.Drawing.Point(128, 92)
        Label86.Name = "Label86"
        Label86.Size = New System.Drawing.Size(24, 13)
        Label86.TabIndex = 27
        Label86.Text = "clk"
        '
        'Label82
        '
        Label82.AutoSize = True
        Label82.Location = New System.Drawing.Point(7, 45)
        Label82.Name = "Label82"
        Label82.Size = New System.Drawing.Size(66, 26)
        Label82.TabIndex = 24
        Label82.Text = "Min counter " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "delta" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Def_Rotate_TimeCheck
        '
        HelpProvider1.SetHelpKeyword(Me.Def_Rotate_TimeCheck, "530")
        HelpProvider1.SetHelpNavigator(Me.Def_Rotate_TimeCheck, System.Windows.Forms.HelpNavigator.TopicId)
        Me.Def_Rotate_TimeCheck.Location = New System.Drawing.Point(102, 66)
        Me.Def_Rotate_TimeCheck.Name = "Def_Rotate_TimeCheck"
        HelpProvider1.SetShowHelp(Me.Def_Rotate_TimeCheck, True)
        Me.Def_Rotate_TimeCheck.Size = New System.Drawing.Size(27, 20)
        Me.Def_Rotate_TimeCheck.TabIndex = 29
        Me.Def_Rotate_TimeCheck.Text = "5"
        ToolTip1.SetToolTip(Me.Def_Rotate_TimeCheck, "Time of measure dome rotating speed" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Set value to 0 (zero) for disable this function")
        '
        'Label83
        '
        Label83.AutoSize = True
        Label83.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Label83.Location = New System.Drawing.Point(130, 46)
        Label83.Name = "Label83"
        Label83.Size = New System.Drawing.Size(24, 13)
        Label83.TabIndex = 25
        Label83.Text = "clk"
        '
        'Label89
        '
        Label89.AutoSize = True
        Label89.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Label89.Location = New System.Drawing.Point(130, 69)
        Label89.Name = "Label89"
        Label89.Size = New System.Drawing.Size(13, 13)
        Label89.TabIndex = 31
        Label89.Text = "s"
        '
        'Def_RotateMinDelta
        '
        HelpProvider1.SetHelpKeyword(Me.Def_RotateMinDelta, "530")
        HelpProvider1.SetHelpNavigator(Me.Def_RotateMinDelta, System.Windows.Forms.HelpNavigator.TopicId)
        Me.Def_RotateMinDelta.Location = New System.Drawing.Point(102, 43)
        Me.Def_RotateMinDelta.Name = "Def_RotateMinDelta"
        HelpProvider1.SetShowHelp(Me.Def_RotateMinDelta, True)
        Me.Def_RotateMinDelta.Size = New System.Drawing.Size(27, 20)
        Me.Def_RotateMinDelta.TabIndex = 23
        Me.Def_RotateMinDelta.Text = "1"
        ToolTip1.SetToolTip(Me.Def_RotateMinDelta, "Minimum change of dome counter value in Time To Check interval")
        '
        'GroupBox_MovmentDelays
        '
        GroupBox_MovmentDelays.Controls.Add(Me.Def_Shutter_2_MaxOpeningTime)
        GroupBox_MovmentDelays.Controls.Add(Me.Def_Shutter_2_SensorDelay)
        GroupBox_MovmentDelays.Controls.Add(Label198)
        GroupBox_MovmentDelays.Controls.Add(Label197)
        GroupBox_MovmentDelays.Controls.Add(Label196)
        GroupBox_MovmentDelays.Controls.Add(Label195)
    End Sub

End Class
