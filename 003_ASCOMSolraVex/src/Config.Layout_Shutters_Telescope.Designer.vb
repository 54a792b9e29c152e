Partial Public Class Config

    Inherits Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart4()
        '
        'GroupBox_MovmentDelays
        '
        Me.HelpProvider1.SetHelpKeyword(Me.GroupBox_MovmentDelays, "770")
        Me.HelpProvider1.SetHelpNavigator(Me.GroupBox_MovmentDelays, System.Windows.Forms.HelpNavigator.TopicId)
        Me.GroupBox_MovmentDelays.Location = New System.Drawing.Point(253, 80)
        Me.GroupBox_MovmentDelays.Name = "GroupBox_MovmentDelays"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox_MovmentDelays, True)
        Me.GroupBox_MovmentDelays.Size = New System.Drawing.Size(157, 71)
        Me.GroupBox_MovmentDelays.TabIndex = 72
        Me.GroupBox_MovmentDelays.TabStop = False
        Me.GroupBox_MovmentDelays.Text = "Shutter 2 Movment Limits"
        Me.GroupBox_MovmentDelays.UseCompatibleTextRendering = True
        '
        'Def_Shutter_2_MaxOpeningTime
        '
        Me.Def_Shutter_2_MaxOpeningTime.Location = New System.Drawing.Point(98, 42)
        Me.Def_Shutter_2_MaxOpeningTime.Name = "Def_Shutter_2_MaxOpeningTime"
        Me.Def_Shutter_2_MaxOpeningTime.Size = New System.Drawing.Size(34, 20)
        Me.Def_Shutter_2_MaxOpeningTime.TabIndex = 20
        Me.Def_Shutter_2_MaxOpeningTime.Text = "50"
        Me.ToolTip1.SetToolTip(Me.Def_Shutter_2_MaxOpeningTime, "Shutter 2 opening or closing max time" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Set value to 0 (zero) for disable this function" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'Def_Shutter_2_SensorDelay
        '
        Me.Def_Shutter_2_SensorDelay.Location = New System.Drawing.Point(98, 19)
        Me.Def_Shutter_2_SensorDelay.Name = "Def_Shutter_2_SensorDelay"
        Me.Def_Shutter_2_SensorDelay.Size = New System.Drawing.Size(34, 20)
        Me.Def_Shutter_2_SensorDelay.TabIndex = 17
        Me.Def_Shutter_2_SensorDelay.Text = "3000"
        Me.ToolTip1.SetToolTip(Me.Def_Shutter_2_SensorDelay, "Max time for start the movment of shutter 2" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Set value to 0 (zero) for disabl" & _
                "e this function" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'Label198
        '
        Me.Label198.AutoSize = True
        Me.Label198.Location = New System.Drawing.Point(8, 39)
        Me.Label198.Name = "Label198"
        Me.Label198.Size = New System.Drawing.Size(78, 30)
        Me.Label198.TabIndex = 21
        Me.Label198.Text = "Max opening " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "time" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.Label198.UseCompatibleTextRendering = True
        '
        'Label197
        '
        Me.Label197.AutoSize = True
        Me.Label197.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label197.Location = New System.Drawing.Point(140, 45)
        Me.Label197.Name = "Label197"
        Me.Label197.Size = New System.Drawing.Size(13, 13)
        Me.Label197.TabIndex = 22
        Me.Label197.Text = "s"
        '
        'Label196
        '
        Me.Label196.AutoSize = True
        Me.Label196.Location = New System.Drawing.Point(8, 18)
        Me.Label196.Name = "Label196"
        Me.Label196.Size = New System.Drawing.Size(58, 17)
        Me.Label196.TabIndex = 18
        Me.Label196.Text = "Start delay"
        Me.Label196.UseCompatibleTextRendering = True
        '
        'Label195
        '
        Me.Label195.AutoSize = True
        Me.Label195.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label195.Location = New System.Drawing.Point(133, 22)
        Me.Label195.Name = "Label195"
        Me.Label195.Size = New System.Drawing.Size(22, 13)
        Me.Label195.TabIndex = 19
        Me.Label195.Text = "ms"
        '
        'CardConfiguration
        '
        Me.CardConfiguration.Controls.Add(Me.GroupBox15)
        Me.CardConfiguration.Controls.Add(Me.GroupBox3)
        Me.CardConfiguration.Controls.Add(Me.GroupBox_ProgramFlow)
        Me.CardConfiguration.Controls.Add(Me.GroupBox_Shutter_Auto_Close)
        Me.CardConfiguration.Controls.Add(Me.Button_Restart_USB)
        Me.CardConfiguration.Location = New System.Drawing.Point(4, 22)
        Me.CardConfiguration.Name = "CardConfiguration"
        Me.CardConfiguration.Size = New System.Drawing.Size(422, 461)
        Me.CardConfiguration.TabIndex = 6
        Me.CardConfiguration.Text = "Card"
        Me.CardConfiguration.UseVisualStyleBackColor = True
        '
        'GroupBox15
        '
        Me.GroupBox15.Controls.Add(Me.Def_Shutter_Sequence_Close_2)
        Me.GroupBox15.Controls.Add(Me.Def_Shutter_Sequence_Close_1)
        Me.GroupBox15.Controls.Add(Me.Def_Shutter_Sequence_Open_2)
        Me.GroupBox15.Controls.Add(Me.Def_Shutter_Sequence_Open_1)
        Me.GroupBox15.Controls.Add(Me.Label200)
        Me.GroupBox15.Controls.Add(Me.Label199)
        Me.GroupBox15.Location = New System.Drawing.Point(9, 335)
        Me.GroupBox15.Name = "GroupBox15"
        Me.GroupBox15.Size = New System.Drawing.Size(244, 75)
        Me.GroupBox15.TabIndex = 81
        Me.GroupBox15.TabStop = False
        Me.GroupBox15.Text = "Two Shutters Dome Open/Close Sequence"
        Me.ToolTip1.SetToolTip(Me.GroupBox15, "Shutters Open/Close Sequence " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "for ASCOM Standard compatibility")
        '
        'Def_Shutter_Sequence_Close_2
        '
        Me.Def_Shutter_Sequence_Close_2.FormattingEnabled = True
        Me.Def_Shutter_Sequence_Close_2.Items.AddRange(New Object() {"none", "1", "2"})
        Me.Def_Shutter_Sequence_Close_2.Location = New System.Drawing.Point(74, 47)
        Me.Def_Shutter_Sequence_Close_2.Name = "Def_Shutter_Sequence_Close_2"
        Me.Def_Shutter_Sequence_Close_2.Size = New System.Drawing.Size(57, 21)
        Me.Def_Shutter_Sequence_Close_2.TabIndex = 9
        Me.Def_Shutter_Sequence_Close_2.Text = "none"
        '
        'Def_Shutter_Sequence_Close_1
        '
        Me.Def_Shutter_Sequence_Close_1.FormattingEnabled = True
        Me.Def_Shutter_Sequence_Close_1.Items.AddRange(New Object() {"none", "1", "2"})
        Me.Def_Shutter_Sequence_Close_1.Location = New System.Drawing.Point(11, 47)
        Me.Def_Shutter_Sequence_Close_1.Name = "Def_Shutter_Sequence_Close_1"
        Me.Def_Shutter_Sequence_Close_1.Size = New System.Drawing.Size(57, 21)
        Me.Def_Shutter_Sequence_Close_1.TabIndex = 9
        Me.Def_Shutter_Sequence_Close_1.Text = "none"
        '
        'Def_Shutter_Sequence_Open_2
        '
        Me.Def_Shutter_Sequence_Open_2.FormattingEnabled = True
        Me.Def_Shutter_Sequence_Open_2.Items.AddRange(New Object() {"none", "1", "2"})
        Me.Def_Shutter_Sequence_Open_2.Location = New System.Drawing.Point(74, 20)
        Me.Def_Shutter_Sequence_Open_2.Name = "Def_Shutter_Sequence_Open_2"
        Me.Def_Shutter_Sequence_Open_2.Size = New System.Drawing.Size(57, 21)
        Me.Def_Shutter_Sequence_Open_2.TabIndex = 9
        Me.Def_Shutter_Sequence_Open_2.Text = "none"
        '
        'Def_Shutter_Sequence_Open_1
        '
        Me.Def_Shutter_Sequence_Open_1.FormattingEnabled = True
        Me.Def_Shutter_Sequence_Open_1.Items.AddRange(New Object() {"none", "1", "2"})
        Me.Def_Shutter_Sequence_Open_1.Location = New System.Drawing.Point(11, 20)
        Me.Def_Shutter_Sequence_Open_1.Name = "Def_Shutter_Sequence_Open_1"
        Me.Def_Shutter_Sequence_Open_1.Size = New System.Drawing.Size(57, 21)
        Me.Def_Shutter_Sequence_Open_1.TabIndex = 9
        Me.Def_Shutter_Sequence_Open_1.Text = "none"
        '
        'Label200
        '
        Me.Label200.AutoSize = True
        Me.Label200.Location = New System.Drawing.Point(137, 50)
        Me.Label200.Name = "Label200"
        Me.Label200.Size = New System.Drawing.Size(33, 13)
        Me.Label200.TabIndex = 8
        Me.Label200.Text = "Close"
        '
        'Label199
        '
        Me.Label199.AutoSize = True
        Me.Label199.Location = New System.Drawing.Point(137, 23)
        Me.Label199.Name = "Label199"
        Me.Label199.Size = New System.Drawing.Size(33, 13)
        Me.Label199.TabIndex = 8
        Me.Label199.Text = "Open"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Def_Shutter_Link_Minimal_Value)
        Me.GroupBox3.Controls.Add(Me.Label157)
        Me.GroupBox3.Controls.Add(Me.Label169)
        Me.GroupBox3.Controls.Add(Me.Def_Shutter_2_Counter_MaxValue)
        Me.GroupBox3.Controls.Add(Me.Label168)
        Me.GroupBox3.Controls.Add(Me.Def_Shutter_1_Counter_MaxValue)
        Me.GroupBox3.Controls.Add(Me.Def_Shutter_2_Have_Encoder)
        Me.GroupBox3.Controls.Add(Me.Def_Shutter_1_Have_Encoder)
        Me.GroupBox3.Controls.Add(Me.Def_Shutter_Powered_By_Cable)
        Me.GroupBox3.Controls.Add(Me.Def_Use_Two_Shutters)
        Me.GroupBox3.Location = New System.Drawing.Point(262, 170)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(154, 206)
        Me.GroupBox3.TabIndex = 80
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Shutters Config"
        '
        'Def_Shutter_Link_Minimal_Value
        '
        Me.Def_Shutter_Link_Minimal_Value.Location = New System.Drawing.Point(6, 173)
        Me.Def_Shutter_Link_Minimal_Value.Name = "Def_Shutter_Link_Minimal_Value"
        Me.Def_Shutter_Link_Minimal_Value.Size = New System.Drawing.Size(37, 20)
        Me.Def_Shutter_Link_Minimal_Value.TabIndex = 7
        Me.Def_Shutter_Link_Minimal_Value.Text = "25"
        '
        'Label157
        '
        Me.Label157.AutoSize = True
        Me.Label157.Location = New System.Drawing.Point(50, 171)
        Me.Label157.Name = "Label157"
        Me.Label157.Size = New System.Drawing.Size(100, 26)
        Me.Label157.TabIndex = 6
        Me.Label157.Text = "Shutter Link " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Strenght Min. Value"
        '
        'Label169
        '
        Me.Label169.AutoSize = True
        Me.Label169.Location = New System.Drawing.Point(50, 142)
        Me.Label169.Name = "Label169"
        Me.Label169.Size = New System.Drawing.Size(93, 26)
        Me.Label169.TabIndex = 6
        Me.Label169.Text = "Shutter 2 Counter " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Max Value"
        '
        'Def_Shutter_2_Counter_MaxValue
        '
        Me.Def_Shutter_2_Counter_MaxValue.Location = New System.Drawing.Point(5, 145)
        Me.Def_Shutter_2_Counter_MaxValue.Name = "Def_Shutter_2_Counter_MaxValue"
        Me.Def_Shutter_2_Counter_MaxValue.Size = New System.Drawing.Size(38, 20)
        Me.Def_Shutter_2_Counter_MaxValue.TabIndex = 5
        Me.Def_Shutter_2_Counter_MaxValue.Text = "1"
        '
        'Label168
        '
        Me.Label168.AutoSize = True
        Me.Label168.Location = New System.Drawing.Point(50, 113)
        Me.Label168.Name = "Label168"
        Me.Label168.Size = New System.Drawing.Size(93, 26)
        Me.Label168.TabIndex = 6
        Me.Label168.Text = "Shutter 1 Counter " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Max Value"
        '
        'Def_Shutter_1_Counter_MaxValue
        '
        Me.Def_Shutter_1_Counter_MaxValue.Location = New System.Drawing.Point(5, 116)
        Me.Def_Shutter_1_Counter_MaxValue.Name = "Def_Shutter_1_Counter_MaxValue"
        Me.Def_Shutter_1_Counter_MaxValue.Size = New System.Drawing.Size(38, 20)
        Me.Def_Shutter_1_Counter_MaxValue.TabIndex = 5
        Me.Def_Shutter_1_Counter_MaxValue.Text = "1"
        '
        'Def_Shutter_2_Have_Encoder
        '
        Me.Def_Shutter_2_Have_Encoder.AutoSize = True
        Me.Def_Shutter_2_Have_Encoder.Location = New System.Drawing.Point(5, 95)
        Me.Def_Shutter_2_Have_Encoder.Name = "Def_Shutter_2_Have_Encoder"
        Me.Def_Shutter_2_Have_Encoder.Size = New System.Drawing.Size(138, 17)
        Me.Def_Shutter_2_Have_Encoder.TabIndex = 4
        Me.Def_Shutter_2_Have_Encoder.Text = "Shutter 2 have encoder"
        Me.Def_Shutter_2_Have_Encoder.UseVisualStyleBackColor = True
        '
        'Def_Shutter_1_Have_Encoder
        '
        Me.Def_Shutter_1_Have_Encoder.AutoSize = True
        Me.Def_Shutter_1_Have_Encoder.Location = New System.Drawing.Point(5, 76)
        Me.Def_Shutter_1_Have_Encoder.Name = "Def_Shutter_1_Have_Encoder"
        Me.Def_Shutter_1_Have_Encoder.Size = New System.Drawing.Size(138, 17)
        Me.Def_Shutter_1_Have_Encoder.TabIndex = 3
        Me.Def_Shutter_1_Have_Encoder.Text = "Shutter 1 have encoder"
        Me.Def_Shutter_1_Have_Encoder.UseVisualStyleBackColor = True
        '
        'Def_Shutter_Powered_By_Cable
        '
        Me.Def_Shutter_Powered_By_Cable.AutoSize = True
        Me.Def_Shutter_Powered_By_Cable.Location = New System.Drawing.Point(5, 15)
        Me.Def_Shutter_Powered_By_Cable.Name = "Def_Shutter_Powered_By_Cable"
        Me.Def_Shutter_Powered_By_Cable.Size = New System.Drawing.Size(148, 30)
        Me.Def_Shutter_Powered_By_Cable.TabIndex = 2
        Me.Def_Shutter_Powered_By_Cable.Text = "Shutter powered " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "by cable, UPS or SlipRing"
        Me.ToolTip1.SetToolTip(Me.Def_Shutter_Powered_By_Cable, "Select this option if your shutter motor is powered and control by cable." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "It means that the dome can open or" & _
                " close shutter at all positions.")
        Me.Def_Shutter_Powered_By_Cable.UseVisualStyleBackColor = True
        '
        'Def_Use_Two_Shutters
        '
        Me.Def_Use_Two_Shutters.AutoSize = True
        Me.Def_Use_Two_Shutters.Location = New System.Drawing.Point(5, 51)
        Me.Def_Use_Two_Shutters.Name = "Def_Use_Two_Shutters"
        Me.Def_Use_Two_Shutters.Size = New System.Drawing.Size(111, 17)
        Me.Def_Use_Two_Shutters.TabIndex = 0
        Me.Def_Use_Two_Shutters.Text = "Use Two Shutters"
        Me.ToolTip1.SetToolTip(Me.Def_Use_Two_Shutters, "Set this option if you use two shutters dome")
        Me.Def_Use_Two_Shutters.UseVisualStyleBackColor = True
        '
        'Button_Restart_USB
        '
        Me.Button_Restart_USB.Location = New System.Drawing.Point(262, 382)
        Me.Button_Restart_USB.Name = "Button_Restart_USB"
        Me.Button_Restart_USB.Size = New System.Drawing.Size(157, 28)
        Me.Button_Restart_USB.TabIndex = 75
        Me.Button_Restart_USB.Text = "Restart USB Port"
        Me.Button_Restart_USB.UseVisualStyleBackColor = True
        '
        'Telescope
        '
        Me.Telescope.Controls.Add(Me.GroupBox_Side_Of_Pier_Diagram)
        Me.Telescope.Controls.Add(Me.GroupBox_SiteInfo)
        Me.Telescope.Controls.Add(Me.GroupBox_ParkSensor)
        Me.Telescope.Controls.Add(Me.GroupBox_TelescopeSetup)
        Me.Telescope.Controls.Add(Me.GroupBox_Side_Of_Pier)
        Me.HelpProvider1.SetHelpKeyword(Me.Telescope, "610")
        Me.HelpProvider1.SetHelpNavigator(Me.Telescope, System.Windows.Forms.HelpNavigator.TopicId)
        Me.Telescope.Location = New System.Drawing.Point(4, 22)
        Me.Telescope.Name = "Telescope"
        Me.Telescope.Padding = New System.Windows.Forms.Padding(3)
        Me.HelpProvider1.SetShowHelp(Me.Telescope, True)
        Me.Telescope.Size = New System.Drawing.Size(422, 461)
        Me.Telescope.TabIndex = 4
        Me.Telescope.Text = "Telescope"
        Me.Telescope.UseVisualStyleBackColor = True
        '
        'GroupBox_Side_Of_Pier_Diagram
        '
        Me.GroupBox_Side_Of_Pier_Diagram.Controls.Add(Me.Def_SideOfPier_Diagram_Part_D)
        Me.GroupBox_Side_Of_Pier_Diagram.Controls.Add(Me.Label188)
        Me.GroupBox_Side_Of_Pier_Diagram.Controls.Add(Me.Label183)
        Me.GroupBox_Side_Of_Pier_Diagram.Controls.Add(Me.Label184)
        Me.GroupBox_Side_Of_Pier_Diagram.Controls.Add(Me.Label187)
        Me.GroupBox_Side_Of_Pier_Diagram.Controls.Add(Me.Label182)
        Me.GroupBox_Side_Of_Pier_Diagram.Controls.Add(Me.Def_SideOfPier_Diagram_Part_C)
        Me.GroupBox_Side_Of_Pier_Diagram.Controls.Add(Me.Label186)
        Me.GroupBox_Side_Of_Pier_Diagram.Controls.Add(Me.Label181)
        Me.GroupBox_Side_Of_Pier_Diagram.Controls.Add(Me.Def_SideOfPier_Diagram_Part_A)
        Me.GroupBox_Side_Of_Pier_Diagram.Controls.Add(Me.Label185)
        Me.GroupBox_Side_Of_Pier_Diagram.Controls.Add(Me.Def_SideOfPier_Diagram_Part_B)
        Me.GroupBox_Side_Of_Pier_Diagram.Location = New System.Drawing.Point(227, 312)
        Me.GroupBox_Side_Of_Pier_Diagram.Name = "GroupBox_Side_Of_Pier_Diagram"
        Me.GroupBox_Side_Of_Pier_Diagram.Size = New System.Drawing.Size(189, 143)
        Me.GroupBox_Side_Of_Pier_Diagram.TabIndex = 96
        Me.GroupBox_Side_Of_Pier_Diagram.TabStop = False
        Me.GroupBox_Side_Of_Pier_Diagram.Text = "SideOfPier Diagram"
        '
        'Def_SideOfPier_Diagram_Part_D
        '
        Me.Def_SideOfPier_Diagram_Part_D.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Def_SideOfPier_Diagram_Part_D.FormattingEnabled = True
        Me.Def_SideOfPier_Diagram_Part_D.Items.AddRange(New Object() {"E", "W"})
        Me.Def_SideOfPier_Diagram_Part_D.Location = New System.Drawing.Point(55, 80)
        Me.Def_SideOfPier_Diagram_Part_D.Name = "Def_SideOfPier_Diagram_Part_D"
        Me.Def_SideOfPier_Diagram_Part_D.Size = New System.Drawing.Size(37, 21)
        Me.Def_SideOfPier_Diagram_Part_D.TabIndex = 98
        Me.Def_SideOfPier_Diagram_Part_D.Text = "W"
        Me.ToolTip1.SetToolTip(Me.Def_SideOfPier_Diagram_Part_D, "Select SideOfPier for part of the sky")
        '
        'Label188
        '
        Me.Label188.AutoSize = True
        Me.Label188.ForeColor = System.Drawing.SystemColors.ControlDark
        Me.Label188.Location = New System.Drawing.Point(74, 108)
        Me.Label188.Name = "Label188"
        Me.Label188.Size = New System.Drawing.Size(15, 13)
        Me.Label188.TabIndex = 97
        Me.Label188.Text = "D"
        Me.ToolTip1.SetToolTip(Me.Label188, "Part of the Sky = D")
        '
        'Label183
        '
        Me.Label183.AutoSize = True
        Me.Label183.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label183.ForeColor = System.Drawing.Color.Black
        Me.Label183.Location = New System.Drawing.Point(150, 71)
        Me.Label183.Name = "Label183"
        Me.Label183.Size = New System.Drawing.Size(15, 13)
        Me.Label183.TabIndex = 97
        Me.Label183.Text = "E"
        Me.ToolTip1.SetToolTip(Me.Label183, "East = 90°")
        '
        'Label184
        '
        Me.Label184.AutoSize = True
        Me.Label184.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label184.ForeColor = System.Drawing.Color.Black
        Me.Label184.Location = New System.Drawing.Point(27, 69)
        Me.Label184.Name = "Label184"
        Me.Label184.Size = New System.Drawing.Size(19, 13)
        Me.Label184.TabIndex = 97
        Me.Label184.Text = "W"
        Me.ToolTip1.SetToolTip(Me.Label184, "West=270°")
        '
        'Label187
        '
        Me.Label187.AutoSize = True
        Me.Label187.ForeColor = System.Drawing.SystemColors.ControlDark
        Me.Label187.Location = New System.Drawing.Point(74, 35)
        Me.Label187.Name = "Label187"
        Me.Label187.Size = New System.Drawing.Size(14, 13)
        Me.Label187.TabIndex = 97
        Me.Label187.Text = "B"
        Me.ToolTip1.SetToolTip(Me.Label187, "Part of the Sky = B")
        '
        'Label182
        '
        Me.Label182.AutoSize = True
        Me.Label182.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label182.ForeColor = System.Drawing.Color.Black
        Me.Label182.Location = New System.Drawing.Point(90, 121)
        Me.Label182.Name = "Label182"
        Me.Label182.Size = New System.Drawing.Size(15, 13)
        Me.Label182.TabIndex = 97
        Me.Label182.Text = "S"
        Me.ToolTip1.SetToolTip(Me.Label182, "South =180°")
        '
        'Def_SideOfPier_Diagram_Part_C
        '
        Me.Def_SideOfPier_Diagram_Part_C.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Def_SideOfPier_Diagram_Part_C.FormattingEnabled = True
        Me.Def_SideOfPier_Diagram_Part_C.Items.AddRange(New Object() {"E", "W"})
        Me.Def_SideOfPier_Diagram_Part_C.Location = New System.Drawing.Point(102, 54)
        Me.Def_SideOfPier_Diagram_Part_C.Name = "Def_SideOfPier_Diagram_Part_C"
        Me.Def_SideOfPier_Diagram_Part_C.Size = New System.Drawing.Size(37, 21)
        Me.Def_SideOfPier_Diagram_Part_C.TabIndex = 98
        Me.Def_SideOfPier_Diagram_Part_C.Text = "E"
        Me.ToolTip1.SetToolTip(Me.Def_SideOfPier_Diagram_Part_C, "Select SideOfPier for part of the sky")
        '
        'Label186
        '
        Me.Label186.AutoSize = True
        Me.Label186.ForeColor = System.Drawing.SystemColors.ControlDark
        Me.Label186.Location = New System.Drawing.Point(109, 108)
        Me.Label186.Name = "Label186"
        Me.Label186.Size = New System.Drawing.Size(14, 13)
        Me.Label186.TabIndex = 97
        Me.Label186.Text = "A"
        Me.ToolTip1.SetToolTip(Me.Label186, "Part of the Sky = A")
        '
        'Label181
        '
        Me.Label181.AutoSize = True
        Me.Label181.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label181.ForeColor = System.Drawing.Color.Black
        Me.Label181.Location = New System.Drawing.Point(89, 20)
        Me.Label181.Name = "Label181"
        Me.Label181.Size = New System.Drawing.Size(16, 13)
        Me.Label181.TabIndex = 97
        Me.Label181.Text = "N"
        Me.ToolTip1.SetToolTip(Me.Label181, "North = 0°")
        '
        'Def_SideOfPier_Diagram_Part_A
        '
        Me.Def_SideOfPier_Diagram_Part_A.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Def_SideOfPier_Diagram_Part_A.FormattingEnabled = True
        Me.Def_SideOfPier_Diagram_Part_A.Items.AddRange(New Object() {"E", "W"})
        Me.Def_SideOfPier_Diagram_Part_A.Location = New System.Drawing.Point(103, 80)
        Me.Def_SideOfPier_Diagram_Part_A.Name = "Def_SideOfPier_Diagram_Part_A"
        Me.Def_SideOfPier_Diagram_Part_A.Size = New System.Drawing.Size(36, 21)
        Me.Def_SideOfPier_Diagram_Part_A.TabIndex = 98
        Me.Def_SideOfPier_Diagram_Part_A.Text = "E"
        Me.ToolTip1.SetToolTip(Me.Def_SideOfPier_Diagram_Part_A, "Select SideOfPier for part of the sky")
        '
        'Label185
        '
        Me.Label185.AutoSize = True
        Me.Label185.ForeColor = System.Drawing.SystemColors.ControlDark
        Me.Label185.Location = New System.Drawing.Point(106, 35)
        Me.Label185.Name = "Label185"
        Me.Label185.Size = New System.Drawing.Size(14, 13)
        Me.Label185.TabIndex = 97
        Me.Label185.Text = "C"
        Me.ToolTip1.SetToolTip(Me.Label185, "Part of the Sky = C")
        '
        'Def_SideOfPier_Diagram_Part_B
        '
        Me.Def_SideOfPier_Diagram_Part_B.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Def_SideOfPier_Diagram_Part_B.FormattingEnabled = True
        Me.Def_SideOfPier_Diagram_Part_B.Items.AddRange(New Object() {"E", "W"})
        Me.Def_SideOfPier_Diagram_Part_B.Location = New System.Drawing.Point(54, 53)
        Me.Def_SideOfPier_Diagram_Part_B.Name = "Def_SideOfPier_Diagram_Part_B"
        Me.Def_SideOfPier_Diagram_Part_B.Size = New System.Drawing.Size(38, 21)
        Me.Def_SideOfPier_Diagram_Part_B.TabIndex = 98
        Me.Def_SideOfPier_Diagram_Part_B.Text = "W"
        Me.ToolTip1.SetToolTip(Me.Def_SideOfPier_Diagram_Part_B, "Select SideOfPier for part of the sky")
        '
        'GroupBox_SiteInfo
        '
        Me.GroupBox_SiteInfo.Controls.Add(Me.Label78)
        Me.GroupBox_SiteInfo.Controls.Add(Me.Button_Set_Site_Info_Into_Scope)
        Me.GroupBox_SiteInfo.Controls.Add(Me.Button_Get_Site_Info_From_Scope)
        Me.GroupBox_SiteInfo.Controls.Add(Me.Label43)
        Me.GroupBox_SiteInfo.Controls.Add(Me.Label39)
        Me.GroupBox_SiteInfo.Controls.Add(Me.Def_Site_Elevation)
        Me.GroupBox_SiteInfo.Controls.Add(Me.Def_Site_Longitude_Direction)
        Me.GroupBox_SiteInfo.Controls.Add(Me.Def_Site_Longitude_Degrees)
        Me.GroupBox_SiteInfo.Controls.Add(Me.Def_Site_Longitude_Minutes)
        Me.GroupBox_SiteInfo.Controls.Add(Me.Label67)
        Me.GroupBox_SiteInfo.Controls.Add(Me.Def_Site_Longitude_Seconds)
        Me.GroupBox_SiteInfo.Controls.Add(Me.Label68)
        Me.GroupBox_SiteInfo.Controls.Add(Me.Label69)
        Me.GroupBox_SiteInfo.Controls.Add(Me.Def_Site_Latitude_Direction)
        Me.GroupBox_SiteInfo.Controls.Add(Me.Def_Site_Latitude_Degrees)
        Me.GroupBox_SiteInfo.Controls.Add(Me.Def_Site_Latitude_Minutes)
        Me.GroupBox_SiteInfo.Controls.Add(Me.Label66)
        Me.GroupBox_SiteInfo.Controls.Add(Me.Def_Site_Latitude_Seconds)
        Me.GroupBox_SiteInfo.Controls.Add(Me.Label65)
        Me.GroupBox_SiteInfo.Controls.Add(Me.Label64)
        Me.GroupBox_SiteInfo.Controls.Add(Me.Label71)
        Me.GroupBox_SiteInfo.Controls.Add(Me.Label70)
        Me.HelpProvider1.SetHelpKeyword(Me.GroupBox_SiteInfo, "550")
        Me.HelpProvider1.SetHelpNavigator(Me.GroupBox_SiteInfo, System.Windows.Forms.HelpNavigator.TopicId)
        Me.GroupBox_SiteInfo.Location = New System.Drawing.Point(227, 11)
        Me.GroupBox_SiteInfo.Name = "GroupBox_SiteInfo"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox_SiteInfo, True)
        Me.GroupBox_SiteInfo.Size = New System.Drawing.Size(189, 164)
        Me.GroupBox_SiteInfo.TabIndex = 92
        Me.GroupBox_SiteInfo.TabStop = False
        Me.GroupBox_SiteInfo.Text = "Site Info"
        Me.ToolTip1.SetToolTip(Me.GroupBox_SiteInfo, "Site latitude and longitude")
        Me.GroupBox_SiteInfo.UseCompatibleTextRendering = True
        '
        'Label78
        '
        Me.Label78.AutoSize = True
        Me.Label78.Location = New System.Drawing.Point(98, 134)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(89, 13)
        Me.Label78.TabIndex = 91
        Me.Label78.Text = "from/in telescope"
        '
        'Button_Set_Site_Info_Into_Scope
        '
        Me.Button_Set_Site_Info_Into_Scope.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button_Set_Site_Info_Into_Scope.Location = New System.Drawing.Point(54, 128)
        Me.Button_Set_Site_Info_Into_Scope.Name = "Button_Set_Site_Info_Into_Scope"
        Me.Button_Set_Site_Info_Into_Scope.Size = New System.Drawing.Size(43, 26)
        Me.Button_Set_Site_Info_Into_Scope.TabIndex = 90
        Me.Button_Set_Site_Info_Into_Scope.Text = "Set"
        Me.Button_Set_Site_Info_Into_Scope.UseVisualStyleBackColor = True
        '
        'Button_Get_Site_Info_From_Scope
        '
        Me.Button_Get_Site_Info_From_Scope.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button_Get_Site_Info_From_Scope.Location = New System.Drawing.Point(7, 128)
        Me.Button_Get_Site_Info_From_Scope.Name = "Button_Get_Site_Info_From_Scope"
        Me.Button_Get_Site_Info_From_Scope.Size = New System.Drawing.Size(43, 26)
        Me.Button_Get_Site_Info_From_Scope.TabIndex = 90
        Me.Button_Get_Site_Info_From_Scope.Text = "Get"
        Me.ToolTip1.SetToolTip(Me.Button_Get_Site_Info_From_Scope, "Get Site Info from Telescope")
        Me.Button_Get_Site_Info_From_Scope.UseVisualStyleBackColor = True
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.ForeColor = System.Drawing.Color.Maroon
        Me.Label43.Location = New System.Drawing.Point(74, 94)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(54, 13)
        Me.Label43.TabIndex = 89
        Me.Label43.Text = "Elevation:"
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(171, 93)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(15, 13)
        Me.Label39.TabIndex = 89
        Me.Label39.Text = "m"
        '
        'Def_Site_Elevation
        '
        Me.Def_Site_Elevation.Location = New System.Drawing.Point(137, 91)
        Me.Def_Site_Elevation.Name = "Def_Site_Elevation"
        Me.Def_Site_Elevation.Size = New System.Drawing.Size(33, 20)
        Me.Def_Site_Elevation.TabIndex = 88
        Me.Def_Site_Elevation.Text = "0"
        Me.Def_Site_Elevation.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.Def_Site_Elevation, "Elevation")
        '
        'Def_Site_Longitude_Direction
        '
        Me.Def_Site_Longitude_Direction.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Def_Site_Longitude_Direction.FormattingEnabled = True
        Me.Def_Site_Longitude_Direction.Items.AddRange(New Object() {"E", "W"})
        Me.Def_Site_Longitude_Direction.Location = New System.Drawing.Point(7, 67)
        Me.Def_Site_Longitude_Direction.Name = "Def_Site_Longitude_Direction"
        Me.Def_Site_Longitude_Direction.Size = New System.Drawing.Size(41, 21)
        Me.Def_Site_Longitude_Direction.TabIndex = 85
        Me.Def_Site_Longitude_Direction.Text = "E"
        '
        'Def_Site_Longitude_Degrees
        '
        Me.Def_Site_Longitude_Degrees.Location = New System.Drawing.Point(54, 67)
        Me.Def_Site_Longitude_Degrees.Name = "Def_Site_Longitude_Degrees"
        Me.Def_Site_Longitude_Degrees.Size = New System.Drawing.Size(33, 20)
        Me.Def_Site_Longitude_Degrees.TabIndex = 79
        Me.Def_Site_Longitude_Degrees.Text = "0"
        Me.Def_Site_Longitude_Degrees.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Def_Site_Longitude_Minutes
        '
        Me.Def_Site_Longitude_Minutes.Location = New System.Drawing.Point(96, 67)
        Me.Def_Site_Longitude_Minutes.Name = "Def_Site_Longitude_Minutes"
        Me.Def_Site_Longitude_Minutes.Size = New System.Drawing.Size(33, 20)
        Me.Def_Site_Longitude_Minutes.TabIndex = 80
        Me.Def_Site_Longitude_Minutes.Text = "0"
        Me.Def_Site_Longitude_Minutes.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label67
        '
        Me.Label67.AutoSize = True
        Me.Label67.Location = New System.Drawing.Point(87, 68)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(11, 13)
        Me.Label67.TabIndex = 82
        Me.Label67.Text = "°"
        '
        'Def_Site_Longitude_Seconds
        '
        Me.Def_Site_Longitude_Seconds.Location = New System.Drawing.Point(137, 67)
        Me.Def_Site_Longitude_Seconds.Name = "Def_Site_Longitude_Seconds"
        Me.Def_Site_Longitude_Seconds.Size = New System.Drawing.Size(33, 20)
        Me.Def_Site_Longitude_Seconds.TabIndex = 81
        Me.Def_Site_Longitude_Seconds.Text = "0"
        Me.Def_Site_Longitude_Seconds.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label68
        '
        Me.Label68.AutoSize = True
        Me.Label68.Location = New System.Drawing.Point(130, 68)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(9, 13)
        Me.Label68.TabIndex = 83
        Me.Label68.Text = "'"
        '
        'Label69
        '
        Me.Label69.AutoSize = True
        Me.Label69.Location = New System.Drawing.Point(172, 67)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(11, 13)
        Me.Label69.TabIndex = 84
        Me.Label69.Text = "''"
        '
        'Def_Site_Latitude_Direction
        '
        Me.Def_Site_Latitude_Direction.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Def_Site_Latitude_Direction.FormattingEnabled = True
        Me.Def_Site_Latitude_Direction.Items.AddRange(New Object() {"N", "S"})
        Me.Def_Site_Latitude_Direction.Location = New System.Drawing.Point(8, 28)
        Me.Def_Site_Latitude_Direction.Name = "Def_Site_Latitude_Direction"
        Me.Def_Site_Latitude_Direction.Size = New System.Drawing.Size(41, 21)
        Me.Def_Site_Latitude_Direction.TabIndex = 78
        Me.Def_Site_Latitude_Direction.Text = "N"
        '
        'Def_Site_Latitude_Degrees
        '
        Me.Def_Site_Latitude_Degrees.Location = New System.Drawing.Point(55, 28)
        Me.Def_Site_Latitude_Degrees.Name = "Def_Site_Latitude_Degrees"
        Me.Def_Site_Latitude_Degrees.Size = New System.Drawing.Size(33, 20)
        Me.Def_Site_Latitude_Degrees.TabIndex = 72
        Me.Def_Site_Latitude_Degrees.Text = "0"
        Me.Def_Site_Latitude_Degrees.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Def_Site_Latitude_Minutes
        '
        Me.Def_Site_Latitude_Minutes.Location = New System.Drawing.Point(97, 28)
        Me.Def_Site_Latitude_Minutes.Name = "Def_Site_Latitude_Minutes"
        Me.Def_Site_Latitude_Minutes.Size = New System.Drawing.Size(33, 20)
        Me.Def_Site_Latitude_Minutes.TabIndex = 73
        Me.Def_Site_Latitude_Minutes.Text = "0"
        Me.Def_Site_Latitude_Minutes.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label66
        '
        Me.Label66.AutoSize = True
        Me.Label66.Location = New System.Drawing.Point(88, 29)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(11, 13)
        Me.Label66.TabIndex = 75
        Me.Label66.Text = "°"
        '
        'Def_Site_Latitude_Seconds
        '
        Me.Def_Site_Latitude_Seconds.Location = New System.Drawing.Point(138, 28)
        Me.Def_Site_Latitude_Seconds.Name = "Def_Site_Latitude_Seconds"
        Me.Def_Site_Latitude_Seconds.Size = New System.Drawing.Size(33, 20)
        Me.Def_Site_Latitude_Seconds.TabIndex = 74
        Me.Def_Site_Latitude_Seconds.Text = "0"
        Me.Def_Site_Latitude_Seconds.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label65
        '
        Me.Label65.AutoSize = True
        Me.Label65.Location = New System.Drawing.Point(131, 29)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(9, 13)
        Me.Label65.TabIndex = 76
        Me.Label65.Text = "'"
        '
        'Label64
        '
        Me.Label64.AutoSize = True
        Me.Label64.Location = New System.Drawing.Point(173, 28)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(11, 13)
        Me.Label64.TabIndex = 77
        Me.Label64.Text = "''"
        '
        'Label71
        '
        Me.Label71.AutoSize = True
        Me.Label71.ForeColor = System.Drawing.Color.Maroon
        Me.Label71.Location = New System.Drawing.Point(6, 51)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(54, 13)
        Me.Label71.TabIndex = 87
        Me.Label71.Text = "Longitude"
        '
        'Label70
        '
        Me.Label70.AutoSize = True
        Me.Label70.ForeColor = System.Drawing.Color.Maroon
        Me.Label70.Location = New System.Drawing.Point(5, 14)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(45, 13)
        Me.Label70.TabIndex = 86
        Me.Label70.Text = "Latitude"
        '
        'GroupBox_ParkSensor
        '
        Me.GroupBox_ParkSensor.Controls.Add(Me.Def_TelescopeParkMethod)
        Me.GroupBox_ParkSensor.Controls.Add(Me.Def_TelescopeParkSensorType)
        Me.GroupBox_ParkSensor.Controls.Add(Me.Def_TelescopeAtPark_Az)
        Me.GroupBox_ParkSensor.Controls.Add(Me.Label58)
        Me.GroupBox_ParkSensor.Controls.Add(Me.Label72)
        Me.GroupBox_ParkSensor.Controls.Add(Me.Label73)
        Me.GroupBox_ParkSensor.Controls.Add(Me.Def_TelescopeAtPark_Alt)
        Me.GroupBox_ParkSensor.Controls.Add(Me.ButtonGetCurrentPosition)
        Me.HelpProvider1.SetHelpNavigator(Me.GroupBox_ParkSensor, System.Windows.Forms.HelpNavigator.TopicId)
        Me.HelpProvider1.SetHelpString(Me.GroupBox_ParkSensor, "")
        Me.GroupBox_ParkSensor.Location = New System.Drawing.Point(8, 312)
        Me.GroupBox_ParkSensor.Name = "GroupBox_ParkSensor"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox_ParkSensor, True)
        Me.GroupBox_ParkSensor.Size = New System.Drawing.Size(213, 143)
        Me.GroupBox_ParkSensor.TabIndex = 91
        Me.GroupBox_ParkSensor.TabStop = False
        Me.GroupBox_ParkSensor.Text = "Park Sensor"
        '
        'Def_TelescopeParkMethod
        '
        Me.Def_TelescopeParkMethod.FormattingEnabled = True
        Me.Def_TelescopeParkMethod.Items.AddRange(New Object() {"Telescope Driver AtPark Solution", "Telescop Alt/Az Position", "Manual Control"})
        Me.Def_TelescopeParkMethod.Location = New System.Drawing.Point(9, 45)
        Me.Def_TelescopeParkMethod.Name = "Def_TelescopeParkMethod"
        Me.Def_TelescopeParkMethod.Size = New System.Drawing.Size(191, 21)
        Me.Def_TelescopeParkMethod.TabIndex = 97
        Me.Def_TelescopeParkMethod.Text = "ASCOM AtPark"
        Me.ToolTip1.SetToolTip(Me.Def_TelescopeParkMethod, "Select method for telescop park function")
        '
        'Def_TelescopeParkSensorType
        '
        Me.Def_TelescopeParkSensorType.FormattingEnabled = True
        Me.Def_TelescopeParkSensorType.Items.AddRange(New Object() {"Telescope Driver AtPark Solution", "Telescop Alt/Az Position", "MiveVia Card Telescope AtPark Sensor", "Manual Control"})
        Me.Def_TelescopeParkSensorType.Location = New System.Drawing.Point(9, 19)
        Me.Def_TelescopeParkSensorType.Name = "Def_TelescopeParkSensorType"
        Me.Def_TelescopeParkSensorType.Size = New System.Drawing.Size(191, 21)
        Me.Def_TelescopeParkSensorType.TabIndex = 72
        Me.Def_TelescopeParkSensorType.Text = "ASCOM AtPark"
        Me.ToolTip1.SetToolTip(Me.Def_TelescopeParkSensorType, "Select Park Sensor Type")
        '
        'Def_TelescopeAtPark_Az
        '
        Me.Def_TelescopeAtPark_Az.Location = New System.Drawing.Point(64, 114)
        Me.Def_TelescopeAtPark_Az.Name = "Def_TelescopeAtPark_Az"
        Me.Def_TelescopeAtPark_Az.Size = New System.Drawing.Size(53, 20)
        Me.Def_TelescopeAtPark_Az.TabIndex = 73
        Me.Def_TelescopeAtPark_Az.Text = "0"
        Me.ToolTip1.SetToolTip(Me.Def_TelescopeAtPark_Az, "Telescope at Park  Azimuth posution")
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Location = New System.Drawing.Point(4, 75)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(153, 13)
        Me.Label58.TabIndex = 78
        Me.Label58.Text = "Telescope Park Alt/Az position"
        '
        'Label72
        '
        Me.Label72.AutoSize = True
        Me.Label72.Location = New System.Drawing.Point(6, 94)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(42, 13)
        Me.Label72.TabIndex = 75
        Me.Label72.Text = "Altitude"
        '
        'Label73
        '
        Me.Label73.AutoSize = True
        Me.Label73.Location = New System.Drawing.Point(6, 117)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(44, 13)
        Me.Label73.TabIndex = 76
        Me.Label73.Text = "Azimuth"
        '
        'Def_TelescopeAtPark_Alt
        '
        Me.Def_TelescopeAtPark_Alt.Location = New System.Drawing.Point(64, 91)
        Me.Def_TelescopeAtPark_Alt.Name = "Def_TelescopeAtPark_Alt"
        Me.Def_TelescopeAtPark_Alt.Size = New System.Drawing.Size(53, 20)
        Me.Def_TelescopeAtPark_Alt.TabIndex = 74
        Me.Def_TelescopeAtPark_Alt.Text = "0"
        Me.ToolTip1.SetToolTip(Me.Def_TelescopeAtPark_Alt, "Telescope at Park  Altitude posution")
        '
        'ButtonGetCurrentPosition
        '
        Me.ButtonGetCurrentPosition.Location = New System.Drawing.Point(130, 91)
        Me.ButtonGetCurrentPosition.Name = "ButtonGetCurrentPosition"
        Me.ButtonGetCurrentPosition.Size = New System.Drawing.Size(75, 43)
        Me.ButtonGetCurrentPosition.TabIndex = 77
        Me.ButtonGetCurrentPosition.Text = "Get Current Position"
        Me.ToolTip1.SetToolTip(Me.ButtonGetCurrentPosition, "Get current telescope position " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "and set Alt/Az position" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "for telescope park punction")
        Me.ButtonGetCurrentPosition.UseVisualStyleBackColor = True
        '
        'GroupBox_TelescopeSetup
        '
        Me.GroupBox_TelescopeSetup.Controls.Add(Me.Button_Select_Telescope_FileSystem_FileName)
        Me.GroupBox_TelescopeSetup.Controls.Add(Me.Def_TelescopeStatusFileName)
        Me.GroupBox_TelescopeSetup.Controls.Add(Me.Label85)
        Me.GroupBox_TelescopeSetup.Controls.Add(Me.Def_Telescope_IP_Port_For_CdC)
        Me.GroupBox_TelescopeSetup.Controls.Add(Me.Def_Shutter_Open_Only_If_Telescope_is_Parked)
        Me.GroupBox_TelescopeSetup.Controls.Add(Me.Def_Telescope_Calculate_Sleving)
        Me.GroupBox_TelescopeSetup.Controls.Add(Me.Def_Telescope_Calculate_Alt_Az_On_Ra_Dec)
        Me.GroupBox_TelescopeSetup.Controls.Add(Me.Def_Telescope_Init_After_Power_It_On)
        Me.GroupBox_TelescopeSetup.Controls.Add(Me.Button_SetTime)
        Me.GroupBox_TelescopeSetup.Controls.Add(Me.ButtonSelectScope)
        Me.GroupBox_TelescopeSetup.Controls.Add(Me.Def_TelescopePositionScanInterval)
        Me.GroupBox_TelescopeSetup.Controls.Add(Me.Label3)
        Me.GroupBox_TelescopeSetup.Controls.Add(Me.Label77)
        Me.GroupBox_TelescopeSetup.Controls.Add(Me.Label74)
        Me.GroupBox_TelescopeSetup.Controls.Add(Me.Def_telescopeWakeUpPause)
        Me.GroupBox_TelescopeSetup.Controls.Add(Me.Label75)
        Me.GroupBox_TelescopeSetup.Controls.Add(Me.Label76)
        Me.GroupBox_TelescopeSetup.Controls.Add(Me.Def_Telescope_Type)
        Me.GroupBox_TelescopeSetup.Controls.Add(Me.Def_Telescope_Sync_Slave)
        Me.HelpProvider1.SetHelpNavigator(Me.GroupBox_TelescopeSetup, System.Windows.Forms.HelpNavigator.TopicId)
        Me.HelpProvider1.SetHelpString(Me.GroupBox_TelescopeSetup, "")
        Me.GroupBox_TelescopeSetup.Location = New System.Drawing.Point(8, 11)
        Me.GroupBox_TelescopeSetup.Name = "GroupBox_TelescopeSetup"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox_TelescopeSetup, True)
        Me.GroupBox_TelescopeSetup.Size = New System.Drawing.Size(213, 295)
        Me.GroupBox_TelescopeSetup.TabIndex = 90
        Me.GroupBox_TelescopeSetup.TabStop = False
        Me.GroupBox_TelescopeSetup.Text = "Telescope Setup"
        '
        'Button_Select_Telescope_FileSystem_FileName
        '
        Me.Button_Select_Telescope_FileSystem_FileName.BackgroundImage = My.Resources.Resources.ArrowRight
        Me.Button_Select_Telescope_FileSystem_FileName.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_Select_Telescope_FileSystem_FileName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button_Select_Telescope_FileSystem_FileName.Location = New System.Drawing.Point(186, 138)
        Me.Button_Select_Telescope_FileSystem_FileName.Margin = New System.Windows.Forms.Padding(5)
        Me.Button_Select_Telescope_FileSystem_FileName.Name = "Button_Select_Telescope_FileSystem_FileName"
        Me.Button_Select_Telescope_FileSystem_FileName.Size = New System.Drawing.Size(16, 16)
        Me.Button_Select_Telescope_FileSystem_FileName.TabIndex = 98
        Me.ToolTip1.SetToolTip(Me.Button_Select_Telescope_FileSystem_FileName, "Select Telescope Ststus File Name")
        Me.Button_Select_Telescope_FileSystem_FileName.UseVisualStyleBackColor = True
        '
        'Def_TelescopeStatusFileName
        '
        Me.Def_TelescopeStatusFileName.Location = New System.Drawing.Point(9, 136)
        Me.Def_TelescopeStatusFileName.Name = "Def_TelescopeStatusFileName"
        Me.Def_TelescopeStatusFileName.Size = New System.Drawing.Size(177, 20)
        Me.Def_TelescopeStatusFileName.TabIndex = 97
        Me.Def_TelescopeStatusFileName.Text = "c:\MiveVia\CurrentTelescopeStatus.txt"
        Me.ToolTip1.SetToolTip(Me.Def_TelescopeStatusFileName, "Telescope status log file name" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "for FileSystem telescope driver")
        '
        'Label85
        '
        Me.Label85.AutoSize = True
        Me.Label85.Location = New System.Drawing.Point(6, 114)
        Me.Label85.Name = "Label85"
        Me.Label85.Size = New System.Drawing.Size(110, 13)
        Me.Label85.TabIndex = 96
        Me.Label85.Text = "Server Ip Port for CdC"
        '
        'Def_Telescope_IP_Port_For_CdC
        '
        Me.Def_Telescope_IP_Port_For_CdC.Location = New System.Drawing.Point(119, 111)
        Me.Def_Telescope_IP_Port_For_CdC.Name = "Def_Telescope_IP_Port_For_CdC"
        Me.Def_Telescope_IP_Port_For_CdC.Size = New System.Drawing.Size(81, 20)
        Me.Def_Telescope_IP_Port_For_CdC.TabIndex = 95
        Me.Def_Telescope_IP_Port_For_CdC.Text = "3292"
        '
        'Def_Shutter_Open_Only_If_Telescope_is_Parked
        '
        Me.Def_Shutter_Open_Only_If_Telescope_is_Parked.AutoSize = True
        Me.Def_Shutter_Open_Only_If_Telescope_is_Parked.Location = New System.Drawing.Point(9, 204)
        Me.Def_Shutter_Open_Only_If_Telescope_is_Parked.Name = "Def_Shutter_Open_Only_If_Telescope_is_Parked"
        Me.Def_Shutter_Open_Only_If_Telescope_is_Parked.Size = New System.Drawing.Size(149, 30)
        Me.Def_Shutter_Open_Only_If_Telescope_is_Parked.TabIndex = 94
        Me.Def_Shutter_Open_Only_If_Telescope_is_Parked.Text = "Open/Close Shutters " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "only if telescope is Parked"
        Me.ToolTip1.SetToolTip(Me.Def_Shutter_Open_Only_If_Telescope_is_Parked, "Open or Close shutters only if telescope is in AtPark position")
        Me.Def_Shutter_Open_Only_If_Telescope_is_Parked.UseVisualStyleBackColor = True
        '
        'Def_Telescope_Calculate_Sleving
        '
        Me.Def_Telescope_Calculate_Sleving.AutoSize = True
        Me.Def_Telescope_Calculate_Sleving.Location = New System.Drawing.Point(9, 272)
        Me.Def_Telescope_Calculate_Sleving.Name = "Def_Telescope_Calculate_Sleving"
        Me.Def_Telescope_Calculate_Sleving.Size = New System.Drawing.Size(108, 17)
        Me.Def_Telescope_Calculate_Sleving.TabIndex = 93
        Me.Def_Telescope_Calculate_Sleving.Text = "Calculate Sleving"
        Me.Def_Telescope_Calculate_Sleving.UseVisualStyleBackColor = True
        '
        'Def_Telescope_Calculate_Alt_Az_On_Ra_Dec
        '
        Me.Def_Telescope_Calculate_Alt_Az_On_Ra_Dec.AutoSize = True
        Me.Def_Telescope_Calculate_Alt_Az_On_Ra_Dec.Location = New System.Drawing.Point(9, 256)
        Me.Def_Telescope_Calculate_Alt_Az_On_Ra_Dec.Name = "Def_Telescope_Calculate_Alt_Az_On_Ra_Dec"
        Me.Def_Telescope_Calculate_Alt_Az_On_Ra_Dec.Size = New System.Drawing.Size(167, 17)
        Me.Def_Telescope_Calculate_Alt_Az_On_Ra_Dec.TabIndex = 93
        Me.Def_Telescope_Calculate_Alt_Az_On_Ra_Dec.Text = "Calculate Alt/Az form Ra/Dec"
        Me.Def_Telescope_Calculate_Alt_Az_On_Ra_Dec.UseVisualStyleBackColor = True
        '
        'Def_Telescope_Init_After_Power_It_On
        '
        Me.Def_Telescope_Init_After_Power_It_On.AutoSize = True
        Me.Def_Telescope_Init_After_Power_It_On.Location = New System.Drawing.Point(9, 233)
        Me.Def_Telescope_Init_After_Power_It_On.Name = "Def_Telescope_Init_After_Power_It_On"
        Me.Def_Telescope_Init_After_Power_It_On.Size = New System.Drawing.Size(177, 17)
        Me.Def_Telescope_Init_After_Power_It_On.TabIndex = 93
        Me.Def_Telescope_Init_After_Power_It_On.Text = "Telescope Init After Power It On"
        Me.Def_Telescope_Init_After_Power_It_On.UseVisualStyleBackColor = True
        '
        'Button_SetTime
        '
        Me.Button_SetTime.Location = New System.Drawing.Point(119, 161)
        Me.Button_SetTime.Name = "Button_SetTime"
        Me.Button_SetTime.Size = New System.Drawing.Size(81, 44)
        Me.Button_SetTime.TabIndex = 92
        Me.Button_SetTime.Text = "Set Scope Time"
        Me.ToolTip1.SetToolTip(Me.Button_SetTime, "Set scope mount time to current date and time")
        Me.Button_SetTime.UseVisualStyleBackColor = True
        '
        'ButtonSelectScope
        '
        Me.ButtonSelectScope.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.ButtonSelectScope.ForeColor = System.Drawing.Color.Maroon
    End Sub

End Class
