' Runs the form's background loops. The FTP/web loop runs each enabled task on its own interval:
' remote command processing, dome status and image upload, HTML status export, upload of the
' latest camera image as JPEG, and internet reachability checks. Separate loops send dome
' commands, poll dome state, and poll the telescope while running one queued telescope action per
' pass. Each DoWork loop runs until its worker is cancelled and reports a rolling counter through
' ReportProgress, so the label updates happen in the ProgressChanged handlers on the UI thread.
' Status text reaches the FTP label through the shared field S_Label_FTP_Text, and timestamp
' fields such as FTP_DomeStatus_Time keep their values across passes to pace each task.
Imports System.ComponentModel
Imports System.ComponentModel.DescriptionAttribute
Imports System.Runtime.InteropServices
Imports ASCOM
Imports ASCOM.Utilities
Imports CardIo
Imports DCMlib
Imports Multimeter_Lib
Imports Dome_Mechanical_Lib

Partial Public Class MiveViaMain
    Inherits System.Windows.Forms.Form


#Region "Ftp_Server"

    ''' <summary>
    ''' Uploads the active image document only when its DATE-OBS FITS key differs from the value
    ''' stored in CCD_Document_Date, so repeated calls while the same image is open save and send
    ''' nothing.
    ''' </summary>
    Private Sub FTP_Server_Upload_Last_MaximDL_Image()
        Dim CCD_Document As Object

        ' With On Error Resume Next, any failure (no application, no current document, a failed
        ' save or upload) moves on to the next statement instead of raising, so the FTP loop that
        ' calls this is never interrupted by it.
        On Error Resume Next
        ' The COM application object is created once and cached in the CCDMaximApp field, so later
        ' calls reuse the same automation connection.
        If CCDMaximApp Is Nothing Then
            CCDMaximApp = CreateObject("MaxIm.Application")
        End If

        Dim CCD_app_document As Object
        CCD_app_document = CCDMaximApp.Documents

        Dim CCD_App_Current_Document As Object = Nothing
        CCD_App_Current_Document = CCDMaximApp.CurrentDocument  ' Select the active document

        CCD_Document = CCD_App_Current_Document
        ' DATE-OBS is the FITS observation-start keyword; its late-bound value is kept as Object
        ' and compared as-is with the previous one.
        Dim DATE_OBS_new As Object = CCD_Document.GetFITSKey("DATE-OBS")

        Dim blEqual As Object
        ' Example: if the last upload stored the same DATE-OBS text as the current document,
        ' blEqual is True and the method ends without touching the file or the server.
        blEqual = (DATE_OBS_new = CCD_Document_Date)

        If (Not blEqual) Then
            ' The new date is stored before the save and upload, so the image counts as handled
            ' even if a later step fails, and it is not sent again until a document with a
            ' different DATE-OBS appears.
            CCD_Document_Date = DATE_OBS_new

            Dim JPeg_File_name As String = My.Settings.Def_Ftp_Server_MaximDL_Photo_FileName
            ' The local path comes from settings and is also the name passed on to build the
            ' remote address, so the server file is named after the local one.
            CCD_Document.SaveFile(JPeg_File_name, 6, True, 50)

            ' The remote URI combines the configured server address with the local file name; the
            ' credentials that follow also come from user settings.
            Dim MaximDl As Uri = Dome_TopLevel_Command.Ftp_Get_Server_Addres(My.Settings.Def_Ftp_Server_Address, JPeg_File_name)
            Dim FtpUserName As String = My.Settings.Def_Ftp_Server_UserName
            Dim FtpPassword As String = My.Settings.Def_Ftp_Server_Password

            Dome_TopLevel_Command.Ftp_Write_JPG_File_OnServer(MaximDl, FtpUserName, FtpPassword, JPeg_File_name)

        End If
        On Error GoTo 0
    End Sub

    ''' <summary>
    ''' Builds a live status page by running the template's text through FTP_Server_Convert_Html,
    ''' saving the result next to the template under a "_CurrentStatus_" prefix, and uploading that
    ''' copy as text.
    ''' </summary>
    Private Sub FTP_Server_Write_HTML_Status_Template()
        Dim Template_File_Name As String = My.Settings.Def_Ftp_Server_HTML_Template_FileName
        ' The template is read outside the Try, so a missing or unreadable template raises to the
        ' caller; in BackGround_Ftp_DoWork that call sits inside its own Try.
        Dim Template_URL As String = My.Computer.FileSystem.ReadAllText(Template_File_Name)
        Try
            Template_URL = FTP_Server_Convert_Html(Template_URL)

            Dim path As String = My.Computer.FileSystem.GetParentPath(Template_File_Name)
            ' Example: template "C:\web\status.html" gives "C:\web\_CurrentStatus_status.html"; a
            ' bare "status.html" has an empty parent path and gives "_CurrentStatus_status.html"
            ' relative to the working directory.
            Dim Dome_Current_Status_Template As Object = IIf(path = "", "", path + "\") + "_CurrentStatus_" + My.Computer.FileSystem.GetName(Template_File_Name)
            ' Passing False overwrites the previous status copy instead of appending to it.
            My.Computer.FileSystem.WriteAllText(Dome_Current_Status_Template, Template_URL, False)

            ' Write File On Server
            Dim FtpServerFileName As Uri = Dome_TopLevel_Command.Ftp_Get_Server_Addres(My.Settings.Def_Ftp_Server_Address, Dome_Current_Status_Template)
            Dim FtpUserName As String = My.Settings.Def_Ftp_Server_UserName
            Dim FtpPassword As String = My.Settings.Def_Ftp_Server_Password
            Dome_TopLevel_Command.Ftp_Write_Txt_File_OnServer(FtpServerFileName, FtpUserName, FtpPassword, Dome_Current_Status_Template)

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Returns True when a request to the URL gets any response. Any exception, such as a malformed
    ''' URI, a name lookup failure, a timeout or an HTTP error status raised by GetResponse, is
    ''' logged and gives False. Progress is ByRef, so the caller's counter advances along with the
    ''' label text naming the URL being checked.
    ''' </summary>
    Private Function IsHTTPConnectionAvailable(ByVal Url_String As String, ByRef Progress As Int64) As Boolean
        Try
            S_Label_FTP_Text = "Check http conn. to: " & Url_String & " | "
            ' The counter is advanced through incraease_progress_mod with 1000 as the bound and
            ' reported at once, so the label shows which site is being checked during a slow
            ' request.
            Progress = Dome_TopLevel_Command.incraease_progress_mod(Progress, 1000)
            BackGround_Ftp.ReportProgress(Progress)
            Dim url As New Uri(Url_String)
            Dim request As System.Net.WebRequest = System.Net.WebRequest.Create(url)
            Dim response As System.Net.WebResponse = request.GetResponse()
            ' Closing the response releases the underlying connection; only reachability matters,
            ' so the body is never read.
            response.Close()
            request = Nothing
            Return True
        Catch ex As Exception
            myDome.log.AddToLog(TAction.Info_Internet_Connection_Check, myDome.DomeAzCounter, myDome.DriverError.ErrorNum & "  Bad Internet Connection to: " & Url_String)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Splits the list on spaces, semicolons or commas, dropping empty entries, and returns True at
    ''' the first URL that answers, so later URLs are not contacted. Example: with "a.org;b.org", if
    ''' a.org fails and b.org answers, two requests are made and the result is True. An empty or
    ''' blank list gives False, and any exception, including one from a Nothing list, is caught and
    ''' gives False.
    ''' </summary>
    Private Function IsOneOffHttpConnectionsIsAvailable(ByVal Url_String_List As String, ByRef Progress As Int64) As Boolean
        Try
            ' Spliting Url String
            Dim listSeparators As Char() = {" "c, ";"c, ","c}
            Dim List_of_Url As String() = Url_String_List.Split(listSeparators, StringSplitOptions.RemoveEmptyEntries)

            Dim b As Boolean = False ' No connection
            For Each Url As String In List_of_Url
                ' Since the loop returns as soon as b becomes True, b is still False before each
                ' call, and the result is just that call's answer.
                b = b Or IsHTTPConnectionAvailable(Url, Progress)
                If (b) Then
                    Return True
                End If
            Next

            Return b
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' FTP worker loop. Each task block runs only when its setting is enabled and its own interval
    ''' has elapsed. Every block has its own Try, so a failing task does not stop the ones after it
    ''' or the loop itself.
    ''' </summary>
    Private Sub BackGround_Ftp_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackGround_Ftp.DoWork
        Dim Tdif As TimeSpan
        Dim Task_Loop_Time As Integer = 0
        Dim Lost_Internet_Connection_Counter As Integer = 0

        ' Returns immediately when cancellation was already requested before the loop starts.
        If BackGround_Ftp.CancellationPending Then Return

        While Not (BackGround_Ftp Is Nothing) And Not (BackGround_Ftp.CancellationPending)

            '=============================================
            ' Ftp_Server_Commands_Porcessor
            '=============================================
            If (My.Settings.Def_Ftp_Server_Enable_Command_Proccesor = True) Then
                Try
                    ' Elapsed time since this task last started. Example: with a 60 s setting and
                    ' the last run 61 s ago, TotalSeconds is 61 > 60 and the task runs.
                    Tdif = Now.Subtract(FTP_CommandsProcessor_Time)
                    If (Tdif.TotalSeconds > My.Settings.Def_Ftp_Server_Loop_Command_Proccesor) Then
                        ' The timestamp is reset before the work, so the interval counts from the
                        ' start of a run, and a run that throws still waits a full interval before
                        ' retrying.
                        FTP_CommandsProcessor_Time = Now
                        S_Label_FTP_Text = "Process command from WWW server | "
                        Task_Loop_Time = Dome_TopLevel_Command.incraease_progress_mod(Task_Loop_Time, 1000)
                        BackGround_Ftp.ReportProgress(Task_Loop_Time)
                        Ftp_Server_Commands_Porcessor()
                        ' A one-second pause after each task that ran spreads the server traffic
                        ' out within a single pass.
                        Dome_TopLevel_Command.Pause_Soft(1000)
                    End If
                Catch ex As Exception
                End Try
            End If

            '=============================================
            ' FTP_Server_Enable_Current_Dome_Status
            '=============================================
            If (My.Settings.Def_Ftp_Server_Enable_Current_Dome_Status = True) Then
                Try
                    Tdif = Now.Subtract(FTP_DomeStatus_Time)
                    If (Tdif.TotalSeconds > My.Settings.Def_Ftp_Server_Loop_Current_Dome_Status) Then
                        FTP_DomeStatus_Time = Now
                        S_Label_FTP_Text = "Upload Dome Status | "
                        Task_Loop_Time = Dome_TopLevel_Command.incraease_progress_mod(Task_Loop_Time, 1000)
                        BackGround_Ftp.ReportProgress(Task_Loop_Time)
                        ' The status file is uploaded before the status images, and both share one
                        ' interval and one timestamp.
                        FTP_Server_Upload_Dome_Status_File()

                        S_Label_FTP_Text = "Upload Dome Status Images | "
                        Task_Loop_Time = Dome_TopLevel_Command.incraease_progress_mod(Task_Loop_Time, 1000)
                        BackGround_Ftp.ReportProgress(Task_Loop_Time)
                        FTP_Server_Upload_DomeStatus_Images()
                        Dome_TopLevel_Command.Pause_Soft(1000)
                    End If
                Catch ex As Exception
                End Try
            End If

            '=============================================
            ' FTP_Server_Write_HTML_Status_Template()
            '=============================================
            If (My.Settings.Def_Ftp_Server_Enable_Html_Export = True) Then
                Try
                    Tdif = Now.Subtract(FTP_Html_Time)
                    If (Tdif.TotalSeconds > My.Settings.Def_Ftp_Server_Loop_Html_Export) Then
                        FTP_Html_Time = Now
                        S_Label_FTP_Text = "Upload HTML template | "
                        Task_Loop_Time = Dome_TopLevel_Command.incraease_progress_mod(Task_Loop_Time, 1000)
                        BackGround_Ftp.ReportProgress(Task_Loop_Time)
                        FTP_Server_Write_HTML_Status_Template()
                        Dome_TopLevel_Command.Pause_Soft(1000)
                    End If
                Catch ex As Exception
                End Try
            End If

            '=============================================
            ' FTP_Server_Upload_Last_MaximDL_Image()
            '=============================================
            If (My.Settings.Def_Ftp_Server_Enable_MaximDL_Photo_Export = True) Then
                Try
                    Tdif = Now.Subtract(FTP_LastPhoto_Time)
                    If (Tdif.TotalSeconds > My.Settings.Def_Ftp_Server_Loop_MaximDL_Photo_Export) Then
                        FTP_LastPhoto_Time = Now
                        S_Label_FTP_Text = "Upload MaximDL Photo | "
                        Task_Loop_Time = Dome_TopLevel_Command.incraease_progress_mod(Task_Loop_Time, 1000)
                        BackGround_Ftp.ReportProgress(Task_Loop_Time)
                        FTP_Server_Upload_Last_MaximDL_Image()
                        Dome_TopLevel_Command.Pause_Soft(1000)
                    End If
                Catch ex As Exception
                End Try
            End If

            '=============================================
            ' CloseShutter_Automatically_On_Lost_Internet_Connection_Site_ToCheck
            '=============================================
            If (My.Settings.Def_CloseShutter_Automatically_On_Lost_Internet_Connection_Site_ToCheck.Trim() <> "") Then
                ' Check internet connection
                Dim Tdif1 As TimeSpan = Now.Subtract(Timer_InternetConnection)
                ' Reachability check. Each failed check adds one to
                ' Lost_Internet_Connection_Counter and a successful check resets it, so only
                ' consecutive failures count.
                Dim k As Double = Tdif1.TotalSeconds
                ' The check runs at most once per
                ' Def_CloseShutter_Automatically_On_Lost_Internet_Seconds, timed from
                ' Timer_InternetConnection.
                If (k > My.Settings.Def_CloseShutter_Automatically_On_Lost_Internet_Seconds) Then
                    Timer_InternetConnection = Now
                    If (Not (IsOneOffHttpConnectionsIsAvailable(My.Settings.Def_CloseShutter_Automatically_On_Lost_Internet_Connection_Site_ToCheck, Task_Loop_Time))) Then
                        ' No Internet connection 
                        Lost_Internet_Connection_Counter += 1
                        ' Example: with a threshold of 3 and a 30 s interval, the third failed
                        ' check in a row, about 90 s plus pauses, logs the loss.
                        If (Lost_Internet_Connection_Counter >= My.Settings.Def_Internet_Connection_Lost_Counter) Then
                            myDome.log.AddToLog(TAction.Info_Internet_Connection_Check, myDome.DomeAzCounter, myDome.DriverError.ErrorNum & " Internet Connection Lost - counter range exceeded >= " & My.Settings.Def_Internet_Connection_Lost_Counter)

                            If (My.Settings.Def_Internet_Connection_Lost_Exequte_Script = True) Then
                                ' Runs the preset script named "Internet_Connection_Lost". The
                                ' counter is reset only when the script option is enabled;
                                ' otherwise it keeps growing and every later failed check logs
                                ' again.
                                Dome_TopLevel_Command.ExecuteScript_PreSet("Internet_Connection_Lost")
                                ' Reset Counter
                                Lost_Internet_Connection_Counter = 0
                            End If
                        End If
                    Else
                        'Read connection
                        Lost_Internet_Connection_Counter = 0
                    End If
                End If
            End If

            '=============================================
            ' CloseShutter_Automatically_On_Lost_Internet_Connection
            '=============================================
            If (My.Settings.Def_CloseShutter_Automatically_On_Lost_Internet_Connection = True) Then
                ' Check internet connection
                Dim Tdif1 As TimeSpan = Now.Subtract(Timer_InternetConnection_Close)
                ' This block has its own timer, Timer_InternetConnection_Close, but uses the same
                ' site list setting and the same Lost_Internet_Connection_Counter as the block
                ' above, so when both blocks are enabled each failed check from either one counts
                ' toward the threshold.
                Dim k As Double = Tdif1.TotalSeconds
                If (k > My.Settings.Def_CloseShutter_Automatically_On_Lost_Internet_Seconds) Then
                    Timer_InternetConnection_Close = Now
                    If (Not (IsOneOffHttpConnectionsIsAvailable(My.Settings.Def_CloseShutter_Automatically_On_Lost_Internet_Connection_Site_ToCheck, Task_Loop_Time))) Then
                        ' No Internet connection 
                        Lost_Internet_Connection_Counter += 1
                        If (Lost_Internet_Connection_Counter >= My.Settings.Def_Internet_Connection_Lost_Counter) Then

                            ' Only when shutter 1 is not reported closed does this set the
                            ' lost-connection driver error code and log it. The counter is reset
                            ' in that case only, so with the shutter closed it keeps counting.
                            If (myDome.card.Shutter_1_State <> TShutterState.ShutterIsClose) Then
                                myDome.DriverError.ErrorNum = myDome.st_Errors.Driver_Computer_Lost_Internet_Connection
                                myDome.log.AddToLog(TAction.Info_Internet_Connection_Check, myDome.DomeAzCounter, myDome.DriverError.ErrorNum & " Internet Connection Lost - Close Shutters")
                                ' Reset Counter
                                Lost_Internet_Connection_Counter = 0
                            End If
                        End If
                    Else
                        'Read connection
                        Lost_Internet_Connection_Counter = 0
                    End If
                End If
            End If
            ' A fixed five-second pause ends every pass, on top of any one-second pauses from
            ' tasks that ran.
            Dome_TopLevel_Command.Pause_Soft(5000)
            ' This end-of-pass report pushes whatever label text was set last; if no task ran, the
            ' handler shows the empty text left by the previous report.
            BackGround_Ftp.ReportProgress(Task_Loop_Time)
        End While

    End Sub

    ''' <summary>
    ''' Runs on the UI thread. It shows the pending text and clears it, so each message appears once
    ''' and a later report without new text blanks the label.
    ''' </summary>
    Private Sub BackGround_Ftp_ProgresChanged(ByVal sender As System.Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles BackGround_Ftp.ProgressChanged
        S_Label_FTP_Status.Text = S_Label_FTP_Text
        S_Label_FTP_Text = ""
    End Sub

#End Region

#Region "Dome_Commands"

    ''' <summary>
    ''' Command worker loop that calls _DomeCommands about every 603 ms while a card object exists,
    ''' reporting a counter that counts 0 to 999 and wraps.
    ''' </summary>
    Private Sub BackGround_Dome_Command_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackGround_Dome_Command.DoWork
        Dim Task_Loop_Time As Integer = 0
        If BackGround_Dome_Command.CancellationPending Then Return

        While Not (BackGround_Dome_Command Is Nothing) And Not (BackGround_Dome_Command.CancellationPending)

            If (Not (myDome.card Is Nothing)) Then
                _DomeCommands()
                Dome_TopLevel_Command.Pause_Soft(603)
                Task_Loop_Time = Task_Loop_Time + 1
                ' Wraps the counter: after 999 the next value is 1000, which becomes 0.
                If (Task_Loop_Time > 999) Then Task_Loop_Time = 0
                BackGround_Dome_Command.ReportProgress(Task_Loop_Time)

            End If
        End While

    End Sub

    Private Sub BackGround_Dome_Command_ProgresChanged(ByVal sender As System.Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles BackGround_Dome_Command.ProgressChanged
        ' Format "#000" pads the counter to three digits, for example 7 shows as "007| ".
        S_Label_Dome_Command_Progress.Text = Format$(e.ProgressPercentage, "#000") & "| "
    End Sub

#End Region

#Region "Dome_State"

    ''' <summary>
    ''' State worker loop that reads the card state, pauses 250 ms, then reads the multimeter link
    ''' strength, and reports a wrapping counter after each pass.
    ''' </summary>
    Private Sub BackGround_Dome_State_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackGround_Dome_State.DoWork
        Dim Task_Loop_Time As Integer = 0

        If BackGround_Dome_State.CancellationPending Then Return

        While Not (BackGround_Dome_State Is Nothing) And Not (BackGround_Dome_State.CancellationPending)

            If (Not (myDome.card Is Nothing)) Then
                _Read_Card_State()
                Dome_TopLevel_Command.Pause_Soft(250)
                ' The card is checked again because it may have been set to Nothing during the
                ' pause after the first check.
                If (Not (myDome.card Is Nothing)) Then
                    Dim LinkStrength As Object = myDome.card.Multimeter_LinkStrength_Read
                End If
                Task_Loop_Time = Task_Loop_Time + 1
                If (Task_Loop_Time > 999) Then Task_Loop_Time = 0
                BackGround_Dome_State.ReportProgress(Task_Loop_Time)

            End If
        End While

    End Sub

    ''' <summary>
    ''' The state display is redrawn here on the UI thread after each state poll, so the screen
    ''' refreshes at the polling rate, and only while a card object exists.
    ''' </summary>
    Private Sub BackGround_Dome_State_ProgresChanged(ByVal sender As System.Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles BackGround_Dome_State.ProgressChanged
        S_Label_Dome_Status_progress.Text = Format$(e.ProgressPercentage, "#000") & "| "
        If (Not (myDome.card Is Nothing)) Then
            _DomeStateDisplay()
        End If
    End Sub

#End Region

#Region "Telescope_State"

    ''' <summary>
    ''' Telescope worker loop. Each pass polls the telescope status when one is set, sleeps the
    ''' configured scan interval, reports progress, then takes at most one action from the head of
    ''' Telescope_Action_List and runs it with the wait calls it needs. N queued actions therefore
    ''' take at least N intervals, and each action blocks the loop until its waits return.
    ''' </summary>
    Private Sub BackGround_Telescope_State_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackGround_Telescope_State.DoWork
        Dim Task_Loop_Time As Integer = 0
        Dim ra, dec, alt, az As Double
        Dim ScriptInfo As String

        ra = 0.0 : dec = 0.0 : alt = 0.0 : az = 0.0 : ScriptInfo = ""
        If BackGround_Telescope_State.CancellationPending Then Return
        While Not (BackGround_Telescope_State Is Nothing) And Not (BackGround_Telescope_State.CancellationPending)
            If (Not (myDome.Global_Telescope Is Nothing)) Then
                myDome.Global_Telescope.Get_Telescope_Status()
            End If
            ' The setting is in seconds and Pause_Soft takes milliseconds, so a setting of 2 gives
            ' a 2000 ms pause.
            Dome_TopLevel_Command.Pause_Soft(My.Settings.Def_TelescopePositionScanInterval * 1000)
            Task_Loop_Time = Task_Loop_Time + 1
            If (Task_Loop_Time > 999) Then Task_Loop_Time = 0
            BackGround_Telescope_State.ReportProgress(Task_Loop_Time)

            ' Check for Telescope Command
            If (myDome.Telescope_Action_List.Count > 0) Then
                ' The queue is read first-in, first-out; the head entry's command and its ra, dec,
                ' alt, az and ScriptInfo values are copied before removal.
                myDome.Telescope_Action_Command = myDome.Telescope_Action_List(0).telescope_action_command
                ra = myDome.Telescope_Action_List(0).ra : dec = myDome.Telescope_Action_List(0).dec : alt = myDome.Telescope_Action_List(0).alt : az = myDome.Telescope_Action_List(0).az
                ScriptInfo = myDome.Telescope_Action_List(0).ScriptInfo
                ' The entry is removed before it is executed, so an action that fails is not
                ' retried on the next pass.
                myDome.Telescope_Action_List.RemoveAt(0)
            Else
                myDome.Telescope_Action_Command = myDome.Telescope_Cmd.DoNothing
            End If

            Select Case myDome.Telescope_Action_Command
                Case myDome.Telescope_Cmd.Connect
                    Dome_TopLevel_Command.Global_Telescope_Connect()
                    Dome_TopLevel_Command.Global_Telescope_Wait_For_Connect()

                Case myDome.Telescope_Cmd.Disconnect
                    Dome_TopLevel_Command.Global_Telescope_DisConnect()
                    Dome_TopLevel_Command.Global_Telescope_Wait_For_disConnect()

                Case myDome.Telescope_Cmd.Home
                    Dome_TopLevel_Command.Global_Telescope_Home()
                    Dome_TopLevel_Command.Global_Telescope_Wait_For_Start_Slewing()
                    Dome_TopLevel_Command.Global_Telescope_Wait_For_Stop_Slewing()

                Case myDome.Telescope_Cmd.Park
                    Dome_TopLevel_Command.Global_Telescope_Park_On()
                    Dome_TopLevel_Command.Global_Telescope_Wait_For_Park()

                Case myDome.Telescope_Cmd.Unpark
                    Dome_TopLevel_Command.Global_Telescope_Park_Off()
                    Dome_TopLevel_Command.Global_Telescope_Wait_For_UnPark()

                Case myDome.Telescope_Cmd.GoToAltAz
                    ' The target comes from myDome.Global_Telescope_GoTo_Alt and
                    ' Global_Telescope_GoTo_Az, not from the alt and az copied from the queue
                    ' entry; the same holds for the Ra/Dec case below.
                    Dome_TopLevel_Command.Global_Telescope_GoTo_AltAz(myDome.Global_Telescope_GoTo_Alt, myDome.Global_Telescope_GoTo_Az, My.Settings.Def_Telescope_Sync_Slave)
                    Dome_TopLevel_Command.Global_Telescope_Wait_For_Start_Slewing()
                    Dome_TopLevel_Command.Global_Telescope_Wait_For_Stop_Slewing()

                Case myDome.Telescope_Cmd.GoToRaDec
                    Dome_TopLevel_Command.Global_Telescope_GoTo_RaDec(myDome.Global_Telescope_GoTo_Ra, myDome.Global_Telescope_GoTo_Dec, My.Settings.Def_Telescope_Sync_Slave)
                    Dome_TopLevel_Command.Global_Telescope_Wait_For_Start_Slewing()
                    Dome_TopLevel_Command.Global_Telescope_Wait_For_Stop_Slewing()

                Case myDome.Telescope_Cmd.Wait_For_Connect
                    Dome_TopLevel_Command.Global_Telescope_Wait_For_Connect()

                Case myDome.Telescope_Cmd.Wait_For_DisConnect
                    Dome_TopLevel_Command.Global_Telescope_Wait_For_disConnect()

                Case myDome.Telescope_Cmd.Wait_For_Park
                    Dome_TopLevel_Command.Global_Telescope_Wait_For_Park()

                Case myDome.Telescope_Cmd.Wait_For_UnPark
                    Dome_TopLevel_Command.Global_Telescope_Wait_For_UnPark()

                Case myDome.Telescope_Cmd.Wait_For_Stop_Slewing
                    Dome_TopLevel_Command.Global_Telescope_Wait_For_Stop_Slewing()

                Case myDome.Telescope_Cmd.Wait_For_Start_Slewing
                    Dome_TopLevel_Command.Global_Telescope_Wait_For_Start_Slewing()

                Case myDome.Telescope_Cmd.SetRates
                    ' SetRates is the only case that uses the ra and dec values copied from the
                    ' dequeued entry, passing them as the two rates.
                    Dome_TopLevel_Command.Global_Telescope_SetRates(ra, dec)
            End Select
            ' Reset to DoNothing after every pass, so myDome.Telescope_Action_Command shows a
            ' command only while it is running.
            myDome.Telescope_Action_Command = myDome.Telescope_Cmd.DoNothing
        End While
    End Sub

    ''' <summary>
    ''' Left empty: the telescope worker's progress reports cause no UI update.
    ''' </summary>
    Private Sub BackGround_Telescope_State_ProgresChanged(ByVal sender As System.Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles BackGround_Telescope_State.ProgressChanged
    End Sub

#End Region


End Class
