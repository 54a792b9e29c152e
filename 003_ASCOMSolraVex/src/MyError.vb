' Turns numeric dome, card and telescope error codes into fixed-width text and records each newly
' reported code in a card-error log file. Setting ErrorNum stores the code. When the code is
' nonzero and differs from the last nonzero code, ErrorNum passes it with myDome.card.ErrorInfo to
' AddToErrorLog. AddToErrorLog resolves the log path once through GetErrorLogFileName, lets
' myDome.log.TruncateLog rotate an oversized file, then appends one timestamped line built by
' Error2Txt. A per-instance lock keeps rotation and append together for concurrent callers.
Imports ASCOM.SolraVex.MyLog

Public Class MyError

    Private m_Error_Num As myDome.st_Errors = myDome.st_Errors._NoErrors
    ''' <summary>
    ''' Last nonzero code that was set; it is compared against new codes so that a repeated code is
    ''' logged only once.
    ''' </summary>
    Private m_Error_Num_Old As myDome.st_Errors = myDome.st_Errors._NoErrors
    Public set_error_inProgress As Boolean = False

    ''' <summary>
    ''' Empty until the first AddToErrorLog call, then cached for the life of the instance.
    ''' </summary>
    Private m_Error_Log_FileName As String = ""

    Private AddToErrorLog_Lock As New Object

    ''' <summary>
    ''' Each case assigns only the description; the code prefix is added after the Select, so a code
    ''' with no case still gets a line reading Unknown Error.
    ''' </summary>
    Public Function Error2Txt(ByVal value As UInteger) As String
        Error2Txt = ""
        Dim FormatTxt As String = "0000"
        Select Case value
            ' USB card errors
            Case 0 : Error2Txt = "No Error"
            Case 1 : Error2Txt = "Invalid Handle"
            Case 2 : Error2Txt = "Card Not Found"
            Case 3 : Error2Txt = "Card not Opened"
            Case 4 : Error2Txt = "Card Io Error"
            Case 5 : Error2Txt = "No Resources"
            Case 6 : Error2Txt = "Bad Parameter"
            Case 7 : Error2Txt = "Invalid Baud Rate"
            Case 8 : Error2Txt = "Device Not Opened for Erase"
            Case 9 : Error2Txt = "Device Not Opened for Write"
            Case 10 : Error2Txt = "Failed To Write Device"
            Case 11 : Error2Txt = "EEprom Read Failed"
            Case 12 : Error2Txt = "EEprom Write Failed"
            Case 13 : Error2Txt = "EEprom Erase Failed"
            Case 14 : Error2Txt = "EEprom not present"
            Case 15 : Error2Txt = "EEprom not programed"
            Case 16 : Error2Txt = "Invalid Arguments"
            Case 17 : Error2Txt = "FTDI Not Supported command"
            Case 18 : Error2Txt = "FTDI - other error"

                ' Card errors
            Case 100 : Error2Txt = "Card Not Connected"
            Case 101 : Error2Txt = "Card Read Timeout"
            Case 102 : Error2Txt = "Card Write Timeout"
            Case 103 : Error2Txt = "Card Checksum Error"
            Case 104 : Error2Txt = "Card Packet Length Error"
            Case 105 : Error2Txt = "Card Function not Suported by Firmware"
            Case 106 : Error2Txt = "Card Parameter Error"
            Case 107 : Error2Txt = "Card Busy"
            Case 108 : Error2Txt = "Card Authorisation Error"
            Case 109 : Error2Txt = "Card To Fast Direction Change"
            Case 110 : Error2Txt = "Card Function Not Supported"
            Case 111 : Error2Txt = "Card Sync Error"
            Case 112 : Error2Txt = "Card On StandBy Mode"

                ' Communication
            Case 2000 : Error2Txt = "Card Communication Conflict"


                ' Dome errors
            Case 1000 : Error2Txt = "Dome Rotate too Slow"
            Case 1101 : Error2Txt = "Shutter 1 not start"
            Case 1102 : Error2Txt = "Shutter 1 move too long"
            Case 1103 : Error2Txt = "Weather protect"
            Case 1106 : Error2Txt = "Close Shutter-On Free Input Signal"
            Case 1107 : Error2Txt = "GoTo Az Not In Range"
            Case 1108 : Error2Txt = "GoTo RotateAngle Not In Range"
            Case 1109 : Error2Txt = "Dome Out Of Limits"
            Case 1110 : Error2Txt = "Shutter 2 not start"
            Case 1111 : Error2Txt = "Shutter 2 move too long"

            Case 1112 : Error2Txt = "Session time to long"
            Case 1113 : Error2Txt = "Computer lost internet connection"
            Case 1114 : Error2Txt = "Close Shutter-On Bad Weather Signal"
            Case 1116 : Error2Txt = "Close Shutter-On SafeSwich"

                ' Power errors
            Case 1201 : Error2Txt = "Power Fail or Battery too Low"
            Case 1200 : Error2Txt = "Power GoTo Failure"
            Case 1202 : Error2Txt = "No Main Card Power"
            Case 1204 : Error2Txt = "Dome Battery too Low"
            Case 1203 : Error2Txt = "Shutter Battery too Low"
            ' WARNING errors
            Case 1115 : Error2Txt = "Shutters have to small Link Strange Value "
            Case 1117 : Error2Txt = "You try open or close shutter when telescope is not in AtPark position"

            Case 2001 : Error2Txt = "Close Shutters on selected Time"

                ' driver checks (CardIo.TErrorType)
            Case 1300 : Error2Txt = "Waiting for the card"
            Case 1301 : Error2Txt = "Bad azimuth value"
            Case 1302 : Error2Txt = "Shutter power supply not connected"
            Case 1303 : Error2Txt = "Shutter over speed"
            Case 1304 : Error2Txt = "Shutter 1 over travel"
            Case 1305 : Error2Txt = "Shutter 2 over travel"
            Case 1306 : Error2Txt = "Shutter over current"
            Case 1308 : Error2Txt = "Can't open shutter because of clouds"

                ' errors wiht cards opened and closed
            Case 3001 : Error2Txt = "Card Reconnect while try to Open Card"

                ' telescope
            Case 4001 : Error2Txt = "Telescope connect error"
            Case 4002 : Error2Txt = "Telescope disconnect error"
            Case 4003 : Error2Txt = "Telescope park error"
            Case 4004 : Error2Txt = "Telescope unpark error"
            Case 4005 : Error2Txt = "Telescope slew to Alt Az error"
            Case 4006 : Error2Txt = "Telescope slew to Ra Dec error"


            Case Else : Error2Txt = "Unknown Error"
        End Select

        ' Code 7 becomes "0007 | Invalid Baud Rate", with the description padded to 42 characters
        ' so log columns line up. Codes above 9999 simply widen the number, and CInt throws for
        ' values above Integer.MaxValue.
        Error2Txt = Format(CInt(value), FormatTxt) & " | " & Error2Txt.PadRight(42)
    End Function

    Public Property ErrorNum() As UInteger
        Get
            ErrorNum = CType(m_Error_Num, UInteger)
        End Get
        Set(ByVal value As UInteger)
            m_Error_Num = CType(value, myDome.st_Errors)
            ' Zero clears the current code but leaves m_Error_Num_Old unchanged. So setting 101,
            ' 0, 101 logs once, while 101, 0, 102 logs twice.
            If value <> 0 Then
                If (Not value = 0 And Not m_Error_Num_Old = value) Then
                    ' ErrorNum here reads back the value just stored, and the card's ErrorInfo
                    ' text is logged with it.
                    AddToErrorLog(ErrorNum.ToString, myDome.card.ErrorInfo)
                End If
                m_Error_Num_Old = m_Error_Num
            End If
        End Set
    End Property

    Public Function GetErrorLogFileName() As String
        Dim FileName_Path As String

        ' The folder comes from the resolved program log path (the settings value, or else the
        ' default), so this log sits beside the program log. Only the name part of
        ' DefaultProgramLogCardError is kept.
        FileName_Path = My.Computer.FileSystem.GetParentPath(myDome.log.GetLogFileName(My.Settings.Def_Log_FileName, myDome.DefaultProgramLogFileName))
        GetErrorLogFileName = FileName_Path & "\" & My.Computer.FileSystem.GetName(myDome.DefaultProgramLogCardError)
    End Function

    Public Sub AddToErrorLog(ByVal ErrorNum As UInteger, ByVal errorInfo As String)
        ' Codes 0 and 33 are never written.
        If ErrorNum = 33 Or ErrorNum = 0 Then Exit Sub
        SyncLock AddToErrorLog_Lock

            Dim FileName As String
            Dim ToLog As String
            ' The path is resolved on the first write only; later changes to the log settings do
            ' not move this log.
            If m_Error_Log_FileName = "" Then
                m_Error_Log_FileName = GetErrorLogFileName()
            End If

            ' Not resolved again with GetLogFileName: it returns an existing file as it is, and
            ' would move one that does not exist yet to the parent of the current directory.
            FileName = m_Error_Log_FileName
            ' Rotation runs before the append, so after a rollover the new line starts a fresh
            ' file.
            myDome.log.TruncateLog(FileName)
            ' Layout is timestamp | four-digit code | padded description, followed by | info only
            ' when info is non-empty.
            ToLog = (Format(Now, "yyyy-MM-dd HH:mm:ss") + " | " + Error2Txt(ErrorNum) + IIf(errorInfo <> "", (" | " + errorInfo), "")) + vbCrLf
            ' A failed write is ignored and the entry is lost; callers get no signal.
            Try
                My.Computer.FileSystem.WriteAllText(FileName, ToLog, True)
            Catch ex As Exception

            End Try
        End SyncLock
    End Sub

End Class
