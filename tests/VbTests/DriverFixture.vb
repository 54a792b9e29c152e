Imports System.Net
Imports System.Net.Sockets
Imports System.Runtime.Remoting
Imports System.Runtime.Remoting.Channels
Imports System.Runtime.Remoting.Channels.Tcp
Imports System.Threading
Imports ASCOM.SolraVex

''' <summary>
''' The dome driver as its users run it: registered with `MiveViaDriver.exe /regserver` in a fresh ASCOM
''' profile store, then started in a process of its own (DriverHost, the driver's Sub Main on the main
''' thread; with Program "setup" the setup wizard instead). Its logs fall back to the parent of its working
''' directory, a temporary folder. Test code runs inside that process through Run, with Shared methods of
''' the tests.
''' </summary>
Public Class DriverFixture
    Implements IDisposable

    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "mivevia-" & Guid.NewGuid().ToString("N"))
    Public ReadOnly ProgramFolder As String = Path.GetDirectoryName(New Uri(GetType(DriverFixture).Assembly.CodeBase).LocalPath)
    Private Proc As Process
    Private Agent As DriverAgent
    Private Shared ClientChannel As TcpClientChannel
    ''' <summary>"" for the driver, "setup" for the setup wizard; read by Start.</summary>
    Public Program As String

    Public Sub New()
        Me.New("")
    End Sub

    Friend Sub New(environment As Dictionary(Of String, String))
        Me.New("", True, environment)
    End Sub

    Friend Sub New(program As String, Optional register As Boolean = True, Optional environment As Dictionary(Of String, String) = Nothing)
        Me.Program = program
        Directory.CreateDirectory(Path.Combine(Folder, "run"))
        If register Then
            Using registration = Process.Start(StartInfo(Path.Combine(ProgramFolder, "MiveViaDriver.exe"), "/regserver"))
                registration.WaitForExit()
            End Using
        End If
        Start(environment)
    End Sub

    Private Function StartInfo(exe As String, args As String) As ProcessStartInfo
        Dim info As New ProcessStartInfo("mono", """" & exe & """ " & args) With {.UseShellExecute = False, .WorkingDirectory = Path.Combine(Folder, "run")}
        info.EnvironmentVariables("ASCOM_PROFILE_DIR") = Path.Combine(Folder, "profile")
        ' Mono keeps the user settings under XDG_DATA_HOME: each fixture starts from the defaults.
        info.EnvironmentVariables("XDG_DATA_HOME") = Path.Combine(Folder, "data")
        info.EnvironmentVariables("MONO_IOMAP") = "all"
        ' A native crash ends the process at once: Mono's attempt to attach gdb can hang it.
        info.EnvironmentVariables("MONO_DEBUG") = "no-gdb-backtrace"
        Return info
    End Function

    ''' <summary>Starts the program and waits until its main window is loaded.</summary>
    Public Sub Start(Optional environment As Dictionary(Of String, String) = Nothing)
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start()
        Dim port = CType(l.LocalEndpoint, IPEndPoint).Port
        l.Stop()
        Dim info = StartInfo(Path.Combine(ProgramFolder, "VbTests.exe"), port & " " & Program)
        If environment IsNot Nothing Then
            For Each pair In environment
                info.EnvironmentVariables(pair.Key) = pair.Value
            Next
        End If
        If ClientChannel Is Nothing Then
            ClientChannel = New TcpClientChannel()
            ChannelServices.RegisterChannel(ClientChannel, False)
        End If
        Proc = Process.Start(info)
        Agent = CType(Activator.GetObject(GetType(DriverAgent), "tcp://127.0.0.1:" & port & "/agent"), DriverAgent)
        WaitFor(Function()
                    Try
                        Return CBool(Run(AddressOf Loaded))
                    Catch ex As Exception When Not Proc.HasExited
                        Return False
                    End Try
                End Function, 120)
        Run(AddressOf AddressesOnThisMachine)
    End Sub

    ''' <summary>
    ''' The addresses the driver polls on its own (the internet check, the all-sky camera) point at a
    ''' closed port of this machine, not at the outside hosts of the defaults.
    ''' </summary>
    Private Shared Function AddressesOnThisMachine(nothing_ As Object) As Object
        ASCOM.SolraVex.My.MySettings.Default.Def_CloseShutter_Automatically_On_Lost_Internet_Connection_Site_ToCheck = "http://127.0.0.1:9/"
        ASCOM.SolraVex.My.MySettings.Default.Def_Weather_AllSky_Camera_Ip_Address = "http://127.0.0.1:9/Jpeg/CamImg.jpg"
        Return Nothing
    End Function

    Private Shared Function Loaded(nothing_ As Object) As Object
        Return DriverHost.Loaded()
    End Function

    ''' <summary>Runs body(argument) inside the driver process and returns its result; a process that does not answer in 10 minutes is ended.</summary>
    Public Function Run(body As Func(Of Object, Object), Optional argument As Object = Nothing) As Object
        Dim remote = Threading.Tasks.Task.Run(Function() Agent.Run(body, argument))
        If Threading.Tasks.Task.WaitAny({remote}, TimeSpan.FromMinutes(10)) < 0 Then
            Proc.Kill()
            Throw New TimeoutException("the program did not answer in 10 minutes")
        End If
        Return remote.GetAwaiter().GetResult()
    End Function

    ''' <summary>The texts of the message boxes the driver has shown so far.</summary>
    Public Function DialogTexts() As String()
        Return Agent.DialogTexts()
    End Function

    ''' <summary>Runs a on the program's UI thread; for code that runs inside the program's process.</summary>
    Public Shared Sub OnUI(a As Action)
        DriverHost.UIWindow().Invoke(a)
    End Sub

    Public Shared Function OnUI(Of T)(f As Func(Of T)) As T
        Return CType(DriverHost.UIWindow().Invoke(f), T)
    End Function

    ''' <summary>Waits until the condition holds, at most the given seconds; fails otherwise.</summary>
    Public Shared Sub WaitFor(condition As Func(Of Boolean), seconds As Integer)
        Dim until = DateTime.Now.AddSeconds(seconds)
        While Not condition()
            If DateTime.Now > until Then Throw New TimeoutException("condition not reached in " & seconds & " s")
            Thread.Sleep(100)
        End While
    End Sub

    Private Shared Function CloseMain(nothing_ As Object) As Object
        Dim window = DriverHost.UIWindow()
        window.BeginInvoke(Sub() window.Close())
        Return Nothing
    End Function

    ''' <summary>Waits at most the given seconds until the program has ended by itself.</summary>
    Public Function Ended(seconds As Integer) As Boolean
        Return Proc.WaitForExit(seconds * 1000)
    End Function

    ''' <summary>Closes the main window as a user does and waits until the program has ended.</summary>
    Public Function Close() As Boolean
        If Proc.HasExited Then Return True
        Run(AddressOf CloseMain)
        Return Proc.WaitForExit(90000)
    End Function

    ''' <summary>Waits until the driver program has ended by itself.</summary>
    Public Function Ended() As Boolean
        Return Proc.WaitForExit(90000)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Dim closed = False
        Try
            closed = Close()
        Finally
            If Not closed AndAlso Not Proc.HasExited Then Proc.Kill()
        End Try
    End Sub
End Class

<CollectionDefinition("Driver")>
Public Class DriverCollection
    Implements ICollectionFixture(Of DriverFixture)
End Class
