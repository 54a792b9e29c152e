' Fills the Config form's Def_ controls with default settings, written as text or check states,
' for different card variants. Each full restore routine first calls its matching input/output
' routine, which writes relay and sensor role numbers, and then sets dome geometry, relay and
' sensor names, site, telescope, shutter, logging, weather and option defaults. The _30 and _20
' routines write the same values except the negative home sensor check state and four relay names,
' and both finish by setting zn_DefUpdated to True. The _20 and _12 input/output routines differ
' only in how the first eight relay roles map to relay numbers. None of these routines saves
' anything; they write only the controls and the flag.
Option Strict On
Option Explicit On
Imports System.Runtime.InteropServices
Imports System.IO.Ports
Imports System.Math
Imports System.Windows.Forms

Partial Public Class Config
    Inherits System.Windows.Forms.Form

#Region "Read/write/ Restore defaults Settings"
    ''' <summary>
    ''' Calls the _30 input/output routine first, so role numbers are already written when
    ''' zn_DefUpdated is raised at the end. Compared with RestoreDefaultsSettings_20, the only
    ''' differences are the negative home sensor check state and relay names 9, 10, 13 and 14.
    ''' </summary>
    Private Sub RestoreDefaultsSettings_30()
        Call RestoreDefaultsSettings_30_InpOut()

        ' Checked in this variant and Unchecked in the _20 defaults.
        Def_Card_NegHomeSensor.CheckState = Windows.Forms.CheckState.Checked
        Def_Low_Battery_Treshold_Shutter.Text = "0"
        Def_Low_Battery_Treshold_Dome.Text = "0"
        Def_GoToPowerFail_Counter_Max.Text = CStr(5)
        ' The azimuth counter range is symmetric around zero, from -16000 to 16000, and the home
        ' and park positions of 0 lie inside it.
        Def_DomeAzCounter_Min.Text = CStr(-16000)
        Def_DomeAzCounter_Max.Text = CStr(16000)
        Def_DomeHomePosition.Text = CStr(0)
        Def_DomeParkPosition.Text = CStr(0)
        Def_DomeRadius.Text = CStr(1500)
        ' 1000 ms is a one second pause.
        Def_DomeStopPause.Text = CStr(1000) 'ms
        Def_Gem_Axis.Text = CStr(0)

        'Super long names!
        Def_Relays_Name_01.Text = "Rotation CW"
        Def_Relays_Name_02.Text = "Rotation CCW"
        Def_Relays_Name_03.Text = "Shutter Open"
        Def_Relays_Name_04.Text = "Shutter Close"
        Def_Relays_Name_05.Text = "Telescope On/Off"
        Def_Relays_Name_06.Text = "Camera On/Off"
        Def_Relays_Name_07.Text = "Light On/Off"
        Def_Relays_Name_08.Text = "Fan On/Off"
        ' Names 9, 10, 13 and 14 are where this variant departs from the _20 one, which uses REL1,
        ' REL2 and the second shutter's open and close.
        Def_Relays_Name_09.Text = "Reset"
        Def_Relays_Name_10.Text = "Heat DM"
        Def_Relays_Name_11.Text = "REL3"
        Def_Relays_Name_12.Text = "REL4"
        Def_Relays_Name_13.Text = "Heat SB"
        Def_Relays_Name_14.Text = "Heat SM"

        ' The scope offsets all start at 0 on each axis.
        Def_Scope_X0.Text = CStr(0)
        Def_Scope_Y0.Text = CStr(0)
        Def_Scope_Z0.Text = CStr(0)
        Def_TelescopePositionScanInterval.Text = CStr(2)

        ' Sensor names 1 to 13 are identical in both full restore routines.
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

        Def_Card_USBdress.Text = CStr(0)
        ' The two debounce values differ by sensor kind: 2 for the counter and 30 for mechanical
        ' contacts.
        Def_DebounceTime_Counter.Text = CStr(2)  'Contactless sensors
        Def_DebounceTime_Sensors.Text = CStr(30)  'Mechanical contact

        ' Every latitude and longitude field is zero, so the default site sits at 0 degrees N, 0
        ' degrees E until the user enters a real location.
        Def_Site_Latitude_Direction.Text = "N"
        Def_Site_Latitude_Degrees.Text = CStr(0)
        Def_Site_Latitude_Minutes.Text = CStr(0)
        Def_Site_Latitude_Seconds.Text = CStr(0)
        Def_Site_Longitude_Direction.Text = "E"
        Def_Site_Longitude_Degrees.Text = CStr(0)
        Def_Site_Longitude_Minutes.Text = CStr(0)
        Def_Site_Longitude_Seconds.Text = CStr(0)
        Def_TelescopeAtPark_Alt.Text = CStr(0)
        Def_TelescopeAtPark_Az.Text = CStr(0)
        Def_telescopeWakeUpPause.Text = CStr(2)
        Def_Telescope_Type.Text = "ASCOM"
        Def_Telescope_Sync_Slave.CheckState = Windows.Forms.CheckState.Checked
        Def_SideOfPier_Use.Checked = True

        ' The sensor delay of 3000 and the maximum opening time of 50 seconds are the only shutter
        ' 1 timing defaults set here.
        Def_Shutter_1_SensorDelay.Text = CStr(3000)
        Def_Shutter_1_MaxOpeningTime.Text = CStr(50) 'sec

        Def_RotateMinDelta.Text = CStr(1) 'deg
        Def_DomeInertia.Text = CStr(2) 'deg
        Def_Rotate_TimeCheck.Text = CStr(5)

        'Log
        Def_Log_FileName.Text = myDome.DefaultProgramLogFileName
        ' Both log file names are read from myDome rather than given as literals, so they follow
        ' whatever myDome reports when the restore runs.
        Def_Log_FileName_ASCOM.Text = myDome.DefaultProgramLogASCOMFileName
        Def_Log_Enable.Checked = True
        Def_Log_Max_File_Size.Text = CStr(1024)

        'Weather
        Def_Weather_AllSky_Camera_Ip_Address.Text = ""
        Def_Weather_Current_Sky_Condition_Log_Filename.Text = ""
        Def_Weather_CurrentData_FileName.Text = ""
        Def_Weather_StationType.Text = "None"
        Def_Weather_Boltwood_CloudSensor_Log_Directory.Text = ""
        Def_Weather_CloudSensor_Type.Text = "None"
        ' The mid wind speed of 5 is below the high wind speed of 40, keeping the two levels in
        ' rising order.
        Def_WeatherScanInterval.Text = CStr(5)
        Def_WeatherMidWindSpeed.Text = CStr(5)
        Def_WeatherHiWindSpeed.Text = CStr(40)
        Def_Weather_GoToBadWeatherCounter_Max.Text = CStr(5)
        Def_Weather_SQM_Status_FileName.Text = ""

        ' Every card sensor, battery threshold, bad weather, PC link and MapPoint option starts
        ' unchecked; the battery thresholds set above are left at 0 alongside them.
        Def_Use_Card_Cloud_Sensor.Checked = False
        Def_Use_Card_Rain_Sensor.Checked = False
        Def_Use_Card_NoPower_Sensor.Checked = False
        Def_Use_Card_FreeInput_Sensor.Checked = False
        Def_Use_Low_Dome_Battery_Treshold.Checked = False
        Def_Use_Low_Shutter_Battery_Treshold.Checked = False
        Def_Use_Bad_Weather.Checked = False
        Def_Use_Card_PCLink_Sensor.Checked = False
        Def_MapPoint_UseMapPoint.Checked = False
        Def_MapPoint_FileName.Text = "c:\MiveVia\MapPoints.txt"

        ' From and To are both 0 degrees, so the rotate range starts out empty, while the derotate
        ' limit allows a full 360 degrees.
        Def_Rotate_Range_To.Text = CStr(0) 'deg
        Def_Rotate_Range_From.Text = CStr(0) 'deg
        Def_Max_Derotate_Angle.Text = CStr(360)
        Def_Use_Two_Shutters.Checked = False
        Def_Shutter_Powered_By_Cable.Checked = False
        Def_Script_Directory.Text = "c:\MiveVia\Scripts"
        ' The flag is set only by the full restore routines; calling an _InpOut routine on its own
        ' leaves it unchanged.
        zn_DefUpdated = True '29 October 2017
    End Sub
    ''' <summary>
    ''' Relay roles 1 to 4 take relays 1 to 4 in order, roles 5 to 8 take relays 8 down to 5 in
    ''' reverse, and roles 9 to 14 take 21 to 26. Sensor roles 1 to 13 each take the input of the
    ''' same number.
    ''' </summary>
    Private Sub RestoreDefaultsSettings_20_InpOut()
        Def_Relays_Role_Number_01_Rotation_CCW.Text = CStr(1)
        Def_Relays_Role_Number_02_Rotation_CW.Text = CStr(2)
        Def_Relays_Role_Number_03_Shutter_1_Open.Text = CStr(3)
        Def_Relays_Role_Number_04_Shutter_1_Close.Text = CStr(4)
        ' Telescope, camera, light and fan get relays 8, 7, 6 and 5, the reverse of the straight 5
        ' to 8 order used by the _12 routine.
        Def_Relays_Role_Number_05_Scope_On_Off.Text = CStr(8) 'Select for 20 relay card
        Def_Relays_Role_Number_06_CCD_On_Off.Text = CStr(7) 'Select for 20 relay card
        Def_Relays_Role_Number_07_Light_On_Off.Text = CStr(6) 'Select for 20 relay card
        Def_Relays_Role_Number_08_Fan_On_Off.Text = CStr(5)
        ' Roles 9 to 14 get 21 to 26, above the 1 to 8 range of the first eight roles; the _12
        ' routine uses the same block.
        Def_Relays_Role_Number_09_REL1.Text = CStr(21) 'Select for 20 relay card NO NC. Use for reset input.
        Def_Relays_Role_Number_10_REL2.Text = CStr(22)
        Def_Relays_Role_Number_11_REL3.Text = CStr(23)
        Def_Relays_Role_Number_12_REL4.Text = CStr(24)
        Def_Relays_Role_Number_13_Shutter2_Open.Text = CStr(25)
        Def_Relays_Role_Number_14_Shutter2_Close.Text = CStr(26) 'Select for 20 relay card NO NC' Use for reset input.

        ' Each sensor role number equals its role index, for example Rain_Sensor, role 9, gets 9.
        Def_Sensor_Role_Number_01_Az_Counter.Text = CStr(1)
        Def_Sensor_Role_Number_02_Rotate_CCW.Text = CStr(2)
        Def_Sensor_Role_Number_03_Home.Text = CStr(3)
        Def_Sensor_Role_Number_04_Shutter_1_Open.Text = CStr(4)
        Def_Sensor_Role_Number_05_Shutter_1_Close.Text = CStr(5)
        Def_Sensor_Role_Number_06_Shutter_2_Open.Text = CStr(6)
        Def_Sensor_Role_Number_07_Shutter_2_Close.Text = CStr(7)
        Def_Sensor_Role_Number_08_Scope_At_Home.Text = CStr(8)
        Def_Sensor_Role_Number_09_Rain_Sensor.Text = CStr(9)
        Def_Sensor_Role_Number_10_Cloud_Sensor.Text = CStr(10)
        Def_Sensor_Role_Number_11_Observatory_Safe.Text = CStr(11)
        Def_Sensor_Role_Number_12_Power_Failure.Text = CStr(12)
        Def_Sensor_Role_Number_13_Free_Input.Text = CStr(13)

    End Sub
    ''' <summary>
    ''' Has the same structure as RestoreDefaultsSettings_30 but calls the _20 input/output routine,
    ''' so relay roles 5 to 8 are reversed.
    ''' </summary>
    Private Sub RestoreDefaultsSettings_20()
        Call RestoreDefaultsSettings_20_InpOut()

        ' Unchecked in this variant, while the _30 defaults check it.
        Def_Card_NegHomeSensor.CheckState = Windows.Forms.CheckState.Unchecked
        Def_Low_Battery_Treshold_Shutter.Text = "0"
        Def_Low_Battery_Treshold_Dome.Text = "0"
        Def_GoToPowerFail_Counter_Max.Text = CStr(5)
        Def_DomeAzCounter_Min.Text = CStr(-16000)
        Def_DomeAzCounter_Max.Text = CStr(16000)
        Def_DomeHomePosition.Text = CStr(0)
        Def_DomeParkPosition.Text = CStr(0)
        Def_DomeRadius.Text = CStr(1500)
        Def_DomeStopPause.Text = CStr(1000) 'ms
        Def_Gem_Axis.Text = CStr(0)

        'Super long names!
        Def_Relays_Name_01.Text = "Rotation CW"
        Def_Relays_Name_02.Text = "Rotation CCW"
        Def_Relays_Name_03.Text = "Shutter Open"
        Def_Relays_Name_04.Text = "Shutter Close"
        Def_Relays_Name_05.Text = "Telescope On/Off"
        Def_Relays_Name_06.Text = "Camera On/Off"
        Def_Relays_Name_07.Text = "Light On/Off"
        Def_Relays_Name_08.Text = "Fan On/Off"
        ' Relay names 9 and 10 stay REL1 and REL2 here instead of the reset and heating names of
        ' the _30 variant.
        Def_Relays_Name_09.Text = "REL1"
        Def_Relays_Name_10.Text = "REL2"
        Def_Relays_Name_11.Text = "REL3"
        Def_Relays_Name_12.Text = "REL4"
        ' Relay names 13 and 14 name the second shutter here, matching the Shutter2 role controls
        ' of the same numbers.
        Def_Relays_Name_13.Text = "Shutter 2 - Open"
        Def_Relays_Name_14.Text = "Shutter 2 - Close"

        Def_Scope_X0.Text = CStr(0)
        Def_Scope_Y0.Text = CStr(0)
        Def_Scope_Z0.Text = CStr(0)
        Def_TelescopePositionScanInterval.Text = CStr(2)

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

        Def_Card_USBdress.Text = CStr(0)
        Def_DebounceTime_Counter.Text = CStr(2)  'Contactless sensors
        Def_DebounceTime_Sensors.Text = CStr(30)  'Mechanical contact

        Def_Site_Latitude_Direction.Text = "N"
        Def_Site_Latitude_Degrees.Text = CStr(0)
        Def_Site_Latitude_Minutes.Text = CStr(0)
        Def_Site_Latitude_Seconds.Text = CStr(0)
        Def_Site_Longitude_Direction.Text = "E"
        Def_Site_Longitude_Degrees.Text = CStr(0)
        Def_Site_Longitude_Minutes.Text = CStr(0)
        Def_Site_Longitude_Seconds.Text = CStr(0)
        Def_TelescopeAtPark_Alt.Text = CStr(0)
        Def_TelescopeAtPark_Az.Text = CStr(0)
        Def_telescopeWakeUpPause.Text = CStr(2)
        Def_Telescope_Type.Text = "ASCOM"
        Def_Telescope_Sync_Slave.CheckState = Windows.Forms.CheckState.Checked
        Def_SideOfPier_Use.Checked = True

        ' Sensor delay 3000 and maximum opening time 50 seconds, the same as the _30 variant.
        Def_Shutter_1_SensorDelay.Text = CStr(3000)
        Def_Shutter_1_MaxOpeningTime.Text = CStr(50) 'sec

        ' A minimum rotation step of 1 degree and an inertia allowance of 2 degrees; both routines
        ' use these values.
        Def_RotateMinDelta.Text = CStr(1) 'deg
        Def_DomeInertia.Text = CStr(2) 'deg
        Def_Rotate_TimeCheck.Text = CStr(5)

        'Log
        Def_Log_FileName.Text = myDome.DefaultProgramLogFileName
        Def_Log_FileName_ASCOM.Text = myDome.DefaultProgramLogASCOMFileName
        Def_Log_Enable.Checked = True
        Def_Log_Max_File_Size.Text = CStr(1024)

        'Weather
        Def_Weather_AllSky_Camera_Ip_Address.Text = ""
        Def_Weather_Current_Sky_Condition_Log_Filename.Text = ""
        Def_Weather_CurrentData_FileName.Text = ""
        Def_Weather_StationType.Text = "None"
        Def_Weather_Boltwood_CloudSensor_Log_Directory.Text = ""
        Def_Weather_CloudSensor_Type.Text = "None"
        ' The weather defaults match the _30 routine value for value.
        Def_WeatherScanInterval.Text = CStr(5)
        Def_WeatherMidWindSpeed.Text = CStr(5)
        Def_WeatherHiWindSpeed.Text = CStr(40)
        Def_Weather_GoToBadWeatherCounter_Max.Text = CStr(5)
        Def_Weather_SQM_Status_FileName.Text = ""

        ' All optional inputs and features start unchecked, as in the _30 routine.
        Def_Use_Card_Cloud_Sensor.Checked = False
        Def_Use_Card_Rain_Sensor.Checked = False
        Def_Use_Card_NoPower_Sensor.Checked = False
        Def_Use_Card_FreeInput_Sensor.Checked = False
        Def_Use_Low_Dome_Battery_Treshold.Checked = False
        Def_Use_Low_Shutter_Battery_Treshold.Checked = False
        Def_Use_Bad_Weather.Checked = False
        Def_Use_Card_PCLink_Sensor.Checked = False
        Def_MapPoint_UseMapPoint.Checked = False
        Def_MapPoint_FileName.Text = "c:\MiveVia\MapPoints.txt"

        Def_Rotate_Range_To.Text = CStr(0) 'deg
        Def_Rotate_Range_From.Text = CStr(0) 'deg
        Def_Max_Derotate_Angle.Text = CStr(360)
        Def_Use_Two_Shutters.Checked = False
        Def_Shutter_Powered_By_Cable.Checked = False
        Def_Script_Directory.Text = "c:\MiveVia\Scripts"
        ' Marks the defaults as updated after every control has been written, as the _30 routine
        ' does.
        zn_DefUpdated = True '29 October 2017
    End Sub
    ''' <summary>
    ''' Swaps each pair of the first four roles compared with the _20 mapping: the Rotation_CCW role
    ''' gets relay 2 and Rotation_CW gets 1, Shutter_1_Open gets 4 and Shutter_1_Close gets 3. Roles
    ''' 5 to 8 run straight from 5 to 8.
    ''' </summary>
    Private Sub RestoreDefaultsSettings_12_InpOut()
        'Outputs
        Def_Relays_Role_Number_01_Rotation_CCW.Text = CStr(2)
        Def_Relays_Role_Number_02_Rotation_CW.Text = CStr(1)
        Def_Relays_Role_Number_03_Shutter_1_Open.Text = CStr(4)
        Def_Relays_Role_Number_04_Shutter_1_Close.Text = CStr(3)

        Def_Relays_Role_Number_05_Scope_On_Off.Text = CStr(5)
        Def_Relays_Role_Number_06_CCD_On_Off.Text = CStr(6)
        Def_Relays_Role_Number_07_Light_On_Off.Text = CStr(7)
        Def_Relays_Role_Number_08_Fan_On_Off.Text = CStr(8)

        ' Roles 9 to 14 and every sensor role below use the same numbers as the _20 input/output
        ' routine.
        Def_Relays_Role_Number_09_REL1.Text = CStr(21) 'Select for 20 relay card NO NC. Use for reset input.
        Def_Relays_Role_Number_10_REL2.Text = CStr(22)
        Def_Relays_Role_Number_11_REL3.Text = CStr(23)
        Def_Relays_Role_Number_12_REL4.Text = CStr(24)
        Def_Relays_Role_Number_13_Shutter2_Open.Text = CStr(25)
        Def_Relays_Role_Number_14_Shutter2_Close.Text = CStr(26) 'Select for 20 relay card NO NC' Use for reset input.

        'Sensors
        Def_Sensor_Role_Number_01_Az_Counter.Text = CStr(1)
        Def_Sensor_Role_Number_02_Rotate_CCW.Text = CStr(2)
        Def_Sensor_Role_Number_03_Home.Text = CStr(3)
        Def_Sensor_Role_Number_04_Shutter_1_Open.Text = CStr(4)
        Def_Sensor_Role_Number_05_Shutter_1_Close.Text = CStr(5)
        Def_Sensor_Role_Number_06_Shutter_2_Open.Text = CStr(6)
        Def_Sensor_Role_Number_07_Shutter_2_Close.Text = CStr(7)

        'New in version 1.2: user defined sensor inputs on the USB16 board.
        Def_Sensor_Role_Number_08_Scope_At_Home.Text = CStr(8)
        Def_Sensor_Role_Number_09_Rain_Sensor.Text = CStr(9)
        Def_Sensor_Role_Number_10_Cloud_Sensor.Text = CStr(10)
        Def_Sensor_Role_Number_11_Observatory_Safe.Text = CStr(11)
        Def_Sensor_Role_Number_12_Power_Failure.Text = CStr(12)
        Def_Sensor_Role_Number_13_Free_Input.Text = CStr(13)

    End Sub

#End Region

End Class
