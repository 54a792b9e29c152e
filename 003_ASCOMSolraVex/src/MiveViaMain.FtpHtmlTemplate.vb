' Fills placeholders in an HTML template with the observatory's live values and returns the
' finished page text. Each group of tokens is controlled by its own My.Settings export flag, so a
' disabled group leaves its @@ tokens in the page as they are. Most values are copied from the
' form's status labels, so the page shows whatever the UI last displayed. The dome relays, the
' telescope object and the MaxIm DL camera are queried directly instead. After all tokens are
' filled, degree signs are turned into HTML entities and the image links get a time-based query
' string.
Option Strict Off
Option Explicit On

Imports System.Threading.Thread
Imports ASCOM.SolraVex.SolraVex_Telescope_Dome_Park_class
Imports ASCOM.SolraVex.GeoFunctions

Partial Public Class MiveViaMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The parameter and return value are untyped Objects, so Replace and the camera members are
    ''' resolved at run time under Option Strict Off. Every replacement is a plain substring match,
    ''' so a new token that is a prefix of an existing one would be partly overwritten by whichever
    ''' Replace runs first.
    ''' </summary>
    Private Function FTP_Server_Convert_Html(ByVal HTML_Page_Text) As Object
        ' Any step that throws is skipped and the next one runs, so a failing group does not stop
        ' the page from being built; tokens in a failed step simply stay unreplaced.
        On Error Resume Next

        Dim TempText, temperature As String
        Dim FilterIndex, FilterNames, CameraStatusCode, filter As Object


        ' Replace Parmeteres 

        If My.Settings.Def_Ftp_Server_HTML_Export_Dome_State = True Then

            'Dome Shutter
            HTML_Page_Text = HTML_Page_Text.Replace("@@Date", Date.Now.Date)
            ' Date.Now.Date has a midnight time part, and VB's implicit Date-to-String conversion
            ' drops a midnight time, so @@Date becomes only the short date in the current culture.
            HTML_Page_Text = HTML_Page_Text.Replace("@@Time", DateAndTime.Now.ToLongTimeString)

            ' These tokens copy the dome label texts as shown, including any units or wording the
            ' form put there.
            HTML_Page_Text = HTML_Page_Text.Replace("@@Dome_Az", LabelCurrentDomePosition.Text)
            HTML_Page_Text = HTML_Page_Text.Replace("@@Dome_Shutter", Label_Shutter_1_State_Txt.Text)

            HTML_Page_Text = HTML_Page_Text.Replace("@@Dome_State", Label_Mode.Text)


            ' Relays 
            HTML_Page_Text = HTML_Page_Text.Replace("@@Dome_Relay_Scope", IIf(Dome_TopLevel_Command.Relay_Get_State(Dome_TopLevel_Command.Relays.SCOPE) = True, "ON", "OFF"))
            ' Each relay is turned into the literal "ON" or "OFF"; IIf evaluates both branch
            ' values, which are constant strings here.
            HTML_Page_Text = HTML_Page_Text.Replace("@@Dome_Relay_Ccd", IIf(Dome_TopLevel_Command.Relay_Get_State(Dome_TopLevel_Command.Relays.CCD) = True, "ON", "OFF"))
            HTML_Page_Text = HTML_Page_Text.Replace("@@Dome_Relay_Light", IIf(Dome_TopLevel_Command.Relay_Get_State(Dome_TopLevel_Command.Relays.LIGHT) = True, "ON", "OFF"))
            HTML_Page_Text = HTML_Page_Text.Replace("@@Dome_Relay_Fan", IIf(Dome_TopLevel_Command.Relay_Get_State(Dome_TopLevel_Command.Relays.FAN) = True, "ON", "OFF"))
            HTML_Page_Text = HTML_Page_Text.Replace("@@Dome_Relay_Rel_1", IIf(Dome_TopLevel_Command.Relay_Get_State(Dome_TopLevel_Command.Relays.REL_1) = True, "ON", "OFF"))
            HTML_Page_Text = HTML_Page_Text.Replace("@@Dome_Relay_Rel_2", IIf(Dome_TopLevel_Command.Relay_Get_State(Dome_TopLevel_Command.Relays.REL_2) = True, "ON", "OFF"))
            HTML_Page_Text = HTML_Page_Text.Replace("@@Dome_Relay_Rel_3", IIf(Dome_TopLevel_Command.Relay_Get_State(Dome_TopLevel_Command.Relays.REL_3) = True, "ON", "OFF"))
            HTML_Page_Text = HTML_Page_Text.Replace("@@Dome_Relay_Rel_4", IIf(Dome_TopLevel_Command.Relay_Get_State(Dome_TopLevel_Command.Relays.REL_4) = True, "ON", "OFF"))

        End If


        ' The telescope group runs only when a telescope object exists; otherwise it fills "-"
        ' placeholders so the page never shows raw coordinate tokens.
        If My.Settings.Def_Ftp_Server_HTML_Export_Telescope_State = True Then
            If Not myDome.Global_Telescope Is Nothing Then
                HTML_Page_Text = HTML_Page_Text.Replace("@@Scope_Object_Name", myDome.Global_Telescope.ObjectInfo)

                HTML_Page_Text = HTML_Page_Text.Replace("@@Scope_Ra", myDome.Global_Telescope.Ra_Txt)
                HTML_Page_Text = HTML_Page_Text.Replace("@@Scope_Dec", myDome.Global_Telescope.Dec_Txt)

                HTML_Page_Text = HTML_Page_Text.Replace("@@Scope_Alt", myDome.Global_Telescope.Alt_Txt)
                HTML_Page_Text = HTML_Page_Text.Replace("@@Scope_Az", myDome.Global_Telescope.Az_Txt)

                HTML_Page_Text = HTML_Page_Text.Replace("@@Scope_State", Telescope_Status.Text)
            Else
                ' @@Scope_State still uses the status label here, because that label is filled
                ' whether or not a telescope object is connected.
                HTML_Page_Text = HTML_Page_Text.Replace("@@Scope_Object_Name", "-")
                HTML_Page_Text = HTML_Page_Text.Replace("@@Scope_Ra", "-")
                HTML_Page_Text = HTML_Page_Text.Replace("@@Scope_Dec", "-")
                HTML_Page_Text = HTML_Page_Text.Replace("@@Scope_Alt", "-")
                HTML_Page_Text = HTML_Page_Text.Replace("@@Scope_Az", "-")
                HTML_Page_Text = HTML_Page_Text.Replace("@@Scope_State", Telescope_Status.Text)
            End If
        End If

        ' The camera object is kept in the CCDCamera field and reused across calls, so the COM
        ' object is created and linked only on the first export.
        If My.Settings.Def_Ftp_Server_HTML_Export_MaximDL_Camera_State = True Then

            ' When MaxIm DL cannot be created, the camera members below fail and are skipped under
            ' Resume Next, and the CCD tokens may be left blank or unchanged.
            If CCDCamera Is Nothing Then
                CCDCamera = CreateObject("MaxIm.CCDCamera")
                ' next line used to set the state linking to camera to kust be enabled 
                CCDCamera.LinkEnabled = True
            End If

            ' Filter is an index into the FilterNames array, so the readable filter name is looked
            ' up from the two values together.
            FilterIndex = CCDCamera.Filter
            FilterNames = CCDCamera.FilterNames


            filter = FilterNames(FilterIndex)

            ' Example: a reading of 21.456 formats as "21.46", is padded to the six-character
            ' "21.46 " and becomes "21.46 °C". The degree sign is later turned into &deg;.
            temperature = Format(Dome_TopLevel_Command.My_CDbl(CCDCamera.Temperature), "##.##").PadRight(6, " "c) + "°C"

            ' The status code is mapped to text below; any code without a matching Case keeps the
            ' default text set on the next line.
            CameraStatusCode = CCDCamera.CameraStatus
            TempText = "unknown camera starus"
            Select Case CameraStatusCode
                Case 0 : TempText = "Camera is not connected"
                Case 1 : TempText = "Camera is reporting an error"
                Case 2 : TempText = "Camera is connected but inactive"

                Case 3 : TempText = "Camera is exposing a light image"
                Case 4 : TempText = "Camera is reading an image from the sensor array"
                Case 5 : TempText = "Camera is downloading an image to the computer"
                Case 6 : TempText = "Camera is flushing the sensor array"
                Case 7 : TempText = "Camera is waiting for a trigger signal"

                Case 8 : TempText = "Camera Control Window is waiting for MaxIm DL to be ready to accept an image"
                Case 9 : TempText = "Camera Control is waiting for it to be time to acquire next image"

                Case 10 : TempText = "Camera is exposing a dark needed by Simple Auto Dark"
                Case 11 : TempText = "Camera is exposing a Bias frame"
                Case 12 : TempText = "Camera is exposing a Dark frame"
                Case 13 : TempText = "Camera is exposing a Flat frame"
                Case 15 : TempText = "Camera Control window is waiting for filter wheel or focuser"
                Case 20 : TempText = "Camera Control Window is waiting for operator to cover or uncover the telescope"

                Case 24 : TempText = "Camera is exposing a red image"
                Case 25 : TempText = "Camera is exposing a green image"
                Case 26 : TempText = "Camera is exposing a blue image)"
                Case 27 : TempText = "Camera is exposing a video clip"

            End Select

            ' The three camera tokens are replaced only after the values above have been read, so
            ' the page gets one consistent snapshot of the camera.
            HTML_Page_Text = HTML_Page_Text.Replace("@@CCD_State", TempText)
            HTML_Page_Text = HTML_Page_Text.Replace("@@CCD_Filter", filter)
            HTML_Page_Text = HTML_Page_Text.Replace("@@CCD_Temperature", temperature)
        End If

        ' The internal sensor values for the shutter and the card come straight from their form
        ' labels, with the labels' own formatting and units.
        If My.Settings.Def_Ftp_Server_HTML_Export_InternalSensors = True Then
            HTML_Page_Text = HTML_Page_Text.Replace("@@Sh_Link", Label_ShutterLinkStrength.Text)
            HTML_Page_Text = HTML_Page_Text.Replace("@@Sh_V", Label_ShutterInternalPower.Text)
            HTML_Page_Text = HTML_Page_Text.Replace("@@Sh_Battery", Label_ShutterBatteryPower.Text)

            HTML_Page_Text = HTML_Page_Text.Replace("@@Card_V", Label_CardInternalPower.Text)
            HTML_Page_Text = HTML_Page_Text.Replace("@@Card_Battery", Label_CardBatteryPower.Text)
            HTML_Page_Text = HTML_Page_Text.Replace("@@Card_Temp_In", Label_TemperatureInDome.Text)
            HTML_Page_Text = HTML_Page_Text.Replace("@@Card_Temp_Out", Label_TemperatureOutsideDome.Text)
            HTML_Page_Text = HTML_Page_Text.Replace("@@Card_Temp_Hum", Label_TemperatureHumSensor.Text)

            HTML_Page_Text = HTML_Page_Text.Replace("@@Card_Huminidity", Label_Humidity.Text)
            HTML_Page_Text = HTML_Page_Text.Replace("@@Card_Preassure", Label_Preassure.Text)
            HTML_Page_Text = HTML_Page_Text.Replace("@@Card_Dev_Point", Label_DewPoint.Text)

        End If

        ' The weather tokens use the weather station labels, which are separate from the card
        ' sensor labels in the group above, so both sets can appear on one page.
        If My.Settings.Def_Ftp_Server_HTML_Export_WeatherData = True Then


            HTML_Page_Text = HTML_Page_Text.Replace("@@Card_Dev_Point", Label_DewPoint.Text)
            HTML_Page_Text = HTML_Page_Text.Replace("@@Weather_Wind_Speed", Label_HW_WindSpid.Text)
            HTML_Page_Text = HTML_Page_Text.Replace("@@Weather_Wind_Dir", Label_HW_WindDirection.Text)
            HTML_Page_Text = HTML_Page_Text.Replace("@@Weather_Temp_In", Label_HW_Indor_Temp.Text)

            HTML_Page_Text = HTML_Page_Text.Replace("@@Weather_Temp_Out", Label_Hw_OutDor_Temp.Text)


            HTML_Page_Text = HTML_Page_Text.Replace("@@Weather_Hum_In", Label_HW_Indor_Hum.Text)
            HTML_Page_Text = HTML_Page_Text.Replace("@@Weather_Hum_Out", Label_Hw_Outdor_Hum.Text)

            HTML_Page_Text = HTML_Page_Text.Replace("@@Weather_Dew_Point", Label_Hw_Dew_Point.Text)
            HTML_Page_Text = HTML_Page_Text.Replace("@@Weather_Pressure", Label_Hw_Preassure.Text)
            HTML_Page_Text = HTML_Page_Text.Replace("@@Weather_Rain", Label_Hw_Rain.Text)
            HTML_Page_Text = HTML_Page_Text.Replace("@@Weather_SQM", Label_sqmVal.Text)

        End If

        ' The cloud sensor tokens show the status label texts as they are, without converting them
        ' to a yes/no value.
        If My.Settings.Def_Ftp_Server_HTML_Export_CloudSensorData = True Then
            HTML_Page_Text = HTML_Page_Text.Replace("@@CloudSensor_Safe", Label_SwitchStatus.Text)
            HTML_Page_Text = HTML_Page_Text.Replace("@@CloudSensor_Clouds", Label_CloudSensorStatus.Text)
            HTML_Page_Text = HTML_Page_Text.Replace("@@CloudSensor_Day_Night", Label_DayNightSensorStatus.Text)
            HTML_Page_Text = HTML_Page_Text.Replace("@@CloudSensor_Rain", Label_RainSensorStatus.Text)
            HTML_Page_Text = HTML_Page_Text.Replace("@@CloudSensor_Wind", Label_WindSensorStatus.Text)
        End If

        ' This runs after every group, so degree signs from both the template and the inserted
        ' values, such as the camera temperature, become the HTML entity.
        HTML_Page_Text = HTML_Page_Text.Replace("°", "&deg;")


        ' Adding the current time as a query string gives the image URL a new value on each
        ' export, so browsers load the newly uploaded image instead of a cached copy.
        HTML_Page_Text = HTML_Page_Text.Replace("Dome_Status_Img.jpg", "Dome_Status_Img.jpg?" & DateAndTime.Now)

        HTML_Page_Text = HTML_Page_Text.Replace("Dome_Radar_Img.jpg", "Dome_Radar_Img.jpg?" & DateAndTime.Now)


        HTML_Page_Text = HTML_Page_Text.Replace("Sky_Condition_Img.jpg", "Sky_Condition_Img.jpg?" & DateAndTime.Now)

        HTML_Page_Text = HTML_Page_Text.Replace("Sky_Condition_Img.jpg", "Sky_Condition_Img.jpg?" & DateAndTime.Now)

        ' Normal error handling is restored before returning, so only the replacement steps above
        ' are covered by Resume Next.
        On Error GoTo 0

        ' The caller receives the filled text. Tokens from any disabled group are still in it.
        Return HTML_Page_Text

    End Function

End Class
