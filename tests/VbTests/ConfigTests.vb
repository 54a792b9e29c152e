Imports ASCOM.SolraVex

''' <summary>
''' Code of the Config-dialog and Help-menu tests that runs inside the driver process: opens the modal
''' Config dialog from the main window as a user does and closes it again.
''' </summary>
Public Module ConfigSteps

    ''' <summary>
    ''' Waits until the dome is idle and the window has enabled its Config button, as the Config dialog
    ''' needs: a new start of the driver leaves the card's connect queued for a while.
    ''' </summary>
    Public Sub WaitUntilIdle()
        DriverFixture.WaitFor(Function() Idle() AndAlso myDome.Mode = CardIo.TAction.DomeDoNothing AndAlso DriverFixture.OnUI(Function() Window.button_Config.Enabled), 60)
    End Sub

    ''' <summary>Clicks the main window's Config button (the dialog is modal, so the click is posted) and waits for the dialog.</summary>
    Public Function OpenConfig() As Config
        WaitUntilIdle()
        Window.BeginInvoke(Sub() Window.button_Config.PerformClick())
        DriverFixture.WaitFor(Function() myDome.ConfigForm IsNot Nothing AndAlso DriverFixture.OnUI(Function() myDome.ConfigForm.Visible), 30)
        Return myDome.ConfigForm
    End Function

    ''' <summary>Clicks Exit, answering the dialog's message boxes with the given answer, and waits until it has closed.</summary>
    Public Sub ExitConfig(answer As DialogResult)
        DriverHost.Dialogs.Answer = answer
        Try
            Click(myDome.ConfigForm.Button_Exit)
            DriverFixture.WaitFor(Function() myDome.ConfigForm Is Nothing, 30)
        Finally
            DriverHost.Dialogs.Answer = DialogResult.OK
        End Try
    End Sub

    Public Function Shown(text As String) As Boolean
        SyncLock DriverHost.Dialogs.Texts
            Return DriverHost.Dialogs.Texts.Contains(text)
        End SyncLock
    End Function
End Module

''' <summary>The Config dialog saves the settings, saves and loads them as a file, restores a card type's defaults.</summary>
<Collection("Driver")>
Public Class ConfigTests
    Private ReadOnly Driver As DriverFixture

    Public Sub New(driver As DriverFixture)
        Me.Driver = driver
    End Sub

    Private Shared Function SaveSiteElevation(value As Object) As Object
        Dim c = OpenConfig()
        Dim old = DriverFixture.OnUI(Function() c.Def_Site_Elevation.Text)
        DriverFixture.OnUI(Sub() c.Def_Site_Elevation.Text = CStr(value))
        Click(c.ButtonSaveSettings)
        ExitConfig(DialogResult.OK)
        Return old
    End Function

    Private Shared Function SiteElevation(old As Object) As Object
        Dim read = ASCOM.SolraVex.My.MySettings.Default.Def_Site_Elevation
        ASCOM.SolraVex.My.MySettings.Default.Def_Site_Elevation = CDbl(old)
        Return read
    End Function

    <Fact>
    Public Sub SaveSettings_IsReadBackByANewStartOfTheDriver()
        Dim old = Driver.Run(AddressOf SaveSiteElevation, "321")
        Assert.True(Driver.Close())
        Driver.Start()
        Assert.Equal(321.0, CDbl(Driver.Run(AddressOf SiteElevation, old)))
    End Sub

    Private Shared Function SaveToFileAndLoad(file As Object) As Object
        Dim c = OpenConfig()
        DriverFixture.OnUI(Sub() c.Def_Load_Save_Config_ToFile.Text = CStr(file))
        Click(c.Button_Save_Config_To_File)
        Dim saved = DriverFixture.OnUI(Function() c.Def_Site_Elevation.Text)
        DriverFixture.OnUI(Sub() c.Def_Site_Elevation.Text = "999")
        Click(c.Button_Load_Config_From_File)
        Dim loaded = DriverFixture.OnUI(Function() c.Def_Site_Elevation.Text)
        ExitConfig(DialogResult.Cancel)
        Return saved & "|" & loaded
    End Function

    <Fact>
    Public Sub ConfigurationSavedToAFile_IsLoadedBackIntoTheDialog()
        Dim file = Path.Combine(Driver.Folder, "MiveVia_Config.ini")
        Dim values = CStr(Driver.Run(AddressOf SaveToFileAndLoad, file)).Split("|"c)
        Assert.Equal(values(0), values(1))
        Assert.Contains("Def_Site_Elevation = """ & values(0) & """", IO.File.ReadAllText(file))
    End Sub

    Private Shared Function RestoreDefaultsOfV21(nothing_ As Object) As Object
        Dim c = OpenConfig()
        DriverFixture.OnUI(Sub() c.Def_Card_Name.Text = "MiveViaUSB v2.1 f3.6")
        Click(c.Button_RestoreDefault)
        Dim restored = DriverFixture.OnUI(Function() String.Join("|", c.Def_DomeAzCounterFor360.Text, c.Def_DomeAzCounter_Min.Text, c.Def_DomeAzCounter_Max.Text, c.Def_Relays_Name_10.Text))
        ExitConfig(DialogResult.Cancel)
        myDome.Config_Read_Write_to_Registry(myDome.TReadWriteSelector.selLoad)
        Return restored
    End Function

    <Fact>
    Public Sub RestoreDefault_FillsTheDefaultsOfTheChosenCardType()
        Assert.Equal("3461|-16000|16000|Heat DM", Driver.Run(AddressOf RestoreDefaultsOfV21))
    End Sub

    Private Shared Function ConfigWhileTheDomeSlews(nothing_ As Object) As Object
        WaitUntilIdle()
        Dim dome As Object = CreateObject("ASCOM.SolraVex.DomeLS")
        Dim slew As New Threading.Thread(Sub() dome.SlewToAzimuth((myDome.DomeAz + 180) Mod 360))
        slew.Start()
        DriverFixture.WaitFor(Function() myDome.Mode = CardIo.TAction.Dome_Ascom_SlewTo, 30)
        Window.BeginInvoke(Sub() Window.ConfigToolStripMenuItem.PerformClick())
        DriverFixture.WaitFor(Function() Shown("Stop all dome operations before open Config window"), 30)
        DriverFixture.WaitFor(Function() myDome.ConfigForm Is Nothing, 30)
        slew.Join()
        Return True
    End Function

    ''' <summary>The refused dialog also clears myDome.ConfigForm, else the window could not be opened again.</summary>
    <Fact>
    Public Sub Config_RefusesToOpenWhileAClientSlewsTheDome()
        Assert.True(CBool(Driver.Run(AddressOf ConfigWhileTheDomeSlews)))
    End Sub

    Private Shared Function BadParkPosition(nothing_ As Object) As Object
        Dim c = OpenConfig()
        DriverFixture.OnUI(Sub() c.Def_DomeParkPosition.Text = "400")
        ExitConfig(DialogResult.Cancel)
        Return DriverFixture.OnUI(Function() c.Def_DomeParkPosition.Text)
    End Function

    <Fact>
    Public Sub ParkPositionOutOfRange_IsRefusedOnClose()
        Assert.Equal("0", Driver.Run(AddressOf BadParkPosition))
        Assert.Contains("Park position value must be positive (>=0 or <360)", Driver.DialogTexts())
    End Sub
