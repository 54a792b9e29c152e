' Windows Forms handlers for relay switches, telescope buttons and the weather tab, plus the
' routines that refresh the telescope and weather labels from the shared myDome object. Most
' buttons do not act directly; they queue work through DomeAction_List_Add_Command or
' Telescope_Action_List_Add_Command, or set a relay through Relay_Set_State. The telescope refresh
' reads myDome.Global_Telescope, falls back to placeholder text when it is missing or
' disconnected, and then updates the dome map while dome-to-scope sync is active. Entering the
' weather tab first reloads the all-sky image and then reads the sensor conditions into labels.
Option Explicit On
#Region "Option / Imports"
Imports System.Threading.Thread
Imports ASCOM
Imports ASCOM.Utilities
Imports ASCOM.Astrometry
Imports ASCOM.Astrometry.AstroConvert
Imports ASCOM.Interface
Imports ZedGraph
Imports System.Drawing.Text
#End Region

Partial Public Class MiveViaMain
    Inherits System.Windows.Forms.Form

#Region "variables"
    ''' <summary>
    ''' Field initialisers run when the form instance is constructed, so each of these timestamps
    ''' starts at the form's creation time.
    ''' </summary>
    Dim Driver_Start_Time As Date = Now
    Dim Timer_Telescope_Info As Date = Now
    Dim Timer_Telescope_Status As Date = Now
    Dim Timer_InternetConnection As Date = Now
    Dim Timer_InternetConnection_Close As Date = Now
    Dim TimeCounter_InternalSensors As Date = Now
    Dim T4_TimeCounter As Date = Now


    'Grafy

#Region "Graf variables"
    ''' <summary>
    ''' ZedGraph point lists for the charts. The Friend lists can be filled or read from elsewhere
    ''' in the assembly, while the Private ones are reachable only from this class.
    ''' </summary>
    Private List_PowerFailure As New PointPairList
    Private List_ShutterLinkStrength As New PointPairList

    Private List_CardBatteryPower As New PointPairList
    Private List_CardInternalPower As New PointPairList
    Private List_ShutterBatteryPower As New PointPairList
    Private List_ShutterInternalPower As New PointPairList

    Friend List_TemperatureInDome As New PointPairList
    Friend List_TemperatureOutSideDome As New PointPairList
    Friend List_TemperatureHumSensor As New PointPairList
    Friend List_Preassure As New PointPairList
    Friend List_Humidity As New PointPairList
    Private List_DeltaT As New PointPairList
    Private List_ShutterState As New PointPairList
    Private List_DomeAzimuth As New PointPairList
    Friend List_Cloud_Sensor_Day_Night As New PointPairList
    Friend List_Cloud_Sensor_Clouds As New PointPairList
    Private List_Cloud_Sensor_Rain As New PointPairList
    Private List_Cloud_Sensor_Wind As New PointPairList

    Private List_Cloud_Sensor_Temperature As New PointPairList
    Friend List_Weather_Station_Wind_Speed As New PointPairList
    Friend List_Weather_Station_Wind_Direction As New PointPairList
    Friend List_Weather_Station_Temp_In As New PointPairList    ' Wirelles weather station
    Friend List_Weather_Station_Temp_Out As New PointPairList    ' Wirelles weather station
    Private List_SQM_Meter As New PointPairList


#End Region

    Dim Local_Img_Export_InProgress As Boolean = False

    Dim CCDCamera As SharedResources.CameraHelper = Nothing
    Dim CCDMaximApp As MaxIm.Application = Nothing

    Dim FTP_CommandsProcessor_Time As Date = Now


    Dim FTP_DomeStatus_Time As Date = Now
    Dim FTP_Html_Time As Date = Now
    Dim FTP_LastPhoto_Time As Date = Now
    Dim S_Label_FTP_Text As String = ""


    Dim DomeStateOld As Long = 0
    Private _DomeStateDisplay_Lock As New Object

    Friend loaded As Boolean = False
    Dim formMaxWidth As Integer = 468
    Dim formMaxHeight As Integer = 480
    ''' <summary>
    ''' These are copied from settings once, at construction, so later changes to the settings do
    ''' not alter them until a new form is created.
    ''' </summary>
    Dim FormSizeState As Integer = My.Settings.Def_FormSizeState
    Dim FormTopMostState As Integer = My.Settings.Def_FormTopMostState

    Dim Script As New DomeScriptProcesor
