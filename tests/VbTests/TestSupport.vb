Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Paths of the checkout and the opener stand-in, found from the test assembly's folder.</summary>
Friend Module Repo
    Public Function Root() As String
        Dim d = New DirectoryInfo(New Uri(GetType(Repo).Assembly.CodeBase).LocalPath)
        While d IsNot Nothing AndAlso Not File.Exists(Path.Combine(d.FullName, "Directory.Build.props"))
            d = d.Parent
        End While
        Return d.FullName
    End Function

    ''' <summary>Puts stubs/ first on PATH and points the opener stand-in at a fresh log; returns the log's path.</summary>
    Public Function UseOpenerStandIn() As String
        Dim stubs = Path.Combine(Root(), "stubs")
        Dim pathVar = Environment.GetEnvironmentVariable("PATH")
        If Not pathVar.StartsWith(stubs & ":") Then Environment.SetEnvironmentVariable("PATH", stubs & ":" & pathVar)
        Dim log = Path.Combine(Path.GetTempPath(), "xdg-open-" & Guid.NewGuid().ToString("N") & ".log")
        Environment.SetEnvironmentVariable("XDG_OPEN_LOG", log)
        Return log
    End Function

    ''' <summary>
    ''' The process, started by the program under test, whose command line holds command and whose
    ''' environment holds environment; waits for it up to 20 s.
    ''' </summary>
    Public Function StartedProcess(command As String, environment As String) As Process
        Dim until = DateTime.Now.AddSeconds(20)
        Do
            For Each p In Process.GetProcesses()
                Try
                    If File.ReadAllText("/proc/" & p.Id & "/cmdline").Contains(command) AndAlso
                       File.ReadAllText("/proc/" & p.Id & "/environ").Contains(environment) Then Return p
                Catch ex As IOException
                End Try
            Next
            Threading.Thread.Sleep(200)
        Loop Until DateTime.Now > until
        Return Nothing
    End Function

    ''' <summary>The text of a file that the program may be writing meanwhile (its log): read without blocking its writes.</summary>
    Public Function ReadShared(file As String) As String
        If Not IO.File.Exists(file) Then Return ""
        Using reader As New StreamReader(New FileStream(file, FileMode.Open, FileAccess.Read, FileShare.ReadWrite Or FileShare.Delete))
            Return reader.ReadToEnd()
        End Using
    End Function

    ''' <summary>Waits until the opener's log holds n lines (the opener runs as its own process) and returns them.</summary>
    Public Function OpenedLines(log As String, n As Integer) As String()
        Dim until = DateTime.Now.AddSeconds(10)
        Do
            If File.Exists(log) Then
                Dim lines = File.ReadAllLines(log)
                If lines.Length >= n OrElse DateTime.Now > until Then Return lines
            ElseIf DateTime.Now > until Then
                Return New String() {}
            End If
            Threading.Thread.Sleep(50)
        Loop
    End Function
End Module

''' <summary>
''' Answers the program's modal message boxes while a test runs: a timer looks for modal message boxes
''' among the open forms of this process, and on the thread of each records its text and closes it with
''' the answer given.
''' </summary>
Friend Class DialogCloser
    Implements IDisposable

    Private ReadOnly Tick As Threading.Timer
    Public ReadOnly Texts As New List(Of String)
    Public Answer As DialogResult

    Public Sub New(Optional answer As DialogResult = DialogResult.OK)
        Me.Answer = answer
        Tick = New Threading.Timer(AddressOf Look, Nothing, 100, 100)
    End Sub

    Private Sub Look(state As Object)
        Dim forms As Form()
        Try
            forms = Application.OpenForms.Cast(Of Form)().ToArray()
        Catch ex As InvalidOperationException
            Exit Sub
        End Try
        For Each f In forms
            If f.Modal AndAlso f.GetType().FullName.Contains("MessageBox") AndAlso f.IsHandleCreated AndAlso f.Tag Is Nothing Then
                f.Tag = "seen"
                f.BeginInvoke(Sub() Answer_On_Its_Thread(f))
            End If
        Next
    End Sub

    Private Sub Answer_On_Its_Thread(f As Form)
        Dim field = f.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
        SyncLock Texts
            Texts.Add(If(field Is Nothing, f.Text, CStr(field.GetValue(f))))
        End SyncLock
        f.DialogResult = Answer
        f.Close()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Using done As New Threading.ManualResetEvent(False)
            Tick.Dispose(done)
            done.WaitOne()
        End Using
    End Sub
End Class