End Class

''' <summary>Help menu items reach the desktop's opener; Check Updates sees a newer version and starts the updater.</summary>
<Collection("Driver")>
Public Class HelpMenuTests
    Private ReadOnly Driver As DriverFixture

    Public Sub New(driver As DriverFixture)
        Me.Driver = driver
    End Sub

    Private Shared Function OpenVersionHistory(environment As Object) As Object
        Dim values = CStr(environment).Split(ChrW(0))
        System.Environment.SetEnvironmentVariable("PATH", values(0))
        System.Environment.SetEnvironmentVariable("XDG_OPEN_LOG", values(1))
        DriverFixture.OnUI(Sub() Window.VersionHistoryToolStripMenuItem.PerformClick())
        Return Nothing
    End Function

    <Fact>
    Public Sub VersionHistory_IsHandedToTheDesktopOpener()
        Dim log = Repo.UseOpenerStandIn()
        Driver.Run(AddressOf OpenVersionHistory, Environment.GetEnvironmentVariable("PATH") & ChrW(0) & log)
        Assert.Equal({Path.Combine(Driver.Folder, "run", "Version.txt")}, Repo.OpenedLines(log, 1))
    End Sub

    Private Shared Function CheckUpdates(url As Object) As Object
        ASCOM.SolraVex.My.MySettings.Default.Def_Version_Info_Url = CStr(url)
        Window.BeginInvoke(Sub() Window.CheckForNewVersionToolStripMenuItem.PerformClick())
        DriverFixture.WaitFor(Function() myDome.NewVersionFromWeb <> "", 30)
        Return myDome.NewVersionFromWeb
    End Function

    <Fact>
    Public Sub CheckUpdates_SeesANewerVersion_StartsTheUpdaterAndEndsTheDriver()
        Dim web = Path.Combine(Driver.Folder, "web")
        Directory.CreateDirectory(web)
        File.WriteAllText(Path.Combine(web, "Version.txt"), "99.0.0.0" & vbLf & "Dome map editor")
        Using server = LocalServer.Http(web)
            Assert.Equal("99.0.0.0", Driver.Run(AddressOf CheckUpdates, "http://127.0.0.1:" & server.Port & "/Version.txt"))
            Assert.True(Driver.Ended())
        End Using
        Dim started = Repo.StartedProcess(Path.Combine(Driver.ProgramFolder, "DrataLix.exe"), Path.Combine(Driver.Folder, "profile"))
        Assert.NotNull(started)
        started.Kill()
        Driver.Start()
    End Sub
End Class
