' Fills the Def_ controls of the Config form with default settings for two controller profiles,
' Seletec and 21. Each profile has a routine that writes relay and sensor role numbers and a main
' routine that calls an input/output routine first, then writes dome, telescope, site, logging,
' weather and option defaults. Each main routine sets zn_DefUpdated to True as its last step. The
' two main routines write identical values, except that the 21 profile also sets the dome inertia
' calibration defaults. Integers are assigned straight to Text properties, so VB's implicit
' conversion turns each one into its decimal string, for example 16000 becomes "16000".
#Region "Imports"

Imports System.Drawing
Imports System.Windows.Forms
Imports System.Diagnostics.Process
Imports System.Math
Imports ASCOM
Imports ASCOM.Astrometry
Imports ASCOM.Astrometry.AstroUtils
Imports ASCOM.DeviceInterface
Imports ASCOM.Utilities
Imports ZedGraph
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.ToolBar

#End Region

Partial Public Class Config
    Inherits System.Windows.Forms.Form

#Region "RestoreDefaultsSettings_Seletec"

    ''' <summary>
    ''' Writes the Seletec role numbers for 14 relay and 13 sensor definitions. Every value matches
    ''' the _21 and _30 input/output routines, so filling from any of the three leaves the controls
    ''' in the same state.
    ''' </summary>
    Private Sub RestoreDefaultsSettings_Seletec_InpOut()
        ' Relay roles 1 to 4 keep their slot number. Roles 5 to 8 are assigned in reverse order,
        ' so the scope relay gets 8 and the fan relay gets 5.
        Def_Relays_Role_Number_01_Rotation_CCW.Text = 1
        Def_Relays_Role_Number_02_Rotation_CW.Text = 2
        Def_Relays_Role_Number_03_Shutter_1_Open.Text = 3
        Def_Relays_Role_Number_04_Shutter_1_Close.Text = 4
        Def_Relays_Role_Number_05_Scope_On_Off.Text = 8
        Def_Relays_Role_Number_06_CCD_On_Off.Text = 7
        Def_Relays_Role_Number_07_Light_On_Off.Text = 6
        Def_Relays_Role_Number_08_Fan_On_Off.Text = 5

        ' The six extra relays do not continue at 9. They start at 21, giving 21 to 24 for REL1 to
        ' REL4 and 25 and 26 for the second shutter's open and close.
        Def_Relays_Role_Number_09_REL1.Text = 21
        Def_Relays_Role_Number_10_REL2.Text = 22
        Def_Relays_Role_Number_11_REL3.Text = 23
        Def_Relays_Role_Number_12_REL4.Text = 24
        Def_Relays_Role_Number_13_Shutter2_Open.Text = 25
        Def_Relays_Role_Number_14_Shutter2_Close.Text = 26

        ' Sensor roles map one to one: sensor definition n gets number n, from 1 for the azimuth
        ' counter to 13 for the free input.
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
    ''' Restores the full Seletec default set. It writes only form controls and the zn_DefUpdated
    ''' flag.
    ''' </summary>
    Private Sub RestoreDefaultsSettings_Seletec()
        ' Role numbers are written first through the _30 routine, whose values equal the Seletec
        ' ones. No later step reads them, so this order only groups the work.
        RestoreDefaultsSettings_30_InpOut()

        Def_Card_NegHomeSensor.CheckState = CheckState.Checked

        ' The battery thresholds get the string "0", while other numeric fields get integers; the
        ' control text ends up the same. Both threshold checks are left disabled further down.
        Def_Low_Battery_Treshold_Shutter.Text = "0"
        Def_Low_Battery_Treshold_Dome.Text = "0"

        Def_GoToPowerFail_Counter_Max.Text = 5

        ' The azimuth counter range is symmetric around zero, spanning 32000 counts from -16000 to
        ' 16000. Home and park both default to 0, the centre of that range.
        Def_DomeAzCounter_Min.Text = -16000
        Def_DomeAzCounter_Max.Text = 16000

        Def_DomeHomePosition.Text = 0
        Def_DomeParkPosition.Text = 0
        Def_DomeRadius.Text = 1500
        Def_DomeStopPause.Text = 1000
        Def_Gem_Axis.Text = 0

        ' Relay display names are plain text, written independently of the role numbers above.
        ' Changing one set does not update the other.
        Def_Relays_Name_01.Text = "Rotation CW"
        Def_Relays_Name_02.Text = "Rotation CCW"
        Def_Relays_Name_03.Text = "Shutter Open"
        Def_Relays_Name_04.Text = "Shutter Close"
        Def_Relays_Name_05.Text = "Telescope On/Off"
        Def_Relays_Name_06.Text = "Camera On/Off"
        Def_Relays_Name_07.Text = "Light On/Off"
        Def_Relays_Name_08.Text = "Fan On/Off"
        Def_Relays_Name_09.Text = "Reset"
        Def_Relays_Name_10.Text = "Heat DM"
        Def_Relays_Name_11.Text = "REL3"
        Def_Relays_Name_12.Text = "REL4"
        Def_Relays_Name_13.Text = "Heat SB"
        Def_Relays_Name_14.Text = "Heat SM"

        ' Scope offsets on all three axes start at zero.
        Def_Scope_X0.Text = 0
        Def_Scope_Y0.Text = 0
        Def_Scope_Z0.Text = 0

        Def_TelescopePositionScanInterval.Text = 2

        ' Thirteen sensor names are written, one for each of the thirteen sensor role numbers set
        ' earlier.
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

        Def_Card_USBdress.Text = 0

        ' The counter input gets a much shorter debounce (2) than the other sensors (30).
        Def_DebounceTime_Counter.Text = 2
        Def_DebounceTime_Sensors.Text = 30

        ' Direction letters are stored apart from degrees, minutes and seconds. The default site
        ' is therefore 0°0'0" N, 0°0'0" E until the user enters real coordinates.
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

        ' Selects the telescope type by its display text "ASCOM", not by an index.
        Def_Telescope_Type.Text = "ASCOM"

        Def_Telescope_Sync_Slave.CheckState = CheckState.Checked

        Def_SideOfPier_Use.Checked = True

        ' The sensor delay (3000) and the maximum opening time (50) sit on very different scales,
        ' so keep each field's own scale when editing them.
        Def_Shutter_1_SensorDelay.Text = 3000
        Def_Shutter_1_MaxOpeningTime.Text = 50

        Def_RotateMinDelta.Text = 1
        Def_DomeInertia.Text = 2
        Def_Rotate_TimeCheck.Text = 5

        ' Both log file names are read from myDome. myDome must therefore exist before this
        ' routine runs, or the member access fails.
        Def_Log_FileName.Text = myDome.DefaultProgramLogFileName
        Def_Log_FileName_ASCOM.Text = myDome.DefaultProgramLogASCOMFileName
        Def_Log_Enable.Checked = True
        ' Logging starts enabled with a maximum file size of 1024.
        Def_Log_Max_File_Size.Text = 1024

        ' External weather sources start empty, and the station and cloud sensor types are set to
        ' the text "None".
        Def_Weather_AllSky_Camera_Ip_Address.Text = ""

        Def_Weather_Current_Sky_Condition_Log_Filename.Text = ""
        Def_Weather_CurrentData_FileName.Text = ""
        Def_Weather_StationType.Text = "None"
        Def_Weather_Boltwood_CloudSensor_Log_Directory.Text = ""
        Def_Weather_CloudSensor_Type.Text = "None"

        Def_WeatherScanInterval.Text = 5
        ' The mid wind speed (5) stays below the high wind speed (40), which keeps the two levels
        ' ordered.
        Def_WeatherMidWindSpeed.Text = 5
        Def_WeatherHiWindSpeed.Text = 40

        Def_Weather_GoToBadWeatherCounter_Max.Text = 5
        Def_Weather_SQM_Status_FileName.Text = ""

        ' Every optional card sensor, battery threshold and bad-weather check starts unchecked.
        ' The defaults therefore act on none of those inputs until the user enables them.
        Def_Use_Card_Cloud_Sensor.Checked = False
        Def_Use_Card_Rain_Sensor.Checked = False
        Def_Use_Card_NoPower_Sensor.Checked = False
        Def_Use_Card_FreeInput_Sensor.Checked = False
        Def_Use_Low_Dome_Battery_Treshold.Checked = False
        Def_Use_Low_Shutter_Battery_Treshold.Checked = False
        Def_Use_Bad_Weather.Checked = False
        Def_Use_Card_PCLink_Sensor.Checked = False

        ' Map points start disabled, but the file path is still filled in, so enabling the option
        ' later already has a path.
        Def_MapPoint_UseMapPoint.Checked = False
        Def_MapPoint_FileName.Text = "c:\MiveVia\MapPoints.txt"

        Def_Rotate_Range_To.Text = 0
        Def_Rotate_Range_From.Text = 0

        ' 360 allows derotation through one full turn.
        Def_Max_Derotate_Angle.Text = 360


        ' One shutter, not cable powered, is the default. The second shutter's relay and sensor
        ' numbers are still assigned by the input/output routine.
        Def_Use_Two_Shutters.Checked = False
        Def_Shutter_Powered_By_Cable.Checked = False

        Def_Script_Directory.Text = "c:\MiveVia\Scripts"


        ' The flag is set only after every control holds its default.
        zn_DefUpdated = True
    End Sub

