Option Strict Off
Option Explicit On
Imports System
Imports System.Data.OleDb
Imports System.IO
Imports System.IO.Ports
Imports System.Runtime.InteropServices
Imports ASCOM.Utilities
Imports System.Net.Sockets

Partial Public Class Config
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart6()
        Me.GroupBox7.Controls.Add(Me.Def_Temp_Weather_Out_ActiveRelay1)
        Me.GroupBox7.Controls.Add(Me.Label160)
        Me.GroupBox7.Controls.Add(Me.Def_Temp_Weather_In_ActiveRelay1)
        Me.GroupBox7.Controls.Add(Me.Def_Temp_Hum_ActiveRelay2)
        Me.GroupBox7.Controls.Add(Me.Def_Temp_Hum_ActiveRelay1)
        Me.GroupBox7.Controls.Add(Me.Def_Temp_Out_ActiveRelay2)
        Me.GroupBox7.Controls.Add(Me.Def_Temp_Out_ActiveRelay1)
        Me.GroupBox7.Controls.Add(Me.Def_Temp_In_ActiveRelay2)
        Me.GroupBox7.Controls.Add(Me.Def_Temp_In_ActiveRelay1)
        Me.GroupBox7.Location = New System.Drawing.Point(8, 14)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(399, 365)
        Me.GroupBox7.TabIndex = 93
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Dome Heating"
        '
        'Button_Heat_Disable
        '
        Me.Button_Heat_Disable.Location = New System.Drawing.Point(6, 297)
        Me.Button_Heat_Disable.Name = "Button_Heat_Disable"
        Me.Button_Heat_Disable.Size = New System.Drawing.Size(138, 23)
        Me.Button_Heat_Disable.TabIndex = 91
        Me.Button_Heat_Disable.Text = "Disable heating system"
        Me.Button_Heat_Disable.UseVisualStyleBackColor = True
        '
        'Button_Heat_Card_2_1_Preset
        '
        Me.Button_Heat_Card_2_1_Preset.Location = New System.Drawing.Point(6, 268)
        Me.Button_Heat_Card_2_1_Preset.Name = "Button_Heat_Card_2_1_Preset"
        Me.Button_Heat_Card_2_1_Preset.Size = New System.Drawing.Size(138, 23)
        Me.Button_Heat_Card_2_1_Preset.TabIndex = 91
        Me.Button_Heat_Card_2_1_Preset.Text = "Preset for card ver 2.1"
        Me.ToolTip1.SetToolTip(Me.Button_Heat_Card_2_1_Preset, "Tipical settings for " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "MiveVia USB Card ver 2.1" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "with heating system and PlugAndPlay option" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.Button_Heat_Card_2_1_Preset.UseVisualStyleBackColor = True
        '
        'Button_Heat_Card_2_0_Preset
        '
        Me.Button_Heat_Card_2_0_Preset.Location = New System.Drawing.Point(6, 239)
        Me.Button_Heat_Card_2_0_Preset.Name = "Button_Heat_Card_2_0_Preset"
        Me.Button_Heat_Card_2_0_Preset.Size = New System.Drawing.Size(138, 23)
        Me.Button_Heat_Card_2_0_Preset.TabIndex = 91
        Me.Button_Heat_Card_2_0_Preset.Text = "Preset for card ver 2.0"
        Me.ToolTip1.SetToolTip(Me.Button_Heat_Card_2_0_Preset, "Tipical settings for " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "MiveVia USB Card ver 2.0" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "with heating system and PlugAndPlay option")
        Me.Button_Heat_Card_2_0_Preset.UseVisualStyleBackColor = True
        '
        'Label180
        '
        Me.Label180.AutoSize = True
        Me.Label180.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label180.Location = New System.Drawing.Point(110, 46)
        Me.Label180.Name = "Label180"
        Me.Label180.Size = New System.Drawing.Size(20, 13)
        Me.Label180.TabIndex = 90
        Me.Label180.Text = "°C"
        '
        'Def_Temp_CloudSensor_Active_If_Biger_Lower
        '
        Me.Def_Temp_CloudSensor_Active_If_Biger_Lower.FormattingEnabled = True
        Me.Def_Temp_CloudSensor_Active_If_Biger_Lower.Items.AddRange(New Object() {"None", "Biger", "Lower"})
        Me.Def_Temp_CloudSensor_Active_If_Biger_Lower.Location = New System.Drawing.Point(270, 194)
        Me.Def_Temp_CloudSensor_Active_If_Biger_Lower.Name = "Def_Temp_CloudSensor_Active_If_Biger_Lower"
        Me.Def_Temp_CloudSensor_Active_If_Biger_Lower.Size = New System.Drawing.Size(54, 21)
        Me.Def_Temp_CloudSensor_Active_If_Biger_Lower.TabIndex = 10
        Me.Def_Temp_CloudSensor_Active_If_Biger_Lower.Text = "None"
        '
        'Def_Temp_Weather_Out_Active_If_Biger_Lower
        '
        Me.Def_Temp_Weather_Out_Active_If_Biger_Lower.FormattingEnabled = True
        Me.Def_Temp_Weather_Out_Active_If_Biger_Lower.Items.AddRange(New Object() {"None", "Biger", "Lower"})
        Me.Def_Temp_Weather_Out_Active_If_Biger_Lower.Location = New System.Drawing.Point(270, 167)
        Me.Def_Temp_Weather_Out_Active_If_Biger_Lower.Name = "Def_Temp_Weather_Out_Active_If_Biger_Lower"
        Me.Def_Temp_Weather_Out_Active_If_Biger_Lower.Size = New System.Drawing.Size(54, 21)
        Me.Def_Temp_Weather_Out_Active_If_Biger_Lower.TabIndex = 10
        Me.Def_Temp_Weather_Out_Active_If_Biger_Lower.Text = "None"
        '
        'Def_Temp_Weather_In_Active_If_Biger_Lower
        '
        Me.Def_Temp_Weather_In_Active_If_Biger_Lower.FormattingEnabled = True
        Me.Def_Temp_Weather_In_Active_If_Biger_Lower.Items.AddRange(New Object() {"None", "Biger", "Lower"})
        Me.Def_Temp_Weather_In_Active_If_Biger_Lower.Location = New System.Drawing.Point(270, 141)
        Me.Def_Temp_Weather_In_Active_If_Biger_Lower.Name = "Def_Temp_Weather_In_Active_If_Biger_Lower"
        Me.Def_Temp_Weather_In_Active_If_Biger_Lower.Size = New System.Drawing.Size(54, 21)
        Me.Def_Temp_Weather_In_Active_If_Biger_Lower.TabIndex = 10
        Me.Def_Temp_Weather_In_Active_If_Biger_Lower.Text = "None"
        '
        'Def_Temp_Hum_Active_If_Biger_Lower
        '
        Me.Def_Temp_Hum_Active_If_Biger_Lower.FormattingEnabled = True
        Me.Def_Temp_Hum_Active_If_Biger_Lower.Items.AddRange(New Object() {"None", "Biger", "Lower"})
        Me.Def_Temp_Hum_Active_If_Biger_Lower.Location = New System.Drawing.Point(270, 113)
        Me.Def_Temp_Hum_Active_If_Biger_Lower.Name = "Def_Temp_Hum_Active_If_Biger_Lower"
        Me.Def_Temp_Hum_Active_If_Biger_Lower.Size = New System.Drawing.Size(54, 21)
        Me.Def_Temp_Hum_Active_If_Biger_Lower.TabIndex = 10
        Me.Def_Temp_Hum_Active_If_Biger_Lower.Text = "None"
        '
        'Def_Temp_Offset_CloudSensor
        '
        Me.Def_Temp_Offset_CloudSensor.Location = New System.Drawing.Point(366, 193)
        Me.Def_Temp_Offset_CloudSensor.Name = "Def_Temp_Offset_CloudSensor"
        Me.Def_Temp_Offset_CloudSensor.Size = New System.Drawing.Size(27, 20)
        Me.Def_Temp_Offset_CloudSensor.TabIndex = 88
        Me.Def_Temp_Offset_CloudSensor.Text = "0"
        Me.Def_Temp_Offset_CloudSensor.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Def_Temp_Offset_CloudSensor, "Temperature offset for calibrating " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "cloud sensor outside thermometer" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'Def_Temp_Offset_Weather_Out
        '
        Me.Def_Temp_Offset_Weather_Out.Location = New System.Drawing.Point(366, 165)
        Me.Def_Temp_Offset_Weather_Out.Name = "Def_Temp_Offset_Weather_Out"
        Me.Def_Temp_Offset_Weather_Out.Size = New System.Drawing.Size(27, 20)
        Me.Def_Temp_Offset_Weather_Out.TabIndex = 88
        Me.Def_Temp_Offset_Weather_Out.Text = "0"
        Me.Def_Temp_Offset_Weather_Out.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Def_Temp_Offset_Weather_Out, "Temperature offset for calibrating " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "weather station outside thermometer")
        '
        'Def_Temp_Offset_Weather_In
        '
        Me.Def_Temp_Offset_Weather_In.Location = New System.Drawing.Point(366, 139)
        Me.Def_Temp_Offset_Weather_In.Name = "Def_Temp_Offset_Weather_In"
        Me.Def_Temp_Offset_Weather_In.Size = New System.Drawing.Size(27, 20)
        Me.Def_Temp_Offset_Weather_In.TabIndex = 88
        Me.Def_Temp_Offset_Weather_In.Text = "0"
        Me.Def_Temp_Offset_Weather_In.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Def_Temp_Offset_Weather_In, "Temperature offset for calibrating " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "weather station inside thermometer")
        '
        'Def_Temp_Out_Active_If_Biger_Lower
        '
        Me.Def_Temp_Out_Active_If_Biger_Lower.FormattingEnabled = True
        Me.Def_Temp_Out_Active_If_Biger_Lower.Items.AddRange(New Object() {"None", "Biger", "Lower"})
        Me.Def_Temp_Out_Active_If_Biger_Lower.Location = New System.Drawing.Point(270, 87)
        Me.Def_Temp_Out_Active_If_Biger_Lower.Name = "Def_Temp_Out_Active_If_Biger_Lower"
        Me.Def_Temp_Out_Active_If_Biger_Lower.Size = New System.Drawing.Size(54, 21)
        Me.Def_Temp_Out_Active_If_Biger_Lower.TabIndex = 10
        Me.Def_Temp_Out_Active_If_Biger_Lower.Text = "None"
        '
        'Def_Temp_In_Active_If_Biger_Lower
        '
        Me.Def_Temp_In_Active_If_Biger_Lower.FormattingEnabled = True
        Me.Def_Temp_In_Active_If_Biger_Lower.Items.AddRange(New Object() {"None", "Biger", "Lower"})
        Me.Def_Temp_In_Active_If_Biger_Lower.Location = New System.Drawing.Point(270, 61)
        Me.Def_Temp_In_Active_If_Biger_Lower.Name = "Def_Temp_In_Active_If_Biger_Lower"
        Me.Def_Temp_In_Active_If_Biger_Lower.Size = New System.Drawing.Size(54, 21)
        Me.Def_Temp_In_Active_If_Biger_Lower.TabIndex = 10
        Me.Def_Temp_In_Active_If_Biger_Lower.Text = "None"
        '
        'Label176
        '
        Me.Label176.AutoSize = True
        Me.Label176.Location = New System.Drawing.Point(87, 31)
        Me.Label176.Name = "Label176"
        Me.Label176.Size = New System.Drawing.Size(54, 13)
        Me.Label176.TabIndex = 9
        Me.Label176.Text = "Treshhold"
        '
        'Label162
        '
        Me.Label162.AutoSize = True
        Me.Label162.Location = New System.Drawing.Point(363, 31)
        Me.Label162.Name = "Label162"
        Me.Label162.Size = New System.Drawing.Size(35, 13)
        Me.Label162.TabIndex = 8
        Me.Label162.Text = "Offset"
        '
        'Label194
        '
        Me.Label194.AutoSize = True
        Me.Label194.Location = New System.Drawing.Point(326, 31)
        Me.Label194.Name = "Label194"
        Me.Label194.Size = New System.Drawing.Size(28, 13)
        Me.Label194.TabIndex = 8
        Me.Label194.Text = "Hist."
        '
        'Label193
        '
        Me.Label193.AutoSize = True
        Me.Label193.Location = New System.Drawing.Point(267, 31)
        Me.Label193.Name = "Label193"
        Me.Label193.Size = New System.Drawing.Size(34, 13)
        Me.Label193.TabIndex = 8
        Me.Label193.Text = "Mode"
        '
        'Label174
        '
        Me.Label174.AutoSize = True
        Me.Label174.Location = New System.Drawing.Point(207, 31)
        Me.Label174.Name = "Label174"
        Me.Label174.Size = New System.Drawing.Size(40, 13)
        Me.Label174.TabIndex = 8
        Me.Label174.Text = "Relay2"
        '
        'Label175
        '
        Me.Label175.AutoSize = True
        Me.Label175.Location = New System.Drawing.Point(148, 14)
        Me.Label175.Name = "Label175"
        Me.Label175.Size = New System.Drawing.Size(76, 13)
        Me.Label175.TabIndex = 8
        Me.Label175.Text = "Activate Relay"
        '
        'Label173
        '
        Me.Label173.AutoSize = True
        Me.Label173.Location = New System.Drawing.Point(147, 31)
        Me.Label173.Name = "Label173"
        Me.Label173.Size = New System.Drawing.Size(40, 13)
        Me.Label173.TabIndex = 8
        Me.Label173.Text = "Relay1"
        '
        'Def_Temp_CloudSensor_Treshold
        '
        Me.Def_Temp_CloudSensor_Treshold.Location = New System.Drawing.Point(113, 195)
        Me.Def_Temp_CloudSensor_Treshold.Mask = "###"
        Me.Def_Temp_CloudSensor_Treshold.Name = "Def_Temp_CloudSensor_Treshold"
        Me.Def_Temp_CloudSensor_Treshold.Size = New System.Drawing.Size(31, 20)
        Me.Def_Temp_CloudSensor_Treshold.TabIndex = 7
        Me.Def_Temp_CloudSensor_Treshold.Text = "3"
        '
        'Def_Temp_Weather_Out_Treshold
        '
        Me.Def_Temp_Weather_Out_Treshold.Location = New System.Drawing.Point(113, 168)
        Me.Def_Temp_Weather_Out_Treshold.Mask = "###"
        Me.Def_Temp_Weather_Out_Treshold.Name = "Def_Temp_Weather_Out_Treshold"
        Me.Def_Temp_Weather_Out_Treshold.Size = New System.Drawing.Size(31, 20)
        Me.Def_Temp_Weather_Out_Treshold.TabIndex = 7
        Me.Def_Temp_Weather_Out_Treshold.Text = "3"
        '
        'Def_Temp_Weather_In_Treshold
        '
        Me.Def_Temp_Weather_In_Treshold.Location = New System.Drawing.Point(113, 142)
        Me.Def_Temp_Weather_In_Treshold.Mask = "###"
        Me.Def_Temp_Weather_In_Treshold.Name = "Def_Temp_Weather_In_Treshold"
        Me.Def_Temp_Weather_In_Treshold.Size = New System.Drawing.Size(31, 20)
        Me.Def_Temp_Weather_In_Treshold.TabIndex = 7
        Me.Def_Temp_Weather_In_Treshold.Text = "3"
        '
        'Def_Temp_Hum_Treshold
        '
        Me.Def_Temp_Hum_Treshold.Location = New System.Drawing.Point(113, 114)
        Me.Def_Temp_Hum_Treshold.Mask = "###"
        Me.Def_Temp_Hum_Treshold.Name = "Def_Temp_Hum_Treshold"
        Me.Def_Temp_Hum_Treshold.Size = New System.Drawing.Size(31, 20)
        Me.Def_Temp_Hum_Treshold.TabIndex = 7
        Me.Def_Temp_Hum_Treshold.Text = "3"
        '
        'Label179
        '
        Me.Label179.AutoSize = True
        Me.Label179.Location = New System.Drawing.Point(6, 200)
        Me.Label179.Name = "Label179"
        Me.Label179.Size = New System.Drawing.Size(100, 13)
        Me.Label179.TabIndex = 5
        Me.Label179.Text = "Temp. CloudSensor"
        '
        'Label178
        '
        Me.Label178.AutoSize = True
        Me.Label178.Location = New System.Drawing.Point(6, 172)
        Me.Label178.Name = "Label178"
        Me.Label178.Size = New System.Drawing.Size(101, 13)
        Me.Label178.TabIndex = 5
        Me.Label178.Text = "Temp. Weather Out"
        '
        'Def_Temp_Out_Treshold
        '
        Me.Def_Temp_Out_Treshold.Location = New System.Drawing.Point(113, 88)
        Me.Def_Temp_Out_Treshold.Mask = "###"
        Me.Def_Temp_Out_Treshold.Name = "Def_Temp_Out_Treshold"
        Me.Def_Temp_Out_Treshold.Size = New System.Drawing.Size(31, 20)
        Me.Def_Temp_Out_Treshold.TabIndex = 7
        Me.Def_Temp_Out_Treshold.Text = "3"
        Me.ToolTip1.SetToolTip(Me.Def_Temp_Out_Treshold, "The minimal environmental temperature, by which selected relay turned on")
        '
        'Label177
        '
        Me.Label177.AutoSize = True
        Me.Label177.Location = New System.Drawing.Point(6, 146)
        Me.Label177.Name = "Label177"
        Me.Label177.Size = New System.Drawing.Size(96, 13)
        Me.Label177.TabIndex = 5
        Me.Label177.Text = "Temp. Weather In."
        '
        'Def_Temp_Hum_Hist
        '
        Me.Def_Temp_Hum_Hist.Location = New System.Drawing.Point(330, 113)
        Me.Def_Temp_Hum_Hist.Mask = "###"
        Me.Def_Temp_Hum_Hist.Name = "Def_Temp_Hum_Hist"
        Me.Def_Temp_Hum_Hist.Size = New System.Drawing.Size(31, 20)
        Me.Def_Temp_Hum_Hist.TabIndex = 6
        Me.Def_Temp_Hum_Hist.Text = "0"
        '
        'Def_Temp_Out_Hist
        '
        Me.Def_Temp_Out_Hist.Location = New System.Drawing.Point(329, 87)
        Me.Def_Temp_Out_Hist.Mask = "###"
        Me.Def_Temp_Out_Hist.Name = "Def_Temp_Out_Hist"
        Me.Def_Temp_Out_Hist.Size = New System.Drawing.Size(31, 20)
        Me.Def_Temp_Out_Hist.TabIndex = 6
        Me.Def_Temp_Out_Hist.Text = "0"
        '
        'Def_Temp_In_Hist
        '
        Me.Def_Temp_In_Hist.Location = New System.Drawing.Point(329, 61)
        Me.Def_Temp_In_Hist.Mask = "###"
        Me.Def_Temp_In_Hist.Name = "Def_Temp_In_Hist"
        Me.Def_Temp_In_Hist.Size = New System.Drawing.Size(31, 20)
        Me.Def_Temp_In_Hist.TabIndex = 6
        Me.Def_Temp_In_Hist.Text = "0"
        '
        'Def_Temp_In_Treshold
        '
        Me.Def_Temp_In_Treshold.Location = New System.Drawing.Point(113, 61)
        Me.Def_Temp_In_Treshold.Mask = "###"
        Me.Def_Temp_In_Treshold.Name = "Def_Temp_In_Treshold"
        Me.Def_Temp_In_Treshold.Size = New System.Drawing.Size(31, 20)
        Me.Def_Temp_In_Treshold.TabIndex = 6
        Me.Def_Temp_In_Treshold.Text = "3"
        Me.ToolTip1.SetToolTip(Me.Def_Temp_In_Treshold, "The minimal environmental temperature, by which selected relay turned on")
        '
        'Label172
        '
        Me.Label172.AutoSize = True
        Me.Label172.Location = New System.Drawing.Point(6, 122)
        Me.Label172.Name = "Label172"
        Me.Label172.Size = New System.Drawing.Size(90, 13)
        Me.Label172.TabIndex = 5
        Me.Label172.Text = "Temp. Card Hum."
        '
        'Def_Temp_CloudSensor_ActiveRelay2
        '
        Me.Def_Temp_CloudSensor_ActiveRelay2.FormattingEnabled = True
        Me.Def_Temp_CloudSensor_ActiveRelay2.Items.AddRange(New Object() {"none", "CCD", "Light", "Fan", "Rel1", "Rel2", "Rel3", "Rel4", "Rel_Shutter_1_Open", "Rel_Shutter_1_Close", "Rel_Shutter_2_Open", "Rel_Shutter_2_Close"})
        Me.Def_Temp_CloudSensor_ActiveRelay2.Location = New System.Drawing.Point(210, 194)
        Me.Def_Temp_CloudSensor_ActiveRelay2.Name = "Def_Temp_CloudSensor_ActiveRelay2"
        Me.Def_Temp_CloudSensor_ActiveRelay2.Size = New System.Drawing.Size(54, 21)
        Me.Def_Temp_CloudSensor_ActiveRelay2.TabIndex = 3
        Me.Def_Temp_CloudSensor_ActiveRelay2.Text = "none"
        '
        'Def_Temp_Weather_Out_ActiveRelay2
        '
        Me.Def_Temp_Weather_Out_ActiveRelay2.FormattingEnabled = True
        Me.Def_Temp_Weather_Out_ActiveRelay2.Items.AddRange(New Object() {"none", "CCD", "Light", "Fan", "Rel1", "Rel2", "Rel3", "Rel4", "Rel_Shutter_1_Open", "Rel_Shutter_1_Close", "Rel_Shutter_2_Open", "Rel_Shutter_2_Close"})
        Me.Def_Temp_Weather_Out_ActiveRelay2.Location = New System.Drawing.Point(210, 167)
        Me.Def_Temp_Weather_Out_ActiveRelay2.Name = "Def_Temp_Weather_Out_ActiveRelay2"
        Me.Def_Temp_Weather_Out_ActiveRelay2.Size = New System.Drawing.Size(54, 21)
        Me.Def_Temp_Weather_Out_ActiveRelay2.TabIndex = 3
        Me.Def_Temp_Weather_Out_ActiveRelay2.Text = "none"
        '
        'Label161
        '
        Me.Label161.AutoSize = True
        Me.Label161.Location = New System.Drawing.Point(6, 92)
        Me.Label161.Name = "Label161"
        Me.Label161.Size = New System.Drawing.Size(82, 13)
        Me.Label161.TabIndex = 5
        Me.Label161.Text = "Temp. Card Out"
        '
        'Def_Temp_Weather_In_ActiveRelay2
        '
        Me.Def_Temp_Weather_In_ActiveRelay2.FormattingEnabled = True
        Me.Def_Temp_Weather_In_ActiveRelay2.Items.AddRange(New Object() {"none", "CCD", "Light", "Fan", "Rel1", "Rel2", "Rel3", "Rel4", "Rel_Shutter_1_Open", "Rel_Shutter_1_Close", "Rel_Shutter_2_Open", "Rel_Shutter_2_Close"})
        Me.Def_Temp_Weather_In_ActiveRelay2.Location = New System.Drawing.Point(210, 141)
        Me.Def_Temp_Weather_In_ActiveRelay2.Name = "Def_Temp_Weather_In_ActiveRelay2"
        Me.Def_Temp_Weather_In_ActiveRelay2.Size = New System.Drawing.Size(54, 21)
        Me.Def_Temp_Weather_In_ActiveRelay2.TabIndex = 3
        Me.Def_Temp_Weather_In_ActiveRelay2.Text = "none"
        '
        'Def_Temp_CloudSensor_ActiveRelay1
        '
        Me.Def_Temp_CloudSensor_ActiveRelay1.FormattingEnabled = True
        Me.Def_Temp_CloudSensor_ActiveRelay1.Items.AddRange(New Object() {"none", "CCD", "Light", "Fan", "Rel1", "Rel2", "Rel3", "Rel4", "Rel_Shutter_1_Open", "Rel_Shutter_1_Close", "Rel_Shutter_2_Open", "Rel_Shutter_2_Close"})
        Me.Def_Temp_CloudSensor_ActiveRelay1.Location = New System.Drawing.Point(150, 194)
        Me.Def_Temp_CloudSensor_ActiveRelay1.Name = "Def_Temp_CloudSensor_ActiveRelay1"
        Me.Def_Temp_CloudSensor_ActiveRelay1.Size = New System.Drawing.Size(54, 21)
        Me.Def_Temp_CloudSensor_ActiveRelay1.TabIndex = 3
        Me.Def_Temp_CloudSensor_ActiveRelay1.Text = "none"
        '
        'Def_Temp_Weather_Out_ActiveRelay1
        '
        Me.Def_Temp_Weather_Out_ActiveRelay1.FormattingEnabled = True
        Me.Def_Temp_Weather_Out_ActiveRelay1.Items.AddRange(New Object() {"none", "CCD", "Light", "Fan", "Rel1", "Rel2", "Rel3", "Rel4", "Rel_Shutter_1_Open", "Rel_Shutter_1_Close", "Rel_Shutter_2_Open", "Rel_Shutter_2_Close"})
        Me.Def_Temp_Weather_Out_ActiveRelay1.Location = New System.Drawing.Point(150, 167)
        Me.Def_Temp_Weather_Out_ActiveRelay1.Name = "Def_Temp_Weather_Out_ActiveRelay1"
        Me.Def_Temp_Weather_Out_ActiveRelay1.Size = New System.Drawing.Size(54, 21)
        Me.Def_Temp_Weather_Out_ActiveRelay1.TabIndex = 3
        Me.Def_Temp_Weather_Out_ActiveRelay1.Text = "none"
        '
        'Label160
        '
        Me.Label160.AutoSize = True
        Me.Label160.Location = New System.Drawing.Point(6, 64)
        Me.Label160.Name = "Label160"
        Me.Label160.Size = New System.Drawing.Size(77, 13)
        Me.Label160.TabIndex = 4
        Me.Label160.Text = "Temp. Card In."
        '
        'Def_Temp_Weather_In_ActiveRelay1
        '
        Me.Def_Temp_Weather_In_ActiveRelay1.FormattingEnabled = True
        Me.Def_Temp_Weather_In_ActiveRelay1.Items.AddRange(New Object() {"none", "CCD", "Light", "Fan", "Rel1", "Rel2", "Rel3", "Rel4", "Rel_Shutter_1_Open", "Rel_Shutter_1_Close", "Rel_Shutter_2_Open", "Rel_Shutter_2_Close"})
        Me.Def_Temp_Weather_In_ActiveRelay1.Location = New System.Drawing.Point(150, 141)
        Me.Def_Temp_Weather_In_ActiveRelay1.Name = "Def_Temp_Weather_In_ActiveRelay1"
        Me.Def_Temp_Weather_In_ActiveRelay1.Size = New System.Drawing.Size(54, 21)
        Me.Def_Temp_Weather_In_ActiveRelay1.TabIndex = 3
        Me.Def_Temp_Weather_In_ActiveRelay1.Text = "none"
        '
        'Def_Temp_Hum_ActiveRelay2
        '
        Me.Def_Temp_Hum_ActiveRelay2.FormattingEnabled = True
        Me.Def_Temp_Hum_ActiveRelay2.Items.AddRange(New Object() {"none", "CCD", "Light", "Fan", "Rel1", "Rel2", "Rel3", "Rel4", "Rel_Shutter_1_Open", "Rel_Shutter_1_Close", "Rel_Shutter_2_Open", "Rel_Shutter_2_Close"})
        Me.Def_Temp_Hum_ActiveRelay2.Location = New System.Drawing.Point(210, 113)
        Me.Def_Temp_Hum_ActiveRelay2.Name = "Def_Temp_Hum_ActiveRelay2"
        Me.Def_Temp_Hum_ActiveRelay2.Size = New System.Drawing.Size(54, 21)
        Me.Def_Temp_Hum_ActiveRelay2.TabIndex = 3
        Me.Def_Temp_Hum_ActiveRelay2.Text = "none"
        '
        'Def_Temp_Hum_ActiveRelay1
        '
        Me.Def_Temp_Hum_ActiveRelay1.FormattingEnabled = True
        Me.Def_Temp_Hum_ActiveRelay1.Items.AddRange(New Object() {"none", "CCD", "Light", "Fan", "Rel1", "Rel2", "Rel3", "Rel4", "Rel_Shutter_1_Open", "Rel_Shutter_1_Close", "Rel_Shutter_2_Open", "Rel_Shutter_2_Close"})
        Me.Def_Temp_Hum_ActiveRelay1.Location = New System.Drawing.Point(150, 113)
        Me.Def_Temp_Hum_ActiveRelay1.Name = "Def_Temp_Hum_ActiveRelay1"
        Me.Def_Temp_Hum_ActiveRelay1.Size = New System.Drawing.Size(54, 21)
        Me.Def_Temp_Hum_ActiveRelay1.TabIndex = 3
        Me.Def_Temp_Hum_ActiveRelay1.Text = "none"
        '
        'Def_Temp_Out_ActiveRelay2
        '
        Me.Def_Temp_Out_ActiveRelay2.FormattingEnabled = True
        Me.Def_Temp_Out_ActiveRelay2.Items.AddRange(New Object() {"none", "CCD", "Light", "Fan", "Rel1", "Rel2", "Rel3", "Rel4", "Rel_Shutter_1_Open", "Rel_Shutter_1_Close", "Rel_Shutter_2_Open", "Rel_Shutter_2_Close"})
        Me.Def_Temp_Out_ActiveRelay2.Location = New System.Drawing.Point(210, 87)
        Me.Def_Temp_Out_ActiveRelay2.Name = "Def_Temp_Out_ActiveRelay2"
        Me.Def_Temp_Out_ActiveRelay2.Size = New System.Drawing.Size(54, 21)
        Me.Def_Temp_Out_ActiveRelay2.TabIndex = 3
        Me.Def_Temp_Out_ActiveRelay2.Text = "none"
        '
        'Def_Temp_Out_ActiveRelay1
        '
        Me.Def_Temp_Out_ActiveRelay1.FormattingEnabled = True
        Me.Def_Temp_Out_ActiveRelay1.Items.AddRange(New Object() {"none", "CCD", "Light", "Fan", "Rel1", "Rel2", "Rel3", "Rel4", "Rel_Shutter_1_Open", "Rel_Shutter_1_Close", "Rel_Shutter_2_Open", "Rel_Shutter_2_Close"})
        Me.Def_Temp_Out_ActiveRelay1.Location = New System.Drawing.Point(150, 87)
        Me.Def_Temp_Out_ActiveRelay1.Name = "Def_Temp_Out_ActiveRelay1"
        Me.Def_Temp_Out_ActiveRelay1.Size = New System.Drawing.Size(54, 21)
        Me.Def_Temp_Out_ActiveRelay1.TabIndex = 3
        Me.Def_Temp_Out_ActiveRelay1.Text = "none"
        Me.ToolTip1.SetToolTip(Me.Def_Temp_Out_ActiveRelay1, "Select relay name, or set this  parameter to ""none"" for disable this function")
        '
        'Def_Temp_In_ActiveRelay2
        '
        Me.Def_Temp_In_ActiveRelay2.FormattingEnabled = True
        Me.Def_Temp_In_ActiveRelay2.Items.AddRange(New Object() {"none", "CCD", "Light", "Fan", "Rel1", "Rel2", "Rel3", "Rel4", "Rel_Shutter_1_Open", "Rel_Shutter_1_Close", "Rel_Shutter_2_Open", "Rel_Shutter_2_Close"})
        Me.Def_Temp_In_ActiveRelay2.Location = New System.Drawing.Point(210, 60)
        Me.Def_Temp_In_ActiveRelay2.Name = "Def_Temp_In_ActiveRelay2"
        Me.Def_Temp_In_ActiveRelay2.Size = New System.Drawing.Size(54, 21)
        Me.Def_Temp_In_ActiveRelay2.TabIndex = 2
        Me.Def_Temp_In_ActiveRelay2.Text = "none"
        '
        'Def_Temp_In_ActiveRelay1
        '
        Me.Def_Temp_In_ActiveRelay1.FormattingEnabled = True
        Me.Def_Temp_In_ActiveRelay1.Items.AddRange(New Object() {"none", "CCD", "Light", "Fan", "Rel1", "Rel2", "Rel3", "Rel4", "Rel_Shutter_1_Open", "Rel_Shutter_1_Close", "Rel_Shutter_2_Open", "Rel_Shutter_2_Close"})
        Me.Def_Temp_In_ActiveRelay1.Location = New System.Drawing.Point(150, 60)
        Me.Def_Temp_In_ActiveRelay1.Name = "Def_Temp_In_ActiveRelay1"
        Me.Def_Temp_In_ActiveRelay1.Size = New System.Drawing.Size(54, 21)
        Me.Def_Temp_In_ActiveRelay1.TabIndex = 2
        Me.Def_Temp_In_ActiveRelay1.Text = "none"
        Me.ToolTip1.SetToolTip(Me.Def_Temp_In_ActiveRelay1, "Select relay name, or set this  parameter to ""none"" for disable this function")
        '
        'Weather
        '
        Me.Weather.Controls.Add(Me.GroupBox5)
        Me.Weather.Controls.Add(Me.GroupBox9)
        Me.Weather.Controls.Add(Me.GroupBox1)
        Me.Weather.Controls.Add(Me.GroupBox_WeatherStation)
        Me.Weather.Controls.Add(Me.GroupBox_CloudSensor)
        Me.HelpProvider1.SetHelpKeyword(Me.Weather, "790")
        Me.HelpProvider1.SetHelpNavigator(Me.Weather, System.Windows.Forms.HelpNavigator.TopicId)
        Me.Weather.Location = New System.Drawing.Point(4, 22)
        Me.Weather.Name = "Weather"
        Me.HelpProvider1.SetShowHelp(Me.Weather, True)
        Me.Weather.Size = New System.Drawing.Size(422, 461)
        Me.Weather.TabIndex = 5
        Me.Weather.Text = "Weather"
        Me.Weather.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Def_Weather_AutoClouseShutter_On_Unsafe_State)
        Me.GroupBox5.Location = New System.Drawing.Point(9, 14)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(140, 97)
        Me.GroupBox5.TabIndex = 88
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "AAG Cloud Weather Safe"
        '
        'Def_Weather_AutoClouseShutter_On_Unsafe_State
        '
        Me.Def_Weather_AutoClouseShutter_On_Unsafe_State.AutoSize = True
        Me.Def_Weather_AutoClouseShutter_On_Unsafe_State.Location = New System.Drawing.Point(9, 21)
        Me.Def_Weather_AutoClouseShutter_On_Unsafe_State.Name = "Def_Weather_AutoClouseShutter_On_Unsafe_State"
        Me.Def_Weather_AutoClouseShutter_On_Unsafe_State.Size = New System.Drawing.Size(120, 30)
        Me.Def_Weather_AutoClouseShutter_On_Unsafe_State.TabIndex = 0
        Me.Def_Weather_AutoClouseShutter_On_Unsafe_State.Text = "Auto Close Shutter  " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "on Unsafe State"
        Me.Def_Weather_AutoClouseShutter_On_Unsafe_State.UseVisualStyleBackColor = True
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.Def_Weather_GoToBadWeatherCounter_Max)
        Me.GroupBox9.Controls.Add(Me.Label146)
        Me.GroupBox9.Controls.Add(Me.Label100)
        Me.GroupBox9.Controls.Add(Me.Def_WeatherMidWindSpeed)
        Me.GroupBox9.Controls.Add(Me.Def_WeatherHiWindSpeed)
        Me.GroupBox9.Controls.Add(Me.Label98)
        Me.GroupBox9.Controls.Add(Me.Label97)
        Me.GroupBox9.Controls.Add(Me.Def_WeatherScanInterval)
        Me.GroupBox9.Controls.Add(Me.Label96)
        Me.GroupBox9.Location = New System.Drawing.Point(164, 14)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(234, 98)
        Me.GroupBox9.TabIndex = 87
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "Bad Weather Sensor"
        '
        'Def_Weather_GoToBadWeatherCounter_Max
        '
        Me.Def_Weather_GoToBadWeatherCounter_Max.Location = New System.Drawing.Point(149, 43)
        Me.Def_Weather_GoToBadWeatherCounter_Max.Mask = "##"
        Me.Def_Weather_GoToBadWeatherCounter_Max.Name = "Def_Weather_GoToBadWeatherCounter_Max"
        Me.Def_Weather_GoToBadWeatherCounter_Max.Size = New System.Drawing.Size(43, 20)
        Me.Def_Weather_GoToBadWeatherCounter_Max.TabIndex = 85
        Me.Def_Weather_GoToBadWeatherCounter_Max.Text = "5"
        Me.ToolTip1.SetToolTip(Me.Def_Weather_GoToBadWeatherCounter_Max, "MaxBad Weather Count befor shutter close")
        '
        'Label146
        '
        Me.Label146.AutoSize = True
        Me.Label146.Location = New System.Drawing.Point(6, 46)
        Me.Label146.Name = "Label146"
        Me.Label146.Size = New System.Drawing.Size(133, 13)
        Me.Label146.TabIndex = 84
        Me.Label146.Text = "Bad Weather Counter Max"
        '
        'Label100
        '
        Me.Label100.AutoSize = True
        Me.Label100.Location = New System.Drawing.Point(201, 68)
        Me.Label100.Name = "Label100"
        Me.Label100.Size = New System.Drawing.Size(32, 13)
        Me.Label100.TabIndex = 83
        Me.Label100.Text = "km/h"
        '
        'Def_WeatherMidWindSpeed
        '
        Me.Def_WeatherMidWindSpeed.Location = New System.Drawing.Point(108, 65)
        Me.Def_WeatherMidWindSpeed.Mask = "###"
        Me.Def_WeatherMidWindSpeed.Name = "Def_WeatherMidWindSpeed"
        Me.Def_WeatherMidWindSpeed.Size = New System.Drawing.Size(37, 20)
        Me.Def_WeatherMidWindSpeed.TabIndex = 82
        Me.Def_WeatherMidWindSpeed.Text = "5"
        '
        'Def_WeatherHiWindSpeed
        '
        Me.Def_WeatherHiWindSpeed.Location = New System.Drawing.Point(149, 65)
        Me.Def_WeatherHiWindSpeed.Mask = "###"
        Me.Def_WeatherHiWindSpeed.Name = "Def_WeatherHiWindSpeed"
        Me.Def_WeatherHiWindSpeed.Size = New System.Drawing.Size(43, 20)
        Me.Def_WeatherHiWindSpeed.TabIndex = 81
        Me.Def_WeatherHiWindSpeed.Text = "40"
        '
        'Label98
        '
        Me.Label98.AutoSize = True
        Me.Label98.Location = New System.Drawing.Point(6, 68)
        Me.Label98.Name = "Label98"
        Me.Label98.Size = New System.Drawing.Size(96, 13)
        Me.Label98.TabIndex = 79
        Me.Label98.Text = "Lo/Hi Wind Speed"
        '
        'Label97
        '
        Me.Label97.AutoSize = True
        Me.Label97.Location = New System.Drawing.Point(201, 24)
        Me.Label97.Name = "Label97"
        Me.Label97.Size = New System.Drawing.Size(12, 13)
        Me.Label97.TabIndex = 78
        Me.Label97.Text = "s"
        '
        'Def_WeatherScanInterval
        '
        Me.Def_WeatherScanInterval.Location = New System.Drawing.Point(149, 21)
        Me.Def_WeatherScanInterval.Mask = "###"
        Me.Def_WeatherScanInterval.Name = "Def_WeatherScanInterval"
        Me.Def_WeatherScanInterval.Size = New System.Drawing.Size(43, 20)
        Me.Def_WeatherScanInterval.TabIndex = 77
        Me.Def_WeatherScanInterval.Text = "10"
        Me.ToolTip1.SetToolTip(Me.Def_WeatherScanInterval, "Frequency of check wether station")
        '
        'Label96
        '
        Me.Label96.AutoSize = True
        Me.Label96.Location = New System.Drawing.Point(6, 21)
        Me.Label96.Name = "Label96"
        Me.Label96.Size = New System.Drawing.Size(114, 13)
        Me.Label96.TabIndex = 76
        Me.Label96.Text = "Weather Scan Interval"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Def_Weather_SQM_Type)
        Me.GroupBox1.Controls.Add(Me.Label147)
        Me.GroupBox1.Controls.Add(Me.Def_Weather_SQM_Status_FileName)
        Me.GroupBox1.Controls.Add(Me.Button_Select_SQM_Status_FileName)
        Me.GroupBox1.Controls.Add(Me.Label152)
        Me.GroupBox1.Location = New System.Drawing.Point(9, 339)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(389, 66)
        Me.GroupBox1.TabIndex = 86
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Sky Quality Meter"
        '
        'Def_Weather_SQM_Type
        '
        Me.Def_Weather_SQM_Type.FormattingEnabled = True
        Me.Def_Weather_SQM_Type.Items.AddRange(New Object() {"none", "SQM", "SQM Reader 2", "EMA"})
        Me.Def_Weather_SQM_Type.Location = New System.Drawing.Point(140, 11)
        Me.Def_Weather_SQM_Type.Name = "Def_Weather_SQM_Type"
        Me.Def_Weather_SQM_Type.Size = New System.Drawing.Size(117, 21)
        Me.Def_Weather_SQM_Type.TabIndex = 75
        '
        'Label147
        '
        Me.Label147.AutoSize = True
        Me.Label147.Location = New System.Drawing.Point(9, 16)
        Me.Label147.Name = "Label147"
        Me.Label147.Size = New System.Drawing.Size(58, 13)
        Me.Label147.TabIndex = 74
        Me.Label147.Text = "SQM Type"
        '
        'Def_Weather_SQM_Status_FileName
        '
        Me.Def_Weather_SQM_Status_FileName.Location = New System.Drawing.Point(139, 39)
        Me.Def_Weather_SQM_Status_FileName.Name = "Def_Weather_SQM_Status_FileName"
        Me.Def_Weather_SQM_Status_FileName.Size = New System.Drawing.Size(225, 20)
        Me.Def_Weather_SQM_Status_FileName.TabIndex = 72
        Me.ToolTip1.SetToolTip(Me.Def_Weather_SQM_Status_FileName, "If empty then dont use SQM")
        '
        'Button_Select_SQM_Status_FileName
        '
        Me.Button_Select_SQM_Status_FileName.BackgroundImage = My.Resources.Resources.ArrowRight
        Me.Button_Select_SQM_Status_FileName.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_Select_SQM_Status_FileName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button_Select_SQM_Status_FileName.Location = New System.Drawing.Point(366, 41)
        Me.Button_Select_SQM_Status_FileName.Margin = New System.Windows.Forms.Padding(5)
        Me.Button_Select_SQM_Status_FileName.Name = "Button_Select_SQM_Status_FileName"
        Me.Button_Select_SQM_Status_FileName.Size = New System.Drawing.Size(16, 16)
        Me.Button_Select_SQM_Status_FileName.TabIndex = 73
        Me.ToolTip1.SetToolTip(Me.Button_Select_SQM_Status_FileName, "Select Boltwood log directory name")
        Me.Button_Select_SQM_Status_FileName.UseVisualStyleBackColor = True
        '
        'Label152
        '
        Me.Label152.AutoSize = True
        Me.Label152.Location = New System.Drawing.Point(7, 36)
        Me.Label152.Name = "Label152"
        Me.Label152.Size = New System.Drawing.Size(93, 26)
        Me.Label152.TabIndex = 71
        Me.Label152.Text = "Sky Quality Meter " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Status File Name"
        '
        'GroupBox_WeatherStation
        '
        Me.GroupBox_WeatherStation.Controls.Add(Me.Def_Weather_CurrentData_FileName)
        Me.GroupBox_WeatherStation.Controls.Add(Me.Label92)
        Me.GroupBox_WeatherStation.Controls.Add(Me.Button_Select_Current_Wether_FileName)
        Me.GroupBox_WeatherStation.Controls.Add(Me.Def_Weather_StationType)
        Me.GroupBox_WeatherStation.Controls.Add(Me.Label93)
        Me.GroupBox_WeatherStation.Location = New System.Drawing.Point(8, 118)
        Me.GroupBox_WeatherStation.Name = "GroupBox_WeatherStation"
        Me.GroupBox_WeatherStation.Size = New System.Drawing.Size(390, 77)
        Me.GroupBox_WeatherStation.TabIndex = 73
        Me.GroupBox_WeatherStation.TabStop = False
        Me.GroupBox_WeatherStation.Text = "Weather Station"
        '
        'Def_Weather_CurrentData_FileName
        '
        Me.Def_Weather_CurrentData_FileName.Location = New System.Drawing.Point(140, 46)
        Me.Def_Weather_CurrentData_FileName.Name = "Def_Weather_CurrentData_FileName"
        Me.Def_Weather_CurrentData_FileName.Size = New System.Drawing.Size(225, 20)
        Me.Def_Weather_CurrentData_FileName.TabIndex = 6
        '
        'Label92
        '
        Me.Label92.AutoSize = True
        Me.Label92.Location = New System.Drawing.Point(7, 43)
        Me.Label92.Name = "Label92"
        Me.Label92.Size = New System.Drawing.Size(85, 26)
        Me.Label92.TabIndex = 5
        Me.Label92.Text = "Current Weather" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Data File Name" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Button_Select_Current_Wether_FileName
        '
        Me.Button_Select_Current_Wether_FileName.BackgroundImage = My.Resources.Resources.ArrowRight
        Me.Button_Select_Current_Wether_FileName.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_Select_Current_Wether_FileName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button_Select_Current_Wether_FileName.Location = New System.Drawing.Point(367, 48)
        Me.Button_Select_Current_Wether_FileName.Margin = New System.Windows.Forms.Padding(5)
        Me.Button_Select_Current_Wether_FileName.Name = "Button_Select_Current_Wether_FileName"
        Me.Button_Select_Current_Wether_FileName.Size = New System.Drawing.Size(16, 16)
        Me.Button_Select_Current_Wether_FileName.TabIndex = 66
        Me.ToolTip1.SetToolTip(Me.Button_Select_Current_Wether_FileName, "Select current weather station data fie name")
        Me.Button_Select_Current_Wether_FileName.UseVisualStyleBackColor = True
        '
        'Def_Weather_StationType
        '
        Me.Def_Weather_StationType.FormattingEnabled = True
        Me.Def_Weather_StationType.Items.AddRange(New Object() {"None", "Heavy Weather", "HeavyWeather PRO WS 2800", "Boltwood Cloud Sensor", "AAG CloudWatcher", "Davis Vantage Pro", "Sirene", "Virtual Weather Station", "Sentinel Weather Station", "Cumulus", "Weather Display", "EMA"})
        Me.Def_Weather_StationType.Location = New System.Drawing.Point(140, 19)
        Me.Def_Weather_StationType.Name = "Def_Weather_StationType"
        Me.Def_Weather_StationType.Size = New System.Drawing.Size(225, 21)
        Me.Def_Weather_StationType.TabIndex = 8
        Me.Def_Weather_StationType.Text = "None"
        Me.ToolTip1.SetToolTip(Me.Def_Weather_StationType, "Select weather station type")
        '
        'Label93
        '
        Me.Label93.AutoSize = True
        Me.Label93.Location = New System.Drawing.Point(10, 22)
        Me.Label93.Name = "Label93"
        Me.Label93.Size = New System.Drawing.Size(111, 13)
        Me.Label93.TabIndex = 7
        Me.Label93.Text = "Weather Station Type"
        '
        'GroupBox_CloudSensor
        '
        Me.GroupBox_CloudSensor.Controls.Add(Me.Def_Weather_Boltwood_CloudSensor_Log_Directory)
        Me.GroupBox_CloudSensor.Controls.Add(Me.Button_Select_Boltwood_Log_Directory)
        Me.GroupBox_CloudSensor.Controls.Add(Me.Def_Weather_Current_Sky_Condition_Log_Filename)
        Me.GroupBox_CloudSensor.Controls.Add(Me.Label94)
        Me.GroupBox_CloudSensor.Controls.Add(Me.Label90)
        Me.GroupBox_CloudSensor.Controls.Add(Me.Def_Weather_AllSky_Camera_Ip_Address)
        Me.GroupBox_CloudSensor.Controls.Add(Me.Button_Select_CloudSensor_Status_FileName)
        Me.GroupBox_CloudSensor.Controls.Add(Me.Label91)
        Me.GroupBox_CloudSensor.Controls.Add(Me.Def_Weather_CloudSensor_Type)
        Me.GroupBox_CloudSensor.Controls.Add(Me.Label95)
        Me.GroupBox_CloudSensor.Location = New System.Drawing.Point(9, 198)
        Me.GroupBox_CloudSensor.Name = "GroupBox_CloudSensor"
        Me.GroupBox_CloudSensor.Size = New System.Drawing.Size(389, 135)
        Me.GroupBox_CloudSensor.TabIndex = 72
        Me.GroupBox_CloudSensor.TabStop = False
        Me.GroupBox_CloudSensor.Text = "Cloud Sensor Config"
        '
        'Def_Weather_Boltwood_CloudSensor_Log_Directory
        '
        Me.Def_Weather_Boltwood_CloudSensor_Log_Directory.Location = New System.Drawing.Point(139, 104)
        Me.Def_Weather_Boltwood_CloudSensor_Log_Directory.Name = "Def_Weather_Boltwood_CloudSensor_Log_Directory"
        Me.Def_Weather_Boltwood_CloudSensor_Log_Directory.Size = New System.Drawing.Size(226, 20)
        Me.Def_Weather_Boltwood_CloudSensor_Log_Directory.TabIndex = 69
        '
        'Button_Select_Boltwood_Log_Directory
        '
        Me.Button_Select_Boltwood_Log_Directory.BackgroundImage = My.Resources.Resources.ArrowRight
        Me.Button_Select_Boltwood_Log_Directory.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_Select_Boltwood_Log_Directory.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button_Select_Boltwood_Log_Directory.Location = New System.Drawing.Point(367, 108)
        Me.Button_Select_Boltwood_Log_Directory.Margin = New System.Windows.Forms.Padding(5)
        Me.Button_Select_Boltwood_Log_Directory.Name = "Button_Select_Boltwood_Log_Directory"
        Me.Button_Select_Boltwood_Log_Directory.Size = New System.Drawing.Size(16, 16)
        Me.Button_Select_Boltwood_Log_Directory.TabIndex = 70
        Me.ToolTip1.SetToolTip(Me.Button_Select_Boltwood_Log_Directory, "Select Boltwood log directory name")
        Me.Button_Select_Boltwood_Log_Directory.UseVisualStyleBackColor = True
        '
        'Def_Weather_Current_Sky_Condition_Log_Filename
        '
        Me.Def_Weather_Current_Sky_Condition_Log_Filename.Location = New System.Drawing.Point(139, 75)
        Me.Def_Weather_Current_Sky_Condition_Log_Filename.Name = "Def_Weather_Current_Sky_Condition_Log_Filename"
        Me.Def_Weather_Current_Sky_Condition_Log_Filename.Size = New System.Drawing.Size(226, 20)
        Me.Def_Weather_Current_Sky_Condition_Log_Filename.TabIndex = 4
        '
        'Label94
        '
        Me.Label94.AutoSize = True
        Me.Label94.Location = New System.Drawing.Point(8, 101)
        Me.Label94.Name = "Label94"
        Me.Label94.Size = New System.Drawing.Size(117, 26)
        Me.Label94.TabIndex = 68
        Me.Label94.Text = "Boltwood Cloud Sensor" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Log Directory" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Label90
        '
        Me.Label90.AutoSize = True
        Me.Label90.Location = New System.Drawing.Point(6, 44)
        Me.Label90.Name = "Label90"
        Me.Label90.Size = New System.Drawing.Size(109, 26)
        Me.Label90.TabIndex = 0
        Me.Label90.Text = "Cloud Sensor Camera" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "IP Address"
        '
        'Def_Weather_AllSky_Camera_Ip_Address
        '
        Me.Def_Weather_AllSky_Camera_Ip_Address.Location = New System.Drawing.Point(139, 45)
        Me.Def_Weather_AllSky_Camera_Ip_Address.Name = "Def_Weather_AllSky_Camera_Ip_Address"
        Me.Def_Weather_AllSky_Camera_Ip_Address.Size = New System.Drawing.Size(226, 20)
        Me.Def_Weather_AllSky_Camera_Ip_Address.TabIndex = 1
        Me.Def_Weather_AllSky_Camera_Ip_Address.Text = "http://203.0.113.10/Jpeg/CamImg.jpg"
        '
        'Button_Select_CloudSensor_Status_FileName
        '
        Me.Button_Select_CloudSensor_Status_FileName.BackgroundImage = My.Resources.Resources.ArrowRight
        Me.Button_Select_CloudSensor_Status_FileName.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_Select_CloudSensor_Status_FileName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button_Select_CloudSensor_Status_FileName.Location = New System.Drawing.Point(367, 75)
        Me.Button_Select_CloudSensor_Status_FileName.Margin = New System.Windows.Forms.Padding(5)
        Me.Button_Select_CloudSensor_Status_FileName.Name = "Button_Select_CloudSensor_Status_FileName"
        Me.Button_Select_CloudSensor_Status_FileName.Size = New System.Drawing.Size(16, 16)
        Me.Button_Select_CloudSensor_Status_FileName.TabIndex = 65
        Me.ToolTip1.SetToolTip(Me.Button_Select_CloudSensor_Status_FileName, "Select current MiveVia CloudSensor status file")
        Me.Button_Select_CloudSensor_Status_FileName.UseVisualStyleBackColor = True
        '
        'Label91
        '
        Me.Label91.AutoSize = True
        Me.Label91.Location = New System.Drawing.Point(6, 72)
        Me.Label91.Name = "Label91"
        Me.Label91.Size = New System.Drawing.Size(110, 26)
        Me.Label91.TabIndex = 3
        Me.Label91.Text = "Current Cloud Sensor " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Status File Name" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Def_Weather_CloudSensor_Type
        '
        Me.Def_Weather_CloudSensor_Type.FormattingEnabled = True
        Me.Def_Weather_CloudSensor_Type.Items.AddRange(New Object() {"None", "MiveVia Cloud Sensor", "Boltwood Cloud Sensor", "AAG CloudWatcher", "EMA"})
        Me.Def_Weather_CloudSensor_Type.Location = New System.Drawing.Point(140, 15)
        Me.Def_Weather_CloudSensor_Type.Name = "Def_Weather_CloudSensor_Type"
        Me.Def_Weather_CloudSensor_Type.Size = New System.Drawing.Size(225, 21)
        Me.Def_Weather_CloudSensor_Type.TabIndex = 74
        Me.Def_Weather_CloudSensor_Type.Text = "None"
        Me.ToolTip1.SetToolTip(Me.Def_Weather_CloudSensor_Type, "Select weather station type")
        '
        'Label95
        '
        Me.Label95.AutoSize = True
        Me.Label95.Location = New System.Drawing.Point(6, 15)
        Me.Label95.Name = "Label95"
        Me.Label95.Size = New System.Drawing.Size(70, 26)
        Me.Label95.TabIndex = 75
        Me.Label95.Text = "Cloud Sensor" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Station Type"
        '
        'Relays
        '
        Me.Relays.Controls.Add(Me.GroupBox_RelaysRole)
        Me.Relays.Controls.Add(Me.GroupBox_RelaysName)
        Me.HelpProvider1.SetHelpKeyword(Me.Relays, "460")
        Me.HelpProvider1.SetHelpNavigator(Me.Relays, System.Windows.Forms.HelpNavigator.TopicId)
    End Sub

End Class
