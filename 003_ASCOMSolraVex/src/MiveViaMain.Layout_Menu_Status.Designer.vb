Partial Class MiveViaMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MiveViaMain))
        Me.Label_Hw_Dew_Point.Size = New System.Drawing.Size(59, 13)
        Me.Label_Hw_Dew_Point.TabIndex = 14
        Me.Label_Hw_Dew_Point.Text = "DevPoint"
        '
        'Label_Hw_Outdor_Hum
        '
        Me.Label_Hw_Outdor_Hum.AutoSize = True
        Me.Label_Hw_Outdor_Hum.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label_Hw_Outdor_Hum.Location = New System.Drawing.Point(103, 104)
        Me.Label_Hw_Outdor_Hum.Name = "Label_Hw_Outdor_Hum"
        Me.Label_Hw_Outdor_Hum.Size = New System.Drawing.Size(78, 13)
        Me.Label_Hw_Outdor_Hum.TabIndex = 13
        Me.Label_Hw_Outdor_Hum.Text = "Outdor Hum."
        '
        'Label_HW_Indor_Hum
        '
        Me.Label_HW_Indor_Hum.AutoSize = True
        Me.Label_HW_Indor_Hum.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label_HW_Indor_Hum.Location = New System.Drawing.Point(103, 89)
        Me.Label_HW_Indor_Hum.Name = "Label_HW_Indor_Hum"
        Me.Label_HW_Indor_Hum.Size = New System.Drawing.Size(69, 13)
        Me.Label_HW_Indor_Hum.TabIndex = 12
        Me.Label_HW_Indor_Hum.Text = "Indor Hum."
        '
        'Label_Hw_OutDor_Temp
        '
        Me.Label_Hw_OutDor_Temp.AutoSize = True
        Me.Label_Hw_OutDor_Temp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label_Hw_OutDor_Temp.Location = New System.Drawing.Point(103, 74)
        Me.Label_Hw_OutDor_Temp.Name = "Label_Hw_OutDor_Temp"
        Me.Label_Hw_OutDor_Temp.Size = New System.Drawing.Size(86, 13)
        Me.Label_Hw_OutDor_Temp.TabIndex = 11
        Me.Label_Hw_OutDor_Temp.Text = "OutDor Temp."
        '
        'Label_HW_Indor_Temp
        '
        Me.Label_HW_Indor_Temp.AutoSize = True
        Me.Label_HW_Indor_Temp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label_HW_Indor_Temp.Location = New System.Drawing.Point(103, 59)
        Me.Label_HW_Indor_Temp.Name = "Label_HW_Indor_Temp"
        Me.Label_HW_Indor_Temp.Size = New System.Drawing.Size(75, 13)
        Me.Label_HW_Indor_Temp.TabIndex = 10
        Me.Label_HW_Indor_Temp.Text = "Indor Temp."
        '
        'Label_HW_WindDirection
        '
        Me.Label_HW_WindDirection.AutoSize = True
        Me.Label_HW_WindDirection.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label_HW_WindDirection.Location = New System.Drawing.Point(103, 44)
        Me.Label_HW_WindDirection.Name = "Label_HW_WindDirection"
        Me.Label_HW_WindDirection.Size = New System.Drawing.Size(91, 13)
        Me.Label_HW_WindDirection.TabIndex = 9
        Me.Label_HW_WindDirection.Text = "Wind Direction"
        '
        'Label_HW_WindSpid
        '
        Me.Label_HW_WindSpid.AutoSize = True
        Me.Label_HW_WindSpid.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label_HW_WindSpid.Location = New System.Drawing.Point(103, 29)
        Me.Label_HW_WindSpid.Name = "Label_HW_WindSpid"
        Me.Label_HW_WindSpid.Size = New System.Drawing.Size(76, 13)
        Me.Label_HW_WindSpid.TabIndex = 8
        Me.Label_HW_WindSpid.Text = "Wind Speed"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label17.Location = New System.Drawing.Point(6, 134)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(48, 13)
        Me.Label17.TabIndex = 7
        Me.Label17.Text = "Pressure"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label16.Location = New System.Drawing.Point(6, 119)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(51, 13)
        Me.Label16.TabIndex = 6
        Me.Label16.Text = "DevPoint"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label15.Location = New System.Drawing.Point(6, 104)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(67, 13)
        Me.Label15.TabIndex = 5
        Me.Label15.Text = "Outdor Hum."
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label14.Location = New System.Drawing.Point(6, 89)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(59, 13)
        Me.Label14.TabIndex = 4
        Me.Label14.Text = "Indor Hum."
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label13.Location = New System.Drawing.Point(6, 74)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(74, 13)
        Me.Label13.TabIndex = 3
        Me.Label13.Text = "OutDor Temp."
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label12.Location = New System.Drawing.Point(6, 59)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(64, 13)
        Me.Label12.TabIndex = 2
        Me.Label12.Text = "Indor Temp."
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label11.Location = New System.Drawing.Point(6, 44)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(77, 13)
        Me.Label11.TabIndex = 1
        Me.Label11.Text = "Wind Direction"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label10.Location = New System.Drawing.Point(6, 29)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(66, 13)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "Wind Speed"
        '
        'GroupBox11
        '
        Me.GroupBox11.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.GroupBox11.Controls.Add(Me.PictureBox_CurrentSkyImage)
        Me.GroupBox11.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(243, 175)
        Me.GroupBox11.TabIndex = 77
        Me.GroupBox11.TabStop = False
        Me.GroupBox11.Text = "All Sky Cam View"
        '
        'PictureBox_CurrentSkyImage
        '
        Me.PictureBox_CurrentSkyImage.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.PictureBox_CurrentSkyImage.Location = New System.Drawing.Point(6, 21)
        Me.PictureBox_CurrentSkyImage.Name = "PictureBox_CurrentSkyImage"
        Me.PictureBox_CurrentSkyImage.Size = New System.Drawing.Size(231, 148)
        Me.PictureBox_CurrentSkyImage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox_CurrentSkyImage.TabIndex = 1
        Me.PictureBox_CurrentSkyImage.TabStop = False
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.Label_sqmVal)
        Me.GroupBox10.Controls.Add(Me.ProgressBar_GoToBadWeatherCounter)
        Me.GroupBox10.Controls.Add(Me.PictureBox_SkyCondition)
        Me.GroupBox10.Location = New System.Drawing.Point(252, 3)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(186, 175)
        Me.GroupBox10.TabIndex = 3
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "Cloud Sensor"
        '
        'Label_sqmVal
        '
        Me.Label_sqmVal.AutoSize = True
        Me.Label_sqmVal.Location = New System.Drawing.Point(6, 133)
        Me.Label_sqmVal.Name = "Label_sqmVal"
        Me.Label_sqmVal.Size = New System.Drawing.Size(31, 13)
        Me.Label_sqmVal.TabIndex = 81
        Me.Label_sqmVal.Text = "SQM"
        '
        'ProgressBar_GoToBadWeatherCounter
        '
        Me.ProgressBar_GoToBadWeatherCounter.Location = New System.Drawing.Point(6, 159)
        Me.ProgressBar_GoToBadWeatherCounter.Maximum = 100000
        Me.ProgressBar_GoToBadWeatherCounter.Name = "ProgressBar_GoToBadWeatherCounter"
        Me.ProgressBar_GoToBadWeatherCounter.Size = New System.Drawing.Size(170, 10)
        Me.ProgressBar_GoToBadWeatherCounter.TabIndex = 80
        '
        'PictureBox_SkyCondition
        '
        Me.PictureBox_SkyCondition.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.PictureBox_SkyCondition.Image = My.Resources.Resources.cloudy
        Me.PictureBox_SkyCondition.Location = New System.Drawing.Point(26, 31)
        Me.PictureBox_SkyCondition.Name = "PictureBox_SkyCondition"
        Me.PictureBox_SkyCondition.Size = New System.Drawing.Size(137, 94)
        Me.PictureBox_SkyCondition.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox_SkyCondition.TabIndex = 0
        Me.PictureBox_SkyCondition.TabStop = False
        '
        'TabPage_Graph_Select
        '
        Me.TabPage_Graph_Select.BackColor = System.Drawing.Color.White
        Me.TabPage_Graph_Select.Controls.Add(Me.CheckedListBox_Sel_Graph)
        Me.TabPage_Graph_Select.Location = New System.Drawing.Point(4, 22)
        Me.TabPage_Graph_Select.Name = "TabPage_Graph_Select"
        Me.TabPage_Graph_Select.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage_Graph_Select.Size = New System.Drawing.Size(447, 373)
        Me.TabPage_Graph_Select.TabIndex = 4
        Me.TabPage_Graph_Select.Text = "Graph Select"
        '
        'CheckedListBox_Sel_Graph
        '
        Me.CheckedListBox_Sel_Graph.FormattingEnabled = True
        Me.CheckedListBox_Sel_Graph.Items.AddRange(New Object() {"Shutter Link Strength", "Power Failure", "Shutter Internal Power", "Shutter Battery Power", "Card Internal Power", "Card Battery Power", "Temperature In Dome", "Temperature Outside Dome", "Delta Temperature", "Temperature Hum. Sensor", "Humidity", "Preassure", "Shutter State", "Dome Azimuth", "Cloud Sensor Day/Night", "Cloud Sensor Clouds", "Cloud Sensor Rain", "Cloud Sensor Wind", "Cloud Sensor Temperature", "Weather Station Wind Speed", "Weather Station Wind Direction", "Weather Station Temperature IN", "Weather Station Temperature OUT", "SQM Meter"})
        Me.CheckedListBox_Sel_Graph.Location = New System.Drawing.Point(9, 6)
        Me.CheckedListBox_Sel_Graph.Name = "CheckedListBox_Sel_Graph"
        Me.CheckedListBox_Sel_Graph.Size = New System.Drawing.Size(229, 319)
        Me.CheckedListBox_Sel_Graph.TabIndex = 2
        '
        'TabPage_Graph
        '
        Me.TabPage_Graph.BackColor = System.Drawing.Color.White
        Me.TabPage_Graph.Controls.Add(Me.Zgc)
        Me.TabPage_Graph.Location = New System.Drawing.Point(4, 22)
        Me.TabPage_Graph.Name = "TabPage_Graph"
        Me.TabPage_Graph.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage_Graph.Size = New System.Drawing.Size(447, 373)
        Me.TabPage_Graph.TabIndex = 3
        Me.TabPage_Graph.Text = "Graph"
        '
        'Zgc
        '
        Me.Zgc.Location = New System.Drawing.Point(3, 4)
        Me.Zgc.Name = "Zgc"
        Me.Zgc.ScrollGrace = 0R
        Me.Zgc.ScrollMaxX = 0R
        Me.Zgc.ScrollMaxY = 0R
        Me.Zgc.ScrollMaxY2 = 0R
        Me.Zgc.ScrollMinX = 0R
        Me.Zgc.ScrollMinY = 0R
        Me.Zgc.ScrollMinY2 = 0R
        Me.Zgc.Size = New System.Drawing.Size(438, 322)
        Me.Zgc.TabIndex = 0
        '
        'MenuStrip1
        '
        Me.MenuStrip1.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.MenuStrip1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(458, 24)
        Me.MenuStrip1.TabIndex = 77
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DomeToolStripMenuItem, Me.ShutterToolStripMenuItem, Me.ToolStripSeparator3, Me.ToolStripMenuOnOffAll, Me.ToolStripSeparator6, Me.ConfigToolStripMenuItem, Me.ToolStripSeparator1, Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(55, 20)
        Me.FileToolStripMenuItem.Text = "Action"
        '
        'DomeToolStripMenuItem
        '
        Me.DomeToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SyncWithScopeToolStripMenuItem, Me.ToolStripSeparator7, Me.CCWToolStripMenuItem, Me.CWToolStripMenuItem, Me.GoToToolStripMenuItem, Me.HomeToolStripMenuItem, Me.ParkToolStripMenuItem, Me.ToolStripSeparator4, Me.DomeStopToolStripMenuItem})
        Me.DomeToolStripMenuItem.Name = "DomeToolStripMenuItem"
        Me.DomeToolStripMenuItem.Size = New System.Drawing.Size(173, 22)
        Me.DomeToolStripMenuItem.Text = "Dome"
        '
        'SyncWithScopeToolStripMenuItem
        '
        Me.SyncWithScopeToolStripMenuItem.Name = "SyncWithScopeToolStripMenuItem"
        Me.SyncWithScopeToolStripMenuItem.Size = New System.Drawing.Size(169, 22)
        Me.SyncWithScopeToolStripMenuItem.Text = "Sync with Scope"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(166, 6)
        '
        'CCWToolStripMenuItem
        '
        Me.CCWToolStripMenuItem.Name = "CCWToolStripMenuItem"
        Me.CCWToolStripMenuItem.Size = New System.Drawing.Size(169, 22)
        Me.CCWToolStripMenuItem.Text = "CCW"
        '
        'CWToolStripMenuItem
        '
        Me.CWToolStripMenuItem.Name = "CWToolStripMenuItem"
        Me.CWToolStripMenuItem.Size = New System.Drawing.Size(169, 22)
        Me.CWToolStripMenuItem.Text = "CW"
        '
        'GoToToolStripMenuItem
        '
        Me.GoToToolStripMenuItem.Name = "GoToToolStripMenuItem"
        Me.GoToToolStripMenuItem.Size = New System.Drawing.Size(169, 22)
        Me.GoToToolStripMenuItem.Text = "GoTo"
        '
        'HomeToolStripMenuItem
        '
        Me.HomeToolStripMenuItem.Name = "HomeToolStripMenuItem"
        Me.HomeToolStripMenuItem.Size = New System.Drawing.Size(169, 22)
        Me.HomeToolStripMenuItem.Text = "Home"
        '
        'ParkToolStripMenuItem
        '
        Me.ParkToolStripMenuItem.Name = "ParkToolStripMenuItem"
        Me.ParkToolStripMenuItem.Size = New System.Drawing.Size(169, 22)
        Me.ParkToolStripMenuItem.Text = "Park"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(166, 6)
        '
        'DomeStopToolStripMenuItem
        '
        Me.DomeStopToolStripMenuItem.Name = "DomeStopToolStripMenuItem"
        Me.DomeStopToolStripMenuItem.Size = New System.Drawing.Size(169, 22)
        Me.DomeStopToolStripMenuItem.Text = "Stop"
        '
        'ShutterToolStripMenuItem
        '
        Me.ShutterToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ShutterOnToolStripMenuItem, Me.ShutterOffToolStripMenuItem, Me.ToolStripSeparator5, Me.ShutterStopToolStripMenuItem})
        Me.ShutterToolStripMenuItem.Name = "ShutterToolStripMenuItem"
        Me.ShutterToolStripMenuItem.Size = New System.Drawing.Size(173, 22)
        Me.ShutterToolStripMenuItem.Text = "Shutter"
        '
        'ShutterOnToolStripMenuItem
        '
        Me.ShutterOnToolStripMenuItem.Name = "ShutterOnToolStripMenuItem"
        Me.ShutterOnToolStripMenuItem.Size = New System.Drawing.Size(100, 22)
        Me.ShutterOnToolStripMenuItem.Text = "On"
        '
        'ShutterOffToolStripMenuItem
        '
        Me.ShutterOffToolStripMenuItem.Name = "ShutterOffToolStripMenuItem"
        Me.ShutterOffToolStripMenuItem.Size = New System.Drawing.Size(100, 22)
        Me.ShutterOffToolStripMenuItem.Text = "Off"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(97, 6)
        '
        'ShutterStopToolStripMenuItem
        '
        Me.ShutterStopToolStripMenuItem.Name = "ShutterStopToolStripMenuItem"
        Me.ShutterStopToolStripMenuItem.Size = New System.Drawing.Size(100, 22)
        Me.ShutterStopToolStripMenuItem.Text = "Stop"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(170, 6)
        '
        'ToolStripMenuOnOffAll
        '
        Me.ToolStripMenuOnOffAll.Name = "ToolStripMenuOnOffAll"
        Me.ToolStripMenuOnOffAll.Size = New System.Drawing.Size(173, 22)
        Me.ToolStripMenuOnOffAll.Text = "On/Off All Relays"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(170, 6)
        '
        'ConfigToolStripMenuItem
        '
        Me.ConfigToolStripMenuItem.Name = "ConfigToolStripMenuItem"
        Me.ConfigToolStripMenuItem.Size = New System.Drawing.Size(173, 22)
        Me.ConfigToolStripMenuItem.Text = "Config"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(170, 6)
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(173, 22)
        Me.ExitToolStripMenuItem.Text = "Exit"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem_Setup, Me.HelpToolStripMenuItem1, Me.AboutToolStripMenuItem, Me.ToolStripSeparator2, Me.ToolStripMenuItem_Scripts, Me.ToolStripMenuItem_RotateLimits, Me.ToolStripMenuItem_MapPoint, Me.ToolStripSeparator8, Me.CheckForNewVersionToolStripMenuItem, Me.DriverRegistrationToolStripMenuItem, Me.ASCOMToolStripMenuItem, Me.MiveViaToolStripMenuItem, Me.VersionHistoryToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(45, 20)
        Me.HelpToolStripMenuItem.Text = "Help"
        '
        'ToolStripMenuItem_Setup
        '
        Me.ToolStripMenuItem_Setup.Name = "ToolStripMenuItem_Setup"
        Me.ToolStripMenuItem_Setup.Size = New System.Drawing.Size(180, 22)
        Me.ToolStripMenuItem_Setup.Text = "Driver Setup"
        '
        'HelpToolStripMenuItem1
        '
        Me.HelpToolStripMenuItem1.Name = "HelpToolStripMenuItem1"
        Me.HelpToolStripMenuItem1.Size = New System.Drawing.Size(180, 22)
        Me.HelpToolStripMenuItem1.Text = "Help"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.AboutToolStripMenuItem.Text = "About"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(177, 6)
        '
        'ToolStripMenuItem_Scripts
        '
        Me.ToolStripMenuItem_Scripts.Name = "ToolStripMenuItem_Scripts"
        Me.ToolStripMenuItem_Scripts.Size = New System.Drawing.Size(180, 22)
        Me.ToolStripMenuItem_Scripts.Text = "Scripts Guide"
        '
        'ToolStripMenuItem_RotateLimits
        '
        Me.ToolStripMenuItem_RotateLimits.Name = "ToolStripMenuItem_RotateLimits"
        Me.ToolStripMenuItem_RotateLimits.Size = New System.Drawing.Size(180, 22)
        Me.ToolStripMenuItem_RotateLimits.Text = "Rotate Limits"
        '
        'ToolStripMenuItem_MapPoint
        '
        Me.ToolStripMenuItem_MapPoint.Name = "ToolStripMenuItem_MapPoint"
        Me.ToolStripMenuItem_MapPoint.Size = New System.Drawing.Size(180, 22)
        Me.ToolStripMenuItem_MapPoint.Text = "MapPoint"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(177, 6)
        '
        'CheckForNewVersionToolStripMenuItem
        '
        Me.CheckForNewVersionToolStripMenuItem.Name = "CheckForNewVersionToolStripMenuItem"
        Me.CheckForNewVersionToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.CheckForNewVersionToolStripMenuItem.Text = "Check Updates"
        '
        'DriverRegistrationToolStripMenuItem
        '
        Me.DriverRegistrationToolStripMenuItem.Name = "DriverRegistrationToolStripMenuItem"
        Me.DriverRegistrationToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.DriverRegistrationToolStripMenuItem.Text = "Driver Registration"
        '
        'ASCOMToolStripMenuItem
        '
        Me.ASCOMToolStripMenuItem.Name = "ASCOMToolStripMenuItem"
        Me.ASCOMToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.ASCOMToolStripMenuItem.Text = "ASCOM WebSite"
        '
        'MiveViaToolStripMenuItem
        '
        Me.MiveViaToolStripMenuItem.Name = "MiveViaToolStripMenuItem"
        Me.MiveViaToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.MiveViaToolStripMenuItem.Text = "MiveVia.com"
        '
        'VersionHistoryToolStripMenuItem
        '
        Me.VersionHistoryToolStripMenuItem.Name = "VersionHistoryToolStripMenuItem"
        Me.VersionHistoryToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.VersionHistoryToolStripMenuItem.Text = "Version History"
        '
        'BackGround_Dome_Command
        '
        Me.BackGround_Dome_Command.WorkerReportsProgress = True
        Me.BackGround_Dome_Command.WorkerSupportsCancellation = True
        '
        'BackGround_Dome_State
        '
        Me.BackGround_Dome_State.WorkerReportsProgress = True
        Me.BackGround_Dome_State.WorkerSupportsCancellation = True
        '
        'BackGround_Telescope_State
        '
        Me.BackGround_Telescope_State.WorkerReportsProgress = True
        Me.BackGround_Telescope_State.WorkerSupportsCancellation = True
        '
        'BackGround_Ftp
        '
        Me.BackGround_Ftp.WorkerReportsProgress = True
        Me.BackGround_Ftp.WorkerSupportsCancellation = True
        '
        'StatusStrip
        '
        Me.StatusStrip.BackColor = System.Drawing.Color.Gainsboro
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.S_Label_Dome_Counter_Az, Me.S_Label_Dome_Counter_Rotate, Me.S_Label_Dome_Command_Progress, Me.S_Label_Dome_Status_progress, Me.S_Label_Scope_Status, Me.S_Label_FTP_Status, Me.S_Label_Error})
        Me.StatusStrip.Location = New System.Drawing.Point(0, 451)
        Me.StatusStrip.Name = "StatusStrip"
        Me.StatusStrip.Size = New System.Drawing.Size(458, 22)
        Me.StatusStrip.TabIndex = 78
        Me.StatusStrip.Text = "StatusStrip1"
        '
        'S_Label_Dome_Counter_Az
        '
        Me.S_Label_Dome_Counter_Az.BackColor = System.Drawing.Color.Transparent
        Me.S_Label_Dome_Counter_Az.ForeColor = System.Drawing.Color.Gray
        Me.S_Label_Dome_Counter_Az.Name = "S_Label_Dome_Counter_Az"
        Me.S_Label_Dome_Counter_Az.Size = New System.Drawing.Size(52, 17)
        Me.S_Label_Dome_Counter_Az.Text = "DomeAz"
        Me.S_Label_Dome_Counter_Az.ToolTipText = "Dome Az Counter"
        '
        'S_Label_Dome_Counter_Rotate
        '
        Me.S_Label_Dome_Counter_Rotate.BackColor = System.Drawing.Color.Transparent
        Me.S_Label_Dome_Counter_Rotate.ForeColor = System.Drawing.Color.Gray
        Me.S_Label_Dome_Counter_Rotate.Name = "S_Label_Dome_Counter_Rotate"
        Me.S_Label_Dome_Counter_Rotate.Size = New System.Drawing.Size(57, 17)
        Me.S_Label_Dome_Counter_Rotate.Text = "DomeRot"
        Me.S_Label_Dome_Counter_Rotate.ToolTipText = "Dome Rotate Counter"
        '
        'S_Label_Dome_Command_Progress
        '
        Me.S_Label_Dome_Command_Progress.BackColor = System.Drawing.Color.Transparent
        Me.S_Label_Dome_Command_Progress.ForeColor = System.Drawing.Color.Gray
        Me.S_Label_Dome_Command_Progress.Name = "S_Label_Dome_Command_Progress"
        Me.S_Label_Dome_Command_Progress.Size = New System.Drawing.Size(65, 17)
        Me.S_Label_Dome_Command_Progress.Text = "DomeCmd"
        Me.S_Label_Dome_Command_Progress.ToolTipText = "Dome Commands Loop COuntwr"
        '
        'S_Label_Dome_Status_progress
        '
        Me.S_Label_Dome_Status_progress.BackColor = System.Drawing.Color.Transparent
        Me.S_Label_Dome_Status_progress.ForeColor = System.Drawing.Color.Gray
        Me.S_Label_Dome_Status_progress.Name = "S_Label_Dome_Status_progress"
        Me.S_Label_Dome_Status_progress.Size = New System.Drawing.Size(54, 17)
        Me.S_Label_Dome_Status_progress.Text = "DomeSts"
        Me.S_Label_Dome_Status_progress.ToolTipText = "Dome Status Reads Counter"
        '
        'S_Label_Scope_Status
        '
        Me.S_Label_Scope_Status.BackColor = System.Drawing.Color.Transparent
        Me.S_Label_Scope_Status.ForeColor = System.Drawing.Color.Gray
        Me.S_Label_Scope_Status.Name = "S_Label_Scope_Status"
        Me.S_Label_Scope_Status.Size = New System.Drawing.Size(39, 17)
        Me.S_Label_Scope_Status.Text = "Scope"
        '
        'S_Label_FTP_Status
        '
        Me.S_Label_FTP_Status.BackColor = System.Drawing.Color.Transparent
        Me.S_Label_FTP_Status.ForeColor = System.Drawing.Color.Gray
        Me.S_Label_FTP_Status.Name = "S_Label_FTP_Status"
        Me.S_Label_FTP_Status.Size = New System.Drawing.Size(27, 17)
        Me.S_Label_FTP_Status.Text = "FTP"
        Me.S_Label_FTP_Status.ToolTipText = "FTP Action"
        '
        'S_Label_Error
        '
        Me.S_Label_Error.BackColor = System.Drawing.Color.Transparent
        Me.S_Label_Error.ForeColor = System.Drawing.Color.Gray
        Me.S_Label_Error.Name = "S_Label_Error"
        Me.S_Label_Error.Size = New System.Drawing.Size(21, 17)
        Me.S_Label_Error.Text = "Err"
        Me.S_Label_Error.ToolTipText = "Last Driver/Card Error"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(8, 15)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(65, 13)
        Me.Label35.TabIndex = 79
        Me.Label35.Text = "Script Name"
        '
        'ButtonScript_Load
        '
        Me.ButtonScript_Load.Location = New System.Drawing.Point(3, 128)
        Me.ButtonScript_Load.Name = "ButtonScript_Load"
        Me.ButtonScript_Load.Size = New System.Drawing.Size(77, 24)
        Me.ButtonScript_Load.TabIndex = 80
        Me.ButtonScript_Load.Text = "Load"
        Me.ToolTip1.SetToolTip(Me.ButtonScript_Load, "Load script (entered/selected)")
        Me.ButtonScript_Load.UseVisualStyleBackColor = True
        '
        'MiveViaMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ClientSize = New System.Drawing.Size(458, 473)
        Me.Controls.Add(Me.StatusStrip)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.TabControl1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpProvider1.SetHelpKeyword(Me, "90")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
        Me.HelpProvider1.SetHelpString(Me, "")
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "MiveViaMain"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.Text = "MiveVia LS"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox_Telescope_Position.ResumeLayout(False)
        Me.GroupBox_Telescope_Position.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.PictureBox_ShutterLink, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Ico_Telescope, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Ico_CCD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Ico_Light, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Ico_Fan, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox20.ResumeLayout(False)
        Me.GroupBox20.PerformLayout()
        Me.GroupBox_Shutter_1_Sensors.ResumeLayout(False)
        Me.GroupBox_Shutter_1_Sensors.PerformLayout()
        Me.GroupBox_Shutter_2_Sensors.ResumeLayout(False)
        Me.GroupBox_Shutter_2_Sensors.PerformLayout()
        CType(Me.PictureBox_Rain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_SkyCondition_Small, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_Radar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_DomeImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage_Main.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox_Shutter_2.ResumeLayout(False)
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.GroupBox_Shutter_1.ResumeLayout(False)
        Me.TabPage_Sensors.ResumeLayout(False)
        Me.TabPage_Sensors.PerformLayout()
        Me.GroupBox16.ResumeLayout(False)
        Me.GroupBox16.PerformLayout()
        Me.GroupBox15.ResumeLayout(False)
        Me.GroupBox15.PerformLayout()
        Me.GroupBox14.ResumeLayout(False)
        Me.GroupBox14.PerformLayout()
        Me.TabPage_Relays.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox19.ResumeLayout(False)
        Me.GroupBox19.PerformLayout()
        Me.GroupBox18.ResumeLayout(False)
        Me.GroupBox18.PerformLayout()
        Me.GroupBox17.ResumeLayout(False)
        Me.GroupBox17.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.TabPage_Script.ResumeLayout(False)
        Me.TabPage_Script.PerformLayout()
        Me.TabPage_Weather.ResumeLayout(False)
        Me.GroupBox13.ResumeLayout(False)
        Me.GroupBox13.PerformLayout()
        Me.GroupBox12.ResumeLayout(False)
        Me.GroupBox12.PerformLayout()
        Me.GroupBox11.ResumeLayout(False)
        CType(Me.PictureBox_CurrentSkyImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        CType(Me.PictureBox_SkyCondition, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage_Graph_Select.ResumeLayout(False)
        Me.TabPage_Graph.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.StatusStrip.ResumeLayout(False)
        Me.StatusStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
