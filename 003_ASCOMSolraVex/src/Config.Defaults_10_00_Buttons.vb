#Region "Imports"

' For Serial communication
Imports System.IO
Imports System.IO.Ports

' For ASCOM drivers specific to .Net
Imports ASCOM
Imports ASCOM.Utilities
Imports ASCOM.DeviceInterface
#End Region
Partial Public Class Config
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Loads one complete default set into the Def_ controls of the form: the card's input/output
    ''' role numbers first, then every other field. Only the controls change; nothing reaches the
    ''' stored settings until Save Settings runs. Compared with RestoreDefaultsSettings_00, this set
    ''' uses battery thresholds of "0", an azimuth counter range of -9000 to 9000, dome inertia 2
    ''' and an absolute map point path. It also never touches Def_DomeAzCounterFor360 or
    ''' Def_Max_Graph_List_Count, so those two keep whatever they held before.
    ''' </summary>
    Private Sub RestoreDefaultsSettings_10()

        ' Role numbers are filled before the names and other values. The rest of this routine does
        ' not read them, so the order is only for grouping.
        RestoreDefaultsSettings_10_InpOut()

        Def_Card_NegHomeSensor.CheckState = CheckState.Checked

        ' These are strings here, while most other fields get numbers. In _00 both thresholds are
        ' "11".
        Def_Low_Battery_Treshold_Shutter.Text = "0"
        Def_Low_Battery_Treshold_Dome.Text = "0"

        ' Numbers assigned to Text are converted to their string form by VB's implicit conversion,
        ' so 5 becomes "5". The same holds for every numeric assignment below.
        Def_GoToPowerFail_Counter_Max.Text = 5

        ' Dome Coordinate
        'Dome Az
        Def_DomeAzCounter_Min.Text = -9000
        ' This range is wider than the -2000 to 2000 range set by RestoreDefaultsSettings_00.
        Def_DomeAzCounter_Max.Text = 9000

        ' Home Position
        Def_DomeHomePosition.Text = 0
        Def_DomeParkPosition.Text = 0

        ' Stop Pause
        Def_DomeStopPause.Text = 1000

        Def_Gem_Axis.Text = 0

        ' Relays
        Def_Relays_Name_01.Text = "Rotation CW"
        ' These fourteen labels are identical to the ones in the _00 set. Only the role-number
        ' routines assign numbers to the relays.
        Def_Relays_Name_02.Text = "Rotation CCW"
        Def_Relays_Name_03.Text = "Shutter Open"
        Def_Relays_Name_04.Text = "Shutter Close"
        Def_Relays_Name_05.Text = "Telescope On/Off"
        Def_Relays_Name_06.Text = "Camera On/Off"
        Def_Relays_Name_07.Text = "Light On/Off"
        Def_Relays_Name_08.Text = "Fan On/Off"
        Def_Relays_Name_09.Text = "REL1"
        Def_Relays_Name_10.Text = "REL2"
        Def_Relays_Name_11.Text = "REL3"
        Def_Relays_Name_12.Text = "REL4"
        Def_Relays_Name_13.Text = "Shutter 2 - Open"
        Def_Relays_Name_14.Text = "Shutter 2 - Close"

        Def_Scope_X0.Text = 0
        Def_Scope_Y0.Text = 0
        Def_Scope_Z0.Text = 0
        Def_TelescopePositionScanInterval.Text = 2

        Def_SideOfPier_Use.Checked = True

        ' Sensors Name 
        ' Sensors
        Def_Sensor_Name_01.Text = "Az Counter"
        ' The thirteen sensor labels match the _00 set one for one.
        Def_Sensor_Name_02.Text = "Rotate CWW"
        Def_Sensor_Name_03.Text = "Dome At Home"
        Def_Sensor_Name_04.Text = "Shutter 1 Open"
        Def_Sensor_Name_05.Text = "Shutter 1 Close"
        Def_Sensor_Name_06.Text = "Shutter 2 Open"
        Def_Sensor_Name_07.Text = "Shutter 2 Close"
        Def_Sensor_Name_08.Text = "Scope At Home"
        Def_Sensor_Name_09.Text = "Rain Sensor"
        Def_Sensor_Name_10.Text = "Cloud Sensor"
        Def_Sensor_Name_11.Text = "Observatory Safe"
        Def_Sensor_Name_12.Text = "Power Failure"
        Def_Sensor_Name_13.Text = "Free Input"

        ' USB card Address
        Def_Card_USBdress.Text = 0

        ' Debounce counter
        Def_DebounceTime_Counter.Text = 2

        ' Debounce Sensor
        Def_DebounceTime_Sensors.Text = 30

        Def_Site_Latitude_Direction.Text = "N"
        Def_Site_Latitude_Degrees.Text = 0
        Def_Site_Latitude_Minutes.Text = 0
        Def_Site_Latitude_Seconds.Text = 0

        Def_Site_Longitude_Direction.Text = "E"
        Def_Site_Longitude_Degrees.Text = 0
        Def_Site_Longitude_Minutes.Text = 0
        Def_Site_Longitude_Seconds.Text = 0

        Def_TelescopeAtPark_Alt.Text = 0
        Def_TelescopeAtPark_Az.Text = 0
        Def_telescopeWakeUpPause.Text = 2
        Def_Telescope_Type.Text = "ASCOM"
        Def_Telescope_Sync_Slave.CheckState = CheckState.Checked

        Def_Shutter_1_SensorDelay.Text = 3000
        Def_Shutter_1_MaxOpeningTime.Text = 50


        Def_RotateMinDelta.Text = 1
        ' Inertia is 2 in this set and 0 in the _00 set. No other timing field here differs
        ' between the two.
        Def_DomeInertia.Text = 2

        Def_Rotate_TimeCheck.Text = 5


        ' LOG File Name
        Def_Log_FileName.Text = myDome.DefaultProgramLogFileName
        ' Both log names are read from myDome when the routine runs, so they follow whatever
        ' defaults myDome reports at that moment.
        Def_Log_FileName_ASCOM.Text = myDome.DefaultProgramLogASCOMFileName

        ' Log File Enable
        Def_Log_Enable.Checked = True
        Def_Log_Max_File_Size.Text = 1024

        ' Weather
        Def_Weather_AllSky_Camera_Ip_Address.Text = ""
        Def_Weather_Current_Sky_Condition_Log_Filename.Text = ""
        Def_Weather_CurrentData_FileName.Text = ""
        Def_Weather_StationType.Text = "None"
        Def_Weather_Boltwood_CloudSensor_Log_Directory.Text = ""
        Def_Weather_CloudSensor_Type.Text = "None"

        Def_WeatherScanInterval.Text = 5
        Def_WeatherMidWindSpeed.Text = 5
        Def_WeatherHiWindSpeed.Text = 40
        Def_Weather_GoToBadWeatherCounter_Max.Text = 5
        Def_Weather_SQM_Status_FileName.Text = ""

        Def_Thermometers_Delta_Temp.Text = 0

        Def_Use_Card_Cloud_Sensor.Checked = False
        Def_Use_Card_Rain_Sensor.Checked = False
        Def_Use_Card_NoPower_Sensor.Checked = False
        Def_Use_Card_FreeInput_Sensor.Checked = False
        Def_Use_Low_Dome_Battery_Treshold.Checked = False
        Def_Use_Low_Shutter_Battery_Treshold.Checked = False
        Def_Use_Bad_Weather.Checked = False

        ' MapPoint
        Def_MapPoint_UseMapPoint.Checked = False
        ' This is an absolute path, while the _00 set stores only "MapPoints.txt".
        ' Button_Select_MapPoint_FileName_Click and Button_View_MapPoint_File_Click resolve the
        ' field through GetLogFileName with the same bare name as fallback.
        Def_MapPoint_FileName.Text = "c:\MiveVia\MapPoints.txt"


        Def_Rotate_Range_To.Text = 0
        Def_Rotate_Range_From.Text = 0

        ' Max Degroate Angle
        Def_Max_Derotate_Angle.Text = 180

        ' Use Two Shutters ?
        Def_Use_Two_Shutters.Checked = False
        Def_Shutter_Powered_By_Cable.Checked = True


        ' Script Directory
        Def_Script_Directory.Text = "c:\MiveVia\Scripts"


        ' Marks the form as holding values that differ from the stored settings. Among the
        ' handlers in this file, only ButtonSaveSettings_Click sets it back to False, and only
        ' after SaveSettings runs.
        zn_DefUpdated = True

    End Sub

    ''' <summary>
    ''' Role numbers for the "Simulator" card. The relay pairs are crossed: role 01 (CCW) gets 2 and
    ''' role 02 (CW) gets 1, shutter 1 open gets 4 and close gets 3, and roles 05 to 08 count down
    ''' from 8 to 5.
    ''' </summary>
    Private Sub RestoreDefaultsSettings_00_InpOut()

        ' Card Name
        Def_Card_Name.Text = "Simulator"
        Def_Relays_Role_Number_01_Rotation_CCW.Text = 2
        Def_Relays_Role_Number_02_Rotation_CW.Text = 1

        Def_Relays_Role_Number_03_Shutter_1_Open.Text = 4
        Def_Relays_Role_Number_04_Shutter_1_Close.Text = 3

        Def_Relays_Role_Number_05_Scope_On_Off.Text = 8
        Def_Relays_Role_Number_06_CCD_On_Off.Text = 7
        Def_Relays_Role_Number_07_Light_On_Off.Text = 6
        Def_Relays_Role_Number_08_Fan_On_Off.Text = 5

        ' The four auxiliary relays and the two shutter-2 relays take 21 to 26, a block separate
        ' from the 1 to 8 used by the first eight roles.
        Def_Relays_Role_Number_09_REL1.Text = 21
        Def_Relays_Role_Number_10_REL2.Text = 22
        Def_Relays_Role_Number_11_REL3.Text = 23
        Def_Relays_Role_Number_12_REL4.Text = 24

        Def_Relays_Role_Number_13_Shutter2_Open.Text = 25
        Def_Relays_Role_Number_14_Shutter2_Close.Text = 26

        ' Sensors 
        Def_Sensor_Role_Number_01_Az_Counter.Text = 1
        Def_Sensor_Role_Number_02_Rotate_CCW.Text = 2
        Def_Sensor_Role_Number_03_Home.Text = 3
        Def_Sensor_Role_Number_04_Shutter_1_Open.Text = 4
        Def_Sensor_Role_Number_05_Shutter_1_Close.Text = 5

        Def_Sensor_Role_Number_06_Shutter_2_Open.Text = 6
        Def_Sensor_Role_Number_07_Shutter_2_Close.Text = 7

        Def_Sensor_Role_Number_08_Scope_At_Home.Text = 8
        Def_Sensor_Role_Number_09_Rain_Sensor.Text = 9
        Def_Sensor_Role_Number_10_Cloud_Sensor.Text = 10
        Def_Sensor_Role_Number_11_Observatory_Safe.Text = 11
        Def_Sensor_Role_Number_12_Power_Failure.Text = 12
        Def_Sensor_Role_Number_13_Free_Input.Text = 13


    End Sub

    ''' <summary>
    ''' The second complete default set. It has the same structure as RestoreDefaultsSettings_10,
    ''' but it also sets Def_DomeAzCounterFor360 and Def_Max_Graph_List_Count, and it uses
    ''' thresholds of "11", a counter range of ±2000, inertia 0 and a relative map point name.
    ''' </summary>
    Private Sub RestoreDefaultsSettings_00()

        RestoreDefaultsSettings_00_InpOut()

        Def_Card_NegHomeSensor.CheckState = CheckState.Checked


        Def_Low_Battery_Treshold_Shutter.Text = "11"
        Def_Low_Battery_Treshold_Dome.Text = "11"

        Def_GoToPowerFail_Counter_Max.Text = 5

        ' Dome Coordinate
        'Dome Az
        Def_DomeAzCounterFor360.Text = 360
        Def_DomeAzCounter_Min.Text = -2000
        Def_DomeAzCounter_Max.Text = 2000

        ' Home Position
        Def_DomeHomePosition.Text = 0
        Def_DomeParkPosition.Text = 0

        ' Stop Pause
        Def_DomeStopPause.Text = 1000

        Def_Gem_Axis.Text = 0

        ' Relays
        Def_Relays_Name_01.Text = "Rotation CW"
        Def_Relays_Name_02.Text = "Rotation CCW"
        Def_Relays_Name_03.Text = "Shutter Open"
        Def_Relays_Name_04.Text = "Shutter Close"
        Def_Relays_Name_05.Text = "Telescope On/Off"
        Def_Relays_Name_06.Text = "Camera On/Off"
        Def_Relays_Name_07.Text = "Light On/Off"
        Def_Relays_Name_08.Text = "Fan On/Off"
        Def_Relays_Name_09.Text = "REL1"
        Def_Relays_Name_10.Text = "REL2"
        Def_Relays_Name_11.Text = "REL3"
        Def_Relays_Name_12.Text = "REL4"

        Def_Relays_Name_13.Text = "Shutter 2 - Open"
        Def_Relays_Name_14.Text = "Shutter 2 - Close"


        Def_Scope_X0.Text = 0
        Def_Scope_Y0.Text = 0
        Def_Scope_Z0.Text = 0
        Def_TelescopePositionScanInterval.Text = 2

        Def_SideOfPier_Use.Checked = True

        ' Sensors Name 
        ' Sensors
        Def_Sensor_Name_01.Text = "Az Counter"
        Def_Sensor_Name_02.Text = "Rotate CWW"
        Def_Sensor_Name_03.Text = "Dome At Home"
        Def_Sensor_Name_04.Text = "Shutter 1 Open"
        Def_Sensor_Name_05.Text = "Shutter 1 Close"
        Def_Sensor_Name_06.Text = "Shutter 2 Open"
        Def_Sensor_Name_07.Text = "Shutter 2 Close"
        Def_Sensor_Name_08.Text = "Scope At Home"
        Def_Sensor_Name_09.Text = "Rain Sensor"
        Def_Sensor_Name_10.Text = "Cloud Sensor"
        Def_Sensor_Name_11.Text = "Observatory Safe"
        Def_Sensor_Name_12.Text = "Power Failure"
        Def_Sensor_Name_13.Text = "Free Input"

        ' USB card Address
        Def_Card_USBdress.Text = 0

        ' Debounce counter
        Def_DebounceTime_Counter.Text = 2

        ' Debounce Sensor
        Def_DebounceTime_Sensors.Text = 30

        Def_Site_Latitude_Direction.Text = "N"
        Def_Site_Latitude_Degrees.Text = 0
        Def_Site_Latitude_Minutes.Text = 0
        Def_Site_Latitude_Seconds.Text = 0

        Def_Site_Longitude_Direction.Text = "E"
        Def_Site_Longitude_Degrees.Text = 0
        Def_Site_Longitude_Minutes.Text = 0
        Def_Site_Longitude_Seconds.Text = 0

        Def_TelescopeAtPark_Alt.Text = 0
        Def_TelescopeAtPark_Az.Text = 0
        Def_telescopeWakeUpPause.Text = 2
        Def_Telescope_Type.Text = "ASCOM"
        Def_Telescope_Sync_Slave.CheckState = CheckState.Checked

        Def_Shutter_1_SensorDelay.Text = 3000
        Def_Shutter_1_MaxOpeningTime.Text = 50

        Def_RotateMinDelta.Text = 1
        ' Zero here, against 2 in the _10 set.
        Def_DomeInertia.Text = 0

        Def_Rotate_TimeCheck.Text = 5


        ' LOG File Name
        Def_Log_FileName.Text = myDome.DefaultProgramLogFileName
        Def_Log_FileName_ASCOM.Text = myDome.DefaultProgramLogASCOMFileName

        ' Log File Enable
        Def_Log_Enable.Checked = True
        Def_Log_Max_File_Size.Text = 1024

        ' Weather
        Def_Weather_AllSky_Camera_Ip_Address.Text = ""
        Def_Weather_Current_Sky_Condition_Log_Filename.Text = ""
        Def_Weather_CurrentData_FileName.Text = ""
        Def_Weather_StationType.Text = "None"
        Def_Weather_Boltwood_CloudSensor_Log_Directory.Text = ""
        Def_Weather_CloudSensor_Type.Text = "None"

        Def_WeatherScanInterval.Text = 5
        Def_WeatherMidWindSpeed.Text = 5
        Def_WeatherHiWindSpeed.Text = 40
        Def_Weather_GoToBadWeatherCounter_Max.Text = 5
        Def_Weather_SQM_Status_FileName.Text = ""

        Def_Thermometers_Delta_Temp.Text = 0

        Def_Use_Card_Cloud_Sensor.Checked = False
        Def_Use_Card_Rain_Sensor.Checked = False
        Def_Use_Card_NoPower_Sensor.Checked = False
        Def_Use_Card_FreeInput_Sensor.Checked = False
        Def_Use_Low_Dome_Battery_Treshold.Checked = False
        Def_Use_Low_Shutter_Battery_Treshold.Checked = False
        Def_Use_Bad_Weather.Checked = False

        ' No other routine in this file sets this field.
        Def_Max_Graph_List_Count.Text = 100

        Def_MapPoint_UseMapPoint.Checked = False
        ' A bare file name. The view and select handlers pass it through GetLogFileName with
        ' "MapPoints.txt" as the fallback to get a usable path.
        Def_MapPoint_FileName.Text = "MapPoints.txt"


        Def_Rotate_Range_To.Text = 0
        Def_Rotate_Range_From.Text = 0

        ' Max Degroate Angle
        Def_Max_Derotate_Angle.Text = 180

        ' Use Two Shutters ?
        Def_Use_Two_Shutters.Checked = False
        Def_Shutter_Powered_By_Cable.Checked = True

        ' Script Directory
        Def_Script_Directory.Text = "c:\MiveVia\Scripts"


        zn_DefUpdated = True

    End Sub

    ''' <summary>
    ''' Closes the form at once. This handler does not check zn_DefUpdated, so edits that were never
    ''' saved are not written by it.
    ''' </summary>
    Private Sub Button_Exit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Exit.Click
        Me.Close()
    End Sub

    Private Sub ButtonSaveSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSaveSettings.Click

        ' Saving happens only on OK. The flag is cleared after SaveSettings returns, which records
        ' that the controls and the stored settings now match.
        If (MsgBox("Do You want Save Settings?", MsgBoxStyle.OkCancel, "Save Settings") = MsgBoxResult.Ok) Then
            SaveSettings()
            zn_DefUpdated = False
        End If
    End Sub

    Public Sub Button_RestoreDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_RestoreDefault.Click

        If (MsgBox("Do You want Restore Default Settings?", MsgBoxStyle.OkCancel, "Restore Default") = MsgBoxResult.Ok) Then

            ' The card type comes from the saved settings, not from the card field on the form, so
            ' an unsaved card change does not alter what is passed. Whatever
            ' RestoreDefaultsSettings fills stays in the controls only, until Save Settings runs.
            RestoreDefaultsSettings(Dome_TopLevel_Command.GetCardTypeFromSettings_Top())
        End If
    End Sub

    Private Sub ButtonSetParkPosition_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSetParkPosition.Click

        ' The park field is refreshed from My.Settings after setPark, so it shows the value held
        ' in settings once setPark has returned. Reading it before the call would show the
        ' previous park position.
        myDome.setPark()
        Def_DomeParkPosition.Text = My.Settings.Def_DomeParkPosition

    End Sub

    Private Sub ButtonCalibrate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCalibrate.Click

        If (MsgBox("Do you want start dome calibration?" + vbCrLf + _
                   "Do not manually move dome while calibration in progress !!!", MsgBoxStyle.OkCancel, "Calibrate Dome") = MsgBoxResult.Ok) Then

            ' The counter is reset before the calibrate command is queued and the mode is
            ' switched, so the calibration does not begin with a leftover count. The form closes
            ' right away; the calibration proceeds outside this handler.
            myDome.waitForHomeSensor = 0
            Dome_TopLevel_Command.DomeAction_List_Add_Command(CardIo.TAction.Dome_Calibrate, 0, 0, "")
            myDome.Mode = CardIo.TAction.Dome_Calibrate
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Opens the telescope driver's setup dialog, creating the telescope object first through
    ''' Global_Telescope_Init if none exists.
    ''' </summary>
    Public Sub ScopeSetupDialog()

        If (myDome.Global_Telescope IsNot Nothing) Then

            myDome.Global_Telescope.SetupDialog()

        Else

            Dome_TopLevel_Command.Global_Telescope_Init()

            myDome.Global_Telescope.SetupDialog()

        End If
        ' In both branches the reference is cleared afterwards. Until something else reinitializes
        ' it, the position and time buttons below find Nothing and report the telescope as off or
        ' do nothing.
        myDome.Global_Telescope = Nothing

    End Sub

    Private Sub ButtonSelectScope_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSelectScope.Click

        ScopeSetupDialog()

    End Sub

    Private Sub ButtonGetCurrentPosition_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonGetCurrentPosition.Click

        ' Checks presence first, then connection, each with its own message. Az and Alt are read
        ' only from a connected telescope.
        If (myDome.Global_Telescope IsNot Nothing) Then
            If (myDome.Global_Telescope.Connect) Then
                Def_TelescopeAtPark_Az.Text = myDome.Global_Telescope.Az
                Def_TelescopeAtPark_Alt.Text = myDome.Global_Telescope.Alt
                ' SaveSettings stores every field on the form, not just the two park values, so
                ' any other pending edits are saved too. Unlike the Save button, this handler
                ' leaves zn_DefUpdated as it was.
                SaveSettings()

            Else

                MsgBox("Telescope is not connected", MsgBoxStyle.Critical, "Telescope")

            End If
        Else
            MsgBox("Telescope is not on" + vbCrLf + _
                   "Turn on telescope power relay", MsgBoxStyle.Critical, "Telescope")

        End If

    End Sub

    Private Sub Button_SetTime_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_SetTime.Click

        ' Copies the PC clock, converted to UTC, into the telescope. If no telescope object
        ' exists, the click does nothing and shows no message.
        If (myDome.Global_Telescope IsNot Nothing) Then

            myDome.Global_Telescope.UTCDate = Now.ToUniversalTime

        End If

    End Sub


    Private Sub Button_ViewLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_ViewLog.Click

        Dim s As String
        Dim com As String

        ' The path comes from the stored setting, not from the text box, so the viewer opens the
        ' saved log even when an edited name is still unsaved. GetLogFileName receives the program
        ' default as its fallback.
        s = My.Settings.Def_Log_FileName
        s = myDome.log.GetLogFileName(s, myDome.DefaultProgramLogFileName)

        ' The desktop opener is tried first. Notepad is launched only when it returns False, with
        ' the path in quotes so that spaces do not split it into several arguments.
        If Dome_TopLevel_Command.Open_With_Desktop_Opener(s) Then Exit Sub
        com = "notepad.exe """ + s + """"
        Shell(com, AppWinStyle.NormalFocus)
    End Sub

    Private Sub Button_Select_Current_Wether_FileName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Select_Current_Wether_FileName.Click
        ' The current value is preset as the dialog's file name. On Cancel the dialog keeps that
        ' preset, so the field is written back unchanged.
        OpenFileDialog1.FileName = Def_Weather_CurrentData_FileName.Text
        OpenFileDialog1.ShowDialog()
        Def_Weather_CurrentData_FileName.Text = OpenFileDialog1.FileName

    End Sub

    Private Sub Button_Select_CloudSensor_Status_FileName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Select_CloudSensor_Status_FileName.Click
        ' Any error from the preset, the dialog or the assignment is skipped and execution
        ' continues with the next line. GoTo 0 turns normal error handling back on before the
        ' handler ends.
        On Error Resume Next
        OpenFileDialog1.FileName = Def_Weather_Current_Sky_Condition_Log_Filename.Text
        OpenFileDialog1.ShowDialog()
        Def_Weather_Current_Sky_Condition_Log_Filename.Text = OpenFileDialog1.FileName
        On Error GoTo 0


    End Sub

    Private Sub Button_Select_Boltwood_Log_Directory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Select_Boltwood_Log_Directory.Click

        ' Same preset pattern for a folder: on Cancel, SelectedPath still holds the old text, so
        ' the field does not change.
        FolderBrowserDialog1.SelectedPath = Def_Weather_Boltwood_CloudSensor_Log_Directory.Text
        FolderBrowserDialog1.ShowDialog()
        Def_Weather_Boltwood_CloudSensor_Log_Directory.Text = FolderBrowserDialog1.SelectedPath
    End Sub

    ''' <summary>
    ''' Fires on every edit and on every assignment from the restore routines. Under Mono the text
    ''' read here still shows the mask's prompt characters (only those while the designer sets the
    ''' mask), so they are dropped and the rest converted as SaveSettings does: empty gives 0.
    ''' zn_DefUpdated is set only when a weather object exists.
    ''' </summary>
    Private Sub Def_WeatherScanInterval_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Def_WeatherScanInterval.TextChanged

        If (Not (myDome.m_Weather Is Nothing)) Then
            ' After the prompt characters are removed, CInt rounds half to even, so "2.5" gives 2
            ' and "3.5" gives 4.
            myDome.m_Weather.RefreshInterval = CInt(My_CDbl(Def_WeatherScanInterval.Text.Replace(Def_WeatherScanInterval.PromptChar, "")))
            zn_DefUpdated = True
        End If
    End Sub

    Private Sub Button_Select_Log_FileName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Select_Log_FileName.Click
        Dim s As String

        s = My.Settings.Def_Log_FileName

        s = myDome.log.GetLogFileName(s, myDome.DefaultProgramLogFileName)

        ' The dialog opens in the folder of the saved log, resolved with the program default as
        ' fallback.
        OpenFileDialog1.InitialDirectory = My.Computer.FileSystem.GetParentPath(s)
        ' FileName is cleared so that a Cancel leaves it empty. The check below then keeps the
        ' current field value instead of blanking it.
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.ShowDialog()

        If (OpenFileDialog1.FileName <> "") Then
            Def_Log_FileName.Text = OpenFileDialog1.FileName
        End If
    End Sub

    Private Sub Button_Select_Log_FileName_ASCOM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Select_Log_FileName_ASCOM.Click
        Dim s As String

        ' Same flow as the program-log picker, but it reads the ASCOM log setting and uses the
        ' ASCOM default name as fallback.
        s = My.Settings.Def_Log_FileName_ASCOM

        s = myDome.log.GetLogFileName(s, myDome.DefaultProgramLogASCOMFileName)

        OpenFileDialog1.InitialDirectory = My.Computer.FileSystem.GetParentPath(s)
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.ShowDialog()

        If (OpenFileDialog1.FileName <> "") Then
            Def_Log_FileName_ASCOM.Text = OpenFileDialog1.FileName
        End If
    End Sub

    Private Sub Button_ViewLog_ASCOM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_ViewLog_ASCOM.Click
        Dim s As String
        Dim com As String

        ' Opens the saved ASCOM log the same way Button_ViewLog_Click opens the program log:
        ' desktop opener first, then Notepad.
        s = My.Settings.Def_Log_FileName_ASCOM
        s = myDome.log.GetLogFileName(s, myDome.DefaultProgramLogASCOMFileName)

        If Dome_TopLevel_Command.Open_With_Desktop_Opener(s) Then Exit Sub
        com = "notepad.exe """ + s + """"
        Shell(com, AppWinStyle.NormalFocus)
    End Sub

    Private Sub Button_Select_MapPoint_FileName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Select_MapPoint_FileName.Click
        Dim s As String

        ' Unlike the log pickers, this starts from the text box rather than My.Settings, so an
        ' unsaved edit to the map point name is honoured.
        s = Def_MapPoint_FileName.Text

        s = myDome.log.GetLogFileName(s, "MapPoints.txt")

        OpenFileDialog1.InitialDirectory = My.Computer.FileSystem.GetParentPath(s)
        ' The resolved name is preset as the file name. On Cancel, the field below therefore
        ' receives that resolved name rather than the exact text that was typed.
        OpenFileDialog1.FileName = s
        OpenFileDialog1.ShowDialog()
        Def_MapPoint_FileName.Text = OpenFileDialog1.FileName
    End Sub

    Private Sub Button_View_MapPoint_File_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_View_MapPoint_File.Click
        Dim s As String
        Dim com As String

        ' Uses the current text box value, not the stored setting, resolved with "MapPoints.txt"
        ' as fallback before it is opened.
        s = Def_MapPoint_FileName.Text
        s = myDome.log.GetLogFileName(s, "MapPoints.txt")

        If Dome_TopLevel_Command.Open_With_Desktop_Opener(s) Then Exit Sub
        com = "notepad.exe """ + s + """"
        Shell(com, AppWinStyle.NormalFocus)
    End Sub

    Private Sub Button_Restart_USB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Restart_USB.Click
        ' The restart is attempted only when a card object exists; otherwise the click does
        ' nothing.
        If (myDome.card IsNot Nothing) Then
            myDome.card.RestartUSBPort()
        End If
    End Sub

    Private Sub Button_Def_Rotate_Range_From_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Def_Rotate_Range_From.Click
        ' setposition supplies the value shown in the field. The text is then parsed back with
        ' CDbl in the current culture and pushed to the card immediately, without waiting for Save
        ' Settings.
        Def_Rotate_Range_From.Text = myDome.setposition("Rotate From")
        myDome.card.Rotate_Range_From = CDbl(Def_Rotate_Range_From.Text)
    End Sub

    Private Sub Button_Def_Rotate_Range_To_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Def_Rotate_Range_To.Click
        ' Mirrors the From button: the card's upper rotate limit takes effect right away, while
        ' the field itself is stored only when settings are saved.
        Def_Rotate_Range_To.Text = myDome.setposition("Rotate To")
        myDome.card.Rotate_Range_To = CDbl(Def_Rotate_Range_To.Text)
    End Sub

    Private Sub Button_About_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_About.Click
        ' Each click creates a new About box, shown modelessly, so several can be open at the same
        ' time.
        Dim f As New MiveViaAboutBox()
        f.Show()
    End Sub

    Private Sub Button_select_sqmstatusfile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Select_SQM_Status_FileName.Click
        ' Same pattern as the sky-condition picker: preset the current name, take the dialog
        ' result, and skip any error until GoTo 0 restores normal handling.
        On Error Resume Next
        OpenFileDialog1.FileName = Def_Weather_SQM_Status_FileName.Text
        OpenFileDialog1.ShowDialog()
        Def_Weather_SQM_Status_FileName.Text = OpenFileDialog1.FileName
        On Error GoTo 0
    End Sub

End Class
