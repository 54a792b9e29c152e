Partial Class MiveViaMain
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart2()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MiveViaMain))
        '
        'Label_AtPark
        '
        Me.Label_AtPark.Visible = False
        '
        'Label_AtHome
        '
        Me.Label_AtHome.AutoSize = True
        Me.Label_AtHome.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label_AtHome.ForeColor = System.Drawing.Color.Maroon
        Me.Label_AtHome.Location = New System.Drawing.Point(144, 28)
        Me.Label_AtHome.Name = "Label_AtHome"
        Me.Label_AtHome.Size = New System.Drawing.Size(51, 13)
        Me.Label_AtHome.TabIndex = 70
        Me.Label_AtHome.Text = "AtHome"
        Me.Label_AtHome.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.Label_AtHome, "Green color indicates the typical state " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "of the sensor for ASCOM AtHome function." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Red color indicates that " &
                "the AtHome card sensor is active." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.Label_AtHome.Visible = False
        '
        'CurrentScriptName
        '
        Me.CurrentScriptName.AutoSize = True
        Me.CurrentScriptName.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.CurrentScriptName.ForeColor = System.Drawing.Color.Gray
        Me.CurrentScriptName.Location = New System.Drawing.Point(10, 14)
        Me.CurrentScriptName.Name = "CurrentScriptName"
        Me.CurrentScriptName.Size = New System.Drawing.Size(35, 12)
        Me.CurrentScriptName.TabIndex = 80
        Me.CurrentScriptName.Text = "Script"
        Me.ToolTip1.SetToolTip(Me.CurrentScriptName, "Proccesed Script Line")
        '
        'Button_REL4
        '
        Me.Button_REL4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(238, Byte))
        Me.Button_REL4.Location = New System.Drawing.Point(153, 124)
        Me.Button_REL4.Name = "Button_REL4"
        Me.Button_REL4.Size = New System.Drawing.Size(45, 35)
        Me.Button_REL4.TabIndex = 79
        Me.Button_REL4.Text = "REL4"
        Me.ToolTip1.SetToolTip(Me.Button_REL4, "Relase 4 On/Off")
        Me.Button_REL4.UseVisualStyleBackColor = True
        '
        'Button_REL3
        '
        Me.Button_REL3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(238, Byte))
        Me.Button_REL3.Location = New System.Drawing.Point(104, 124)
        Me.Button_REL3.Name = "Button_REL3"
        Me.Button_REL3.Size = New System.Drawing.Size(45, 35)
        Me.Button_REL3.TabIndex = 79
        Me.Button_REL3.Text = "REL3"
        Me.ToolTip1.SetToolTip(Me.Button_REL3, "Relase 3 On/Off")
        Me.Button_REL3.UseVisualStyleBackColor = True
        '
        'Button_REL2
        '
        Me.Button_REL2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(238, Byte))
        Me.Button_REL2.Location = New System.Drawing.Point(56, 124)
        Me.Button_REL2.Name = "Button_REL2"
        Me.Button_REL2.Size = New System.Drawing.Size(45, 35)
        Me.Button_REL2.TabIndex = 79
        Me.Button_REL2.Text = "REL2"
        Me.ToolTip1.SetToolTip(Me.Button_REL2, "Relase 2 On/Off")
        Me.Button_REL2.UseVisualStyleBackColor = True
        '
        'Button_REL1
        '
        Me.Button_REL1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(238, Byte))
        Me.Button_REL1.Location = New System.Drawing.Point(8, 124)
        Me.Button_REL1.Name = "Button_REL1"
        Me.Button_REL1.Size = New System.Drawing.Size(45, 35)
        Me.Button_REL1.TabIndex = 79
        Me.Button_REL1.Text = "REL1"
        Me.ToolTip1.SetToolTip(Me.Button_REL1, "Relase 1 On/Off")
        Me.Button_REL1.UseVisualStyleBackColor = True
        '
        'ButtonOnOff_All
        '
        Me.ButtonOnOff_All.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.ButtonOnOff_All.ForeColor = System.Drawing.Color.Maroon
        Me.ButtonOnOff_All.Location = New System.Drawing.Point(8, 84)
        Me.ButtonOnOff_All.Name = "ButtonOnOff_All"
        Me.ButtonOnOff_All.Size = New System.Drawing.Size(45, 39)
        Me.ButtonOnOff_All.TabIndex = 34
        Me.ButtonOnOff_All.Text = "On All"
        Me.ToolTip1.SetToolTip(Me.ButtonOnOff_All, "Turn On/Off all Relays")
        Me.ButtonOnOff_All.UseVisualStyleBackColor = True
        '
        'Ico_Telescope
        '
        Me.Ico_Telescope.BackgroundImage = Global.ASCOM.SolraVex.My.Resources.Resources.Telescope_Off
        Me.Ico_Telescope.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Ico_Telescope.Location = New System.Drawing.Point(58, 85)
        Me.Ico_Telescope.Name = "Ico_Telescope"
        Me.Ico_Telescope.Size = New System.Drawing.Size(30, 37)
        Me.Ico_Telescope.TabIndex = 69
        Me.Ico_Telescope.TabStop = False
        Me.ToolTip1.SetToolTip(Me.Ico_Telescope, "Telescope On/Off")
        '
        'Ico_CCD
        '
        Me.Ico_CCD.BackgroundImage = Global.ASCOM.SolraVex.My.Resources.Resources.Camera_Off
        Me.Ico_CCD.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Ico_CCD.Location = New System.Drawing.Point(94, 85)
        Me.Ico_CCD.Name = "Ico_CCD"
        Me.Ico_CCD.Size = New System.Drawing.Size(30, 37)
        Me.Ico_CCD.TabIndex = 68
        Me.Ico_CCD.TabStop = False
        Me.ToolTip1.SetToolTip(Me.Ico_CCD, "CCD On/Off")
        '
        'Ico_Light
        '
        Me.Ico_Light.BackgroundImage = Global.ASCOM.SolraVex.My.Resources.Resources.Light_Off
        Me.Ico_Light.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Ico_Light.Location = New System.Drawing.Point(130, 85)
        Me.Ico_Light.Name = "Ico_Light"
        Me.Ico_Light.Size = New System.Drawing.Size(30, 37)
        Me.Ico_Light.TabIndex = 67
        Me.Ico_Light.TabStop = False
        Me.ToolTip1.SetToolTip(Me.Ico_Light, "Light On/Off")
        '
        'Ico_Fan
        '
        Me.Ico_Fan.BackgroundImage = Global.ASCOM.SolraVex.My.Resources.Resources.Fan_Off
        Me.Ico_Fan.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Ico_Fan.Location = New System.Drawing.Point(166, 85)
        Me.Ico_Fan.Name = "Ico_Fan"
        Me.Ico_Fan.Size = New System.Drawing.Size(30, 37)
        Me.Ico_Fan.TabIndex = 66
        Me.Ico_Fan.TabStop = False
        Me.ToolTip1.SetToolTip(Me.Ico_Fan, "Fan On/Off")
        '
        'DomeModeLabelSmallSize
        '
        Me.DomeModeLabelSmallSize.AutoSize = True
        Me.DomeModeLabelSmallSize.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.DomeModeLabelSmallSize.ForeColor = System.Drawing.Color.Gray
        Me.DomeModeLabelSmallSize.Location = New System.Drawing.Point(9, 68)
        Me.DomeModeLabelSmallSize.Name = "DomeModeLabelSmallSize"
        Me.DomeModeLabelSmallSize.Size = New System.Drawing.Size(53, 15)
        Me.DomeModeLabelSmallSize.TabIndex = 57
        Me.DomeModeLabelSmallSize.Text = "DomeMode"
        Me.DomeModeLabelSmallSize.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.DomeModeLabelSmallSize, "Current dome command")
        Me.DomeModeLabelSmallSize.UseCompatibleTextRendering = True
        Me.DomeModeLabelSmallSize.Visible = False
        '
        'Label_Wind
        '
        Me.Label_Wind.AutoSize = True
        Me.Label_Wind.BackColor = System.Drawing.Color.Transparent
        Me.Label_Wind.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label_Wind.ForeColor = System.Drawing.Color.Gray
        Me.Label_Wind.Location = New System.Drawing.Point(9, 58)
        Me.Label_Wind.Name = "Label_Wind"
        Me.Label_Wind.Size = New System.Drawing.Size(25, 15)
        Me.Label_Wind.TabIndex = 76
        Me.Label_Wind.Text = "Wind"
        Me.Label_Wind.UseCompatibleTextRendering = True
        '
        'ButtonTopMost
        '
        Me.ButtonTopMost.BackgroundImage = Global.ASCOM.SolraVex.My.Resources.Resources.ArrowUp
        Me.ButtonTopMost.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ButtonTopMost.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.ButtonTopMost.Location = New System.Drawing.Point(161, 0)
        Me.ButtonTopMost.Margin = New System.Windows.Forms.Padding(4)
        Me.ButtonTopMost.Name = "ButtonTopMost"
        Me.ButtonTopMost.Padding = New System.Windows.Forms.Padding(3)
        Me.ButtonTopMost.Size = New System.Drawing.Size(16, 16)
        Me.ButtonTopMost.TabIndex = 65
        Me.ToolTip1.SetToolTip(Me.ButtonTopMost, "Always On Top on/Off")
        Me.ButtonTopMost.UseVisualStyleBackColor = True
        '
        'ButtonMinMaxInterface
        '
        Me.ButtonMinMaxInterface.BackgroundImage = Global.ASCOM.SolraVex.My.Resources.Resources.ArrowLeft
        Me.ButtonMinMaxInterface.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ButtonMinMaxInterface.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.ButtonMinMaxInterface.Location = New System.Drawing.Point(179, 0)
        Me.ButtonMinMaxInterface.Margin = New System.Windows.Forms.Padding(5)
        Me.ButtonMinMaxInterface.Name = "ButtonMinMaxInterface"
        Me.ButtonMinMaxInterface.Size = New System.Drawing.Size(16, 16)
        Me.ButtonMinMaxInterface.TabIndex = 64
        Me.ToolTip1.SetToolTip(Me.ButtonMinMaxInterface, "Interface Size Min/Middle/Max")
        Me.ButtonMinMaxInterface.UseVisualStyleBackColor = True
        '
        'CheckBox_Map_Standard
        '
        Me.CheckBox_Map_Standard.AutoSize = True
        Me.CheckBox_Map_Standard.Location = New System.Drawing.Point(6, 129)
        Me.CheckBox_Map_Standard.Name = "CheckBox_Map_Standard"
        Me.CheckBox_Map_Standard.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox_Map_Standard.TabIndex = 77
        Me.ToolTip1.SetToolTip(Me.CheckBox_Map_Standard, "Use Dome Map or Standard Scope to Dome position algorytm")
        Me.CheckBox_Map_Standard.UseVisualStyleBackColor = True
        '
        'Label_MapPointStatus
        '
        Me.Label_MapPointStatus.AutoSize = True
        Me.Label_MapPointStatus.BackColor = System.Drawing.Color.Transparent
        Me.Label_MapPointStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label_MapPointStatus.ForeColor = System.Drawing.Color.Gray
        Me.Label_MapPointStatus.Location = New System.Drawing.Point(23, 129)
        Me.Label_MapPointStatus.Name = "Label_MapPointStatus"
        Me.Label_MapPointStatus.Size = New System.Drawing.Size(27, 12)
        Me.Label_MapPointStatus.TabIndex = 74
        Me.Label_MapPointStatus.Text = "Map"
        Me.ToolTip1.SetToolTip(Me.Label_MapPointStatus, "Dome MapPoints or Standard procedure indicator")
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Sensor1)
        Me.GroupBox5.Controls.Add(Me.Sensor3)
        Me.GroupBox5.Controls.Add(Me.Sensor4)
        Me.GroupBox5.Controls.Add(Me.Sensor7)
        Me.GroupBox5.Controls.Add(Me.Sensor6)
        Me.GroupBox5.Controls.Add(Me.Sensor5)
        Me.GroupBox5.Controls.Add(Me.Sensor1_Label)
        Me.GroupBox5.Controls.Add(Me.Sensor3_Label)
        Me.GroupBox5.Controls.Add(Me.Sensor4_Label)
        Me.GroupBox5.Controls.Add(Me.Sensor7_Label)
        Me.GroupBox5.Controls.Add(Me.Sensor6_Label)
        Me.GroupBox5.Controls.Add(Me.Sensor5_Label)
        Me.GroupBox5.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(178, 129)
        Me.GroupBox5.TabIndex = 70
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Sensors"
        '
        'Sensor7
        '
        Me.Sensor7.AutoSize = True
        Me.Sensor7.Enabled = False
        Me.Sensor7.Location = New System.Drawing.Point(9, 110)
        Me.Sensor7.Name = "Sensor7"
        Me.Sensor7.Size = New System.Drawing.Size(15, 14)
        Me.Sensor7.TabIndex = 38
        Me.Sensor7.UseVisualStyleBackColor = True
        '
        'Sensor6
        '
        Me.Sensor6.AutoSize = True
        Me.Sensor6.Enabled = False
        Me.Sensor6.Location = New System.Drawing.Point(9, 94)
        Me.Sensor6.Name = "Sensor6"
        Me.Sensor6.Size = New System.Drawing.Size(15, 14)
        Me.Sensor6.TabIndex = 38
        Me.Sensor6.UseVisualStyleBackColor = True
        '
        'Sensor7_Label
        '
        Me.Sensor7_Label.AutoSize = True
        Me.Sensor7_Label.Location = New System.Drawing.Point(29, 110)
        Me.Sensor7_Label.Name = "Sensor7_Label"
        Me.Sensor7_Label.Size = New System.Drawing.Size(39, 13)
        Me.Sensor7_Label.TabIndex = 43
        Me.Sensor7_Label.Text = "Label3"
        '
        'Sensor6_Label
        '
        Me.Sensor6_Label.AutoSize = True
        Me.Sensor6_Label.Location = New System.Drawing.Point(29, 94)
        Me.Sensor6_Label.Name = "Sensor6_Label"
        Me.Sensor6_Label.Size = New System.Drawing.Size(39, 13)
        Me.Sensor6_Label.TabIndex = 43
        Me.Sensor6_Label.Text = "Label3"
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = ""
        '
        'ButtonDerotate
        '
        Me.ButtonDerotate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(238, Byte))
        Me.ButtonDerotate.Location = New System.Drawing.Point(94, 60)
        Me.ButtonDerotate.Name = "ButtonDerotate"
        Me.ButtonDerotate.Size = New System.Drawing.Size(43, 23)
        Me.ButtonDerotate.TabIndex = 75
        Me.ButtonDerotate.Text = "Derot."
        Me.ToolTip1.SetToolTip(Me.ButtonDerotate, "Derotate Dome" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(unwrap shutter control cable)")
        Me.ButtonDerotate.UseVisualStyleBackColor = True
        '
        'CurrentDomeGoToPosition
        '
        Me.CurrentDomeGoToPosition.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.CurrentDomeGoToPosition.FormattingEnabled = True
        Me.CurrentDomeGoToPosition.Items.AddRange(New Object() {"Home", "Park", "000", "005", "010", "015", "030", "045", "060", "075", "090", "105", "120", "135", "150", "165", "180", "195", "210", "225", "240", "255", "270", "285", "300", "315", "330", "345", "360"})
        Me.CurrentDomeGoToPosition.Location = New System.Drawing.Point(83, 83)
        Me.CurrentDomeGoToPosition.Name = "CurrentDomeGoToPosition"
        Me.CurrentDomeGoToPosition.Size = New System.Drawing.Size(54, 21)
        Me.CurrentDomeGoToPosition.TabIndex = 77
        Me.CurrentDomeGoToPosition.Text = "Park"
        Me.ToolTip1.SetToolTip(Me.CurrentDomeGoToPosition, "Enter dome GoTo Az angle | go to Home and Park position")
        '
        'ScriptName
        '
        Me.ScriptName.FormattingEnabled = True
        Me.ScriptName.Items.AddRange(New Object() {"Script Sample", "", "My Script 1", "My Script 2", "My Script 3", "", "Driver Start", "Driver End", "", "Shutter Open-Close OnPowerContacts", "", "Before Shutter 1 Open", "After Shutter 1 Open", "Before Shutter 1 Close", "After Shutter 1 Close", "", "Before Shutter 2 Open", "After Shutter 2 Open", "Before Shutter 2 Close", "After Shutter 2 Close", "", "Before Park", "After Park", "", "Before Home", "After Home", "", "Before Derotate", "After Derotate", "", "Rel_1_On_Pre", "Rel_1_Off_Pre", "Rel_2_On_Pre", "Rel_2_Off_Pre", "Rel_3_On_Pre", "Rel_3_Off_Pre", "Rel_4_On_Pre", "Rel_4_Off_Pre", "", "Scope_On_Pre", "Scope_Off_Pre", "CCD_On_Pre", "CCD_Off_Pre", "Light_On_Pre", "Light_Off_Pre", "Fan_On_Pre", "Fan_Off_Pre", "", "REL_Shutter_1_Open_On_Pre", "REL_Shutter_1_Open_Off_Pre", "REL_Shutter_1_Close_On_Pre", "REL_Shutter_1_Close_Off_Pre", "", "REL_Shutter_2_Open_On_Pre", "REL_Shutter_2_Open_Off_Pre", "REL_Shutter_2_Close_On_Pre", "REL_Shutter_2_Close_Off_Pre", "", "--------", "", "Rel_1_On_Post", "Rel_1_Off_Post", "Rel_2_On_Post", "Rel_2_Off_Post", "Rel_3_On_Post", "Rel_3_Off_Post", "Rel_4_On_Post", "Rel_4_Off_Post", "", "Scope_On_Post", "Scope_Off_Post", "CCD_On_Post", "CCD_Off_Post", "Light_On_Post", "Light_Off_Post", "Fan_On_Post", "Fan_Off_Post", "", "REL_Shutter_1_Open_On_Post", "REL_Shutter_1_Open_Off_Post", "REL_Shutter_1_Close_On_Post", "REL_Shutter_1_Close_Off_Post", "", "REL_Shutter_2_Open_On_Post", "REL_Shutter_2_Open_Off_Post", "REL_Shutter_2_Close_On_Post", "REL_Shutter_2_Close_Off_Post", "", "Power_Failure", "", "Daily_Start", "Daily_Finish", "", "Internet_Connection_Lost"})
        Me.ScriptName.Location = New System.Drawing.Point(85, 12)
        Me.ScriptName.Name = "ScriptName"
        Me.ScriptName.Size = New System.Drawing.Size(351, 21)
        Me.ScriptName.TabIndex = 5
        Me.ScriptName.Text = "Select Script"
        Me.ToolTip1.SetToolTip(Me.ScriptName, "Select Script")
        '
        'ScriptRichTextBox
        '
        Me.ScriptRichTextBox.Location = New System.Drawing.Point(85, 39)
        Me.ScriptRichTextBox.Name = "ScriptRichTextBox"
        Me.ScriptRichTextBox.Size = New System.Drawing.Size(351, 251)
        Me.ScriptRichTextBox.TabIndex = 6
        Me.ScriptRichTextBox.Text = ""
        Me.ToolTip1.SetToolTip(Me.ScriptRichTextBox, "Script text")
        '
        'ComboBox_Script_Command
        '
        Me.ComboBox_Script_Command.FormattingEnabled = True
        Me.ComboBox_Script_Command.Items.AddRange(New Object() {"Stop", "Wait", "GoTo", "GoToTelescopePosition", "EncGoTo", "Park", "FindHome", "Derotate", "Shutter1", "Shutter2", "", "ScopeConnect", "ScopeDisConnect", "ScopeGoToAltAz", "ScopeGoToRaDec", "ScopePark", "ScopeUnPark", "ScopeHome", "ScopeWaitForOperationFinish", "ScopeGoToCurrentMoonPosition", "ScopeGoToCurrentSunPosition", "ScopeSetRate", "", "SyncScope_On", "SyncScope_Off", "", "WeatherProtect_On", "WeatherProtect_Off", "", "Relay", "", "Message", "CardReconnect"})
        Me.ComboBox_Script_Command.Location = New System.Drawing.Point(85, 314)
        Me.ComboBox_Script_Command.Name = "ComboBox_Script_Command"
        Me.ComboBox_Script_Command.Size = New System.Drawing.Size(178, 21)
        Me.ComboBox_Script_Command.TabIndex = 11
        Me.ToolTip1.SetToolTip(Me.ComboBox_Script_Command, "Script command")
        '
        'ComboBoxScript_Parameter1
        '
        Me.ComboBoxScript_Parameter1.FormattingEnabled = True
        Me.ComboBoxScript_Parameter1.Items.AddRange(New Object() {"Open", "Close", "Stop", "GoToAltitude", "Scope", "CCD", "Fan", "Light", "Rel_1", "Rel_2", "Rel_3", "Rel_4", "Rel_Shutter_1_Open", "Rel_Shutter_1_Close", "Rel_Shutter_2_Open", "Rel_Shutter_2_Close"})
        Me.ComboBoxScript_Parameter1.Location = New System.Drawing.Point(269, 314)
        Me.ComboBoxScript_Parameter1.Name = "ComboBoxScript_Parameter1"
        Me.ComboBoxScript_Parameter1.Size = New System.Drawing.Size(94, 21)
        Me.ComboBoxScript_Parameter1.TabIndex = 12
        Me.ToolTip1.SetToolTip(Me.ComboBoxScript_Parameter1, "Script command parameter")
        '
        'ComboBoxScript_Parameter2
        '
        Me.ComboBoxScript_Parameter2.FormattingEnabled = True
        Me.ComboBoxScript_Parameter2.Items.AddRange(New Object() {"On", "Off"})
        Me.ComboBoxScript_Parameter2.Location = New System.Drawing.Point(369, 314)
        Me.ComboBoxScript_Parameter2.Name = "ComboBoxScript_Parameter2"
        Me.ComboBoxScript_Parameter2.Size = New System.Drawing.Size(65, 21)
        Me.ComboBoxScript_Parameter2.TabIndex = 13
        Me.ToolTip1.SetToolTip(Me.ComboBoxScript_Parameter2, "Script command parameter")
        '
        'GroupBox20
        '
        Me.GroupBox20.Controls.Add(Me.GroupBox_Shutter_1_Sensors)
        Me.GroupBox20.Controls.Add(Me.GroupBox_Shutter_2_Sensors)
        Me.GroupBox20.Controls.Add(Me.Label42)
        Me.GroupBox20.Controls.Add(Me.Label38)
        Me.GroupBox20.Controls.Add(Me.Label41)
        Me.GroupBox20.Controls.Add(Me.Label37)
        Me.GroupBox20.Location = New System.Drawing.Point(6, 141)
        Me.GroupBox20.Name = "GroupBox20"
        Me.GroupBox20.Size = New System.Drawing.Size(204, 198)
        Me.GroupBox20.TabIndex = 75
        Me.GroupBox20.TabStop = False
        Me.GroupBox20.Text = "Shutter Position "
        Me.ToolTip1.SetToolTip(Me.GroupBox20, "Shutter position counters and comands")
        '
        'GroupBox_Shutter_1_Sensors
        '
        Me.GroupBox_Shutter_1_Sensors.Controls.Add(Me.Label_Shutter_1_Counter_MaxValue)
        Me.GroupBox_Shutter_1_Sensors.Controls.Add(Me.Button_Shutter_1_Angle_GoTo)
        Me.GroupBox_Shutter_1_Sensors.Controls.Add(Me.Label_Shutter_1_Counter_Value)
        Me.GroupBox_Shutter_1_Sensors.Controls.Add(Me.Shutter_1_Counter_Reset)
        Me.GroupBox_Shutter_1_Sensors.Controls.Add(Me.Label_Shutter_1_Counter_Value_In_Degree)
        Me.GroupBox_Shutter_1_Sensors.Controls.Add(Me.Shutter_1_Angle_GoTo)
        Me.GroupBox_Shutter_1_Sensors.Location = New System.Drawing.Point(56, 16)
        Me.GroupBox_Shutter_1_Sensors.Name = "GroupBox_Shutter_1_Sensors"
        Me.GroupBox_Shutter_1_Sensors.Size = New System.Drawing.Size(64, 178)
        Me.GroupBox_Shutter_1_Sensors.TabIndex = 78
        Me.GroupBox_Shutter_1_Sensors.TabStop = False
        Me.GroupBox_Shutter_1_Sensors.Text = "Shutter 1"
        '
        'Label_Shutter_1_Counter_MaxValue
        '
        Me.Label_Shutter_1_Counter_MaxValue.AutoSize = True
        Me.Label_Shutter_1_Counter_MaxValue.Location = New System.Drawing.Point(6, 54)
        Me.Label_Shutter_1_Counter_MaxValue.Name = "Label_Shutter_1_Counter_MaxValue"
        Me.Label_Shutter_1_Counter_MaxValue.Size = New System.Drawing.Size(31, 13)
        Me.Label_Shutter_1_Counter_MaxValue.TabIndex = 1
        Me.Label_Shutter_1_Counter_MaxValue.Text = "0000"
        Me.ToolTip1.SetToolTip(Me.Label_Shutter_1_Counter_MaxValue, "Max Shutter 1 Counter value in clk.")
        '
        'Button_Shutter_1_Angle_GoTo
        '
        Me.Button_Shutter_1_Angle_GoTo.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button_Shutter_1_Angle_GoTo.Location = New System.Drawing.Point(7, 98)
        Me.Button_Shutter_1_Angle_GoTo.Name = "Button_Shutter_1_Angle_GoTo"
        Me.Button_Shutter_1_Angle_GoTo.Size = New System.Drawing.Size(50, 36)
        Me.Button_Shutter_1_Angle_GoTo.TabIndex = 3
        Me.Button_Shutter_1_Angle_GoTo.Text = "GoTo" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.ToolTip1.SetToolTip(Me.Button_Shutter_1_Angle_GoTo, "Open shutter 1 to selected Angle")
        Me.Button_Shutter_1_Angle_GoTo.UseVisualStyleBackColor = True
        '
        'Label_Shutter_1_Counter_Value
        '
        Me.Label_Shutter_1_Counter_Value.AutoSize = True
        Me.Label_Shutter_1_Counter_Value.Location = New System.Drawing.Point(6, 20)
        Me.Label_Shutter_1_Counter_Value.Name = "Label_Shutter_1_Counter_Value"
        Me.Label_Shutter_1_Counter_Value.Size = New System.Drawing.Size(31, 13)
        Me.Label_Shutter_1_Counter_Value.TabIndex = 1
        Me.Label_Shutter_1_Counter_Value.Text = "0000"
        Me.ToolTip1.SetToolTip(Me.Label_Shutter_1_Counter_Value, "Current shutter 1 counter value in clk.")
        '
        'Shutter_1_Counter_Reset
        '
        Me.Shutter_1_Counter_Reset.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Shutter_1_Counter_Reset.Location = New System.Drawing.Point(7, 149)
        Me.Shutter_1_Counter_Reset.Name = "Shutter_1_Counter_Reset"
        Me.Shutter_1_Counter_Reset.Size = New System.Drawing.Size(50, 23)
        Me.Shutter_1_Counter_Reset.TabIndex = 2
        Me.Shutter_1_Counter_Reset.Text = "Reset"
        Me.Shutter_1_Counter_Reset.UseVisualStyleBackColor = True
        '
        'Label_Shutter_1_Counter_Value_In_Degree
        '
        Me.Label_Shutter_1_Counter_Value_In_Degree.AutoSize = True
        Me.Label_Shutter_1_Counter_Value_In_Degree.Location = New System.Drawing.Point(6, 37)
        Me.Label_Shutter_1_Counter_Value_In_Degree.Name = "Label_Shutter_1_Counter_Value_In_Degree"
        Me.Label_Shutter_1_Counter_Value_In_Degree.Size = New System.Drawing.Size(31, 13)
        Me.Label_Shutter_1_Counter_Value_In_Degree.TabIndex = 1
        Me.Label_Shutter_1_Counter_Value_In_Degree.Text = "0000"
        Me.ToolTip1.SetToolTip(Me.Label_Shutter_1_Counter_Value_In_Degree, "Current Shutter 1 Position in degree")
        '
        'Shutter_1_Angle_GoTo
        '
        Me.Shutter_1_Angle_GoTo.Location = New System.Drawing.Point(9, 72)
        Me.Shutter_1_Angle_GoTo.Name = "Shutter_1_Angle_GoTo"
        Me.Shutter_1_Angle_GoTo.Size = New System.Drawing.Size(48, 20)
        Me.Shutter_1_Angle_GoTo.TabIndex = 4
        Me.Shutter_1_Angle_GoTo.Text = "0"
        Me.ToolTip1.SetToolTip(Me.Shutter_1_Angle_GoTo, "Shutter 1 GoTo Angle")
        '
        'GroupBox_Shutter_2_Sensors
        '
        Me.GroupBox_Shutter_2_Sensors.Controls.Add(Me.Shutter_2_Angle_GoTo)
        Me.GroupBox_Shutter_2_Sensors.Controls.Add(Me.Label_Shutter_2_Counter_MaxValue)
        Me.GroupBox_Shutter_2_Sensors.Controls.Add(Me.Label_Shutter_2_Counter_Value)
        Me.GroupBox_Shutter_2_Sensors.Controls.Add(Me.Shutter_2_Counter_Reset)
        Me.GroupBox_Shutter_2_Sensors.Controls.Add(Me.Label_Shutter_2_Counter_Value_In_Degree)
        Me.GroupBox_Shutter_2_Sensors.Controls.Add(Me.Button_Shutter_2_Angle_GoTo)
        Me.GroupBox_Shutter_2_Sensors.Enabled = False
        Me.GroupBox_Shutter_2_Sensors.Location = New System.Drawing.Point(130, 16)
        Me.GroupBox_Shutter_2_Sensors.Name = "GroupBox_Shutter_2_Sensors"
        Me.GroupBox_Shutter_2_Sensors.Size = New System.Drawing.Size(64, 178)
        Me.GroupBox_Shutter_2_Sensors.TabIndex = 78
        Me.GroupBox_Shutter_2_Sensors.TabStop = False
        Me.GroupBox_Shutter_2_Sensors.Text = "Shutter 2"
        '
        'Shutter_2_Angle_GoTo
        '
        Me.Shutter_2_Angle_GoTo.Location = New System.Drawing.Point(8, 73)
        Me.Shutter_2_Angle_GoTo.Name = "Shutter_2_Angle_GoTo"
        Me.Shutter_2_Angle_GoTo.Size = New System.Drawing.Size(50, 20)
        Me.Shutter_2_Angle_GoTo.TabIndex = 4
        Me.Shutter_2_Angle_GoTo.Text = "0"
        Me.ToolTip1.SetToolTip(Me.Shutter_2_Angle_GoTo, "Shutter 2 GoTo Angle")
        '
        'Label_Shutter_2_Counter_MaxValue
        '
        Me.Label_Shutter_2_Counter_MaxValue.AutoSize = True
        Me.Label_Shutter_2_Counter_MaxValue.Location = New System.Drawing.Point(4, 55)
        Me.Label_Shutter_2_Counter_MaxValue.Name = "Label_Shutter_2_Counter_MaxValue"
        Me.Label_Shutter_2_Counter_MaxValue.Size = New System.Drawing.Size(31, 13)
        Me.Label_Shutter_2_Counter_MaxValue.TabIndex = 1
        Me.Label_Shutter_2_Counter_MaxValue.Text = "0000"
        Me.ToolTip1.SetToolTip(Me.Label_Shutter_2_Counter_MaxValue, "Max Shutter 2 Counter value in clk.")
        '
        'Label_Shutter_2_Counter_Value
        '
        Me.Label_Shutter_2_Counter_Value.AutoSize = True
        Me.Label_Shutter_2_Counter_Value.Location = New System.Drawing.Point(5, 21)
        Me.Label_Shutter_2_Counter_Value.Name = "Label_Shutter_2_Counter_Value"
        Me.Label_Shutter_2_Counter_Value.Size = New System.Drawing.Size(31, 13)
        Me.Label_Shutter_2_Counter_Value.TabIndex = 1
        Me.Label_Shutter_2_Counter_Value.Text = "0000"
        Me.ToolTip1.SetToolTip(Me.Label_Shutter_2_Counter_Value, "Current shutter 2 Counter value in clk.")
        '
        'Shutter_2_Counter_Reset
        '
        Me.Shutter_2_Counter_Reset.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Shutter_2_Counter_Reset.Location = New System.Drawing.Point(8, 150)
        Me.Shutter_2_Counter_Reset.Name = "Shutter_2_Counter_Reset"
        Me.Shutter_2_Counter_Reset.Size = New System.Drawing.Size(50, 23)
        Me.Shutter_2_Counter_Reset.TabIndex = 2
        Me.Shutter_2_Counter_Reset.Text = "Reset"
        Me.Shutter_2_Counter_Reset.UseVisualStyleBackColor = True
        '
        'Label_Shutter_2_Counter_Value_In_Degree
        '
        Me.Label_Shutter_2_Counter_Value_In_Degree.AutoSize = True
        Me.Label_Shutter_2_Counter_Value_In_Degree.Location = New System.Drawing.Point(5, 38)
        Me.Label_Shutter_2_Counter_Value_In_Degree.Name = "Label_Shutter_2_Counter_Value_In_Degree"
        Me.Label_Shutter_2_Counter_Value_In_Degree.Size = New System.Drawing.Size(31, 13)
        Me.Label_Shutter_2_Counter_Value_In_Degree.TabIndex = 1
        Me.Label_Shutter_2_Counter_Value_In_Degree.Text = "0000"
        Me.ToolTip1.SetToolTip(Me.Label_Shutter_2_Counter_Value_In_Degree, "Current Shutter 2 Position in degree")
        '
        'Button_Shutter_2_Angle_GoTo
        '
        Me.Button_Shutter_2_Angle_GoTo.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button_Shutter_2_Angle_GoTo.Location = New System.Drawing.Point(8, 99)
        Me.Button_Shutter_2_Angle_GoTo.Name = "Button_Shutter_2_Angle_GoTo"
        Me.Button_Shutter_2_Angle_GoTo.Size = New System.Drawing.Size(50, 36)
        Me.Button_Shutter_2_Angle_GoTo.TabIndex = 3
        Me.Button_Shutter_2_Angle_GoTo.Text = "GoTo" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.ToolTip1.SetToolTip(Me.Button_Shutter_2_Angle_GoTo, "Open shutter 2 to selected Angle")
        Me.Button_Shutter_2_Angle_GoTo.UseVisualStyleBackColor = True
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(6, 92)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(34, 13)
        Me.Label42.TabIndex = 0
        Me.Label42.Text = "GoTo"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(7, 71)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(30, 13)
        Me.Label38.TabIndex = 0
        Me.Label38.Text = "Max."
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(6, 53)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(42, 13)
        Me.Label41.TabIndex = 0
        Me.Label41.Text = "Degree"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(7, 36)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(50, 13)
        Me.Label37.TabIndex = 0
        Me.Label37.Text = "Curr. Clk."
        '
        'Label_Shutter_1_Position_In_Degree
        '
        Me.Label_Shutter_1_Position_In_Degree.AutoSize = True
        Me.Label_Shutter_1_Position_In_Degree.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label_Shutter_1_Position_In_Degree.Location = New System.Drawing.Point(1, 21)
        Me.Label_Shutter_1_Position_In_Degree.Name = "Label_Shutter_1_Position_In_Degree"
        Me.Label_Shutter_1_Position_In_Degree.Size = New System.Drawing.Size(15, 9)
        Me.Label_Shutter_1_Position_In_Degree.TabIndex = 76
        Me.Label_Shutter_1_Position_In_Degree.Text = "90"
        Me.ToolTip1.SetToolTip(Me.Label_Shutter_1_Position_In_Degree, "Shutter 1 Position in Degree")
        '
        'Button_Shutter_2_On
        '
        Me.Button_Shutter_2_On.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(238, Byte))
        Me.Button_Shutter_2_On.Location = New System.Drawing.Point(6, 14)
        Me.Button_Shutter_2_On.Name = "Button_Shutter_2_On"
        Me.Button_Shutter_2_On.Size = New System.Drawing.Size(50, 23)
        Me.Button_Shutter_2_On.TabIndex = 48
        Me.Button_Shutter_2_On.Text = "Open"
        Me.ToolTip1.SetToolTip(Me.Button_Shutter_2_On, "Shutter 2 Open")
        Me.Button_Shutter_2_On.UseVisualStyleBackColor = True
        '
        'Button_Shutter_2_Off
        '
        Me.Button_Shutter_2_Off.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(238, Byte))
        Me.Button_Shutter_2_Off.Location = New System.Drawing.Point(6, 68)
        Me.Button_Shutter_2_Off.Name = "Button_Shutter_2_Off"
        Me.Button_Shutter_2_Off.Size = New System.Drawing.Size(50, 23)
        Me.Button_Shutter_2_Off.TabIndex = 48
        Me.Button_Shutter_2_Off.Text = "Close"
        Me.ToolTip1.SetToolTip(Me.Button_Shutter_2_Off, "Shutter 2 Close")
        Me.Button_Shutter_2_Off.UseVisualStyleBackColor = True
        '
        'Button_Shuter_2_Stop
        '
        Me.Button_Shuter_2_Stop.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(238, Byte))
        Me.Button_Shuter_2_Stop.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Button_Shuter_2_Stop.Location = New System.Drawing.Point(6, 41)
        Me.Button_Shuter_2_Stop.Name = "Button_Shuter_2_Stop"
        Me.Button_Shuter_2_Stop.Size = New System.Drawing.Size(50, 23)
        Me.Button_Shuter_2_Stop.TabIndex = 48
        Me.Button_Shuter_2_Stop.Text = "Stop"
        Me.ToolTip1.SetToolTip(Me.Button_Shuter_2_Stop, "Shutter 2 Stop")
        Me.Button_Shuter_2_Stop.UseVisualStyleBackColor = True
        '
        'Label_Shutter_2_Position_In_Degree
        '
        Me.Label_Shutter_2_Position_In_Degree.AutoSize = True
        Me.Label_Shutter_2_Position_In_Degree.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label_Shutter_2_Position_In_Degree.Location = New System.Drawing.Point(1, 71)
        Me.Label_Shutter_2_Position_In_Degree.Name = "Label_Shutter_2_Position_In_Degree"
        Me.Label_Shutter_2_Position_In_Degree.Size = New System.Drawing.Size(15, 9)
        Me.Label_Shutter_2_Position_In_Degree.TabIndex = 76
        Me.Label_Shutter_2_Position_In_Degree.Text = "90"
        Me.ToolTip1.SetToolTip(Me.Label_Shutter_2_Position_In_Degree, "Shutter 2 Position in Degree")
        Me.Label_Shutter_2_Position_In_Degree.Visible = False
        '
        'Oposite_Position
        '
        Me.Oposite_Position.AutoSize = True
        Me.Oposite_Position.Location = New System.Drawing.Point(6, 144)
        Me.Oposite_Position.Name = "Oposite_Position"
        Me.Oposite_Position.Size = New System.Drawing.Size(92, 17)
        Me.Oposite_Position.TabIndex = 77
        Me.Oposite_Position.Text = "Opposite Pos."
        Me.ToolTip1.SetToolTip(Me.Oposite_Position, "Invers North-South" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(dome_position=dome_position + 180 degree)")
        Me.Oposite_Position.UseVisualStyleBackColor = True
        '
        'ButtonWindSync
        '
        Me.ButtonWindSync.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(238, Byte))
        Me.ButtonWindSync.Location = New System.Drawing.Point(150, 88)
        Me.ButtonWindSync.Name = "ButtonWindSync"
        Me.ButtonWindSync.Size = New System.Drawing.Size(69, 34)
        Me.ButtonWindSync.TabIndex = 78
        Me.ButtonWindSync.Text = "Wind Sync OFF"
        Me.ToolTip1.SetToolTip(Me.ButtonWindSync, "Sync dome with wind direction")
        Me.ButtonWindSync.UseVisualStyleBackColor = True
        '
        'Button_ENC_GoTo
        '
        Me.Button_ENC_GoTo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(238, Byte))
        Me.Button_ENC_GoTo.Location = New System.Drawing.Point(6, 104)
        Me.Button_ENC_GoTo.Name = "Button_ENC_GoTo"
        Me.Button_ENC_GoTo.Size = New System.Drawing.Size(71, 23)
        Me.Button_ENC_GoTo.TabIndex = 78
        Me.Button_ENC_GoTo.Text = "ENC. GoTo"
        Me.ToolTip1.SetToolTip(Me.Button_ENC_GoTo, "Go to encoder position" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "described on the right" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(Hi precision GoTo with one encoder thi" &
                "ck)")
        Me.Button_ENC_GoTo.UseVisualStyleBackColor = True
        '
        'Button_ASCOM_Shutter_Close
        '
        Me.Button_ASCOM_Shutter_Close.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(238, Byte))
        Me.Button_ASCOM_Shutter_Close.Location = New System.Drawing.Point(94, 38)
        Me.Button_ASCOM_Shutter_Close.Name = "Button_ASCOM_Shutter_Close"
        Me.Button_ASCOM_Shutter_Close.Size = New System.Drawing.Size(43, 23)
        Me.Button_ASCOM_Shutter_Close.TabIndex = 2
        Me.Button_ASCOM_Shutter_Close.Text = "Close"
        Me.ToolTip1.SetToolTip(Me.Button_ASCOM_Shutter_Close, "Close dome shutters" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(with ASCOM script)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.Button_ASCOM_Shutter_Close.UseVisualStyleBackColor = True
        '
        'Button_ASCOM_Shutter_Stop
        '
        Me.Button_ASCOM_Shutter_Stop.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(238, Byte))
        Me.Button_ASCOM_Shutter_Stop.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Button_ASCOM_Shutter_Stop.Location = New System.Drawing.Point(48, 38)
        Me.Button_ASCOM_Shutter_Stop.Name = "Button_ASCOM_Shutter_Stop"
        Me.Button_ASCOM_Shutter_Stop.Size = New System.Drawing.Size(47, 23)
        Me.Button_ASCOM_Shutter_Stop.TabIndex = 54
        Me.Button_ASCOM_Shutter_Stop.Text = "Stop"
        Me.ToolTip1.SetToolTip(Me.Button_ASCOM_Shutter_Stop, "Stop shutters")
        Me.Button_ASCOM_Shutter_Stop.UseVisualStyleBackColor = True
        '
        'Button_ASCOM_Shutter_Open
        '
        Me.Button_ASCOM_Shutter_Open.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(238, Byte))
        Me.Button_ASCOM_Shutter_Open.Location = New System.Drawing.Point(6, 38)
        Me.Button_ASCOM_Shutter_Open.Name = "Button_ASCOM_Shutter_Open"
        Me.Button_ASCOM_Shutter_Open.Size = New System.Drawing.Size(43, 23)
        Me.Button_ASCOM_Shutter_Open.TabIndex = 1
        Me.Button_ASCOM_Shutter_Open.Text = "Open"
        Me.ToolTip1.SetToolTip(Me.Button_ASCOM_Shutter_Open, "Open dome shutters" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(with ASCOM script)")
        Me.Button_ASCOM_Shutter_Open.UseVisualStyleBackColor = True
        '
        'Button_Weather_Protect
        '
        Me.Button_Weather_Protect.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(238, Byte))
        Me.Button_Weather_Protect.Location = New System.Drawing.Point(150, 124)
        Me.Button_Weather_Protect.Name = "Button_Weather_Protect"
        Me.Button_Weather_Protect.Size = New System.Drawing.Size(69, 34)
        Me.Button_Weather_Protect.TabIndex = 78
        Me.Button_Weather_Protect.Text = "Weather Protect OFF"
        Me.ToolTip1.SetToolTip(Me.Button_Weather_Protect, "Protect dome on bad weather condition." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "This function use weather station info" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "for disable open shutter function" &
                Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "and turn on Wind Sync mode on hi wind speed.")
        Me.Button_Weather_Protect.UseVisualStyleBackColor = True
        '
        'Button_PowerOnOff
        '
        Me.Button_PowerOnOff.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(238, Byte))
        Me.Button_PowerOnOff.Location = New System.Drawing.Point(5, 14)
        Me.Button_PowerOnOff.Name = "Button_PowerOnOff"
        Me.Button_PowerOnOff.Size = New System.Drawing.Size(71, 23)
        Me.Button_PowerOnOff.TabIndex = 78
        Me.Button_PowerOnOff.Text = "Power OFF"
        Me.ToolTip1.SetToolTip(Me.Button_PowerOnOff, "Turn On/Off card power")
        Me.Button_PowerOnOff.UseVisualStyleBackColor = True
        '
        'GoTo_Encoder_Value
        '
        Me.GoTo_Encoder_Value.Location = New System.Drawing.Point(83, 107)
        Me.GoTo_Encoder_Value.Name = "GoTo_Encoder_Value"
        Me.GoTo_Encoder_Value.Size = New System.Drawing.Size(54, 20)
        Me.GoTo_Encoder_Value.TabIndex = 79
        Me.GoTo_Encoder_Value.Text = "0"
        Me.ToolTip1.SetToolTip(Me.GoTo_Encoder_Value, "Enc GoTo value")
        '
        'PictureBox_Rain
        '
        Me.PictureBox_Rain.BackColor = System.Drawing.Color.White
        Me.PictureBox_Rain.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox_Rain.Image = Global.ASCOM.SolraVex.My.Resources.Resources.water_drop_1
        Me.PictureBox_Rain.Location = New System.Drawing.Point(110, 58)
        Me.PictureBox_Rain.Name = "PictureBox_Rain"
        Me.PictureBox_Rain.Size = New System.Drawing.Size(26, 30)
        Me.PictureBox_Rain.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox_Rain.TabIndex = 75
        Me.PictureBox_Rain.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBox_Rain, "Rain")
        '
        'PictureBox_SkyCondition_Small
        '
        Me.PictureBox_SkyCondition_Small.BackColor = System.Drawing.Color.White
        Me.PictureBox_SkyCondition_Small.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox_SkyCondition_Small.Image = Global.ASCOM.SolraVex.My.Resources.Resources.clear
        Me.PictureBox_SkyCondition_Small.Location = New System.Drawing.Point(101, 22)
        Me.PictureBox_SkyCondition_Small.Name = "PictureBox_SkyCondition_Small"
        Me.PictureBox_SkyCondition_Small.Size = New System.Drawing.Size(43, 30)
        Me.PictureBox_SkyCondition_Small.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox_SkyCondition_Small.TabIndex = 74
        Me.PictureBox_SkyCondition_Small.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBox_SkyCondition_Small, "Click to refresh weather condition")
        '
        'PictureBox_Radar
        '
        Me.PictureBox_Radar.BackColor = System.Drawing.Color.White
        Me.PictureBox_Radar.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.PictureBox_Radar.Location = New System.Drawing.Point(150, 22)
        Me.PictureBox_Radar.Name = "PictureBox_Radar"
        Me.PictureBox_Radar.Size = New System.Drawing.Size(66, 66)
        Me.PictureBox_Radar.TabIndex = 70
        Me.PictureBox_Radar.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBox_Radar, "Dome Radar and Rotate Counter")
        '
        'PictureBox_DomeImage
        '
        Me.PictureBox_DomeImage.BackColor = System.Drawing.Color.White
        Me.PictureBox_DomeImage.Image = CType(resources.GetObject("PictureBox_DomeImage.Image"), System.Drawing.Image)
        Me.PictureBox_DomeImage.Location = New System.Drawing.Point(19, 20)
        Me.PictureBox_DomeImage.Name = "PictureBox_DomeImage"
        Me.PictureBox_DomeImage.Size = New System.Drawing.Size(76, 66)
        Me.PictureBox_DomeImage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox_DomeImage.TabIndex = 57
        Me.PictureBox_DomeImage.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBox_DomeImage, "Dome state graphics")
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage_Main)
        Me.TabControl1.Controls.Add(Me.TabPage_Sensors)
        Me.TabControl1.Controls.Add(Me.TabPage_Relays)
        Me.TabControl1.Controls.Add(Me.TabPage_Script)
        Me.TabControl1.Controls.Add(Me.TabPage_Weather)
        Me.TabControl1.Controls.Add(Me.TabPage_Graph_Select)
        Me.TabControl1.Controls.Add(Me.TabPage_Graph)
        Me.TabControl1.Location = New System.Drawing.Point(0, 24)
        Me.TabControl1.Margin = New System.Windows.Forms.Padding(0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(455, 399)
        Me.TabControl1.TabIndex = 76
        '
        'TabPage_Main
        '
        Me.TabPage_Main.BackColor = System.Drawing.Color.White
        Me.TabPage_Main.Controls.Add(Me.GroupBox2)
        Me.TabPage_Main.Controls.Add(Me.GroupBox_Shutter_2)
        Me.TabPage_Main.Controls.Add(Me.GroupBox8)
        Me.TabPage_Main.Controls.Add(Me.GroupBox7)
        Me.TabPage_Main.Controls.Add(Me.GroupBox_Telescope_Position)
        Me.TabPage_Main.Controls.Add(Me.GroupBox3)
        Me.TabPage_Main.Controls.Add(Me.GroupBox_Shutter_1)
        Me.TabPage_Main.Controls.Add(Me.GroupBox1)
        Me.TabPage_Main.Location = New System.Drawing.Point(4, 22)
        Me.TabPage_Main.Name = "TabPage_Main"
        Me.TabPage_Main.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage_Main.Size = New System.Drawing.Size(447, 373)
        Me.TabPage_Main.TabIndex = 0
        Me.TabPage_Main.Text = "Main"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.ButtonExit)
        Me.GroupBox2.Controls.Add(Me.Button_PowerOnOff)
        Me.GroupBox2.Controls.Add(Me.button_Config)
        Me.GroupBox2.Location = New System.Drawing.Point(358, 270)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(82, 97)
        Me.GroupBox2.TabIndex = 79
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Power"
        '
        'GroupBox_Shutter_2
        '
        Me.GroupBox_Shutter_2.Controls.Add(Me.Button_Shuter_2_Stop)
        Me.GroupBox_Shutter_2.Controls.Add(Me.Button_Shutter_2_Off)
        Me.GroupBox_Shutter_2.Controls.Add(Me.Button_Shutter_2_On)
        Me.GroupBox_Shutter_2.Enabled = False
        Me.GroupBox_Shutter_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!)
        Me.GroupBox_Shutter_2.Location = New System.Drawing.Point(287, 270)
        Me.GroupBox_Shutter_2.Name = "GroupBox_Shutter_2"
        Me.GroupBox_Shutter_2.Size = New System.Drawing.Size(65, 97)
        Me.GroupBox_Shutter_2.TabIndex = 78
        Me.GroupBox_Shutter_2.TabStop = False
        Me.GroupBox_Shutter_2.Text = "Shutter 2"
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.Label_DomeRadar)
        Me.GroupBox8.Controls.Add(Me.Label_Shutter_2_Position_In_Degree)
        Me.GroupBox8.Controls.Add(Me.Label_Shutter_1_Position_In_Degree)
        Me.GroupBox8.Controls.Add(Me.PictureBox_Rain)
        Me.GroupBox8.Controls.Add(Me.PictureBox_SkyCondition_Small)
        Me.GroupBox8.Controls.Add(Me.PictureBox_Radar)
        Me.GroupBox8.Controls.Add(Me.PictureBox_DomeImage)
        Me.GroupBox8.Location = New System.Drawing.Point(216, 172)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(225, 94)
        Me.GroupBox8.TabIndex = 77
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Dome State"
        '
        'Label_DomeRadar
        '
        Me.Label_DomeRadar.AutoSize = True
        Me.Label_DomeRadar.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label_DomeRadar.ForeColor = System.Drawing.Color.Gray
        Me.Label_DomeRadar.Location = New System.Drawing.Point(154, 10)
        Me.Label_DomeRadar.Name = "Label_DomeRadar"
    End Sub

#End Region
End Class
