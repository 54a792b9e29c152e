''' <summary>
''' Loads dome scripts, text files named after the script in the script directory, and runs them
''' line by line. Each line is split into a command word and up to two parameters, where a parameter
''' may be a single-quoted phrase, and ScriptCommandProcesor maps each command to a dome, telescope,
''' shutter or relay action through Dome_TopLevel_Command. RunScript enforces the order: check that
''' the file is non-empty, clear the list, load, then process. The shared fields expose the running
''' line and script name to other code and let it stop a run through CancelScriptExecution.
''' </summary>
Public Class DomeScriptProcesor
    ''' <summary>
    ''' Shared by all instances: the line being dispatched and its 1-based position, readable by
    ''' other code while a script runs.
    ''' </summary>
    Public Shared CurrentScriptLine As TScriptLine
    Public Shared CurrentScriptName As String = ""
    Public Shared CurrentLineNumber As Integer = 0
    ''' <summary>
    ''' Set to True from outside to stop a run; checked after each dispatched line, and reset to
    ''' False both at run start and on exit.
    ''' </summary>
    Public Shared CancelScriptExecution As Boolean = False
    ''' <summary>
    ''' Parsed lines in file order, blank lines excluded.
    ''' </summary>
    Public m_Script As New List(Of TScriptLine)
    Public m_ScriptName As String = ""

    ''' <summary>
    ''' One parsed line; parameters hold raw text, a quoted parameter keeps its quotes, and an
    ''' absent one is "".
    ''' </summary>
    Public Structure TScriptLine
        Dim ScriptCommand As String
        Dim CommandParam1 As String
        Dim CommandParam2 As String

    End Structure


    Property ScriptName() As String
        Get
            ScriptName = m_ScriptName

        End Get
        Set(ByVal Value As String)
            m_ScriptName = Value
        End Set
    End Property


    ' Gets next word before space char from string s
    Private Function ReadNextSpaceValue(ByRef s As String) As String
        ' A token starting with ' runs to the next ' and keeps both quotes: from "'Open now' 5" it
        ' returns "'Open now'" and leaves "5". Otherwise s is trimmed and the text up to the first
        ' space is returned, so "GOTO 180" gives "GOTO" and leaves "180"; with no space the whole
        ' rest is returned and s becomes empty.
        Dim ss As String = ""
        Dim i As Integer

        i = s.IndexOf(" ")
        If CStr(s(0)) = "'" Then
            'Do string reading when text begin with '
            i = s.IndexOf("'", 1)
            ss = s.Substring(0, i + 1)
            If i + 1 < Len(s) Then s = s.Substring(i + 2, Len(s) - i - 2).Trim Else s = ""
            Return ss

        End If
        s = s.Trim()
        ss = ""
        i = s.IndexOf(" ")
        If i > 0 Then
            ss = s.Substring(0, i)
            s = s.Substring(i + 1, Len(s) - i - 1)
            Return ss

        End If
        ss = s
        s = ""
        Return ss
    End Function

    ''' <summary>
    ''' Appends each non-blank line of the named file to this instance's m_Script as a command plus
    ''' two parameters, and stores the name on Script; runtime errors are passed over by Resume
    ''' Next. Any text after the third token on a line is dropped.
    ''' </summary>
    Public Sub ScriptLoad(ByVal ScriptName As String, Script As DomeScriptProcesor)
        ' load script file from "Script" dir with file name "ScriptCommandName".txt
        Dim AllTextLines As System.IO.StreamReader
        Dim FullScriptFileName As String
        On Error Resume Next

        FullScriptFileName = GetScriptFileName(ScriptName)
        ' The reader is opened before the existence test. A failed open is skipped, and the
        ' check below then bypasses the loop.
        AllTextLines = My.Computer.FileSystem.OpenTextFileReader(FullScriptFileName)

        Script.ScriptName = ScriptName
        If My.Computer.FileSystem.FileExists(FullScriptFileName) = True AndAlso AllTextLines IsNot Nothing Then

            Do Until AllTextLines.EndOfStream
                Dim ScriptCommand As String = ""
                Dim ScriptCommandParam1 As String = ""
                Dim ScriptCommandParam2 As String = ""
                Dim AllTextLine As String = AllTextLines.ReadLine()
                Dim ScriptLine As TScriptLine

                ScriptLine = Nothing
                ScriptCommand = ReadNextSpaceValue(AllTextLine).Trim()
                ScriptCommandParam1 = ReadNextSpaceValue(AllTextLine).Trim()
                ScriptCommandParam2 = ReadNextSpaceValue(AllTextLine).Trim() 'this must be last record in this while loop
                ScriptLine.ScriptCommand = ScriptCommand
                ScriptLine.CommandParam1 = ScriptCommandParam1
                ScriptLine.CommandParam2 = ScriptCommandParam2

                ' A line whose first token is empty, such as a blank line, adds nothing.
                If ScriptCommand <> "" Then
                    m_Script.Add(ScriptLine)
                End If
                ScriptLine = Nothing
            Loop

            AllTextLines.Close()
            AllTextLines = Nothing
        End If

    End Sub


    ''' <summary>
    ''' Walks Script.m_Script in order, upper-casing each command so matching ignores case, and
    ''' passes it with its parameters and a progress message to Dome_TopLevel_Command. An unknown
    ''' command matches no case but is still counted in CurrentLineNumber.
    ''' </summary>
    Sub ScriptCommandProcesor(ByVal Script As DomeScriptProcesor)
        Dim msg As String
        CurrentLineNumber = 0
        CancelScriptExecution = False
        For Each ScriptLine In Script.m_Script

            myDome.Mode = CardIo.TAction.Script_Execution
            CurrentScriptLine = ScriptLine
            CurrentLineNumber += 1
            ' Progress text: the third of ten lines, "goto", in script "Night" gives "3/10 | goto
            ' | Night".
            msg = CurrentLineNumber & "/" & Script.m_Script.Count & " | " & ScriptLine.ScriptCommand & " | " & Script.ScriptName
            Select Case ScriptLine.ScriptCommand.ToUpper
                Case "GOTO"
                    Dome_TopLevel_Command.DomeAction_List_Add_Command(CardIo.TAction.Dome_GoToAzPosition, ScriptLine.CommandParam1, 0, msg)
                Case "ENCGOTO"
                    Dome_TopLevel_Command.DomeAction_List_Add_Command(CardIo.TAction.Dome_GoToEncoderValue, ScriptLine.CommandParam1, 0, msg)

                Case "STOP"
                    Dome_TopLevel_Command.DomeAction_List_Add_Command(CardIo.TAction.DomeStop, 0, 0, msg)
                Case "FINDHOME"
                    Dome_TopLevel_Command.DomeAction_List_Add_Command(CardIo.TAction.Dome_GoToHomePosition, 0, 0, msg)
                Case "PARK"
                    Dome_TopLevel_Command.DomeAction_List_Add_Command(CardIo.TAction.Dome_GoToParkPosition, 0, 0, msg)
                Case "DEROTATE"
                    Dome_TopLevel_Command.DomeAction_List_Add_Command(CardIo.TAction.Dome_Derotate, 0, 0, msg)
                Case "SCOPECONNECT"
                    Dome_TopLevel_Command.DomeAction_List_Add_Command(CardIo.TAction.Info_Scope_Connect, 0, 0, msg)
                Case "SCOPEDISCONNECT"
                    Dome_TopLevel_Command.DomeAction_List_Add_Command(CardIo.TAction.Info_Scope_Disconnect, 0, 0, msg)
                Case "SCOPEPARK"
                    Dome_TopLevel_Command.DomeAction_List_Add_Command(CardIo.TAction.Info_Scope_Park, 0, 0, msg)
                Case "SCOPEUNPARK"
                    Dome_TopLevel_Command.DomeAction_List_Add_Command(CardIo.TAction.Info_Scope_UnPark, 0, 0, msg)
                Case "SCOPEGOTOALTAZ"
                    Dome_TopLevel_Command.DomeAction_List_Add_Command(CardIo.TAction.Info_Scope_GoToAltAz, ScriptLine.CommandParam1, ScriptLine.CommandParam2, msg)
                Case "SCOPEGOTORADEC"
                    Dome_TopLevel_Command.DomeAction_List_Add_Command(CardIo.TAction.Info_Scope_GoToRaDec, ScriptLine.CommandParam1, ScriptLine.CommandParam2, msg)
                Case "SCOPEWAITFOROPERATIONFINISH"
                    Dome_TopLevel_Command.DomeAction_List_Add_Command(CardIo.TAction.Info_Scope_Wait_For_Operation_Finish, ScriptLine.CommandParam1, ScriptLine.CommandParam2, msg)
                Case "SCOPEHOME"
                    Dome_TopLevel_Command.DomeAction_List_Add_Command(CardIo.TAction.Info_Scope_Home, 0, 0, msg)

                Case "SCOPEGOTOCURRENTMOONPOSITION"
                    'Get current moon and run scope goto to that position
                    Dim MoonCoord As Dome_TopLevel_Command.Planet_Struct = Dome_TopLevel_Command.Get_Planet("MOON")
                    Dome_TopLevel_Command.Calculate_Current_Sun_Moon_Position(MoonCoord, Now)
                    ' Moon and sun gotos use the RA/Dec computed for Now and pass an empty message
                    ' instead of msg.
                    Dome_TopLevel_Command.DomeAction_List_Add_Command(CardIo.TAction.Info_Scope_GoToRaDec, MoonCoord.Ra, MoonCoord.Dec, "")
                Case "SCOPEGOTOCURRENTSUNPOSITION"
                    'Get current sun and run scope goto to that position
                    Dim SunCoord As Dome_TopLevel_Command.Planet_Struct = Dome_TopLevel_Command.Get_Planet("SUN")
                    Dome_TopLevel_Command.Calculate_Current_Sun_Moon_Position(SunCoord, Now)
                    Dome_TopLevel_Command.DomeAction_List_Add_Command(CardIo.TAction.Info_Scope_GoToRaDec, SunCoord.Ra, SunCoord.Dec, "")

                ' "ScopeSetRates".ToUpper equals "SCOPESETRATES", so this case matches the
                ' upper-cased command like the others.
                Case "ScopeSetRates".ToUpper
                    Dome_TopLevel_Command.DomeAction_List_Add_Command(CardIo.TAction.Info_Scope_SetRates, ScriptLine.CommandParam1, ScriptLine.CommandParam2, msg)
                Case "SYNCSCOPE_ON"
                    Dome_TopLevel_Command.DomeAction_List_Add_Command(CardIo.TAction.Dome_SyncWithScope_On, 0, 0, msg)
                Case "SYNCSCOPE_OFF"
                    Dome_TopLevel_Command.DomeAction_List_Add_Command(CardIo.TAction.Dome_SyncWithScope_Off, 0, 0, msg)
                Case "GOTOTELESCOPEPOSITION"
                    If Not myDome.Global_Telescope Is Nothing Then
                        ' The dome azimuth is computed from the telescope's current alt/az, hour
                        ' angle, dec and pier side, converted to degrees and stored in
                        ' myDome.DomeGoToAz before it is queued; nothing happens when no telescope
                        ' is set.
                        myDome.DomeGoToAz = Astro32.raddeg(myDome.TelescopeToDomePosition(myDome.Global_Telescope.Alt, myDome.Global_Telescope.Az, myDome.Global_Telescope.HourAngle, myDome.Global_Telescope.Dec, myDome.Global_Telescope.SideOfPier, myDome.Global_Telescope.PartOfTheSky))
                        Dome_TopLevel_Command.DomeAction_List_Add_Command(CardIo.TAction.Dome_GoToAzPosition, myDome.DomeGoToAz, 0, msg)
                    End If

                Case "SHUTTER1"
                    Dome_TopLevel_Command.myDomeShutter_Top_For_Scripts(1, ScriptLine.CommandParam1, ScriptLine.CommandParam2, msg)
                Case "SHUTTER2"
                    Dome_TopLevel_Command.myDomeShutter_Top_For_Scripts(2, ScriptLine.CommandParam1, ScriptLine.CommandParam2, msg)
                Case "RELAY" 'move relay on or off


                    'Format can be: relay_name, previewinfo
                    'Relay top level command is not relevant for move relay command, becouse there is need to find out if relay is enabled or disabled
                    'Find out what relay is this
                    Dim Relay As Dome_TopLevel_Command.Relays = Dome_TopLevel_Command.Relay_Name_To_Relay(ScriptLine.CommandParam1)

                    ' The second parameter carries the on/off value and the relay from the first
                    ' parameter is passed as looked up.
                    Dome_TopLevel_Command.Relay_On_Off_ForScriptOperations(Relay, ScriptLine.CommandParam2, msg)

                Case "WAIT"
                    Dome_TopLevel_Command.DomeAction_List_Add_Command(CardIo.TAction.Wait, ScriptLine.CommandParam1, 0, msg)
                Case "WEATHERPROTECT_ON"
                    Dome_TopLevel_Command.DomeAction_List_Add_Command(CardIo.TAction.Dome_Weather_Protect_On, 0, 0, msg)
                Case "WEATHERPROTECT_OFF"
                    Dome_TopLevel_Command.DomeAction_List_Add_Command(CardIo.TAction.Dome_Weather_Protect_Off, 0, 0, msg)
                Case "MESSAGE"
                    Dome_TopLevel_Command.DomeAction_List_Add_Command(CardIo.TAction.Message, ScriptLine.CommandParam1, ScriptLine.CommandParam2, msg)
                Case "CARDRECONNECT"
                    Dome_TopLevel_Command.DomeAction_List_Add_Command(CardIo.TAction.CardReconnect, ScriptLine.CommandParam1, ScriptLine.CommandParam2, msg)
            End Select
            'Check is script commandised to cancel script execution
            If CancelScriptExecution = True Then
                ' Reset before leaving so the next run does not stop at its first line.
                CancelScriptExecution = False
                Exit Sub
            End If
        Next


    End Sub

    ''' <summary>
    ''' Plain concatenation: directory setting "Scripts" and name "Open" give "Scripts\Open.txt".
    ''' </summary>
    Function GetScriptFileName(ByVal ScriptName As String) As String
        Dim FileName As String
        FileName = My.Settings.Def_Script_Directory & "\" & ScriptName & ".txt"
        GetScriptFileName = FileName
    End Function


    ''' <summary>
    ''' Writes every line of the box followed by CRLF, so the file always ends with a line break,
    ''' and overwrites any existing file because append is False.
    ''' </summary>
    Sub Script_Save_From_RichTextBox(ByVal ScriptName As String, ByVal ScriptRichTextBox As System.Windows.Forms.RichTextBox)
        Dim FullScriptFileName As String
        Dim ScriptFile As String
        Dim ScriptFileLine As String
        Dim i As Integer = 0

        FullScriptFileName = GetScriptFileName(ScriptName)
        ScriptFile = ""
        i = 0
        For Each ScriptFileLine In ScriptRichTextBox.Lines
            ScriptFile = ScriptFile & ScriptRichTextBox.Lines(i) & vbCrLf
            i += 1
        Next
        My.Computer.FileSystem.WriteAllText(FullScriptFileName, ScriptFile, False)


    End Sub

    ''' <summary>
    ''' True only for an existing file with a length above zero, so RunScript skips empty scripts.
    ''' </summary>
    ReadOnly Property ScriptExists(ScriptName As String) As Boolean
        Get
            Dim FullScriptFileName As String

            FullScriptFileName = GetScriptFileName(ScriptName)
            ScriptExists = False
            If My.Computer.FileSystem.FileExists(FullScriptFileName) = True Then
                If My.Computer.FileSystem.GetFileInfo(FullScriptFileName).Length > 0 Then ScriptExists = True Else ScriptExists = False
            End If
        End Get

    End Property


    ''' <summary>
    ''' Clears m_Script before loading so lines from an earlier load are not run again, then
    ''' dispatches the freshly loaded lines.
    ''' </summary>
    Public Sub RunScript(ByVal Script As DomeScriptProcesor)

        If ScriptExists(Script.ScriptName) = True Then
            m_Script.Clear()
            ScriptLoad(Script.ScriptName, Script)
            ScriptCommandProcesor(Script)
        End If
    End Sub

End Class
