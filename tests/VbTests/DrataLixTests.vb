''' <summary>The updater (006_DrataLix) against HTTP and FTP servers on this machine, through its form as the program creates it.</summary>
Public Class DrataLixTests
    Implements IDisposable

    ''' <summary>
    ''' Files mirrors the server path Install/AutoUpdate because the HTTP server serves Root, so
    ''' every URL set below carries that path.
    ''' </summary>
    Private ReadOnly Root As String = Path.Combine(Path.GetTempPath(), "upd-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly Files As String = Path.Combine(Root, "Install", "AutoUpdate")
    Private ReadOnly Web As LocalServer
    Private ReadOnly Ftp As LocalServer
    ''' <summary>
    ''' Downloads land in its Download subfolder and installed files land directly in it; Dispose
    ''' removes the installed ones.
    ''' </summary>
    Private ReadOnly ProgramFolder As String = Path.GetDirectoryName(GetType(DrataLix.DrataLix).Assembly.Location)
    Private Updater As DrataLix.DrataLix

    Public Sub New()
        Directory.CreateDirectory(Files)
        ' The first line is the version; the remaining lines are the what's-new text the form
        ' shows, as the first test expects.
        File.WriteAllText(Path.Combine(Files, "Version.txt"), "5.0.0.08" & vbCrLf & "Shutter timeout fixed." & vbCrLf)
        ' Large enough that the cancel test can click Cancel on the first progress text while the
        ' download is still running.
        File.WriteAllBytes(Path.Combine(Files, "upd_a.bin"), Enumerable.Range(0, 22000000).Select(Function(i) CByte(i Mod 251)).ToArray())
        File.WriteAllText(Path.Combine(Files, "upd_b.txt"), "second file")
        Web = LocalServer.Http(Root)
        ' FTP serves the Files folder itself, with the user and password set below.
        Ftp = LocalServer.Ftp(Files, "upd", "secret")
        ' Set before Start creates a form, so every form in these tests reads these URLs and
        ' credentials.
        With DrataLix.My.MySettings.Default
            .Version_Info_Url = "http://127.0.0.1:" & Web.Port & "/Install/AutoUpdate/Version.txt"
            .Download_Url = "http://127.0.0.1:" & Web.Port & "/Install/AutoUpdate/"
            .Ftp_Address = "ftp://127.0.0.1:" & Ftp.Port
            .Ftp_User = "upd"
            .Ftp_Password = "secret"
        End With
    End Sub

    Private Function Start() As DrataLix.DrataLix
        ' Kept in a field so Dispose can close the last form a test opened.
        Updater = New DrataLix.DrataLix()
        Updater.Show()
        Return Updater
    End Function

    <Fact>
    Public Sub ShowsWhatsNew_Downloads_InstallsAndStartsTheDriver()
        Dim u = Start()
        Assert.Equal("Shutter timeout fixed." & vbCrLf, u.TextBox_WhatsNew.Text)
        ' Three matches the files in the served folder.
        Assert.Equal("Files to download: 3", u.Label7.Text)

        u.btnDownload.PerformClick()
        For Each name In {"upd_a.bin", "upd_b.txt"}
            Assert.Equal(File.ReadAllBytes(Path.Combine(Files, name)), File.ReadAllBytes(Path.Combine(ProgramFolder, "Download", name)))
        Next
        Assert.True(u.Btn_Install.Enabled)

        Dim profile = Path.Combine(Root, "profile")
        ' The driver started by Install is later found by its executable together with this
        ' profile folder.
        Environment.SetEnvironmentVariable("ASCOM_PROFILE_DIR", profile)
        Using dialogs As New DialogCloser(DialogResult.OK)
            u.Btn_Install.PerformClick()
            Assert.Equal({"Instal new files?"}, dialogs.Texts)
        End Using
        Dim driver = Repo.StartedProcess(Path.Combine(ProgramFolder, "MiveViaDriver.exe"), profile)
        Assert.NotNull(driver)
        ' False means the driver was still running after five seconds, so it started and stayed
        ' up; Kill then ends it.
        Assert.False(driver.WaitForExit(5000))
        driver.Kill()
        For Each name In {"upd_a.bin", "upd_b.txt"}
            Assert.Equal(File.ReadAllBytes(Path.Combine(Files, name)), File.ReadAllBytes(Path.Combine(ProgramFolder, name)))
            ' Installing moves the files: they sit in the program folder and are gone from
            ' Download.
            Assert.False(File.Exists(Path.Combine(ProgramFolder, "Download", name)))
        Next
    End Sub

    <Fact>
    Public Sub FileMissingOnTheServer_ACancelledDownload_OrABrokenOne_KeepInstallOff_UntilADownloadSucceeds()
        Dim u = Start()
        ' The form has already read its file list, so the download asks for a file the server no
        ' longer has; upd_a still arrives, but Install stays disabled.
        File.Delete(Path.Combine(Files, "upd_b.txt"))
        u.btnDownload.PerformClick()
        Assert.True(File.Exists(Path.Combine(ProgramFolder, "Download", "upd_a.bin")))
        Assert.False(File.Exists(Path.Combine(ProgramFolder, "Download", "upd_b.txt")))
        Assert.False(u.Btn_Install.Enabled)

        u.Close()
        u = Start()
        Dim cancel = True
        ' Clicks Cancel at the first "Downloaded" text; clearing the flag lets the next download
        ' run through.
        AddHandler u.Label4.TextChanged, Sub() If cancel AndAlso u.Label4.Text.StartsWith("Downloaded") Then u.btnCancel.PerformClick()
        u.btnDownload.PerformClick()
        Assert.False(File.Exists(Path.Combine(ProgramFolder, "Download", "upd_a.bin")))
        Assert.False(u.Btn_Install.Enabled)
        cancel = False
        u.btnDownload.PerformClick()
        Assert.True(u.Btn_Install.Enabled)

        ' A server that sends no length: the progress update throws inside the download.
        u.Close()
        Using noLength = LocalServer.Python(String.Join(vbLf, "import socketserver, sys", "class H(socketserver.StreamRequestHandler):", "    def handle(self):",
                                                        "        while self.rfile.readline().strip(): pass", "        self.wfile.write(b'HTTP/1.0 200 OK\r\n\r\nno length')",
                                                        "socketserver.TCPServer(('127.0.0.1', int(sys.argv[1])), H).serve_forever()", ""), Root)
            ' Only the download URL moves; the version info still comes from the first server, so
            ' the form lists the same files.
            DrataLix.My.MySettings.Default.Download_Url = "http://127.0.0.1:" & noLength.Port & "/"
            u = Start()
            u.btnDownload.PerformClick()
            Assert.False(u.Btn_Install.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub FileThatCannotBeInstalled_IsNamed_AndTheDriverIsNotStarted()
        Dim u = Start()
        u.btnDownload.PerformClick()
        Dim profile = Path.Combine(Root, "profile")
        Environment.SetEnvironmentVariable("ASCOM_PROFILE_DIR", profile)
        Dim blocked = Path.Combine(ProgramFolder, "upd_b.txt")
        ' A directory with the file's name in the program folder blocks installing it; the first
        ' dialog is the confirmation, the second names the file.
        Directory.CreateDirectory(blocked)
        Try
            Using dialogs As New DialogCloser(DialogResult.OK)
                u.Btn_Install.PerformClick()
                Assert.Equal(2, dialogs.Texts.Count)
                Assert.StartsWith("Cannot install upd_b.txt", dialogs.Texts(1))
            End Using
            Assert.Null(Repo.StartedProcess(Path.Combine(ProgramFolder, "MiveViaDriver.exe"), profile))
        Finally
            ' In Finally so the blocking directory never outlives the test.
            Directory.Delete(blocked)
        End Try
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Updater IsNot Nothing Then Updater.Close()
        Web.Dispose()
        Ftp.Dispose()
        ' File.Delete does not throw on a missing file, so tests that never installed anything are
        ' cleaned up too.
        For Each name In {"upd_a.bin", "upd_b.txt", "Version.txt"}
            File.Delete(Path.Combine(ProgramFolder, name))
        Next
        Directory.Delete(Root, True)
    End Sub
End Class
