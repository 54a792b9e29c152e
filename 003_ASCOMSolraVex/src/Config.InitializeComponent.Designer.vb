Partial Class Config
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.Def_DomeHomePosition = New System.Windows.Forms.TextBox
        Me.Def_DomeParkPosition = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.GroupBox_DomeGeometry = New System.Windows.Forms.GroupBox
        Me.Label167 = New System.Windows.Forms.Label
        Me.Label165 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label166 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label164 = New System.Windows.Forms.Label
        Me.Def_Shutter_2_MaxOpening_Degree = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Def_Shutter_1_MaxOpening_Degree = New System.Windows.Forms.TextBox
        Me.Def_Gem_Axis = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Def_DomeRadius = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Def_Scope_Z0 = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Def_Scope_Y0 = New System.Windows.Forms.TextBox
        Me.Def_Scope_X0 = New System.Windows.Forms.TextBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.GroupBox_SensorsPosition = New System.Windows.Forms.GroupBox
        Me.ButtonSetParkPosition = New System.Windows.Forms.Button
        Me.GroupBox_SensorsName = New System.Windows.Forms.GroupBox
        Me.Def_Sensor_Name_02 = New System.Windows.Forms.TextBox
        Me.Def_Sensor_Name_01 = New System.Windows.Forms.TextBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.Def_Sensor_Name_13 = New System.Windows.Forms.TextBox
        Me.Label143 = New System.Windows.Forms.Label
        Me.Def_Sensor_Name_12 = New System.Windows.Forms.TextBox
        Me.Label142 = New System.Windows.Forms.Label
        Me.Def_Sensor_Name_11 = New System.Windows.Forms.TextBox
        Me.Label141 = New System.Windows.Forms.Label
        Me.Def_Sensor_Name_10 = New System.Windows.Forms.TextBox
        Me.Label140 = New System.Windows.Forms.Label
        Me.Def_Sensor_Name_09 = New System.Windows.Forms.TextBox
        Me.Label139 = New System.Windows.Forms.Label
        Me.Def_Sensor_Name_08 = New System.Windows.Forms.TextBox
        Me.Label138 = New System.Windows.Forms.Label
        Me.Def_Sensor_Name_07 = New System.Windows.Forms.TextBox
        Me.Label131 = New System.Windows.Forms.Label
        Me.Def_Sensor_Name_06 = New System.Windows.Forms.TextBox
        Me.Label130 = New System.Windows.Forms.Label
        Me.Def_Sensor_Name_05 = New System.Windows.Forms.TextBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.Def_Sensor_Name_04 = New System.Windows.Forms.TextBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.Def_Sensor_Name_03 = New System.Windows.Forms.TextBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.GroupBox_RelaysName = New System.Windows.Forms.GroupBox
        Me.Def_Relays_Name_14 = New System.Windows.Forms.TextBox
        Me.Label123 = New System.Windows.Forms.Label
        Me.Def_Relays_Name_13 = New System.Windows.Forms.TextBox
        Me.Label121 = New System.Windows.Forms.Label
        Me.Def_Relays_Name_12 = New System.Windows.Forms.TextBox
        Me.Label120 = New System.Windows.Forms.Label
        Me.Def_Relays_Name_11 = New System.Windows.Forms.TextBox
        Me.Label119 = New System.Windows.Forms.Label
        Me.Def_Relays_Name_10 = New System.Windows.Forms.TextBox
        Me.Label118 = New System.Windows.Forms.Label
        Me.Def_Relays_Name_09 = New System.Windows.Forms.TextBox
        Me.Label117 = New System.Windows.Forms.Label
        Me.Def_Relays_Name_08 = New System.Windows.Forms.TextBox
        Me.Label29 = New System.Windows.Forms.Label
        Me.Def_Relays_Name_07 = New System.Windows.Forms.TextBox
        Me.Label28 = New System.Windows.Forms.Label
        Me.Def_Relays_Name_06 = New System.Windows.Forms.TextBox
        Me.Label27 = New System.Windows.Forms.Label
        Me.Def_Relays_Name_02 = New System.Windows.Forms.TextBox
        Me.Def_Relays_Name_01 = New System.Windows.Forms.TextBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.Def_Relays_Name_05 = New System.Windows.Forms.TextBox
        Me.Label24 = New System.Windows.Forms.Label
        Me.Def_Relays_Name_04 = New System.Windows.Forms.TextBox
        Me.Label25 = New System.Windows.Forms.Label
        Me.Def_Relays_Name_03 = New System.Windows.Forms.TextBox
        Me.Label26 = New System.Windows.Forms.Label
        Me.GroupBox_RelaysRole = New System.Windows.Forms.GroupBox
        Me.Def_Relays_Role_Number_14_Shutter2_Close = New System.Windows.Forms.TextBox
        Me.Def_Relays_Role_Number_13_Shutter2_Open = New System.Windows.Forms.TextBox
        Me.Def_Relays_Role_Number_12_REL4 = New System.Windows.Forms.TextBox
        Me.Def_Relays_Role_Number_11_REL3 = New System.Windows.Forms.TextBox
        Me.Def_Relays_Role_Number_10_REL2 = New System.Windows.Forms.TextBox
        Me.Label116 = New System.Windows.Forms.Label
        Me.Def_Relays_Role_Number_09_REL1 = New System.Windows.Forms.TextBox
        Me.Label115 = New System.Windows.Forms.Label
        Me.Def_Relays_Role_Number_08_Fan_On_Off = New System.Windows.Forms.TextBox
        Me.Label122 = New System.Windows.Forms.Label
        Me.Label114 = New System.Windows.Forms.Label
        Me.Label113 = New System.Windows.Forms.Label
        Me.Label112 = New System.Windows.Forms.Label
        Me.Label30 = New System.Windows.Forms.Label
        Me.Def_Relays_Role_Number_07_Light_On_Off = New System.Windows.Forms.TextBox
        Me.Label31 = New System.Windows.Forms.Label
        Me.Def_Relays_Role_Number_06_CCD_On_Off = New System.Windows.Forms.TextBox
        Me.Label32 = New System.Windows.Forms.Label
        Me.Def_Relays_Role_Number_02_Rotation_CW = New System.Windows.Forms.TextBox
        Me.Def_Relays_Role_Number_01_Rotation_CCW = New System.Windows.Forms.TextBox
        Me.Label33 = New System.Windows.Forms.Label
        Me.Label34 = New System.Windows.Forms.Label
        Me.Def_Relays_Role_Number_05_Scope_On_Off = New System.Windows.Forms.TextBox
        Me.Label35 = New System.Windows.Forms.Label
        Me.Def_Relays_Role_Number_04_Shutter_1_Close = New System.Windows.Forms.TextBox
        Me.Label36 = New System.Windows.Forms.Label
        Me.Def_Relays_Role_Number_03_Shutter_1_Open = New System.Windows.Forms.TextBox
        Me.Label37 = New System.Windows.Forms.Label
        Me.ButtonSaveSettings = New System.Windows.Forms.Button
        Me.Button_RestoreDefault = New System.Windows.Forms.Button
        Me.Button_Exit = New System.Windows.Forms.Button
        Me.GroupBox_DomeMechanics = New System.Windows.Forms.GroupBox
        Me.Def_Dome_Inertia_Disable_Derotate = New System.Windows.Forms.CheckBox
        Me.Def_Dome_Inertia_Calibration_Steps = New System.Windows.Forms.MaskedTextBox
        Me.Button_Calibrate_Engine = New System.Windows.Forms.Button
        Me.Button_Reset_Dome_Counter = New System.Windows.Forms.Button
        Me.Label219 = New System.Windows.Forms.Label
        Me.Label38 = New System.Windows.Forms.Label
        Me.ButtonCalibrate = New System.Windows.Forms.Button
        Me.Button_ResetDerotateCounter = New System.Windows.Forms.Button
        Me.Def_DomeAzCounterFor360 = New System.Windows.Forms.TextBox
        Me.Label42 = New System.Windows.Forms.Label
        Me.Label108 = New System.Windows.Forms.Label
        Me.DomeWay_Counter = New System.Windows.Forms.Label
        Me.Label109 = New System.Windows.Forms.Label
        Me.Def_Max_Derotate_Angle = New System.Windows.Forms.TextBox
        Me.Label107 = New System.Windows.Forms.Label
        Me.Label40 = New System.Windows.Forms.Label
        Me.Def_DomeStopPause = New System.Windows.Forms.TextBox
        Me.Label41 = New System.Windows.Forms.Label
        Me.GroupBox_ProgramFlow = New System.Windows.Forms.GroupBox
        Me.Def_Card_Disable_Calibration_Request = New System.Windows.Forms.CheckBox
        Me.Def_Precision = New System.Windows.Forms.ComboBox
        Me.Label47 = New System.Windows.Forms.Label
        Me.Def_Card_Restart_After_USB_Connection_Lost = New System.Windows.Forms.CheckBox
        Me.Label84 = New System.Windows.Forms.Label
        Me.Label151 = New System.Windows.Forms.Label
        Me.Def_GoToPowerFail_Counter_Max = New System.Windows.Forms.TextBox
        Me.Label149 = New System.Windows.Forms.Label
        Me.Def_Low_Battery_Treshold_Dome = New System.Windows.Forms.TextBox
        Me.Label150 = New System.Windows.Forms.Label
        Me.Label126 = New System.Windows.Forms.Label
        Me.Def_Card_NegHomeSensor = New System.Windows.Forms.CheckBox
        Me.Label110 = New System.Windows.Forms.Label
        Me.Label145 = New System.Windows.Forms.Label
        Me.Def_DomeAzCounter_Min = New System.Windows.Forms.TextBox
        Me.Def_DomeAzCounter_Max = New System.Windows.Forms.TextBox
        Me.Def_Low_Battery_Treshold_Shutter = New System.Windows.Forms.TextBox
        Me.Label144 = New System.Windows.Forms.Label
        Me.Label155 = New System.Windows.Forms.Label
        Me.Label127 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Def_Card_Name = New System.Windows.Forms.ComboBox
        Me.Label56 = New System.Windows.Forms.Label
        Me.Def_Card_USBdress = New System.Windows.Forms.TextBox
        Me.Label46 = New System.Windows.Forms.Label
        Me.Label125 = New System.Windows.Forms.Label
        Me.Label44 = New System.Windows.Forms.Label
        Me.Def_DebounceTime_Sensors = New System.Windows.Forms.TextBox
        Me.Label124 = New System.Windows.Forms.Label
        Me.Def_DebounceTime_Counter = New System.Windows.Forms.TextBox
        Me.Label45 = New System.Windows.Forms.Label
        Me.Label163 = New System.Windows.Forms.Label
        Me.Def_Temp_Offset_Out = New System.Windows.Forms.TextBox
        Me.Def_Temp_Offset_Humidity = New System.Windows.Forms.TextBox
        Me.Def_Temp_Offset_In = New System.Windows.Forms.TextBox
        Me.Label154 = New System.Windows.Forms.Label
        Me.Def_Thermometers_Delta_Temp = New System.Windows.Forms.TextBox
        Me.Label153 = New System.Windows.Forms.Label
        Me.GroupBox_Shutter_Auto_Close = New System.Windows.Forms.GroupBox
        Me.Def_Use_Card_PCLink_Sensor = New System.Windows.Forms.CheckBox
        Me.Def_Use_Card_Cloud_Sensor = New System.Windows.Forms.CheckBox
        Me.Def_Use_Card_Rain_Sensor = New System.Windows.Forms.CheckBox
        Me.Def_Use_Bad_Weather = New System.Windows.Forms.CheckBox
        Me.Def_Use_Low_Shutter_Battery_Treshold = New System.Windows.Forms.CheckBox
        Me.Def_Use_Low_Dome_Battery_Treshold = New System.Windows.Forms.CheckBox
        Me.Def_Use_Card_NoPower_Sensor = New System.Windows.Forms.CheckBox
        Me.Def_Use_Card_FreeInput_Sensor = New System.Windows.Forms.CheckBox
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.Dome = New System.Windows.Forms.TabPage
        Me.GroupBox14 = New System.Windows.Forms.GroupBox
        Me.Def_Shutter_1_SensorDelay = New System.Windows.Forms.TextBox
        Me.Def_Shutter_1_MaxOpeningTime = New System.Windows.Forms.TextBox
        Me.Label79 = New System.Windows.Forms.Label
        Me.Label57 = New System.Windows.Forms.Label
        Me.Label80 = New System.Windows.Forms.Label
        Me.Label81 = New System.Windows.Forms.Label
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.Button_Def_Rotate_Range_To = New System.Windows.Forms.Button
        Me.Label105 = New System.Windows.Forms.Label
        Me.Def_Rotate_Range_To = New System.Windows.Forms.TextBox
        Me.Label106 = New System.Windows.Forms.Label
        Me.Def_Rotate_Range_From = New System.Windows.Forms.TextBox
        Me.Button_Def_Rotate_Range_From = New System.Windows.Forms.Button
        Me.Label103 = New System.Windows.Forms.Label
        Me.Label104 = New System.Windows.Forms.Label
        Me.GroupBox_DomeRotate = New System.Windows.Forms.GroupBox
        Me.Label87 = New System.Windows.Forms.Label
        Me.Def_DomeInertia = New System.Windows.Forms.TextBox
        Me.Label88 = New System.Windows.Forms.Label
        Me.Label86 = New System.Windows.Forms.Label
        Me.Label82 = New System.Windows.Forms.Label
        Me.Def_Rotate_TimeCheck = New System.Windows.Forms.TextBox
        Me.Label83 = New System.Windows.Forms.Label
        Me.Label89 = New System.Windows.Forms.Label
        Me.Def_RotateMinDelta = New System.Windows.Forms.TextBox
        Me.GroupBox_MovmentDelays = New System.Windows.Forms.GroupBox
        Me.Def_Shutter_2_MaxOpeningTime = New System.Windows.Forms.TextBox
        Me.Def_Shutter_2_SensorDelay = New System.Windows.Forms.TextBox
        Me.Label198 = New System.Windows.Forms.Label
        Me.Label197 = New System.Windows.Forms.Label
        Me.Label196 = New System.Windows.Forms.Label
        Me.Label195 = New System.Windows.Forms.Label
        Me.CardConfiguration = New System.Windows.Forms.TabPage
        Me.GroupBox15 = New System.Windows.Forms.GroupBox
        Me.Def_Shutter_Sequence_Close_2 = New System.Windows.Forms.ComboBox
        Me.Def_Shutter_Sequence_Close_1 = New System.Windows.Forms.ComboBox
        Me.Def_Shutter_Sequence_Open_2 = New System.Windows.Forms.ComboBox
        Me.Def_Shutter_Sequence_Open_1 = New System.Windows.Forms.ComboBox
        Me.Label200 = New System.Windows.Forms.Label
        Me.Label199 = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Def_Shutter_Link_Minimal_Value = New System.Windows.Forms.TextBox
        Me.Label157 = New System.Windows.Forms.Label
        Me.Label169 = New System.Windows.Forms.Label
        Me.Def_Shutter_2_Counter_MaxValue = New System.Windows.Forms.MaskedTextBox
        Me.Label168 = New System.Windows.Forms.Label
        Me.Def_Shutter_1_Counter_MaxValue = New System.Windows.Forms.MaskedTextBox
        Me.Def_Shutter_2_Have_Encoder = New System.Windows.Forms.CheckBox
        Me.Def_Shutter_1_Have_Encoder = New System.Windows.Forms.CheckBox
        Me.Def_Shutter_Powered_By_Cable = New System.Windows.Forms.CheckBox
        Me.Def_Use_Two_Shutters = New System.Windows.Forms.CheckBox
        Me.Button_Restart_USB = New System.Windows.Forms.Button
        Me.Telescope = New System.Windows.Forms.TabPage
        Me.GroupBox_Side_Of_Pier_Diagram = New System.Windows.Forms.GroupBox
        Me.Def_SideOfPier_Diagram_Part_D = New System.Windows.Forms.ComboBox
        Me.Label188 = New System.Windows.Forms.Label
        Me.Label183 = New System.Windows.Forms.Label
        Me.Label184 = New System.Windows.Forms.Label
        Me.Label187 = New System.Windows.Forms.Label
        Me.Label182 = New System.Windows.Forms.Label
        Me.Def_SideOfPier_Diagram_Part_C = New System.Windows.Forms.ComboBox
        Me.Label186 = New System.Windows.Forms.Label
        Me.Label181 = New System.Windows.Forms.Label
        Me.Def_SideOfPier_Diagram_Part_A = New System.Windows.Forms.ComboBox
        Me.Label185 = New System.Windows.Forms.Label
        Me.Def_SideOfPier_Diagram_Part_B = New System.Windows.Forms.ComboBox
        Me.GroupBox_SiteInfo = New System.Windows.Forms.GroupBox
        Me.Label78 = New System.Windows.Forms.Label
        Me.Button_Set_Site_Info_Into_Scope = New System.Windows.Forms.Button
        Me.Button_Get_Site_Info_From_Scope = New System.Windows.Forms.Button
        Me.Label43 = New System.Windows.Forms.Label
        Me.Label39 = New System.Windows.Forms.Label
        Me.Def_Site_Elevation = New System.Windows.Forms.TextBox
        Me.Def_Site_Longitude_Direction = New System.Windows.Forms.ComboBox
        Me.Def_Site_Longitude_Degrees = New System.Windows.Forms.TextBox
        Me.Def_Site_Longitude_Minutes = New System.Windows.Forms.TextBox
        Me.Label67 = New System.Windows.Forms.Label
        Me.Def_Site_Longitude_Seconds = New System.Windows.Forms.TextBox
        Me.Label68 = New System.Windows.Forms.Label
        Me.Label69 = New System.Windows.Forms.Label
        Me.Def_Site_Latitude_Direction = New System.Windows.Forms.ComboBox
        Me.Def_Site_Latitude_Degrees = New System.Windows.Forms.TextBox
        Me.Def_Site_Latitude_Minutes = New System.Windows.Forms.TextBox
        Me.Label66 = New System.Windows.Forms.Label
        Me.Def_Site_Latitude_Seconds = New System.Windows.Forms.TextBox
        Me.Label65 = New System.Windows.Forms.Label
        Me.Label64 = New System.Windows.Forms.Label
        Me.Label71 = New System.Windows.Forms.Label
        Me.Label70 = New System.Windows.Forms.Label
        Me.GroupBox_ParkSensor = New System.Windows.Forms.GroupBox
        Me.Def_TelescopeParkMethod = New System.Windows.Forms.ComboBox
        Me.Def_TelescopeParkSensorType = New System.Windows.Forms.ComboBox
        Me.Def_TelescopeAtPark_Az = New System.Windows.Forms.TextBox
        Me.Label58 = New System.Windows.Forms.Label
        Me.Label72 = New System.Windows.Forms.Label
        Me.Label73 = New System.Windows.Forms.Label
        Me.Def_TelescopeAtPark_Alt = New System.Windows.Forms.TextBox
        Me.ButtonGetCurrentPosition = New System.Windows.Forms.Button
        Me.GroupBox_TelescopeSetup = New System.Windows.Forms.GroupBox
        Me.Button_Select_Telescope_FileSystem_FileName = New System.Windows.Forms.Button
        Me.Def_TelescopeStatusFileName = New System.Windows.Forms.TextBox
        Me.Label85 = New System.Windows.Forms.Label
        Me.Def_Telescope_IP_Port_For_CdC = New System.Windows.Forms.TextBox
        Me.Def_Shutter_Open_Only_If_Telescope_is_Parked = New System.Windows.Forms.CheckBox
        Me.Def_Telescope_Calculate_Sleving = New System.Windows.Forms.CheckBox
        Me.Def_Telescope_Calculate_Alt_Az_On_Ra_Dec = New System.Windows.Forms.CheckBox
        Me.Def_Telescope_Init_After_Power_It_On = New System.Windows.Forms.CheckBox
        Me.Button_SetTime = New System.Windows.Forms.Button
        Me.ButtonSelectScope = New System.Windows.Forms.Button
        Me.Def_TelescopePositionScanInterval = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label77 = New System.Windows.Forms.Label
        Me.Label74 = New System.Windows.Forms.Label
        Me.Def_telescopeWakeUpPause = New System.Windows.Forms.TextBox
        Me.Label75 = New System.Windows.Forms.Label
        Me.Label76 = New System.Windows.Forms.Label
        Me.Def_Telescope_Type = New System.Windows.Forms.ComboBox
        Me.Def_Telescope_Sync_Slave = New System.Windows.Forms.CheckBox
        Me.GroupBox_Side_Of_Pier = New System.Windows.Forms.GroupBox
        Me.Def_SideOfPier_From_Diagram = New System.Windows.Forms.CheckBox
        Me.Def_SideOfPier_Calculate = New System.Windows.Forms.CheckBox
        Me.Def_SideOfPier_Use = New System.Windows.Forms.CheckBox
        Me.Def_SideOfPier_Invers = New System.Windows.Forms.CheckBox
        Me.Program = New System.Windows.Forms.TabPage
        Me.GroupBox12 = New System.Windows.Forms.GroupBox
        Me.Button_Load_Config_From_File = New System.Windows.Forms.Button
        Me.Button_Select_FileName_For_Save_Load_Config = New System.Windows.Forms.Button
        Me.Button_Save_Config_To_File = New System.Windows.Forms.Button
        Me.Def_Load_Save_Config_ToFile = New System.Windows.Forms.TextBox
        Me.GroupBox8 = New System.Windows.Forms.GroupBox
        Me.Def_Internet_Connection_Lost_Counter = New System.Windows.Forms.MaskedTextBox
        Me.Def_Internet_Connection_Lost_Exequte_Script = New System.Windows.Forms.CheckBox
        Me.Def_CloseShutter_Automatically_OnTime_Enable = New System.Windows.Forms.CheckBox
        Me.Def_CloseShutter_Automatically_OnTime = New System.Windows.Forms.TextBox
        Me.Label170 = New System.Windows.Forms.Label
        Me.Def_CloseShutter_Automatically_On_Lost_Internet_Connection = New System.Windows.Forms.CheckBox
        Me.Label214 = New System.Windows.Forms.Label
        Me.Label205 = New System.Windows.Forms.Label
        Me.Label213 = New System.Windows.Forms.Label
        Me.Label171 = New System.Windows.Forms.Label
        Me.Def_CloseShutter_Automatically_On_Lost_Internet_Connection_Site_ToCheck = New System.Windows.Forms.TextBox
        Me.Def_CloseShutter_Automatically_On_Lost_Internet_Seconds = New System.Windows.Forms.TextBox
        Me.Def_CloseShutter_Automatically_TimeInHours = New System.Windows.Forms.TextBox
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.Def_Script_Directory = New System.Windows.Forms.TextBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Def_Internal_Sensors_Read_Interval = New System.Windows.Forms.MaskedTextBox
        Me.Def_Max_Graph_List_Count = New System.Windows.Forms.MaskedTextBox
        Me.Label220 = New System.Windows.Forms.Label
        Me.Label156 = New System.Windows.Forms.Label
        Me.Label221 = New System.Windows.Forms.Label
        Me.GroupBox_Program = New System.Windows.Forms.GroupBox
        Me.Def_Check_ForUpdates = New System.Windows.Forms.CheckBox
        Me.GroupBox_AscomBox = New System.Windows.Forms.GroupBox
        Me.Def_ASCOM_Use_Async_ScopeSync = New System.Windows.Forms.CheckBox
        Me.Def_ASCOM_Disable_SlewTo_Azimuth = New System.Windows.Forms.CheckBox
        Me.Def_ASCOM_Use_Async_SlewToAzimuth = New System.Windows.Forms.CheckBox
        Me.Def_ASCOM_Disable_SlewTo_ALt = New System.Windows.Forms.CheckBox
        Me.Button_UnReg_ASCOM = New System.Windows.Forms.Button
        Me.Button_Reg_ASCOM = New System.Windows.Forms.Button
        Me.GroupBox_MapPoints = New System.Windows.Forms.GroupBox
        Me.Button_View_MapPoint_File = New System.Windows.Forms.Button
        Me.Button_Select_MapPoint_FileName = New System.Windows.Forms.Button
        Me.Label102 = New System.Windows.Forms.Label
        Me.Def_MapPoint_FileName = New System.Windows.Forms.TextBox
        Me.Def_MapPoint_UseMapPoint = New System.Windows.Forms.CheckBox
        Me.GroupBox_ASCOMLogFiles = New System.Windows.Forms.GroupBox
        Me.Button_Select_Log_FileName_ASCOM = New System.Windows.Forms.Button
        Me.Button_ViewLog_ASCOM = New System.Windows.Forms.Button
        Me.Def_Log_FileName_ASCOM = New System.Windows.Forms.TextBox
        Me.GroupBox_LogFiles = New System.Windows.Forms.GroupBox
        Me.Def_Log_Max_File_Size = New System.Windows.Forms.TextBox
        Me.Label101 = New System.Windows.Forms.Label
        Me.Label99 = New System.Windows.Forms.Label
        Me.Button_Select_Log_FileName = New System.Windows.Forms.Button
        Me.Button_ViewLog = New System.Windows.Forms.Button
        Me.Def_Log_Enable = New System.Windows.Forms.CheckBox
        Me.Def_Log_FileName = New System.Windows.Forms.TextBox
        Me.DomeHeat = New System.Windows.Forms.TabPage
        Me.GroupBox10 = New System.Windows.Forms.GroupBox
        Me.def_thermometers_name_2 = New System.Windows.Forms.ComboBox
        Me.def_thermometers_name_1 = New System.Windows.Forms.ComboBox
        Me.Def_Thermometers_RelayName_2 = New System.Windows.Forms.ComboBox
        Me.Def_Thermometers_RelayName_1 = New System.Windows.Forms.ComboBox
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.Button_Heat_Disable = New System.Windows.Forms.Button
        Me.Button_Heat_Card_2_1_Preset = New System.Windows.Forms.Button
        Me.Button_Heat_Card_2_0_Preset = New System.Windows.Forms.Button
        Me.Label180 = New System.Windows.Forms.Label
        Me.Def_Temp_CloudSensor_Active_If_Biger_Lower = New System.Windows.Forms.ComboBox
        Me.Def_Temp_Weather_Out_Active_If_Biger_Lower = New System.Windows.Forms.ComboBox
        Me.Def_Temp_Weather_In_Active_If_Biger_Lower = New System.Windows.Forms.ComboBox
        Me.Def_Temp_Hum_Active_If_Biger_Lower = New System.Windows.Forms.ComboBox
        Me.Def_Temp_Offset_CloudSensor = New System.Windows.Forms.TextBox
        Me.Def_Temp_Offset_Weather_Out = New System.Windows.Forms.TextBox
        Me.Def_Temp_Offset_Weather_In = New System.Windows.Forms.TextBox
        Me.Def_Temp_Out_Active_If_Biger_Lower = New System.Windows.Forms.ComboBox
        Me.Def_Temp_In_Active_If_Biger_Lower = New System.Windows.Forms.ComboBox
        Me.Label176 = New System.Windows.Forms.Label
        Me.Label162 = New System.Windows.Forms.Label
        Me.Label194 = New System.Windows.Forms.Label
        Me.Label193 = New System.Windows.Forms.Label
        Me.Label174 = New System.Windows.Forms.Label
        Me.Label175 = New System.Windows.Forms.Label
        Me.Label173 = New System.Windows.Forms.Label
        Me.Def_Temp_CloudSensor_Treshold = New System.Windows.Forms.MaskedTextBox
        Me.Def_Temp_Weather_Out_Treshold = New System.Windows.Forms.MaskedTextBox
        Me.Def_Temp_Weather_In_Treshold = New System.Windows.Forms.MaskedTextBox
        Me.Def_Temp_Hum_Treshold = New System.Windows.Forms.MaskedTextBox
        Me.Label179 = New System.Windows.Forms.Label
        Me.Label178 = New System.Windows.Forms.Label
        Me.Def_Temp_Out_Treshold = New System.Windows.Forms.MaskedTextBox
        Me.Label177 = New System.Windows.Forms.Label
        Me.Def_Temp_Hum_Hist = New System.Windows.Forms.MaskedTextBox
        Me.Def_Temp_Out_Hist = New System.Windows.Forms.MaskedTextBox
        Me.Def_Temp_In_Hist = New System.Windows.Forms.MaskedTextBox
        Me.Def_Temp_In_Treshold = New System.Windows.Forms.MaskedTextBox
        Me.Label172 = New System.Windows.Forms.Label
        Me.Def_Temp_CloudSensor_ActiveRelay2 = New System.Windows.Forms.ComboBox
        Me.Def_Temp_Weather_Out_ActiveRelay2 = New System.Windows.Forms.ComboBox
        Me.Label161 = New System.Windows.Forms.Label
        Me.Def_Temp_Weather_In_ActiveRelay2 = New System.Windows.Forms.ComboBox
        Me.Def_Temp_CloudSensor_ActiveRelay1 = New System.Windows.Forms.ComboBox
        Me.Def_Temp_Weather_Out_ActiveRelay1 = New System.Windows.Forms.ComboBox
        Me.Label160 = New System.Windows.Forms.Label
        Me.Def_Temp_Weather_In_ActiveRelay1 = New System.Windows.Forms.ComboBox
        Me.Def_Temp_Hum_ActiveRelay2 = New System.Windows.Forms.ComboBox
        Me.Def_Temp_Hum_ActiveRelay1 = New System.Windows.Forms.ComboBox
        Me.Def_Temp_Out_ActiveRelay2 = New System.Windows.Forms.ComboBox
        Me.Def_Temp_Out_ActiveRelay1 = New System.Windows.Forms.ComboBox
        Me.Def_Temp_In_ActiveRelay2 = New System.Windows.Forms.ComboBox
        Me.Def_Temp_In_ActiveRelay1 = New System.Windows.Forms.ComboBox
        Me.Weather = New System.Windows.Forms.TabPage
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.Def_Weather_AutoClouseShutter_On_Unsafe_State = New System.Windows.Forms.CheckBox
        Me.GroupBox9 = New System.Windows.Forms.GroupBox
        Me.Def_Weather_GoToBadWeatherCounter_Max = New System.Windows.Forms.MaskedTextBox
        Me.Label146 = New System.Windows.Forms.Label
        Me.Label100 = New System.Windows.Forms.Label
        Me.Def_WeatherMidWindSpeed = New System.Windows.Forms.MaskedTextBox
        Me.Def_WeatherHiWindSpeed = New System.Windows.Forms.MaskedTextBox
        Me.Label98 = New System.Windows.Forms.Label
        Me.Label97 = New System.Windows.Forms.Label
        Me.Def_WeatherScanInterval = New System.Windows.Forms.MaskedTextBox
        Me.Label96 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Def_Weather_SQM_Type = New System.Windows.Forms.ComboBox
        Me.Label147 = New System.Windows.Forms.Label
        Me.Def_Weather_SQM_Status_FileName = New System.Windows.Forms.TextBox
        Me.Button_Select_SQM_Status_FileName = New System.Windows.Forms.Button
        Me.Label152 = New System.Windows.Forms.Label
        Me.GroupBox_WeatherStation = New System.Windows.Forms.GroupBox
        Me.Def_Weather_CurrentData_FileName = New System.Windows.Forms.TextBox
        Me.Label92 = New System.Windows.Forms.Label
        Me.Button_Select_Current_Wether_FileName = New System.Windows.Forms.Button
        Me.Def_Weather_StationType = New System.Windows.Forms.ComboBox
        Me.Label93 = New System.Windows.Forms.Label
        Me.GroupBox_CloudSensor = New System.Windows.Forms.GroupBox
        Me.Def_Weather_Boltwood_CloudSensor_Log_Directory = New System.Windows.Forms.TextBox
        Me.Button_Select_Boltwood_Log_Directory = New System.Windows.Forms.Button
        Me.Def_Weather_Current_Sky_Condition_Log_Filename = New System.Windows.Forms.TextBox
        Me.Label94 = New System.Windows.Forms.Label
        Me.Label90 = New System.Windows.Forms.Label
        Me.Def_Weather_AllSky_Camera_Ip_Address = New System.Windows.Forms.TextBox
        Me.Button_Select_CloudSensor_Status_FileName = New System.Windows.Forms.Button
        Me.Label91 = New System.Windows.Forms.Label
        Me.Def_Weather_CloudSensor_Type = New System.Windows.Forms.ComboBox
        Me.Label95 = New System.Windows.Forms.Label
        Me.Relays = New System.Windows.Forms.TabPage
        Me.Sensors = New System.Windows.Forms.TabPage
        Me.GroupBox_SensorRole = New System.Windows.Forms.GroupBox
        Me.Def_Sensor_Role_Number_02_Rotate_CCW = New System.Windows.Forms.TextBox
        Me.Def_Sensor_Role_Number_01_Az_Counter = New System.Windows.Forms.TextBox
        Me.Label59 = New System.Windows.Forms.Label
        Me.Label60 = New System.Windows.Forms.Label
        Me.Def_Sensor_Role_Number_13_Free_Input = New System.Windows.Forms.TextBox
        Me.Def_Sensor_Role_Number_12_Power_Failure = New System.Windows.Forms.TextBox
        Me.Def_Sensor_Role_Number_11_Observatory_Safe = New System.Windows.Forms.TextBox
        Me.Def_Sensor_Role_Number_10_Cloud_Sensor = New System.Windows.Forms.TextBox
        Me.Def_Sensor_Role_Number_09_Rain_Sensor = New System.Windows.Forms.TextBox
        Me.Def_Sensor_Role_Number_08_Scope_At_Home = New System.Windows.Forms.TextBox
        Me.Def_Sensor_Role_Number_07_Shutter_2_Close = New System.Windows.Forms.TextBox
        Me.Def_Sensor_Role_Number_06_Shutter_2_Open = New System.Windows.Forms.TextBox
        Me.Def_Sensor_Role_Number_05_Shutter_1_Close = New System.Windows.Forms.TextBox
        Me.Label137 = New System.Windows.Forms.Label
        Me.Label136 = New System.Windows.Forms.Label
        Me.Label135 = New System.Windows.Forms.Label
        Me.Label134 = New System.Windows.Forms.Label
        Me.Label133 = New System.Windows.Forms.Label
        Me.Label132 = New System.Windows.Forms.Label
        Me.Label129 = New System.Windows.Forms.Label
        Me.Label128 = New System.Windows.Forms.Label
        Me.Label61 = New System.Windows.Forms.Label
        Me.Def_Sensor_Role_Number_04_Shutter_1_Open = New System.Windows.Forms.TextBox
        Me.Label62 = New System.Windows.Forms.Label
        Me.Def_Sensor_Role_Number_03_Home = New System.Windows.Forms.TextBox
        Me.Label63 = New System.Windows.Forms.Label
        Me.WWW = New System.Windows.Forms.TabPage
        Me.GroupBox11 = New System.Windows.Forms.GroupBox
        Me.Def_Ftp_Server_HTML_Export_MaximDL_Camera_State = New System.Windows.Forms.CheckBox
        Me.Def_Ftp_Server_HTML_Export_Telescope_State = New System.Windows.Forms.CheckBox
        Me.Def_Ftp_Server_HTML_Export_CloudSensorData = New System.Windows.Forms.CheckBox
        Me.Def_Ftp_Server_HTML_Export_WeatherData = New System.Windows.Forms.CheckBox
        Me.Def_Ftp_Server_HTML_Export_SkyCondition_JPG = New System.Windows.Forms.CheckBox
        Me.Def_Ftp_Server_HTML_Export_DomeRadar_JPG = New System.Windows.Forms.CheckBox
        Me.Def_Ftp_Server_HTML_Export_DomeState_JPG = New System.Windows.Forms.CheckBox
        Me.Def_Ftp_Server_HTML_Export_InternalSensors = New System.Windows.Forms.CheckBox
        Me.Def_Ftp_Server_HTML_Export_Dome_State = New System.Windows.Forms.CheckBox
        Me.GroupBox13 = New System.Windows.Forms.GroupBox
        Me.Def_Ftp_Server_Enable_MaximDL_Photo_Export = New System.Windows.Forms.CheckBox
        Me.Def_Ftp_Server_Enable_Html_Export = New System.Windows.Forms.CheckBox
        Me.Def_Ftp_Server_Enable_Command_Proccesor = New System.Windows.Forms.CheckBox
        Me.Def_Ftp_Server_Enable_Current_Dome_Status = New System.Windows.Forms.CheckBox
        Me.Label201 = New System.Windows.Forms.Label
        Me.Label159 = New System.Windows.Forms.Label
        Me.Label204 = New System.Windows.Forms.Label
        Me.Label203 = New System.Windows.Forms.Label
        Me.Label202 = New System.Windows.Forms.Label
        Me.Label192 = New System.Windows.Forms.Label
        Me.Label190 = New System.Windows.Forms.Label
        Me.Label191 = New System.Windows.Forms.Label
        Me.Label148 = New System.Windows.Forms.Label
        Me.Label158 = New System.Windows.Forms.Label
        Me.Label111 = New System.Windows.Forms.Label
        Me.Label189 = New System.Windows.Forms.Label
        Me.Label_Def_Ftp_Server_Address = New System.Windows.Forms.Label
        Me.Def_Ftp_Server_Loop_MaximDL_Photo_Export = New System.Windows.Forms.TextBox
        Me.Def_Ftp_Server_Loop_Html_Export = New System.Windows.Forms.TextBox
        Me.Def_Ftp_Server_Loop_Command_Proccesor = New System.Windows.Forms.TextBox
        Me.Def_Ftp_Server_Loop_Current_Dome_Status = New System.Windows.Forms.TextBox
        Me.Def_Ftp_Server_Password = New System.Windows.Forms.TextBox
        Me.Def_Ftp_Server_MaximDL_Photo_FileName = New System.Windows.Forms.TextBox
        Me.Def_Ftp_Server_HTML_Template_FileName = New System.Windows.Forms.TextBox
        Me.Def_Ftp_Server_Current_Dome_Status_FileName = New System.Windows.Forms.TextBox
        Me.Def_Ftp_Server_Command_FileName = New System.Windows.Forms.TextBox
        Me.Def_Ftp_Server_UserName = New System.Windows.Forms.TextBox
        Me.Def_Ftp_Server_Address = New System.Windows.Forms.TextBox
        Me.Daily = New System.Windows.Forms.TabPage
        Me.GroupBox17 = New System.Windows.Forms.GroupBox
        Me.Def_Daily_Activate_Daily_Scripts = New System.Windows.Forms.CheckBox
        Me.GroupBox21 = New System.Windows.Forms.GroupBox
        Me.Planet_AZ_Label = New System.Windows.Forms.Label
        Me.Planet_DEC_Label = New System.Windows.Forms.Label
        Me.Planet_Set_Label = New System.Windows.Forms.Label
        Me.Planet_ALT_Label = New System.Windows.Forms.Label
        Me.Planet_RA_Label = New System.Windows.Forms.Label
        Me.Planet_Rise_Label = New System.Windows.Forms.Label
        Me.Label218 = New System.Windows.Forms.Label
        Me.Label217 = New System.Windows.Forms.Label
        Me.Label216 = New System.Windows.Forms.Label
        Me.Label208 = New System.Windows.Forms.Label
        Me.Label207 = New System.Windows.Forms.Label
        Me.Label206 = New System.Windows.Forms.Label
        Me.Def_Daily_Telescope_Slew_To_Object = New System.Windows.Forms.CheckBox
        Me.Label209 = New System.Windows.Forms.Label
        Me.Def_Daily_Object_Selector = New System.Windows.Forms.ComboBox
        Me.GroupBox16 = New System.Windows.Forms.GroupBox
        Me.Def_Daily_Day_Sunday = New System.Windows.Forms.CheckBox
        Me.Def_Daily_Day_Saturday = New System.Windows.Forms.CheckBox
        Me.Def_Daily_Day_Friday = New System.Windows.Forms.CheckBox
        Me.Def_Daily_Day_Thursday = New System.Windows.Forms.CheckBox
        Me.Def_Daily_Day_Wednesday = New System.Windows.Forms.CheckBox
        Me.Def_Daily_Day_Tuesday = New System.Windows.Forms.CheckBox
        Me.Def_Daily_Day_Monday = New System.Windows.Forms.CheckBox
        Me.GroupBox_Daily_Finish = New System.Windows.Forms.GroupBox
        Me.Def_Daily_Finish_Script_Was_Rised = New System.Windows.Forms.CheckBox
        Me.Def_Daily_Finish_On_Object_Set = New System.Windows.Forms.CheckBox
        Me.Def_Daily_Finish_On_Time = New System.Windows.Forms.CheckBox
        Me.Label210 = New System.Windows.Forms.Label
        Me.Def_Daily_Finish_On_Object_Set_Offset = New System.Windows.Forms.MaskedTextBox
        Me.Def_Daily_Finish_On_Time_Offset = New System.Windows.Forms.MaskedTextBox
        Me.Label215 = New System.Windows.Forms.Label
        Me.Label212 = New System.Windows.Forms.Label
        Me.GroupBox_Daily_Start = New System.Windows.Forms.GroupBox
        Me.Def_Daily_Start_On_Object_Rise = New System.Windows.Forms.CheckBox
        Me.Def_Daily_Start_On_Time = New System.Windows.Forms.CheckBox
        Me.Def_Daily_Start_Script_Was_Rised = New System.Windows.Forms.CheckBox
        Me.Label211 = New System.Windows.Forms.Label
        Me.Def_Daily_Start_On_Object_Rise_Offset = New System.Windows.Forms.MaskedTextBox
        Me.Def_Daily_Start_On_Time_Offset = New System.Windows.Forms.MaskedTextBox
        Me.Button_About = New System.Windows.Forms.Button
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Label48 = New System.Windows.Forms.Label
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.Label49 = New System.Windows.Forms.Label
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.Label50 = New System.Windows.Forms.Label
        Me.TextBox4 = New System.Windows.Forms.TextBox
        Me.TextBox5 = New System.Windows.Forms.TextBox
        Me.Label51 = New System.Windows.Forms.Label
        Me.Label52 = New System.Windows.Forms.Label
        Me.TextBox6 = New System.Windows.Forms.TextBox
        Me.Label53 = New System.Windows.Forms.Label
        Me.TextBox7 = New System.Windows.Forms.TextBox
        Me.Label54 = New System.Windows.Forms.Label
        Me.TextBox8 = New System.Windows.Forms.TextBox
        Me.Label55 = New System.Windows.Forms.Label
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog
        Me.GroupBox_DomeGeometry.SuspendLayout()
        Me.GroupBox_SensorsPosition.SuspendLayout()
        Me.GroupBox_SensorsName.SuspendLayout()
        Me.GroupBox_RelaysName.SuspendLayout()
        Me.GroupBox_RelaysRole.SuspendLayout()
        Me.GroupBox_DomeMechanics.SuspendLayout()
        Me.GroupBox_ProgramFlow.SuspendLayout()
        Me.GroupBox_Shutter_Auto_Close.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.Dome.SuspendLayout()
        Me.GroupBox14.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox_DomeRotate.SuspendLayout()
        Me.GroupBox_MovmentDelays.SuspendLayout()
        Me.CardConfiguration.SuspendLayout()
        Me.GroupBox15.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.Telescope.SuspendLayout()
        Me.GroupBox_Side_Of_Pier_Diagram.SuspendLayout()
        Me.GroupBox_SiteInfo.SuspendLayout()
        Me.GroupBox_ParkSensor.SuspendLayout()
        Me.GroupBox_TelescopeSetup.SuspendLayout()
        Me.GroupBox_Side_Of_Pier.SuspendLayout()
        Me.Program.SuspendLayout()
        Me.GroupBox12.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox_Program.SuspendLayout()
        Me.GroupBox_AscomBox.SuspendLayout()
        Me.GroupBox_MapPoints.SuspendLayout()
        Me.GroupBox_ASCOMLogFiles.SuspendLayout()
        Me.GroupBox_LogFiles.SuspendLayout()
        Me.DomeHeat.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.Weather.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox_WeatherStation.SuspendLayout()
        Me.GroupBox_CloudSensor.SuspendLayout()
        Me.Relays.SuspendLayout()
        Me.Sensors.SuspendLayout()
        Me.GroupBox_SensorRole.SuspendLayout()
        Me.WWW.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        Me.GroupBox13.SuspendLayout()
        Me.Daily.SuspendLayout()
        Me.GroupBox17.SuspendLayout()
        Me.GroupBox21.SuspendLayout()
        Me.GroupBox16.SuspendLayout()
        Me.GroupBox_Daily_Finish.SuspendLayout()
        Me.GroupBox_Daily_Start.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Def_DomeHomePosition
        '
        Me.HelpProvider1.SetHelpKeyword(Me.Def_DomeHomePosition, "540")
        Me.HelpProvider1.SetHelpNavigator(Me.Def_DomeHomePosition, System.Windows.Forms.HelpNavigator.TopicId)
        Me.Def_DomeHomePosition.Location = New System.Drawing.Point(97, 14)
        Me.Def_DomeHomePosition.Name = "Def_DomeHomePosition"
        Me.HelpProvider1.SetShowHelp(Me.Def_DomeHomePosition, True)
        Me.Def_DomeHomePosition.Size = New System.Drawing.Size(50, 20)
        Me.Def_DomeHomePosition.TabIndex = 0
        Me.Def_DomeHomePosition.Text = "0"
        Me.ToolTip1.SetToolTip(Me.Def_DomeHomePosition, "Enter Home Sensor Position in degrees")
        '
        'Def_DomeParkPosition
        '
        Me.HelpProvider1.SetHelpKeyword(Me.Def_DomeParkPosition, "540")
        Me.HelpProvider1.SetHelpNavigator(Me.Def_DomeParkPosition, System.Windows.Forms.HelpNavigator.TopicId)
        Me.Def_DomeParkPosition.Location = New System.Drawing.Point(97, 37)
        Me.Def_DomeParkPosition.Name = "Def_DomeParkPosition"
        Me.HelpProvider1.SetShowHelp(Me.Def_DomeParkPosition, True)
        Me.Def_DomeParkPosition.Size = New System.Drawing.Size(50, 20)
        Me.Def_DomeParkPosition.TabIndex = 1
        Me.Def_DomeParkPosition.Text = "0"
        Me.ToolTip1.SetToolTip(Me.Def_DomeParkPosition, "Enter Park Position in degrees")
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(75, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Home Position"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(7, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Park Position "
        '
        'GroupBox_DomeGeometry
        '
        Me.GroupBox_DomeGeometry.Controls.Add(Me.Label167)
        Me.GroupBox_DomeGeometry.Controls.Add(Me.Label165)
        Me.GroupBox_DomeGeometry.Controls.Add(Me.Label13)
        Me.GroupBox_DomeGeometry.Controls.Add(Me.Label12)
        Me.GroupBox_DomeGeometry.Controls.Add(Me.Label11)
        Me.GroupBox_DomeGeometry.Controls.Add(Me.Label9)
        Me.GroupBox_DomeGeometry.Controls.Add(Me.Label166)
        Me.GroupBox_DomeGeometry.Controls.Add(Me.Label10)
        Me.GroupBox_DomeGeometry.Controls.Add(Me.Label164)
        Me.GroupBox_DomeGeometry.Controls.Add(Me.Def_Shutter_2_MaxOpening_Degree)
        Me.GroupBox_DomeGeometry.Controls.Add(Me.Label8)
        Me.GroupBox_DomeGeometry.Controls.Add(Me.Def_Shutter_1_MaxOpening_Degree)
        Me.GroupBox_DomeGeometry.Controls.Add(Me.Def_Gem_Axis)
        Me.GroupBox_DomeGeometry.Controls.Add(Me.Label7)
        Me.GroupBox_DomeGeometry.Controls.Add(Me.Def_DomeRadius)
        Me.GroupBox_DomeGeometry.Controls.Add(Me.Label4)
        Me.GroupBox_DomeGeometry.Controls.Add(Me.Def_Scope_Z0)
        Me.GroupBox_DomeGeometry.Controls.Add(Me.Label5)
        Me.GroupBox_DomeGeometry.Controls.Add(Me.Label6)
        Me.GroupBox_DomeGeometry.Controls.Add(Me.Def_Scope_Y0)
        Me.GroupBox_DomeGeometry.Controls.Add(Me.Def_Scope_X0)
        Me.HelpProvider1.SetHelpKeyword(Me.GroupBox_DomeGeometry, "310")
        Me.HelpProvider1.SetHelpNavigator(Me.GroupBox_DomeGeometry, System.Windows.Forms.HelpNavigator.TopicId)
        Me.GroupBox_DomeGeometry.Location = New System.Drawing.Point(6, 8)
        Me.GroupBox_DomeGeometry.Name = "GroupBox_DomeGeometry"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox_DomeGeometry, True)
        Me.GroupBox_DomeGeometry.Size = New System.Drawing.Size(241, 193)
        Me.GroupBox_DomeGeometry.TabIndex = 59
        Me.GroupBox_DomeGeometry.TabStop = False
        Me.GroupBox_DomeGeometry.Text = "Dome Geometry"
        Me.ToolTip1.SetToolTip(Me.GroupBox_DomeGeometry, "Dome geometry definition")
        Me.GroupBox_DomeGeometry.UseCompatibleTextRendering = True
        '
        'Label167
        '
        Me.Label167.AutoSize = True
        Me.Label167.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label167.Location = New System.Drawing.Point(198, 168)
        Me.Label167.Name = "Label167"
        Me.Label167.Size = New System.Drawing.Size(12, 13)
        Me.Label167.TabIndex = 16
        Me.Label167.Text = "°"
        '
        'Label165
        '
        Me.Label165.AutoSize = True
        Me.Label165.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label165.Location = New System.Drawing.Point(198, 145)
        Me.Label165.Name = "Label165"
        Me.Label165.Size = New System.Drawing.Size(12, 13)
        Me.Label165.TabIndex = 16
        Me.Label165.Text = "°"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label13.Location = New System.Drawing.Point(198, 128)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(25, 13)
        Me.Label13.TabIndex = 16
        Me.Label13.Text = "mm"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label12.Location = New System.Drawing.Point(198, 98)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(25, 13)
        Me.Label12.TabIndex = 16
        Me.Label12.Text = "mm"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label11.Location = New System.Drawing.Point(198, 74)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(25, 13)
        Me.Label11.TabIndex = 16
        Me.Label11.Text = "mm"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label9.Location = New System.Drawing.Point(198, 48)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(25, 13)
        Me.Label9.TabIndex = 16
        Me.Label9.Text = "mm"
        '
        'Label166
        '
        Me.Label166.AutoSize = True
        Me.Label166.Location = New System.Drawing.Point(7, 171)
        Me.Label166.Name = "Label166"
        Me.Label166.Size = New System.Drawing.Size(140, 13)
        Me.Label166.TabIndex = 15
        Me.Label166.Text = "Shutter 2 Max Open Degree"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label10.Location = New System.Drawing.Point(198, 22)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(25, 13)
        Me.Label10.TabIndex = 16
        Me.Label10.Text = "mm"
        '
        'Label164
        '
        Me.Label164.AutoSize = True
        Me.Label164.Location = New System.Drawing.Point(7, 148)
        Me.Label164.Name = "Label164"
        Me.Label164.Size = New System.Drawing.Size(140, 13)
        Me.Label164.TabIndex = 15
        Me.Label164.Text = "Shutter 1 Max Open Degree"
        '
        'Def_Shutter_2_MaxOpening_Degree
        '
        Me.Def_Shutter_2_MaxOpening_Degree.Location = New System.Drawing.Point(156, 168)
        Me.Def_Shutter_2_MaxOpening_Degree.Name = "Def_Shutter_2_MaxOpening_Degree"
        Me.Def_Shutter_2_MaxOpening_Degree.Size = New System.Drawing.Size(36, 20)
        Me.Def_Shutter_2_MaxOpening_Degree.TabIndex = 14
        Me.Def_Shutter_2_MaxOpening_Degree.Text = "99"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(7, 124)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(96, 13)
        Me.Label8.TabIndex = 15
        Me.Label8.Text = "GEM Axis Offset - r"
        '
        'Def_Shutter_1_MaxOpening_Degree
        '
        Me.Def_Shutter_1_MaxOpening_Degree.Location = New System.Drawing.Point(156, 145)
        Me.Def_Shutter_1_MaxOpening_Degree.Name = "Def_Shutter_1_MaxOpening_Degree"
        Me.Def_Shutter_1_MaxOpening_Degree.Size = New System.Drawing.Size(36, 20)
        Me.Def_Shutter_1_MaxOpening_Degree.TabIndex = 14
        Me.Def_Shutter_1_MaxOpening_Degree.Text = "99"
        '
        'Def_Gem_Axis
        '
        Me.HelpProvider1.SetHelpKeyword(Me.Def_Gem_Axis, "520")
        Me.HelpProvider1.SetHelpNavigator(Me.Def_Gem_Axis, System.Windows.Forms.HelpNavigator.TopicId)
        Me.Def_Gem_Axis.Location = New System.Drawing.Point(142, 121)
        Me.Def_Gem_Axis.Name = "Def_Gem_Axis"
        Me.HelpProvider1.SetShowHelp(Me.Def_Gem_Axis, True)
        Me.Def_Gem_Axis.Size = New System.Drawing.Size(50, 20)
        Me.Def_Gem_Axis.TabIndex = 14
        Me.Def_Gem_Axis.Text = "0"
        Me.ToolTip1.SetToolTip(Me.Def_Gem_Axis, "For help see Dome Geometry chapter in Help Menu or Press F1")
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(7, 98)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(88, 13)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "Dome Radius - R"
        '
        'Def_DomeRadius
        '
        Me.HelpProvider1.SetHelpKeyword(Me.Def_DomeRadius, "520")
        Me.HelpProvider1.SetHelpNavigator(Me.Def_DomeRadius, System.Windows.Forms.HelpNavigator.TopicId)
        Me.Def_DomeRadius.Location = New System.Drawing.Point(142, 95)
        Me.Def_DomeRadius.Name = "Def_DomeRadius"
        Me.HelpProvider1.SetShowHelp(Me.Def_DomeRadius, True)
        Me.Def_DomeRadius.Size = New System.Drawing.Size(50, 20)
        Me.Def_DomeRadius.TabIndex = 12
        Me.Def_DomeRadius.Text = "1500"
        Me.ToolTip1.SetToolTip(Me.Def_DomeRadius, "For help see Dome Geometry chapter in Help Menu or Press F1")
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(7, 74)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(127, 13)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "Scope Position Z (+U/-D)"
        '
        'Def_Scope_Z0
        '
        Me.HelpProvider1.SetHelpKeyword(Me.Def_Scope_Z0, "520")
        Me.HelpProvider1.SetHelpNavigator(Me.Def_Scope_Z0, System.Windows.Forms.HelpNavigator.TopicId)
        Me.Def_Scope_Z0.Location = New System.Drawing.Point(142, 71)
        Me.Def_Scope_Z0.Name = "Def_Scope_Z0"
        Me.HelpProvider1.SetShowHelp(Me.Def_Scope_Z0, True)
        Me.Def_Scope_Z0.Size = New System.Drawing.Size(50, 20)
        Me.Def_Scope_Z0.TabIndex = 10
        Me.Def_Scope_Z0.Text = "0"
        Me.ToolTip1.SetToolTip(Me.Def_Scope_Z0, "For help see Dome Geometry chapter in Help Menu or Press F1")
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(7, 48)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(129, 13)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Scope Position Y (+E/-W)"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(7, 22)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(126, 13)
        Me.Label6.TabIndex = 8
        Me.Label6.Text = "Scope Position X (+S/-N)"
        '
        'Def_Scope_Y0
        '
        Me.HelpProvider1.SetHelpKeyword(Me.Def_Scope_Y0, "520")
        Me.HelpProvider1.SetHelpNavigator(Me.Def_Scope_Y0, System.Windows.Forms.HelpNavigator.TopicId)
        Me.Def_Scope_Y0.Location = New System.Drawing.Point(142, 45)
        Me.Def_Scope_Y0.Name = "Def_Scope_Y0"
        Me.HelpProvider1.SetShowHelp(Me.Def_Scope_Y0, True)
        Me.Def_Scope_Y0.Size = New System.Drawing.Size(50, 20)
        Me.Def_Scope_Y0.TabIndex = 7
        Me.Def_Scope_Y0.Text = "0"
        Me.ToolTip1.SetToolTip(Me.Def_Scope_Y0, "For help see Dome Geometry chapter in Help Menu or Press F1")
        '
        'Def_Scope_X0
        '
        Me.HelpProvider1.SetHelpKeyword(Me.Def_Scope_X0, "520")
        Me.HelpProvider1.SetHelpNavigator(Me.Def_Scope_X0, System.Windows.Forms.HelpNavigator.TopicId)
        Me.Def_Scope_X0.Location = New System.Drawing.Point(142, 19)
        Me.Def_Scope_X0.Name = "Def_Scope_X0"
        Me.HelpProvider1.SetShowHelp(Me.Def_Scope_X0, True)
        Me.Def_Scope_X0.Size = New System.Drawing.Size(50, 20)
        Me.Def_Scope_X0.TabIndex = 6
        Me.Def_Scope_X0.Text = "0"
        Me.ToolTip1.SetToolTip(Me.Def_Scope_X0, "For help see Dome Geometry chapter in Help Menu or Press F1")
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label15.Location = New System.Drawing.Point(153, 40)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(12, 13)
        Me.Label15.TabIndex = 16
        Me.Label15.Text = "°"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label14.Location = New System.Drawing.Point(153, 17)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(12, 13)
        Me.Label14.TabIndex = 16
        Me.Label14.Text = "°"
        '
        'GroupBox_SensorsPosition
        '
        Me.GroupBox_SensorsPosition.Controls.Add(Me.ButtonSetParkPosition)
        Me.GroupBox_SensorsPosition.Controls.Add(Me.Label15)
        Me.GroupBox_SensorsPosition.Controls.Add(Me.Label14)
        Me.GroupBox_SensorsPosition.Controls.Add(Me.Def_DomeParkPosition)
        Me.GroupBox_SensorsPosition.Controls.Add(Me.Def_DomeHomePosition)
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
        InitializeComponentPart5()
        InitializeComponentPart6()
        InitializeComponentPart7()
        InitializeComponentPart8()
    End Sub

End Class
