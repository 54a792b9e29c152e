''' <summary>
''' Runs a step-by-step setup wizard for the dome driver. A per-language list of steps pairs each
''' caption with a command key and an HTML help page; the steps appear as numbered labels, a step
''' selector and an embedded browser. Next, Prev and the selector move ConfigStep, and Action runs
''' the current step's command. A command either focuses a field in a separate config form, sends an
''' ASCOM Action to a late-bound dome object, or starts a registration process. The form and the
''' dome live in the public ConfigWindow and Dome fields, and opening one releases the other, while
''' the buttons cycle Action, then Done, then Next or Prev.
''' </summary>
Public Class Setup

    ''' <summary>
    ''' Config form opened by the step commands. Nothing while no form is open, and set back to
    ''' Nothing whenever the wizard closes or drops it.
    ''' </summary>
    Public ConfigWindow As ASCOM.SolraVex.Config
    ''' <summary>
    ''' Late-bound dome driver object, kept between dome actions so it is created only once.
    ''' OpenConfigWindow disconnects it and clears it.
    ''' </summary>
    Public Dome As Object
    ''' <summary>
    ''' One wizard step. Info is the label caption, Command is the key that ConfigAction switches
    ''' on, Html is the help page file name, and Done sets the label's starting Enabled state.
    ''' </summary>
    Private Structure TConfigLine
        Dim Info As String
        Dim Command As String
        Dim Html As String
        Dim Done As Boolean
    End Structure
    Private ConfigList As New List(Of TConfigLine)
    ''' <summary>
    ''' Zero-based index of the current step. It is kept in step with ComboBox_Steps and clamped to
    ''' 0..ConfigStep_Last.
    ''' </summary>
    Private ConfigStep As Integer = 0
    ''' <summary>
    ''' Index of the last step, set after the list is built. For the 24-entry lists it is 23.
    ''' </summary>
    Private ConfigStep_Last As Integer

    ''' <summary>
    ''' Each MakeList_ method appends the same 24 command keys and help pages in the same order,
    ''' differing only in captions. That keeps step indexes, label names and the HTML file names the
    ''' same across languages.
    ''' </summary>
    Private Sub MakeList_PL()

        ConfigList.Add(Get_CnfLine("Witamy", "Welcome", "Welcome.htm"))
        ConfigList.Add(Get_CnfLine("Instalacja platformy ASCOM", "Nothing", "ASCOM.htm"))
        ConfigList.Add(Get_CnfLine("Zainstaluj FTDI Driver", "Nothing", "FTDI.htm"))
        ConfigList.Add(Get_CnfLine("Upgrade drivera", "DriverUpgrade", "Upgrade.htm"))
        ConfigList.Add(Get_CnfLine("Firmware Upgrade", "Nothing", "FirmwareUpgrade.htm"))
        ConfigList.Add(Get_CnfLine("Konfiguracja drivera teleskopu", "SelectTelescope", "Telescope.htm"))
        ConfigList.Add(Get_CnfLine("Wprowadź promień kopuły", "DomeRadius", "DomeRadius.htm"))
        ConfigList.Add(Get_CnfLine("Wybierz typ karty MiveVia", "CardType", "CardType.htm"))
        ConfigList.Add(Get_CnfLine("Naciśnij przycisk Restore Default", "RestoreDefault", "RestoreDefault.htm"))
        ConfigList.Add(Get_CnfLine("Wybierz typ Home Sensora", "SelectHomeSensor", "SelectHomeSensor.htm"))
        ConfigList.Add(Get_CnfLine("Wybierz sposób zasilania klapy", "SelectShutterPower", "SelectShutterPower.htm"))
        ConfigList.Add(Get_CnfLine("Naciśnij Save Settings i Exit", "SaveConfigSettings", "SaveConfigSettings.htm"))
        ConfigList.Add(Get_CnfLine("Manualnie przesuń kopułę do pozycji Home Sensora", "Nothing", "MoveDomeToHomeSensor.htm"))
        ConfigList.Add(Get_CnfLine("Zresetuj licznik pozycji DomeAz Encodera", "ResetAzEncoder", "ResetAzEncoder.htm"))
        ConfigList.Add(Get_CnfLine("Zresetuj licznik Dome Rotate Encoder", "ResetRotateEncoder", "ResetRotateEncoder.htm"))
        ConfigList.Add(Get_CnfLine("Wykonaj procedure kalibracji enkodera", "CalibrateEncoder", "CalibrateEncoder.htm"))
        ConfigList.Add(Get_CnfLine("Wykonaj procedure calibracji bezwładności silnika kopuły", "CalibrateInertia", "CalibrateInertia.htm"))
        ConfigList.Add(Get_CnfLine("Wprowadź pozycję (kąt) Home Sensora ", "HomeSensorPositionSet", "HomeSensorPositionSet.htm"))
        ConfigList.Add(Get_CnfLine("Wprowadź pozycję obserwatorium (Lat, Long)", "SiteLocation", "SiteLocation.htm"))
        ConfigList.Add(Get_CnfLine("Wprowadź parametry teleskopu X,Y,Z i Gem", "XZYGem", "XZYGem.htm"))
        ConfigList.Add(Get_CnfLine("Wprowadź parametr Telescope SideOfPier", "SideOfPier", "SideOfPier.htm"))

        ConfigList.Add(Get_CnfLine("Driver jest gotowy do pracy", "Nothing", "DriverIsReady.htm"))
        ConfigList.Add(Get_CnfLine("Co możesz zrobić jeszcze?", "NextSteps", "NextSteps.htm"))
        ConfigList.Add(Get_CnfLine("Kontakt do pomocy technicznej", "Nothing", "HelpDesk.htm"))

    End Sub
    Private Sub MakeList_EN()
        ConfigList.Add(Get_CnfLine("Welcome", "Welcome", "Welcome.htm"))
        ConfigList.Add(Get_CnfLine("Install ASCOM Platform", "Nothing", "ASCOM.htm"))
        ConfigList.Add(Get_CnfLine("Install FTDI Driver", "Nothing", "FTDI.htm"))
        ConfigList.Add(Get_CnfLine("Driver Upgrade", "DriverUpgrade", "Upgrade.htm"))
        ConfigList.Add(Get_CnfLine("Firmware Upgrade", "Nothing", "FirmwareUpgrade.htm"))
        ConfigList.Add(Get_CnfLine("Configure proper Telescope Driver", "SelectTelescope", "Telescope.htm"))
        ConfigList.Add(Get_CnfLine("Enter Dome Radius", "DomeRadius", "DomeRadius.htm"))
        ConfigList.Add(Get_CnfLine("Select Card Type", "CardType", "CardType.htm"))
        ConfigList.Add(Get_CnfLine("Press Restore Default Button", "RestoreDefault", "RestoreDefault.htm"))
        ConfigList.Add(Get_CnfLine("Select HomeSensor type", "SelectHomeSensor", "SelectHomeSensor.htm"))
        ConfigList.Add(Get_CnfLine("Select Shutter power type", "SelectShutterPower", "SelectShutterPower.htm"))
        ConfigList.Add(Get_CnfLine("Press Save settings and Exit", "SaveConfigSettings", "SaveConfigSettings.htm"))
        ConfigList.Add(Get_CnfLine("Manually move dome to HomeSensor position", "Nothing", "MoveDomeToHomeSensor.htm"))
        ConfigList.Add(Get_CnfLine("Reset Dome Az position encoder", "ResetAzEncoder", "ResetAzEncoder.htm"))
        ConfigList.Add(Get_CnfLine("Reset Dome Rotate encoder", "ResetRotateEncoder", "ResetRotateEncoder.htm"))
        ConfigList.Add(Get_CnfLine("Calibrate Dome Encoder", "CalibrateEncoder", "CalibrateEncoder.htm"))
        ConfigList.Add(Get_CnfLine("Calibrate Dome Motor Inertia", "CalibrateInertia", "CalibrateInertia.htm"))
        ConfigList.Add(Get_CnfLine("Enter HomeSensor position angle", "HomeSensorPositionSet", "HomeSensorPositionSet.htm"))
        ConfigList.Add(Get_CnfLine("Enter your observatory Site Info (Lat, Long)", "SiteLocation", "SiteLocation.htm"))
        ConfigList.Add(Get_CnfLine("Enter your telescope X,Y,Z and Gem parameters", "XZYGem", "XZYGem.htm"))
        ConfigList.Add(Get_CnfLine("Enter your telescope driver SideOfPier parameters", "SideOfPier", "SideOfPier.htm"))
        ConfigList.Add(Get_CnfLine("Driver is ready to work", "Nothing", "DriverIsReady.htm"))
        ConfigList.Add(Get_CnfLine("What can you do next?", "NextSteps", "NextSteps.htm"))
        ConfigList.Add(Get_CnfLine("Help desk contact", "Nothing", "HelpDesk.htm"))

    End Sub

    Private Sub MakeList_DE()
        ConfigList.Add(Get_CnfLine("Welkomen", "Welcome", "Welcome.htm"))
        ConfigList.Add(Get_CnfLine("Install ASCOM Platform", "Nothing", "ASCOM.htm"))
        ConfigList.Add(Get_CnfLine("Install FTDI Driver", "Nothing", "FTDI.htm"))
        ConfigList.Add(Get_CnfLine("Driver Upgrade", "DriverUpgrade", "Upgrade.htm"))
        ConfigList.Add(Get_CnfLine("Firmware Upgrade", "Nothing", "FirmwareUpgrade.htm"))
        ConfigList.Add(Get_CnfLine("Configure proper Telescope Driver", "SelectTelescope", "Telescope.htm"))
        ConfigList.Add(Get_CnfLine("Enter Dome Radius", "DomeRadius", "DomeRadius.htm"))
        ConfigList.Add(Get_CnfLine("Select Card Type", "CardType", "CardType.htm"))
        ConfigList.Add(Get_CnfLine("Press Restore Default Button", "RestoreDefault", "RestoreDefault.htm"))
        ConfigList.Add(Get_CnfLine("Select HomeSensor type", "SelectHomeSensor", "SelectHomeSensor.htm"))
        ConfigList.Add(Get_CnfLine("Select Shutter power type", "SelectShutterPower", "SelectShutterPower.htm"))
        ConfigList.Add(Get_CnfLine("Press Save settings and Exit", "SaveConfigSettings", "SaveConfigSettings.htm"))
        ConfigList.Add(Get_CnfLine("Manually move dome to HomeSensor position", "Nothing", "MoveDomeToHomeSensor.htm"))
        ConfigList.Add(Get_CnfLine("Reset Dome Az position encoder", "ResetAzEncoder", "ResetAzEncoder.htm"))
        ConfigList.Add(Get_CnfLine("Reset Dome Rotate encoder", "ResetRotateEncoder", "ResetRotateEncoder.htm"))
        ConfigList.Add(Get_CnfLine("Calibrate Dome Az position encoder", "CalibrateEncoder", "CalibrateEncoder.htm"))
        ConfigList.Add(Get_CnfLine("Calibrate Dome Inertia", "CalibrateInertia", "CalibrateInertia.htm"))
        ConfigList.Add(Get_CnfLine("Enter HomeSensor position angle", "HomeSensorPositionSet", "HomeSensorPositionSet.htm"))
        ConfigList.Add(Get_CnfLine("Enter your observatory Site Info (Lat, Long)", "SiteLocation", "SiteLocation.htm"))
        ConfigList.Add(Get_CnfLine("Enter your telescope X,Y,Z and Gem parameters", "XZYGem", "XZYGem.htm"))
        ConfigList.Add(Get_CnfLine("Enter your telescope driver SideOfPier parameters", "SideOfPier", "SideOfPier.htm"))
        ConfigList.Add(Get_CnfLine("Driver is ready to work", "Nothing", "DriverIsReady.htm"))
        ConfigList.Add(Get_CnfLine("What can you do next?", "NextSteps", "NextSteps.htm"))
        ConfigList.Add(Get_CnfLine("Help desk contact", "Nothing", "HelpDesk.htm"))


    End Sub
    ''' <summary>
    ''' Appends the chosen language's steps and fills the step selector with the indexes 0..Count-1.
    ''' It does not clear ConfigList, so a caller that rebuilds the list must replace it first. Any
    ''' unknown language name falls back to the English list.
    ''' </summary>
    Private Sub Define_ConfigList(ByVal Language As String)
        Select Case Language
            Case "Polski"
                MakeList_PL()
            Case "English"
                MakeList_EN()
            Case "Germany"
                MakeList_DE()
            Case Else
                MakeList_EN()
        End Select
        ConfigStep_Last = ConfigList.Count - 1

        Dim i As Integer = 0
        ComboBox_Steps.Items.Clear()
        Dim CnfLine As TConfigLine
        For Each CnfLine In ConfigList
            ComboBox_Steps.Items.Add(i)
            i = i + 1
        Next
        ' Setting the index raises SelectedIndexChanged, which stores ConfigStep and refreshes
        ' labels and the browser page. On first load that runs with step 0, before any step labels
        ' exist, so SetLabelsStep must not look them up for step 0.
        ComboBox_Steps.SelectedIndex = ConfigStep
    End Sub
    ''' <summary>
    ''' Maps the current step's Command key to its handler. "Nothing" steps are only read from their
    ''' help page. A key missing here shows an error box, so every key used in the MakeList_ methods
    ''' needs a matching Case.
    ''' </summary>
    Private Sub ConfigAction()
        Dim CommandStr As String
        CommandStr = ConfigList(ConfigStep).Command
        Select Case CommandStr
            Case "Nothing"
            Case "Welcome"
                Welcome()
            Case "DomeRadius"
                DomeRadius()
            Case "CardType"
                CardType()
            Case "SelectHomeSensor"
                SelectHomeSensor()
            Case "SelectShutterPower"
                SelectShutterPower()
            Case "SaveConfigSettings"
                SaveConfigSettings()
            Case "CalibrateEncoder"
                CalibrateEncoder()
            Case "ResetAzEncoder"
                ResetAzEncoder()
            Case "ResetRotateEncoder"
                ResetRotateEncoder()
            Case "RestoreDefault"
                RestoreDefault()
            Case "CalibrateInertia"
                CalibrateInertia()
            Case "HomeSensorPositionSet"
                HomeSensorPositionSet()
            Case "SiteLocation"
                SiteLocation()
            Case "XZYGem"
                XZYGem()
            Case "SideOfPier"
                SideOfPier()
            Case "NextSteps"
                NextSteps()
            Case "SelectTelescope"
                SelectTelescope()
            Case "DriverUpgrade"
                DriverUpgrade()
            Case Else
                MsgBox("Config Action Error: " + CommandStr)
        End Select
    End Sub
    ''' <summary>
    ''' Builds the list and selector first and the labels second, then pins the form to the screen's
    ''' top-left corner. The config form is later placed 800 px to its right.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Define_ConfigList(Me.ComboBox_Language.Text)
        Display_ConfigList()
        Dim Pos As New Point
        Pos.X = 0
        Pos.Y = 0
        Me.Location = Pos
        Welcome()
    End Sub

    ''' <summary>
    ''' Parameters are Object and are converted to String as they are assigned. Done always starts
    ''' False, so every step label is created disabled.
    ''' </summary>
    Private Function Get_CnfLine(ByVal Info As Object, ByVal Command As Object, ByVal Html As Object) As TConfigLine

        Return New TConfigLine With {.Info = Info, .Command = Command, .Html = Html, .Done = False}

    End Function

    ''' <summary>
    ''' Closes and saves any open config form before switching, so a form opened for one step does
    ''' not stay open on another.
    ''' </summary>
    Private Sub ComboBox_Steps_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox_Steps.SelectedIndexChanged
        ConfigWindowClose()
        ConfigStep = ComboBox_Steps.SelectedIndex
        SetLabelsStep(ConfigStep)
    End Sub

    ''' <summary>
    ''' Registers the local server. The batch file and the executable are looked up in the process's
    ''' current directory, not the application directory that GetUrl uses.
    ''' </summary>
    Private Sub DriverUpgrade()
        Dim WorkingDir As String = CurDir()
        Dim FullFileName As String = WorkingDir + "\" + "_ASCOM_Local_Server_Register.bat"
        ' Mono on Unix starts no batch file, so the driver beside it runs what the file holds.
        If Environment.OSVersion.Platform = PlatformID.Unix Then
            Process.Start(WorkingDir + "/" + "MiveViaDriver.exe", "/regserver")
            Exit Sub
        End If
        Process.Start(FullFileName)
    End Sub
    ''' <summary>
    ''' Creates one label per step, named "Label" plus its index. SetLabelsStep and the language
    ''' handler find labels by that name. Rows are 18 px apart from y = 10, so step 3 sits at y =
    ''' 64, and "##0" prints 3 as "3", giving "3. " before the caption.
    ''' </summary>
    Private Sub Display_ConfigList()
        Dim i As Integer = 0
        Dim ConfigLine As TConfigLine
        Dim CnfLabel As Label

        For Each ConfigLine In ConfigList
            CnfLabel = New Label
            CnfLabel.Text = Format(i, "##0") + ". " + ConfigLine.Info
            CnfLabel.Enabled = ConfigLine.Done
            CnfLabel.Name = "Label" & i
            ' 15 px high: Mono draws no text in a label lower than its font's line (13 px showed none).
            CnfLabel.Size = New Size(350, 15)
            CnfLabel.Location = New Point(10 + 5, (i * 18) + 10)
            Me.Controls.Add(CnfLabel)
            i = i + 1
            CnfLabel = Nothing
        Next
    End Sub

    Private Sub Button_Exit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Exit.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Disables every Label on the form, then enables only the current step's label and copies its
    ''' caption onto the Action button. The test and the page use ConfigStep rather than i, and
    ''' every caller passes ConfigStep.
    ''' </summary>
    Private Sub SetLabelsStep(ByVal i As Object)
        For Each control1 In Me.Controls
            If TypeOf control1 Is System.Windows.Forms.Label Then
                Dim ControlLabel As Label = CType(control1, Label)
                ControlLabel.Enabled = False
            End If
        Next
        If ConfigStep > 0 Then
            ' Find searches child controls too. First() throws if no label with that name exists,
            ' for example before Display_ConfigList has run.
            Dim Cnfctrl As Control = Me.Controls.Find("Label" + CStr(i), True).First()
            Cnfctrl.Enabled = True
            Button_Action.Text = Cnfctrl.Text
        Else
            Button_Action.Text = "Welcome"
        End If
        WebBrowser.Url = GetUrl(ConfigStep)
    End Sub
    ''' <summary>
    ''' Builds the help page path as the parent of the application directory, then Doc\Html, then
    ''' the language folder, then the step's file. For an application in X\bin, step 6 in Polish
    ''' gives X\Doc\Html\PL\DomeRadius.htm.
    ''' </summary>
    Private Function GetUrl(ByVal ConfigStep As Integer) As Uri
        Dim fullpath As String
        fullpath = My.Application.Info.DirectoryPath
        fullpath = My.Computer.FileSystem.GetParentPath(fullpath)

        Dim HtmlFileName As String
        HtmlFileName = ConfigList(ConfigStep).Html


        ' Defaults to EN\ so an unknown language shows the English pages, matching the English
        ' list chosen in Define_ConfigList.
        Dim PathToFile As String = "EN\"
        Select Case ComboBox_Language.Text
            Case "Polski"
                PathToFile = "PL\"
            Case "English"
                PathToFile = "EN\"
            Case "Germany"
                PathToFile = "DE\"


        End Select

        fullpath = fullpath + "\Doc\Html\" + PathToFile + HtmlFileName
        Return New System.Uri(fullpath, UriKind.RelativeOrAbsolute)
    End Function

    ''' <summary>
    ''' Moves by i steps and clamps the result. At step 23 with 24 steps, +1 gives 24 and is clamped
    ''' back to 23, and -1 from step 0 stays at 0. It does not update ComboBox_Steps;
    ''' Button_Action_Click does that.
    ''' </summary>
    Private Sub ConfigStepNextPrev(ByVal i As Object)
        ConfigStep = ConfigStep + i

        If ConfigStep < 0 Then
            ConfigStep = 0
        End If
        If ConfigStep > ConfigStep_Last Then
            ConfigStep = ConfigStep_Last
        End If

        SetLabelsStep(ConfigStep)

    End Sub

    ''' <summary>
    ''' Locks navigation until Done is pressed. The selector is set to ConfigStep first because Next
    ''' and Prev do not move it. If the index changes, its handler closes any config form and
    ''' refreshes the labels before the action runs.
    ''' </summary>
    Private Sub Button_Action_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_Action.Click
        Button_Action.Enabled = False
        Button_Done.Enabled = True
        Button_Next.Enabled = False
        Button_Prev.Enabled = False
        ComboBox_Steps.SelectedIndex = ConfigStep
        ConfigAction()
    End Sub
    ''' <summary>
    ''' Saves settings before closing and clears zn_DefUpdated so Close runs with the flag already
    ''' cleared.
    ''' </summary>
    Private Sub ConfigWindowClose()
        If ConfigWindow IsNot Nothing Then
            ConfigWindow.SaveSettings()
            ConfigWindow.zn_DefUpdated = False
            ConfigWindow.Close()
            ConfigWindow = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Done closes the step's config form, saving it, and enables Next and Prev again.
    ''' </summary>
    Private Sub Button_Done_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_Done.Click
        Button_Action.Enabled = False
        Button_Done.Enabled = False
        Button_Next.Enabled = True
        Button_Prev.Enabled = True
        ConfigWindowClose()
    End Sub

    ''' <summary>
    ''' After a move, only Action and Prev are enabled, so Next waits until the new step's action
    ''' has been run and confirmed with Done.
    ''' </summary>
    Private Sub Button_Next_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Next.Click

        ConfigStepNextPrev(1)
        Button_Action.Enabled = True
        Button_Done.Enabled = False
        Button_Next.Enabled = False
        Button_Prev.Enabled = True
        ConfigWindowClose()
    End Sub

    Private Sub Button_Prev_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Prev.Click
        ConfigStepNextPrev(-1)
        Button_Action.Enabled = True
        Button_Done.Enabled = False
        Button_Next.Enabled = False
        Button_Prev.Enabled = True
        ConfigWindowClose()
    End Sub
    ''' <summary>
    ''' Closes any config form without calling SaveSettings, creates the dome from its ProgID on
    ''' first use, and connects it. It then sends a wait action ahead of the requested one. All
    ''' calls on Dome are late-bound, so a wrong action name fails only at run time.
    ''' </summary>
    Private Sub Ascom_Dome_Action(ByVal ActionName As String)
        If (Not ConfigWindow Is Nothing) Then
            ConfigWindow.Close()
            ConfigWindow = Nothing
        End If
        If (Dome Is Nothing) Then
            Dim DomeProgID As String = "Ascom.SolraVex.DomeLS"
            Dome = GetObject("", DomeProgID)
        End If

        Dome.Connected = True
        Dome.Action("dome_wait_1000ms", "")
        Dome.Action(ActionName, "")

    End Sub
    ''' <summary>
    ''' Saves an open form's settings, then always drops the reference and opens a fresh form. It
    ''' also disconnects and releases the dome, so the next dome action creates a new one.
    ''' </summary>
    Private Sub OpenConfigWindow()
        If (Not ConfigWindow Is Nothing) Then
            ConfigWindow.SaveSettings()
            If (Not ConfigWindow.Created) Then
                ConfigWindow = Nothing
            End If
        End If
        ConfigWindow = Nothing
        If (Not Dome Is Nothing) Then
            Dome.Connected = False
            Dome = Nothing
        End If

        If ConfigWindow Is Nothing Then
            ConfigWindow = New ASCOM.SolraVex.Config
            ConfigWindow.WindowState = Windows.Forms.FormWindowState.Normal
            ConfigWindow.Show()
            Dim Loc As New Point
            Loc.X = Me.Location.X + 800
            Loc.Y = Me.Location.Y
            ConfigWindow.Location = Loc
        End If
    End Sub
    ''' <summary>
    ''' Opens a fresh config form, switches to the tab at TabPageIdx and focuses the named control.
    ''' If "TabControl1" or ControlName is missing, First() throws, and a bad index throws from
    ''' TabPages.
    ''' </summary>
    Private Sub SelectControlInConfigWindow(ByVal TabPageIdx As Integer, ByVal ControlName As String)

        OpenConfigWindow()

        Dim ConfigTabCtrl As TabControl = CType(ConfigWindow.Controls.Find("TabControl1", True).First(), TabControl)

        Dim ConfigTabPage As TabPage = ConfigTabCtrl.TabPages(TabPageIdx)
        ConfigTabCtrl.SelectedTab = ConfigTabPage

        Dim ctrl As Control = ConfigWindow.Controls.Find(ControlName, True).First()

        ConfigWindow.ActiveControl = ctrl
        ctrl.Focus()

        ConfigTabPage = Nothing
        ConfigTabCtrl = Nothing

    End Sub

    ''' <summary>
    ''' Unlike other steps, Welcome enables Next directly, so the first step needs no Done.
    ''' </summary>
    Private Sub Welcome()
        WebBrowser.Url = GetUrl(ConfigStep)
        Button_Action.Enabled = True
        Button_Next.Enabled = True
    End Sub
    Private Sub DomeRadius()
        SelectControlInConfigWindow(0, "Def_DomeRadius")
    End Sub
    Private Sub CardType()
        SelectControlInConfigWindow(1, "Def_Card_Name")
    End Sub

    Private Sub CalibrateEncoder()
        Ascom_Dome_Action("Calibrate_Dome_Az_Encoder")
    End Sub

    Private Sub ResetAzEncoder()
        Ascom_Dome_Action("reset_dome_az_encoder")

    End Sub
    Private Sub ResetRotateEncoder()
        Ascom_Dome_Action("reset_dome_rotate_encoder")

    End Sub

    Private Sub CalibrateInertia()
        Ascom_Dome_Action("calibrate_dome_inertia")
    End Sub

    Private Sub HomeSensorPositionSet()
        SelectControlInConfigWindow(0, "Def_DomeHomePosition")
    End Sub

    Private Sub SiteLocation()
        SelectControlInConfigWindow(2, "Def_Site_Latitude_Degrees")
    End Sub

    Private Sub XZYGem()
        SelectControlInConfigWindow(0, "Def_Scope_X0")
    End Sub
    ''' <summary>
    ''' Cancel leaves the settings untouched. On OK, the form must be opened first, because
    ''' RestoreDefaultsSettings is called on the ConfigWindow that SelectControlInConfigWindow just
    ''' created.
    ''' </summary>
    Private Sub RestoreDefault()
        If MsgBox("Do you want restore dafault values", MsgBoxStyle.OkCancel, "Restore Default") = MsgBoxResult.Ok Then
            SelectControlInConfigWindow(0, "Def_DomeHomePosition")
            ConfigWindow.RestoreDefaultsSettings(ConfigWindow.SelectedCardType)
        End If
    End Sub

    Private Sub SelectHomeSensor()
        SelectControlInConfigWindow(1, "Def_Card_NegHomeSensor")
    End Sub
    Private Sub SelectShutterPower()
        SelectControlInConfigWindow(1, "Def_Shutter_Powered_By_Cable")
    End Sub
    ''' <summary>
    ''' Focuses the save button and then saves directly, so the settings are stored even if the user
    ''' never clicks it.
    ''' </summary>
    Private Sub SaveConfigSettings()
        SelectControlInConfigWindow(0, "ButtonSaveSettings")
        ConfigWindow.SaveSettings()
    End Sub
    Private Sub NextSteps()
        SelectControlInConfigWindow(2, "Def_SideOfPier_Use")
    End Sub

    Private Sub SideOfPier()
        SelectControlInConfigWindow(2, "Def_SideOfPier_Use")
    End Sub

    ''' <summary>
    ''' Opens the telescope driver's setup dialog. Any exception while creating it or showing the
    ''' dialog is reduced to a single message box.
    ''' </summary>
    Private Sub SelectTelescope()
        Try
            Dim Telescope As New ASCOM.SolraVex.Class_Telescope("ASCOM")
            Telescope.SetupDialog()
        Catch ex As Exception
            MsgBox("Probably you have some problem with ASCOM Platform")

        End Try

    End Sub

    ''' <summary>
    ''' Replaces the list before rebuilding it, because Define_ConfigList appends. Existing labels
    ''' are then renamed in place by index, which works because every language list has 24 steps,
    ''' the same as the labels created at load.
    ''' </summary>
    Private Sub ComboBox_Language_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox_Language.SelectedIndexChanged
        ConfigList = New List(Of TConfigLine)
        Define_ConfigList(ComboBox_Language.Text)

        Dim i As Integer = 0
        Dim ConfigLine As TConfigLine
        Dim CnfLabel As Label

        For Each ConfigLine In ConfigList
            CnfLabel = CType(Me.Controls.Find("Label" & i, True).First(), Label)
            CnfLabel.Text = Format(i, "##0") + ". " + ConfigLine.Info
            i = i + 1
            CnfLabel = Nothing
        Next
        SetLabelsStep(ConfigStep)

    End Sub
End Class
