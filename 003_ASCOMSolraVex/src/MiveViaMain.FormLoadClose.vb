' Runs the main dome window's startup and shutdown, and holds small helpers for firmware checks
' and graph point lists. On load it opens the logs and restores settings from the ASCOM profile or
' from defaults. It then repairs setting values, connects and powers the card, shows the form and
' starts four background workers before raising an optional calibration request. Closing happens
' in two steps: FormClosing saves the window position and configuration and stops the workers,
' then FormClosed stops the dome, saves counters, disconnects the card and frees map points. State
' is shared through the myDome object and My.Settings, and configuration is copied to the registry
' on load and at each save.
#Region "Imports"
Imports System.Math
Imports System.Threading
Imports System.Runtime.InteropServices
Imports ASCOM.Utilities
Imports ASCOM.DeviceInterface
Imports System.Threading.Thread
Imports System.Linq
Imports ZedGraph
#End Region

Partial Public Class MiveViaMain
    Inherits System.Windows.Forms.Form

#Region "Variables"

#End Region

#Region "Form Load"
    ''' <summary>
    ''' The splash screen stays up through all loading below and is closed only just before the main
    ''' form is shown.
    ''' </summary>
    Private Sub MiveVia_Main_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Application.EnableVisualStyles()
        Dim SW As New SplashScreen1
        'new splash screen when enter MiveVia Main
        SW.Show()
        SW.Refresh()
        Dim CardErrorLogFileName As String

        HelpProvider1.HelpNamespace = myDome.HelpFileName

        myDome.DomeAzCounter_DomeWay = My.Settings.Def_DomeAzCounter_DomeWay

        ' Each log is created before the first AddToLog call; the card error log takes its name
        ' from the card error object, so its entries go to their own file.
        myDome.log.CreateLog(My.Settings.Def_Log_FileName)
        myDome.log.CreateLog(My.Settings.Def_Log_FileName_ASCOM)

        CardErrorLogFileName = myDome.CardError.GetErrorLogFileName

        myDome.log.CreateLog(CardErrorLogFileName)

        myDome.log.AddToLog(TAction.Info_ProgramStart, 0, "--------------")
        myDome.log.AddToLog(TAction.Info_ProgramStart, 0, "-Driver Start-")
        myDome.log.AddToLog(TAction.Info_ProgramStart, 0, "--------------")
        myDome.log.AddToLog(TAction.Info_ProgramStart, myDome.DomeAzCounter, "")

        myDome.log.AddToLog(TAction.Info_CardType, myDome.DomeAzCounter, My.Settings.Def_Card_Name)

        myDome.log.AddToASCOMLog("--------------", "", "")
        myDome.log.AddToASCOMLog("-Driver Start-", "", "")
        myDome.log.AddToASCOMLog("--------------", "", "")

        'if profile is registered, restore settings from the profile
        'else restore my defaults settings and save them
        If myDome.AscomProfileIsRegistered Then
            ' Any runtime error while reading the profile jumps to InitDefaultValue, so a broken
            ' profile falls back to defaults in the same way as an unregistered one.
            On Error GoTo InitDefaultValue
            Dim test As String = myDome.DomeProfile.GetValue(myDome.csDriverID, "Def_DebounceTime_Counter")
            ' An empty Def_DebounceTime_Counter value marks a profile that is registered but not
            ' filled. Error handling is switched off before the jump so that later errors are not
            ' redirected.
            If test = "" Then
                On Error GoTo 0
                GoTo InitDefaultValue
            End If
            myDome.Config_Read_Write_to_Registry(myDome.TReadWriteSelector.selLoad)
            On Error GoTo 0
        Else
