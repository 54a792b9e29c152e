Option Strict Off
Option Explicit On

Imports ASCOM.SolraVex.DCMlib
Imports ASCOM.Utilities
Imports ASCOM.DeviceInterface
Imports ASCOM.Astrometry

Partial Public Class MiveViaMain
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Button_Shuter_1_On = New System.Windows.Forms.Button()
        Me.ButtonCW = New System.Windows.Forms.Button()
        Me.ButtonCCW = New System.Windows.Forms.Button()
        Me.ButtonPark = New System.Windows.Forms.Button()
        Me.ButtonSyncScope = New System.Windows.Forms.Button()
        Me.ButtonHome = New System.Windows.Forms.Button()
        Me.Button_Shuter_1_Off = New System.Windows.Forms.Button()
        Me.TelescopeAlt = New System.Windows.Forms.Label()
        Me.LabelCurrentDomePosition = New System.Windows.Forms.Label()
        Me.ButtonGoTo = New System.Windows.Forms.Button()
        Me.DomeMoveDirection = New System.Windows.Forms.Label()
        Me.button_Config = New System.Windows.Forms.Button()
        Me.Sensor5_Label = New System.Windows.Forms.Label()
        Me.Sensor4_Label = New System.Windows.Forms.Label()
        Me.Sensor3_Label = New System.Windows.Forms.Label()
        Me.Sensor1_Label = New System.Windows.Forms.Label()
        Me.Sensor5 = New System.Windows.Forms.CheckBox()
        Me.Sensor4 = New System.Windows.Forms.CheckBox()
        Me.Sensor3 = New System.Windows.Forms.CheckBox()
        Me.Sensor1 = New System.Windows.Forms.CheckBox()
        Me.ButtonSkyTrack = New System.Windows.Forms.Button()
        Me.DomeActionLabel = New System.Windows.Forms.Label()
        Me.Label_Shutter_1_State_Txt = New System.Windows.Forms.Label()
        Me.Button_Shuter_1_Stop = New System.Windows.Forms.Button()
        Me.LabelDomeGoToPosition = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ButtonExit = New System.Windows.Forms.Button()
        Me.ButtonDomeStop = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Button_Restart_USB_Card = New System.Windows.Forms.Button()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Label_Shutter_2_State_Txt = New System.Windows.Forms.Label()
        Me.Label_Mode = New System.Windows.Forms.Label()
        Me.GroupBox_Telescope_Position = New System.Windows.Forms.GroupBox()
        Me.Scope_Pier_Side = New System.Windows.Forms.Label()
        Me.Button_DomeMap = New System.Windows.Forms.Button()
        Me.Telescope_Status = New System.Windows.Forms.Label()
        Me.ButtonTelescopePark = New System.Windows.Forms.Button()
        Me.ButtonTelescopeHome = New System.Windows.Forms.Button()
        Me.ButtonTelescopeConnect = New System.Windows.Forms.Button()
        Me.TelescopeDec = New System.Windows.Forms.Label()
        Me.TelescopeRa = New System.Windows.Forms.Label()
        Me.TelescopeAz = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.PictureBox_ShutterLink = New System.Windows.Forms.PictureBox()
        Me.Label_AtPark = New System.Windows.Forms.Label()
        Me.Label_AtHome = New System.Windows.Forms.Label()
        Me.CurrentScriptName = New System.Windows.Forms.Label()
        Me.Button_REL4 = New System.Windows.Forms.Button()
        Me.Button_REL3 = New System.Windows.Forms.Button()
        Me.Button_REL2 = New System.Windows.Forms.Button()
        Me.Button_REL1 = New System.Windows.Forms.Button()
        Me.ButtonOnOff_All = New System.Windows.Forms.Button()
        Me.Ico_Telescope = New System.Windows.Forms.PictureBox()
        Me.Ico_CCD = New System.Windows.Forms.PictureBox()
        Me.Ico_Light = New System.Windows.Forms.PictureBox()
        Me.Ico_Fan = New System.Windows.Forms.PictureBox()
        Me.DomeModeLabelSmallSize = New System.Windows.Forms.Label()
        Me.Label_Wind = New System.Windows.Forms.Label()
        Me.ButtonTopMost = New System.Windows.Forms.Button()
        Me.ButtonMinMaxInterface = New System.Windows.Forms.Button()
        Me.CheckBox_Map_Standard = New System.Windows.Forms.CheckBox()
        Me.Label_MapPointStatus = New System.Windows.Forms.Label()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.Sensor7 = New System.Windows.Forms.CheckBox()
        Me.Sensor6 = New System.Windows.Forms.CheckBox()
        Me.Sensor7_Label = New System.Windows.Forms.Label()
        Me.Sensor6_Label = New System.Windows.Forms.Label()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ButtonDerotate = New System.Windows.Forms.Button()
        Me.CurrentDomeGoToPosition = New System.Windows.Forms.ComboBox()
        Me.ScriptName = New System.Windows.Forms.ComboBox()
        Me.ScriptRichTextBox = New System.Windows.Forms.RichTextBox()
        Me.ComboBox_Script_Command = New System.Windows.Forms.ComboBox()
        Me.ComboBoxScript_Parameter1 = New System.Windows.Forms.ComboBox()
        Me.ComboBoxScript_Parameter2 = New System.Windows.Forms.ComboBox()
        Me.GroupBox20 = New System.Windows.Forms.GroupBox()
        Me.GroupBox_Shutter_1_Sensors = New System.Windows.Forms.GroupBox()
        Me.Label_Shutter_1_Counter_MaxValue = New System.Windows.Forms.Label()
        Me.Button_Shutter_1_Angle_GoTo = New System.Windows.Forms.Button()
        Me.Label_Shutter_1_Counter_Value = New System.Windows.Forms.Label()
        Me.Shutter_1_Counter_Reset = New System.Windows.Forms.Button()
        Me.Label_Shutter_1_Counter_Value_In_Degree = New System.Windows.Forms.Label()
        Me.Shutter_1_Angle_GoTo = New System.Windows.Forms.TextBox()
        Me.GroupBox_Shutter_2_Sensors = New System.Windows.Forms.GroupBox()
        Me.Shutter_2_Angle_GoTo = New System.Windows.Forms.TextBox()
        Me.Label_Shutter_2_Counter_MaxValue = New System.Windows.Forms.Label()
        Me.Label_Shutter_2_Counter_Value = New System.Windows.Forms.Label()
        Me.Shutter_2_Counter_Reset = New System.Windows.Forms.Button()
        Me.Label_Shutter_2_Counter_Value_In_Degree = New System.Windows.Forms.Label()
        Me.Button_Shutter_2_Angle_GoTo = New System.Windows.Forms.Button()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label_Shutter_1_Position_In_Degree = New System.Windows.Forms.Label()
        Me.Button_Shutter_2_On = New System.Windows.Forms.Button()
        Me.Button_Shutter_2_Off = New System.Windows.Forms.Button()
        Me.Button_Shuter_2_Stop = New System.Windows.Forms.Button()
        Me.Label_Shutter_2_Position_In_Degree = New System.Windows.Forms.Label()
        Me.Oposite_Position = New System.Windows.Forms.CheckBox()
        Me.ButtonWindSync = New System.Windows.Forms.Button()
        Me.Button_ENC_GoTo = New System.Windows.Forms.Button()
        Me.Button_ASCOM_Shutter_Close = New System.Windows.Forms.Button()
        Me.Button_ASCOM_Shutter_Stop = New System.Windows.Forms.Button()
        Me.Button_ASCOM_Shutter_Open = New System.Windows.Forms.Button()
        Me.Button_Weather_Protect = New System.Windows.Forms.Button()
        Me.Button_PowerOnOff = New System.Windows.Forms.Button()
        Me.GoTo_Encoder_Value = New System.Windows.Forms.TextBox()
        Me.PictureBox_Rain = New System.Windows.Forms.PictureBox()
        Me.PictureBox_SkyCondition_Small = New System.Windows.Forms.PictureBox()
        Me.PictureBox_Radar = New System.Windows.Forms.PictureBox()
        Me.PictureBox_DomeImage = New System.Windows.Forms.PictureBox()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage_Main = New System.Windows.Forms.TabPage()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.GroupBox_Shutter_2 = New System.Windows.Forms.GroupBox()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.Label_DomeRadar = New System.Windows.Forms.Label()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.GroupBox_Shutter_1 = New System.Windows.Forms.GroupBox()
        Me.TabPage_Sensors = New System.Windows.Forms.TabPage()
        Me.GroupBox16 = New System.Windows.Forms.GroupBox()
        Me.CheckBox_RainSensor = New System.Windows.Forms.CheckBox()
        Me.CheckBox_CloudSensor = New System.Windows.Forms.CheckBox()
        Me.CheckBox_ScopeAtHome = New System.Windows.Forms.CheckBox()
        Me.CheckBox_FreeInput = New System.Windows.Forms.CheckBox()
        Me.CheckBox_ObservSafe = New System.Windows.Forms.CheckBox()
        Me.CheckBox_PowerFailure = New System.Windows.Forms.CheckBox()
        Me.GroupBox15 = New System.Windows.Forms.GroupBox()
        Me.Label_DewPoint = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label_Preassure = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label_Humidity = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label_TemperatureHumSensor = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label_TemperatureOutsideDome = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label_TemperatureInDome = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label_CardBatteryPower = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label_CardInternalPower = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label_ShutterBatteryPower = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label_ShutterInternalPower = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label_ShutterLinkStrength = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox14 = New System.Windows.Forms.GroupBox()
        Me.Label_Ascom_Shutter_Status = New System.Windows.Forms.Label()
        Me.CheckBox_AtPark = New System.Windows.Forms.CheckBox()
        Me.CheckBox_AtHome = New System.Windows.Forms.CheckBox()
        Me.CheckBox_Slaved = New System.Windows.Forms.CheckBox()
        Me.CheckBox_Sleving = New System.Windows.Forms.CheckBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.TabPage_Relays = New System.Windows.Forms.TabPage()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.Label_Relay3 = New System.Windows.Forms.Label()
        Me.Relay4 = New System.Windows.Forms.CheckBox()
        Me.Relay3 = New System.Windows.Forms.CheckBox()
        Me.Label_Relay4 = New System.Windows.Forms.Label()
        Me.GroupBox19 = New System.Windows.Forms.GroupBox()
        Me.Relay_Rel_4 = New System.Windows.Forms.CheckBox()
        Me.Label_Relay10 = New System.Windows.Forms.Label()
        Me.Relay_Rel_3 = New System.Windows.Forms.CheckBox()
        Me.Label_Relay9 = New System.Windows.Forms.Label()
        Me.Relay_Rel_2 = New System.Windows.Forms.CheckBox()
        Me.Label_Relay11 = New System.Windows.Forms.Label()
        Me.Relay_Rel_1 = New System.Windows.Forms.CheckBox()
        Me.Label_Relay12 = New System.Windows.Forms.Label()
        Me.GroupBox18 = New System.Windows.Forms.GroupBox()
        Me.Relay_Scope = New System.Windows.Forms.CheckBox()
        Me.Relay_CCD = New System.Windows.Forms.CheckBox()
        Me.Label_Relay8 = New System.Windows.Forms.Label()
        Me.Relay_Light = New System.Windows.Forms.CheckBox()
        Me.Label_Relay7 = New System.Windows.Forms.Label()
        Me.Label_Relay6 = New System.Windows.Forms.Label()
        Me.Label_Relay5 = New System.Windows.Forms.Label()
        Me.Relay_Fan = New System.Windows.Forms.CheckBox()
        Me.GroupBox17 = New System.Windows.Forms.GroupBox()
        Me.Label_Relay2 = New System.Windows.Forms.Label()
        Me.Relay_Dome_CCW = New System.Windows.Forms.CheckBox()
        Me.Relay_Dome_CW = New System.Windows.Forms.CheckBox()
        Me.Label_Relay1 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Relay14 = New System.Windows.Forms.CheckBox()
        Me.Relay13 = New System.Windows.Forms.CheckBox()
        Me.Label_Relay13 = New System.Windows.Forms.Label()
        Me.Label_Relay14 = New System.Windows.Forms.Label()
        Me.TabPage_Script = New System.Windows.Forms.TabPage()
        Me.Button_Add_Line = New System.Windows.Forms.Button()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.ButtonScript_Save = New System.Windows.Forms.Button()
        Me.Button_ScriptClear = New System.Windows.Forms.Button()
        Me.Button_Script_Run = New System.Windows.Forms.Button()
        Me.TabPage_Weather = New System.Windows.Forms.TabPage()
        Me.GroupBox13 = New System.Windows.Forms.GroupBox()
        Me.Label_DayNightSensorStatus = New System.Windows.Forms.Label()
        Me.Label_CloudSensorData = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label_SwitchStatus = New System.Windows.Forms.Label()
        Me.Label_WindSensorStatus = New System.Windows.Forms.Label()
        Me.Label_RainSensorStatus = New System.Windows.Forms.Label()
        Me.Label_CloudSensorStatus = New System.Windows.Forms.Label()
        Me.Label_Allow_Open_Shutter = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.GroupBox12 = New System.Windows.Forms.GroupBox()
        Me.Label_Hw_Rain = New System.Windows.Forms.Label()
        Me.Label_WeatherStationData = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label_Hw_Preassure = New System.Windows.Forms.Label()
        Me.Label_Hw_Dew_Point = New System.Windows.Forms.Label()
        Me.Label_Hw_Outdor_Hum = New System.Windows.Forms.Label()
        Me.Label_HW_Indor_Hum = New System.Windows.Forms.Label()
        Me.Label_Hw_OutDor_Temp = New System.Windows.Forms.Label()
        Me.Label_HW_Indor_Temp = New System.Windows.Forms.Label()
        Me.Label_HW_WindDirection = New System.Windows.Forms.Label()
        Me.Label_HW_WindSpid = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.GroupBox11 = New System.Windows.Forms.GroupBox()
        Me.PictureBox_CurrentSkyImage = New System.Windows.Forms.PictureBox()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.Label_sqmVal = New System.Windows.Forms.Label()
        Me.ProgressBar_GoToBadWeatherCounter = New System.Windows.Forms.ProgressBar()
        Me.PictureBox_SkyCondition = New System.Windows.Forms.PictureBox()
        Me.TabPage_Graph_Select = New System.Windows.Forms.TabPage()
        Me.CheckedListBox_Sel_Graph = New System.Windows.Forms.CheckedListBox()
        Me.TabPage_Graph = New System.Windows.Forms.TabPage()
        Me.Zgc = New ZedGraph.ZedGraphControl()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DomeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SyncWithScopeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.CCWToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CWToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GoToToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HomeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ParkToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.DomeStopToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShutterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShutterOnToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShutterOffToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ShutterStopToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuOnOffAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.ConfigToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_Setup = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem_Scripts = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_RotateLimits = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_MapPoint = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.CheckForNewVersionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DriverRegistrationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ASCOMToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiveViaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VersionHistoryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BackGround_Dome_Command = New System.ComponentModel.BackgroundWorker()
        Me.BackGround_Dome_State = New System.ComponentModel.BackgroundWorker()
        Me.BackGround_Telescope_State = New System.ComponentModel.BackgroundWorker()
        Me.BackGround_Ftp = New System.ComponentModel.BackgroundWorker()
        Me.StatusStrip = New System.Windows.Forms.StatusStrip()
        Me.S_Label_Dome_Counter_Az = New System.Windows.Forms.ToolStripStatusLabel()
        Me.S_Label_Dome_Counter_Rotate = New System.Windows.Forms.ToolStripStatusLabel()
        Me.S_Label_Dome_Command_Progress = New System.Windows.Forms.ToolStripStatusLabel()
        Me.S_Label_Dome_Status_progress = New System.Windows.Forms.ToolStripStatusLabel()
        Me.S_Label_Scope_Status = New System.Windows.Forms.ToolStripStatusLabel()
        Me.S_Label_FTP_Status = New System.Windows.Forms.ToolStripStatusLabel()
        Me.S_Label_Error = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.ButtonScript_Load = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox_Telescope_Position.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.PictureBox_ShutterLink, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Ico_Telescope, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Ico_CCD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Ico_Light, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Ico_Fan, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox20.SuspendLayout()
        Me.GroupBox_Shutter_1_Sensors.SuspendLayout()
        Me.GroupBox_Shutter_2_Sensors.SuspendLayout()
        CType(Me.PictureBox_Rain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_SkyCondition_Small, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_Radar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_DomeImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.TabPage_Main.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox_Shutter_2.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox_Shutter_1.SuspendLayout()
        Me.TabPage_Sensors.SuspendLayout()
        Me.GroupBox16.SuspendLayout()
        Me.GroupBox15.SuspendLayout()
        Me.GroupBox14.SuspendLayout()
        Me.TabPage_Relays.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox19.SuspendLayout()
        Me.GroupBox18.SuspendLayout()
        Me.GroupBox17.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.TabPage_Script.SuspendLayout()
        Me.TabPage_Weather.SuspendLayout()
        Me.GroupBox13.SuspendLayout()
        Me.GroupBox12.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        CType(Me.PictureBox_CurrentSkyImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox10.SuspendLayout()
        CType(Me.PictureBox_SkyCondition, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage_Graph_Select.SuspendLayout()
        Me.TabPage_Graph.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.StatusStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button_Shuter_1_On
        '
        Me.Button_Shuter_1_On.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(238, Byte))
        Me.Button_Shuter_1_On.Location = New System.Drawing.Point(6, 14)
        Me.Button_Shuter_1_On.Name = "Button_Shuter_1_On"
        Me.Button_Shuter_1_On.Size = New System.Drawing.Size(50, 23)
        Me.Button_Shuter_1_On.TabIndex = 0
        Me.Button_Shuter_1_On.Text = "Open"
        Me.ToolTip1.SetToolTip(Me.Button_Shuter_1_On, "Shutter 1 Open")
        Me.Button_Shuter_1_On.UseVisualStyleBackColor = True
        '
        'ButtonCW
        '
        Me.ButtonCW.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(238, Byte))
        Me.ButtonCW.Location = New System.Drawing.Point(94, 16)
        Me.ButtonCW.Name = "ButtonCW"
        Me.ButtonCW.Size = New System.Drawing.Size(43, 23)
        Me.ButtonCW.TabIndex = 2
        Me.ButtonCW.Text = "CW"
        Me.ToolTip1.SetToolTip(Me.ButtonCW, "Rotete dome in CW direction")
        Me.ButtonCW.UseVisualStyleBackColor = True
        '
        'ButtonCCW
        '
        Me.ButtonCCW.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(238, Byte))
        Me.ButtonCCW.Location = New System.Drawing.Point(6, 16)
        Me.ButtonCCW.Name = "ButtonCCW"
        Me.ButtonCCW.Size = New System.Drawing.Size(43, 23)
        Me.ButtonCCW.TabIndex = 1
        Me.ButtonCCW.Text = "CCW"
        Me.ToolTip1.SetToolTip(Me.ButtonCCW, "Rotete dome in CCW direction")
        Me.ButtonCCW.UseVisualStyleBackColor = True
        '
        'ButtonPark
        '
        Me.ButtonPark.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(238, Byte))
        Me.ButtonPark.Location = New System.Drawing.Point(6, 60)
        Me.ButtonPark.Name = "ButtonPark"
        Me.ButtonPark.Size = New System.Drawing.Size(43, 23)
        Me.ButtonPark.TabIndex = 3
        Me.ButtonPark.Text = "Park"
        Me.ToolTip1.SetToolTip(Me.ButtonPark, "Goto Park position")
        Me.ButtonPark.UseVisualStyleBackColor = True
        '
        'ButtonSyncScope
        '
        Me.ButtonSyncScope.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(238, Byte))
        Me.ButtonSyncScope.Location = New System.Drawing.Point(150, 16)
        Me.ButtonSyncScope.Name = "ButtonSyncScope"
        Me.ButtonSyncScope.Size = New System.Drawing.Size(69, 34)
        Me.ButtonSyncScope.TabIndex = 5
        Me.ButtonSyncScope.Text = "Scope Sync OFF"
        Me.ToolTip1.SetToolTip(Me.ButtonSyncScope, "Sync dome position with the telescope." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(similar to ASCOM Slaved function)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "You should press " &
                """Connect Telescope"" button  before select this function." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.ButtonSyncScope.UseVisualStyleBackColor = True
        '
        'ButtonHome
        '
        Me.ButtonHome.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(238, Byte))
        Me.ButtonHome.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.ButtonHome.Location = New System.Drawing.Point(48, 60)
        Me.ButtonHome.Name = "ButtonHome"
        Me.ButtonHome.Size = New System.Drawing.Size(47, 23)
        Me.ButtonHome.TabIndex = 4
        Me.ButtonHome.Text = "Home"
        Me.ToolTip1.SetToolTip(Me.ButtonHome, "Find Home Position")
        Me.ButtonHome.UseVisualStyleBackColor = True
        '
        'Button_Shuter_1_Off
        '
        Me.Button_Shuter_1_Off.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(238, Byte))
        Me.Button_Shuter_1_Off.Location = New System.Drawing.Point(6, 68)
        Me.Button_Shuter_1_Off.Name = "Button_Shuter_1_Off"
        Me.Button_Shuter_1_Off.Size = New System.Drawing.Size(50, 23)
        Me.Button_Shuter_1_Off.TabIndex = 6
        Me.Button_Shuter_1_Off.Text = "Close"
        Me.ToolTip1.SetToolTip(Me.Button_Shuter_1_Off, "Shutter 1 Close")
        Me.Button_Shuter_1_Off.UseVisualStyleBackColor = True
        '
        'TelescopeAlt
        '
        Me.TelescopeAlt.AutoSize = True
        Me.TelescopeAlt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.TelescopeAlt.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TelescopeAlt.Location = New System.Drawing.Point(33, 18)
        Me.TelescopeAlt.Name = "TelescopeAlt"
        Me.TelescopeAlt.Size = New System.Drawing.Size(34, 13)
        Me.TelescopeAlt.TabIndex = 9
        Me.TelescopeAlt.Text = "---.--.--"
        Me.TelescopeAlt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelCurrentDomePosition
        '
        Me.LabelCurrentDomePosition.AutoSize = True
        Me.LabelCurrentDomePosition.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.LabelCurrentDomePosition.ForeColor = System.Drawing.Color.Maroon
        Me.LabelCurrentDomePosition.Location = New System.Drawing.Point(5, 25)
        Me.LabelCurrentDomePosition.Name = "LabelCurrentDomePosition"
        Me.LabelCurrentDomePosition.Size = New System.Drawing.Size(132, 30)
        Me.LabelCurrentDomePosition.TabIndex = 10
        Me.LabelCurrentDomePosition.Text = "000°:00':00''"
        Me.ToolTip1.SetToolTip(Me.LabelCurrentDomePosition, "Dome Position")
        Me.LabelCurrentDomePosition.UseCompatibleTextRendering = True
        '
        'ButtonGoTo
        '
        Me.ButtonGoTo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(238, Byte))
        Me.ButtonGoTo.Location = New System.Drawing.Point(6, 82)
        Me.ButtonGoTo.Name = "ButtonGoTo"
        Me.ButtonGoTo.Size = New System.Drawing.Size(71, 23)
        Me.ButtonGoTo.TabIndex = 12
        Me.ButtonGoTo.Text = "GoTo"
        Me.ToolTip1.SetToolTip(Me.ButtonGoTo, "Doe GoTo Az position described on the right ")
        Me.ButtonGoTo.UseVisualStyleBackColor = True
        '
        'DomeMoveDirection
        '
        Me.DomeMoveDirection.AutoSize = True
        Me.DomeMoveDirection.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.DomeMoveDirection.Location = New System.Drawing.Point(74, 47)
        Me.DomeMoveDirection.Name = "DomeMoveDirection"
        Me.DomeMoveDirection.Size = New System.Drawing.Size(97, 13)
        Me.DomeMoveDirection.TabIndex = 24
        Me.DomeMoveDirection.Text = "Left/Right/Stop"
        Me.DomeMoveDirection.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.DomeMoveDirection, "Current rotation direction")
        '
        'button_Config
        '
        Me.button_Config.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(238, Byte))
        Me.HelpProvider1.SetHelpKeyword(Me.button_Config, "300")
        Me.HelpProvider1.SetHelpNavigator(Me.button_Config, System.Windows.Forms.HelpNavigator.TopicId)
        Me.HelpProvider1.SetHelpString(Me.button_Config, "")
        Me.button_Config.Location = New System.Drawing.Point(5, 41)
        Me.button_Config.Name = "button_Config"
        Me.HelpProvider1.SetShowHelp(Me.button_Config, True)
        Me.button_Config.Size = New System.Drawing.Size(71, 23)
        Me.button_Config.TabIndex = 25
        Me.button_Config.Text = "Config"
        Me.ToolTip1.SetToolTip(Me.button_Config, "Configure the dome and program parameters")
        Me.button_Config.UseVisualStyleBackColor = True
        '
        'Sensor5_Label
        '
        Me.Sensor5_Label.AutoSize = True
        Me.Sensor5_Label.Location = New System.Drawing.Point(29, 73)
        Me.Sensor5_Label.Name = "Sensor5_Label"
        Me.Sensor5_Label.Size = New System.Drawing.Size(39, 13)
        Me.Sensor5_Label.TabIndex = 43
        Me.Sensor5_Label.Text = "Label3"
        '
        'Sensor4_Label
        '
        Me.Sensor4_Label.AutoSize = True
        Me.Sensor4_Label.Location = New System.Drawing.Point(29, 57)
        Me.Sensor4_Label.Name = "Sensor4_Label"
        Me.Sensor4_Label.Size = New System.Drawing.Size(39, 13)
        Me.Sensor4_Label.TabIndex = 42
        Me.Sensor4_Label.Text = "Label3"
        '
        'Sensor3_Label
        '
        Me.Sensor3_Label.AutoSize = True
        Me.Sensor3_Label.Location = New System.Drawing.Point(29, 36)
        Me.Sensor3_Label.Name = "Sensor3_Label"
        Me.Sensor3_Label.Size = New System.Drawing.Size(39, 13)
        Me.Sensor3_Label.TabIndex = 41
        Me.Sensor3_Label.Text = "Label3"
        '
        'Sensor1_Label
        '
        Me.Sensor1_Label.AutoSize = True
        Me.Sensor1_Label.Location = New System.Drawing.Point(29, 19)
        Me.Sensor1_Label.Name = "Sensor1_Label"
        Me.Sensor1_Label.Size = New System.Drawing.Size(39, 13)
        Me.Sensor1_Label.TabIndex = 39
        Me.Sensor1_Label.Text = "Label3"
        '
        'Sensor5
        '
        Me.Sensor5.AutoSize = True
        Me.Sensor5.Enabled = False
        Me.Sensor5.Location = New System.Drawing.Point(9, 73)
        Me.Sensor5.Name = "Sensor5"
        Me.Sensor5.Size = New System.Drawing.Size(15, 14)
        Me.Sensor5.TabIndex = 38
        Me.Sensor5.UseVisualStyleBackColor = True
        '
        'Sensor4
        '
        Me.Sensor4.AutoSize = True
        Me.Sensor4.Enabled = False
        Me.Sensor4.Location = New System.Drawing.Point(9, 57)
        Me.Sensor4.Name = "Sensor4"
        Me.Sensor4.Size = New System.Drawing.Size(15, 14)
        Me.Sensor4.TabIndex = 37
        Me.Sensor4.UseVisualStyleBackColor = True
        '
        'Sensor3
        '
        Me.Sensor3.AutoSize = True
        Me.Sensor3.Enabled = False
        Me.Sensor3.Location = New System.Drawing.Point(9, 36)
        Me.Sensor3.Name = "Sensor3"
        Me.Sensor3.Size = New System.Drawing.Size(15, 14)
        Me.Sensor3.TabIndex = 36
        Me.Sensor3.UseVisualStyleBackColor = True
        '
        'Sensor1
        '
        Me.Sensor1.AutoSize = True
        Me.Sensor1.Enabled = False
        Me.Sensor1.Location = New System.Drawing.Point(9, 19)
        Me.Sensor1.Name = "Sensor1"
        Me.Sensor1.Size = New System.Drawing.Size(15, 14)
        Me.Sensor1.TabIndex = 34
        Me.Sensor1.UseVisualStyleBackColor = True
        '
        'ButtonSkyTrack
        '
        Me.ButtonSkyTrack.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(238, Byte))
        Me.ButtonSkyTrack.Location = New System.Drawing.Point(150, 52)
        Me.ButtonSkyTrack.Name = "ButtonSkyTrack"
        Me.ButtonSkyTrack.Size = New System.Drawing.Size(69, 34)
        Me.ButtonSkyTrack.TabIndex = 44
        Me.ButtonSkyTrack.Text = "Sky Sync OFF"
        Me.ToolTip1.SetToolTip(Me.ButtonSkyTrack, "Sky Sync " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "For visual session" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(one dome turn per day" &
                ")")
        Me.ButtonSkyTrack.UseVisualStyleBackColor = True
        '
        'DomeActionLabel
        '
        Me.DomeActionLabel.AutoSize = True
        Me.DomeActionLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.DomeActionLabel.Location = New System.Drawing.Point(74, 32)
        Me.DomeActionLabel.Name = "DomeActionLabel"
        Me.DomeActionLabel.Size = New System.Drawing.Size(99, 13)
        Me.DomeActionLabel.TabIndex = 45
        Me.DomeActionLabel.Text = "DomeActionTXT"
        Me.DomeActionLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.DomeActionLabel, "Current dome command")
        '
        'Label_Shutter_1_State_Txt
        '
        Me.Label_Shutter_1_State_Txt.AutoSize = True
        Me.Label_Shutter_1_State_Txt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label_Shutter_1_State_Txt.Location = New System.Drawing.Point(73, 63)
        Me.Label_Shutter_1_State_Txt.Name = "Label_Shutter_1_State_Txt"
        Me.Label_Shutter_1_State_Txt.Size = New System.Drawing.Size(85, 13)
        Me.Label_Shutter_1_State_Txt.TabIndex = 46
        Me.Label_Shutter_1_State_Txt.Text = "Shutter1State"
        Me.Label_Shutter_1_State_Txt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label_Shutter_1_State_Txt, "Shutter state - Open/Close etc.")
        '
        'Button_Shuter_1_Stop
        '
        Me.Button_Shuter_1_Stop.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(238, Byte))
        Me.Button_Shuter_1_Stop.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Button_Shuter_1_Stop.Location = New System.Drawing.Point(6, 41)
        Me.Button_Shuter_1_Stop.Name = "Button_Shuter_1_Stop"
        Me.Button_Shuter_1_Stop.Size = New System.Drawing.Size(50, 23)
        Me.Button_Shuter_1_Stop.TabIndex = 47
        Me.Button_Shuter_1_Stop.Text = "Stop"
        Me.ToolTip1.SetToolTip(Me.Button_Shuter_1_Stop, "Shutter 1 Stop")
        Me.Button_Shuter_1_Stop.UseVisualStyleBackColor = True
        '
        'LabelDomeGoToPosition
        '
        Me.LabelDomeGoToPosition.AutoSize = True
        Me.LabelDomeGoToPosition.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.LabelDomeGoToPosition.ForeColor = System.Drawing.Color.Gray
        Me.LabelDomeGoToPosition.Location = New System.Drawing.Point(44, 46)
        Me.LabelDomeGoToPosition.Name = "LabelDomeGoToPosition"
        Me.LabelDomeGoToPosition.Size = New System.Drawing.Size(56, 15)
        Me.LabelDomeGoToPosition.TabIndex = 48
        Me.LabelDomeGoToPosition.Text = "000°:00':00''"
        Me.ToolTip1.SetToolTip(Me.LabelDomeGoToPosition, "Current dome goto azimuth")
        Me.LabelDomeGoToPosition.UseCompatibleTextRendering = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(7, 46)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(47, 13)
        Me.Label2.TabIndex = 50
        Me.Label2.Text = "Rotation"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(7, 31)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(68, 13)
        Me.Label3.TabIndex = 51
        Me.Label3.Text = "Dome Action"
        '
        'ButtonExit
        '
        Me.ButtonExit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(238, Byte))
        Me.ButtonExit.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.ButtonExit.Location = New System.Drawing.Point(5, 68)
        Me.ButtonExit.Name = "ButtonExit"
        Me.ButtonExit.Size = New System.Drawing.Size(69, 23)
        Me.ButtonExit.TabIndex = 52
        Me.ButtonExit.Text = "Exit"
        Me.ToolTip1.SetToolTip(Me.ButtonExit, "Exit (Program End)")
        Me.ButtonExit.UseVisualStyleBackColor = True
        '
        'ButtonDomeStop
        '
        Me.ButtonDomeStop.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(238, Byte))
        Me.ButtonDomeStop.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.ButtonDomeStop.Location = New System.Drawing.Point(48, 16)
        Me.ButtonDomeStop.Name = "ButtonDomeStop"
        Me.ButtonDomeStop.Size = New System.Drawing.Size(47, 23)
        Me.ButtonDomeStop.TabIndex = 54
        Me.ButtonDomeStop.Text = "Stop"
        Me.ToolTip1.SetToolTip(Me.ButtonDomeStop, "Stop dome rotation")
        Me.ButtonDomeStop.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 62)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(50, 13)
        Me.Label4.TabIndex = 56
        Me.Label4.Text = "Shutter 1"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label5.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label5.Location = New System.Drawing.Point(6, 17)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(27, 52)
        Me.Label5.TabIndex = 61
        Me.Label5.Text = "Alt" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Az" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Ra" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Dec"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Gray
        Me.Label7.Location = New System.Drawing.Point(9, 46)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(30, 15)
        Me.Label7.TabIndex = 63
        Me.Label7.Text = "GoTo:"
        Me.Label7.UseCompatibleTextRendering = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Button_Restart_USB_Card)
        Me.GroupBox1.Controls.Add(Me.Label40)
        Me.GroupBox1.Controls.Add(Me.Label44)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label_Shutter_1_State_Txt)
        Me.GroupBox1.Controls.Add(Me.Label_Shutter_2_State_Txt)
        Me.GroupBox1.Controls.Add(Me.DomeMoveDirection)
        Me.GroupBox1.Controls.Add(Me.Label_Mode)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.DomeActionLabel)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 172)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(202, 94)
        Me.GroupBox1.TabIndex = 66
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Dome Action"
        '
        'Button_Restart_USB_Card
        '
        Me.Button_Restart_USB_Card.BackgroundImage = My.Resources.Resources.ArrowLeft
        Me.Button_Restart_USB_Card.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_Restart_USB_Card.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button_Restart_USB_Card.Location = New System.Drawing.Point(179, -1)
        Me.Button_Restart_USB_Card.Margin = New System.Windows.Forms.Padding(5)
        Me.Button_Restart_USB_Card.Name = "Button_Restart_USB_Card"
        Me.Button_Restart_USB_Card.Size = New System.Drawing.Size(16, 16)
        Me.Button_Restart_USB_Card.TabIndex = 81
        Me.ToolTip1.SetToolTip(Me.Button_Restart_USB_Card, "Restart USB Card")
        Me.Button_Restart_USB_Card.UseVisualStyleBackColor = True
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(6, 78)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(50, 13)
        Me.Label40.TabIndex = 74
        Me.Label40.Text = "Shutter 2"
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(7, 16)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(34, 13)
        Me.Label44.TabIndex = 51
        Me.Label44.Text = "Mode"
        '
        'Label_Shutter_2_State_Txt
        '
        Me.Label_Shutter_2_State_Txt.AutoSize = True
        Me.Label_Shutter_2_State_Txt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label_Shutter_2_State_Txt.Location = New System.Drawing.Point(73, 78)
        Me.Label_Shutter_2_State_Txt.Name = "Label_Shutter_2_State_Txt"
        Me.Label_Shutter_2_State_Txt.Size = New System.Drawing.Size(85, 13)
        Me.Label_Shutter_2_State_Txt.TabIndex = 80
        Me.Label_Shutter_2_State_Txt.Text = "Shutter2State"
        Me.Label_Shutter_2_State_Txt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.Label_Shutter_2_State_Txt, "Shutter 2 Status")
        Me.Label_Shutter_2_State_Txt.Visible = False
        '
        'Label_Mode
        '
        Me.Label_Mode.AutoSize = True
        Me.Label_Mode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label_Mode.Location = New System.Drawing.Point(74, 17)
        Me.Label_Mode.Name = "Label_Mode"
        Me.Label_Mode.Size = New System.Drawing.Size(38, 13)
        Me.Label_Mode.TabIndex = 45
        Me.Label_Mode.Text = "Mode"
        Me.Label_Mode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label_Mode, "Current driver mode")
        '
        'GroupBox_Telescope_Position
        '
        Me.GroupBox_Telescope_Position.Controls.Add(Me.Scope_Pier_Side)
        Me.GroupBox_Telescope_Position.Controls.Add(Me.Button_DomeMap)
        Me.GroupBox_Telescope_Position.Controls.Add(Me.Telescope_Status)
        Me.GroupBox_Telescope_Position.Controls.Add(Me.ButtonTelescopePark)
        Me.GroupBox_Telescope_Position.Controls.Add(Me.ButtonTelescopeHome)
        Me.GroupBox_Telescope_Position.Controls.Add(Me.ButtonTelescopeConnect)
        Me.GroupBox_Telescope_Position.Controls.Add(Me.TelescopeDec)
        Me.GroupBox_Telescope_Position.Controls.Add(Me.TelescopeRa)
        Me.GroupBox_Telescope_Position.Controls.Add(Me.TelescopeAz)
        Me.GroupBox_Telescope_Position.Controls.Add(Me.Label5)
        Me.GroupBox_Telescope_Position.Controls.Add(Me.TelescopeAlt)
        Me.GroupBox_Telescope_Position.Location = New System.Drawing.Point(6, 270)
        Me.GroupBox_Telescope_Position.Name = "GroupBox_Telescope_Position"
        Me.GroupBox_Telescope_Position.Size = New System.Drawing.Size(202, 97)
        Me.GroupBox_Telescope_Position.TabIndex = 67
        Me.GroupBox_Telescope_Position.TabStop = False
        Me.GroupBox_Telescope_Position.Text = "Telescope Command"
        Me.ToolTip1.SetToolTip(Me.GroupBox_Telescope_Position, "Current telescope postion")
        '
        'Scope_Pier_Side
        '
        Me.Scope_Pier_Side.AutoSize = True
        Me.Scope_Pier_Side.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Scope_Pier_Side.ForeColor = System.Drawing.Color.DimGray
        Me.Scope_Pier_Side.Location = New System.Drawing.Point(112, 78)
        Me.Scope_Pier_Side.Name = "Scope_Pier_Side"
        Me.Scope_Pier_Side.Size = New System.Drawing.Size(54, 13)
        Me.Scope_Pier_Side.TabIndex = 77
        Me.Scope_Pier_Side.Text = "PierSide"
        Me.Scope_Pier_Side.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Scope_Pier_Side, "Telescope SideOfPier position")
        '
        'Button_DomeMap
        '
        Me.Button_DomeMap.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(238, Byte))
        Me.Button_DomeMap.Location = New System.Drawing.Point(113, 52)
        Me.Button_DomeMap.Name = "Button_DomeMap"
        Me.Button_DomeMap.Size = New System.Drawing.Size(86, 20)
        Me.Button_DomeMap.TabIndex = 76
        Me.Button_DomeMap.Text = "Map Point"
        Me.ToolTip1.SetToolTip(Me.Button_DomeMap, "Open Map Point Window")
        Me.Button_DomeMap.UseVisualStyleBackColor = True
        '
        'Telescope_Status
        '
        Me.Telescope_Status.AutoSize = True
        Me.Telescope_Status.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Telescope_Status.ForeColor = System.Drawing.Color.DimGray
        Me.Telescope_Status.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Telescope_Status.Location = New System.Drawing.Point(6, 78)
        Me.Telescope_Status.Name = "Telescope_Status"
        Me.Telescope_Status.Size = New System.Drawing.Size(78, 13)
        Me.Telescope_Status.TabIndex = 75
        Me.Telescope_Status.Text = "ScopeStatus"
        Me.Telescope_Status.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.Telescope_Status, "Telescope Status")
        '
        'ButtonTelescopePark
        '
        Me.ButtonTelescopePark.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(238, Byte))
        Me.ButtonTelescopePark.Location = New System.Drawing.Point(113, 32)
        Me.ButtonTelescopePark.Name = "ButtonTelescopePark"
        Me.ButtonTelescopePark.Size = New System.Drawing.Size(86, 19)
        Me.ButtonTelescopePark.TabIndex = 68
        Me.ButtonTelescopePark.Text = "Park"
        Me.ToolTip1.SetToolTip(Me.ButtonTelescopePark, "Park Scope")
        Me.ButtonTelescopePark.UseVisualStyleBackColor = True
        '
        'ButtonTelescopeHome
        '
        Me.ButtonTelescopeHome.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(238, Byte))
        Me.ButtonTelescopeHome.Location = New System.Drawing.Point(156, 10)
        Me.ButtonTelescopeHome.Name = "ButtonTelescopeHome"
        Me.ButtonTelescopeHome.Size = New System.Drawing.Size(43, 21)
        Me.ButtonTelescopeHome.TabIndex = 69
        Me.ButtonTelescopeHome.Text = "Home"
        Me.ToolTip1.SetToolTip(Me.ButtonTelescopeHome, "Home Scope")
        Me.ButtonTelescopeHome.UseVisualStyleBackColor = True
        '
        'ButtonTelescopeConnect
        '
        Me.ButtonTelescopeConnect.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(238, Byte))
        Me.ButtonTelescopeConnect.Location = New System.Drawing.Point(113, 10)
        Me.ButtonTelescopeConnect.Name = "ButtonTelescopeConnect"
        Me.ButtonTelescopeConnect.Size = New System.Drawing.Size(41, 21)
        Me.ButtonTelescopeConnect.TabIndex = 70
        Me.ButtonTelescopeConnect.Text = "Conn"
        Me.ToolTip1.SetToolTip(Me.ButtonTelescopeConnect, "Connect / Disconnect Scope")
        Me.ButtonTelescopeConnect.UseVisualStyleBackColor = True
        '
        'TelescopeDec
        '
        Me.TelescopeDec.AutoSize = True
        Me.TelescopeDec.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.TelescopeDec.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TelescopeDec.Location = New System.Drawing.Point(33, 57)
        Me.TelescopeDec.Name = "TelescopeDec"
        Me.TelescopeDec.Size = New System.Drawing.Size(34, 13)
        Me.TelescopeDec.TabIndex = 64
        Me.TelescopeDec.Text = "---.--.--"
        Me.TelescopeDec.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TelescopeRa
        '
        Me.TelescopeRa.AutoSize = True
        Me.TelescopeRa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.TelescopeRa.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TelescopeRa.Location = New System.Drawing.Point(33, 44)
        Me.TelescopeRa.Name = "TelescopeRa"
        Me.TelescopeRa.Size = New System.Drawing.Size(34, 13)
        Me.TelescopeRa.TabIndex = 63
        Me.TelescopeRa.Text = "---.--.--"
        Me.TelescopeRa.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TelescopeAz
        '
        Me.TelescopeAz.AutoSize = True
        Me.TelescopeAz.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.TelescopeAz.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TelescopeAz.Location = New System.Drawing.Point(33, 31)
        Me.TelescopeAz.Name = "TelescopeAz"
        Me.TelescopeAz.Size = New System.Drawing.Size(34, 13)
        Me.TelescopeAz.TabIndex = 62
        Me.TelescopeAz.Text = "---.--.--"
        Me.TelescopeAz.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.PictureBox_ShutterLink)
        Me.GroupBox3.Controls.Add(Me.Label_AtPark)
        Me.GroupBox3.Controls.Add(Me.Label_AtHome)
        Me.GroupBox3.Controls.Add(Me.CurrentScriptName)
        Me.GroupBox3.Controls.Add(Me.Button_REL4)
        Me.GroupBox3.Controls.Add(Me.Button_REL3)
        Me.GroupBox3.Controls.Add(Me.Button_REL2)
        Me.GroupBox3.Controls.Add(Me.Button_REL1)
        Me.GroupBox3.Controls.Add(Me.ButtonOnOff_All)
        Me.GroupBox3.Controls.Add(Me.Ico_Telescope)
        Me.GroupBox3.Controls.Add(Me.Ico_CCD)
        Me.GroupBox3.Controls.Add(Me.Ico_Light)
        Me.GroupBox3.Controls.Add(Me.Ico_Fan)
        Me.GroupBox3.Controls.Add(Me.DomeModeLabelSmallSize)
        Me.GroupBox3.Controls.Add(Me.LabelDomeGoToPosition)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Controls.Add(Me.Label_Wind)
        Me.GroupBox3.Controls.Add(Me.ButtonTopMost)
        Me.GroupBox3.Controls.Add(Me.ButtonMinMaxInterface)
        Me.GroupBox3.Controls.Add(Me.LabelCurrentDomePosition)
        Me.GroupBox3.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(202, 163)
        Me.GroupBox3.TabIndex = 68
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Dome Position"
        '
        'PictureBox_ShutterLink
        '
        Me.PictureBox_ShutterLink.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.PictureBox_ShutterLink.Location = New System.Drawing.Point(165, 56)
        Me.PictureBox_ShutterLink.Name = "PictureBox_ShutterLink"
        Me.PictureBox_ShutterLink.Size = New System.Drawing.Size(30, 27)
        Me.PictureBox_ShutterLink.TabIndex = 80
        Me.PictureBox_ShutterLink.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBox_ShutterLink, "Shutter Link")
        '
        'Label_AtPark
        '
        Me.Label_AtPark.AutoSize = True
        Me.Label_AtPark.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label_AtPark.ForeColor = System.Drawing.Color.OliveDrab
        Me.Label_AtPark.Location = New System.Drawing.Point(150, 41)
        Me.Label_AtPark.Name = "Label_AtPark"
        Me.Label_AtPark.Size = New System.Drawing.Size(45, 13)
        Me.Label_AtPark.TabIndex = 78
        Me.Label_AtPark.Text = "AtPark"
        Me.Label_AtPark.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.Label_AtPark, "Dome AT Park indicator")
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
    End Sub

End Class