#End Region

#Region "RestoreDefaultsSettings_21"

    ''' <summary>
    ''' Writes the 21 profile role numbers. They are identical to the Seletec and _30 values: relays
    ''' 1 to 4 direct, 5 to 8 reversed, 21 to 26 for the extra relays, and sensors 1 to 13 one to
    ''' one.
    ''' </summary>
    Private Sub RestoreDefaultsSettings_21_InpOut()
        Def_Relays_Role_Number_01_Rotation_CCW.Text = 1
        Def_Relays_Role_Number_02_Rotation_CW.Text = 2
        Def_Relays_Role_Number_03_Shutter_1_Open.Text = 3
        Def_Relays_Role_Number_04_Shutter_1_Close.Text = 4
        Def_Relays_Role_Number_05_Scope_On_Off.Text = 8
        Def_Relays_Role_Number_06_CCD_On_Off.Text = 7
        Def_Relays_Role_Number_07_Light_On_Off.Text = 6
        Def_Relays_Role_Number_08_Fan_On_Off.Text = 5

        Def_Relays_Role_Number_09_REL1.Text = 21
        Def_Relays_Role_Number_10_REL2.Text = 22
        Def_Relays_Role_Number_11_REL3.Text = 23
        Def_Relays_Role_Number_12_REL4.Text = 24
        Def_Relays_Role_Number_13_Shutter2_Open.Text = 25
        Def_Relays_Role_Number_14_Shutter2_Close.Text = 26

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
    ''' Restores the full default set for profile 21. It matches the Seletec routine value for
    ''' value, except for the two inertia settings added after the rotation timing.
    ''' </summary>
    Private Sub RestoreDefaultsSettings_21()
        ' Unlike the Seletec routine, this one calls its own profile's input/output routine. The
        ' values it writes are the same.
        RestoreDefaultsSettings_21_InpOut()

        Def_Card_NegHomeSensor.CheckState = CheckState.Checked

        Def_Low_Battery_Treshold_Shutter.Text = "0"
        Def_Low_Battery_Treshold_Dome.Text = "0"

        Def_GoToPowerFail_Counter_Max.Text = 5

        ' Same symmetric counter range of -16000 to 16000 as the Seletec profile, centred on the
        ' zero home and park positions.
        Def_DomeAzCounter_Min.Text = -16000
        Def_DomeAzCounter_Max.Text = 16000

        Def_DomeHomePosition.Text = 0
        Def_DomeParkPosition.Text = 0
        Def_DomeRadius.Text = 1500
        Def_DomeStopPause.Text = 1000
        Def_Gem_Axis.Text = 0

        Def_Relays_Name_01.Text = "Rotation CW"
        Def_Relays_Name_02.Text = "Rotation CCW"
        Def_Relays_Name_03.Text = "Shutter Open"
        Def_Relays_Name_04.Text = "Shutter Close"
        Def_Relays_Name_05.Text = "Telescope On/Off"
        Def_Relays_Name_06.Text = "Camera On/Off"
        Def_Relays_Name_07.Text = "Light On/Off"
        Def_Relays_Name_08.Text = "Fan On/Off"
        Def_Relays_Name_09.Text = "Reset"
        Def_Relays_Name_10.Text = "Heat DM"
        Def_Relays_Name_11.Text = "REL3"
        Def_Relays_Name_12.Text = "REL4"
        Def_Relays_Name_13.Text = "Heat SB"
        Def_Relays_Name_14.Text = "Heat SM"

        Def_Scope_X0.Text = 0
        Def_Scope_Y0.Text = 0
        Def_Scope_Z0.Text = 0

        Def_TelescopePositionScanInterval.Text = 2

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

        Def_Card_USBdress.Text = 0

        Def_DebounceTime_Counter.Text = 2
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

        ' Sync slave is set through CheckState.Checked, while side-of-pier uses Checked = True;
        ' both leave the box ticked.
        Def_Telescope_Sync_Slave.CheckState = CheckState.Checked

        Def_SideOfPier_Use.Checked = True

        Def_Shutter_1_SensorDelay.Text = 3000
        Def_Shutter_1_MaxOpeningTime.Text = 50

        Def_RotateMinDelta.Text = 1
        Def_DomeInertia.Text = 2
        Def_Rotate_TimeCheck.Text = 5

        ' These two settings are the only values profile 21 writes that the Seletec routine does
        ' not: 120 inertia calibration steps, with derotation disabled during inertia handling.
        Def_Dome_Inertia_Calibration_Steps.Text = 120
        Def_Dome_Inertia_Disable_Derotate.CheckState = CheckState.Checked

        ' As in the Seletec routine, myDome must already exist here to supply the default log file
        ' names.
        Def_Log_FileName.Text = myDome.DefaultProgramLogFileName
        Def_Log_FileName_ASCOM.Text = myDome.DefaultProgramLogASCOMFileName
        Def_Log_Enable.Checked = True
        Def_Log_Max_File_Size.Text = 1024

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

        ' All optional sensors and safety checks start disabled, the same as in the Seletec
        ' defaults.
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

        Def_Rotate_Range_To.Text = 0
        Def_Rotate_Range_From.Text = 0

        Def_Max_Derotate_Angle.Text = 360


        ' Defaults to a single shutter that is not cable powered. The shutter 2 roles written
        ' earlier stay in place for when two shutters are enabled.
        Def_Use_Two_Shutters.Checked = False
        Def_Shutter_Powered_By_Cable.Checked = False

        Def_Script_Directory.Text = "c:\MiveVia\Scripts"

        ' Set last, after every control for profile 21 has been filled.
        zn_DefUpdated = True
    End Sub

