' Turns the main form's buttons, menu items, checkboxes and script editor into dome, shutter and
' script commands, and draws the dome "radar" picture. Most motion handlers either set myDome.Mode
' or queue a command through Dome_TopLevel_Command.DomeAction_List_Add_Command, and many do both.
' Stop handlers disable the sync modes and send Ascom_Dome_Stop_Top; the main stop button also
' clears the dome and telescope action lists. Script handlers move text between ScriptRichTextBox
' and DomeScriptProcesor files named by ScriptName. Documentation and web menu items first try
' Open_With_Desktop_Opener and only launch a process or help viewer when it returns False.
Imports DCMlib
Imports DomeMapPoint

Partial Public Class MiveViaMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Renders a top-down dome view into a new bitmap the size of the PictureBox. The layers are
    ''' the cable wind-up arc, the slit pie, the wind arrow, the telescope, the wind-up count,
    ''' compass letters, the rim and ticks. GDI+ angles start at the 3 o'clock axis and grow
    ''' clockwise, so each pie subtracts 90 to make 0 degrees point north at the top. The same
    ''' Bitmap object is both returned and kept in Local_Dome_Radar_Image.
    ''' </summary>
    Private Function Draw_Dome_Radar(ByVal PictureBox As PictureBox) As Image
        Dim bm As New Bitmap(PictureBox.Width, PictureBox.Height, System.Drawing.Imaging.PixelFormat.Format24bppRgb)
        Dim g As Graphics
        Dim startX As Integer = 0
        Dim startY As Integer = 0
        Dim w As Integer
        Dim h As Single
        Dim i As Integer
        Dim j As Integer
        Dim my_dome_az As Integer
        Dim k As Integer
        Dim Brush As Brush
        Dim Telescope_Brush As Brush
        Dim Dome_Az_Brush As Brush
        Dim mytext_Brush As Brush
        Dim mytext_Font As System.Drawing.Font
        Dim tmp As Single
        Dim tmpa As Integer
        ' Clears every pixel one by one before any drawing, covering the full PictureBox area.
        For i = 0 To PictureBox.Width - 1
            For j = 0 To PictureBox.Height - 1
                bm.SetPixel(i, j, System.Drawing.Color.Transparent)
            Next j
        Next i

        i = 0
        j = 0
        ' tmp and h are the drawable width and height. w and k hold their halves as Integers,
        ' which the later translations use as the picture centre.
        g = Graphics.FromImage(bm)
        tmp = g.VisibleClipBounds.Width
        h = g.VisibleClipBounds.Height
        w = tmp / 2
        k = h / 2

        my_dome_az = myDome.DomeAz

        Dim HomeRotate As Integer
        ' tmpa is the home position in degrees, which is where the cable wind-up arc starts.
        tmpa = My.Settings.Def_DomeHomePosition
        ' HomeRotate is the accumulated rotation angle from the rotate counter. Its sign sets the
        ' direction of the wind-up arc, and its text is printed at the top.
        HomeRotate = myDome.GetDomeRotateAngle(myDome.DomeRotateCounter)
        Brush = System.Drawing.Brushes.PaleGoldenrod
        Dome_Az_Brush = System.Drawing.Brushes.LightSteelBlue
        mytext_Font = New Font("Arial", 7, FontStyle.Regular)
        mytext_Brush = System.Drawing.Brushes.Black
        Telescope_Brush = System.Drawing.Brushes.Maroon
        ' With a cable-powered shutter, a total rotation beyond one full turn either way switches
        ' the slit pie to brown. This marks the dome as wound past 360 degrees.
        If ((HomeRotate < -360) Or (HomeRotate > 360)) And My.Settings.Def_Shutter_Powered_By_Cable Then
            Brush = System.Drawing.Brushes.Maroon
            Dome_Az_Brush = System.Drawing.Brushes.Brown
            mytext_Brush = System.Drawing.Brushes.Black
        End If
        If (My.Settings.Def_Shutter_Powered_By_Cable) Then
            ' The arc starts at the home angle and sweeps HomeRotate degrees. A negative sweep
            ' draws counter-clockwise, so the arc shows how far and which way the cable is wound
            ' from home.
            g.FillPie(System.Drawing.Brushes.Lavender, i, j, tmp, h, -90 + tmpa, HomeRotate)
        End If

        ' Start -110+az with a 40-degree sweep centres the pie on az-90. For example, az=90 gives
        ' start -20 and end +20, which is centred on east (right).
        g.FillPie(Dome_Az_Brush, i, j, tmp, h, -110 + my_dome_az, 40)
        If My.Settings.Def_Weather_StationType <> "None" Then
            If Not myDome.m_Weather Is Nothing Then
                ' An 8-degree wedge centred on the wind direction, drawn only when a weather
                ' station is configured and the weather object exists.
                g.FillPie(System.Drawing.Brushes.DarkRed, i, j, tmp, h, CSng(myDome.m_Weather.WindDirection - 4 - 90), 8)

            End If
        End If
        If (Not myDome.Global_Telescope Is Nothing) AndAlso myDome.Global_Telescope.Connect Then
            ' The origin moves to the centre and rotates by 180+Az. The bar, drawn at positive
            ' local y (downward), then points north for Az=0 and east for Az=90 after rotating 270
            ' degrees clockwise. ResetTransform afterwards stops the rotation from affecting the
            ' later layers.
            g.TranslateTransform(w, k)
            g.RotateTransform(180 + myDome.Global_Telescope.Az)
            g.FillRectangle(System.Drawing.Brushes.Gray, -3, 8, 7, 20)
            g.FillRectangle(System.Drawing.Brushes.DarkGray, -4, 17, 9, 3)
            g.ResetTransform()
        End If

        Dim tmpb As Integer
        ' The label shifts left 3 pixels for each character past the first so it sits roughly
        ' centred. For example, -125 has 4 characters, giving tmpb=9 and x=w-14.
        tmpb = ((HomeRotate.ToString.Length) - 1) * 3
        Using bold_Font As New Font("Arial", 8, FontStyle.Bold)
            g.DrawString((HomeRotate).ToString, bold_Font, _
             mytext_Brush, w - tmpb - 5, 12)
        End Using

        g.DrawString("W", mytext_Font, Telescope_Brush, 5, k - 5)
        g.DrawString("E", mytext_Font, Telescope_Brush, tmp - 13, k - 5)
        g.DrawString("N", mytext_Font, Telescope_Brush, w - 5, 4)
        g.DrawString("S", mytext_Font, Telescope_Brush, w - 5, h - 16)
        ' A 3-pixel light gray rim is drawn first, then a 1-pixel white ellipse on the same path,
        ' which leaves a white line inside a gray border.
        Using rim_Pen As New Pen(Color.LightGray, 3)
            g.DrawEllipse(rim_Pen, (i + 4), (j + 4), tmp - 8, h - 8)
        End Using
        g.DrawEllipse(System.Drawing.Pens.White, (i + 4), (j + 4), tmp - 8, h - 8)

        ' Small circle and cross at the centre mark the pier position.
        g.DrawEllipse(System.Drawing.Pens.LightGray, (w - 7), (k - 7), 14, 14)
        g.DrawLine(System.Drawing.Pens.LightGray, w, k - 10, w, k + 10)
        g.DrawLine(System.Drawing.Pens.LightGray, w - 10, k, w + 10, k)

        Dim c As Integer
        c = 0
        ' Long ticks every 90 degrees. Each pass rotates about the centre and draws along the
        ' local x axis from just outside the rim radius to 5 pixels inside it.
        Do While c <= 360
            g.TranslateTransform(w, k)
            g.RotateTransform((c))
            Using tick_Pen As New Pen(Color.DarkGray, 2)
                g.DrawLine(tick_Pen, ((tmp / 2) + 1), 0, ((tmp / 2) - 5), 0)
            End Using
            g.ResetTransform()
            c = c + 90
        Loop
        Dim cc As Integer
        cc = 0
        ' Short ticks every 30 degrees reach only 2 pixels inside the rim, so they stay shorter
        ' than the 90-degree ticks drawn above.
        Do While cc <= 360
            g.TranslateTransform(w, k)
            g.RotateTransform((cc))
            g.DrawLine(System.Drawing.Pens.DarkGray, ((tmp / 2) + 1), 0, ((tmp / 2) - 2), 0)
            g.ResetTransform()
            cc = cc + 30
        Loop
        ' Only the regular font and the Graphics object are disposed here. The bitmap stays alive
        ' because the caller and Local_Dome_Radar_Image both hold it.
        mytext_Font.Dispose()
        g.Dispose()
        Draw_Dome_Radar = bm
        Local_Dome_Radar_Image = bm

    End Function

    ''' <summary>
    ''' Copies the checkbox state into myDome.DomeInOpisitPosition, True when checked and False
    ''' otherwise.
    ''' </summary>
    Private Sub Oposite_Position_CheckedChanged(ByVal sender As System.Object, _
                                                ByVal e As System.EventArgs) Handles Oposite_Position.CheckedChanged
        If Oposite_Position.Checked Then
            myDome.DomeInOpisitPosition = True
        Else
            myDome.DomeInOpisitPosition = False
        End If
    End Sub

    Private Sub CheckBox_Map_Standard_CheckedChanged(ByVal sender As System.Object, _
                                                     ByVal e As System.EventArgs) Handles CheckBox_Map_Standard.CheckedChanged
        ' CBool on a CheckState gives False only for Unchecked (0); Checked and Indeterminate both
        ' store True.
        My.Settings.Def_MapPoint_UseMapPoint = CBool(CheckBox_Map_Standard.CheckState)
    End Sub

    Private Sub Button_ScriptClear_Click(ByVal sender As System.Object, _
                                         ByVal e As System.EventArgs) Handles Button_ScriptClear.Click
        ScriptRichTextBox.Text = ""
    End Sub


    ''' <summary>
    ''' Saves the editor text under the selected script name before running it, so ExecuteScript
    ''' reads what is on screen rather than an older saved copy.
    ''' </summary>
    Private Sub Button_Script_Run_Click(ByVal sender As System.Object, _
                                        ByVal e As System.EventArgs) Handles Button_Script_Run.Click
        Dim tmp1 As New DomeScriptProcesor
        tmp1.Script_Save_From_RichTextBox(ScriptName.Text, ScriptRichTextBox)
        Dome_TopLevel_Command.ExecuteScript(ScriptName.Text)
    End Sub


    ''' <summary>
    ''' Clears the editor and rebuilds it from a fresh DomeScriptProcesor. Each TScriptLine becomes
    ''' "command param1 param2" ending in CR LF.
    ''' </summary>
    Private Sub ScriptName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ScriptName.SelectedIndexChanged
        Dim Tmp As DomeScriptProcesor.TScriptLine
        ScriptRichTextBox.Text = ""
        Dim Script_A As New DomeScriptProcesor
        Script_A.ScriptLoad(ScriptName.Text, Script_A)
        For Each Tmp In Script_A.m_Script
            ScriptRichTextBox.Text = ScriptRichTextBox.Text + Tmp.ScriptCommand + " " + Tmp.CommandParam1 + " " + Tmp.CommandParam2 + Chr(13) + Chr(10)
        Next
    End Sub


    Private Sub ButtonScript_Save_Click(ByVal sender As System.Object, _
                                        ByVal e As System.EventArgs) Handles ButtonScript_Save.Click
        ' Saves through the form-level Script instance rather than a new processor.
        Script.Script_Save_From_RichTextBox(ScriptName.Text, ScriptRichTextBox)
    End Sub


    Private Sub Button_Add_Line_Click(ByVal sender As System.Object, _
                                      ByVal e As System.EventArgs) Handles Button_Add_Line.Click
        Dim tmp2 As String
        ' The three combo texts are joined with single spaces, so empty parameters still leave
        ' their separating spaces in the line.
        tmp2 = ComboBox_Script_Command.Text + " " + ComboBoxScript_Parameter1.Text + " " + ComboBoxScript_Parameter2.Text
        ScriptRichTextBox.Text = ScriptRichTextBox.Text + tmp2 + Chr(13) + Chr(10)
    End Sub


    Private Sub ComboBox_Script_Command_SelectedIndexChanged(ByVal sender As System.Object, _
                                                             ByVal e As System.EventArgs) Handles ComboBox_Script_Command.SelectedIndexChanged
        ' Clears both parameter boxes when the command changes, so parameters chosen for the
        ' previous command are not carried into the next added line.
        ComboBoxScript_Parameter1.Text = ""
        ComboBoxScript_Parameter2.Text = ""
    End Sub

    Private Sub ButtonScript_Load_Click(ByVal sender As System.Object, _
                                        ByVal e As System.EventArgs) Handles ButtonScript_Load.Click
        Dim Tmp As DomeScriptProcesor.TScriptLine
        ' Loads into the shared Script object and appends its lines after whatever the editor
        ' already holds, because the box is not cleared first.
        Script.ScriptLoad(ScriptName.Text, Script)
        For Each Tmp In Script.m_Script
            ScriptRichTextBox.Text = ScriptRichTextBox.Text + Tmp.ScriptCommand + " " + Tmp.CommandParam1 + " " + Tmp.CommandParam2 + Chr(13) + Chr(10)
        Next
    End Sub

    '////////////////////////////////////////////// MENU
    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, _
                                            ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        Dim tmp As New MiveViaAboutBox
        tmp.Show()
    End Sub

    Private Sub MiveViaToolStripMenuItem_Click(ByVal sender As System.Object, _
                                                 ByVal e As System.EventArgs) Handles MiveViaToolStripMenuItem.Click
        ' If the desktop opener reports success the handler stops. Otherwise it starts the browser
        ' executable from the Program Files folder with the same address, maximized and focused.
        If Dome_TopLevel_Command.Open_With_Desktop_Opener("http://www.vendor.example") Then Exit Sub
        Dim startpath As String
        startpath = My.Computer.FileSystem.SpecialDirectories.ProgramFiles
        Shell(startpath + _
       "\Internet Explorer\iexplore.exe http://www.vendor.example", AppWinStyle.MaximizedFocus)

    End Sub

    Private Sub ASCOMToolStripMenuItem_Click(ByVal sender As System.Object, _
                                             ByVal e As System.EventArgs) Handles ASCOMToolStripMenuItem.Click
        ' Same two-step opening as the vendor item: desktop opener first, then the browser under
        ' Program Files if that returns False.
        If Dome_TopLevel_Command.Open_With_Desktop_Opener("http://www.ascom-standards.org") Then Exit Sub
        Dim startpath As String
        startpath = My.Computer.FileSystem.SpecialDirectories.ProgramFiles
        Shell(startpath + _
             "\Internet Explorer\iexplore.exe http://www.ascom-standards.org", AppWinStyle.MaximizedFocus)

    End Sub

    Private Sub HelpToolStripMenuItem1_Click(ByVal sender As System.Object, _
                                             ByVal e As System.EventArgs) Handles HelpToolStripMenuItem1.Click
        ' Opens the help file through the desktop opener. If that returns False, it falls back to
        ' the Windows Forms help viewer with this form as parent.
        If Dome_TopLevel_Command.Open_With_Desktop_Opener(myDome.HelpFileName) Then Exit Sub
        System.Windows.Forms.Help.ShowHelp(Me, myDome.HelpFileName)
    End Sub

    Private Sub CheckForNewVersionToolStripMenuItem_Click(ByVal sender As System.Object, _
                                                          ByVal e As System.EventArgs) Handles CheckForNewVersionToolStripMenuItem.Click
        CheckDriverUpdates(True)
    End Sub

    Private Sub DriverRegistrationToolStripMenuItem_Click(ByVal sender As System.Object, _
                                                          ByVal e As System.EventArgs) Handles DriverRegistrationToolStripMenuItem.Click
        Dim tmp As Driver_Register
        tmp = New Driver_Register
        tmp.Show()
    End Sub

    Private Sub ConfigToolStripMenuItem_Click(ByVal sender As System.Object, _
                                              ByVal e As System.EventArgs) Handles ConfigToolStripMenuItem.Click
        OpenConfigWindow()
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, _
                                            ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub ToolStripMenuOnOffAll_Click(ByVal sender As System.Object, _
                                            ByVal e As System.EventArgs) Handles ToolStripMenuOnOffAll.Click
        OnOffAllRelays()
    End Sub

    Private Sub SyncWithScopeToolStripMenuItem_Click(ByVal sender As System.Object, _
                                                     ByVal e As System.EventArgs) Handles SyncWithScopeToolStripMenuItem.Click
        Dome_TopLevel_Command.myDome_Sync_Scope_Top(CheckState.Checked)
    End Sub


    ''' <summary>
    ''' Press-and-hold jog: rotation starts counter-clockwise on MouseDown and MyDome_Stop_Top ends
    ''' it on MouseUp.
    ''' </summary>
    Private Sub CCWToolStripMenuItem_MouseDown(ByVal sender As System.Object, _
                                               ByVal e As System.EventArgs) Handles CCWToolStripMenuItem.MouseDown
        Dome_TopLevel_Command.myDome_MoveCCW_Top()
    End Sub

    Private Sub CCWToolStripMenuItem_MouseUp(ByVal sender As System.Object, _
                                             ByVal e As System.EventArgs) Handles CCWToolStripMenuItem.MouseUp
        Dome_TopLevel_Command.MyDome_Stop_Top()
    End Sub



    ''' <summary>
    ''' Press-and-hold jog: rotation starts clockwise on MouseDown and MyDome_Stop_Top ends it on
    ''' MouseUp.
    ''' </summary>
    Private Sub CWToolStripMenuItem_MouseDown(ByVal sender As System.Object, _
                                              ByVal e As System.EventArgs) Handles CWToolStripMenuItem.MouseDown
        Dome_TopLevel_Command.myDome_MoveCW_Top()
    End Sub

    Private Sub CWToolStripMenuItem_MouseUp(ByVal sender As System.Object, _
                                            ByVal e As System.EventArgs) Handles CWToolStripMenuItem.MouseUp
        Dome_TopLevel_Command.MyDome_Stop_Top()
    End Sub

    Private Sub HomeToolStripMenuItem_Click(ByVal sender As System.Object, _
                                            ByVal e As System.EventArgs) Handles HomeToolStripMenuItem.Click
        Dome_TopLevel_Command.myDome_GoTo_Home_Top()
    End Sub

    Private Sub ParkToolStripMenuItem_Click(ByVal sender As System.Object, _
                                            ByVal e As System.EventArgs) Handles ParkToolStripMenuItem.Click
        Dome_TopLevel_Command.myDome_Park_Top()
    End Sub

    Private Sub DomeStopToolStripMenuItem_Click(ByVal sender As System.Object, _
                                                ByVal e As System.EventArgs) Handles DomeStopToolStripMenuItem.Click
        Dome_TopLevel_Command.MyDome_Stop_Top()
    End Sub

    Private Sub ShutterOnToolStripMenuItem_Click(ByVal sender As System.Object, _
                                                 ByVal e As System.EventArgs) Handles ShutterOnToolStripMenuItem.Click
        ' Open, close and stop shutter menu items all pass 1 as their argument.
        Dome_TopLevel_Command.myDomeShutter_Open_Top(1)
    End Sub

    Private Sub ShutterOffToolStripMenuItem_Click(ByVal sender As System.Object, _
                                                  ByVal e As System.EventArgs) Handles ShutterOffToolStripMenuItem.Click
        Dome_TopLevel_Command.myDomeShutter_Close_Top(1)
    End Sub

    Private Sub ShutterStopToolStripMenuItem_Click(ByVal sender As System.Object, _
                                                   ByVal e As System.EventArgs) Handles ShutterStopToolStripMenuItem.Click
        Dome_TopLevel_Command.myDomeShutter_Stop_Top(1)
    End Sub


    Private Sub GoToToolStripMenuItem_Click(ByVal sender As System.Object, _
                                               ByVal e As System.EventArgs) Handles GoToToolStripMenuItem.Click
        GoToList()
    End Sub


    Private Sub ToolStripMenuItem_RotateLimits_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem_RotateLimits.Click
        Dim path1 As String
        Dim path2 As String
        ' The PDF folder is resolved from the parent of the current working directory, not the
        ' executable's folder. Opening depends on the process's current directory.
        path1 = (My.Computer.FileSystem.GetParentPath(CurDir()))

        path2 = path1 + "\Doc\Dome_Rotate_Limits_EN.pdf"
        If Dome_TopLevel_Command.Open_With_Desktop_Opener(path2) Then Exit Sub
        System.Diagnostics.Process.Start(path2)
    End Sub

    Private Sub ToolStripMenuItem_Scripts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem_Scripts.Click
        Dim path1 As String
        Dim path2 As String
        path1 = (My.Computer.FileSystem.GetParentPath(CurDir()))
        path2 = path1 + "\Doc\Scripts_Guide_ENG.pdf"
        If Dome_TopLevel_Command.Open_With_Desktop_Opener(path2) Then Exit Sub
        System.Diagnostics.Process.Start(path2)
    End Sub

    Private Sub ToolStripMenuItem_MapPoint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem_MapPoint.Click
        Dim path1 As String
        Dim path2 As String
        path1 = (My.Computer.FileSystem.GetParentPath(CurDir()))
        path2 = path1 + "\Doc\MapPoint_EN.pdf"
        If Dome_TopLevel_Command.Open_With_Desktop_Opener(path2) Then Exit Sub
        System.Diagnostics.Process.Start(path2)
    End Sub

    Private Sub ToolStripMenuItem_Setup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem_Setup.Click
        Dim path1 As String
        Dim path2 As String
        path1 = (My.Computer.FileSystem.GetParentPath(CurDir()))
        ' Setup.exe is looked up in a Driver_LS folder beside the current directory and started
        ' through the opener or Process.Start.
        path2 = path1 + "\Driver_LS\Setup.exe"
        If Dome_TopLevel_Command.Open_With_Desktop_Opener(path2) Then Exit Sub
        System.Diagnostics.Process.Start(path2)
    End Sub

    Private Sub VersionHistoryToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VersionHistoryToolStripMenuItem.Click
        Dim path1 As String
        Dim path2 As String
        ' Unlike the documentation items, Version.txt is read from the current directory itself,
        ' not its parent.
        path1 = CurDir()
        path2 = path1 + "\Version.txt"
        If Dome_TopLevel_Command.Open_With_Desktop_Opener(path2) Then Exit Sub
        System.Diagnostics.Process.Start(path2)
    End Sub
    ''' <summary>
    ''' Sets Mode to DomeStop before disabling the sync modes and sending the stop, so the mode
    ''' already reads stopped when the stop command goes out.
    ''' </summary>
    Sub myDome_Stop_Click()
        myDome.Mode = CardIo.TAction.DomeStop
        Dome_TopLevel_Command.Disable_Sync_Modes_Top()
        Dome_TopLevel_Command.Ascom_Dome_Stop_Top()
    End Sub

    ''' <summary>
    ''' Indeterminate (the default) toggles the sky-tracking relay; Checked or Unchecked forces that
    ''' state. TrackSkyStartAz is captured again after the 500 ms pause, which overwrites the first
    ''' value with the azimuth at that moment.
    ''' </summary>
    Sub myDome_TrackSky_Click(Optional ByVal RelayState As CheckState = CheckState.Indeterminate)
        Dome_TopLevel_Command.TrackSkyStartAz = myDome.DomeAz
        myDome.Mode = CardIo.TAction.Dome_SyncWithSky_On
        Select Case RelayState
            Case CheckState.Indeterminate
                myDome.card.TrackSky = Dome_TopLevel_Command.ToggleCheckstate(myDome.card.TrackSky)
            Case Else
                myDome.card.TrackSky = RelayState
        End Select
        Dome_TopLevel_Command.Pause_Soft(500)
        Dome_TopLevel_Command.TrackSkyStartAz = myDome.DomeAz
        ' When tracking ends up off, Mode, the stop command and the card's DomeCommand are all set
        ' to stop, so rotation does not continue after tracking.
        If myDome.card.TrackSky = CheckState.Unchecked Then
            myDome.Mode = CardIo.TAction.DomeStop
            Dome_TopLevel_Command.MyDome_Stop_Top()
            myDome.card.DomeCommand = CardIo.TDomeState.DomeStop

        End If

    End Sub


    ''' <summary>
    ''' Works the same way as sky tracking: Indeterminate toggles the wind-sync relay, and another
    ''' state forces it. Turning it off stops the dome through Mode, a stop command and DomeCommand.
    ''' </summary>
    Sub myDome_WindSync_Click(Optional ByVal RelayState As CheckState = CheckState.Indeterminate)

        myDome.Mode = CardIo.TAction.Dome_SyncWithWind_On
        Select Case RelayState
            Case CheckState.Indeterminate
                myDome.card.WindSync = Dome_TopLevel_Command.ToggleCheckstate(myDome.card.WindSync)
            Case Else
                myDome.card.WindSync = RelayState
        End Select

        Dome_TopLevel_Command.Pause_Soft(500)
        If myDome.card.WindSync = CheckState.Unchecked Then
            myDome.Mode = CardIo.TAction.DomeStop
            Dome_TopLevel_Command.MyDome_Stop_Top()
            myDome.card.DomeCommand = CardIo.TDomeState.DomeStop
        End If
    End Sub

    ''' <summary>
    ''' Only the weather-protect relay changes here, toggled for Indeterminate or forced otherwise.
    ''' Mode is left as it is, and the 500 ms pause follows.
    ''' </summary>
    Sub myDome_Weather_Protect_Click(Optional ByVal RelayState As CheckState = CheckState.Indeterminate)
        Select Case RelayState
            Case CheckState.Indeterminate
                myDome.card.WeatherProtect = Dome_TopLevel_Command.ToggleCheckstate(myDome.card.WeatherProtect)
            Case Else
                myDome.card.WeatherProtect = RelayState
        End Select
        Dome_TopLevel_Command.Pause_Soft(500)
    End Sub

    ''' <summary>
    ''' Parses the azimuth with My_CDbl, stores it as the goto target, queues Dome_GoToAzPosition
    ''' with that value, and then sets Mode.
    ''' </summary>
    Sub MyDome_GoTo(ByVal GoToAz As String)
        Dim AZ As Double
        AZ = Dome_TopLevel_Command.My_CDbl(GoToAz)
        myDome.DomeGoToAz = AZ
        Dome_TopLevel_Command.DomeAction_List_Add_Command(CardIo.TAction.Dome_GoToAzPosition, AZ, 0, "")
        myDome.Mode = CardIo.TAction.Dome_GoToAzPosition
    End Sub

    Private Sub GoToList()
        Dim GoToValue As Double
        ' Returns before the form has been created, so calls made before the window exists have no
        ' effect.
        If Me.Created = False Then Exit Sub
        On Error Resume Next
        GoToValue = 0
        Select Case CurrentDomeGoToPosition.Text
            ' The keywords Home and Park take their azimuth from settings. For example, "Park"
            ' with a park setting of 180 calls MyDome_GoTo("180").
            Case "Home"
                GoToValue = My.Settings.Def_DomeHomePosition
            Case "Park"
                GoToValue = My.Settings.Def_DomeParkPosition
            Case Else
                ' With On Error Resume Next, text that CDbl cannot parse sets Err, which is
                ' reported and the move is not sent. Errors raised inside
                ' MyDome_GoTo are also skipped.
                GoToValue = CDbl(CurrentDomeGoToPosition.Text)
                If Err.Number <> 0 Then
                    MsgBox("Invalid GoTo position: " + CurrentDomeGoToPosition.Text)
                    On Error GoTo 0
                    Exit Sub
                End If
        End Select
        ' The value goes back through CStr and is parsed again by My_CDbl inside MyDome_GoTo.
        MyDome_GoTo(CStr(GoToValue))
        On Error GoTo 0
    End Sub

    ''' <summary>
    ''' An empty argument reads the encoder target from GoTo_Encoder_Value. Any other argument is
    ''' written into that box and used, so the box always shows the value sent.
    ''' </summary>
    Sub MyDome_ENC_GoTo_Click(Optional ByVal GoToEnc As String = "")
        Dim TmpEncStr As String
        TmpEncStr = ""
        Select Case GoToEnc
            Case ""
                If GoToEnc = "" Then
                    TmpEncStr = GoTo_Encoder_Value.Text
                End If
            Case Else
                GoTo_Encoder_Value.Text = GoToEnc
                TmpEncStr = GoToEnc
        End Select
        ' The target is stored in settings and saved to disk before the move is queued. DomeGoToAz
        ' then holds this encoder value rather than an azimuth.
        My.Settings.Def_GoTo_Encoder_Value = Dome_TopLevel_Command.My_CDbl(TmpEncStr)
        My.Settings.Save()
        myDome.Mode = CardIo.TAction.Dome_GoToEncoderValue
        myDome.DomeGoToAz = My.Settings.Def_GoTo_Encoder_Value
        Dome_TopLevel_Command.DomeAction_List_Add_Command(CardIo.TAction.Dome_GoToEncoderValue, myDome.DomeGoToAz, 0, "")
    End Sub


    Sub MyDome_ScopeSync_Click(ByVal RelayState As CheckState)

        ' Checked queues sync-on and sets Mode. Unchecked only queues sync-off and leaves Mode as
        ' it is. Indeterminate queues nothing but still pauses for 500 ms.
        Select Case RelayState
            Case CheckState.Checked
                Dome_TopLevel_Command.DomeAction_List_Add_Command(CardIo.TAction.Dome_SyncWithScope_On, 0, 0, "")
                myDome.Mode = CardIo.TAction.Dome_SyncWithScope_On
            Case CheckState.Unchecked
                Dome_TopLevel_Command.DomeAction_List_Add_Command(CardIo.TAction.Dome_SyncWithScope_Off, 0, 0, "")
        End Select
        Dome_TopLevel_Command.Pause_Soft(500)
    End Sub

    ''' <summary>
    ''' Press-and-hold counter-clockwise jog; release sets Mode to DomeStop and sends
    ''' Ascom_Dome_Stop_Top.
    ''' </summary>
    Private Sub ButtonCCW_MouseDown(ByVal sender As System.Object, _
                                    ByVal e As System.EventArgs) Handles ButtonCCW.MouseDown
        Dome_TopLevel_Command.myDome_MoveCCW_Top()
    End Sub

    Private Sub ButtonCCW_MouseUp(ByVal sender As System.Object, _
                                  ByVal e As System.EventArgs) Handles ButtonCCW.MouseUp
        myDome.Mode = CardIo.TAction.DomeStop
        Dome_TopLevel_Command.Ascom_Dome_Stop_Top()
    End Sub

    ''' <summary>
    ''' Press-and-hold clockwise jog; release stops the dome the same way as the counter-clockwise
    ''' button.
    ''' </summary>
    Private Sub ButtonCW_MouseDown(ByVal sender As System.Object, _
                                   ByVal e As System.EventArgs) Handles ButtonCW.MouseDown
        Dome_TopLevel_Command.myDome_MoveCW_Top()
    End Sub

    Private Sub ButtonCW_MouseUp(ByVal sender As System.Object, _
                                 ByVal e As System.EventArgs) Handles ButtonCW.MouseUp
        myDome.Mode = CardIo.TAction.DomeStop
        Dome_TopLevel_Command.Ascom_Dome_Stop_Top()
    End Sub

    Private Sub ButtonDomeStop_Click(ByVal sender As System.Object, _
                                     ByVal e As System.EventArgs) Handles ButtonDomeStop.Click
        ' During a script run, the shared cancel flag is raised before stopping, so the processor
        ' stops issuing script commands.
        If (myDome.Mode = CardIo.TAction.Script_Execution) Then
            DomeScriptProcesor.CancelScriptExecution = True
        End If
        myDome_Stop_Click()
        Dome_TopLevel_Command.Disable_Sync_Modes_Top()
        ' Clearing both action lists after the stop keeps commands already queued from running
        ' once the dome has halted.
        myDome.DomeAction_List.Clear()
        myDome.Telescope_Action_List.Clear()
    End Sub

    Private Sub Button_ASCOM_Shutter_Stop_Click(ByVal sender As System.Object, _
                                                ByVal e As System.EventArgs) Handles Button_ASCOM_Shutter_Stop.Click
        ' Sets the shutter stop mode, disables sync, empties both queues, and then sends the stop.
        myDome.Mode = CardIo.TAction.Shutter_Ascom_Stop
        Dome_TopLevel_Command.Disable_Sync_Modes_Top()
        myDome.DomeAction_List.Clear()
        myDome.Telescope_Action_List.Clear()
        Dome_TopLevel_Command.Ascom_Dome_Stop_Top()
    End Sub

    Private Sub Button_ASCOM_Shutter_Open_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_ASCOM_Shutter_Open.Click
        ' Only queues the open command; Mode is not changed here.
        Dome_TopLevel_Command.DomeAction_List_Add_Command(CardIo.TAction.Shutter_Ascom_Open, 0, 0, "")

    End Sub

    Private Sub Button_ASCOM_Shutter_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_ASCOM_Shutter_Close.Click
        Dome_TopLevel_Command.DomeAction_List_Add_Command(CardIo.TAction.Shutter_Ascom_Close, 0, 0, "")

    End Sub

    Private Sub ButtonPark_Click(ByVal sender As System.Object, _
                                 ByVal e As System.EventArgs) Handles ButtonPark.Click
        myDome.Mode = CardIo.TAction.Dome_GoToParkPosition
        Dome_TopLevel_Command.DomeAction_List_Add_Command(CardIo.TAction.Dome_GoToParkPosition, 0, 0, "")
    End Sub

    Private Sub ButtonHome_Click(ByVal sender As System.Object, _
                                 ByVal e As System.EventArgs) Handles ButtonHome.Click
        ' A confirmation is needed only when the shutter is not cable-powered; OK continues and
        ' any other answer cancels. With cable power, homing is queued without asking.
        If My.Settings.Def_Shutter_Powered_By_Cable = False Then
            Select Case MsgBox("This function can rotate dome out of the limits range" + Chr(13) + Chr(10) + "It always work in CCW direction", MsgBoxStyle.OkCancel)
                Case MsgBoxResult.Ok
                Case Else
                    Exit Sub
            End Select
        End If

        myDome.Mode = CardIo.TAction.Dome_GoToHomePosition
        Dome_TopLevel_Command.DomeAction_List_Add_Command(CardIo.TAction.Dome_GoToHomePosition, 0, 0, "")
    End Sub

    Private Sub ButtonDerotate_Click(ByVal sender As System.Object, _
                                     ByVal e As System.EventArgs) Handles ButtonDerotate.Click
        ' Mode is set first, then the derotate command is queued with zero parameters.
        myDome.Mode = CardIo.TAction.Dome_Derotate

        Dome_TopLevel_Command.DomeAction_List_Add_Command(CardIo.TAction.Dome_Derotate, 0, 0, "")
    End Sub

    Private Sub ButtonGoTo_Click(ByVal sender As System.Object, _
                                 ByVal e As System.EventArgs) Handles ButtonGoTo.Click
        GoToList()
    End Sub

    Private Sub Button_ENC_GoTo_Click(ByVal sender As System.Object, _
                                      ByVal e As System.EventArgs) Handles Button_ENC_GoTo.Click
        ' Passes the box's own text, so an empty box takes the "" branch and reads the same box.
        MyDome_ENC_GoTo_Click(GoTo_Encoder_Value.Text)
    End Sub

    Private Sub ButtonSyncScope_Click(ByVal sender As System.Object, _
                                      ByVal e As System.EventArgs) Handles ButtonSyncScope.Click
        ' The handler does nothing without a card. Otherwise it sends the opposite of the card's
        ' current ScopeSync state, which makes the button a toggle.
        If Not myDome.card Is Nothing Then
            MyDome_ScopeSync_Click(Dome_TopLevel_Command.ToggleCheckstate(myDome.card.ScopeSync))
        End If
    End Sub

    Private Sub ButtonSkyTrack_Click(ByVal sender As System.Object, _
                                     ByVal e As System.EventArgs) Handles ButtonSkyTrack.Click
        myDome_TrackSky_Click()
    End Sub

    Private Sub ButtonWindSync_Click(ByVal sender As System.Object, _
                                     ByVal e As System.EventArgs) Handles ButtonWindSync.Click
        myDome_WindSync_Click()
    End Sub

    Private Sub Button_Weather_Protect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Weather_Protect.Click
        myDome_Weather_Protect_Click()
    End Sub

    Private Sub Button_PowerOnOff_Click(ByVal sender As System.Object,
                                   ByVal e As System.EventArgs) Handles Button_PowerOnOff.Click
        ' Acts only when the card exists. If power is on, every relay is released and the handler
        ' waits one second before power is toggled, so the relays drop before power is cut.
        If (Dome_TopLevel_Command.MiveViaUSB_cardExists_Top(myDome.card)) Then
            If myDome.card.Power_OnOff_Get = CheckState.Checked Then
                Dome_TopLevel_Command.SetAllRelase(System.Windows.Forms.CheckState.Unchecked)
                Dome_TopLevel_Command.Pause_Soft(1000)
            End If

            myDome.card.Power_OnOff_Set(Dome_TopLevel_Command.ToggleCheckstate(myDome.card.Power_OnOff_Get))
        End If
    End Sub

    Private Sub Button_DomeMap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_DomeMap.Click
        ' The map window is created once and kept on myDome.F_DomeMap; later clicks show the same
        ' instance.
        If myDome.F_DomeMap Is Nothing Then
            myDome.F_DomeMap = New DomeMap
        End If
        myDome.F_DomeMap.Show()
    End Sub

    Private Sub ButtonShuter_1_On_Click(ByVal sender As System.Object, _
                                 ByVal e As System.EventArgs) Handles Button_Shuter_1_On.Click
        ' Shutter 1 queues the command before setting Mode, while shutter 2 sets Mode first.
        Dome_TopLevel_Command.DomeAction_List_Add_Command(CardIo.TAction.Shutter_1_Open, 0, 0, "")
        myDome.Mode = CardIo.TAction.Shutter_1_Open
    End Sub

    Private Sub ButtonShuter_1_Stop_Click(ByVal sender As System.Object, _
                                          ByVal e As System.EventArgs) Handles Button_Shuter_1_Stop.Click
        ' Stopping a shutter sets its stop mode and sends the same Ascom_Dome_Stop_Top used for
        ' the dome.
        myDome.Mode = CardIo.TAction.Shutter_1_Stop
        Dome_TopLevel_Command.Ascom_Dome_Stop_Top()
    End Sub

    Private Sub ButtonShuter_1_Off_Click(ByVal sender As System.Object, _
                                         ByVal e As System.EventArgs) Handles Button_Shuter_1_Off.Click
        Dome_TopLevel_Command.DomeAction_List_Add_Command(CardIo.TAction.Shutter_1_Close, 0, 0, "")
        myDome.Mode = CardIo.TAction.Shutter_1_Close
    End Sub

    Private Sub ButtonShuter_2_Stop_Click(ByVal sender As System.Object, _
                                          ByVal e As System.EventArgs) Handles Button_Shuter_2_Stop.Click
        myDome.Mode = CardIo.TAction.Shutter_2_Stop
        Dome_TopLevel_Command.Ascom_Dome_Stop_Top()
    End Sub

    Private Sub ButtonShuter_2_On_Click(ByVal sender As System.Object, _
                                 ByVal e As System.EventArgs) Handles Button_Shutter_2_On.Click
        myDome.Mode = CardIo.TAction.Shutter_2_Open
        Dome_TopLevel_Command.DomeAction_List_Add_Command(CardIo.TAction.Shutter_2_Open, 0, 0, "")
    End Sub

    Private Sub ButtonShuter_2_Off_Click(ByVal sender As System.Object, _
                                         ByVal e As System.EventArgs) Handles Button_Shutter_2_Off.Click
        myDome.Mode = CardIo.TAction.Shutter_2_Close
        Dome_TopLevel_Command.DomeAction_List_Add_Command(CardIo.TAction.Shutter_2_Close, 0, 0, "")
    End Sub

    Private Sub ButtonExit_Click(ByVal sender As System.Object, _
                                 ByVal e As System.EventArgs) Handles ButtonExit.Click
        Me.Close()
    End Sub

    Sub OpenConfigWindow()
        ' The main form's position is saved before the modal dialog opens. A Config form is
        ' created and shown only when none is stored on myDome; otherwise nothing opens.
        Dome_TopLevel_Command.Form_Location_Point_Save(Me, Dome_TopLevel_Command.FormNameId.MiveViaMain)
        If myDome.ConfigForm Is Nothing Then
            myDome.ConfigForm = New Config
            myDome.ConfigForm.ShowDialog()
        End If
    End Sub

    Private Sub button_Config_Click(ByVal sender As System.Object, _
                                    ByVal e As System.EventArgs) Handles button_Config.Click
        OpenConfigWindow()
        ' ShowDialog blocks, so the counters are saved only after the config window has closed.
        SaveDomeCounters()
    End Sub

    Private Sub Shutter_1_Counter_Reset_Click(ByVal sender As System.Object, _
                                              ByVal e As System.EventArgs) Handles Shutter_1_Counter_Reset.Click
        ' Resetting sets the shutter 1 counter to 0 and its maximum to 1.
        myDome.card.Shutter_1_Counter_Set(0)
        myDome.card.Shutter_1_Counter_MaxValue = 1

    End Sub
    Private Sub Shutter_2_Counter_Reset_Click(ByVal sender As System.Object, _
                                              ByVal e As System.EventArgs) Handles Shutter_2_Counter_Reset.Click
        ' Same reset for shutter 2: counter set to 0 and maximum to 1.
        myDome.card.Shutter_2_Counter_Set(0)
        myDome.card.Shutter_2_Counter_MaxValue = 1
    End Sub

    Private Sub Button_Shutter_1_Angle_GoTo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Shutter_1_Angle_GoTo.Click
        ' The angle text is parsed with My_CDbl, stored as the shutter 1 target, and queued as a
        ' Shutter_1_GoToAlt command with that value.
        myDome.Shutter_1_GoTo_Angle = Dome_TopLevel_Command.My_CDbl(Shutter_1_Angle_GoTo.Text)
        Dome_TopLevel_Command.DomeAction_List_Add_Command(CardIo.TAction.Shutter_1_GoToAlt, myDome.Shutter_1_GoTo_Angle, 0, "")

    End Sub

End Class
