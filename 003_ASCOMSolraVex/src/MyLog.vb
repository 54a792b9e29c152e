' Writes the driver's text logs: a program activity log, an ASCOM command log, a one-line current
' status file, free-form appends and a stack-trace debug dump. GetLogFileName turns a configured
' or default name into a usable path; AddToLog caches that result in a shared field, while
' AddToASCOMLog resolves it on every call. Before appending, both of those writers call
' TruncateLog, which renames a file grown past the configured size to an Old_ copy so the next
' write starts a new file. Each method takes its own lock, so calls to one method are serialized
' but different methods can run side by side.
Imports System.IO
Imports System.Security.Permissions
Imports System.Threading

Public Class MyLog


    ''' <summary>
    ''' Shared by all instances. Empty means the program log path is not resolved yet; once set,
    ''' AddToLog keeps using it even if the settings change.
    ''' </summary>
    Public Shared m_LogFilename_Program As Object = ""

    Public Shared m_LogFileName_Ascom As Object = ""

    Private CreateLog_Lock As New Object

    Private TruncateLog_Lock As New Object

    Private AddToLog_Lock As New Object

    Private CurrentStatus_Lock As New Object

    Private m_LogFileName_CurrentStatus As Object = ""
    Dim GetCurrentStatusLogFileName_Lock As New Object
    Dim CurrentStatus_Write_To_File_Lock As New Object
    Dim GetLogFileName_Write_To_File_Lock As New Object
    Private AddToASCOMLog_Lock As New Object
    Private FreeLogAdd_Lock As New Object
    Private DebugToFile_Lock As New Object

    ''' <summary>
    ''' Returns True only when the file was missing and the header line was written. An existing
    ''' file, or any I/O failure, gives False and leaves the file as it is.
    ''' </summary>
    Public Function CreateLog(ByVal logFileName) As Object

        SyncLock CreateLog_Lock

            CreateLog = False
            Try
                If Not My.Computer.FileSystem.FileExists(logFileName) Then
                    My.Computer.FileSystem.WriteAllText(logFileName, "'Log Create: " & Now & vbCrLf, False)
                    CreateLog = True
                End If
            Catch ex As Exception
            End Try
        End SyncLock
    End Function
    ''' <summary>
    ''' On Error Resume Next skips any runtime error, so a failed delete or rename leaves the log in
    ''' place and the next write just appends to it.
    ''' </summary>
    Public Sub TruncateLog(ByVal logFileName As String)
        On Error Resume Next
        SyncLock TruncateLog_Lock

            If My.Computer.FileSystem.FileExists(logFileName) Then
                Dim FileLength As Long
                FileLength = My.Computer.FileSystem.GetFileInfo(logFileName).Length
                Dim MaxLength As Integer
                ' The setting is in kilobytes: a value of 500 gives 512000 bytes, so a 512001-byte
                ' file is rotated and a 512000-byte one is not.
                MaxLength = My.Settings.Def_Log_Max_File_Size * 1024
                If FileLength > MaxLength Then  ' bigger than Setup.Def_Log_Max_File_Size
                    Dim Path_name As String
                    Dim Old_FileName_with_Path As String
                    Dim Old_FileName_No_Path As String
                    Path_name = My.Computer.FileSystem.GetParentPath((logFileName))
                    Old_FileName_No_Path = "Old_" & My.Computer.FileSystem.GetName((logFileName))
                    Old_FileName_with_Path = Path_name & "\" & Old_FileName_No_Path

                    ' Only one earlier generation is kept; the old copy is removed first so the
                    ' rename has a free target.
                    If My.Computer.FileSystem.FileExists(Old_FileName_with_Path) Then
                        My.Computer.FileSystem.DeleteFile(Old_FileName_with_Path)
                    End If
                    ' RenameFile takes a bare name, so app.log becomes Old_app.log in the same
                    ' folder, and the next append creates a new app.log.
                    My.Computer.FileSystem.RenameFile(logFileName, Old_FileName_No_Path)
                End If
            End If

        End SyncLock
        On Error GoTo 0

    End Sub

    ''' <summary>
    ''' Always returns 0; nothing is written when logging is disabled in settings.
    ''' </summary>
    Public Function AddToLog(ByVal DomeAction As CardIo.TAction, ByVal DomeAzCounter As Int64, ByVal LogEntry As String) As Byte
        SyncLock AddToLog_Lock
            'logging lock
            Dim TimeText As String
            Dim FileName As String
            TimeText = Format(Now, "yyyy/MM/dd HH:mm:ss")
            Dim DomeActionText As String
            Dim tempStr As String
            DomeActionText = ""
            FileName = My.Settings.Def_Log_FileName

            Try
                AddToLog = 0
                If Not My.Settings.Def_Log_Enable Then Exit Function

                ' if file is not selected 
                If m_LogFilename_Program = "" Then
                    m_LogFilename_Program = GetLogFileName(FileName, myDome.DefaultProgramLogFileName)
                End If

                FileName = m_LogFilename_Program

                ' The size check runs before the append, so a file can exceed the limit by one
                ' entry until the next call rotates it.
                TruncateLog(FileName)

                DomeActionText = myDome.DomeActionToTxt(DomeAction)
                ' Padding gives fixed columns (action 35, shutter 9, entry 36, azimuth 4).
                ' PadRight never shortens text, so longer values push the later columns right.
                DomeActionText = DomeActionText.PadRight(35)
                tempStr = myDome.GetShutterStatusTxt().PadRight(9)
                LogEntry = LogEntry.PadRight(36)


                LogEntry = TimeText & "; " & DomeActionText & "; " & LogEntry & "; Shutter:" & tempStr & ";  DomeAz=" & DomeAzCounter.ToString.PadRight(4)
                If myDome.Global_Telescope IsNot Nothing Then
                    LogEntry &= "; ScopeAlt: " & myDome.Global_Telescope.Alt_Txt & "; Az: " & myDome.Global_Telescope.Az_Txt
                    LogEntry &= "; ScopeHa: " & myDome.Global_Telescope.HourAngle_Txt & "; SideOfPier: " & myDome.Global_Telescope.SideOfPier_ToString(myDome.Global_Telescope.SideOfPier)
                End If

                LogEntry += vbCrLf
                My.Computer.FileSystem.WriteAllText(FileName, LogEntry, True)
            Catch ex As Exception
                ' The message box blocks this thread while the lock is held, so other AddToLog
                ' callers wait until it is closed.
                MsgBox("There is the problem with write to log: " + vbCrLf + FileName)
            End Try
        End SyncLock
    End Function

    ''' <summary>
    ''' Builds a one-line snapshot of dome action, shutter, azimuth, counter and home sensor;
    ''' azimuth uses 000.00, so 5.5 prints as 005.50.
    ''' </summary>
    Public Function CurrentStatus_Str(ByVal DomeAction As CardIo.TAction) As String
        SyncLock CurrentStatus_Lock

            CurrentStatus_Str = ""
            Dim tempStr As String
            tempStr = Format(Now, "yyyy/MM/dd HH:mm:ss")

            Try
                CurrentStatus_Str = tempStr & "; DomeAction: " & myDome.DomeActionToTxt(DomeAction) & "; Shutter State: " & myDome.card.Shutter_1_StateTxt() & "; DomeAz:" & Format(myDome.DomeAz, "000.00") & "; DomeAzCounter: " & myDome.DomeAzCounter.ToString & "; HomeSensorStatus: " & myDome.GetDomeAtHome().ToString
                If myDome.Global_Telescope IsNot Nothing Then
                    CurrentStatus_Str &= "; Scope Alt: " & myDome.Global_Telescope.Alt_Txt & "; Scope Az: " & myDome.Global_Telescope.Az_Txt
                    CurrentStatus_Str &= "; ScopeHa: " & myDome.Global_Telescope.HourAngle_Txt & "; SideOfPier: " & myDome.Global_Telescope.SideOfPier_ToString(myDome.Global_Telescope.SideOfPier)
                End If
            Catch ex As Exception
                ' If any dome or telescope member throws, the snapshot is replaced by the time and
                ' a not-connected note.
                CurrentStatus_Str = Now & "; Dome is not connected"
            End Try

        End SyncLock
    End Function


    ''' <summary>
    ''' Takes the name straight from the FTP status setting on first use and caches it; unlike the
    ''' other logs, it is not passed through GetLogFileName.
    ''' </summary>
    Public Function GetCurrentStatusLogFileName() As String
        SyncLock GetCurrentStatusLogFileName_Lock
            Try
                If m_LogFileName_CurrentStatus = "" Then

                    m_LogFileName_CurrentStatus = My.Settings.Def_Ftp_Server_Current_Dome_Status_FileName

                    Return (m_LogFileName_CurrentStatus)
                End If
            Catch ex As Exception
            End Try
            Return (m_LogFileName_CurrentStatus)
        End SyncLock
    End Function

    Public Function CurrentStatus_Write_To_File(ByVal DomeAction As CardIo.TAction) As Byte
        SyncLock CurrentStatus_Write_To_File_Lock
            Dim FileName As String
            Dim CurrentStatus As String
            FileName = GetCurrentStatusLogFileName()
            CurrentStatus = ""
            Try
                CurrentStatus = CurrentStatus_Str(DomeAction)
            Catch ex As Exception
            End Try

            Try
                ' Overwrites the file instead of appending, so it holds only the latest snapshot;
                ' write errors are swallowed.
                My.Computer.FileSystem.WriteAllText(FileName, CurrentStatus, False)
            Catch ex As Exception
            End Try
        End SyncLock

    End Function


    Public Function GetLogFileName(ByVal LogFileName As String, ByVal DefaultFileName As String)
        SyncLock GetLogFileName_Write_To_File_Lock
            ' if file is not selected 
            Try
                Dim Path_Name As String
                If LogFileName = "" Then
                    LogFileName = DefaultFileName
                End If
                Path_Name = My.Computer.FileSystem.GetParentPath((LogFileName))

                ' A file that already exists and has a folder part is used as given.
                If My.Computer.FileSystem.FileExists(LogFileName) And Path_Name <> "" Then
                    Return LogFileName
                End If
                ' need to find out path where is dll or another store place with needed access , when we run our program throught ASCOM Need Access to Dome file in Home path c:\  .. 
                Dim NewPath As String
                ' Otherwise only the name part is kept and placed in the parent of the current
                ' directory. With current directory C:\A\B and name x.log, the result is
                ' C:\A\x.log; when there is no parent, c: is used, giving c:\x.log.
                NewPath = My.Computer.FileSystem.CurrentDirectory ' Full Path like : "c:\Program Files\ASCOM\Dome Drivers\SolraVex.Dome"
                Path_Name = My.Computer.FileSystem.GetParentPath((NewPath))       '  "SolraVex.Dome" = > c:\Program Files\ASCOM\Dome Drivers\"
                If Path_Name = "" Then
                    Path_Name = "c:" ' home path
                End If
                LogFileName = My.Computer.FileSystem.GetName((LogFileName))
                LogFileName = Path_Name & "\" & LogFileName
                Return (LogFileName)
            Catch ex As Exception
                ' Any exception yields the default name at the root of drive c.
                Return ("c:\" & DefaultFileName)

            End Try
        End SyncLock
    End Function


    ''' <summary>
    ''' Resolves the path on every call, so a configured file that exists later is used as given.
    ''' Returns 1 after a successful write, and 0 when logging is disabled or the write fails.
    ''' </summary>
    Public Function AddToASCOMLog(ByVal Mode As String, ByVal AscomCommand As String, ByVal AscomCommandValue As String) As Byte
        SyncLock AddToASCOMLog_Lock

            Dim FileName As String
            FileName = My.Settings.Def_Log_FileName_ASCOM

            Try
                AddToASCOMLog = 0
                If Not My.Settings.Def_Log_Enable Then Exit Function

                Dim ToLog As String
                FileName = GetLogFileName(FileName, myDome.DefaultProgramLogASCOMFileName)
                TruncateLog(FileName)
                ToLog = Format(Now, "yyyy-MM-dd HH:mm:ss") + "| " + Mode + "| " + AscomCommand + "| " + AscomCommandValue + vbCrLf

                My.Computer.FileSystem.WriteAllText(FileName, ToLog, True)
                Return 1
            Catch ex As Exception

            End Try
        End SyncLock
    End Function
    ''' <summary>
    ''' Appends the text exactly as given, with no newline added and no rotation; errors are
    ''' ignored.
    ''' </summary>
    Public Sub FreeLogAdd(ByVal LogFileName As String, ByVal value As String)
        SyncLock FreeLogAdd_Lock
            Try
                My.Computer.FileSystem.WriteAllText(LogFileName, value, True)
            Catch ex As Exception
            End Try
        End SyncLock

    End Sub


    ''' <summary>
    ''' Writes frames 1 to 3 of the current stack (frame 0 is this method) as time, index, file,
    ''' line and method, one line each.
    ''' </summary>
    Public Sub DebugToFile()
        On Error Resume Next
        SyncLock DebugToFile_Lock


            Dim myFrame As New StackFrame()
            Dim myTrace As StackTrace
            Dim FileName As String
            Dim LineNum As String
            Dim MethodName As String

            ' True requests file and line details, which stay empty or zero without symbol files.
            ' On Error Resume Next lets a missing frame skip its statements instead of stopping.
            myTrace = New StackTrace(True)

            For i = 1 To 3
                myFrame = New StackFrame()
                myFrame = myTrace.GetFrame(i)
                FileName = My.Computer.FileSystem.GetName((myFrame.GetFileName)).PadRight(30)
                LineNum = myFrame.GetFileLineNumber().ToString.PadRight(5)
                MethodName = myFrame.GetMethod.Name.ToString.PadRight(30)
                Dim CurrentTime As String
                CurrentTime = Now.ToLongTimeString

                ' Goes through the global myDome.log instance, so it takes that instance's
                ' FreeLogAdd lock as well as this one.
                myDome.log.FreeLogAdd("c:\mivevia\FreeLog.txt", CurrentTime & " | i=" & i.ToString & " | " & FileName & " | " & LineNum & " | " & MethodName & vbCrLf)
            Next
        End SyncLock
        On Error GoTo 0
    End Sub

End Class
