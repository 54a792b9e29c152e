' Fills the Def_ controls of the Config form with fixed default values, with one routine per
' numbered settings layout. RestoreDefaultsSettings_12 and RestoreDefaultsSettings_11 first call
' their matching _InpOut routine, which writes the relay and sensor role numbers. They then write
' the default names, dome limits, timings, site, telescope, logging, weather, pointing-model,
' rotation, shutter and script settings into the same controls. Both finish by setting the shared
' zn_DefUpdated flag, so every field has been written before that flag reports a change.
Imports System.Threading.Thread
Imports ASCOM.Utilities
Partial Public Class Config
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes the layout 12 defaults in the same order and with the same values as
    ''' RestoreDefaultsSettings_11. The one difference is that it also sets Def_DomeRadius, so
    ''' running the 11 routine afterwards leaves the radius field as this routine set it.
    ''' </summary>
    Private Sub RestoreDefaultsSettings_12()
        ' Role numbers are written first, so the names and options below, and the zn_DefUpdated
        ' signal at the end, all follow them.
        RestoreDefaultsSettings_12_InpOut()
        Def_Card_NegHomeSensor.CheckState = CheckState.Checked
        ' The battery thresholds are assigned as the string "11", while most other fields get
        ' numeric literals; both forms end up as the same kind of text in the box.
        Def_Low_Battery_Treshold_Shutter.Text = "11"
        Def_Low_Battery_Treshold_Dome.Text = "11"
        ' Integer literals are put into Text through Visual Basic's implicit conversion, which
        ' relies on Option Strict being off. The box shows the decimal text, for example 5 becomes
        ' "5" and -9000 becomes "-9000".
        Def_GoToPowerFail_Counter_Max.Text = 5
        ' The azimuth counter range is symmetric, from -9000 to 9000, and the home and park
        ' positions below are both 0, which lies inside it.
        Def_DomeAzCounter_Min.Text = -9000
        Def_DomeAzCounter_Max.Text = 9000
        Def_DomeHomePosition.Text = 0
        Def_DomeParkPosition.Text = 0
        ' Only the layout 12 routine gives the dome radius a default, here 1500.
        Def_DomeRadius.Text = 1500
        Def_DomeStopPause.Text = 1000
        Def_Gem_Axis.Text = 0
        ' Name slots line up with the relay role numbers set in the _InpOut routine. The CCW role
        ' points at relay 2, whose name is Rotation CCW, and the CW role points at relay 1, named
        ' Rotation CW.
        Def_Relays_Name_01.Text = "Rotation CW"                     'This is bascally the default old configuration 580+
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
        ' The scope offsets X0, Y0 and Z0 all start at 0.
        Def_Scope_X0.Text = 0
        Def_Scope_Y0.Text = 0
        Def_Scope_Z0.Text = 0
        Def_TelescopePositionScanInterval.Text = 2
        Def_SideOfPier_Use.Checked = True
        ' There are thirteen sensor names, one for each sensor role number from 1 to 13 in the
        ' _InpOut routine, so sensor slot n and role number n refer to the same input.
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
        ' The card address defaults to 0. The counter debounce time is 2 and the sensor debounce
        ' time is 30, so the counter input is debounced far less than the other sensors.
        Def_Card_USBdress.Text = 0
        Def_DebounceTime_Counter.Text = 2
        Def_DebounceTime_Sensors.Text = 30
        ' The site position starts at 0 degrees, 0 minutes and 0 seconds, with hemisphere letters
        ' N and E, so both latitude and longitude default to zero.
        Def_Site_Latitude_Direction.Text = "N"
        Def_Site_Latitude_Degrees.Text = 0
        Def_Site_Latitude_Minutes.Text = 0
        Def_Site_Latitude_Seconds.Text = 0
        Def_Site_Longitude_Direction.Text = "E"
        Def_Site_Longitude_Degrees.Text = 0
        Def_Site_Longitude_Minutes.Text = 0
        Def_Site_Longitude_Seconds.Text = 0
        ' The telescope park altitude and azimuth are both 0, and the telescope type is the text
        ' "ASCOM".
        Def_TelescopeAtPark_Alt.Text = 0
        Def_TelescopeAtPark_Az.Text = 0
        Def_telescopeWakeUpPause.Text = 2
        Def_Telescope_Type.Text = "ASCOM"
        Def_Telescope_Sync_Slave.CheckState = CheckState.Checked
        Def_Shutter_1_SensorDelay.Text = 3000
        Def_Shutter_1_MaxOpeningTime.Text = 50
        Def_RotateMinDelta.Text = 1
        Def_DomeInertia.Text = 2
        Def_Rotate_TimeCheck.Text = 5
        ' Both log file names are copied from myDome rather than written as literals, so these
        ' defaults follow whatever that object returns when the routine runs.
        Def_Log_FileName.Text = myDome.DefaultProgramLogFileName
        Def_Log_FileName_ASCOM.Text = myDome.DefaultProgramLogASCOMFileName
        Def_Log_Enable.Checked = True
        Def_Log_Max_File_Size.Text = 1024
        ' Empty strings blank out the weather file, directory and camera-address fields. This goes
        ' with the station and cloud-sensor types of "None" below.
        Def_Weather_AllSky_Camera_Ip_Address.Text = ""
        Def_Weather_Current_Sky_Condition_Log_Filename.Text = ""
        Def_Weather_CurrentData_FileName.Text = ""
        Def_Weather_StationType.Text = "None"
        Def_Weather_Boltwood_CloudSensor_Log_Directory.Text = ""
        Def_Weather_CloudSensor_Type.Text = "None"
        Def_WeatherScanInterval.Text = 5
        Def_WeatherMidWindSpeed.Text = 5
        ' The wind thresholds are 5 for mid and 40 for high, so the mid value stays below the high
        ' one.
        Def_WeatherHiWindSpeed.Text = 40
        Def_Weather_GoToBadWeatherCounter_Max.Text = 5
        Def_Weather_SQM_Status_FileName.Text = ""
        Def_Thermometers_Delta_Temp.Text = 0
        ' The optional card inputs, both battery thresholds, bad-weather handling and the pointing
        ' model all start unchecked. Their related fields, such as the thresholds above and the
        ' map-point file below, are still filled in.
        Def_Use_Card_Cloud_Sensor.Checked = False
        Def_Use_Card_Rain_Sensor.Checked = False
        Def_Use_Card_NoPower_Sensor.Checked = False
        Def_Use_Card_FreeInput_Sensor.Checked = False
        Def_Use_Low_Dome_Battery_Treshold.Checked = False
        Def_Use_Low_Shutter_Battery_Treshold.Checked = False
        Def_Use_Bad_Weather.Checked = False
        Def_MapPoint_UseMapPoint.Checked = False
        ' The pointing-model file and the script directory default to absolute paths under the
        ' same folder on drive C.
        Def_MapPoint_FileName.Text = "c:\MiveVia\MapPoints.txt"
        Def_Rotate_Range_To.Text = 0
        Def_Rotate_Range_From.Text = 0
        ' The rotate range From and To are both 0, and the derotate angle limit is 180.
        Def_Max_Derotate_Angle.Text = 180
        Def_Use_Two_Shutters.Checked = False
        ' By default the setup is one shutter, powered by cable.
        Def_Shutter_Powered_By_Cable.Checked = True
        Def_Script_Directory.Text = "c:\MiveVia\Scripts"

        '
        ' Signal Changes
        '
        zn_DefUpdated = True
    End Sub

    ''' <summary>
    ''' Writes the layout 11 role numbers into the relay and sensor role fields. The rotation and
    ''' shutter 1 relays are crossed: CCW gets 2, CW gets 1, Open gets 4 and Close gets 3. Relays 05
    ''' to 08 keep their own numbers.
    ''' </summary>
    Private Sub RestoreDefaultsSettings_11_InpOut()
        Def_Relays_Role_Number_01_Rotation_CCW.Text = 2
        Def_Relays_Role_Number_02_Rotation_CW.Text = 1
        Def_Relays_Role_Number_03_Shutter_1_Open.Text = 4
        Def_Relays_Role_Number_04_Shutter_1_Close.Text = 3
        Def_Relays_Role_Number_05_Scope_On_Off.Text = 5
        Def_Relays_Role_Number_06_CCD_On_Off.Text = 6
        Def_Relays_Role_Number_07_Light_On_Off.Text = 7
        Def_Relays_Role_Number_08_Fan_On_Off.Text = 8
        ' REL1 to REL4 and the two shutter 2 relays take 21 to 26 instead of continuing at 9, so
        ' these defaults assign no relay numbers from 9 to 20.
        Def_Relays_Role_Number_09_REL1.Text = 21
        Def_Relays_Role_Number_10_REL2.Text = 22
        Def_Relays_Role_Number_11_REL3.Text = 23
        Def_Relays_Role_Number_12_REL4.Text = 24
        Def_Relays_Role_Number_13_Shutter2_Open.Text = 25
        Def_Relays_Role_Number_14_Shutter2_Close.Text = 26
        ' Sensor roles follow their slot order directly, 01 to 13 mapping to 1 to 13, unlike the
        ' crossed relay pairs above.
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
    ''' Layout 11 defaults: the same sequence and values as the layout 12 routine except for the
    ''' dome radius. Like that routine, it ends by raising zn_DefUpdated.
    ''' </summary>
    Private Sub RestoreDefaultsSettings_11()
        ' Role numbers come first here too, before any name or option default is written.
        RestoreDefaultsSettings_11_InpOut()
        Def_Card_NegHomeSensor.CheckState = CheckState.Checked
        Def_Low_Battery_Treshold_Shutter.Text = "11"
        Def_Low_Battery_Treshold_Dome.Text = "11"
        Def_GoToPowerFail_Counter_Max.Text = 5
        Def_DomeAzCounter_Min.Text = -9000
        Def_DomeAzCounter_Max.Text = 9000
        Def_DomeHomePosition.Text = 0
        Def_DomeParkPosition.Text = 0
        Def_DomeStopPause.Text = 1000
        Def_Gem_Axis.Text = 0
        ' The relay labels are the same 14 strings used by layout 12, so both layouts show
        ' identical names.
        Def_Relays_Name_01.Text = "Rotation CW"                     'This is bascally the default old configuration 580+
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
        Def_Telescope_Sync_Slave.CheckState = CheckState.Checked
        Def_Shutter_1_SensorDelay.Text = 3000
        Def_Shutter_1_MaxOpeningTime.Text = 50
        Def_RotateMinDelta.Text = 1
        Def_DomeInertia.Text = 2
        Def_Rotate_TimeCheck.Text = 5
        ' The log names again come from myDome, so layout 11 and layout 12 get the same values
        ' whenever they run against the same object.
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
        Def_Thermometers_Delta_Temp.Text = 0
        '
        ' Inputs
        '
        Def_Use_Card_Cloud_Sensor.Checked = False
        ' The rain, no-power and free-input card options stay off, matching the cloud-sensor
        ' option above.
        Def_Use_Card_Rain_Sensor.Checked = False
        Def_Use_Card_NoPower_Sensor.Checked = False
        Def_Use_Card_FreeInput_Sensor.Checked = False
        '
        ' Voltage Treshold
        '
        Def_Use_Low_Dome_Battery_Treshold.Checked = False
        Def_Use_Low_Shutter_Battery_Treshold.Checked = False
        '
        ' Combined weather parameters
        '
        Def_Use_Bad_Weather.Checked = False
        '
        ' Pointing Model
        '
        Def_MapPoint_UseMapPoint.Checked = False
        ' The map-point file name is filled in even though the pointing-model option just above is
        ' unchecked.
        Def_MapPoint_FileName.Text = "c:\MiveVia\MapPoints.txt"
        '
        ' zn_Rotate
        '
        Def_Rotate_Range_To.Text = 0
        Def_Rotate_Range_From.Text = 0
        ' As in layout 12, the rotate range is 0 to 0 and the derotate limit is 180.
        Def_Max_Derotate_Angle.Text = 180

        '
        ' Shutter
        '
        Def_Use_Two_Shutters.Checked = False
        ' Cable power is the only shutter option that starts checked.
        Def_Shutter_Powered_By_Cable.Checked = True
        '
        ' Scripts
        '
        Def_Script_Directory.Text = "c:\MiveVia\Scripts"
        '
        ' Signal Changes
        '
        zn_DefUpdated = True
    End Sub

    ''' <summary>
    ''' Writes exactly the same role numbers as RestoreDefaultsSettings_11_InpOut, field for field.
    ''' A change made to one copy does not carry over to the other.
    ''' </summary>
    Private Sub RestoreDefaultsSettings_10_InpOut()
        Def_Relays_Role_Number_01_Rotation_CCW.Text = 2
        Def_Relays_Role_Number_02_Rotation_CW.Text = 1
        Def_Relays_Role_Number_03_Shutter_1_Open.Text = 4
        Def_Relays_Role_Number_04_Shutter_1_Close.Text = 3
        Def_Relays_Role_Number_05_Scope_On_Off.Text = 5
        Def_Relays_Role_Number_06_CCD_On_Off.Text = 6
        Def_Relays_Role_Number_07_Light_On_Off.Text = 7
        Def_Relays_Role_Number_08_Fan_On_Off.Text = 8
        ' The same jump to 21 to 26 for the extra relays applies here as in the layout 11 routine.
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


End Class
