''' <summary>The disc menu (001_Autorun): its buttons hand the disc's documents and folders to the opener.</summary>
Public Class AutorunTests
    Implements IDisposable

    ''' <summary>
    ''' Each test instance gets its own disc folder under the temp directory, made unique by a GUID,
    ''' so repeated or parallel runs never share files; Dispose deletes it with everything in it.
    ''' </summary>
    Private ReadOnly Disc As String = Path.Combine(Path.GetTempPath(), "disc-" & Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' Captured before the constructor changes the working directory, so Dispose can put it back
    ''' for whatever runs next.
    ''' </summary>
    Private ReadOnly OldDir As String = Environment.CurrentDirectory
    Private ReadOnly Log As String
    Private ReadOnly Menu As Autorun.Autorun

    Public Sub New()
        ' Only the documents and folders the tested buttons need are laid out; the 4M manual is
        ' left out on purpose, which MissingDocument_Throws relies on.
        Directory.CreateDirectory(Path.Combine(Disc, "Dome/3M/Assembly_Instruction"))
        File.WriteAllText(Path.Combine(Disc, "Dome/3M/Assembly_Instruction/MiveVia_Manual_EN_1.6.pdf"), "pdf")
        Directory.CreateDirectory(Path.Combine(Disc, "Dome/3M/Photo/Assembly_Instruction_Photo"))
        Directory.CreateDirectory(Path.Combine(Disc, "Software"))
        File.WriteAllText(Path.Combine(Disc, "Software/SolraVexDriver ver 5.0.0.07.exe"), "exe")
        ' The menu resolves its paths against the working directory, so the disc folder must be
        ' current before the menu is created.
        Environment.CurrentDirectory = Disc
        Log = Repo.UseOpenerStandIn()
        Menu = New Autorun.Autorun()
        Menu.Show()
    End Sub

    <Fact>
    Public Sub Buttons_HandTheirDocumentsAndFoldersToTheOpener()
        Menu.Button_3M_Dome_Manual.PerformClick()
        Menu.Button_3M_Manual_Photo.PerformClick()
        Menu.Button_Install_Driver.PerformClick()
        Menu.Button_Browse_CD_ROM.PerformClick()

        ' Four clicks should yield four recorded paths, one each; the browse button hands over "."
        ' because the disc folder is the current directory.
        Dim opened = Repo.OpenedLines(Log, 4)
        Assert.Equal(4, opened.Length)
        Assert.Contains("Dome/3M/Assembly_Instruction/MiveVia_Manual_EN_1.6.pdf", opened)
        Assert.Contains("Dome/3M/Photo/Assembly_Instruction_Photo", opened)
        Assert.Contains("Software/SolraVexDriver ver 5.0.0.07.exe", opened)
        Assert.Contains(".", opened)
    End Sub

    <Fact>
    Public Sub MissingDocument_Throws()
        Assert.Throws(Of FileNotFoundException)(Sub() Menu.Button_4M_Dome_Manual.PerformClick())
        ' No log file at all shows the opener was never reached: the exception comes before
        ' anything is handed over.
        Assert.False(File.Exists(Log))
    End Sub

    <Fact>
    Public Sub DriverSetup_WithoutInstalledDriver_SaysWhereToInstall()
        Using dialogs As New DialogCloser()
            Menu.Button_Driver_Setup.PerformClick()
            ' Exactly one message box is expected, since no driver is installed in that directory.
            Assert.Equal({"Please instal the driver into C:\mivevia directory"}, dialogs.Texts)
        End Using
    End Sub

    <Fact>
    Public Sub Exit_ClosesTheMenu()
        Menu.Button_Exit.PerformClick()
        Assert.True(Menu.IsDisposed)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Exit_ClosesTheMenu has already disposed the form, so Close is only called on a live one.
        If Not Menu.IsDisposed Then Menu.Close()
        ' The directory is restored first, so the disc folder is no longer current when it is
        ' deleted.
        Environment.CurrentDirectory = OldDir
        Directory.Delete(Disc, True)
    End Sub
End Class
