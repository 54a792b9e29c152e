' Drives a dome observatory from the top level: it opens the I/O card, turns the dome to azimuths
' and to its home, park and derotate positions, runs the scope, sky and wind sync passes, moves
' one or two shutters, switches relays, controls the telescope, moves files over FTP or file URIs
' and fires the daily scripts. Nearly every routine works on the shared myDome state and its card
' object. It sets a DomeAction or Mode value, writes a card flag and then polls in Pause_Soft
' steps until the card reports the wanted state. A DomeAction of DoNothing, which MyDome_Stop_Top
' sets, is the common abort signal that the wait loops check. Relay, script and wind commands are
' appended to myDome.DomeAction_List or Telescope_Action_List rather than run here, and the st_
' flags keep a command from being entered again while it is still running.
Imports ASCOM.DeviceInterface
Imports ASCOM.Utilities
Imports System.Xml.XPath
Imports System.Xml.Serialization
Imports System.IO.IsolatedStorage
Imports System.IO
Imports System.Security.Cryptography
Imports System.Text
Imports EnterpriseDT.Net.Ftp
Imports System.Windows.Forms


Module Dome_TopLevel_Command

    ''' <summary>
    ''' Culture separators are read once when the module loads. My_CDbl removes the group separator
    ''' and maps both ',' and '.' to the decimal separator before it converts, so stored text
    ''' converts under the culture the program runs in.
    ''' </summary>
    Private DecimalSeparator = My.Application.Culture.NumberFormat.NumberDecimalSeparator
    Private GroupSeparator = My.Application.Culture.NumberFormat.NumberGroupSeparator
    ''' <summary>
    ''' Raised only while myDome_GoTo_Encoder_Value_Top runs, around its conversion from encoder
    ''' value to azimuth and the GoTo that follows, and lowered again when that call ends.
    ''' </summary>
    Public st_ReadExtCounter As Boolean = False

    'Dome inertia table
    Public Dome_Inertia_Table_MaxSteps As Long = My.Settings.Def_Dome_Inertia_Calibration_Steps
    Public Dome_Inertia_Table_FileName As String = "MiveVia_DomeInertia_Table.txt"
    ''' <summary>
    ''' Holds one measured counter value per step index. It is sized once, when the module loads,
    ''' from the calibration-steps setting, and has slots 0 to MaxSteps-1.
    ''' myDome_Calibrate_Dome_Inertia_Top fills it and DomeInertia_Table_Load reads it back from the
    ''' table file.
    ''' </summary>
    Public Dome_Inertia_Table(Dome_Inertia_Table_MaxSteps - 1) As Long
    ''' <summary>
    ''' Set to True only by DomeInertia_Table_Load when the table file is found. The inertia
    ''' calibration clears it, and it becomes True again only when the new table has been saved and
    ''' reloaded.
    ''' </summary>
    Public Dome_Inertia_Table_Exists As Boolean = False
    ''' <summary>
    ''' The step count being measured at the moment. myDome_Calibrate_Dome_Inertia_Get_Counter
    ''' writes it at the start of each attempt, so it shows the calibration's progress.
    ''' </summary>
    Public Dome_Inertia_Current_Step As Long = 0

    'Scope sync
    Public st_ScopeSyncInProgress = False
    Private DGoToAz_Old As Double = 0
    Private D_Alt_Old = 0
    Private D_Az_Old = 0
    Private D_HourAngle_Old = 0
    Private D_Dec_Old = 0
    Private D_SideOfPier_Old = PierSide.pierUnknown
    Private D_PartOfTheSky_Old = Class_Telescope.PartsOfTheSky.PartUnknown

    'Sky sync
    Public st_SkySyncInProgress As Boolean = False
    ''' <summary>
    ''' Time of the last sky-tracking step. The next step fires only when more than the loop
    ''' interval has passed since this moment, and the step then resets it to the current time.
    ''' </summary>
    Private SkySyncOldTime As DateTime = Now
    ''' <summary>
    ''' Starting azimuth for sky tracking, taken from the dome azimuth when the module loads.
    ''' myDome_Sync_Sky_Top adds the sky's turn to it at each step and sends the dome there, so the
    ''' value keeps growing over a night and is not reset by this module.
    ''' </summary>
    Public TrackSkyStartAz = myDome.DomeAz

    'Wind sync
    Public st_WindSyncInProgress As Boolean = False

    'ASCOM command states
    Public st_Ascom_Dome_Stop_InProgress As Boolean = False
    ''' <summary>
    ''' Re-entry guards for the ASCOM-facing commands further down. Each is set when its command
    ''' starts and cleared when it ends. Wait_For_Not_Shutter_Command_In_Progres polls the four
    ''' shutter flags, and Ascom_Dome_Stop_Top clears three of them.
    ''' </summary>
    Public st_Ascom_Shutter_Open_InProgress As Boolean = False
    Public st_Ascom_Shutter_Close_InProgress As Boolean = False
    Public st_Ascom_Shutter_Stop_InProgress As Boolean = False
    Public st_Ascom_Shutter_SlewToAlt_InProgress As Boolean = False

    ''' <summary>
    ''' The last move each shutter was given. Shutter_Open and Shutter_Close write it, while
    ''' Shutter_Stop leaves it unchanged, so after a stop it still names the direction the shutter
    ''' was last sent.
    ''' </summary>
    Public Shutter_1_Last_Command As CardIo.TShutterState = CardIo.TShutterState.ShutterStop
    Public Shutter_2_Last_Command As CardIo.TShutterState = CardIo.TShutterState.ShutterStop

    'Daily operations
    Private Old_Day_Number As Integer = My.Settings.Def_Daily_Start_Script_OldDayNumber
    ''' <summary>
    ''' Name of the HH_mm script that Daily_Operation_Processor started last. Comparing it with the
    ''' current minute keeps a minute's script from running twice. Old_Day_Number, just above,
    ''' starts from the stored day number, so a restart on the same day is not counted as a new day.
    ''' </summary>
    Private Current_Time_FileName_Script_Old = ""


    ''' <summary>
    ''' Chooses which pair of position settings Form_Location_Point_Save and Form_Location_Point_Get
    ''' use.
    ''' </summary>
    Enum FormNameId As Byte
        MiveViaMain
        MiveViaConfig

    End Enum

    ''' <summary>
    ''' Stores a form's screen position in the settings for that form, then saves the settings and
    ''' writes the configuration to the registry.
    ''' </summary>
    Sub Form_Location_Point_Save(ByVal Form As System.Windows.Forms.Form, ByVal FormNameId As FormNameId)
        Dim LocationPoint As Point = Form.Location

        ' A position outside 0..32000 on either axis, such as the -32000,-32000 a minimized form
        ' reports, is not stored. The settings are saved unchanged, so the last good position
        ' stays in effect.
        If LocationPoint.X < 0 Or LocationPoint.Y < 0 Or LocationPoint.X > 32000 Or LocationPoint.Y > 32000 Then
            LocationPoint.X = 0
            LocationPoint.Y = 0
            My.Settings.Save()
            myDome.Config_Read_Write_to_Registry(myDome.TReadWriteSelector.selSave)
            Exit Sub
        End If
        Select Case FormNameId
            Case FormNameId.MiveViaConfig
                My.Settings.Def_Window_Pos_X_Config = LocationPoint.X
                My.Settings.Def_Window_Pos_Y_Config = LocationPoint.Y
            Case FormNameId.MiveViaMain
                My.Settings.Def_Window_Pos_X = LocationPoint.X
                My.Settings.Def_Window_Pos_Y = LocationPoint.Y
            ' Any other id resets the positions of both forms to 0,0.
            Case Else
                My.Settings.Def_Window_Pos_X_Config = 0
                My.Settings.Def_Window_Pos_Y_Config = 0
                My.Settings.Def_Window_Pos_X = 0
                My.Settings.Def_Window_Pos_Y = 0
        End Select
        My.Settings.Save()
        myDome.Config_Read_Write_to_Registry(myDome.TReadWriteSelector.selSave)
    End Sub

    ''' <summary>
    ''' Reads the stored position for a form. An unknown id or a stored value outside 0..32000 gives
    ''' 0,0, so a bad setting puts the form in the top-left corner of the screen.
    ''' </summary>
    Function Form_Location_Point_Get(ByVal FormNameId As FormNameId) As Point
        Dim LocationPoint = New Point
        LocationPoint.X = 0
        LocationPoint.Y = 0

        Select Case FormNameId
            Case FormNameId.MiveViaConfig
                LocationPoint.X = My.Settings.Def_Window_Pos_X_Config
                LocationPoint.Y = My.Settings.Def_Window_Pos_Y_Config
            Case FormNameId.MiveViaMain
                LocationPoint.X = My.Settings.Def_Window_Pos_X
                LocationPoint.Y = My.Settings.Def_Window_Pos_Y
        End Select
        If LocationPoint.X < 0 Or LocationPoint.Y < 0 Or LocationPoint.X > 32000 Or LocationPoint.Y > 32000 Then
            LocationPoint.X = 0
            LocationPoint.Y = 0
        End If
        Return LocationPoint
    End Function

    ''' <summary>
    ''' Places the form at the position that Form_Location_Point_Get returns, with the same range
    ''' check applied.
    ''' </summary>
    Sub Form_Location_Point_Set(ByVal Form As System.Windows.Forms.Form, ByVal FormNameId As FormNameId)
        Dim LocationPoint As Point = Form_Location_Point_Get(FormNameId)
        Form.Location = LocationPoint
    End Sub

    ''' <summary>
    ''' Starts the telescope status worker only when it is idle. A call while the worker runs does
    ''' nothing and does not queue a second run.
    ''' </summary>
    Sub Background_Worker_Start_Telescope_State()
        If myDome.MiveViaMainForm.BackGround_Telescope_State.IsBusy <> True Then
            ' Start the asynchronous operation.
            myDome.MiveViaMainForm.BackGround_Telescope_State.RunWorkerAsync()
        End If
    End Sub

    ''' <summary>
    ''' Starts the FTP worker only when it is idle, in the same way as the telescope status worker.
    ''' </summary>
    Sub Background_Worker_Start_FTP()
        If myDome.MiveViaMainForm.BackGround_Ftp.IsBusy <> True Then
            ' Start the asynchronous operation.
            myDome.MiveViaMainForm.BackGround_Ftp.RunWorkerAsync()
        End If
    End Sub

    ''' <summary>
    ''' Restarts the dome-state worker. It requests cancellation, waits in 200 ms soft pauses until
    ''' the worker has left its run, then starts it again. Pause_Soft keeps Windows messages flowing
    ''' during the wait.
    ''' </summary>
    Sub Background_Worker_Start_Dome_State()
        myDome.MiveViaMainForm.BackGround_Dome_State.CancelAsync()
        If myDome.MiveViaMainForm.BackGround_Dome_State.CancellationPending Then
            While myDome.MiveViaMainForm.BackGround_Dome_State.IsBusy
                Pause_Soft(200)
            End While
        End If

        ' After the wait the worker is normally idle, so a new run starts here.
        If myDome.MiveViaMainForm.BackGround_Dome_State.IsBusy <> True Then
            myDome.MiveViaMainForm.BackGround_Dome_State.RunWorkerAsync()
        End If
    End Sub

    ''' <summary>
    ''' Cancels the dome-state worker and blocks, while messages keep running, until it has stopped.
    ''' If the worker never checks for cancellation, this call does not return.
    ''' </summary>
    Sub Background_Worker_Stop_Dome_State()
        myDome.MiveViaMainForm.BackGround_Dome_State.CancelAsync()
        While myDome.MiveViaMainForm.BackGround_Dome_State.IsBusy
            Pause_Soft(200)
        End While
    End Sub

    ''' <summary>
    ''' Starts the dome-command worker. If a cancellation was already requested, it first waits for
    ''' the old run to end, so that a stop followed at once by a start is not lost to a still-busy
    ''' worker.
    ''' </summary>
    Sub Background_Worker_Start_Dome_Command()
        If myDome.MiveViaMainForm.BackGround_Dome_Command.CancellationPending Then
            While myDome.MiveViaMainForm.BackGround_Dome_Command.IsBusy
                Pause_Soft(200)
            End While
        End If

        If myDome.MiveViaMainForm.BackGround_Dome_Command.IsBusy <> True Then
            ' Start the asynchronous operation.
            myDome.MiveViaMainForm.BackGround_Dome_Command.RunWorkerAsync()
        End If
    End Sub

    ''' <summary>
    ''' Cancels the dome-command worker and waits for it to stop. It does nothing when the main form
    ''' does not exist, for example before it is created or after it is gone.
    ''' </summary>
    Sub Background_Worker_Stop_Dome_Command()
        If myDome.MiveViaMainForm Is Nothing Then
        Else
            myDome.MiveViaMainForm.BackGround_Dome_Command.CancelAsync()
            While myDome.MiveViaMainForm.BackGround_Dome_Command.IsBusy
                Pause_Soft(200)
            End While
        End If
    End Sub

    ''' <summary>
    ''' Same cancel-and-wait for the telescope status worker, skipped when there is no main form.
    ''' </summary>
    Sub Background_Worker_Stop_Telescope_State()
        If myDome.MiveViaMainForm Is Nothing Then
        Else
            myDome.MiveViaMainForm.BackGround_Telescope_State.CancelAsync()
            While myDome.MiveViaMainForm.BackGround_Telescope_State.IsBusy
                Pause_Soft(200)
            End While
        End If

    End Sub

    ''' <summary>
    ''' Same cancel-and-wait for the FTP worker, skipped when there is no main form.
    ''' </summary>
    Sub Background_Worker_Stop_Ftp()
        If myDome.MiveViaMainForm Is Nothing Then
        Else
            myDome.MiveViaMainForm.BackGround_Ftp.CancelAsync()
            While myDome.MiveViaMainForm.BackGround_Ftp.IsBusy
                Pause_Soft(200)
            End While
        End If
    End Sub

    'Card Functions
    Function GetCardTypeFromSettings_Top() As CardIo.TCardTypes
        ' Maps the card name stored in the settings to a card type. Matching is exact text, and
        ' any other name, including an empty one, selects the simulator.
        Dim TempCardType As CardIo.TCardTypes = CardIo.TCardTypes.stMiveViaUSBCard_Simulator

        Select Case My.Settings.Def_Card_Name

            Case "Simulator"
                TempCardType = CardIo.TCardTypes.stMiveViaUSBCard_Simulator
            Case "MiveViaUSB v0.9"
                TempCardType = CardIo.TCardTypes.stMiveViaUSBCard_v09
            Case "MiveViaUSB v1.0"
                TempCardType = CardIo.TCardTypes.stMiveViaUSBCard_v10
            Case "MiveViaUSB v1.1"
                TempCardType = CardIo.TCardTypes.stMiveViaUSBCard_v11
            Case "MiveViaUSB v1.2"
                TempCardType = CardIo.TCardTypes.stMiveViaUSBCard_v12

            Case "MiveViaUSB v2.0 f2.9"
                TempCardType = CardIo.TCardTypes.stMiveViaUSBCard_v20
            Case "MiveViaUSB v2.0 f3.2"
                TempCardType = CardIo.TCardTypes.stMiveViaUSBCard_v201
            Case "MiveViaUSB v2.1 f3.6"
                TempCardType = CardIo.TCardTypes.stMiveViaUSBCard_v21

            Case "Seletek PlatyPlus RollOffRoof"
                TempCardType = CardIo.TCardTypes.stSeletek_PlatyPlus_RollOffRoof
            Case "MiveVia USB 2.1 RollOffRoof"
                TempCardType = CardIo.TCardTypes.stMiveViaUSBCard_21_RollOffRoof
            Case "Audurino RollOffRoof"
                TempCardType = CardIo.TCardTypes.stAudurino_RollOffRoof
            Case Else
                TempCardType = CardIo.TCardTypes.stMiveViaUSBCard_Simulator
        End Select
        Return TempCardType
    End Function

    ''' <summary>
    ''' Opens the I/O card from scratch. A card that is open is closed first. Then a new CardIo is
    ''' created for the configured type and opened, with up to three attempts.
    ''' </summary>
    Sub DomeCardConnect_Top(ByVal ShowInfo As Boolean)
        Dim i As Integer

        myDome.log.AddToLog(CardIo.TAction.DomeConnect, myDome.DomeAzCounter, "Last Error= " & myDome.CardError.ErrorNum)
        If (Not myDome.card Is Nothing) Then
            If myDome.card.CardExists Then
                DomeCardDisconnect_Top(False)
            End If
        End If

        ' The old card object is dropped and replaced, so each connect starts with fresh card
        ' state and no flags left over from the previous card.
        myDome.card = Nothing
        myDome.card = New CardIo
        myDome.Mode = CardIo.TAction.DomeConnect
        myDome.card.Card_Select(myDome.card.GetCardTypeFromSettings)
        ' CardOpen returns 0 when the card did not open. Each failure sets the wait-for-card error
        ' and pauses about 1.3 s before the next try, which gives three tries and about 2.6 s of
        ' pauses in total.
        i = myDome.card.CardOpen()
        If (i = 0) Then
            myDome.DriverError.ErrorNum = CardIo.TErrorType.eWaitForCard
            Pause_Soft(1303)
            i = myDome.card.CardOpen()
        End If
        If (i = 0) Then
            myDome.DriverError.ErrorNum = CardIo.TErrorType.eWaitForCard
            Pause_Soft(1303)
            i = myDome.card.CardOpen()
        End If
        If (i = 0) Then
            If ShowInfo Then
                MsgBox(myDome.card.CardName & " is not Connected")
            End If
        End If
        ' Only a successful open clears the card and driver errors, turns on position saving and
        ' starts or stops the card's safe-communication mode according to the
        ' restart-after-USB-loss setting.
        If (i > 0) Then
            myDome.CardError.ErrorNum = myDome.NO_ERROR
            myDome.DriverError.ErrorNum = myDome.NO_ERROR
            myDome.card.SavePosition = True
            If My.Settings.Def_Card_Restart_After_USB_Connection_Lost Then
                myDome.card.SafeCommunication_Start()
            Else
                myDome.card.SafeCommunication_Stop()
            End If
        End If
        ' The inertia table is loaded whether or not the card opened.
        DomeInertia_Table_Load()
    End Sub

    ''' <summary>
    ''' Closes the card after stopping its safe-communication mode, then clears both error numbers.
    ''' Mode is set to DomeDisconnect before anything else, and a missing card object only skips the
    ''' close.
    ''' </summary>
    Sub DomeCardDisconnect_Top(ByVal ShowInfo As Boolean)
        'Stop dome if moving
        myDome.Mode = CardIo.TAction.DomeDisconnect

        myDome.log.AddToLog(CardIo.TAction.DomeDisconnect, myDome.DomeAzCounter, "Last Error= " & myDome.CardError.ErrorNum)
        If Not (myDome.card Is Nothing) Then
            myDome.card.SafeCommunication_Stop()
            myDome.card.CardClose()
        End If

        If ShowInfo Then
            MsgBox("Disconnect MiveVia USB Card")
        End If
        myDome.CardError.ErrorNum = myDome.NO_ERROR
        myDome.DriverError.ErrorNum = myDome.NO_ERROR
    End Sub

    Sub DomeCardReconnect_Top(ByVal ShowInfo As Boolean)
        DomeCardConnect_Top(ShowInfo)
    End Sub

    ''' <summary>
    ''' Reports whether a card object is present and says it exists. The object is late bound, so
    ''' any exception from CardExists gives False.
    ''' </summary>
    Function MiveViaUSB_cardExists_Top(ByVal card As Object) As Boolean
        If card Is Nothing Then
            Return False
        Else
            Dim MyCardExists = False
            Try
                ' The main form's CanSelect is read first, so a missing main form throws here and
                ' the result is False even when the card is fine.
                MyCardExists = myDome.MiveViaMainForm.CanSelect
                MyCardExists = card.CardExists
            Catch ex As Exception
                MyCardExists = False
            End Try
            Return MyCardExists
        End If
    End Function

    'General function
    Sub Pause_Soft(ByVal miliseconds As Integer)

        ' Waits for the given number of milliseconds. First comes a blocking wait through ASCOM
        ' Util.WaitForMilliseconds. Then a loop calls Application.DoEvents until the time since
        ' entry reaches the request. The clock starts before the blocking wait, so the loop only
        ' makes up any time that wait fell short.
        Dim z As ASCOM.Utilities.Util
        Dim StartCounter As DateTime = Now
        Dim MesureitCounter As Integer = 0

        MesureitCounter = 0
        z = New ASCOM.Utilities.Util
        z.WaitForMilliseconds(miliseconds)
        z = Nothing

        ' This message pumping is what lets the form stay responsive during the long wait loops in
        ' this module.
        While MesureitCounter < miliseconds
            MesureitCounter = Now.Subtract(StartCounter).TotalMilliseconds
            Application.DoEvents()
        End While

    End Sub


    ''' <summary>
    ''' Blocks for the configured dome-stop pause. The function sets no return value, so callers get
    ''' 0.
    ''' </summary>
    Function Delay_Dome_Stop_Interval() As Integer
        Pause_Soft(My.Settings.Def_DomeStopPause)
    End Function

    ''' <summary>
    ''' Turns text into a Double. It accepts spaces, a 'degrees' suffix and either ',' or '.' as the
    ''' decimal mark.
    ''' </summary>
    Function My_CDbl(ByVal s As String) As Double

        s = s.Replace(" ", "")
        ' Empty text and the placeholder words listed here count as 0.
        If s = "" Then s = "0"
        If s = "None" Then s = "0"
        If s = "Unknown" Then s = "0"
        If s = "Not Set" Then s = "0"
        If s = "NotSet" Then s = "0"

        s.ToString()
        s = s.Replace("degrees", "")

        ' The group separator is removed before the marks are mapped. In a culture with '.' for
        ' groups and ',' for decimals, "1.234,5" becomes 1234.5. In a culture with ',' for groups,
        ' "12,5" loses its comma and becomes 125.
        s = s.Replace(GroupSeparator, "")

        s = s.Replace(",", DecimalSeparator)
        s = s.Replace(".", DecimalSeparator)

        ' The string is converted to the Double result inside the Try, so text that is still not a
        ' number yields 0.
        Try
            Return (s)
        Catch ex As Exception
            Return (0)
        End Try
    End Function

    ''' <summary>
    ''' Under Mono on Unix, Process.Start, Shell of Internet Explorer or Notepad and Help.ShowHelp
    ''' open no document, URL or help file: there the path (with '/' for '\') or URL goes to the
    ''' desktop's opener, xdg-open, and True comes back. On Windows nothing happens and False comes
    ''' back, so the caller opens it as before.
    ''' </summary>
    Function Open_With_Desktop_Opener(ByVal PathOrUrl As String) As Boolean
        ' The path is quoted so that spaces stay in one argument, and with UseShellExecute off the
        ' opener is started as a program.
        If Environment.OSVersion.Platform <> PlatformID.Unix Then Return False
        System.Diagnostics.Process.Start(New ProcessStartInfo("xdg-open", """" & PathOrUrl.Replace("\", "/") & """") With {.UseShellExecute = False})
        Return True
    End Function

    ''' <summary>
    ''' Adding command to Action Table
    ''' </summary>
    ''' <param name="command"></param>
    ''' <param name="param1"></param>
    ''' <param name="param2"></param>
    ''' <remarks></remarks>
    Sub DomeAction_List_Add_Command(ByVal command As CardIo.TAction, _
                                    ByVal param1 As String, ByVal param2 As String, Optional ByVal ScriptInfo As String = "")
        ' Appends one command, its two text parameters and an optional script tag to the end of
        ' the shared dome action list. Callers pass numbers such as 0, and these become the text
        ' "0".
        Dim DomeActionCurrent As New myDome.TDomeAction
        DomeActionCurrent.dome_action_command = command
        DomeActionCurrent.param1 = param1
        DomeActionCurrent.param2 = param2
        DomeActionCurrent.ScriptInfo = ScriptInfo
        myDome.DomeAction_List.Add(DomeActionCurrent)
    End Sub

    Sub MyDome_Stop_Top()
        ' Stops the dome by command. It clears both error numbers, sends the stop command and stop
        ' flag to the card and sets DomeAction to DoNothing. That last step is what ends
        ' myDome_GoTo_Top, Wait_For_Dome_State and the home search the next time they check.
        myDome.DriverError.ErrorNum = myDome.NO_ERROR
        myDome.CardError.ErrorNum = myDome.NO_ERROR

        myDome.card.DomeCommand = CardIo.TDomeState.DomeStop
        myDome.Direction = CardIo.TDomeState.DomeStop
        myDome.card.DomeStop = CheckState.Checked
        myDome.DomeAction = CardIo.TAction.DomeDoNothing

        myDome.log.AddToLog(CardIo.TAction.DomeStop, myDome.DomeAzCounter, "DomeStop")
    End Sub

    Sub myDome_MoveCCW_Top()
        ' Sync modes are switched off first so that a running scope, sky or wind sync does not
        ' steer the dome back. The start position is saved after the rotate flag is set.
        Disable_Sync_Modes_Top()
        myDome.Mode = CardIo.TAction.DomeRotateCCW
        myDome.card.DomeRotateCCW = CheckState.Checked
        myDome.SaveStartMovePosition()
    End Sub

    Sub myDome_MoveCW_Top()
        'Dome move
        Disable_Sync_Modes_Top()
        ' Same order as the CCW move: sync off, Mode set, card flag raised, start position saved.
        myDome.Mode = CardIo.TAction.DomeRotateCW
        myDome.card.DomeRotateCW = CheckState.Checked
        myDome.SaveStartMovePosition()

    End Sub

    ''' <summary>
    ''' Polls every 250 ms until the card reports one of the three states. To wait for a single
    ''' state, pass it three times.
    ''' </summary>
    Sub Wait_For_Dome_State(ByVal state1 As CardIo.TDomeState, _
                             ByVal state2 As CardIo.TDomeState, _
                             ByVal state3 As CardIo.TDomeState)
        While Not (myDome.card.DomeState = state1 Or myDome.card.DomeState = state2 Or myDome.card.DomeState = state3)
            Pause_Soft(250)
            ' Card standby, DomeAction DoNothing or a bad-azimuth error ends the wait early and
            ' queues a DomeStop, so a stuck move cannot hold the caller for ever.
            If myDome.card.DomeState = CardIo.TDomeState.DomeOnStanBy Or myDome.DomeAction = CardIo.TAction.DomeDoNothing Or myDome.DriverError.ErrorNum = CardIo.TErrorType.eBadAzimuthValue Then
                DomeAction_List_Add_Command(CardIo.TAction.DomeStop, 0, 0)
                Exit Sub
            End If
        End While
    End Sub

    ''' <summary>
    ''' Polls every 250 ms until DomeAction equals either value. There is no timeout and no abort
    ''' check.
    ''' </summary>
    Sub Wait_For_Dome_Action(ByVal a1 As CardIo.TAction, _
                             ByVal a2 As CardIo.TAction)
        While Not (myDome.DomeAction = a1 Or myDome.DomeAction = a2)
            Pause_Soft(250)
        End While
    End Sub

    ''' <summary>
    ''' Treats the dome as stopped when its azimuth counter reads the same before and after one
    ''' dome-stop pause. The two readings start at 0 and 1, so the loop runs at least once.
    ''' </summary>
    Sub Wait_For_Dome_Stop()
        Dim AzCounter As Long = 0
        Dim AzCounterAfterPause As Long = 1
        While AzCounter <> AzCounterAfterPause
            If myDome.card.DomeState = CardIo.TDomeState.DomeOnStanBy Then
                DomeAction_List_Add_Command(CardIo.TAction.DomeStop, 0, 0)
                DomeAction_List_Add_Command(CardIo.TAction.DomeDoNothing, 0, 0)
                Exit Sub
            End If
            ' With a 1000 ms pause, readings of 500 and 500 end the loop, while 500 and 520 repeat
            ' it.
            Pause_Soft(250)
            AzCounter = myDome.DomeAzCounter
            Pause_Soft(My.Settings.Def_DomeStopPause)
            AzCounterAfterPause = myDome.DomeAzCounter
        End While
        ' Once the counter holds still, the card must also report DomeStop, and that wait has its
        ' own standby and DoNothing exits.
        Wait_For_Dome_State(CardIo.TDomeState.DomeStop, CardIo.TDomeState.DomeStop, CardIo.TDomeState.DomeStop)
    End Sub

    ''' <summary>
    ''' Unchecks scope sync, wind sync and sky tracking on the card. The manual moves and the home,
    ''' park, derotate, calibrate and shutter commands call this before they start.
    ''' </summary>
    Sub Disable_Sync_Modes_Top()
        myDome.card.ScopeSync = CheckState.Unchecked
        myDome.card.WindSync = CheckState.Unchecked
        myDome.card.TrackSky = CheckState.Unchecked
    End Sub
    Sub myDome_GoTo_Top(ByVal GoToAz As Double)
        ' Brings the target into 0..360. If Mod360 leaves 360 or more, one turn is taken off, and
        ' a negative value is wrapped, so -10 becomes 350.
        GoToAz = myDome.Mod360(GoToAz)
        If GoToAz >= 360 Then GoToAz = GoToAz - 360
        If GoToAz < 0 Then GoToAz = 360 + GoToAz

        ' A GoTo while the dome slews on real hardware, or to the azimuth it already holds within
        ' DomePositionComparePrecision, only stops the dome. Note that this stop sets DomeAction
        ' to DoNothing.
        If (myDome.Slewing() And myDome.card.CardType <> CardIo.TCardTypes.stMiveViaUSBCard_Simulator) Or myDome.AngleIsEqual(myDome.DomeAz, GoToAz, myDome.DomePositionComparePrecision) Then
            MyDome_Stop_Top()
            Exit Sub
        End If
        ' DomeGoToAz is the shared target that the card's range and limit helpers read below.
        myDome.DomeGoToAz = GoToAz
        myDome.DomeAction = CardIo.TAction.Dome_GoToAzPosition
        Dim OutCounter As Integer = 0
        myDome.log.AddToLog(CardIo.TAction.Dome_GoToAzPosition, myDome.DomeAzCounter, "GoTo Az: " & Format(GoToAz, "000.00"))
        ' At most six passes are made: OutCounter passes 5 after the sixth, so a dome that never
        ' settles within the precision still returns to the caller.
        While Not (myDome.AngleIsEqual(myDome.DomeAz, GoToAz, myDome.DomePositionComparePrecision) Or OutCounter > 5)
            'Check derotate Angle
            If myDome.card.DomeAz_OutOff_Limits(myDome.DomeAz, myDome.DomeRotateCounter) And (My.Settings.Def_Max_Derotate_Angle > 0) Then
                'Stop Motor
                If (myDome.DomeRotateCounter > 0) Then
                    ' When the rotation counter is past its limit and a maximum derotate angle is
                    ' set, the dome first turns back by the excess. The counter's sign picks the
                    ' direction, and a counter of 0 leaves Direction as it was.
                    myDome.Direction = CardIo.TDomeState.DomeRotateCW
                End If
                If (myDome.DomeRotateCounter < 0) Then
                    myDome.Direction = CardIo.TDomeState.DomeRotateCCW
                End If
                Dim RotateDegre As Double
                RotateDegre = Math.Abs(myDome.GetDomeRotateAngle(myDome.DomeRotateCounter))
                Dim RotateCount As Double
                ' Counts equal the excess degrees divided by the degrees per count. With 1000
                ' counts per turn, or 0.36° per count, a 400° wind-up against a 360° limit gives
                ' 40 / 0.36, about 111 counts.
                RotateCount = (RotateDegre - My.Settings.Def_Max_Derotate_Angle) / (360 / My.Settings.Def_DomeAzCounterFor360)
                myDome.SaveStartMovePosition()
                myDome.card.DomeRotate(myDome.Direction, RotateCount)
                Wait_For_Dome_Stop()
                Pause_Soft(100)
            End If

            OutCounter += 1
            Dim Tmp As Double = 0
            ' Each pass decides whether the path crosses the limits, whether the target is in
            ' range in the current direction and whether the move keeps within the derotate angle.
            myDome.card.DomeCommand = CardIo.TDomeState.DomeRotateTo
            myDome.Dome_GoToAz_Is_Cross_Limits = myDome.card.GoToAz_Cross_From_To_Limits(myDome.DomeAz, myDome.DomeGoToAz, _
                                           myDome.Direction, Tmp, myDome.DeltaAzCounter)
            myDome.Dome_GoToAz_Is_In_Range = myDome.card.GoToAz_In_Range(myDome.DomeAz, myDome.DomeGoToAz, myDome.Direction)
            'Check Derotate angle
            myDome.Dome_GoToAz_Is_In_DerotateAngle = myDome.card.Derotate_Angle_In_Range(myDome.DomeAz, myDome.DomeGoToAz, myDome.Direction)
            'GoTo go out of derotate counter
            If myDome.Dome_GoToAz_Is_In_DerotateAngle = False And myDome.Dome_GoToAz_Is_In_Range = True Then
                'Drive is in Derotate position to too much. GoTo Go in opposite direction
                'Calculating opisite way
                myDome.Direction = myDome.card.Opisite_Direction(myDome.Direction)
                ' After the direction is reversed, because the target is reachable but the old way
                ' would pass the derotate angle, the derotate check and DeltaAzCounter are worked
                ' out again for the new way round.
                myDome.Dome_GoToAz_Is_In_DerotateAngle = myDome.card.Derotate_Angle_In_Range(myDome.DomeAz, myDome.DomeGoToAz, myDome.Direction)
                myDome.DeltaAzCounter = myDome.card.Delta_Az_Counter(myDome.DomeAz, myDome.DomeGoToAz, _
                                                                     myDome.Direction)
            End If

            ' The dome is turned by DeltaAzCounter in one card command only when all checks pass
            ' and no stop was requested. Otherwise the pass only waits, and the loop tries again
            ' with fresh positions.
            If ((myDome.Dome_GoToAz_Is_In_Range = True) And (myDome.Dome_GoToAz_Is_In_DerotateAngle = True) And (myDome.Dome_GoToAz_Is_Cross_Limits = False) And (myDome.DomeAction <> CardIo.TAction.DomeDoNothing)) Then
                'Use faster GoTo method
                myDome.SaveStartMovePosition()
                myDome.card.DomeRotate(myDome.Direction, myDome.DeltaAzCounter)
            End If
            ' A stop requested during the pass leaves at once, without waiting for the dome to
            ' stand still.
            If myDome.DomeAction = CardIo.TAction.DomeDoNothing Then Exit Sub
            'Using normal GoTo method
            Wait_For_Dome_Stop()
            Pause_Soft(100)
        End While
    End Sub

    ''' <summary>
    ''' Turns the dome to an encoder value by converting it to degrees and passing it to
    ''' myDome_GoTo_Top. DomePositionComparePrecision is set to 0 during the move so the target must
    ''' be met exactly. st_ReadExtCounter is raised, and both are restored when the GoTo returns.
    ''' </summary>
    Sub myDome_GoTo_Encoder_Value_Top(ByVal EncGoTo As Double)
        ' No card, a DomeAction of DoNothing or a slewing dome cancels the call. Callers therefore
        ' set DomeAction to a move first, as FindHome_And_Wait_For_Shutter_Link does.
        If MiveViaUSB_cardExists_Top(myDome.card) = False Then Exit Sub
        If myDome.DomeAction = CardIo.TAction.DomeDoNothing Then Exit Sub
        If myDome.Slewing() Then Exit Sub

        Disable_Sync_Modes_Top()
        myDome.log.AddToLog(myDome.DomeAction, myDome.DomeAzCounter, "GoTo Enc. Val: " & EncGoTo)

        Dim GoToAz_Deg As Double
        Dim TmpPrecision = myDome.DomePositionComparePrecision
        myDome.DomePositionComparePrecision = 0

        st_ReadExtCounter = True

        myDome.DomeGoToAz_Encoder = EncGoTo
        ' The card's direction and azimuth are refreshed, with a 100 ms pause, before the encoder
        ' value is converted.
        myDome.GetDomeMoveDirectionAndDomeAzPosition(myDome.Direction)
        Pause_Soft(100)
        GoToAz_Deg = myDome.GetDomeAzPosition(EncGoTo)
        myDome_GoTo_Top(GoToAz_Deg)

        myDome.DomePositionComparePrecision = TmpPrecision
        st_ReadExtCounter = False
    End Sub

    ''' <summary>
    ''' Drives the dome to its home sensor. Slewing is tested before and after the card check, and a
    ''' dome that already sits on the sensor is left alone.
    ''' </summary>
    Sub myDome_FindHome_Top()
        If myDome.Slewing() Then Exit Sub
        If MiveViaUSB_cardExists_Top(myDome.card) = False Then Exit Sub
        If myDome.Slewing() Then Exit Sub
        If myDome.card(CardIo.TInpRole.AtHome) = CheckState.Checked Then Exit Sub
        myDome.DomeAction = CardIo.TAction.Dome_GoToHomePosition
        myDome.SaveStartMovePosition()

        Disable_Sync_Modes_Top()
        myDome.log.AddToLog(myDome.DomeAction, myDome.DomeAzCounter, "Find Home")

        ' For the three card types listed, the card runs the home search itself and the code waits
        ' for standstill. Other cards are turned CCW, and the home input is then polled.
        If myDome.card.CardType = CardIo.TCardTypes.stMiveViaUSBCard_v20 Or myDome.card.CardType = CardIo.TCardTypes.stMiveViaUSBCard_v21 Or myDome.card.CardType = CardIo.TCardTypes.stMiveViaUSBCard_v201 Then
            myDome.card.FindHome()
            Wait_For_Dome_Stop()
        Else
            myDome.card.DomeRotateCCW = CheckState.Checked
            myDome.card.DomeCommand = CardIo.TDomeState.DomeRotateCCW
            Wait_For_Dome_State(CardIo.TDomeState.DomeRotateCCW, CardIo.TDomeState.DomeRotateCCW, CardIo.TDomeState.DomeRotateCW)
            ' This loop has no pause. It ends when the home input is set, when the card disappears
            ' or when DomeAction becomes DoNothing, and only the first of these reaches the stop
            ' below.
            While Not (myDome.card(CardIo.TInpRole.AtHome) = CheckState.Checked)
                If MiveViaUSB_cardExists_Top(myDome.card) = False Then Exit Sub
                If myDome.DomeAction = CardIo.TAction.DomeDoNothing Then Exit Sub
            End While
            MyDome_Stop_Top()
            Wait_For_Dome_Stop()
        End If
    End Sub

    ''' <summary>
    ''' Goes to the configured home azimuth. With a cable-powered shutter only the GoTo is needed.
    ''' Otherwise the sensor is found first, the home azimuth is approached and the encoder is
    ''' driven to 0 so the position is exact.
    ''' </summary>
    Sub myDome_GoTo_Home_Top()
        If MiveViaUSB_cardExists_Top(myDome.card) = False Then Exit Sub
        If myDome.Slewing() And myDome.card.CardType <> CardIo.TCardTypes.stMiveViaUSBCard_Simulator Then Exit Sub
        If myDome.card(CardIo.TInpRole.AtHome) = CheckState.Checked Then Exit Sub
        Disable_Sync_Modes_Top()

        ' The stop sets DomeAction to DoNothing before the moves, so an earlier command does not
        ' carry over into them.
        MyDome_Stop_Top()
        myDome.SaveStartMovePosition()
        myDome.waitForHomeSensor = 0
        ExecuteScript_PreSet("Before Home")
        myDome.log.AddToLog(myDome.DomeAction, myDome.DomeAzCounter, "GoTo Home")
        Dim OutCounter As Integer = 0
        Dim TmpPrecision = myDome.DomePositionComparePrecision
        ' A precision of 1 degree holds during the sequence, and the previous value is restored
        ' before the final stop.
        myDome.DomePositionComparePrecision = 1
        If My.Settings.Def_Shutter_Powered_By_Cable Then
            myDome_GoTo_Top(My.Settings.Def_DomeHomePosition)
        Else
            myDome_FindHome_Top()
            Wait_For_Dome_Stop()
            myDome_GoTo_Top(My.Settings.Def_DomeHomePosition)
            Wait_For_Dome_Stop()

            ' The GoTo before this sets DomeAction to a move, so the encoder call is not cancelled
            ' by the DoNothing guard.
            myDome_GoTo_Encoder_Value_Top(0)
            Wait_For_Dome_Stop()
        End If
        myDome.DomePositionComparePrecision = TmpPrecision
        MyDome_Stop_Top()

        ExecuteScript_PreSet("After Home")
    End Sub

    ''' <summary>
    ''' Parks the dome. It stops, waits for standstill, turns to the park azimuth and waits again,
    ''' with the Before Park and After Park scripts around the move.
    ''' </summary>
    Sub myDome_Park_Top()
        If MiveViaUSB_cardExists_Top(myDome.card) = False Then Exit Sub
        Disable_Sync_Modes_Top()
        ExecuteScript_PreSet("Before Park")
        myDome.log.AddToLog(myDome.DomeAction, myDome.DomeAzCounter, "Park")

        MyDome_Stop_Top()
        Wait_For_Dome_Stop()
        myDome_GoTo_Top(My.Settings.Def_DomeParkPosition)
        Wait_For_Dome_Stop()

        ExecuteScript_PreSet("After Park")
    End Sub

    ''' <summary>
    ''' Unwinds the rotation counter. The dome turns by the counter's absolute value in the
    ''' direction its sign gives, so a counter of -250 turns 250 counts CCW.
    ''' </summary>
    Sub myDome_Derotate_Top()
        If MiveViaUSB_cardExists_Top(myDome.card) = False Then Exit Sub
        Disable_Sync_Modes_Top()
        ExecuteScript_PreSet("Before Derotate")
        myDome.log.AddToLog(myDome.DomeAction, myDome.DomeAzCounter, "Derotate")

        If myDome.Slewing() Then Exit Sub
        myDome.DeltaAzCounter = Math.Abs(myDome.DomeRotateCounter)
        If myDome.DomeRotateCounter > 0 Then
            myDome.Direction = CardIo.TDomeState.DomeRotateCW
        End If

        If myDome.DomeRotateCounter < 0 Then
            myDome.Direction = CardIo.TDomeState.DomeRotateCCW
        End If


        ' The Slewing check sits after the Before Derotate script and the log entry, so both run
        ' even when the call then returns because the dome moves.
        myDome.card.DomeRotate(myDome.Direction, myDome.DeltaAzCounter)
        Wait_For_Dome_Stop()
        ExecuteScript_PreSet("After Derotate")
    End Sub

    ''' <summary>
    ''' Calibrates the number of counts per turn. The dome first moves 10 degrees away from where it
    ''' is, which sets DomeAction to a GoTo until calibration takes over.
    ''' </summary>
    Sub myDome_Calibrate_Top()
        If MiveViaUSB_cardExists_Top(myDome.card) = False Then Exit Sub
        Disable_Sync_Modes_Top()
        myDome.waitForHomeSensor = 0
        myDome.SaveStartMovePosition()

        myDome.log.AddToLog(myDome.DomeAction, myDome.DomeAzCounter, "Calibrate")
        myDome_GoTo_Top(myDome.DomeAz + 10)
        myDome.DomeAction = CardIo.TAction.Dome_Calibrate
        ' One card type runs the card's own full-system calibration. Every other type calls
        ' CalibrateDome each 100 ms until that sets DomeAction to DoNothing.
        Select Case myDome.card.CardType
            Case CardIo.TCardTypes.stMiveViaUSBCard_v21
                myDome.card.FullSystemCal()
            Case Else
                While (myDome.DomeAction <> CardIo.TAction.DomeDoNothing)
                    myDome.CalibrateDome()
                    Pause_Soft(100)
                End While
        End Select

        Wait_For_Dome_Stop()
        ' The result is stored together with the degrees per count derived from it. 720 counts per
        ' turn give 360 / 720 = 0.5 degree per count.
        myDome.RWConfigLine(myDome.TReadWriteSelector.selSave, "Def_DomeAzCounterFor360", My.Settings.Def_DomeAzCounterFor360)
        myDome.RWConfigLine(myDome.TReadWriteSelector.selSave, "Def_CounterScale", 360 / My.Settings.Def_DomeAzCounterFor360)
        ' DoNothing is both queued and set directly, which ends the calibrate action for the
        ' command list and for the wait loops alike.
        DomeAction_List_Add_Command(CardIo.TAction.DomeDoNothing, 0, 0)
        myDome.DomeAction = CardIo.TAction.DomeDoNothing

    End Sub

    ''' <summary>
    ''' Measures how many rotation counts the dome really moves for a command of a given number of
    ''' steps. Each attempt saves the start, rotates, pauses 2 s, waits for standstill and takes the
    ''' absolute change in the counter.
    ''' </summary>
    Private Function myDome_Calibrate_Dome_Inertia_Get_Counter(ByVal steps As Long, ByVal direction As CardIo.TDomeState, ByVal previousStepValue As Long) As Long

        Dim compareCounter As Integer = 0
        Dim counter1 As Long
        Dim counter2 As Long
        Dim deltaCounter As Long
        Dim deltaPreviousCounter As Long
        Dim runDirection As CardIo.TDomeState
        Dim isCorrect As Boolean = False

        Do Until isCorrect = True
            ' A stop request returns at once with 0, the Long default, and the caller stores that
            ' 0 in the table.
            If myDome.DomeAction = CardIo.TAction.DomeDoNothing Then Exit Function
            Dome_Inertia_Current_Step = steps
            myDome.SaveStartMovePosition()
            counter1 = myDome.DomeRotateCounter


            myDome.card.DomeRotate(direction, steps)
            Pause_Soft(2000)
            Wait_For_Dome_Stop()
            counter2 = myDome.DomeRotateCounter

            deltaCounter = Math.Abs(counter1 - counter2)
            ' For 1 to 3 steps, a change of 0 is taken as equal to the command, so tiny moves that
            ' the counter misses still give a value.
            If ((steps = 1) And (deltaCounter = 0)) Then deltaCounter = 1
            If ((steps = 2) And (deltaCounter = 0)) Then deltaCounter = 2
            If ((steps = 3) And (deltaCounter = 0)) Then deltaCounter = 3
            ' The result is compared with the previous step's result. A rise of more than 8 or a
            ' drop of more than 1 counts as a bad reading. For example, previous 12 and measured
            ' 25 differ by 13, so the step is retried.
            deltaPreviousCounter = deltaCounter - previousStepValue

            If ((deltaPreviousCounter > 8) Or (deltaPreviousCounter < -1)) And (compareCounter < 4) Then
                compareCounter = compareCounter + 1
                runDirection = myDome.card.Opisite_Direction(direction)

                ' A retry backs off twice the steps in the opposite direction and comes forward
                ' again. There are at most four retries, after which the last value is kept as it
                ' stands.
                myDome.card.DomeRotate(runDirection, steps * 2)
                Pause_Soft(2000)
                Wait_For_Dome_Stop()
                myDome.card.DomeRotate(direction, steps)
                Pause_Soft(2000)
                Wait_For_Dome_Stop()
            Else
                isCorrect = True
            End If
        Loop

        ' Logs the steps, the measured counts, the overshoot (measured minus steps) and the change
        ' from the previous step.
        myDome.log.AddToLog(CardIo.TAction.Dome_Calibrate_Motor_Inertia_Get_CounterValue, steps, deltaCounter & " | " & deltaCounter - steps & " | " & deltaPreviousCounter)
        Return deltaCounter

    End Function

    ''' <summary>
    ''' Builds the inertia table. It derotates, goes 10 degrees before home and then measures the
    ''' counts moved for commands of 0 up to MaxSteps-1 counts, all CCW. Each result is stored at
    ''' its step index and used as the reference for the next step.
    ''' </summary>
    Sub myDome_Calibrate_Dome_Inertia_Top()
        Dim OldDomePositionComparePrecision As Object
        Dim counter As Integer = 0
        Dim counter1 As Integer
        Dim runTotal As Integer
        Dim runCounter As Integer
        counter = 0
        OldDomePositionComparePrecision = myDome.DomePositionComparePrecision
        ' Precision is widened to 30 degrees for the calibration. Every exit below restores the
        ' saved value.
        myDome.DomePositionComparePrecision = 30

        myDome.DomeAction = CardIo.TAction.Dome_Derotate
        myDome_Derotate_Top()
        Dome_Inertia_Table_MaxSteps = My.Settings.Def_Dome_Inertia_Calibration_Steps
        Dome_Inertia_Table_Exists = False
        Dome_Inertia_Current_Step = 0

        myDome.DomeAction = CardIo.TAction.Dome_GoToAzPosition
        myDome_GoTo_Top(My.Settings.Def_DomeHomePosition - 10)
        Pause_Soft(2000)
        Wait_For_Dome_Stop()

        myDome.DomeAction = CardIo.TAction.Dome_Calibrate_Motor_Inertia
        runTotal = 0
        runCounter = 0
        ' The first command is 0 counts.
        For counter1 = 0 To Dome_Inertia_Table_MaxSteps - 1
            myDome.DomeAction = CardIo.TAction.Dome_Calibrate_Motor_Inertia

            Dim inertia_TableCounter As Long
            inertia_TableCounter = myDome_Calibrate_Dome_Inertia_Get_Counter(counter1, CardIo.TDomeState.DomeRotateCCW, runCounter)

            Dome_Inertia_Table(counter1) = inertia_TableCounter
            runCounter = inertia_TableCounter
            runTotal = runTotal + counter1
            If My.Settings.Def_Dome_Inertia_Disable_Derotate = False Then
                ' Unless derotation is disabled, once the rotation counter passes half a turn the
                ' dome is unwound and sent back 10 degrees before home. With 1000 counts per turn
                ' this happens beyond 500 counts.
                If Math.Abs(myDome.DomeRotateCounter) > My.Settings.Def_DomeAzCounterFor360 / 2 Then
                    myDome.DomeAction = CardIo.TAction.Dome_Derotate
                    myDome_Derotate_Top()
                    Wait_For_Dome_Stop()
                    myDome.DomeAction = CardIo.TAction.Dome_GoToAzPosition
                    myDome_GoTo_Top(My.Settings.Def_DomeHomePosition - 10)
                    Wait_For_Dome_Stop()
                    Pause_Soft(1000)
                    runTotal = 0
                    ' Mode DomeStop ends the calibration without saving, so the table file on disk
                    ' stays as it was while Dome_Inertia_Table_Exists remains False.
                    If myDome.Mode = CardIo.TAction.DomeStop Then
                        myDome.DomePositionComparePrecision = OldDomePositionComparePrecision
                        Exit Sub
                    End If
                End If
            End If
            If myDome.Mode = CardIo.TAction.DomeStop Then
                myDome.DomePositionComparePrecision = OldDomePositionComparePrecision
                Exit Sub
            End If
        Next
        Pause_Soft(2000)
        Wait_For_Dome_Stop()
        ' Saving and then loading sets Dome_Inertia_Table_Exists again and reads the values back
        ' in the form the file holds them.
        DomeInertia_Table_Save()
        DomeInertia_Table_Load()

        myDome.DomeAction = CardIo.TAction.Dome_Derotate
        myDome_Derotate_Top()
        Pause_Soft(2000)
        Wait_For_Dome_Stop()
        myDome.DomePositionComparePrecision = OldDomePositionComparePrecision
        DomeAction_List_Add_Command(CardIo.TAction.DomeDoNothing, 0, 0)
    End Sub

    ''' <summary>
    ''' Writes the table as text under the path that the log helper returns for the table name. Any
    ''' old file is deleted first, then one line per step is appended.
    ''' </summary>
    Sub DomeInertia_Table_Save()
        Dim file As Object = myDome.log.GetLogFileName("C:\MiveVia\" & Dome_Inertia_Table_FileName, Dome_Inertia_Table_FileName)
        If My.Computer.FileSystem.FileExists(file) Then
            My.Computer.FileSystem.DeleteFile(file)
        End If

        For counter1 As Long = 0 To (Dome_Inertia_Table_MaxSteps - 1)
            Dim line As String = Dome_Inertia_Table(counter1).ToString

            ' Step 5 with value 12 gives "5  ; 12        ; ", with the index padded to 3
            ' characters and the value to 10.
            My.Computer.FileSystem.WriteAllText(file, _
                   counter1.ToString.PadRight(3) + "; " + line.PadRight(10) + "; " + vbNewLine, True)

        Next
    End Sub

    ''' <summary>
    ''' Reads the table back when the file exists. Otherwise it only clears
    ''' Dome_Inertia_Table_Exists and leaves the values in memory as they were.
    ''' </summary>
    Sub DomeInertia_Table_Load()
        Dim file As Object = myDome.log.GetLogFileName("C:\MiveVia\" & Dome_Inertia_Table_FileName, Dome_Inertia_Table_FileName)
        Dome_Inertia_Table_Exists = False
        If My.Computer.FileSystem.FileExists(file) Then
            Dome_Inertia_Table_Exists = True
            Dim tableContain As String = My.Computer.FileSystem.ReadAllText(file)

            Dim counter1 As Long = 0
            For counter1 = 0 To (Dome_Inertia_Table_MaxSteps - 1)
                ' Each row gives two semicolon-separated values. The first is the index and is
                ' discarded; the second goes through My_CDbl into the next slot, so rows are taken
                ' in file order and not by their index.
                Dim line As String = myDome.m_Weather.ReadNextSemiColonValue(tableContain)
                Dim temp As String = myDome.m_Weather.ReadNextSemiColonValue(tableContain)
                Dome_Inertia_Table(counter1) = My_CDbl(temp)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Turns the dome once toward where the telescope points. Unchecked switches scope sync off,
    ''' clears Mode and stops the dome.
    ''' </summary>
    Sub myDome_Sync_Scope_Top(ByVal state As CheckState)

        If state = CheckState.Unchecked Then
            st_ScopeSyncInProgress = False
            myDome.card.ScopeSync = CheckState.Unchecked
            myDome.Mode = CardIo.TAction.DomeDoNothing
            MyDome_Stop_Top()
            Exit Sub
        End If
        ' While a pass is running, further calls return at once.
        If st_ScopeSyncInProgress Then Exit Sub

        myDome.card.ScopeSync = state
        ' After setting the flag, it waits 500 ms and reads the flag back, so an uncheck during
        ' that time cancels the pass.
        Pause_Soft(500)
        If myDome.card.ScopeSync = CheckState.Unchecked Then Exit Sub
        If myDome.Slewing() Then Exit Sub
        myDome.Mode = CardIo.TAction.Dome_SyncWithScope_On
        st_ScopeSyncInProgress = True

        myDome.card.WindSync = CheckState.Unchecked
        myDome.card.TrackSky = CheckState.Unchecked

        ' Without a telescope object it only queues a connect and a wait. The dome moves on a
        ' later call, once the telescope exists.
        If myDome.Global_Telescope Is Nothing Then
            Telescope_Action_List_Add_Command(myDome.Telescope_Cmd.Connect, 0, 0, 0, 0, "myDome_Sync_Scope_Top")
            Telescope_Action_List_Add_Command(myDome.Telescope_Cmd.Wait_For_Connect, 0, 0, 0, 0, "myDome_Sync_Scope_Top")
        End If
        ' A pass needs a connected telescope that is not slewing, unless async scope sync is
        ' allowed. Alt, Az and HourAngle all being 0 is taken as no data yet, and the dome is not
        ' moved.
        If Not (myDome.Global_Telescope Is Nothing) AndAlso myDome.Global_Telescope.Connect AndAlso ((myDome.Global_Telescope.Slewing = False) Or My.Settings.Def_ASCOM_Use_Async_ScopeSync) AndAlso Not ((myDome.Global_Telescope.Alt = 0) And (myDome.Global_Telescope.Az = 0) And (myDome.Global_Telescope.HourAngle = 0)) Then

            Dim telescopeData_Alt As Double = Math.Round(myDome.Global_Telescope.Alt, 4)
            Dim telescopeData_Az As Double = Math.Round(myDome.Global_Telescope.Az, 4)
            Dim telescopeData_HourAngle As Double = Math.Round(myDome.Global_Telescope.HourAngle, 4)
            Dim telescopeData_Dec As Double = Math.Round(myDome.Global_Telescope.Dec, 4)

            Dim telescopeData_SideOfPier As PierSide = myDome.Global_Telescope.SideOfPier

            Dim telescopeData_PartOfTheSky = myDome.Global_Telescope.PartOfTheSky

            Dim NewAZ As Double = 0
            ' The telescope values are rounded to 4 decimals and given to TelescopeToDomePosition.
            ' Its result goes through raddeg, so it is in radians, and the degree value is rounded
            ' to 4 places before the GoTo.
            NewAZ = Math.Round(Astro32.raddeg(myDome.TelescopeToDomePosition(telescopeData_Alt, telescopeData_Az, _
                           telescopeData_HourAngle, telescopeData_Dec, telescopeData_SideOfPier, telescopeData_PartOfTheSky)), 4)

            myDome_GoTo_Top(NewAZ)
        End If

        ' Mode then shows whether scope sync is still switched on after the move.
        If myDome.card.ScopeSync = CheckState.Checked Then
            myDome.Mode = CardIo.TAction.Dome_SyncWithScope_On
        Else
            myDome.Mode = CardIo.TAction.DomeDoNothing
        End If
        st_ScopeSyncInProgress = False
    End Sub

    ''' <summary>
    ''' Moves the dome along with the sky. On each call, once more than 6 seconds have passed, the
    ''' sky's turn for 6 seconds is added to the tracking azimuth and the dome goes there.
    ''' </summary>
    Sub myDome_Sync_Sky_Top()
        'Sync dome with sky rotation

        'If track sky is off stop doing anything
        myDome.Mode = CardIo.TAction.Dome_SyncWithSky_On
        ' Mode is set to sky sync before this guard, so a call during a running pass still marks
        ' sky sync as active.
        If st_SkySyncInProgress Then Exit Sub

        ' With tracking off, a DoNothing is queued and Mode is cleared.
        If myDome.card.TrackSky = CheckState.Unchecked Then
            myDome.Mode = CardIo.TAction.DomeDoNothing
            DomeAction_List_Add_Command(CardIo.TAction.DomeDoNothing, 0, 0)
            st_SkySyncInProgress = False
            Exit Sub
        End If

        'Execute only if we are in Do nothing
        If myDome.Slewing() Then Exit Sub
        st_SkySyncInProgress = True
        myDome.card.ScopeSync = CheckState.Unchecked
        myDome.card.WindSync = CheckState.Unchecked
        If (myDome.Mode = CardIo.TAction.DomeDoNothing) Then
            myDome.card.TrackSky = CheckState.Unchecked
            st_SkySyncInProgress = False
            Exit Sub
        End If

        '****************************
        '3600 second in 1 hour, 360 degrees on sky
        '86400 seconds in a day
        'the sky moves around the earth once each 86400 seconds
        'so 360° in 86400 seconds is
        '360°/86400=0.00417 degrees sky rotation each second.
        '****************************
        Dim LoopTimer = 6  ' seconds
        Dim AnglePerTimer As Double = 0
        Dim SecInOneDay As Integer = 86400
        Dim SecOfDayAngle As Double = 360 / SecInOneDay
        ' 6 × 360 / 86400 = 0.025 degree per step, so with frequent calls the target gains at most
        ' about 0.25 degree per minute.
        AnglePerTimer = LoopTimer * SecOfDayAngle
        Dim NewTime As DateTime = Now

        Dim elapsedSpan As TimeSpan = NewTime.Subtract(SkySyncOldTime)
        If (elapsedSpan.TotalSeconds > LoopTimer) Then
            ' Only one step of 0.025 degree is added however long the gap was, so a 60 s gap still
            ' moves the target by one step.
            TrackSkyStartAz = TrackSkyStartAz + AnglePerTimer
            SkySyncOldTime = NewTime
            myDome_GoTo_Top(TrackSkyStartAz)
        End If
        ' It waits for the dome to stand still on every call, whether or not it moved.
        Wait_For_Dome_Stop()
        st_SkySyncInProgress = False
        If myDome.card.TrackSky = CheckState.Checked Then
            myDome.Mode = CardIo.TAction.Dome_SyncWithSky_On
        Else
            myDome.Mode = CardIo.TAction.DomeDoNothing
        End If
    End Sub

    Sub myDome_Sync_Wind_Top()
        'If wind sync is off stop doing anything
        If st_WindSyncInProgress Then Exit Sub
        ' Turns the dome once toward the wind direction from the weather object. It uses the same
        ' off and re-entry handling as sky tracking, and with tracking off it queues a DoNothing.
        If myDome.card.WindSync = CheckState.Unchecked Then
            DomeAction_List_Add_Command(CardIo.TAction.DomeDoNothing, 0, 0)
            st_WindSyncInProgress = False
            Exit Sub
        End If
        'Execute only if we are in Do nothing
        If myDome.Slewing() Then Exit Sub
        myDome.Mode = CardIo.TAction.Dome_SyncWithWind_On
        st_WindSyncInProgress = True
        myDome.card.ScopeSync = CheckState.Unchecked
        myDome.card.TrackSky = CheckState.Unchecked

        myDome.SaveStartMovePosition()
        'If Sync wind on 
        If (Not (myDome.m_Weather Is Nothing)) Then
            ' A wind-sync command is queued before the move. If DomeAction is DomeStop at that
            ' point, wind sync is switched off and no move is made.
            DomeAction_List_Add_Command(CardIo.TAction.Dome_SyncWithWind_On, 0, 0)
            If myDome.DomeAction = CardIo.TAction.DomeStop Then
                myDome.card.WindSync = CheckState.Unchecked
                st_WindSyncInProgress = False
                Exit Sub
            End If

            ' The wind direction becomes the shared GoTo target and goes through the same
            ' normalization and checks as any other GoTo.
            myDome.DomeGoToAz = myDome.m_Weather.WindDirection
            myDome_GoTo_Top(myDome.DomeGoToAz)


        End If
        If myDome.card.WindSync = CheckState.Checked Then
            myDome.Mode = CardIo.TAction.Dome_SyncWithWind_On
        Else
            myDome.Mode = CardIo.TAction.DomeDoNothing
        End If
        st_WindSyncInProgress = False
    End Sub

    'Shutter control
    Function Shutter_Open(ByVal shutter_selector As Byte) As Integer
        ' Each shutter command first stops dome rotation. Selector 1 or 2 records the last
        ' command, sets DomeAction and raises the card's open flag, while other values only stop
        ' the dome. The function sets no result and returns 0.
        myDome.Direction = CardIo.TDomeState.DomeStop
        myDome.card.DomeStop = CheckState.Checked

        Select Case (shutter_selector)
            Case 1
                myDome.log.AddToLog(CardIo.TAction.Shutter_1_Open, myDome.DomeAzCounter, "Shutter " & shutter_selector & " Open")
                Shutter_1_Last_Command = CardIo.TShutterState.ShutterIsOpening
                myDome.DomeAction = CardIo.TAction.Shutter_1_Open
                myDome.card.Shutter_1_Open = CheckState.Checked
            Case 2
                myDome.log.AddToLog(CardIo.TAction.Shutter_2_Open, myDome.DomeAzCounter, "Shutter " & shutter_selector & " Open")
                Shutter_2_Last_Command = CardIo.TShutterState.ShutterIsOpening
                myDome.DomeAction = CardIo.TAction.Shutter_2_Open
                myDome.card.Shutter_2_Open = CheckState.Checked
        End Select
    End Function
    ''' <summary>
    ''' Closing follows the same pattern as opening, with the close flag and close actions.
    ''' </summary>
    Function Shutter_Close(ByVal shutter_selector As Byte) As Integer
        myDome.Direction = CardIo.TDomeState.DomeStop
        myDome.card.DomeStop = CheckState.Checked

        Select Case (shutter_selector)
            Case 1
                myDome.log.AddToLog(CardIo.TAction.Shutter_1_Close, myDome.DomeAzCounter, "Shutter " & shutter_selector & " Close")
                Shutter_1_Last_Command = CardIo.TShutterState.ShutterIsClosing
                myDome.DomeAction = CardIo.TAction.Shutter_1_Close
                myDome.card.Shutter_1_Close = CheckState.Checked
            Case 2
                myDome.log.AddToLog(CardIo.TAction.Shutter_2_Close, myDome.DomeAzCounter, "Shutter " & shutter_selector & " Close")
                Shutter_2_Last_Command = CardIo.TShutterState.ShutterIsClosing
                myDome.DomeAction = CardIo.TAction.Shutter_2_Close
                myDome.card.Shutter_2_Close = CheckState.Checked
        End Select
    End Function
    ''' <summary>
    ''' Stopping also disarms the move-time and start-time checks for that shutter. It does not
    ''' change the recorded last command.
    ''' </summary>
    Function Shutter_Stop(ByVal shutter_selector As Byte) As Integer
        myDome.Direction = CardIo.TDomeState.DomeStop
        myDome.card.DomeStop = CheckState.Checked

        Select Case (shutter_selector)
            Case 1
                myDome.log.AddToLog(CardIo.TAction.Shutter_1_Stop, myDome.DomeAzCounter, "Shutter " & shutter_selector & " Stop")
                myDome.DomeAction = CardIo.TAction.Shutter_1_Stop
                myDome.card.Shutter_1_Stop = CheckState.Checked
                myDome.Check_Shutter_1_MoveTime = False
                myDome.Check_Shutter_1_StartTime = False
            Case 2
                myDome.log.AddToLog(CardIo.TAction.Shutter_2_Stop, myDome.DomeAzCounter, "Shutter " & shutter_selector & " Stop")
                myDome.DomeAction = CardIo.TAction.Shutter_2_Stop
                myDome.card.Shutter_2_Stop = CheckState.Checked
                myDome.Check_Shutter_2_MoveTime = False
                myDome.Check_Shutter_2_StartTime = False
        End Select
    End Function
    'Need to goTo home before shutter command. But Home sensor on command on SkyWatcherDome is delayed for 5 sec.
    'My MiveViaUSB connected to power contacts, 
    Sub Wait_For_Shutter_Link()
        ' Waits for the shutter's link strength, read from the card, to reach the configured
        ' minimum, checking once a second.
        Dim Shutter_Link_Strength_Compare_Tmp As Integer = 0
        While (myDome.card.Multimeter_LinkStrength_Get < My_CDbl(My.Settings.Def_Shutter_Link_Minimal_Value))
            Pause_Soft(1000)
            Shutter_Link_Strength_Compare_Tmp = Shutter_Link_Strength_Compare_Tmp + 1
            ' The 11th failed check, about 11 s, sets the power-supply error and DoNothing. A
            ' DoNothing set elsewhere also ends the wait.
            If Shutter_Link_Strength_Compare_Tmp > 10 Then
                myDome.DriverError.ErrorNum = CardIo.TErrorType.eShutterPowerSupplyNotConnected
                myDome.DomeAction = CardIo.TAction.DomeDoNothing
                Exit Sub
            End If
            If myDome.DomeAction = CardIo.TAction.DomeDoNothing Then Exit Sub
        End While
    End Sub

    ''' <summary>
    ''' Prepares a shutter move. Unless the shutter is cable powered and the dome is already at
    ''' home, the dome is brought to the home sensor. Then the power-contacts script runs and the
    ''' link is awaited.
    ''' </summary>
    Sub FindHome_And_Wait_For_Shutter_Link()
        'First Make sure that dome is in home position
        If Not (My.Settings.Def_Shutter_Powered_By_Cable) Then
            ' The GoTo stops 2 degrees before home and the move to encoder 0 finishes the
            ' approach. DomeAction is set before each call because DoNothing makes the encoder
            ' GoTo return at once.
            If Not (myDome.card(CardIo.TInpRole.AtHome) = CheckState.Checked) Then
                myDome.DomeAction = CardIo.TAction.Dome_GoToAzPosition
                myDome_GoTo_Top(My.Settings.Def_DomeHomePosition - 2)
                myDome.DomeAction = CardIo.TAction.Dome_GoToEncoderValue
                myDome_GoTo_Encoder_Value_Top(0)
            End If
        End If
        ExecuteScript_PreSet("Shutter Open-Close OnPowerContacts")
        'Secondly wait for power contact shutter link
        Wait_For_Shutter_Link()
    End Sub

    ''' <summary>
    ''' Reads the state of shutter 1 or 2 from the card. Any other selector gives ShutterUnknown.
    ''' </summary>
    Private Function Get_Shutter_State(ByVal Shutter_Selector As Byte) As CardIo.TShutterState
        Dim TmpState As CardIo.TShutterState = CardIo.TShutterState.ShutterUnknown
        Select Case Shutter_Selector
            Case 1
                TmpState = myDome.card.Shutter_1_State
            Case 2
                TmpState = myDome.card.Shutter_2_State
        End Select
        Return TmpState
    End Function
    ''' <summary>
    ''' Waits for the link, then checks the shutter state once a second until it matches one of the
    ''' three given states. The state starts as Unknown, so at least one second passes before the
    ''' first check.
    ''' </summary>
    Sub Wait_For_Shutter_State(ByVal Shutter_Selector As Byte, ByVal ShutterState1 As CardIo.TShutterState, ByVal ShutterState2 As CardIo.TShutterState, ByVal ShutterState3 As CardIo.TShutterState)
        Wait_For_Shutter_Link()
        Dim Tmp_Shutter_State As CardIo.TShutterState = CardIo.TShutterState.ShutterUnknown

        While Not (Tmp_Shutter_State = ShutterState1 Or Tmp_Shutter_State = ShutterState2 Or Tmp_Shutter_State = ShutterState3)
            Pause_Soft(1000)
            ' Card standby, shutter over-speed, over-travel or over-current errors, or a DoNothing
            ' end the wait early, queue DoNothing and set it.
            If myDome.card.DomeState = CardIo.TDomeState.DomeOnStanBy Or myDome.DriverError.ErrorNum = CardIo.TErrorType.eShutterOverSpeed Or myDome.DriverError.ErrorNum = CardIo.TErrorType.eShutter_1_OverTravel Or myDome.DriverError.ErrorNum = CardIo.TErrorType.eShutter_Over_Current Or myDome.DriverError.ErrorNum = CardIo.TErrorType.eShutter_2_OverTravel Or myDome.DomeAction = CardIo.TAction.DomeDoNothing Then
                DomeAction_List_Add_Command(CardIo.TAction.DomeDoNothing, 0, 0)
                myDome.DomeAction = CardIo.TAction.DomeDoNothing
                Exit Sub
            End If
            Tmp_Shutter_State = Get_Shutter_State(Shutter_Selector)
        End While
    End Sub

    ''' <summary>
    ''' Closes one shutter and waits until it is closed or stopped. A shutter that is already closed
    ''' is left alone.
    ''' </summary>
    Sub myDomeShutter_Close_Top(ByVal Shutter_Selector As Byte)
        If Get_Shutter_State(Shutter_Selector) = CardIo.TShutterState.ShutterIsClose Then Exit Sub
        ' When the park interlock setting is on, the shutter does not close unless a telescope
        ' exists and is parked. The error is set and DomeAction becomes DoNothing.
        If My.Settings.Def_Shutter_Open_Only_If_Telescope_is_Parked Then
            If myDome.Global_Telescope Is Nothing Then
                myDome.DriverError.ErrorNum = CardIo.TErrorType.eTelescopeIsNotParked
                myDome.DomeAction = CardIo.TAction.DomeDoNothing
                Exit Sub
            Else
                If myDome.Global_Telescope.AtPark Then
                Else
                    myDome.DriverError.ErrorNum = CardIo.TErrorType.eTelescopeIsNotParked
                    myDome.DomeAction = CardIo.TAction.DomeDoNothing
                    Exit Sub
                End If
            End If
        End If

        ' The close flag is raised only after the checks, so refused calls do not leave it set.
        st_Ascom_Shutter_Close_InProgress = True

        Disable_Sync_Modes_Top()
        Select Case Shutter_Selector
            Case 1
                ExecuteScript_PreSet("Before Shutter 1 Close")
            Case 2
                ExecuteScript_PreSet("Before Shutter 2 Close")
        End Select

        ' If the link cannot be reached, the power-supply error is cleared and the command gives
        ' up with the flag lowered.
        FindHome_And_Wait_For_Shutter_Link()

        If myDome.DriverError.ErrorNum = CardIo.TErrorType.eShutterPowerSupplyNotConnected Then
            'All data is saved reset relay and exit
            myDome.DriverError.ErrorNum = myDome.NO_ERROR
            st_Ascom_Shutter_Close_InProgress = False
            Exit Sub
        End If
        ' The start time of the move, for the card's travel-time checks.
        Select Case Shutter_Selector
            Case 1
                myDome.timeCounter_Shutter_1_Start_Move = Now()
            Case 2
                myDome.timeCounter_Shutter_2_Start_Move = Now()
        End Select
        ' The start-time check is armed only when the shutter starts from a limit, closed or open.
        ' The move-time check below is always armed.
        If Get_Shutter_State(Shutter_Selector) = CardIo.TShutterState.ShutterIsClose Or Get_Shutter_State(Shutter_Selector) = CardIo.TShutterState.ShutterIsOpen Then
            Select Case Shutter_Selector
                Case 1
                    myDome.Check_Shutter_1_StartTime = True
                Case 2
                    myDome.Check_Shutter_2_StartTime = True
            End Select
        End If
        Select Case Shutter_Selector
            Case 1
                myDome.Check_Shutter_1_MoveTime = True
            Case 2
                myDome.Check_Shutter_2_MoveTime = True
        End Select
        Shutter_Close(Shutter_Selector)
        ' First it waits until movement has begun or the shutter is already closed, then until it
        ' is closed or stopped.
        Wait_For_Shutter_State(Shutter_Selector, CardIo.TShutterState.ShutterIsClosing, CardIo.TShutterState.ShutterIsClose, CardIo.TShutterState.ShutterIsClose)
        Wait_For_Shutter_State(Shutter_Selector, CardIo.TShutterState.ShutterIsClose, CardIo.TShutterState.ShutterStop, CardIo.TShutterState.ShutterStop)
        Select Case Shutter_Selector
            Case 1
                myDome.Check_Shutter_1_MoveTime = False
                myDome.Check_Shutter_1_StartTime = False
            Case 2
                myDome.Check_Shutter_2_MoveTime = False
                myDome.Check_Shutter_2_StartTime = False
        End Select
        ' The checks are disarmed before the stop is sent, so the stop is not counted as a timing
        ' fault, and the After script runs last.
        Shutter_Stop(Shutter_Selector)
        Select Case Shutter_Selector
            Case 1
                ExecuteScript_PreSet("After Shutter 1 Close")
            Case 2
                ExecuteScript_PreSet("After Shutter 2 Close")
        End Select
        st_Ascom_Shutter_Close_InProgress = False
    End Sub

    ''' <summary>
    ''' Opens one shutter with the same sequence as closing. If the park check fails, only the error
    ''' is set here, and DomeAction is left as it was.
    ''' </summary>
    Sub myDomeShutter_Open_Top(ByVal Shutter_Selector As Byte)
        If Get_Shutter_State(Shutter_Selector) = CardIo.TShutterState.ShutterIsOpen Then Exit Sub
        ' The weather object must allow opening. Otherwise the clouds error is set and nothing
        ' moves.
        If Not myDome.m_Weather.AllowOpenShutter Then
            myDome.DriverError.ErrorNum = CardIo.TErrorType.eCantOpenShutterBecauseOfClouds
            Exit Sub
        End If

        If My.Settings.Def_Shutter_Open_Only_If_Telescope_is_Parked Then
            If myDome.Global_Telescope Is Nothing Then
                myDome.DriverError.ErrorNum = CardIo.TErrorType.eTelescopeIsNotParked
                Exit Sub
            Else
                If myDome.Global_Telescope.AtPark Then
                Else
                    myDome.DriverError.ErrorNum = CardIo.TErrorType.eTelescopeIsNotParked
                    Exit Sub
                End If
            End If
        End If

        st_Ascom_Shutter_Open_InProgress = True
        'Check If everything is ok befor shutter open
        Disable_Sync_Modes_Top()
        Select Case Shutter_Selector
            Case 1
                ExecuteScript_PreSet("Before Shutter 1 Open")
            Case 2
                ExecuteScript_PreSet("Before Shutter 2 Open")
        End Select
        FindHome_And_Wait_For_Shutter_Link()
        If myDome.DriverError.ErrorNum = CardIo.TErrorType.eShutterPowerSupplyNotConnected Then
            'All data is saved reset relay and exit
            myDome.DriverError.ErrorNum = myDome.NO_ERROR
            st_Ascom_Shutter_Open_InProgress = False
            Exit Sub
        End If
        Select Case Shutter_Selector
            Case 1
                myDome.timeCounter_Shutter_1_Start_Move = Now()
            Case 2
                myDome.timeCounter_Shutter_2_Start_Move = Now()
        End Select
        If Get_Shutter_State(Shutter_Selector) = CardIo.TShutterState.ShutterIsClose Or Get_Shutter_State(Shutter_Selector) = CardIo.TShutterState.ShutterIsOpen Then
            Select Case Shutter_Selector
                Case 1
                    myDome.Check_Shutter_1_StartTime = True
                Case 2
                    myDome.Check_Shutter_2_StartTime = True
            End Select
        End If
        Select Case Shutter_Selector
            Case 1
                myDome.Check_Shutter_1_MoveTime = True
            Case 2
                myDome.Check_Shutter_2_MoveTime = True
        End Select

        ' Waits first for opening or open, then for open or stopped, before the checks are
        ' disarmed and the stop is sent.
        Shutter_Open(Shutter_Selector)
        Wait_For_Shutter_State(Shutter_Selector, CardIo.TShutterState.ShutterIsOpening, CardIo.TShutterState.ShutterIsOpen, CardIo.TShutterState.ShutterIsOpening)
        Wait_For_Shutter_State(Shutter_Selector, CardIo.TShutterState.ShutterIsOpen, CardIo.TShutterState.ShutterStop, CardIo.TShutterState.ShutterStop)
        Select Case Shutter_Selector
            Case 1
                myDome.Check_Shutter_1_MoveTime = False
                myDome.Check_Shutter_1_StartTime = False
            Case 2
                myDome.Check_Shutter_2_MoveTime = False
                myDome.Check_Shutter_2_StartTime = False
        End Select
        Shutter_Stop(Shutter_Selector)
        Select Case Shutter_Selector
            Case 1
                ExecuteScript_PreSet("After Shutter 1 Open")
            Case 2
                ExecuteScript_PreSet("After Shutter 2 Open")
        End Select
        st_Ascom_Shutter_Open_InProgress = False
    End Sub

    ''' <summary>
    ''' Stops one shutter. It disarms its timing checks, clears both errors, sends the stop and
    ''' waits for ShutterStop or either limit.
    ''' </summary>
    Sub myDomeShutter_Stop_Top(ByVal Shutter_Selector As Byte)
        st_Ascom_Shutter_Stop_InProgress = True
        Select Case Shutter_Selector
            Case 1
                myDome.Check_Shutter_1_StartTime = False
                myDome.Check_Shutter_1_MoveTime = False
            Case 2
                myDome.Check_Shutter_2_StartTime = False
                myDome.Check_Shutter_2_MoveTime = False
        End Select
        myDome.DriverError.ErrorNum = myDome.NO_ERROR
        myDome.CardError.ErrorNum = myDome.NO_ERROR
        Shutter_Stop(Shutter_Selector)
        Wait_For_Shutter_State(Shutter_Selector, CardIo.TShutterState.ShutterStop, CardIo.TShutterState.ShutterIsClose, CardIo.TShutterState.ShutterIsOpen)

        st_Ascom_Shutter_Stop_InProgress = False
    End Sub

    ''' <summary>
    ''' The shutter position in degrees, rounded to a whole number. An unknown selector gives 0.
    ''' </summary>
    Private Function GetCurrentShutterAngle(ByVal Shutter_Selector As Byte) As Long
        Dim CurrentChutterAngle As Long = 0
        Select Case Shutter_Selector
            Case 1
                CurrentChutterAngle = CLng(Math.Round(myDome.card.Shutter_1_Degrees_Position, 0))
            Case 2
                CurrentChutterAngle = CLng(Math.Round(myDome.card.Shutter_2_Degrees_Position, 0))
        End Select
        Return CurrentChutterAngle
    End Function

    ''' <summary>
    ''' Moves a shutter to an altitude. The log entry and DomeAction are set first, then the target
    ''' is rounded to whole degrees and compared with the current position.
    ''' </summary>
    Sub myDomeShutter_GoTo_Angle_Top(ByVal Shutter_Selector As Byte, ByVal GoTo_ShutterAngle As Double)
        Select Case Shutter_Selector
            Case 1
                myDome.log.AddToLog(CardIo.TAction.Shutter_1_GoToAlt, myDome.DomeAzCounter, "Shutter 1 GoTo Alt.: " & GoTo_ShutterAngle)
                myDome.DomeAction = CardIo.TAction.Shutter_1_GoToAlt
            Case 2
                myDome.log.AddToLog(CardIo.TAction.Shutter_2_GoToAlt, myDome.DomeAzCounter, "Shutter 2 GoTo Alt.: " & GoTo_ShutterAngle)
                myDome.DomeAction = CardIo.TAction.Shutter_2_GoToAlt
        End Select

        st_Ascom_Shutter_SlewToAlt_InProgress = True
        ' At 30 degrees, a target of 45.4 rounds to 45, so the shutter opens until it reads 45 or
        ' more.
        GoTo_ShutterAngle = Math.Round(My_CDbl(GoTo_ShutterAngle), 0)
        Dim CurrentChutterAngle As Long
        CurrentChutterAngle = GetCurrentShutterAngle(Shutter_Selector)
        ' A target equal to the current angle ends the call without any move.
        If GoTo_ShutterAngle = CurrentChutterAngle Then
            st_Ascom_Shutter_SlewToAlt_InProgress = False
            Exit Sub
        End If

        If GoTo_ShutterAngle > CurrentChutterAngle Then
            'Move shutter to open direction
            FindHome_And_Wait_For_Shutter_Link()
            Shutter_Open(Shutter_Selector)
            Wait_For_Shutter_State(Shutter_Selector, CardIo.TShutterState.ShutterIsOpening, CardIo.TShutterState.ShutterIsOpen, CardIo.TShutterState.ShutterIsOpening)

            ' This loop polls with no pause. It ends when the angle is reached, or returns at once
            ' when the card reports ShutterStop, and then no further stop is sent.
            While (Not (CurrentChutterAngle >= GoTo_ShutterAngle))
                CurrentChutterAngle = GetCurrentShutterAngle(Shutter_Selector)
                If (Get_Shutter_State(Shutter_Selector) = CardIo.TShutterState.ShutterStop) Then
                    st_Ascom_Shutter_SlewToAlt_InProgress = False
                    Exit Sub
                End If
            End While

        End If

        ' The close direction mirrors the open branch and stops polling at the target or lower.
        If GoTo_ShutterAngle < CurrentChutterAngle Then
            'Move shutter to close direction
            FindHome_And_Wait_For_Shutter_Link()
            Shutter_Close(Shutter_Selector)
            Wait_For_Shutter_State(Shutter_Selector, CardIo.TShutterState.ShutterIsClosing, CardIo.TShutterState.ShutterIsClose, CardIo.TShutterState.ShutterIsClose)

            While (Not (CurrentChutterAngle <= GoTo_ShutterAngle))
                CurrentChutterAngle = GetCurrentShutterAngle(Shutter_Selector)
                If Get_Shutter_State(Shutter_Selector) = CardIo.TShutterState.ShutterStop Then
                    st_Ascom_Shutter_SlewToAlt_InProgress = False
                    Exit Sub
                End If
            End While

        End If
        ' Reaching the target sends a full shutter stop, which clears errors and waits for a
        ' stopped or limit state.
        myDomeShutter_Stop_Top(Shutter_Selector)
        Wait_For_Shutter_State(Shutter_Selector, CardIo.TShutterState.ShutterStop, CardIo.TShutterState.ShutterIsClose, CardIo.TShutterState.ShutterIsOpen)
        st_Ascom_Shutter_SlewToAlt_InProgress = False
    End Sub

    ''' <summary>
    ''' Stops the dome once. It also clears the shutter open, close and slew flags, so those
    ''' commands can be issued again and Wait_For_Not_Shutter_Command_In_Progres can end.
    ''' </summary>
    Sub Ascom_Dome_Stop_Top()
        If st_Ascom_Dome_Stop_InProgress Then Exit Sub
        st_Ascom_Dome_Stop_InProgress = True
        MyDome_Stop_Top()
        st_Ascom_Dome_Stop_InProgress = False
        st_Ascom_Shutter_Close_InProgress = False
        st_Ascom_Shutter_Open_InProgress = False
        st_Ascom_Shutter_SlewToAlt_InProgress = False
    End Sub

    Sub Ascom_Shutter_Stop_Top()
        If st_Ascom_Shutter_Stop_InProgress Then Exit Sub
        st_Ascom_Shutter_Stop_InProgress = True
        ' Stops shutter 1, and shutter 2 too when two shutters are configured, waiting for each to
        ' report ShutterStop, or its closed or open limit when it stands there.
        st_Ascom_Shutter_Open_InProgress = False
        ' The open and close flags are cleared before stopping so that those commands are not
        ' blocked after the stop.
        st_Ascom_Shutter_Close_InProgress = False
        If My.Settings.Def_Use_Two_Shutters = False Then
            myDomeShutter_Stop_Top(1)
            Wait_For_Shutter_State(1, CardIo.TShutterState.ShutterStop, CardIo.TShutterState.ShutterIsClose, CardIo.TShutterState.ShutterIsOpen)
        Else
            myDomeShutter_Stop_Top(1)
            Wait_For_Shutter_State(1, CardIo.TShutterState.ShutterStop, CardIo.TShutterState.ShutterIsClose, CardIo.TShutterState.ShutterIsOpen)
            myDomeShutter_Stop_Top(2)
            Wait_For_Shutter_State(2, CardIo.TShutterState.ShutterStop, CardIo.TShutterState.ShutterIsClose, CardIo.TShutterState.ShutterIsOpen)
        End If
        st_Ascom_Shutter_Stop_InProgress = False
    End Sub

    ''' <summary>
    ''' Opens the shutters for ASCOM. It clears the last driver error, sets Mode and does nothing
    ''' while the main form is missing.
    ''' </summary>
    Sub Ascom_Shutter_Open_Top()
        If st_Ascom_Shutter_Open_InProgress Then Exit Sub
        myDome.DriverError.ErrorNum = myDome.NO_ERROR ' Clear previouse errors
        st_Ascom_Shutter_Open_InProgress = True
        myDome.Mode = CardIo.TAction.Shutter_Ascom_Open
        If Not (myDome.MiveViaMainForm Is Nothing) Then
            If My.Settings.Def_Use_Two_Shutters = False Then
                myDomeShutter_Open_Top(1)
            Else
                ' With two shutters, the two sequence settings decide which opens first and which
                ' second. A value other than 1 or 2 skips that slot. Naming the same shutter twice
                ' makes the second call return at once if the first one opened it.
                Select Case My.Settings.Def_Shutter_Sequence_Open_1
                    Case 1 : myDomeShutter_Open_Top(1)
                    Case 2 : myDomeShutter_Open_Top(2)
                End Select
                Select Case My.Settings.Def_Shutter_Sequence_Open_2
                    Case 1 : myDomeShutter_Open_Top(1)
                    Case 2 : myDomeShutter_Open_Top(2)
                End Select
            End If
        End If
        st_Ascom_Shutter_Open_InProgress = False
    End Sub

    ''' <summary>
    ''' Closes the shutters for ASCOM. It works like opening but needs no main form.
    ''' </summary>
    Sub Ascom_Shutter_Close_Top()
        If st_Ascom_Shutter_Close_InProgress Then Exit Sub
        myDome.DriverError.ErrorNum = myDome.NO_ERROR ' Clear current error
        st_Ascom_Shutter_Close_InProgress = True
        myDome.Mode = CardIo.TAction.Shutter_Ascom_Close
        If My.Settings.Def_Use_Two_Shutters = False Then
            myDomeShutter_Close_Top(1)
        Else
            ' The close sequence settings are separate from the open ones, so the order can differ
            ' between opening and closing.
            Select Case My.Settings.Def_Shutter_Sequence_Close_1
                Case 1 : myDomeShutter_Close_Top(1)
                Case 2 : myDomeShutter_Close_Top(2)
            End Select
            Select Case My.Settings.Def_Shutter_Sequence_Close_2
                Case 1 : myDomeShutter_Close_Top(1)
                Case 2 : myDomeShutter_Close_Top(2)
            End Select
        End If

        st_Ascom_Shutter_Close_InProgress = False
    End Sub

    ''' <summary>
    ''' Zeroes the rotation counter in the settings and on the card, then reads the card's value
    ''' back so the driver holds what the card reports.
    ''' </summary>
    Sub Reset_DerotateCounter_Top()
        If MiveViaUSB_cardExists_Top(myDome.card) = False Then Exit Sub
        My.Settings.Def_Dome_Counter_Rotate = 0
        myDome.card.CardRotateCounter_Reset()
        myDome.DomeRotateCounter = 0
        myDome.DomeRotateCounter = myDome.card.CardRotateCounter_Read
        'Rotate Counter
    End Sub

    ''' <summary>
    ''' Zeroes the azimuth counter in the settings, on the card input chosen by the sensor-role
    ''' setting, and in the driver.
    ''' </summary>
    Sub Reset_DomeCounter_Top()
        If MiveViaUSB_cardExists_Top(myDome.card) = False Then Exit Sub
        'Dome Counter
        My.Settings.Def_Dome_Counter_Az = 0
        myDome.card.CardResetCounter(My.Settings.Def_Sensor_Role_Number_01_Az_Counter)
        myDome.DomeAzCounter = 0
    End Sub

    ''' <summary>
    ''' Shows a countdown window with the message. The label shows the seconds left, refreshed about
    ''' once a second, and the window closes when the time is up.
    ''' </summary>
    Sub MyMessageWindow(ByVal MessageTXT As String, ByVal MessageTime As String)
        Dim CounterTmp As Long
        Dim Message_Form_Now As New Message_Form
        Message_Form_Now.Label_Info.Text = MessageTXT
        Message_Form_Now.Label_Counter.Text = MessageTime
        Message_Form_Now.Show()
        Dim MessageTimeDuration As Double = My_CDbl(MessageTime)
        ' A duration of 0, or text that does not parse, gives 5 seconds. "3" shows 3, 2 and 1, and
        ' the window closes once 3 whole seconds have passed.
        If MessageTimeDuration = 0 Then MessageTimeDuration = 5
        Dim MessageStart_Now = Now()

        CounterTmp = 0
        While (CounterTmp < MessageTimeDuration)
            CounterTmp = DateDiff(DateInterval.Second, MessageStart_Now, Now)
            Message_Form_Now.Label_Counter.Text = MessageTimeDuration - CounterTmp
            Pause_Soft(1000)
            Message_Form_Now.Refresh()
        End While
        Message_Form_Now.Close()
        Message_Form_Now = Nothing
    End Sub

    ''' <summary>
    ''' Queues a Wait command with the milliseconds as its first parameter, so the delay happens in
    ''' command order and not here.
    ''' </summary>
    Sub MyDome_Wait_Top(ByVal DomeWaitForMiliseconds As Long)
        DomeAction_List_Add_Command(CardIo.TAction.Wait, DomeWaitForMiliseconds, 0)
    End Sub

    ''' <summary>
    ''' Waits in 1 s steps while any of the four shutter flags is set, after a first pause of 150
    ''' ms.
    ''' </summary>
    Sub Wait_For_Not_Shutter_Command_In_Progres()
        Pause_Soft(150)
        ' A DoNothing ends the wait early, even while a shutter flag is still set.
        While st_Ascom_Shutter_Close_InProgress Or st_Ascom_Shutter_Open_InProgress Or st_Ascom_Shutter_Stop_InProgress Or st_Ascom_Shutter_SlewToAlt_InProgress
            If myDome.DomeAction = CardIo.TAction.DomeDoNothing Then Exit Sub
            Pause_Soft(1000)
        End While

    End Sub

    ''' <summary>
    ''' Turns a script's shutter command into a queued action. The command is matched without regard
    ''' to case, and an unknown command or selector queues nothing.
    ''' </summary>
    Sub myDomeShutter_Top_For_Scripts(ByVal ShutterSelector As Byte, ByVal command As String, ByVal parameter As String, ByVal ScriptInfo As String)
        Select Case command.ToUpper
            Case "OPEN"
                If ShutterSelector = 1 Then
                    ' Only OPEN passes the script tag on. The other commands are queued without
                    ' it.
                    DomeAction_List_Add_Command(CardIo.TAction.Shutter_1_Open, 0, 0, ScriptInfo)
                End If
                If ShutterSelector = 2 Then
                    DomeAction_List_Add_Command(CardIo.TAction.Shutter_2_Open, 0, 0, ScriptInfo)
                End If
            Case "CLOSE"
                If ShutterSelector = 1 Then
                    DomeAction_List_Add_Command(CardIo.TAction.Shutter_1_Close, 0, 0)
                End If
                If ShutterSelector = 2 Then
                    DomeAction_List_Add_Command(CardIo.TAction.Shutter_2_Close, 0, 0)
                End If
            Case "STOP"
                If ShutterSelector = 1 Then
                    DomeAction_List_Add_Command(CardIo.TAction.Shutter_1_Stop, 0, 0)
                End If
                If ShutterSelector = 2 Then
                    DomeAction_List_Add_Command(CardIo.TAction.Shutter_2_Stop, 0, 0)
                End If
            Case "GOTOALTITUDE"
                If ShutterSelector = 1 Then
                    ' The altitude text goes through My_CDbl and is stored as the first parameter
                    ' of the queued command.
                    DomeAction_List_Add_Command(CardIo.TAction.Shutter_1_GoToAlt, My_CDbl(parameter), 0)
                End If
                If ShutterSelector = 2 Then
                    DomeAction_List_Add_Command(CardIo.TAction.Shutter_2_GoToAlt, My_CDbl(parameter), 0)
                End If

        End Select
    End Sub

    Sub ExecuteScript(ByVal ScriptName As String)
        If MiveViaUSB_cardExists_Top(myDome.card) = False Then Exit Sub
        ' Each call creates a new script processor and loads the named script into it.
        Dim x As New DomeScriptProcesor
        x.ScriptLoad(ScriptName, x)

        ' Nothing runs or is logged unless the script file exists and is not empty after loading. A missing card
        ' skips the script silently.
        If x.ScriptExists(ScriptName) Then
            myDome.log.AddToLog(CardIo.TAction.Script_Execution, myDome.DomeAzCounter, ScriptName + " - Start")
            If MiveViaUSB_cardExists_Top(myDome.card) = False Then Exit Sub
            x.RunScript(x)
            myDome.log.AddToLog(CardIo.TAction.Script_Execution, myDome.DomeAzCounter, ScriptName + " - End")
        End If
        x = Nothing  'remove the object from memory

    End Sub

    ''' <summary>
    ''' Forwards to ExecuteScript, with the same card check.
    ''' </summary>
    Sub ExecuteScript_PreSet(ByVal ScriptName As String)
        ExecuteScript(ScriptName)
    End Sub

    ''' <summary>
    ''' Telescope tasks controls
    ''' </summary>
    ''' <remarks></remarks>

    Sub Telescope_Action_List_Add_Command(ByVal command As myDome.Telescope_Cmd, ByVal ra As Double, ByVal dec As Double, ByVal alt As Double, ByVal az As Double, ByVal ScriptInfo As String)
        ' Appends a telescope command with its coordinates and script tag to the shared telescope
        ' action list.
        Dim TelescopeAction_New As New myDome.TTelescopeAction
        TelescopeAction_New.telescope_action_command = command
        TelescopeAction_New.ra = ra
        TelescopeAction_New.dec = dec
        TelescopeAction_New.alt = alt
        TelescopeAction_New.az = az
        TelescopeAction_New.ScriptInfo = ScriptInfo
        myDome.Telescope_Action_List.Add(TelescopeAction_New)
    End Sub

    'OLD code will depricated
    Sub Global_Telescope_Wait_For_State(ByVal Telescop_State_Selector As myDome.Telescope_Cmd, ByVal MaxLoopTime As Integer)
        ' Polls the telescope about every 100 ms, refreshing its status each time, until the
        ' condition holds, MaxLoopTime whole seconds have passed or the shared telescope object is
        ' replaced. The caller is not told which of these ended the wait.
        If myDome.Global_Telescope Is Nothing Then Exit Sub
        ' The window drops a telescope that reports not connected; the wait then ends.
        Dim scope As Class_Telescope = myDome.Global_Telescope

        Dim GotIt As Boolean = False
        Dim LoopStart As DateTime = Now()
        Dim LoopCounter As Integer = 0
        ' The status is refreshed once before the loop, so the first check does not see stale
        ' values.
        scope.Get_Telescope_Status()
        Pause_Soft(100)
        While GotIt = False And LoopCounter < MaxLoopTime And myDome.Global_Telescope Is scope
            LoopCounter = DateDiff(DateInterval.Second, LoopStart, Now)

            Select Case Telescop_State_Selector

                Case myDome.Telescope_Cmd.Connect
                    GotIt = scope.Connect

                Case myDome.Telescope_Cmd.Disconnect
                    GotIt = Not scope.Connect

                Case myDome.Telescope_Cmd.Park
                    GotIt = scope.AtPark

                Case myDome.Telescope_Cmd.Unpark
                    GotIt = Not scope.AtPark

                Case myDome.Telescope_Cmd.Wait_For_Start_Slewing
                    GotIt = scope.Slewing

                Case myDome.Telescope_Cmd.Wait_For_Stop_Slewing
                    GotIt = Not scope.Slewing

                Case myDome.Telescope_Cmd.Wait_For_Operations_Finish
                    ' Operations are finished when the telescope action list is empty and the
                    ' current telescope command is DoNothing.
                    GotIt = (myDome.Telescope_Action_List.Count = 0) And (myDome.Telescope_Action_Command = myDome.Telescope_Cmd.DoNothing)

            End Select
            scope.Get_Telescope_Status()
            Pause_Soft(100)
        End While
    End Sub

    Sub Global_Telescope_Wait_For_Connect()
        Global_Telescope_Wait_For_State(myDome.Telescope_Cmd.Connect, 60)
    End Sub

    Sub Global_Telescope_Wait_For_disConnect()
        Global_Telescope_Wait_For_State(myDome.Telescope_Cmd.Disconnect, 60)
    End Sub

    Sub Global_Telescope_Wait_For_Park()
        Global_Telescope_Wait_For_State(myDome.Telescope_Cmd.Park, 60)
    End Sub

    Sub Global_Telescope_Wait_For_UnPark()
        Global_Telescope_Wait_For_State(myDome.Telescope_Cmd.Unpark, 60)
    End Sub

    Sub Global_Telescope_Wait_For_Start_Slewing()
        Global_Telescope_Wait_For_State(myDome.Telescope_Cmd.Wait_For_Start_Slewing, 10)
    End Sub

    Sub Global_Telescope_Wait_For_Stop_Slewing()
        Global_Telescope_Wait_For_State(myDome.Telescope_Cmd.Wait_For_Stop_Slewing, 120)
    End Sub

    Sub Global_Telescope_Wait_For_Operations_Finish(ByVal maxWaitTime As Integer)
        ' A limit of 0 means the default of 120 seconds.
        If maxWaitTime = 0 Then maxWaitTime = 120
        Global_Telescope_Wait_For_State(myDome.Telescope_Cmd.Wait_For_Operations_Finish, maxWaitTime)
    End Sub

    ''' <summary>
    ''' Creates the telescope from the type setting only when none exists. If the constructor
    ''' throws, the shared reference stays Nothing.
    ''' </summary>
    Sub Global_Telescope_Init()
        Try
            If (myDome.Global_Telescope Is Nothing) Then
                myDome.Global_Telescope = New Class_Telescope(My.Settings.Def_Telescope_Type)
            End If
        Catch ex As Exception
            myDome.Global_Telescope = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' An existing telescope object, connected or not, is left as it is, so this connects only a
    ''' newly created one.
    ''' </summary>
    Sub Global_Telescope_Connect()
        If myDome.Global_Telescope IsNot Nothing Then Exit Sub
        Global_Telescope_Init()
        If myDome.Global_Telescope Is Nothing Then Exit Sub
        myDome.Global_Telescope.Connect = True
    End Sub

    ''' <summary>
    ''' Disconnects and drops the object, so the next connect builds a new telescope.
    ''' </summary>
    Sub Global_Telescope_DisConnect()
        If Not (myDome.Global_Telescope Is Nothing) Then
            myDome.Global_Telescope.Connect = False
            myDome.Global_Telescope = Nothing
        End If
    End Sub

    ''' <summary>
    ''' The park, home, slew and rate helpers below all do nothing when there is no telescope.
    ''' </summary>
    Sub Global_Telescope_Park_On()
        If myDome.Global_Telescope Is Nothing Then Exit Sub
        myDome.Global_Telescope.Park = True
    End Sub

    Sub Global_Telescope_Park_Off()
        If myDome.Global_Telescope Is Nothing Then Exit Sub
        myDome.Global_Telescope.Park = False
    End Sub

    Sub Global_Telescope_Home()
        If myDome.Global_Telescope Is Nothing Then Exit Sub
        myDome.Global_Telescope.FindHome()
    End Sub

    Sub Global_Telescope_GoTo_AltAz(ByVal alt As Double, ByVal az As Double, ByVal sync As Boolean)
        If myDome.Global_Telescope Is Nothing Then Exit Sub
        myDome.Global_Telescope.Slew_To_AltAz(alt, az, sync)
    End Sub

    Sub Global_Telescope_GoTo_RaDec(ByVal ra As Double, ByVal dec As Double, ByVal sync As Boolean)
        If myDome.Global_Telescope Is Nothing Then Exit Sub
        myDome.Global_Telescope.Slew_To_RaDec(ra, dec, sync)
    End Sub

    Sub Global_Telescope_SetRates(ByVal ra As Double, ByVal dec As Double)
        If myDome.Global_Telescope Is Nothing Then Exit Sub
        myDome.Global_Telescope.SetRates(ra, dec)
    End Sub

    ''' <summary>
    ''' Relay identities. Their names, from Relay_To_Name, also make up the relay script names.
    ''' </summary>
    Enum Relays
        Unknown_Relay
        ' specifics
        SCOPE
        CCD
        LIGHT
        FAN
        'General toggle
        REL_1
        REL_2
        REL_3
        REL_4
        'Shutter relays
        REL_SHUTTER_1_OPEN
        REL_SHUTTER_1_CLOSE
        REL_SHUTTER_2_OPEN
        REL_SHUTTER_2_CLOSE
        'High current direct electromotor control (> 2.5 A (150W model 4H PM)
        DOME_CW
        DOME_CCW
    End Enum

    ''' <summary>
    ''' Gives each relay its upper-case name, and Unknown_Relay for anything else.
    ''' </summary>
    Function Relay_To_Name(ByVal Relay As Relays) As String
        Relay_To_Name = ""
        Select Case Relay
            Case Relays.CCD : Relay_To_Name = "CCD"
            Case Relays.FAN : Relay_To_Name = "FAN"
            Case Relays.LIGHT : Relay_To_Name = "LIGHT"
            Case Relays.SCOPE : Relay_To_Name = "SCOPE"
            Case Relays.REL_1 : Relay_To_Name = "REL_1"
            Case Relays.REL_2 : Relay_To_Name = "REL_2"
            Case Relays.REL_3 : Relay_To_Name = "REL_3"
            Case Relays.REL_4 : Relay_To_Name = "REL_4"
            Case Relays.REL_SHUTTER_1_CLOSE : Relay_To_Name = "REL_SHUTTER_1_CLOSE"
            Case Relays.REL_SHUTTER_1_OPEN : Relay_To_Name = "REL_SHUTTER_1_OPEN"
            Case Relays.REL_SHUTTER_2_CLOSE : Relay_To_Name = "REL_SHUTTER_2_CLOSE"
            Case Relays.REL_SHUTTER_2_OPEN : Relay_To_Name = "REL_SHUTTER_2_OPEN"
            Case Relays.DOME_CW : Relay_To_Name = "DOME_CW"
            Case Relays.DOME_CCW : Relay_To_Name = "DOME_CCW"
            Case Else : Relay_To_Name = "Unknown_Relay"
        End Select
    End Function

    ''' <summary>
    ''' The reverse mapping, not case sensitive, so "fan" gives FAN and unknown text gives
    ''' Unknown_Relay. Names from Relay_To_Name come back as the same relay.
    ''' </summary>
    Function Relay_Name_To_Relay(ByVal Name As String) As Relays
        Relay_Name_To_Relay = Relays.Unknown_Relay
        Select Case Name.ToUpper
            Case "CCD" : Relay_Name_To_Relay = Relays.CCD
            Case "FAN" : Relay_Name_To_Relay = Relays.FAN
            Case "LIGHT" : Relay_Name_To_Relay = Relays.LIGHT
            Case "SCOPE" : Relay_Name_To_Relay = Relays.SCOPE
            Case "REL_1" : Relay_Name_To_Relay = Relays.REL_1
            Case "REL_2" : Relay_Name_To_Relay = Relays.REL_2
            Case "REL_3" : Relay_Name_To_Relay = Relays.REL_3
            Case "REL_4" : Relay_Name_To_Relay = Relays.REL_4
            Case "REL_SHUTTER_1_CLOSE" : Relay_Name_To_Relay = Relays.REL_SHUTTER_1_CLOSE
            Case "REL_SHUTTER_1_OPEN" : Relay_Name_To_Relay = Relays.REL_SHUTTER_1_OPEN
            Case "REL_SHUTTER_2_CLOSE" : Relay_Name_To_Relay = Relays.REL_SHUTTER_2_CLOSE
            Case "REL_SHUTTER_2_OPEN" : Relay_Name_To_Relay = Relays.REL_SHUTTER_2_OPEN
            Case "DOME_CW" : Relay_Name_To_Relay = Relays.DOME_CW
            Case "DOME_CCW" : Relay_Name_To_Relay = Relays.DOME_CCW
            Case Else : Relay_Name_To_Relay = Relays.Unknown_Relay
        End Select
    End Function

    ''' <summary>
    ''' Maps a relay and state to the action used for logging. The dome relays map to the rotate and
    ''' stop actions. Indeterminate or Unknown_Relay gives DomeDoNothing.
    ''' </summary>
    Function Relays_To_Dome_Action(ByVal Relay As Relays, ByVal state As CheckState) As CardIo.TAction
        'Convert relays name to on off
        Relays_To_Dome_Action = CardIo.TAction.DomeDoNothing

        Select Case Relay
            Case Relays.CCD
                If state = CheckState.Checked Then Relays_To_Dome_Action = CardIo.TAction.Relay_CCD_On
                If state = CheckState.Unchecked Then Relays_To_Dome_Action = CardIo.TAction.Relay_CCD_Off
            Case Relays.FAN
                If state = CheckState.Checked Then Relays_To_Dome_Action = CardIo.TAction.Relay_Fan_On
                If state = CheckState.Unchecked Then Relays_To_Dome_Action = CardIo.TAction.Relay_Fan_Off
            Case Relays.LIGHT
                If state = CheckState.Checked Then Relays_To_Dome_Action = CardIo.TAction.Relay_Light_On
                If state = CheckState.Unchecked Then Relays_To_Dome_Action = CardIo.TAction.Relay_Light_Off
            Case Relays.SCOPE
                If state = CheckState.Checked Then Relays_To_Dome_Action = CardIo.TAction.Relay_Telescope_On
                If state = CheckState.Unchecked Then Relays_To_Dome_Action = CardIo.TAction.Relay_Telescope_Off

            Case Relays.REL_1
                If state = CheckState.Checked Then Relays_To_Dome_Action = CardIo.TAction.Relay_Rel_1_On
                If state = CheckState.Unchecked Then Relays_To_Dome_Action = CardIo.TAction.Relay_Rel_1_Off
            Case Relays.REL_2
                If state = CheckState.Checked Then Relays_To_Dome_Action = CardIo.TAction.Relay_Rel_2_On
                If state = CheckState.Unchecked Then Relays_To_Dome_Action = CardIo.TAction.Relay_Rel_2_Off
            Case Relays.REL_3
                If state = CheckState.Checked Then Relays_To_Dome_Action = CardIo.TAction.Relay_Rel_3_On
                If state = CheckState.Unchecked Then Relays_To_Dome_Action = CardIo.TAction.Relay_Rel_3_Off
            Case Relays.REL_4
                If state = CheckState.Checked Then Relays_To_Dome_Action = CardIo.TAction.Relay_Rel_4_On
                If state = CheckState.Unchecked Then Relays_To_Dome_Action = CardIo.TAction.Relay_Rel_4_Off

            Case Relays.REL_SHUTTER_1_CLOSE
                If state = CheckState.Checked Then Relays_To_Dome_Action = CardIo.TAction.Relay_Shutter_1_Close_On
                If state = CheckState.Unchecked Then Relays_To_Dome_Action = CardIo.TAction.Relay_Shutter_1_Close_Off
            Case Relays.REL_SHUTTER_1_OPEN
                If state = CheckState.Checked Then Relays_To_Dome_Action = CardIo.TAction.Relay_Shutter_1_Open_On
                If state = CheckState.Unchecked Then Relays_To_Dome_Action = CardIo.TAction.Relay_Shutter_1_Open_Off
            Case Relays.REL_SHUTTER_2_CLOSE
                If state = CheckState.Checked Then Relays_To_Dome_Action = CardIo.TAction.Relay_Shutter_2_Close_On
                If state = CheckState.Unchecked Then Relays_To_Dome_Action = CardIo.TAction.Relay_Shutter_2_Close_Off
            Case Relays.REL_SHUTTER_2_OPEN
                If state = CheckState.Checked Then Relays_To_Dome_Action = CardIo.TAction.Relay_Shutter_2_Open_On
                If state = CheckState.Unchecked Then Relays_To_Dome_Action = CardIo.TAction.Relay_Shutter_2_Open_Off

            Case Relays.DOME_CW
                If state = CheckState.Checked Then Relays_To_Dome_Action = CardIo.TAction.DomeRotateCW
                If state = CheckState.Unchecked Then Relays_To_Dome_Action = CardIo.TAction.DomeStop
            Case Relays.DOME_CCW
                If state = CheckState.Checked Then Relays_To_Dome_Action = CardIo.TAction.DomeRotateCCW
                If state = CheckState.Unchecked Then Relays_To_Dome_Action = CardIo.TAction.DomeStop
        End Select


    End Function
    ''' <summary>
    ''' Builds a script name from the relay name, a state suffix and a phase suffix. SCOPE, Checked
    ''' and "PRE" give "SCOPE_ON_PRE".
    ''' </summary>
    Function Relay_To_Script_Name(ByVal Relay As Relays, ByVal State As CheckState, ByVal Pre_Post As String) As String
        Relay_To_Script_Name = Relay_To_Name(Relay)
        Select Case State
            Case CheckState.Checked : Relay_To_Script_Name = Relay_To_Script_Name & "_ON"
            Case CheckState.Unchecked : Relay_To_Script_Name = Relay_To_Script_Name & "_OFF"
            Case CheckState.Indeterminate : Relay_To_Script_Name = Relay_To_Script_Name & "_UNKNOWN"
        End Select
        ' The phase text is compared case-sensitively. Any value other than "PRE" or "POST" adds
        ' nothing.
        Select Case Pre_Post
            Case "" : Relay_To_Script_Name = Relay_To_Script_Name & ""
            Case "PRE" : Relay_To_Script_Name = Relay_To_Script_Name & "_PRE"
            Case "POST" : Relay_To_Script_Name = Relay_To_Script_Name & "_POST"
        End Select
    End Function
    ''' <summary>
    ''' Switches a relay in a fixed order: the PRE script runs, the card action is queued, the
    ''' telescope is handled, the POST script runs and a log entry is made.
    ''' </summary>
    Sub Relay_Set_State(ByVal Relay As Relays, ByVal State As CheckState, Optional ByVal ScriptInfo As String = "")

        'checking state to do operations only if state changed
        Dim tmpState As CheckState = Relay_Get_State(Relay)

        Dim ThisScriptName As String
        'Run pre controll relay change script
        ThisScriptName = Relay_To_Script_Name(Relay, State, "PRE")
        ' The PRE and POST scripts are looked up by name, so a relay without such scripts is
        ' simply switched.
        ExecuteScript_PreSet(ThisScriptName)
        Card_Relay_Set_State(Relay, State, ScriptInfo)

        ' Switching the scope relay off queues a telescope disconnect and wait. Switching it on,
        ' with the init setting on, blocks for the wake-up pause (setting × 1000 ms) before
        ' queueing a connect and wait.
        If (Relay = Relays.SCOPE) Then
            ' scope off
            If (State = CheckState.Unchecked) AndAlso Not (myDome.Global_Telescope Is Nothing) Then
                Telescope_Action_List_Add_Command(myDome.Telescope_Cmd.Disconnect, 0, 0, 0, 0, "Telescope_Relay_Set_State")
                Telescope_Action_List_Add_Command(myDome.Telescope_Cmd.Wait_For_DisConnect, 0, 0, 0, 0, "Telescope_Relay_Set_State")
            End If
            'scope on, init, connect
            If (State = CheckState.Checked) Then
                If My.Settings.Def_Telescope_Init_After_Power_It_On Then
                    Pause_Soft(My.Settings.Def_TelescopeWakeUpPause * 1000)
                    Telescope_Action_List_Add_Command(myDome.Telescope_Cmd.Connect, 0, 0, 0, 0, "ASCOM_Interface")
                    Telescope_Action_List_Add_Command(myDome.Telescope_Cmd.Wait_For_Connect, 0, 0, 0, 0, "ASCOM_Interface")
                End If
            End If
        End If
        ' Execute Rele changed script
        ThisScriptName = Relay_To_Script_Name(Relay, State, "POST")
        ExecuteScript_PreSet(ThisScriptName)

        ' The log entry carries the POST script name as its text.
        myDome.log.AddToLog(Relays_To_Dome_Action(Relay, State), myDome.DomeAzCounter, ThisScriptName)
    End Sub

    ''' <summary>
    ''' Queues the card action for a relay and state. Indeterminate queues nothing.
    ''' </summary>
    Sub Card_Relay_Set_State(ByVal Relay As Relays, ByVal state As CheckState, Optional ByVal ScriptInfo As String = "")

        Select Case Relay

            Case Dome_TopLevel_Command.Relays.SCOPE
                If state = CheckState.Checked Then DomeAction_List_Add_Command(CardIo.TAction.Relay_Telescope_On, 0, 0, ScriptInfo)
                If state = CheckState.Unchecked Then DomeAction_List_Add_Command(CardIo.TAction.Relay_Telescope_Off, 0, 0, ScriptInfo)
            Case Dome_TopLevel_Command.Relays.CCD
                If state = CheckState.Checked Then DomeAction_List_Add_Command(CardIo.TAction.Relay_CCD_On, 0, 0, ScriptInfo)
                If state = CheckState.Unchecked Then DomeAction_List_Add_Command(CardIo.TAction.Relay_CCD_Off, 0, 0, ScriptInfo)

            Case Dome_TopLevel_Command.Relays.LIGHT
                If state = CheckState.Checked Then DomeAction_List_Add_Command(CardIo.TAction.Relay_Light_On, 0, 0, ScriptInfo)
                If state = CheckState.Unchecked Then DomeAction_List_Add_Command(CardIo.TAction.Relay_Light_Off, 0, 0, ScriptInfo)

            Case Dome_TopLevel_Command.Relays.FAN
                If state = CheckState.Checked Then DomeAction_List_Add_Command(CardIo.TAction.Relay_Fan_On, 0, 0, ScriptInfo)
                If state = CheckState.Unchecked Then DomeAction_List_Add_Command(CardIo.TAction.Relay_Fan_Off, 0, 0, ScriptInfo)

            Case Dome_TopLevel_Command.Relays.REL_1
                If state = CheckState.Checked Then DomeAction_List_Add_Command(CardIo.TAction.Relay_Rel_1_On, 0, 0, ScriptInfo)
                If state = CheckState.Unchecked Then DomeAction_List_Add_Command(CardIo.TAction.Relay_Rel_1_Off, 0, 0, ScriptInfo)

            Case Dome_TopLevel_Command.Relays.REL_2
                If state = CheckState.Checked Then DomeAction_List_Add_Command(CardIo.TAction.Relay_Rel_2_On, 0, 0, ScriptInfo)
                If state = CheckState.Unchecked Then DomeAction_List_Add_Command(CardIo.TAction.Relay_Rel_2_Off, 0, 0, ScriptInfo)

            Case Dome_TopLevel_Command.Relays.REL_3
                If state = CheckState.Checked Then DomeAction_List_Add_Command(CardIo.TAction.Relay_Rel_3_On, 0, 0, ScriptInfo)
                If state = CheckState.Unchecked Then DomeAction_List_Add_Command(CardIo.TAction.Relay_Rel_3_Off, 0, 0, ScriptInfo)

            Case Dome_TopLevel_Command.Relays.REL_4
                If state = CheckState.Checked Then DomeAction_List_Add_Command(CardIo.TAction.Relay_Rel_4_On, 0, 0, ScriptInfo)
                If state = CheckState.Unchecked Then DomeAction_List_Add_Command(CardIo.TAction.Relay_Rel_4_Off, 0, 0, ScriptInfo)
                ' REL_4 also writes the card's flag at once, besides queueing the action.
                myDome.card.REL4_OnOff = state

            Case Dome_TopLevel_Command.Relays.REL_SHUTTER_1_OPEN
                If state = CheckState.Checked Then DomeAction_List_Add_Command(CardIo.TAction.Relay_Shutter_1_Open_On, 0, 0, ScriptInfo)
                If state = CheckState.Unchecked Then DomeAction_List_Add_Command(CardIo.TAction.Relay_Shutter_1_Open_Off, 0, 0, ScriptInfo)

            Case Dome_TopLevel_Command.Relays.REL_SHUTTER_1_CLOSE
                If state = CheckState.Checked Then DomeAction_List_Add_Command(CardIo.TAction.Relay_Shutter_1_Close_On, 0, 0, ScriptInfo)
                If state = CheckState.Unchecked Then DomeAction_List_Add_Command(CardIo.TAction.Relay_Shutter_1_Close_Off, 0, 0, ScriptInfo)

            Case Dome_TopLevel_Command.Relays.REL_SHUTTER_2_OPEN
                If state = CheckState.Checked Then DomeAction_List_Add_Command(CardIo.TAction.Relay_Shutter_2_Open_On, 0, 0, ScriptInfo)
                If state = CheckState.Unchecked Then DomeAction_List_Add_Command(CardIo.TAction.Relay_Shutter_2_Open_Off, 0, 0, ScriptInfo)

            Case Dome_TopLevel_Command.Relays.REL_SHUTTER_2_CLOSE
                If state = CheckState.Checked Then DomeAction_List_Add_Command(CardIo.TAction.Relay_Shutter_2_Close_On, 0, 0, ScriptInfo)
                If state = CheckState.Unchecked Then DomeAction_List_Add_Command(CardIo.TAction.Relay_Shutter_2_Close_Off, 0, 0, ScriptInfo)

            Case Dome_TopLevel_Command.Relays.DOME_CW
                If state = CheckState.Checked Then DomeAction_List_Add_Command(CardIo.TAction.Relay_DomeRotate_CW_On, 0, 0, ScriptInfo)
                If state = CheckState.Unchecked Then DomeAction_List_Add_Command(CardIo.TAction.Relay_DomeRotate_CW_Off, 0, 0, ScriptInfo)

            Case Dome_TopLevel_Command.Relays.DOME_CCW
                If state = CheckState.Checked Then DomeAction_List_Add_Command(CardIo.TAction.Relay_DomeRotate_CCW_On, 0, 0, ScriptInfo)
                If state = CheckState.Unchecked Then DomeAction_List_Add_Command(CardIo.TAction.Relay_DomeRotate_CCW_Off, 0, 0, ScriptInfo)
        End Select
    End Sub

    ''' <summary>
    ''' Indeterminate reaches no Return, so the function gives the default, Unchecked.
    ''' </summary>
    Function ToggleCheckstate(ByVal value As CheckState) As CheckState
        If value = CheckState.Checked Then Return CheckState.Unchecked
        If value = CheckState.Unchecked Then Return CheckState.Checked
    End Function

    ''' <summary>
    ''' Toggles a relay through Relay_Set_State with its scripts. A relay reading Indeterminate is
    ''' switched off.
    ''' </summary>
    Sub Relay_Click(ByVal Relay As Relays)
        Dim state As CheckState = Relay_Get_State(Relay)
        state = ToggleCheckstate(state)
        Relay_Set_State(Relay, state)
    End Sub

    ''' <summary>
    ''' "ON", "1" and "-1" switch on. Anything else, including "OFF", "0" and unknown text, switches
    ''' off.
    ''' </summary>
    Sub Relay_On_Off_ForScriptOperations(ByVal relay As Relays, ByVal state As String, ByVal ScriptInfo As String)
        Dim RelayState As CheckState = CheckState.Unchecked
        If state.ToUpper = "ON" Then RelayState = CheckState.Checked
        If state.ToUpper = "OFF" Then RelayState = CheckState.Unchecked
        If state.ToUpper = "0" Then RelayState = CheckState.Unchecked
        If state.ToUpper = "1" Then RelayState = CheckState.Checked
        If state.ToUpper = "-1" Then RelayState = CheckState.Checked
        Relay_Set_State(relay, RelayState, ScriptInfo)
    End Sub

    ''' <summary>
    ''' Sets seven relay outputs directly on the card, bypassing the queue, the scripts and the log.
    ''' REL_1 and the shutter and dome relays are not touched.
    ''' </summary>
    Sub SetAllRelase(ByVal OnOffAllState As CheckState)
        If Not (myDome.card Is Nothing) Then
            myDome.card.TelescopeOnOff = OnOffAllState
            myDome.card.CCDOnOff = OnOffAllState
            myDome.card.FanOnOff = OnOffAllState
            myDome.card.LightOnOff = OnOffAllState
            myDome.card.REL2_OnOff = OnOffAllState
            myDome.card.REL3_OnOff = OnOffAllState
            myDome.card.REL4_OnOff = OnOffAllState
        End If
    End Sub

    ''' <summary>
    ''' Reads a relay's state from the card. Unknown_Relay gives Indeterminate.
    ''' </summary>
    Function Relay_Get_State(ByVal Relay As Relays) As CheckState
        Relay_Get_State = CheckState.Indeterminate
        Select Case Relay
            Case Relays.SCOPE
                Relay_Get_State = myDome.card.TelescopeOnOff
            Case Relays.CCD
                Relay_Get_State = myDome.card.CCDOnOff
            Case Relays.LIGHT
                Relay_Get_State = myDome.card.LightOnOff
            Case Relays.FAN
                Relay_Get_State = myDome.card.FanOnOff

            Case Relays.REL_1
                Relay_Get_State = myDome.card.REL1_OnOff
            Case Relays.REL_2
                Relay_Get_State = myDome.card.REL2_OnOff
            Case Relays.REL_3
                Relay_Get_State = myDome.card.REL3_OnOff
            Case Relays.REL_4
                Relay_Get_State = myDome.card.REL4_OnOff

            Case Relays.REL_SHUTTER_1_OPEN
                Relay_Get_State = myDome.card.Out(CardIo.TOutRole.Shutter_1_Open)
            Case Relays.REL_SHUTTER_1_CLOSE
                Relay_Get_State = myDome.card.Out(CardIo.TOutRole.Shutter_1_Close)
            Case Relays.REL_SHUTTER_2_OPEN
                Relay_Get_State = myDome.card.Out(CardIo.TOutRole.Shutter_2_Open)
            Case Relays.REL_SHUTTER_2_CLOSE
                Relay_Get_State = myDome.card.Out(CardIo.TOutRole.Shutter_2_Close)

            Case Relays.DOME_CW
                Relay_Get_State = myDome.card.DomeRotateCW
            Case Relays.DOME_CCW
                Relay_Get_State = myDome.card.DomeRotateCCW

        End Select
    End Function

    ''' <summary>
    ''' Counts 0 up to Modulo and then wraps. With Modulo 3, 2 becomes 3 and 3 becomes 0.
    ''' </summary>
    Function incraease_progress_mod(ByVal Progress As Long, ByVal Modulo As Long) As Long
        Progress = Progress + 1
        If Progress > Modulo Then Progress = 0
        Return (Progress)
    End Function

    ''' <summary>
    ''' Joins the server base, given a trailing slash, with only the file name. The directory part
    ''' of the local path is dropped.
    ''' </summary>
    Function Ftp_Get_Server_Addres(ByVal FtpServerUri As String, ByVal FileNameWithPath As String) As Uri
        Dim FtpServerUri_withslash As String = FTP_Add_Slash_On_The_End_Of_Uri(FtpServerUri)
        Dim myFile As String = My.Computer.FileSystem.GetName(FileNameWithPath)
        Dim myUri As New Uri(FtpServerUri_withslash + myFile)
        Return myUri
    End Function

    ''' <summary>
    ''' Empty text stays empty. Backslashes become slashes, and a slash is added when the last
    ''' character is not one.
    ''' </summary>
    Function FTP_Add_Slash_On_The_End_Of_Uri(ByVal s As String) As String
        If s = "" Then Return ""
        Dim slashPosition As Integer
        Dim l1 As Integer
        s = s.Replace("\", "/")
        l1 = s.Length
        ' LastIndexOf gives -1 when there is no slash at all, which also differs from the last
        ' position, so a slash is appended.
        slashPosition = s.LastIndexOf("/")
        If slashPosition <> l1 - 1 Then
            s = s + "/"
        End If
        Return s
    End Function

    ''' <summary>
    ''' Makes the temporary name for an upload by putting "_Temp_" right after the last slash, so
    ''' "pics/cam.jpg" becomes "pics/_Temp_cam.jpg". Other schemes, or a result that will not parse,
    ''' give Nothing.
    ''' </summary>
    Function FTP_Get_Temp_Uri(ByVal Uri As Uri) As Uri
        Dim GetUriTmp As Uri = Nothing

        If ((Uri.Scheme = Uri.UriSchemeFtp) Or (Uri.Scheme = Uri.UriSchemeHttp) Or (Uri.Scheme = Uri.UriSchemeHttps) Or (Uri.Scheme = Uri.UriSchemeFile)) Then
            Try
                Dim sNewUri As String
                sNewUri = Uri.ToString
                sNewUri = sNewUri.Replace("\", "/")
                Dim slashPosition As Integer
                ' The position after the last slash is where the file name starts.
                slashPosition = sNewUri.LastIndexOf("/") + 1
                sNewUri = sNewUri.Insert(slashPosition, "_Temp_")
                GetUriTmp = New System.Uri(sNewUri)
                Return GetUriTmp
            Catch ex As Exception
                Return Nothing
            End Try
        Else
            Return GetUriTmp
        End If
    End Function
    ''' <summary>
    ''' Put image to hdd pre ftp upload file.
    ''' </summary>
    ''' <param name="Filename">Filename.jpg</param>
    ''' <param name="image">Image to save (jpg format)</param>
    ''' <remarks></remarks>
    Sub FTP_Write_Img_To_Local_File(ByVal Filename As String, ByVal image As Image)
        ' Without an image or a file name nothing happens. Otherwise any old file is deleted and
        ' the image is saved as JPEG, with errors ignored.
        If (image Is Nothing Or Filename = "") Then Exit Sub

        Try
            If My.Computer.FileSystem.FileExists(Filename) Then
                My.Computer.FileSystem.DeleteFile(Filename)
            End If
            image.Save(Filename, System.Drawing.Imaging.ImageFormat.Jpeg)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Publishes a local file under a server URI, with the transfer type given by the caller.
    ''' </summary>
    Function Ftp_Write_File_OnServer(ByVal serverUri As Uri, ByVal username As String, ByVal password As String, ByVal FileName As String, ByVal FTPTransferType As EnterpriseDT.Net.Ftp.FTPTransferType) As Boolean
        Try
            ' A local file that does not exist gives False before any connection is made.
            If My.Computer.FileSystem.FileExists(FileName) = False Then
                Return False
            End If
        Catch ex As Exception
        End Try
        ' Ftp, http and https URIs are all sent through the FTP connection, using the URI's host
        ' and, when it is not the default, its port.
        If ((serverUri.Scheme = Uri.UriSchemeFtp) Or (serverUri.Scheme = Uri.UriSchemeHttp) Or (serverUri.Scheme = Uri.UriSchemeHttps)) Then
            Try
                Dim Temp_Ftp_Server_Uri As Uri
                Temp_Ftp_Server_Uri = FTP_Get_Temp_Uri(serverUri)
                Dim ftpc As EnterpriseDT.Net.Ftp.FTPConnection
                ftpc = New EnterpriseDT.Net.Ftp.FTPConnection
                ' A failure to connect, or a missing temporary URI, lands in the outer Catch and
                ' gives False.
                ftpc.ServerAddress = serverUri.DnsSafeHost
                If Not serverUri.IsDefaultPort Then ftpc.ServerPort = serverUri.Port
                ftpc.UserName = username
                ftpc.Password = password
                ftpc.TransferType = FTPTransferType
                ftpc.Connect()

                ' The upload goes to the temporary name, the old target is deleted and the
                ' temporary file is renamed to the target, so the target name is given only to a
                ' finished upload.
                Try
                    ftpc.DeleteFile(Temp_Ftp_Server_Uri.LocalPath)
                Catch ex As Exception
                End Try

                Try
                    ftpc.UploadFile(FileName, Temp_Ftp_Server_Uri.LocalPath)
                Catch ex As Exception
                End Try

                ' Each of the four steps swallows its own error, so True is returned once the
                ' connection closes, even if one of them failed.
                Try
                    ftpc.DeleteFile(serverUri.LocalPath)
                Catch ex As Exception
                End Try

                Try
                    ftpc.RenameFile(Temp_Ftp_Server_Uri.LocalPath, serverUri.LocalPath)
                Catch ex As Exception
                End Try

                ftpc.Close()
                ' True here means the connection opened and closed. It does not confirm that each
                ' step succeeded.
                Return True
            Catch ex As Exception
                Return False
            End Try

        ElseIf serverUri.Scheme = Uri.UriSchemeFile Then
            ' For a file URI, the same four steps are done with a file copy. A scheme that is none
            ' of these reaches the end without a Return and gives False.
            Try
                Dim Temp_File_Server_Uri As Uri
                Temp_File_Server_Uri = FTP_Get_Temp_Uri(serverUri)
                Try
                    My.Computer.FileSystem.DeleteFile(Temp_File_Server_Uri.LocalPath)
                Catch ex As Exception
                End Try
                Try
                    My.Computer.FileSystem.CopyFile(FileName, Temp_File_Server_Uri.LocalPath)
                Catch ex As Exception
                End Try
                Try
                    My.Computer.FileSystem.DeleteFile(serverUri.LocalPath)
                Catch ex As Exception
                End Try
                Try
                    ' RenameFile takes only the new name, so the renamed file stays in the
                    ' temporary file's folder.
                    My.Computer.FileSystem.RenameFile(Temp_File_Server_Uri.LocalPath, My.Computer.FileSystem.GetName(serverUri.LocalPath))
                Catch ex As Exception
                End Try
                Return True
            Catch ex As Exception
                Return False
            End Try
        End If
    End Function

    ''' <summary>
    ''' Text files go in ASCII mode and JPEG files in binary mode. Both use the same publish steps.
    ''' </summary>
    Function Ftp_Write_Txt_File_OnServer(ByVal serverUri As Uri, ByVal username As String, ByVal password As String, ByVal FileName As String) As Boolean
        Return Ftp_Write_File_OnServer(serverUri, username, password, FileName, EnterpriseDT.Net.Ftp.FTPTransferType.ASCII)
    End Function
    Function Ftp_Write_JPG_File_OnServer(ByVal serverUri As Uri, ByVal username As String, ByVal password As String, ByVal FileName As String) As Boolean
        Return Ftp_Write_File_OnServer(serverUri, username, password, FileName, EnterpriseDT.Net.Ftp.FTPTransferType.BINARY)
    End Function


    ''' <summary>
    ''' Fetches a text file and uses it up. Over FTP it is downloaded to the local file named in the
    ''' settings, read as ASCII, and then both the local copy and the server file are deleted.
    ''' </summary>
    Function Ftp_Get_String_From_File_On_FTP_Server(ByVal serverUri As Uri, ByVal username As String, ByVal password As String) As String
        Ftp_Get_String_From_File_On_FTP_Server = ""

        Dim FileName As String
        If ((serverUri.Scheme = Uri.UriSchemeFtp) Or (serverUri.Scheme = Uri.UriSchemeHttp) Or (serverUri.Scheme = Uri.UriSchemeHttps)) Then
            Try
                Dim ftpc As EnterpriseDT.Net.Ftp.FTPConnection
                ftpc = New EnterpriseDT.Net.Ftp.FTPConnection
                ftpc.ServerAddress = serverUri.DnsSafeHost
                If Not serverUri.IsDefaultPort Then ftpc.ServerPort = serverUri.Port
                ftpc.UserName = username
                ftpc.Password = password
                ftpc.TransferType = EnterpriseDT.Net.Ftp.FTPTransferType.ASCII
                ftpc.Connect()
                Try
                    ' Any local file with that name is deleted first, so old content cannot be
                    ' read by mistake.
                    FileName = My.Settings.Def_Ftp_Server_Command_FileName
                    If My.Computer.FileSystem.FileExists(FileName) Then My.Computer.FileSystem.DeleteFile(FileName)
                    ftpc.DownloadFile(FileName, serverUri.LocalPath)
                    Dim TmpStr As String = My.Computer.FileSystem.ReadAllText(FileName, System.Text.Encoding.ASCII)
                    If My.Computer.FileSystem.FileExists(FileName) Then My.Computer.FileSystem.DeleteFile(FileName)
                    ' Deleting the server file means each command file is read only once. Any
                    ' error gives "".
                    ftpc.DeleteFile(serverUri.LocalPath)
                    Ftp_Get_String_From_File_On_FTP_Server = TmpStr
                Finally
                    ftpc.Close()  'close the network connection
                End Try
            Catch ex As Exception
                Return ("")
            End Try
        ElseIf serverUri.Scheme = Uri.UriSchemeFile Then
            Try
                ' For a file URI, the file is read and then deleted. Other schemes give "".
                Dim TmpStr As String = My.Computer.FileSystem.ReadAllText(serverUri.LocalPath)
                If My.Computer.FileSystem.FileExists(serverUri.LocalPath) Then My.Computer.FileSystem.DeleteFile(serverUri.LocalPath)
                Return TmpStr
            Catch ex As Exception
                Return ("")
            End Try
        Else
            Return ("")
        End If
    End Function

    ''' <summary>
    ''' Deletes a server file over FTP only. Other schemes are ignored, and errors are swallowed.
    ''' </summary>
    Sub Ftp_Delete_FileFromServer(ByVal serverUri As Uri, ByVal username As String, ByVal password As String)
        If serverUri.Scheme = Uri.UriSchemeFtp Then
            Try
                Dim ftpc As EnterpriseDT.Net.Ftp.FTPConnection
                ftpc = New EnterpriseDT.Net.Ftp.FTPConnection
                ftpc.ServerAddress = serverUri.DnsSafeHost
                If Not serverUri.IsDefaultPort Then ftpc.ServerPort = serverUri.Port
                ftpc.UserName = username
                ftpc.Password = password
                ftpc.Connect()
                Try
                    ftpc.DeleteFile(serverUri.LocalPath)
                Finally
                    ftpc.Close()  'close the network connection
                End Try
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Turns "[+|-]HH:MM" into hours. Characters 0-1 are the hours, 3-4 the minutes, and the
    ''' character between them is not checked.
    ''' </summary>
    Function Convert_HH_MM_To_Double(ByVal HH_MM As String) As Double
        Try
            Dim TmpHh As Double
            Dim TmpMm As Double
            Dim TmpSign As Double = 1
            If HH_MM.StartsWith("+") Then
                HH_MM = HH_MM.Substring(1, HH_MM.Length - 1)
                TmpSign = 1
            End If
            If HH_MM.StartsWith("-") Then
                HH_MM = HH_MM.Substring(1, HH_MM.Length - 1)
                TmpSign = -1
            End If

            ' "-01:30" gives -1.5 and "07:45" gives 7.75. Text that is too short or not numeric
            ' lands in the Catch and gives 0.
            TmpHh = CDbl(HH_MM.Substring(0, 2))
            TmpMm = CDbl(HH_MM.Substring(3, 2))
            Return TmpSign * (TmpHh + TmpMm / 60)
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Runs the daily start, finish and per-minute scripts. It is meant to be called often, and the
    ''' persisted flags make each script run once at its time.
    ''' </summary>
    Sub Daily_Operation_Processor()
        If My.Settings.Def_Daily_Activate_Daily_Scripts = False Then Exit Sub
        ' The current local time in hours, for example 21.5 at 21:30, which is compared with the
        ' start and finish hours.
        Dim CurentHour As Double = Convert_HH_MM_To_Double(Format(Now(), "HH:mm"))
        Dim Current_Date As DateTime = Now()
        Dim HH_MM_Now As String
        Dim Start_Time As Double = 0
        Dim Finish_Time As Double = 0

        ' Onli for one time calculation on program start each day
        If Old_Day_Number <> Now.DayOfYear Then
            'Start Of new day Reset start script flag
            Old_Day_Number = Now.DayOfYear
            ' On the first call of a new day of the year, the object's position and rise and set
            ' times are worked out, the start flag is cleared and the day number is saved, so a
            ' restart the same day does not count as a new day.
            My.Settings.Def_Daily_Start_Script_OldDayNumber = Old_Day_Number
            Planet = Get_Planet(My.Settings.Def_Daily_Object_Selector)
            Calculate_Current_Sun_Moon_Position(Planet, Current_Date)
            My.Settings.Def_Daily_Start_Script_Was_Rised = False
            My.Settings.Save()
            My.Settings.Reload()
            myDome.Config_Read_Write_to_Registry(myDome.TReadWriteSelector.selSave)
        End If
        ' After a restart on the same day the shared Planet is still empty, so it is worked out
        ' once here.
        If Planet.Name Is Nothing Then
            Planet = Get_Planet(My.Settings.Def_Daily_Object_Selector)
            Calculate_Current_Sun_Moon_Position(Planet, Current_Date)
        End If

        'Calculate Start and Finish time
        'HH_MM Format
        If My.Settings.Def_Daily_Start_On_Object_Rise Then Start_Time = Planet.Rise_Time + Convert_HH_MM_To_Double(My.Settings.Def_Daily_Start_On_Object_Rise_Offset)
        ' The rise and set times get the offset added. A rise at 6.25 with offset "-00:30" gives a
        ' start at 5.75.
        If My.Settings.Def_Daily_Finish_On_Object_Set Then Finish_Time = Planet.Set_Time + Convert_HH_MM_To_Double(My.Settings.Def_Daily_Finish_On_Object_Set_Offset)
        ' HH_MM format
        If My.Settings.Def_Daily_Start_On_Time Then Start_Time = Convert_HH_MM_To_Double(My.Settings.Def_Daily_Start_On_Time_Offset)
        ' Fixed times are set after the rise and set times, so when both kinds are on, the fixed
        ' time wins.
        If My.Settings.Def_Daily_Finish_On_Time Then Finish_Time = Convert_HH_MM_To_Double(My.Settings.Def_Daily_Finish_On_Time_Offset)


        ' The start script runs once the current hour reaches the start time, while the start flag
        ' is clear. The finish and per-minute checks under Else run only on calls where this
        ' condition is false, and a start that is due on a day that is off runs nothing at all.
        If (My.Settings.Def_Daily_Start_On_Time Or My.Settings.Def_Daily_Start_On_Object_Rise) And CurentHour >= Start_Time And My.Settings.Def_Daily_Start_Script_Was_Rised = False Then
            'Start day script if start time is reached and is not executed yet
            If (Daily_Start_On_Week_Day()) Then
                ' Marking the start done also clears the finish flag, so the finish script can
                ' follow that night.
                My.Settings.Def_Daily_Start_Script_Was_Rised = True
                My.Settings.Def_Daily_Finish_Script_Was_Rised = False
                My.Settings.Save()
                My.Settings.Reload()
                myDome.Config_Read_Write_to_Registry(myDome.TReadWriteSelector.selSave)
                ExecuteScript_PreSet("Daily_Start")

                ' Optionally connects and unparks the telescope, works out the object again and
                ' queues a GoTo to its RA and Dec.
                If My.Settings.Def_Daily_Telescope_Slew_To_Object Then
                    Global_Telescope_Connect()
                    Global_Telescope_Park_Off()
                    Planet = Get_Planet(My.Settings.Def_Daily_Object_Selector)
                    Calculate_Current_Sun_Moon_Position(Planet, Current_Date)
                    DomeAction_List_Add_Command(CardIo.TAction.Info_Scope_GoToRaDec, Planet.Ra, Planet.Dec)
                End If

            End If
        Else
            ' The finish script runs once the current hour reaches the finish time, while its flag
            ' is clear and today is on.
            If (My.Settings.Def_Daily_Finish_On_Time Or My.Settings.Def_Daily_Finish_On_Object_Set) And CurentHour >= Finish_Time And My.Settings.Def_Daily_Finish_Script_Was_Rised = False Then
                If Daily_Start_On_Week_Day() Then
                    'If night is over Finished is executed
                    My.Settings.Def_Daily_Finish_Script_Was_Rised = True
                    My.Settings.Save()
                    My.Settings.Reload()
                    myDome.Config_Read_Write_to_Registry(myDome.TReadWriteSelector.selSave)
                    ExecuteScript_PreSet("Daily_Finish")
                End If
            End If
            ' Start/Stop user defined HH:MM files
            HH_MM_Now = Format(Now(), "HH_mm")
            ' Start HH_MM file
            If (Daily_Start_On_Week_Day() = True And My.Settings.Def_Daily_HH_MM_Script_Was_Rised = False And Current_Time_FileName_Script_Old <> HH_MM_Now) Then
                ' Runs the script named after the current minute, such as 21_30, when the flag is
                ' clear and that minute differs from the last one started.
                My.Settings.Def_Daily_HH_MM_Script_Was_Rised = True
                Current_Time_FileName_Script_Old = HH_MM_Now
                My.Settings.Save()
                My.Settings.Reload()
                ExecuteScript_PreSet(HH_MM_Now)
            End If
            ' Reset HH_MM file
            If (Daily_Start_On_Week_Day() = True And Current_Time_FileName_Script_Old <> HH_MM_Now) Then
                ' The flag is cleared on the first call in a later minute, and that minute's
                ' script runs on the next call. So 21_30 runs at 21:30, the first call at 21:31
                ' only clears the flag, and a second call at 21:31 runs 21_31.
                My.Settings.Def_Daily_HH_MM_Script_Was_Rised = False
                My.Settings.Save()
                My.Settings.Reload()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Whether today's weekday setting is on. The start, finish and per-minute scripts all require
    ''' it.
    ''' </summary>
    Function Daily_Start_On_Week_Day() As Boolean
        Daily_Start_On_Week_Day = False
        Select Case Now().DayOfWeek
            Case DayOfWeek.Monday
                Daily_Start_On_Week_Day = My.Settings.Def_Daily_Day_Monday
            Case DayOfWeek.Tuesday
                Daily_Start_On_Week_Day = My.Settings.Def_Daily_Day_Tuesday
            Case DayOfWeek.Wednesday
                Daily_Start_On_Week_Day = My.Settings.Def_Daily_Day_Wednesday
            Case DayOfWeek.Thursday
                Daily_Start_On_Week_Day = My.Settings.Def_Daily_Day_Thursday
            Case DayOfWeek.Friday
                Daily_Start_On_Week_Day = My.Settings.Def_Daily_Day_Friday
            Case DayOfWeek.Saturday
                Daily_Start_On_Week_Day = My.Settings.Def_Daily_Day_Saturday
            Case DayOfWeek.Sunday
                Daily_Start_On_Week_Day = My.Settings.Def_Daily_Day_Sunday
        End Select
    End Function

#Region "Planet Calculations"

    'Planet and motion
    Structure Planet_Struct
        ''' <summary>
        ''' Alt, Az, Ra and Dec are filled from the topocentric position, and Rise_Time and Set_Time
        ''' in hours of the day.
        ''' </summary>
        Dim Name As String
        Dim Number As ASCOM.Astrometry.Body
        Dim Type As ASCOM.Astrometry.ObjectType
        Dim EventType As ASCOM.Astrometry.EventType
        Dim Alt As Double
        Dim Az As Double
        Dim Ra As Double
        Dim Dec As Double
        Dim Rise_Time As Double
        Dim Set_Time As Double
    End Structure

    ''' <summary>
    ''' The object for the daily scheduler, kept between calls. Its Name is Nothing until it is
    ''' first worked out.
    ''' </summary>
    Dim Planet As Planet_Struct

    'Planet setup helper
    Function Get_Planet(ByVal Name As String) As Planet_Struct
        ' "SUN" and "MOON", in any case, pick those bodies. Any other name falls back to the Sun.
        Dim NewPlanet As New Planet_Struct

        Select Case Name.ToUpper
            Case "SUN"
                NewPlanet.Name = "Sun"
                NewPlanet.Number = ASCOM.Astrometry.Body.Sun
                NewPlanet.Type = ASCOM.Astrometry.ObjectType.MajorPlanetSunOrMoon
                NewPlanet.EventType = ASCOM.Astrometry.EventType.SunRiseSunset
            Case "MOON"
                NewPlanet.Name = "Moon"
                NewPlanet.Number = ASCOM.Astrometry.Body.Moon
                NewPlanet.Type = ASCOM.Astrometry.ObjectType.MajorPlanetSunOrMoon
                NewPlanet.EventType = ASCOM.Astrometry.EventType.MoonRiseMoonSet
            Case Else
                NewPlanet.Name = "Sun"
                NewPlanet.Number = ASCOM.Astrometry.Body.Sun
                NewPlanet.Type = ASCOM.Astrometry.ObjectType.MajorPlanetSunOrMoon
                NewPlanet.EventType = ASCOM.Astrometry.EventType.SunRiseSunset
        End Select

        Return NewPlanet

    End Function

    ''' <summary>
    ''' Works out the body's current position and today's rise and set times for the site
    ''' coordinates held in the settings. The body is passed ByRef and filled in place.
    ''' </summary>
    Sub Calculate_Current_Sun_Moon_Position(ByRef SunOrMoon As Planet_Struct, ByVal Current_Date As DateTime)
        Dim astroUtils As ASCOM.Astrometry.AstroUtils.AstroUtils
        Dim Day As Integer
        Dim Month As Integer
        Dim SkyBody As New ASCOM.Astrometry.NOVASCOM.Planet
        Dim MoonRiseSetTimes As ArrayList
        Dim AltAz As New ASCOM.Astrometry.NOVASCOM.PositionVector
        Dim Site As New ASCOM.Astrometry.NOVASCOM.Site
        Dim PlanDate As Double

        Dim SiteElevation As Double
        Dim SiteLongitude As Double
        Dim SiteLatitude As Double

        'Get site location
        SiteLatitude = Class_Telescope.Get_Site_Latitude_From_Settings()
        SiteLongitude = Class_Telescope.Get_Site_Longitude_From_Settings()
        SiteElevation = Class_Telescope.Get_Site_Elevation_From_Settings()

        'Set up the moon
        SkyBody.Name = SunOrMoon.Name
        SkyBody.Number = SunOrMoon.Number
        SkyBody.Type = SunOrMoon.Type

        'Set up the site
        Site.Height = SiteElevation
        Site.Latitude = SiteLatitude
        Site.Longitude = SiteLongitude
        ' Air pressure and temperature are fixed at 1000 and 20, not read from the weather.
        Site.Pressure = 1000
        Site.Temperature = 20

        'NOW we're ready to go. Calculate for the current time
        PlanDate = Astro32.ASCOMUtilitiesUtil.DateLocalToJulian(Current_Date)

        ' The local position is computed and then replaced by the topocentric one, asked for with
        ' the third argument True.
        AltAz = SkyBody.GetLocalPosition(PlanDate, Site)
        ' Now get the apparent, topocentric altitude and azimuth
        AltAz = SkyBody.GetTopocentricPosition(PlanDate, Site, True)

        SunOrMoon.Alt = AltAz.Elevation
        SunOrMoon.Az = AltAz.Azimuth
        SunOrMoon.Ra = AltAz.RightAscension
        SunOrMoon.Dec = AltAz.Declination

        'Calculate rising and setting times
        'Must calculate for a 24 hour period of local time - ensuring that the start and
        'end instants are noon LOCAL time - not UTC. 
        astroUtils = New ASCOM.Astrometry.AstroUtils.AstroUtils

        'Need Data for local day day, month, year in order to calculate the dates for
        'moonrise and moonset that lie within the local times the user specified.
        Dim TimeLocal As Double = Astro32.ASCOMUtilitiesUtil.TimeZoneOffset
        ' The sign of the time-zone offset is flipped before it is passed on. The day, month and
        ' year come from Now, not from Current_Date.
        Dim TimeZone1 As Double = -1 * TimeLocal
        Day = Now.Day
        Month = Now.Month
        Dim Year As Integer = Now.Year

        'Also need the longitude, latitude and local timezone.
        Dim Latitude As Double = Class_Telescope.Get_Site_Latitude_From_Settings()
        Dim Longitude As Double = Class_Telescope.Get_Site_Longitude_From_Settings()

        ' EventTimes is asked for the body's events on that local date at the site's latitude and
        ' longitude.
        MoonRiseSetTimes = astroUtils.EventTimes(SunOrMoon.EventType, Day, Month, Year, Latitude, Longitude, TimeZone1)

        'Get the rising and setting times for the chosen day of the month
        ' Take care of error when sun didn't set during polar summer 
        Try
            ' Items 3 and 4 are taken as the rise and set hours. If either is missing, the Catch
            ' keeps the values from before, which for a freshly built Planet are 0.
            SunOrMoon.Rise_Time = CDbl(MoonRiseSetTimes.Item(3))
            SunOrMoon.Set_Time = CDbl(MoonRiseSetTimes.Item(4))
        Catch ex As Exception

        End Try

    End Sub

#End Region


End Module