#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

#Region "SuttleButtonClick"
    ''' <summary>
    ''' The parsed angle is stored on myDome first and then read back for the queued command, so the
    ''' queued text always matches the stored value.
    ''' </summary>
    Private Sub Button_Shutter_2_Angle_GoTo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Shutter_2_Angle_GoTo.Click
        myDome.Shutter_2_GoTo_Angle = My_CDbl(Shutter_2_Angle_GoTo.Text)
        DomeAction_List_Add_Command(TAction.Shutter_2_GoToAlt, CStr(myDome.Shutter_2_GoTo_Angle), CStr(0), "")
    End Sub
    Private Sub Button_Restart_USB_Card_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Restart_USB_Card.Click
        ' Only queues a card reconnect here; the reconnect itself runs wherever the dome action
        ' list is processed.
        DomeAction_List_Add_Command(TAction.CardReconnect, "1", CStr(0), "")
    End Sub
    ''' <summary>
    ''' Flips the card's all-relays state. Checked becomes Unchecked with the caption "Turn On All".
    ''' Unchecked, and any other state such as Indeterminate, becomes Checked with "Turn Off All".
    ''' The new state is then passed to SetAllRelase, so the caption always names the next action.
    ''' </summary>
    Public Sub OnOffAllRelays()
        If myDome.card.OnOffAllState = CheckState.Checked Then
            myDome.card.OnOffAllState = CheckState.Unchecked
            ButtonOnOff_All.Text = "Turn On All"

        Else
            myDome.card.OnOffAllState = CheckState.Checked
            ButtonOnOff_All.Text = "Turn Off All"
        End If
        Call SetAllRelase(myDome.card.OnOffAllState)

    End Sub

    ''' <summary>
    ''' Despite the CheckedChanged names, these handlers are wired to Click. Each one forwards its
    ''' relay control's current CheckState to Relay_Set_State with an empty third argument.
    ''' </summary>
    Private Sub Relay5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Relay_Scope.Click
        Relay_Set_State(Relays.SCOPE, Relay_Scope.CheckState, "")
    End Sub

    Private Sub Relay6_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Relay_CCD.Click

        Relay_Set_State(Relays.CCD, Relay_CCD.CheckState, "")


    End Sub

    Private Sub Relay7_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Relay_Light.Click

        Relay_Set_State(Relays.LIGHT, Relay_Light.CheckState, "")

    End Sub

    Private Sub Relay8_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Relay_Fan.Click

        Relay_Set_State(Relays.FAN, Relay_Fan.CheckState, "")

    End Sub


    Private Sub Relay9_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Relay_Rel_1.Click

        Relay_Set_State(Relays.REL_1, Relay_Rel_1.CheckState, "")

    End Sub

    Private Sub Relay10_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Relay_Rel_2.Click

        Relay_Set_State(Relays.REL_2, Relay_Rel_2.CheckState, "")


    End Sub

    Private Sub Relay11_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Relay_Rel_3.Click

        Relay_Set_State(Relays.REL_3, Relay_Rel_3.CheckState, "")


    End Sub

    Private Sub Relay12_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Relay_Rel_4.Click

        Relay_Set_State(Relays.REL_4, Relay_Rel_4.CheckState, "")


    End Sub


    ''' <summary>
    ''' Relay13 and Relay14 drive the open and close relays of the second shutter, and Relay3 and
    ''' Relay4 those of the first shutter.
    ''' </summary>
    Private Sub Relay13_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Relay13.Click

        Relay_Set_State(Relays.REL_SHUTTER_2_OPEN, Relay13.CheckState, "")


    End Sub

    Private Sub Relay14_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Relay14.Click

        Relay_Set_State(Relays.REL_SHUTTER_2_CLOSE, Relay14.CheckState, "")


    End Sub

    Private Sub Relay3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Relay3.Click

        Relay_Set_State(Relays.REL_SHUTTER_1_OPEN, Relay3.CheckState, "")


    End Sub

    Private Sub Relay4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Relay4.Click

        Relay_Set_State(Relays.REL_SHUTTER_1_CLOSE, Relay4.CheckState, "")


    End Sub

    ''' <summary>
    ''' Relay_Dome_CCW and Relay_Dome_CW drive the dome rotation relays, one for each direction.
    ''' </summary>
    Private Sub Relay1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Relay_Dome_CCW.Click

        Relay_Set_State(Relays.DOME_CCW, Relay_Dome_CCW.CheckState, "")


    End Sub

    Private Sub Relay2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Relay_Dome_CW.Click

        Relay_Set_State(Relays.DOME_CW, Relay_Dome_CW.CheckState, "")


    End Sub
    Private Sub ButtonOnOff_All_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOnOff_All.Click


        ' The card error is reset to NO_ERROR before the toggle, so a stale error does not survive
        ' a manual all-relays switch.
        myDome.CardError.ErrorNum = myDome.NO_ERROR
        OnOffAllRelays()

    End Sub



    ''' <summary>
    ''' Icon clicks compute the opposite of the matching relay control's CheckState and send that to
    ''' Relay_Set_State. The icon and the checkbox therefore drive the same relay, but the checkbox
    ''' itself is not changed here.
    ''' </summary>
    Private Sub Ico_Telescope_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Ico_Telescope.Click

        Relay_Set_State(Relays.SCOPE, ToggleCheckstate(Relay_Scope.CheckState), "")
    End Sub


    Private Sub Ico_CCD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Ico_CCD.Click

        Relay_Set_State(Relays.CCD, ToggleCheckstate(Relay_CCD.CheckState), "")
    End Sub


    Private Sub Ico_Light_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Ico_Light.Click

        Relay_Set_State(Relays.LIGHT, ToggleCheckstate(Relay_Light.CheckState), "")

    End Sub

    Private Sub Ico_Fan_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Ico_Fan.Click

        Relay_Set_State(Relays.FAN, ToggleCheckstate(Relay_Fan.CheckState), "")

    End Sub

    Private Sub Ico_REL1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_REL1.Click
        Relay_Set_State(Relays.REL_1, ToggleCheckstate(Relay_Rel_1.CheckState), "")
    End Sub

    Private Sub Ico_REL2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_REL2.Click
        Relay_Set_State(Relays.REL_2, ToggleCheckstate(Relay_Rel_2.CheckState), "")
    End Sub

    Private Sub Ico_REL3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_REL3.Click
        Relay_Set_State(Relays.REL_3, ToggleCheckstate(Relay_Rel_3.CheckState), "")
    End Sub

    Private Sub Ico_REL4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_REL4.Click

        Relay_Set_State(Relays.REL_4, ToggleCheckstate(Relay_Rel_4.CheckState), "")
    End Sub

    ''' <summary>
    ''' Besides showing placeholder text, this drops the telescope reference to Nothing. It also
    ''' runs for a telescope object that exists but is not connected, so the next Connect button
    ''' click queues Connect rather than Disconnect.
    ''' </summary>
    Private Sub Global_Telescope_Display_Info_For_Disconnected_Telescope()
        ButtonTelescopeConnect.Text = "Conn"
        Telescope_Status.Text = "Not Connected"
        TelescopeAlt.Text = "?---.--.--"
        TelescopeAz.Text = "?---.--.--"
        TelescopeRa.Text = "?---.--.--"
        TelescopeDec.Text = "?---.--.--"
        Scope_Pier_Side.Text = "SideOfPier"
        myDome.Global_Telescope = Nothing
    End Sub

    ''' <summary>
    ''' Runs only when a telescope object exists and reports Connect true; in that case it copies
    ''' position, status, park and pier-side text into the labels. Otherwise the disconnected
    ''' placeholders are shown.
    ''' </summary>
    Sub Global_Telescope_Display_Telescope_Status_For_Background_Worker()


        If myDome.Global_Telescope IsNot Nothing Then
            If myDome.Global_Telescope.Connect Then

                ButtonTelescopeConnect.Text = "Disc"
                TelescopeAlt.Text = myDome.Global_Telescope.Alt_Txt
                TelescopeAz.Text = myDome.Global_Telescope.Az_Txt
                TelescopeRa.Text = myDome.Global_Telescope.Ra_Txt
                TelescopeDec.Text = myDome.Global_Telescope.Dec_Txt
                Telescope_Status.Text = myDome.Global_Telescope.TelescopeStatusTxt

                If myDome.Global_Telescope.AtPark Then
                    ButtonTelescopePark.Text = "UnPark"
                Else
                    ButtonTelescopePark.Text = "Park"
                End If

                Scope_Pier_Side.Text = myDome.Global_Telescope.SideOfPier_ToString(myDome.Global_Telescope.SideOfPier)
                S_Label_Scope_Status.Text = myDome.Global_Telescope.ObjectInfo & " |"
            Else
                Global_Telescope_Display_Info_For_Disconnected_Telescope()
            End If
        Else
            Global_Telescope_Display_Info_For_Disconnected_Telescope()
            ' The scope status label is cleared only when there is no telescope object; the
            ' disconnected-but-present case leaves its last text in place.
            S_Label_Scope_Status.Text = ""
        End If

        If myDome.F_DomeMap IsNot Nothing Then
            ' Both conditions are evaluated because And does not short-circuit. The dome position
            ' is recalculated only while the map form is created and the current dome action is
            ' Dome_SyncWithScope_On, and the scope position must be fetched before the dome
            ' position is calculated.
            If myDome.F_DomeMap.Created And myDome.DomeAction = TAction.Dome_SyncWithScope_On Then
                myDome.F_DomeMap.Get_Current_Scope_Position()
                myDome.F_DomeMap.Calculate_Dome_Position()
            End If
        End If


    End Sub

    ''' <summary>
    ''' Whether a telescope object exists decides between Disconnect and Connect. Both commands are
    ''' queued with zero numeric arguments and a text naming the button as the source.
    ''' </summary>
    Private Sub ButtonTelescopeConnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonTelescopeConnect.Click
        If myDome.Global_Telescope IsNot Nothing Then
            Telescope_Action_List_Add_Command(myDome.Telescope_Cmd.Disconnect, 0, 0, 0, 0, "Connect Button")
        ElseIf myDome.Global_Telescope Is Nothing Then
            Telescope_Action_List_Add_Command(myDome.Telescope_Cmd.Connect, 0, 0, 0, 0, "Connect Button")
        End If
    End Sub

    Private Sub ButtonTelescopeHome_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonTelescopeHome.Click
        Telescope_Action_List_Add_Command(myDome.Telescope_Cmd.Home, 0, 0, 0, 0, "Home Button")
    End Sub

    ''' <summary>
    ''' With no telescope object nothing is queued. Otherwise AtPark decides between queuing UnPark
    ''' and queuing Park.
    ''' </summary>
    Private Sub ButtonTelescopePark_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonTelescopePark.Click

        If myDome.Global_Telescope IsNot Nothing Then
            If myDome.Global_Telescope.AtPark Then
                Telescope_Action_List_Add_Command(myDome.Telescope_Cmd.UnPark, 0, 0, 0, 0, "Connect Button")
            ElseIf myDome.Global_Telescope.AtPark = False Then
                Telescope_Action_List_Add_Command(myDome.Telescope_Cmd.Park, 0, 0, 0, 0, "Connect Button")
            End If
        End If

    End Sub


    ''' <summary>
    ''' Does nothing until a Weather instance exists; Weather_GetCondition is what creates one.
    ''' </summary>
    Public Sub DisplayWeatherData()
        If myDome.m_Weather Is Nothing Then
            Exit Sub
        End If
        ' The wind text appears only when a station type other than "None" is configured.
        If My.Settings.Def_Weather_StationType <> "None" Then
            Label_Wind.Text = "Wind: " & Format(myDome.m_Weather.WindSpeed, "0.00") & " km/h | " & Format(myDome.m_Weather.WindDirection, "0.00") & "°"
        Else
            Label_Wind.Text = ""
        End If

        If My.Settings.Def_Weather_SQM_Status_FileName <> "" Then
            ' The " | " separator is added only when wind text is already present. With no station
            ' and an SQM file set, for example, the label shows the SQM text alone.
            If Label_Wind.Text.Trim <> "" Then Label_Wind.Text &= " | "
            Label_Wind.Text += myDome.m_Weather.SQM_Val_Txt

            Label_sqmVal.Text = myDome.m_Weather.SQM_Val_Txt

        End If

        Label_CloudSensorData.Text = myDome.m_Weather.CloudSensorData_Txt
        Label_WeatherStationData.Text = myDome.m_Weather.WeatherStationData_Txt
        Label_DayNightSensorStatus.Text = myDome.m_Weather.CloudSensorDayNight_Txt
        Label_CloudSensorStatus.Text = myDome.m_Weather.CloudSensorClearCloudy_Txt
        Label_RainSensorStatus.Text = myDome.m_Weather.RainSensorStatusTxt
        Label_WindSensorStatus.Text = myDome.m_Weather.WindSensorStatusTxt
        Label_Allow_Open_Shutter.Text = myDome.m_Weather.WeatherConditionTxt
        Label_SwitchStatus.Text = myDome.m_Weather.SwitchStatusTxt
        ' Only the stBad condition turns the open-shutter label dark red; every other condition
        ' resets it to black.
        If myDome.m_Weather.GetWeatherCondition = Weather.TWeatherCondition.stBad Then
            Label_Allow_Open_Shutter.ForeColor = Color.DarkRed
        Else
            Label_Allow_Open_Shutter.ForeColor = Color.Black
        End If
    End Sub

    ''' <summary>
    ''' Creates the Weather object the first time it is needed and stores the station and cloud
    ''' sensor status in fields. It then refreshes the SQM reading and copies the HW_ readings into
    ''' the labels.
    ''' </summary>
    Private Sub Weather_GetCondition()
        If myDome.m_Weather Is Nothing Then
            myDome.m_Weather = New Weather
        End If

        ' CByte raises an OverflowException if the station status falls outside 0 to 255.
        WeatherStationStatus = CByte(myDome.m_Weather.GetWeatherStationStatus)
        CloudSensorStatus = myDome.m_Weather.GetCloudSensorStatus
        myDome.m_Weather.Get_Sqm_Status()
        Label_Hw_Dew_Point.Text = myDome.m_Weather.HW_DevPoint
        Label_HW_Indor_Hum.Text = myDome.m_Weather.HW_InDorHumidity
        Label_HW_Indor_Temp.Text = myDome.m_Weather.HW_IndorTemperature
        Label_Hw_Outdor_Hum.Text = myDome.m_Weather.HW_OutDorHumidity
        Label_Hw_OutDor_Temp.Text = myDome.m_Weather.HW_OutdorTemperature
        Label_Hw_Preassure.Text = myDome.m_Weather.HW_PressureAbsolute
        Label_HW_WindDirection.Text = myDome.m_Weather.HW_WindDirection
        Label_HW_WindSpid.Text = myDome.m_Weather.HW_WindSpeed
        Label_Hw_Rain.Text = myDome.m_Weather.Hw_Rain_mm


    End Sub

    ''' <summary>
    ''' Reloads the all-sky image into CurrentSky.jpg, which sits in the parent folder of the
    ''' current directory. Nothing happens when no camera source is configured.
    ''' </summary>
    Private Sub Weather_Display()


        Dim FtpAddressFileStr As String = My.Settings.Def_Weather_AllSky_Camera_Ip_Address
        If My.Settings.Def_Weather_AllSky_Camera_Ip_Address = "" Then
            Exit Sub
        End If

        Dim Actual_Path As String = My.Computer.FileSystem.CurrentDirectory
        Actual_Path = My.Computer.FileSystem.GetParentPath(Actual_Path)
        Actual_Path = System.IO.Path.Combine(Actual_Path, "CurrentSky.jpg")

        Try
            ' Image.FromFile keeps its file locked while the image is alive. Disposing the shown
            ' image first lets the old file be deleted and overwritten, and an exception such as a
            ' missing image is ignored.
            PictureBox_CurrentSkyImage.Image.Dispose()
        Catch ex As Exception

        End Try


        Try
            ' Deletion errors are ignored as well, for example when no earlier image file exists.
            My.Computer.FileSystem.DeleteFile(Actual_Path)
        Catch ex As Exception

        End Try
        Try

            If My.Settings.Def_Weather_AllSky_Camera_Ip_Address.Trim <> "" Then

                If My.Settings.Def_Weather_AllSky_Camera_Ip_Address.Trim.StartsWith("http:\\") Or My.Settings.Def_Weather_AllSky_Camera_Ip_Address.Trim.StartsWith("http://") Or My.Settings.Def_Weather_AllSky_Camera_Ip_Address.Trim.StartsWith("https://") Then

                    My.Computer.Network.DownloadFile(My.Settings.Def_Weather_AllSky_Camera_Ip_Address, Actual_Path)
                    PictureBox_CurrentSkyImage.Image = Image.FromFile(Actual_Path)

                Else
                    My.Computer.FileSystem.CopyFile(My.Settings.Def_Weather_AllSky_Camera_Ip_Address, Actual_Path)
                    PictureBox_CurrentSkyImage.Image = Image.FromFile(Actual_Path)

                End If

            End If
        Catch ex As Exception
            ' Any download, copy or load failure replaces the image with the built-in
            ' partial_cloudy picture.
            PictureBox_CurrentSkyImage.Image = My.Resources.partial_cloudy
        End Try

    End Sub


    ''' <summary>
    ''' The sky image is refreshed first and the sensor conditions after it, each time the weather
    ''' tab is entered.
    ''' </summary>
    Private Sub TabPage_Weather_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabPage_Weather.Enter

        Weather_Display()
        Weather_GetCondition()

    End Sub

    ''' <summary>
    ''' Clicking the small sky-condition picture re-reads the sensor conditions without reloading
    ''' the sky image.
    ''' </summary>
    Private Sub PictureBox_WeatherProtect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox_SkyCondition_Small.Click
        Weather_GetCondition()
    End Sub

    ''' <summary>
    ''' Clicking the error label clears its text.
    ''' </summary>
    Private Sub Error_Label_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles S_Label_Error.Click
        S_Label_Error.Text = ""
    End Sub


#End Region

#Region "GoTo"
    Private Sub CurrentDomeGoToPosition_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CurrentDomeGoToPosition.SelectedIndexChanged
        GoToList()
    End Sub


    ''' <summary>
    ''' Every text change is written to settings at once, including partial or non-numeric input,
    ''' since nothing is validated here.
    ''' </summary>
    Private Sub Def_GoTo_Encoder_Value_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GoTo_Encoder_Value.TextChanged
        My.Settings.Def_GoTo_Encoder_Value = GoTo_Encoder_Value.Text
    End Sub
#End Region


End Class