InitDefaultValue:
            ' Defaults are written to both My.Settings and the registry, so the next start finds a
            ' filled profile and takes the load branch.
            myDome.RestoreMyDefaultsSettings()
            My.Settings.Save()
            myDome.Config_Read_Write_to_Registry(myDome.TReadWriteSelector.selSave)
        End If

        'need set right location after loading ini file!!
        Form_Location_Point_Set(Me, FormNameId.MiveViaMain)

        'init some defaults setting if there is something wrong
        If My.Settings.Def_Temp_Offset_Humidity = "" Then My.Settings.Def_Temp_Offset_Humidity = 0

        'init some defaults setting if there is something wrong
        If My.Settings.Def_Shutter_1_MaxOpening_Degree = 0 Then My.Settings.Def_Shutter_1_MaxOpening_Degree = 99
        ' Here zero counts as unset and is replaced by a working default; for example, a zero
        ' second-shutter opening becomes 99.
        If My.Settings.Def_Shutter_2_MaxOpening_Degree = 0 Then My.Settings.Def_Shutter_2_MaxOpening_Degree = 99
        If My.Settings.Def_Load_Save_Config_ToFile = "" Then My.Settings.Def_Load_Save_Config_ToFile = "C:\MiveVia\MiveVia_Config.ini"
        If My.Settings.Def_Card_Name = "MiveViaUSB v2.0" Then My.Settings.Def_Card_Name = "MiveViaUSB v2.0 f2.9"

        'Precision of Ticks was changed to double. We can't use junk values
        If My.Settings.Def_Precision.Contains("min") Or My.Settings.Def_Precision.Contains("deg") Or My.Settings.Def_Precision.Contains("sec") Then
            ' Any precision text that contains a unit word is replaced with 1, so only a plain
            ' number remains.
            My.Settings.Def_Precision = "1"
        End If


        If My.Settings.Def_CloseShutter_Automatically_On_Lost_Internet_Seconds = 0 Then My.Settings.Def_CloseShutter_Automatically_On_Lost_Internet_Seconds = 60
        If My.Settings.Def_Dome_Inertia_Calibration_Steps = 0 Then My.Settings.Def_Dome_Inertia_Calibration_Steps = 120

        'card connect
        DomeCardConnect_Top(True)

        ' Power is set only when a card exists and reports it as not checked, so the setter is not
        ' called on a card that is already powered.
        If MiveViaUSB_cardExists_Top(myDome.card) Then
            If myDome.card.Power_OnOff_Get <> CheckState.Checked Then myDome.card.Power_OnOff_Set(CheckState.Checked)
        End If

        Weather_GetCondition()

        'read map point if map point should be used
        If My.Settings.Def_MapPoint_UseMapPoint = True Then
            myDome.Map_Point_LoadPoints()
        End If

        If MiveViaUSB_cardExists_Top(myDome.card) Then
            ' SavePosition is enabled only when the main firmware is strictly newer than
            ' mNewFirmvareVersion; an equal version leaves it unchanged.
            If myDome.card.CardVersionFirmware > myDome.mNewFirmvareVersion Then
                myDome.card.SavePosition = True
            End If
        End If
        'this line is telling manager that all things are already done and can read first new action
        DomeAction_List_Add_Command(TAction.DomeDoNothing, 0, 0, "")


        ' Called with False at startup, so a message appears only when a newer version exists.
        If My.Settings.Def_Check_ForUpdates = True Then
            CheckDriverUpdates(False)
        End If

        MinMaxInterface()
        SetTopMost()

        InternalSensors_Display()


        ' The progress bar maximum and the card's weather protection are set only when a weather
        ' object exists; the card flag follows Def_Use_Bad_Weather.
        If myDome.m_Weather IsNot Nothing Then
            Me.ProgressBar_GoToBadWeatherCounter.Maximum = myDome.m_Weather.GoToBadWeatherCounter_Max


            If My.Settings.Def_Use_Bad_Weather = True Then
                myDome.card.WeatherProtect = CheckState.Checked
            Else
                myDome.card.WeatherProtect = CheckState.Unchecked
            End If

        End If
        SW.Close()
        Me.Show()

        Pause_Soft(500)

        ' This code only turns the second-shutter controls on; nothing here turns them off.
        If My.Settings.Def_Use_Two_Shutters Then
            Label_Shutter_2_State_Txt.Visible = True
            Label_Shutter_2_Position_In_Degree.Visible = True

            GroupBox_Shutter_2.Enabled = True
            GroupBox_Shutter_2_Sensors.Enabled = True
        End If

        If MiveViaUSB_cardExists_Top(myDome.card) Then
            ' The firmware check runs only for a card that exists and reads as powered on. A
            ' mismatch just shows a message, and loading continues.
            If (myDome.card.PowerOnOff_Read = CheckState.Checked) Then
                'check proper firmware version
                If Not Card_Proper_FirmwareVersion_Check() Then
                    MsgBox("Please install new Card Firmware " & vbCrLf & _
                           "from c:\MiveVia\Card_Firmware directory," & vbCrLf & _
                           "MiveVia driver can works only with proper firmware" & vbCrLf & vbCrLf & _
                           "Current version for " & myDome.card.CardName & " is " & vbCrLf & _
                           "Main: " & Card_Proper_FirmwareVersion_Main_Get(myDome.card.CardType) & vbCrLf & _
                           "Rotary: " & Card_Proper_FirmwareVersion_Rotary_Get(myDome.card.CardType))
                End If
            End If
        End If

        myDome.SetLabelsName()

        Me.GoTo_Encoder_Value.Text = My.Settings.Def_GoTo_Encoder_Value

        myDome.card.ScopeSync = CheckState.Unchecked

        myDome.card.PowerOnOff_Read()

        ' The workers start after the card and settings are ready, and the Driver Start script
        ' runs once they are already active.
        Background_Worker_Start_Telescope_State()
        Background_Worker_Start_FTP()
        Background_Worker_Start_Dome_State()
        Background_Worker_Start_Dome_Command()
        CurrentScriptName.Text = ""
        S_Label_FTP_Status.Text = ""
        ExecuteScript_PreSet("Driver Start")


        ' If the card asks for a full calibration and the request is not disabled, OK clears
        ' waitForHomeSensor, queues a calibrate action, sets the matching mode and pauses one
        ' second.
        If myDome.card.IsFullSystemCalReq = True Then
            'if takse too long time after changing position, please calibrate it...
            If My.Settings.Def_Card_Disable_Calibration_Request = False Then
                If MsgBox("Please calibrate dome position encoder", MsgBoxStyle.OkCancel, "Calibrate Dome Encoder") = MsgBoxResult.Ok Then
                    myDome.waitForHomeSensor = 0
                    DomeAction_List_Add_Command(TAction.Dome_Calibrate, 0, 0, "")
                    myDome.Mode = TAction.Dome_Calibrate
                    Pause_Soft(1000)
                End If
            End If
        End If

        ' Set last, so it becomes True only after every load step above has finished.
        loaded = True
    End Sub