#End Region


#Region "RestoreDefaultsSettings_30 INP_OUT"

    ''' <summary>
    ''' Writes the same role numbers as the Seletec and 21 input/output routines. The Seletec main
    ''' routine calls this one to fill its relay and sensor roles.
    ''' </summary>
    Private Sub RestoreDefaultsSettings_30_InpOut()
        Def_Relays_Role_Number_01_Rotation_CCW.Text = 1
        Def_Relays_Role_Number_02_Rotation_CW.Text = 2
        Def_Relays_Role_Number_03_Shutter_1_Open.Text = 3
        Def_Relays_Role_Number_04_Shutter_1_Close.Text = 4
        Def_Relays_Role_Number_05_Scope_On_Off.Text = 8
        Def_Relays_Role_Number_06_CCD_On_Off.Text = 7
        Def_Relays_Role_Number_07_Light_On_Off.Text = 6
        Def_Relays_Role_Number_08_Fan_On_Off.Text = 5

        Def_Relays_Role_Number_09_REL1.Text = 21
        Def_Relays_Role_Number_10_REL2.Text = 22
        Def_Relays_Role_Number_11_REL3.Text = 23
        Def_Relays_Role_Number_12_REL4.Text = 24
        ' The second shutter's relays take 25 and 26, after the four spare relays at 21 to 24.
        Def_Relays_Role_Number_13_Shutter2_Open.Text = 25
        Def_Relays_Role_Number_14_Shutter2_Close.Text = 26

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
        ' The free input closes the one-to-one sensor numbering at 13, matching the thirteen
        ' sensor names set by the main routines.
        Def_Sensor_Role_Number_13_Free_Input.Text = 13

    End Sub

#End Region

End Class
