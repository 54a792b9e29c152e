Imports ASCOM.SolraVex

''' <summary>
''' The FTP worker's jobs against pyftpdlib on this machine (the address setting carries its port and
''' folder), and the internet check against a local HTTP server and a closed port.
''' </summary>
<Collection("Driver")>
Public Class FtpTests
    Implements IDisposable

    Private ReadOnly Driver As DriverFixture
    Private ReadOnly Root As String = Path.Combine(Path.GetTempPath(), "ftp-" & Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' A local FTP server rooted at Root, with the user and password that UseServer sets.
    ''' </summary>
    Private ReadOnly Ftp As LocalServer

    Public Sub New(driver As DriverFixture)
        Me.Driver = driver
        Directory.CreateDirectory(Path.Combine(Root, "www"))
        Ftp = LocalServer.Ftp(Root, "obs", "secret")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Ftp.Dispose()
        ' xUnit makes a new instance per test, so each test has its own server and folder.
        Directory.Delete(Root, True)
    End Sub

    ''' <summary>A port of 127.0.0.1 that nothing listens on.</summary>
    Private Shared Function ClosedPort() As Integer
        ' Port 0 lets the system pick a free port; after Stop, nothing listens there.
        Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        l.Start()
        ClosedPort = CType(l.LocalEndpoint, Net.IPEndPoint).Port
        l.Stop()
    End Function

    ''' <summary>Points the FTP settings at the address, with every job's interval at 1 s.</summary>
    Private Shared Sub UseServer(address As String)
        ' Writes straight into the driver's settings, so it is only called inside the driver
        ' process.
        With ASCOM.SolraVex.My.MySettings.Default
            .Def_Ftp_Server_Address = address
            .Def_Ftp_Server_UserName = "obs"
            .Def_Ftp_Server_Password = "secret"
            .Def_Ftp_Server_Loop_Command_Proccesor = 1
            .Def_Ftp_Server_Loop_Current_Dome_Status = 1
            .Def_Ftp_Server_Loop_Html_Export = 1
            .Def_Ftp_Server_Loop_MaximDL_Photo_Export = 1
        End With
    End Sub

    ''' <summary>
    ''' Leaves the shared driver with no FTP job and no JPG export, whatever the test did.
    ''' </summary>
    Private Shared Sub AllJobsOff()
        With ASCOM.SolraVex.My.MySettings.Default
            .Def_Ftp_Server_Enable_Command_Proccesor = False
            .Def_Ftp_Server_Enable_Current_Dome_Status = False
            .Def_Ftp_Server_Enable_Html_Export = False
            .Def_Ftp_Server_Enable_MaximDL_Photo_Export = False
            .Def_Ftp_Server_HTML_Export_DomeState_JPG = False
            .Def_Ftp_Server_HTML_Export_SkyCondition_JPG = False
            .Def_Ftp_Server_HTML_Export_DomeRadar_JPG = False
        End With
    End Sub

    ''' <summary>Waits for the worker's next pass: it rewrites the local status file at the start of each.</summary>
    Private Shared Sub NextPass()
        Dim status = Path.GetFullPath(ASCOM.SolraVex.My.MySettings.Default.Def_Ftp_Server_Current_Dome_Status_FileName)
        ' MinValue when the file is missing, so its first write counts.
        Dim before = If(File.Exists(status), File.GetLastWriteTimeUtc(status), DateTime.MinValue)
        ' The wait ends only on a write strictly later than before, i.e. a pass that started after
        ' this call. Two calls in a row make sure one full pass ran with the settings changed
        ' before them.
        DriverFixture.WaitFor(Function() File.Exists(status) AndAlso File.GetLastWriteTimeUtc(status) > before, 30)
    End Sub

    ''' <summary>
    ''' arg is "ftpPort|ftpRoot|driverFolder|closedPort".
    ''' </summary>
    Private Shared Function Uploads(arg As Object) As Object
        Dim a = CStr(arg).Split("|"c)
        Dim www = Path.Combine(a(1), "www")
        Dim template = Path.Combine(a(2), "page.html")
        ' With no telescope, @@Scope_Az stays unfilled, as the page check expects.
        File.WriteAllText(template, "<p>@@Dome_Az|@@Dome_Relay_Light|@@CCD_Filter|@@CCD_Temperature|@@CCD_State|@@Scope_Az</p><img src=""Dome_Radar_Img.jpg"">")
        UseServer("ftp://127.0.0.1:" & a(0) & "/www/")
        With ASCOM.SolraVex.My.MySettings.Default
            .Def_Ftp_Server_HTML_Template_FileName = template
            .Def_Ftp_Server_HTML_Export_Dome_State = True
            .Def_Ftp_Server_HTML_Export_MaximDL_Camera_State = True
            .Def_Ftp_Server_HTML_Export_DomeState_JPG = True
            .Def_Ftp_Server_HTML_Export_SkyCondition_JPG = True
            .Def_Ftp_Server_HTML_Export_DomeRadar_JPG = True
            .Def_Ftp_Server_Enable_Current_Dome_Status = True
            .Def_Ftp_Server_Enable_Html_Export = True
            .Def_Ftp_Server_Enable_MaximDL_Photo_Export = True
        End With
        Dim names = {"CurrentDomeStatus.txt", "Dome_Status_Img.jpg", "Sky_Condition_Img.jpg", "Dome_Radar_Img.jpg", "_CurrentStatus_page.html", "MaximDL_Last_Photo.jpg"}
        Try
            ' Waits up to 60 s for all six uploads.
            DriverFixture.WaitFor(Function() names.All(Function(n) File.Exists(Path.Combine(www, n))), 60)
            ' The server goes down: each job fails quietly and the passes go on.
            UseServer("ftp://127.0.0.1:" & a(3) & "/www/")
            NextPass()
            NextPass()
        Finally
            ' Inside Finally, so a timeout still stops the jobs.
            AllJobsOff()
        End Try
        ' The dome position as shown, which the test compares with the page's @@Dome_Az.
        Return DriverFixture.OnUI(Function() Window.LabelCurrentDomePosition.Text)
    End Function

    <Fact>
    Public Sub Export_UploadsTheStatusFileImagesFilledPageAndCameraPhoto_AndGoesOnQuietlyWhileTheServerIsDown()
        ' The closed port is taken in the test process; nothing in either process listens there.
        Dim domeAz = CStr(Driver.Run(AddressOf Uploads, Ftp.Port & "|" & Root & "|" & Driver.Folder & "|" & ClosedPort()))
        Dim www = Path.Combine(Root, "www")
        ' Sorted ordinally, so the comparison fixes both the set of names and their count.
        Assert.Equal({"CurrentDomeStatus.txt", "Dome_Radar_Img.jpg", "Dome_Status_Img.jpg", "MaximDL_Last_Photo.jpg", "Sky_Condition_Img.jpg", "_CurrentStatus_page.html"},
                     Directory.GetFiles(www).Select(AddressOf Path.GetFileName).OrderBy(Function(n) n, StringComparer.Ordinal).ToArray())
        ' Checks the status line: a timestamp, DomeAction, then DomeAz with three digits and two
        ' decimals.
        Assert.Matches("^\d{4}/\d\d/\d\d \d\d:\d\d:\d\d; DomeAction: .*; DomeAz:\d{3}\.\d\d;", File.ReadAllText(Path.Combine(www, "CurrentDomeStatus.txt")))
        Using photo = Drawing.Image.FromFile(Path.Combine(www, "MaximDL_Last_Photo.jpg"))
            ' The uploaded camera photo is 320 pixels wide.
            Assert.Equal(320, photo.Width)
        End Using
        Dim page = File.ReadAllText(Path.Combine(www, "_CurrentStatus_page.html"))
        ' StartsWith, because the image link gets a query after "?".
        Assert.StartsWith("<p>" & domeAz & "|OFF|Luminance|-10   &deg;C|Camera is connected but inactive|@@Scope_Az</p><img src=""Dome_Radar_Img.jpg?", page)
    End Sub

    Private Shared Function RemoteCommand(port As Object) As Object
        ' The root of the server, where the test put WWW_Command_Log.txt.
        UseServer("ftp://127.0.0.1:" & CStr(port) & "/")
        ASCOM.SolraVex.My.MySettings.Default.Def_Ftp_Server_Enable_Command_Proccesor = True
        Try
            ' The dome at 45 and idle means the file's "goto 45" ran.
            DriverFixture.WaitFor(Function() Math.Round(myDome.DomeAz) = 45 And Idle(), 60)
        Finally
            AllJobsOff()
        End Try
        ' Returned as a Double, hence CDbl in the test.
        Return Math.Round(myDome.DomeAz)
    End Function

    <Fact>
    Public Sub CommandFileOnTheServer_IsRunAsADriverCommand_AndDeleted()
        ' The command file on the server; after the run it must be gone.
        File.WriteAllText(Path.Combine(Root, "WWW_Command_Log.txt"), "goto 45" & vbCrLf)
        Assert.Equal(45.0, CDbl(Driver.Run(AddressOf RemoteCommand, Ftp.Port)))
        Assert.False(File.Exists(Path.Combine(Root, "WWW_Command_Log.txt")))
    End Sub

    ''' <summary>
    ''' arg is "httpPort|closedPort|scriptsFolder"; the old values are kept for the Finally block.
    ''' </summary>
    Private Shared Function LostInternet(arg As Object) As Object
        Dim a = CStr(arg).Split("|"c)
        Dim settings = ASCOM.SolraVex.My.MySettings.Default
        Dim oldSite = settings.Def_CloseShutter_Automatically_On_Lost_Internet_Connection_Site_ToCheck
        Dim oldSeconds = settings.Def_CloseShutter_Automatically_On_Lost_Internet_Seconds
        Dim oldScripts = settings.Def_Script_Directory
        ' Opens shutter 1 first, so that a close can be seen.
        Shutter_1(Window.Button_Shuter_1_On, ASCOM.DeviceInterface.ShutterState.shutterOpen)
        ' FTP points at the closed port: uploads fail, but the passes and the local status file go
        ' on, which NextPass needs.
        UseServer("ftp://127.0.0.1:" & a(1) & "/")
        With settings
            .Def_Script_Directory = a(2)
            .Def_Internet_Connection_Lost_Counter = 1
            .Def_Internet_Connection_Lost_Exequte_Script = True
            .Def_CloseShutter_Automatically_On_Lost_Internet_Connection = True
            .Def_CloseShutter_Automatically_On_Lost_Internet_Seconds = 2
            ' Two sites, separated by a space: the closed one fails and the HTTP server answers,
            ' so after two passes the shutter stays open and the light off.
            .Def_CloseShutter_Automatically_On_Lost_Internet_Connection_Site_ToCheck = "http://127.0.0.1:" & a(1) & "/ http://127.0.0.1:" & a(0) & "/"
            .Def_Ftp_Server_Enable_Current_Dome_Status = True
        End With
        Try
            NextPass()
            NextPass()
            Dim answered = myDome.GetShutterStatus().ToString() & " " & myDome.card.LightOnOff.ToString()
            ' Only the closed site remains: after the lost-connection handling the shutter closes
            ' and the script turns the light on.
            settings.Def_CloseShutter_Automatically_On_Lost_Internet_Connection_Site_ToCheck = "http://127.0.0.1:" & a(1) & "/"
            DriverFixture.WaitFor(Function() myDome.GetShutterStatus() = ASCOM.DeviceInterface.ShutterState.shutterClosed And myDome.card.LightOnOff = CheckState.Checked, 60)
            Return answered & "|" & myDome.GetShutterStatus().ToString() & " " & myDome.card.LightOnOff.ToString()
        Finally
            With settings
                .Def_Internet_Connection_Lost_Exequte_Script = False
                .Def_CloseShutter_Automatically_On_Lost_Internet_Connection = False
                .Def_CloseShutter_Automatically_On_Lost_Internet_Seconds = oldSeconds
                .Def_CloseShutter_Automatically_On_Lost_Internet_Connection_Site_ToCheck = oldSite
                .Def_Script_Directory = oldScripts
            End With
            ' Runs one pass with the restored settings before the jobs stop.
            NextPass()
            AllJobsOff()
            ' Stops the dome, switches the light off and waits, leaving the shared driver idle.
            Click(Window.ButtonDomeStop)
            Dome_TopLevel_Command.Relay_Set_State(Dome_TopLevel_Command.Relays.LIGHT, CheckState.Unchecked, "")
            DriverFixture.WaitFor(Function() Idle() And myDome.card.LightOnOff = CheckState.Unchecked, 30)
        End Try
    End Function

    <Fact>
    Public Sub LostInternet_RunsItsScriptAndClosesTheShutter_WhileOneAnsweringSiteKeepsItOpen()
        Dim scripts = Path.Combine(Root, "scripts")
        Directory.CreateDirectory(scripts)
        ' The script that the lost connection runs; the expected "Checked" comes from it.
        File.WriteAllText(Path.Combine(scripts, "Internet_Connection_Lost.txt"), "RELAY LIGHT ON" & vbCrLf)
        ' The HTTP server that answers for the check's second site.
        Using web = LocalServer.Http(Root)
            Assert.Equal("shutterOpen Unchecked|shutterClosed Checked", Driver.Run(AddressOf LostInternet, web.Port & "|" & ClosedPort() & "|" & scripts))
        End Using
    End Sub
End Class