#End Region

#Region "Form Closes"

    ''' <summary>
    ''' Order matters here: position first, then configuration, then the Driver End script, then the
    ''' workers are stopped, so the script still runs while the workers are active.
    ''' </summary>
    Private Sub MiveVia_Main_Before_Close() Handles Me.FormClosing
        Dim myLocation As Point = Me.Location
        ' Both coordinates must be positive; a window at X = -32000 fails this test and leaves the
        ' saved position unchanged, as does X = 0.
        If myLocation.X > 0 And myLocation.Y > 0 Then
            'only save location if there is normal value, not - 32...
            My.Settings.Def_Window_Pos_X = myLocation.X
            My.Settings.Def_Window_Pos_Y = myLocation.Y
            My.Settings.Save()
        End If
        ' The configuration is saved to the registry even when the position was not saved.
        myDome.Config_Read_Write_to_Registry(myDome.TReadWriteSelector.selSave)

        ExecuteScript_PreSet("Driver End")

        'this condition is vital, because if Window LockDown is in action and computer is going to sleep
        'program is closing and doing everything here. But LockDown is still working, problem...
        If myDome.MiveViaMainForm IsNot Nothing Then
            'Stop auxiliary threads
            'wait until ends
            Background_Worker_Stop_Telescope_State()

            Background_Worker_Stop_Ftp()
            Background_Worker_Stop_Dome_Command()
            Background_Worker_Stop_Dome_State()
        End If

    End Sub

    ''' <summary>
    ''' Runs after FormClosing has stopped the workers. Tracking modes and the dome are stopped
    ''' first, and a second do-nothing action is queued so the stop goes through before the
    ''' thermostats are written.
    ''' </summary>
    Private Sub MiveVia_Main_Closed() Handles Me.FormClosed

        DomeAction_List_Add_Command(TAction.DomeDoNothing, 0, 0, "")

        If MiveViaUSB_cardExists_Top(myDome.card) Then
            'stop wind & scope sync
            myDome.card.ScopeSync = CheckState.Unchecked
            myDome.card.WindSync = CheckState.Unchecked
            myDome.card.TrackSky = CheckState.Unchecked

            MyDome_Stop_Top()

            'wait until everything in al thread is done...
            DomeAction_List_Add_Command(TAction.DomeDoNothing, 0, 0, "")

            'thermostats set values in card, because displayed values not necessary mean values set in card
            myDome.card.Thermostats_Set_Settings_In_Card()


        End If

        ' Counters are saved after the dome stop so they hold the final position, and before the
        ' disconnect, while the shutter counters can still be read from the card.
        SaveDomeCounters()

        'Disconnect Dome Card
        DomeCardDisconnect_Top(False)

        ' Any error while freeing map points, such as Points already being Nothing, is ignored so
        ' the end log lines are still written.
        Try
            myDome.Points.MapPointsRelaseMemory()
            myDome.Points = Nothing
        Catch ex As Exception
            'no need to do nothing
        End Try

        myDome.log.AddToLog(TAction.Info_ProgramEnd, myDome.DomeAzCounter, "------------")
        myDome.log.AddToLog(TAction.Info_ProgramEnd, myDome.DomeAzCounter, "-Driver End-")
        myDome.log.AddToLog(TAction.Info_ProgramEnd, myDome.DomeAzCounter, "------------")

        myDome.log.AddToASCOMLog("------------", "Close Main Screen", "")
        myDome.log.AddToASCOMLog("-Driver End-", "Close Main Screen", "")
        myDome.log.AddToASCOMLog("------------", "Close Main Screen", "")

    End Sub

#End Region

#Region "Check New Driver Update"

    ''' <summary>
    ''' DisplayInfo controls only the no-update message; whenever a newer version exists, the dialog
    ''' is shown.
    ''' </summary>
    Private Sub CheckDriverUpdates(ByVal DisplayInfo As Boolean)
        Dim msg As String

        'there is new update...
        If myDome.CheckForNewDriverVersion() Then
            msg = ""
            msg += "New version available!"
            msg += vbCrLf
            msg += vbCrLf
            msg += "Your version: " & myDome.getVersionNumber() & vbCrLf
            msg += "New version: " & myDome.NewVersionFromWeb & vbCrLf
            msg += vbCrLf
            msg += myDome.What_New
            msg += vbCrLf
            msg += vbCrLf
            msg += "If you want to download new driver version press OK button"
            If MsgBox(msg, MsgBoxStyle.OkCancel, "Download new driver version?") = MsgBoxResult.Ok Then
                ' OK starts the updater from the application folder without waiting for it, then
                ' closes this form, which runs both close handlers above.
                Shell(IO.Path.Combine(My.Application.Info.DirectoryPath, "DrataLix.exe"), vbNormalFocus)
                Close()
            End If
        Else
            'no new updates
            If DisplayInfo Then
                MsgBox("No new updates available")
            End If
        End If
    End Sub

#End Region

#Region "Proper Firmware Version for Cards"
    'function returns proper Main card firmware version based on card.CardType
    '0 - if there is problem...
    Function Card_Proper_FirmwareVersion_Main_Get(ByVal CardType As TCardTypes) As Double

        ' A card type not listed falls through the Select, and the function returns the Double
        ' default 0, so the check below fails unless the card also reports 0.
        Select Case CardType
            Case TCardTypes.stMiveViaUSBCard_Simulator
                Return 1
            Case TCardTypes.stMiveViaUSBCard_v09
                Return 1
            Case TCardTypes.stMiveViaUSBCard_v10
                Return 1.9
            Case TCardTypes.stMiveViaUSBCard_v11
                Return 1.9
            Case TCardTypes.stMiveViaUSBCard_v12
                Return 2.1
            Case TCardTypes.stMiveViaUSBCard_v20
                Return 2.9
            Case TCardTypes.stMiveViaUSBCard_v201
                Return 3.5
            Case TCardTypes.stMiveViaUSBCard_v21
                Return 3.52
        End Select
    End Function

    'function returns proper Rotary card firmware version based on card.CardType
    '0 - if there is problem...
    Function Card_Proper_FirmwareVersion_Rotary_Get(ByVal CardType As TCardTypes) As Double

        ' The rotary table differs from the main one for v10, v11 and v12 (1 against 1.9, 1.9 and
        ' 2.1) and for v21 (3.6 against 3.52).
        Select Case CardType
            Case TCardTypes.stMiveViaUSBCard_Simulator
                Return 1
            Case TCardTypes.stMiveViaUSBCard_v09
                Return 1
            Case TCardTypes.stMiveViaUSBCard_v10
                Return 1
            Case TCardTypes.stMiveViaUSBCard_v11
                Return 1
            Case TCardTypes.stMiveViaUSBCard_v12
                Return 1
            Case TCardTypes.stMiveViaUSBCard_v20
                Return 2.9
            Case TCardTypes.stMiveViaUSBCard_v201
                Return 3.5
            Case TCardTypes.stMiveViaUSBCard_v21
                Return 3.6
        End Select
    End Function

    'function returns True if card has correct firmware version based on card.CardType
    'fuction returns false if there is problem
    Function Card_Proper_FirmwareVersion_Check() As Boolean
        Dim Card_Proper_FirmwareVersion_Main As Double
        Dim Card_Proper_FirmwareVersion_Rotary As Double
        Dim CardVerision_Main As Double
        Dim CardVerision_Rotary As Double
        Dim RetVal As Boolean = False


        ' A missing card leaves RetVal False.
        If myDome.card IsNot Nothing Then
            CardVerision_Main = myDome.card.CardVersionFirmware
            CardVerision_Rotary = myDome.card.CardVersionFirmwareRotary

            ' Versions must match exactly as Doubles, and the rotary side also accepts 0.9. For
            ' example, a v21 card reporting main 3.52 and rotary 0.9 passes, but main 3.5 fails
            ' whatever the rotary shows.
            Card_Proper_FirmwareVersion_Main = Card_Proper_FirmwareVersion_Main_Get(myDome.card.CardType)
            Card_Proper_FirmwareVersion_Rotary = Card_Proper_FirmwareVersion_Rotary_Get(myDome.card.CardType)

            'special case
            'error message should be displayed only one time..., than is possible to use it
            If (CardVerision_Main = Card_Proper_FirmwareVersion_Main) And _
               ((CardVerision_Rotary = Card_Proper_FirmwareVersion_Rotary) Or (CardVerision_Rotary = 0.9)) Then
                RetVal = True
            End If
        End If
        Return RetVal
    End Function

#End Region

#Region "Save Dome Counters Az, Rotate"

    ''' <summary>
    ''' Counters are saved only while the card error number equals NO_ERROR, so values read during a
    ''' card fault don't replace stored ones. Any exception is swallowed so closing can continue.
    ''' </summary>
    Public Sub SaveDomeCounters()
        Try
            If myDome.CardError.ErrorNum = myDome.NO_ERROR Then
                My.Settings.Def_Dome_Counter_Rotate = myDome.DomeRotateCounter
                My.Settings.Def_Dome_Counter_Az = myDome.DomeAzCounter
                My.Settings.Def_DomeAzCounter_DomeWay = myDome.DomeAzCounter_DomeWay

                'store shutter counter
                My.Settings.Def_Shutter_1_Counter = myDome.card.Shutter_1_Counter_Get
                My.Settings.Def_Shutter_2_Counter = myDome.card.Shutter_2_Counter_Get

                My.Settings.Def_Shutter_1_Counter_MaxValue = myDome.card.Shutter_1_Counter_MaxValue
                My.Settings.Def_Shutter_2_Counter_MaxValue = myDome.card.Shutter_2_Counter_MaxValue

                'store my setting

                My.Settings.Save()
                ' The registry copy is written after My.Settings.Save, so both hold the same
                ' counter values.
                myDome.Config_Read_Write_to_Registry(myDome.TReadWriteSelector.selSave)
            End If
        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region "Points, Lists for graph"
    ''' <summary>
    ''' Returns the Y of the newest point, or 0 for an empty list, so a result of 0 may mean either
    ''' an empty list or a zero reading.
    ''' </summary>
    Function GetLastPoint_Y(ByVal list As PointPairList) As Double
        Dim RetVal As Double = 0

        If list.Count > 0 Then
            RetVal = list.Item(list.Count - 1).Y
        End If

        GetLastPoint_Y = RetVal
    End Function

    ''' <summary>
    ''' Only the newest point is checked, and at most one point is removed, so this must run after
    ''' each single point is added; older points are never examined.
    ''' </summary>
    Private Sub RemoveBadValues(ByRef List As PointPairList)
        Dim temp As Double
        Dim value As Double
        Dim myVal() As Double


        If List.Count > 0 Then
            ' There are seven sentinel values: a fixed 327.67 and, for each of the inside, outside
            ' and humidity offsets, 85 and 3276.7 shifted by that offset. For example, with
            ' Def_Temp_Offset_In = 2 a newest Y of exactly 87 is removed, while 87.01 stays.
            Dim Bad_Values(6) As Double

            Bad_Values(0) = 327.67
            Bad_Values(1) = 85 + My.Settings.Def_Temp_Offset_In
            Bad_Values(2) = 85 + My.Settings.Def_Temp_Offset_Out
            Bad_Values(3) = 85 + My.Settings.Def_Temp_Offset_Humidity

            Bad_Values(4) = 3276.7 + My.Settings.Def_Temp_Offset_In
            Bad_Values(5) = 3276.7 + My.Settings.Def_Temp_Offset_Out
            Bad_Values(6) = 3276.7 + My.Settings.Def_Temp_Offset_Humidity

            myVal = Bad_Values

            temp = List.Item(List.Count - 1).Y

            For Each value In myVal
                If temp = value Then
                    List.RemoveAt(List.Count - 1)
                    Exit For
                End If
            Next


        End If
    End Sub

    ''' <summary>
    ''' Drops only the oldest point and only one per call, so calling it after each add keeps the
    ''' list at Def_Max_Graph_List_Count. For example, with a maximum of 100, a 101st point raises
    ''' the count to 101, point 0 is removed and 100 remain.
    ''' </summary>
    Private Sub ListCut(ByRef List As PointPairList)

        If List.Count > My.Settings.Def_Max_Graph_List_Count Then
            List.RemoveAt(0)
        End If

    End Sub

#End Region

End Class
