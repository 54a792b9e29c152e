Partial Class Config
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart8()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Config))
        Def_Daily_Day_Wednesday.UseVisualStyleBackColor = True
        '
        'Def_Daily_Day_Tuesday
        '
        Def_Daily_Day_Tuesday.AutoSize = True
        Def_Daily_Day_Tuesday.Location = New System.Drawing.Point(6, 41)
        Def_Daily_Day_Tuesday.Name = "Def_Daily_Day_Tuesday"
        Def_Daily_Day_Tuesday.Size = New System.Drawing.Size(67, 17)
        Def_Daily_Day_Tuesday.TabIndex = 6
        Def_Daily_Day_Tuesday.Text = "Tuesday"
        Def_Daily_Day_Tuesday.UseVisualStyleBackColor = True
        '
        'Def_Daily_Day_Monday
        '
        Def_Daily_Day_Monday.AutoSize = True
        Def_Daily_Day_Monday.Location = New System.Drawing.Point(6, 18)
        Def_Daily_Day_Monday.Name = "Def_Daily_Day_Monday"
        Def_Daily_Day_Monday.Size = New System.Drawing.Size(64, 17)
        Def_Daily_Day_Monday.TabIndex = 6
        Def_Daily_Day_Monday.Text = "Monday"
        Def_Daily_Day_Monday.UseVisualStyleBackColor = True
        '
        'GroupBox_Daily_Finish
        '
        GroupBox_Daily_Finish.Controls.Add(Me.Def_Daily_Finish_Script_Was_Rised)
        GroupBox_Daily_Finish.Controls.Add(Me.Def_Daily_Finish_On_Object_Set)
        GroupBox_Daily_Finish.Controls.Add(Me.Def_Daily_Finish_On_Time)
        GroupBox_Daily_Finish.Controls.Add(Me.Label210)
        GroupBox_Daily_Finish.Controls.Add(Me.Def_Daily_Finish_On_Object_Set_Offset)
        GroupBox_Daily_Finish.Controls.Add(Me.Def_Daily_Finish_On_Time_Offset)
        GroupBox_Daily_Finish.Location = New System.Drawing.Point(202, 80)
        GroupBox_Daily_Finish.Name = "GroupBox_Daily_Finish"
        GroupBox_Daily_Finish.Size = New System.Drawing.Size(213, 99)
        GroupBox_Daily_Finish.TabIndex = 2
        GroupBox_Daily_Finish.TabStop = False
        GroupBox_Daily_Finish.Text = "Finish"
        ToolTip1.SetToolTip(GroupBox_Daily_Finish, "Start Daily_Finish on time " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "or on Sun/Moon set  time" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'Def_Daily_Finish_Script_Was_Rised
        '
        Def_Daily_Finish_Script_Was_Rised.AutoSize = True
        Def_Daily_Finish_Script_Was_Rised.Location = New System.Drawing.Point(6, 76)
        Def_Daily_Finish_Script_Was_Rised.Name = "Def_Daily_Finish_Script_Was_Rised"
        Def_Daily_Finish_Script_Was_Rised.Size = New System.Drawing.Size(183, 17)
        Def_Daily_Finish_Script_Was_Rised.TabIndex = 6
        Def_Daily_Finish_Script_Was_Rised.Text = "Daily Finish script was rised today"
        Def_Daily_Finish_Script_Was_Rised.UseVisualStyleBackColor = True
        '
        'Def_Daily_Finish_On_Object_Set
        '
        Def_Daily_Finish_On_Object_Set.AutoSize = True
        Def_Daily_Finish_On_Object_Set.Location = New System.Drawing.Point(6, 44)
        Def_Daily_Finish_On_Object_Set.Name = "Def_Daily_Finish_On_Object_Set"
        Def_Daily_Finish_On_Object_Set.Size = New System.Drawing.Size(89, 17)
        Def_Daily_Finish_On_Object_Set.TabIndex = 8
        Def_Daily_Finish_On_Object_Set.Text = "On object set"
        ToolTip1.SetToolTip(Def_Daily_Finish_On_Object_Set, "Exequte script on object set")
        Def_Daily_Finish_On_Object_Set.UseVisualStyleBackColor = True
        '
        'Def_Daily_Finish_On_Time
        '
        Def_Daily_Finish_On_Time.AutoSize = True
        Def_Daily_Finish_On_Time.Location = New System.Drawing.Point(6, 21)
        Def_Daily_Finish_On_Time.Name = "Def_Daily_Finish_On_Time"
        Def_Daily_Finish_On_Time.Size = New System.Drawing.Size(66, 17)
        Def_Daily_Finish_On_Time.TabIndex = 8
        Def_Daily_Finish_On_Time.Text = "On Time"
        ToolTip1.SetToolTip(Def_Daily_Finish_On_Time, "Exequte script on selected time")
        Def_Daily_Finish_On_Time.UseVisualStyleBackColor = True
        '
        'Label210
        '
        Label210.AutoSize = True
        Label210.Location = New System.Drawing.Point(160, 45)
        Label210.Name = "Label210"
        Label210.Size = New System.Drawing.Size(35, 13)
        Label210.TabIndex = 0
        Label210.Text = "Offset"
        '
        'Def_Daily_Finish_On_Object_Set_Offset
        '
        Def_Daily_Finish_On_Object_Set_Offset.Location = New System.Drawing.Point(109, 42)
        Def_Daily_Finish_On_Object_Set_Offset.Mask = "00:00"
        Def_Daily_Finish_On_Object_Set_Offset.Name = "Def_Daily_Finish_On_Object_Set_Offset"
        Def_Daily_Finish_On_Object_Set_Offset.Size = New System.Drawing.Size(45, 20)
        Def_Daily_Finish_On_Object_Set_Offset.TabIndex = 0
        Def_Daily_Finish_On_Object_Set_Offset.Text = "0000"
        ToolTip1.SetToolTip(Def_Daily_Finish_On_Object_Set_Offset, "Add specific hours and minutes to object set")
        Def_Daily_Finish_On_Object_Set_Offset.ValidatingType = GetType(Date)
        '
        'Def_Daily_Finish_On_Time_Offset
        '
        Def_Daily_Finish_On_Time_Offset.Location = New System.Drawing.Point(109, 18)
        Def_Daily_Finish_On_Time_Offset.Mask = "00:00"
        Def_Daily_Finish_On_Time_Offset.Name = "Def_Daily_Finish_On_Time_Offset"
        Def_Daily_Finish_On_Time_Offset.Size = New System.Drawing.Size(45, 20)
        Def_Daily_Finish_On_Time_Offset.TabIndex = 0
        Def_Daily_Finish_On_Time_Offset.Text = "0000"
        ToolTip1.SetToolTip(Def_Daily_Finish_On_Time_Offset, "Daily_Finish script start time ")
        Def_Daily_Finish_On_Time_Offset.ValidatingType = GetType(Date)
        '
        'Label215
        '
        Label215.AutoSize = True
        Label215.Location = New System.Drawing.Point(199, 64)
        Label215.Name = "Label215"
        Label215.Size = New System.Drawing.Size(144, 13)
        Label215.TabIndex = 7
        Label215.Text = "Daily Finish (stop) parameters"
        '
        'Label212
        '
        Label212.AutoSize = True
        Label212.Location = New System.Drawing.Point(4, 64)
        Label212.Name = "Label212"
        Label212.Size = New System.Drawing.Size(110, 13)
        Label212.TabIndex = 7
        Label212.Text = "Daily Start parameters"
        '
        'GroupBox_Daily_Start
        '
        GroupBox_Daily_Start.Controls.Add(Me.Def_Daily_Start_On_Object_Rise)
        GroupBox_Daily_Start.Controls.Add(Me.Def_Daily_Start_On_Time)
        GroupBox_Daily_Start.Controls.Add(Me.Def_Daily_Start_Script_Was_Rised)
        GroupBox_Daily_Start.Controls.Add(Me.Label211)
        GroupBox_Daily_Start.Controls.Add(Me.Def_Daily_Start_On_Object_Rise_Offset)
        GroupBox_Daily_Start.Controls.Add(Me.Def_Daily_Start_On_Time_Offset)
        GroupBox_Daily_Start.Location = New System.Drawing.Point(6, 80)
        GroupBox_Daily_Start.Name = "GroupBox_Daily_Start"
        GroupBox_Daily_Start.Size = New System.Drawing.Size(190, 99)
        GroupBox_Daily_Start.TabIndex = 3
        GroupBox_Daily_Start.TabStop = False
        GroupBox_Daily_Start.Text = "Start"
        ToolTip1.SetToolTip(GroupBox_Daily_Start, "Start Daily_Start on Time " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "or on Sun/Moon rise time")
        '
        'Def_Daily_Start_On_Object_Rise
        '
        Def_Daily_Start_On_Object_Rise.AutoSize = True
        Def_Daily_Start_On_Object_Rise.Location = New System.Drawing.Point(6, 44)
        Def_Daily_Start_On_Object_Rise.Name = "Def_Daily_Start_On_Object_Rise"
        Def_Daily_Start_On_Object_Rise.Size = New System.Drawing.Size(91, 17)
        Def_Daily_Start_On_Object_Rise.TabIndex = 8
        Def_Daily_Start_On_Object_Rise.Text = "On object rise"
        ToolTip1.SetToolTip(Def_Daily_Start_On_Object_Rise, "Exequte script on object rise")
        Def_Daily_Start_On_Object_Rise.UseVisualStyleBackColor = True
        '
        'Def_Daily_Start_On_Time
        '
        Def_Daily_Start_On_Time.AutoSize = True
        Def_Daily_Start_On_Time.Location = New System.Drawing.Point(6, 21)
        Def_Daily_Start_On_Time.Name = "Def_Daily_Start_On_Time"
        Def_Daily_Start_On_Time.Size = New System.Drawing.Size(66, 17)
        Def_Daily_Start_On_Time.TabIndex = 8
        Def_Daily_Start_On_Time.Text = "On Time"
        ToolTip1.SetToolTip(Def_Daily_Start_On_Time, "Exequte script on selected time")
        Def_Daily_Start_On_Time.UseVisualStyleBackColor = True
        '
        'Def_Daily_Start_Script_Was_Rised
        '
        Def_Daily_Start_Script_Was_Rised.AutoSize = True
        Def_Daily_Start_Script_Was_Rised.Location = New System.Drawing.Point(6, 76)
        Def_Daily_Start_Script_Was_Rised.Name = "Def_Daily_Start_Script_Was_Rised"
        Def_Daily_Start_Script_Was_Rised.Size = New System.Drawing.Size(178, 17)
        Def_Daily_Start_Script_Was_Rised.TabIndex = 6
        Def_Daily_Start_Script_Was_Rised.Text = "Daily Start script was rised today"
        Def_Daily_Start_Script_Was_Rised.UseVisualStyleBackColor = True
        '
        'Label211
        '
        Label211.AutoSize = True
        Label211.Location = New System.Drawing.Point(150, 45)
        Label211.Name = "Label211"
        Label211.Size = New System.Drawing.Size(35, 13)
        Label211.TabIndex = 0
        Label211.Text = "Offset"
        '
        'Def_Daily_Start_On_Object_Rise_Offset
        '
        Def_Daily_Start_On_Object_Rise_Offset.Location = New System.Drawing.Point(99, 42)
        Def_Daily_Start_On_Object_Rise_Offset.Mask = "00:00"
        Def_Daily_Start_On_Object_Rise_Offset.Name = "Def_Daily_Start_On_Object_Rise_Offset"
        Def_Daily_Start_On_Object_Rise_Offset.Size = New System.Drawing.Size(45, 20)
        Def_Daily_Start_On_Object_Rise_Offset.TabIndex = 0
        Def_Daily_Start_On_Object_Rise_Offset.Text = "0000"
        ToolTip1.SetToolTip(Def_Daily_Start_On_Object_Rise_Offset, "Add specific hours and minutes to object rise")
        Def_Daily_Start_On_Object_Rise_Offset.ValidatingType = GetType(Date)
        '
        'Def_Daily_Start_On_Time_Offset
        '
        Def_Daily_Start_On_Time_Offset.Location = New System.Drawing.Point(99, 19)
        Def_Daily_Start_On_Time_Offset.Mask = "00:00"
        Def_Daily_Start_On_Time_Offset.Name = "Def_Daily_Start_On_Time_Offset"
        Def_Daily_Start_On_Time_Offset.Size = New System.Drawing.Size(45, 20)
        Def_Daily_Start_On_Time_Offset.TabIndex = 0
        Def_Daily_Start_On_Time_Offset.Text = "0000"
        ToolTip1.SetToolTip(Def_Daily_Start_On_Time_Offset, "Daily_Start script start time ")
        Def_Daily_Start_On_Time_Offset.ValidatingType = GetType(Date)
        '
        'Button_About
        '
        Button_About.Location = New System.Drawing.Point(202, 493)
        Button_About.Name = "Button_About"
        Button_About.Size = New System.Drawing.Size(49, 42)
        Button_About.TabIndex = 78
        Button_About.Text = "About"
        Button_About.UseVisualStyleBackColor = True
        '
        'TextBox1
        '
        TextBox1.Location = New System.Drawing.Point(113, 201)
        TextBox1.Name = "TextBox1"
        TextBox1.Size = New System.Drawing.Size(28, 20)
        TextBox1.TabIndex = 6
        TextBox1.Text = "8"
        '
        'Label48
        '
        Label48.AutoSize = True
        Label48.Location = New System.Drawing.Point(7, 204)
        Label48.Name = "Label48"
        Label48.Size = New System.Drawing.Size(37, 13)
        Label48.TabIndex = 7
        Label48.Text = "Free-2"
        '
        'TextBox2
        '
        TextBox2.Location = New System.Drawing.Point(113, 175)
        TextBox2.Name = "TextBox2"
        TextBox2.Size = New System.Drawing.Size(28, 20)
        TextBox2.TabIndex = 6
        TextBox2.Text = "7"
        '
        'Label49
        '
        Label49.AutoSize = True
        Label49.Location = New System.Drawing.Point(7, 178)
        Label49.Name = "Label49"
        Label49.Size = New System.Drawing.Size(37, 13)
        Label49.TabIndex = 7
        Label49.Text = "Free-1"
        '
        'TextBox3
        '
        TextBox3.Location = New System.Drawing.Point(113, 149)
        TextBox3.Name = "TextBox3"
        TextBox3.Size = New System.Drawing.Size(28, 20)
        TextBox3.TabIndex = 6
        TextBox3.Text = "6"
        '
        'Label50
        '
        Label50.AutoSize = True
        Label50.Location = New System.Drawing.Point(7, 152)
        Label50.Name = "Label50"
        Label50.Size = New System.Drawing.Size(65, 13)
        Label50.TabIndex = 7
        Label50.Text = "CCD On/Off"
        '
        'TextBox4
        '
        TextBox4.Enabled = False
        TextBox4.Location = New System.Drawing.Point(113, 45)
        TextBox4.Name = "TextBox4"
        TextBox4.Size = New System.Drawing.Size(28, 20)
        TextBox4.TabIndex = 1
        TextBox4.Text = "2"
        '
        'TextBox5
        '
        TextBox5.Enabled = False
        TextBox5.Location = New System.Drawing.Point(113, 19)
        TextBox5.Name = "TextBox5"
        TextBox5.Size = New System.Drawing.Size(28, 20)
        TextBox5.TabIndex = 0
        TextBox5.Text = "1"
        '
        'Label51
        '
        Label51.AutoSize = True
        Label51.Location = New System.Drawing.Point(7, 22)
        Label51.Name = "Label51"
        Label51.Size = New System.Drawing.Size(83, 13)
        Label51.TabIndex = 2
        Label51.Text = "Rotation On/Off"
        '
        'Label52
        '
        Label52.AutoSize = True
        Label52.Location = New System.Drawing.Point(7, 48)
        Label52.Name = "Label52"
        Label52.Size = New System.Drawing.Size(98, 13)
        Label52.TabIndex = 3
        Label52.Text = "Rotation CW/CCW"
        '
        'TextBox6
        '
        TextBox6.Location = New System.Drawing.Point(113, 123)
        TextBox6.Name = "TextBox6"
        TextBox6.Size = New System.Drawing.Size(28, 20)
        TextBox6.TabIndex = 4
        TextBox6.Text = "5"
        '
        'Label53
        '
        Label53.AutoSize = True
        Label53.Location = New System.Drawing.Point(7, 126)
        Label53.Name = "Label53"
        Label53.Size = New System.Drawing.Size(87, 13)
        Label53.TabIndex = 5
        Label53.Text = "Teleskop On/Off"
        '
        'TextBox7
        '
        TextBox7.Enabled = False
        TextBox7.Location = New System.Drawing.Point(113, 97)
        TextBox7.Name = "TextBox7"
        TextBox7.Size = New System.Drawing.Size(28, 20)
        TextBox7.TabIndex = 4
        TextBox7.Text = "4"
        '
        'Label54
        '
        Label54.AutoSize = True
        Label54.Location = New System.Drawing.Point(7, 100)
        Label54.Name = "Label54"
        Label54.Size = New System.Drawing.Size(91, 13)
        Label54.TabIndex = 5
        Label54.Text = "Shutter Up/Down"
        '
        'TextBox8
        '
        TextBox8.Enabled = False
        TextBox8.Location = New System.Drawing.Point(113, 71)
        TextBox8.Name = "TextBox8"
        TextBox8.Size = New System.Drawing.Size(28, 20)
        TextBox8.TabIndex = 4
        TextBox8.Text = "3"
        '
        'Label55
        '
        Label55.AutoSize = True
        Label55.Location = New System.Drawing.Point(7, 74)
        Label55.Name = "Label55"
        Label55.Size = New System.Drawing.Size(77, 13)
        Label55.TabIndex = 5
        Label55.Text = "Shutter On/Off"
        '
        'HelpProvider1
        '
        HelpProvider1.HelpNamespace = ""
        '
        'PictureBox1
        '
        PictureBox1.Image = My.Resources.Resources.mivevia_Male
        PictureBox1.Location = New System.Drawing.Point(4, 493)
        PictureBox1.Name = "PictureBox1"
        PictureBox1.Size = New System.Drawing.Size(173, 43)
        PictureBox1.TabIndex = 67
        PictureBox1.TabStop = False
        ToolTip1.SetToolTip(PictureBox1, "MiveVia Logo :)")
        '
        'OpenFileDialog1
        '
        OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'Config
        '
        AcceptButton = Me.ButtonSaveSettings
        AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        CancelButton = Me.Button_Exit
        ClientSize = New System.Drawing.Size(437, 541)
        Me.Controls.Add(Button_About)
        Me.Controls.Add(TabControl1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Button_Exit)
        Me.Controls.Add(Me.Button_RestoreDefault)
        Me.Controls.Add(Me.ButtonSaveSettings)
        HelpProvider1.SetHelpKeyword(Me, "300")
        HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
        HelpProvider1.SetHelpString(Me, "")
        Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Name = "Config"
        HelpProvider1.SetShowHelp(Me, True)
        StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Tag = "ScanFreq"
        Text = "Config"
        TopMost = True
        GroupBox_DomeGeometry.ResumeLayout(False)
        GroupBox_DomeGeometry.PerformLayout()
        GroupBox_SensorsPosition.ResumeLayout(False)
        GroupBox_SensorsPosition.PerformLayout()
        GroupBox_SensorsName.ResumeLayout(False)
        GroupBox_SensorsName.PerformLayout()
        GroupBox_RelaysName.ResumeLayout(False)
        GroupBox_RelaysName.PerformLayout()
        GroupBox_RelaysRole.ResumeLayout(False)
        GroupBox_RelaysRole.PerformLayout()
        GroupBox_DomeMechanics.ResumeLayout(False)
        GroupBox_DomeMechanics.PerformLayout()
        GroupBox_ProgramFlow.ResumeLayout(False)
        GroupBox_ProgramFlow.PerformLayout()
        GroupBox_Shutter_Auto_Close.ResumeLayout(False)
        GroupBox_Shutter_Auto_Close.PerformLayout()
        TabControl1.ResumeLayout(False)
        Me.Dome.ResumeLayout(False)
        GroupBox14.ResumeLayout(False)
        GroupBox14.PerformLayout()
        GroupBox4.ResumeLayout(False)
        GroupBox4.PerformLayout()
        GroupBox_DomeRotate.ResumeLayout(False)
        GroupBox_DomeRotate.PerformLayout()
        GroupBox_MovmentDelays.ResumeLayout(False)
        GroupBox_MovmentDelays.PerformLayout()
        CardConfiguration.ResumeLayout(False)
        GroupBox15.ResumeLayout(False)
        GroupBox15.PerformLayout()
        GroupBox3.ResumeLayout(False)
        GroupBox3.PerformLayout()
        Telescope.ResumeLayout(False)
        GroupBox_Side_Of_Pier_Diagram.ResumeLayout(False)
        GroupBox_Side_Of_Pier_Diagram.PerformLayout()
        GroupBox_SiteInfo.ResumeLayout(False)
        GroupBox_SiteInfo.PerformLayout()
        GroupBox_ParkSensor.ResumeLayout(False)
        GroupBox_ParkSensor.PerformLayout()
        GroupBox_TelescopeSetup.ResumeLayout(False)
        GroupBox_TelescopeSetup.PerformLayout()
        GroupBox_Side_Of_Pier.ResumeLayout(False)
        GroupBox_Side_Of_Pier.PerformLayout()
        Program.ResumeLayout(False)
        GroupBox12.ResumeLayout(False)
        GroupBox12.PerformLayout()
        GroupBox8.ResumeLayout(False)
        GroupBox8.PerformLayout()
        GroupBox6.ResumeLayout(False)
        GroupBox6.PerformLayout()
        GroupBox2.ResumeLayout(False)
        GroupBox2.PerformLayout()
        GroupBox_Program.ResumeLayout(False)
        GroupBox_Program.PerformLayout()
        GroupBox_AscomBox.ResumeLayout(False)
        GroupBox_AscomBox.PerformLayout()
        GroupBox_MapPoints.ResumeLayout(False)
        GroupBox_MapPoints.PerformLayout()
        GroupBox_ASCOMLogFiles.ResumeLayout(False)
        GroupBox_ASCOMLogFiles.PerformLayout()
        GroupBox_LogFiles.ResumeLayout(False)
        GroupBox_LogFiles.PerformLayout()
        DomeHeat.ResumeLayout(False)
        GroupBox10.ResumeLayout(False)
        GroupBox10.PerformLayout()
        GroupBox7.ResumeLayout(False)
        GroupBox7.PerformLayout()
        Me.Weather.ResumeLayout(False)
        GroupBox5.ResumeLayout(False)
        GroupBox5.PerformLayout()
        GroupBox9.ResumeLayout(False)
        GroupBox9.PerformLayout()
        GroupBox1.ResumeLayout(False)
        GroupBox1.PerformLayout()
        GroupBox_WeatherStation.ResumeLayout(False)
        GroupBox_WeatherStation.PerformLayout()
        GroupBox_CloudSensor.ResumeLayout(False)
        GroupBox_CloudSensor.PerformLayout()
        Relays.ResumeLayout(False)
        Sensors.ResumeLayout(False)
        GroupBox_SensorRole.ResumeLayout(False)
        GroupBox_SensorRole.PerformLayout()
        WWW.ResumeLayout(False)
        GroupBox11.ResumeLayout(False)
        GroupBox11.PerformLayout()
        GroupBox13.ResumeLayout(False)
        GroupBox13.PerformLayout()
        Daily.ResumeLayout(False)
        Daily.PerformLayout()
        GroupBox17.ResumeLayout(False)
        GroupBox17.PerformLayout()
        GroupBox21.ResumeLayout(False)
        GroupBox21.PerformLayout()
        GroupBox16.ResumeLayout(False)
        GroupBox16.PerformLayout()
        GroupBox_Daily_Finish.ResumeLayout(False)
        GroupBox_Daily_Finish.PerformLayout()
        GroupBox_Daily_Start.ResumeLayout(False)
        GroupBox_Daily_Start.PerformLayout()
        CType(PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)

    End Sub

End Class
