' Samples the dome controller card and the weather object into time-stamped chart series, then
' reads the newest points back for display, logging and heating control. InternalSensor_Read
' queries the card for each input and measurement. InternalSensors_AddPoints takes the card and
' weather values, appends them to the shared List_ series keyed by the current time, trims the
' series and drives the heating relays. InternalSensors_Display and InternalSensor_Log only
' present the newest point of each series, so they show nothing new until AddPoints has run.
Option Strict Off
Option Explicit On

Imports ASCOM.DeviceInterface
Imports System.Math
Imports System.Runtime.InteropServices
Imports ZedGraph
Imports System.Drawing.Drawing2D
Imports ASCOM.Utilities

Partial Public Class MiveViaMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Adds one sample to each series, all at the same X. Card values are rounded to two decimals,
    ''' so a link strength of 87.456 is stored as 87.46. Rain, wind and cloud statuses are rounded
    ''' to whole numbers. Weather series get no point when m_Weather is Nothing, so they can hold
    ''' fewer points than the card series.
    ''' </summary>
    Private Sub InternalSensors_AddPoints()
        Dim XVal As Double

        ' Without a card the whole cycle is skipped, including the weather series and the relay
        ' updates below.
        If (myDome.card Is Nothing) Then Exit Sub
        ' An OLE Automation date counts days, with the time of day as the fraction, so one minute
        ' is about 0.000694 on this axis.
        XVal = Now.ToOADate

        If (myDome.card IsNot Nothing) Then List_PowerFailure.Add(XVal, Convert.ToDouble(Math.Round(myDome.card.Input_PowerFailure_Get, 2)))

        If (myDome.card IsNot Nothing) Then List_ShutterLinkStrength.Add(XVal, Math.Round(myDome.card.Multimeter_LinkStrength_Get, 2))
        If (myDome.card IsNot Nothing) Then List_CardBatteryPower.Add(XVal, Math.Round(myDome.card.Multimeter_PowerSource12V_Battery_Main_Get, 2))
        If (myDome.card IsNot Nothing) Then List_CardInternalPower.Add(XVal, Math.Round(myDome.card.Multimeter_PowerSource12V_Internal_Main_Get, 2))
        If (myDome.card IsNot Nothing) Then List_ShutterBatteryPower.Add(XVal, Math.Round(myDome.card.Multimeter_PowerSource12V_Battery_Shutter_Get, 2))
        If (myDome.card IsNot Nothing) Then List_ShutterInternalPower.Add(XVal, Math.Round(myDome.card.Multimeter_PowerSource12V_Internal_Shutter_Get, 2))

        If (myDome.card IsNot Nothing) Then List_TemperatureInDome.Add(XVal, Math.Round(myDome.card.Multimeter_Temperature_In_Get, 2))
        If (myDome.card IsNot Nothing) Then List_TemperatureOutSideDome.Add(XVal, Math.Round(myDome.card.Multimeter_Temperature_Out_Get, 2))
        If (myDome.card IsNot Nothing) Then List_Preassure.Add(XVal, Math.Round(myDome.card.Multimeter_Preassure_Get, 2))

        If (myDome.card IsNot Nothing) Then List_Humidity.Add(XVal, Math.Round(myDome.card.Multimeter_Humidity_Get, 2))
        If (myDome.card IsNot Nothing) Then List_TemperatureHumSensor.Add(XVal, Math.Round(myDome.card.Multimeter_Temperature_HumiditySensor_Get, 2))
        If (myDome.card IsNot Nothing) Then List_ShutterState.Add(XVal, Convert.ToDouble(Math.Round(myDome.card.Shutter_1_State, 2)))

        If (myDome.card IsNot Nothing) Then List_DomeAzimuth.Add(XVal, Math.Round(myDome.DomeAz, 2))

        If (myDome.m_Weather IsNot Nothing) Then
            ' The day/night status is stored as it comes, without the rounding applied to the
            ' other weather values.
            List_Cloud_Sensor_Day_Night.Add(XVal, myDome.m_Weather.DayNight_SensorStatus)
            List_Cloud_Sensor_Rain.Add(XVal, Convert.ToDouble(Math.Round(myDome.m_Weather.RainSensorStatus, 0)))
            List_Cloud_Sensor_Wind.Add(XVal, Convert.ToDouble(Math.Round(myDome.m_Weather.WindSensorStatus, 0)))
            List_Cloud_Sensor_Clouds.Add(XVal, Math.Round(myDome.m_Weather.CloudSensorStatus, 0))
            List_Cloud_Sensor_Temperature.Add(XVal, Math.Round(myDome.m_Weather.CloudSensor_Tempereture_Value, 2))
            List_Weather_Station_Wind_Speed.Add(XVal, Math.Round(myDome.m_Weather.WindSpeed, 2))
            List_Weather_Station_Wind_Direction.Add(XVal, Math.Round(myDome.m_Weather.WindDirection, 2))
            List_Weather_Station_Temp_In.Add(XVal, Math.Round(myDome.m_Weather.WeatherStation_Temperature_In, 2))
            List_Weather_Station_Temp_Out.Add(XVal, Math.Round(myDome.m_Weather.WeatherStation_Temperature_Out, 2))
            List_SQM_Meter.Add(XVal, Math.Round(myDome.m_Weather.SQM_Val, 2))
        End If

        ' Only the temperature, humidity and pressure series go through RemoveBadValues, and this
        ' happens before trimming, so ListCut works on what remains.
        RemoveBadValues(List_TemperatureInDome)
        RemoveBadValues(List_TemperatureOutSideDome)
        RemoveBadValues(List_TemperatureHumSensor)
        RemoveBadValues(List_Humidity)
        RemoveBadValues(List_Preassure)

        ' Every series is trimmed each cycle, including weather series that received no point this
        ' time.
        ListCut(List_PowerFailure)
        ListCut(List_ShutterLinkStrength)
        ListCut(List_CardBatteryPower)
        ListCut(List_CardInternalPower)
        ListCut(List_ShutterBatteryPower)
        ListCut(List_ShutterInternalPower)
        ListCut(List_TemperatureInDome)
        ListCut(List_TemperatureOutSideDome)
        ListCut(List_Preassure)
        ListCut(List_Humidity)
        ListCut(List_TemperatureHumSensor)
        ListCut(List_DomeAzimuth)
        ListCut(List_ShutterState)
        ListCut(List_Cloud_Sensor_Day_Night)
        ListCut(List_Cloud_Sensor_Clouds)
        ListCut(List_Cloud_Sensor_Rain)
        ListCut(List_Cloud_Sensor_Wind)
        ListCut(List_Cloud_Sensor_Temperature)
        ListCut(List_Weather_Station_Wind_Speed)
        ListCut(List_Weather_Station_Wind_Direction)
        ListCut(List_Weather_Station_Temp_In)
        ListCut(List_Weather_Station_Temp_Out)
        ListCut(List_SQM_Meter)

        ' Two points are appended to List_DeltaT at the same X. The first is the card's inside
        ' minus outside reading, for example 18.4 - 12.1 = 6.3. The second is the difference
        ' between the two thermometers named in settings, and a name that matches no thermometer
        ' contributes 0.
        List_DeltaT.Add(XVal, GetLastPoint_Y(List_TemperatureInDome) - GetLastPoint_Y(List_TemperatureOutSideDome))
        List_DeltaT.Add(XVal, GetTemperatureFromThrmometerByName(My.Settings.Def_Thermometers_Name_1) - GetTemperatureFromThrmometerByName(My.Settings.Def_Thermometers_Name_2))
        ListCut(List_DeltaT)

        ' Relay control runs only after every series, List_DeltaT included, holds this cycle's
        ' values.
        myDome.DomeHeat_SetRelays_On_Delta()

        ' Each call passes a thermometer identifier, two relay settings, a threshold and a
        ' direction flag, all taken from settings for that sensor.
        myDome.DomeHeat_SetRelays(myDome.Thermometers.st_Temp_CloudSensor, My.Settings.Def_Temp_CloudSensor_ActiveRelay1, My.Settings.Def_Temp_CloudSensor_ActiveRelay2, My.Settings.Def_Temp_CloudSensor_Treshold, My.Settings.Def_Temp_CloudSensor_Active_If_Biger_Lower)
        myDome.DomeHeat_SetRelays(myDome.Thermometers.st_Temp_Weather_In, My.Settings.Def_Temp_Weather_In_ActiveRelay1, My.Settings.Def_Temp_Weather_In_ActiveRelay2, My.Settings.Def_Temp_Weather_In_Treshold, My.Settings.Def_Temp_Weather_In_Active_If_Biger_Lower)
        myDome.DomeHeat_SetRelays(myDome.Thermometers.st_Temp_Weather_Out, My.Settings.Def_Temp_Weather_Out_ActiveRelay1, My.Settings.Def_Temp_Weather_Out_ActiveRelay2, My.Settings.Def_Temp_Weather_Out_Treshold, My.Settings.Def_Temp_Weather_Out_Active_If_Biger_Lower)

    End Sub
    ''' <summary>
    ''' Maps a thermometer code to the newest value of its series. Codes 1 to 3 are card sensors, 4
    ''' is the cloud sensor, 5 and 6 are the weather station and 7 is the difference series. Any
    ''' other code returns 0, which cannot be told apart from a real 0 °C reading.
    ''' </summary>
    Function GetTemperatureFromThrmometer(Thermometer As Byte) As Double
        Dim Ret As Double = 0

        Select Case Thermometer
            Case 1 : Ret = GetLastPoint_Y(List_TemperatureInDome)
            Case 2 : Ret = GetLastPoint_Y(List_TemperatureOutSideDome)
            Case 3 : Ret = GetLastPoint_Y(List_TemperatureHumSensor)
            Case 5 : Ret = GetLastPoint_Y(List_Weather_Station_Temp_In)
            Case 6 : Ret = GetLastPoint_Y(List_Weather_Station_Temp_Out)
            Case 4 : Ret = GetLastPoint_Y(List_Cloud_Sensor_Temperature)
            Case 7 : Ret = GetLastPoint_Y(List_DeltaT)
        End Select
        Return Ret
    End Function
    ''' <summary>
    ''' Translates a display name from settings into a code for GetTemperatureFromThrmometer. For
    ''' example, "Weather Temp. Out" becomes 6 and returns the newest List_Weather_Station_Temp_Out
    ''' point. A name that matches no case returns 0.
    ''' </summary>
    Function GetTemperatureFromThrmometerByName(name As String) As Double
        Dim Ret As Double = 0

        Select Case name
            Case "Card Temp. In" : Ret = GetTemperatureFromThrmometer(1)
            Case "Card Temp. Out" : Ret = GetTemperatureFromThrmometer(2)
            Case "Card Temp. Hum." : Ret = GetTemperatureFromThrmometer(3)
            Case "Temp. CloudSensor" : Ret = GetTemperatureFromThrmometer(4)
            Case "Weather Temp. In" : Ret = GetTemperatureFromThrmometer(5)
            Case "Weather Temp. Out" : Ret = GetTemperatureFromThrmometer(6)
            Case "Delta temp." : Ret = GetTemperatureFromThrmometer(7)
        End Select
        Return Ret
    End Function


    ''' <summary>
    ''' Queries the card once for each input and measurement. Each result is assigned to ReadValue
    ''' and then overwritten, so the calls matter only for their effect on the card object.
    ''' </summary>
    Private Sub InternalSensor_Read()
        Dim ReadValue As Object
        ' Because SerialDelay stays 0, every Pause_Soft call below receives zero.
        Dim SerialDelay As Long = 0

        ' The card is checked before each call, so a card that is Nothing only skips the reads and
        ' the pauses still run.
        If (myDome.card IsNot Nothing) Then ReadValue = myDome.card.Input_CloudSensor_Read
        Dome_TopLevel_Command.Pause_Soft(SerialDelay)
        If (myDome.card IsNot Nothing) Then ReadValue = myDome.card.Input_FreeInputSensor_Read
        Dome_TopLevel_Command.Pause_Soft(SerialDelay)
        If (myDome.card IsNot Nothing) Then ReadValue = myDome.card.Input_ObservatorySafe_Read
        Dome_TopLevel_Command.Pause_Soft(SerialDelay)
        If (myDome.card IsNot Nothing) Then ReadValue = myDome.card.Input_PowerFailure_Read
        Dome_TopLevel_Command.Pause_Soft(SerialDelay)
        If (myDome.card IsNot Nothing) Then ReadValue = myDome.card.Input_RainSensor_Read
        Dome_TopLevel_Command.Pause_Soft(SerialDelay)
        If (myDome.card IsNot Nothing) Then ReadValue = myDome.card.Input_ScopeAtHomeSensor_Read
        Dome_TopLevel_Command.Pause_Soft(SerialDelay)

        If (myDome.card IsNot Nothing) Then ReadValue = myDome.card.Multimeter_Humidity_Read
        Dome_TopLevel_Command.Pause_Soft(SerialDelay)
        If (myDome.card IsNot Nothing) Then ReadValue = myDome.card.Multimeter_LinkStrength_Read
        Dome_TopLevel_Command.Pause_Soft(SerialDelay)
        If (myDome.card IsNot Nothing) Then ReadValue = myDome.card.Multimeter_PowerSource12V_Battery_Main_Read
        Dome_TopLevel_Command.Pause_Soft(SerialDelay)
        If (myDome.card IsNot Nothing) Then ReadValue = myDome.card.Multimeter_PowerSource12V_Battery_Shutter_Read
        Dome_TopLevel_Command.Pause_Soft(SerialDelay)
        If (myDome.card IsNot Nothing) Then ReadValue = myDome.card.Multimeter_PowerSource12V_Internal_Main_Read
        Dome_TopLevel_Command.Pause_Soft(SerialDelay)
        If (myDome.card IsNot Nothing) Then ReadValue = myDome.card.Multimeter_PowerSource12V_Internal_Shutter_Read
        Dome_TopLevel_Command.Pause_Soft(SerialDelay)
        If (myDome.card IsNot Nothing) Then ReadValue = myDome.card.Multimeter_Preassure_Read
        Dome_TopLevel_Command.Pause_Soft(SerialDelay)
        If (myDome.card IsNot Nothing) Then ReadValue = myDome.card.Multimeter_Temperature_HumiditySensor_Read
        Dome_TopLevel_Command.Pause_Soft(SerialDelay)
        If (myDome.card IsNot Nothing) Then ReadValue = myDome.card.Multimeter_Temperature_In_Read
        Dome_TopLevel_Command.Pause_Soft(SerialDelay)
        If (myDome.card IsNot Nothing) Then ReadValue = myDome.card.Multimeter_Temperature_Out_Read
        Dome_TopLevel_Command.Pause_Soft(SerialDelay)

        'PowerStatus
        If (myDome.card IsNot Nothing) Then ReadValue = myDome.card.PowerSoursceStatus_Set
        Dome_TopLevel_Command.Pause_Soft(SerialDelay)
    End Sub
    ''' <summary>
    ''' Updates the check boxes and labels from the newest points. It returns at once while the link
    ''' strength series is empty.
    ''' </summary>
    Private Sub InternalSensors_Display()
        ' Under On Error Resume Next a failing statement is skipped and the rest still runs. This
        ' happens, for example, when myDome.card or myDome.m_Weather is Nothing, and the affected
        ' control keeps its previous value.
        On Error Resume Next
        Dim x As Integer, Dew As Double

        ' This index, taken from the link strength series, is also used on List_PowerFailure. That
        ' relies on both series being filled and trimmed together in InternalSensors_AddPoints.
        x = List_ShutterLinkStrength.Count - 1
        If x = -1 Then Exit Sub
        ' Option Strict Off lets the stored Double convert to CheckState: 0 is Unchecked, 1 is
        ' Checked and 2 is Indeterminate.
        CheckBox_PowerFailure.CheckState = List_PowerFailure.Item(x).Y
        CheckBox_RainSensor.CheckState = myDome.card.Input_RainSensor_Get
        CheckBox_ObservSafe.CheckState = myDome.card.Input_ObservatorySafe_Get
        CheckBox_ScopeAtHome.CheckState = myDome.card.Input_ScopeAtHomeSensor_Get
        CheckBox_FreeInput.CheckState = myDome.card.Input_FreeInputSensor_Get
        CheckBox_CloudSensor.CheckState = myDome.card.Input_CloudSensor_Get

        Dim Frmt As String = "00.00"
        ' "000" pads the percentage to three digits, so 87.46 shows as "087 %". Frmt gives two
        ' decimals, so 12.5 shows as "12.50 V".
        Label_ShutterLinkStrength.Text = Format(GetLastPoint_Y(List_ShutterLinkStrength), "000") & " %"
        Label_CardBatteryPower.Text = Format(GetLastPoint_Y(List_CardBatteryPower), Frmt) & " V"
        Label_CardInternalPower.Text = Format(GetLastPoint_Y(List_CardInternalPower), Frmt) & " V"
        Label_ShutterBatteryPower.Text = Format(GetLastPoint_Y(List_ShutterBatteryPower), Frmt) & " V"
        Label_ShutterInternalPower.Text = Format(GetLastPoint_Y(List_ShutterInternalPower), Frmt) & " V"
        Label_Humidity.Text = Format(GetLastPoint_Y(List_Humidity), "000.00") & " %"
        Label_TemperatureInDome.Text = Format(GetLastPoint_Y(List_TemperatureInDome), "00.0") & " °C"
        Label_TemperatureOutsideDome.Text = Format(GetLastPoint_Y(List_TemperatureOutSideDome), "00.0") & " °C"

        Label_TemperatureHumSensor.Text = Format(GetLastPoint_Y(List_TemperatureHumSensor), "00.0") & " °C"
        Label_Preassure.Text = Format(GetLastPoint_Y(List_Preassure), "0000.0") & " Hp"
        ' The dew point comes from the outside temperature and humidity. If m_Weather is Nothing
        ' this call fails and Dew stays 0, and the guard on the next line then leaves the label
        ' unchanged.
        Dew = myDome.m_Weather.Dew_Point(GetLastPoint_Y(List_TemperatureOutSideDome), GetLastPoint_Y(List_Humidity))

        If myDome.m_Weather IsNot Nothing Then Label_DewPoint.Text = Format(Dew, "00.00") & " °C"

        ' The rain picture appears when either the card's rain input is checked or the weather
        ' object reports raining. Or evaluates both sides.
        If myDome.card.Input_RainSensor_Get = CheckState.Checked Or (myDome.m_Weather IsNot Nothing AndAlso myDome.m_Weather.RainSensorStatus = Weather.TRainSensorStatus.stRaining) Then
            PictureBox_Rain.Visible = True
        Else
            PictureBox_Rain.Visible = False
        End If

    End Sub
    ''' <summary>
    ''' Appends one semicolon-separated record of the newest sensor values to the log file when
    ''' logging is enabled.
    ''' </summary>
    Private Sub InternalSensor_Log()
        Dim sfile As Object, s As String, Dew As Double
        ' Any exception, such as a missing card or weather object, ends the method silently, and
        ' nothing is written for this call.
        Try
            If My.Settings.Def_Log_Enable = False Then Exit Sub

            ' Passes a fixed default path and a bare file name. Which one is used is decided
            ' inside GetLogFileName.
            sfile = myDome.log.GetLogFileName("c:\MiveVia\MiveViaUSBCard_InternalSensors_Log.txt", "MiveViaUSBCard_InternalSensors_Log.txt")
            ' TruncateLog runs on the file before every append.
            myDome.log.TruncateLog(sfile)


            s = ""
            ' Each field is written as "label; value; " with the value padded to nine characters,
            ' so columns line up from one line to the next.
            s = s & "Date/Time; " & Format(Now, "yyyy-MM-dd HH:mm:ss").ToString.PadLeft(12) & "; "
            s = s & "Power Failure; " & Format(GetLastPoint_Y(List_PowerFailure).ToString.PadLeft(9), "") & "; "
            ' Card inputs are written through their own ToString rather than the numeric form used
            ' for the series values.
            s = s & "Observatory Safe; " & myDome.card.Input_ObservatorySafe_Get.ToString.PadLeft(9) & "; "
            s = s & "Rain Sensor;  " & myDome.card.Input_RainSensor_Get.ToString.PadLeft(9) & "; "
            s = s & "Cloud Sensor; " & myDome.card.Input_CloudSensor_Get.ToString.PadLeft(9) & "; "
            s = s & "Scope At Home; " & myDome.card.Input_ScopeAtHomeSensor_Get.ToString.PadLeft(9) & "; "
            s = s & "Free Input; " & myDome.card.Input_FreeInputSensor_Get.ToString.PadLeft(9) & "; "

            s = s & "Shutter Link Strength; " & Format(GetLastPoint_Y(List_ShutterLinkStrength).ToString.PadLeft(9), "") & "; "
            s = s & "Shutter Internal Power; " & Format(GetLastPoint_Y(List_ShutterInternalPower).ToString.PadLeft(9), "") & "; "
            s = s & "Shutter BatteryPower; " & Format(GetLastPoint_Y(List_ShutterBatteryPower).ToString.PadLeft(9), "") & "; "
            s = s & "Card Internal Power; " & Format(GetLastPoint_Y(List_CardInternalPower).ToString.PadLeft(9), "") & "; "
            s = s & "Card Battery Power; " & Format(GetLastPoint_Y(List_CardBatteryPower).ToString.PadLeft(9), "") & "; "
            s = s & "Temerature in Dome; " & Format(GetLastPoint_Y(List_TemperatureInDome).ToString.PadLeft(9), "") & "; "
            s = s & "Temerature Outside Dome; " & Format(GetLastPoint_Y(List_TemperatureOutSideDome).ToString.PadLeft(9), "") & "; "
            s = s & "Temerature Humidity Sensor; " & Format(GetLastPoint_Y(List_TemperatureHumSensor).ToString.PadLeft(9), "") & "; "

            s = s & "Humidity; " & Format(GetLastPoint_Y(List_Humidity).ToString.PadLeft(9), "") & "; "
            s = s & "Preasurre; " & Format(GetLastPoint_Y(List_Preassure).ToString.PadLeft(9), "") & "; "
            ' This computes the same dew point as the display. If m_Weather is Nothing the call
            ' raises and the Catch drops the whole line.
            Dew = myDome.m_Weather.Dew_Point(GetLastPoint_Y(List_TemperatureOutSideDome), GetLastPoint_Y(List_Humidity))
            s = s & "Dew Point;  " & Format(Dew, "00.00").PadLeft(9) & "; "

            ' vbCrLf closes the record, so each successful call adds exactly one line.
            s = s & vbCrLf
            myDome.log.FreeLogAdd(sfile, s)
        Catch ex As Exception

        End Try

    End Sub
End Class
