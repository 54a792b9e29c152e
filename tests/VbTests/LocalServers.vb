Imports System.Net
Imports System.Net.Sockets

''' <summary>
''' Real servers on 127.0.0.1 for the tests: Python's http.server over a folder, and Debian's pyftpdlib
''' (python3-pyftpdlib) over a folder with a user and password, and the planetarium stand-in. Each takes a free port; Dispose stops it.
''' </summary>
Friend Class LocalServer
    Implements IDisposable

    Public ReadOnly Port As Integer
    Private ReadOnly Proc As Process

    Private Sub New(python As String, args As String)
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start()
        Port = CType(l.LocalEndpoint, IPEndPoint).Port
        l.Stop()
        Proc = Process.Start(New ProcessStartInfo(python, String.Format(args, Port)) With {.UseShellExecute = False, .RedirectStandardError = True, .RedirectStandardOutput = True})
        Proc.BeginErrorReadLine()
        Proc.BeginOutputReadLine()
        Dim until = DateTime.Now.AddSeconds(15)
        Do
            Try
                Using c As New TcpClient("127.0.0.1", Port)
                    Exit Do
                End Using
            Catch ex As SocketException
                If DateTime.Now > until OrElse Proc.HasExited Then Throw New InvalidOperationException("server did not start: " & python & " " & args)
                Threading.Thread.Sleep(100)
            End Try
        Loop
    End Sub

    Public Shared Function Http(root As String) As LocalServer
        Return New LocalServer("python3", "-m http.server --bind 127.0.0.1 {0} --directory """ & root & """")
    End Function

    ''' <summary>pyftpdlib is Debian's package, so it runs under Debian's own python3.</summary>
    Public Shared Function Ftp(root As String, user As String, password As String) As LocalServer
        Dim python = If(File.Exists("/usr/bin/python3"), "/usr/bin/python3", "python3")
        Return New LocalServer(python, "-m pyftpdlib -i 127.0.0.1 -p {0} -w -d """ & root & """ -u " & user & " -P " & password)
    End Function

    ''' <summary>A server written as a Python script (saved into folder), started with its port.</summary>
    Public Shared Function Python(script As String, folder As String) As LocalServer
        Dim file_ = Path.Combine(folder, "server.py")
        File.WriteAllText(file_, script)
        Return New LocalServer("python3", """" & file_ & """ {0}")
    End Function

    ''' <summary>The planetarium stand-in stubs/CdC, CdCStandIn.exe, from the program folder.</summary>
    Public Shared Function CdC() As LocalServer
        Return New LocalServer("mono", """" & Path.Combine(Repo.Root(), "bin", "Debug", "CdCStandIn.exe") & """ {0}")
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not Proc.HasExited Then Proc.Kill()
        Proc.WaitForExit()
    End Sub
End Class
