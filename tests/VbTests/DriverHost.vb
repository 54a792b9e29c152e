Imports System.Runtime.CompilerServices
Imports System.Runtime.Remoting
Imports System.Runtime.Remoting.Channels
Imports System.Runtime.Remoting.Channels.Tcp
Imports System.Runtime.Serialization.Formatters
Imports ASCOM.SolraVex.LocalServer.ASCOM.SolraVex

''' <summary>
''' Runs the dome driver for the tests in a process of its own, as its Sub Main runs it on the main
''' thread (`VbTests.exe PORT`), or the setup wizard as its start code runs it (`VbTests.exe PORT setup`).
''' The tests reach it through the DriverAgent that this process serves on 127.0.0.1:PORT; message boxes
''' the program shows are answered and recorded.
''' </summary>
Module DriverHost
    Friend Dialogs As DialogCloser
    Friend RunsWizard As Boolean
    Private WizardWindow As Form

    <STAThread()>
    Sub Main(args As String())
        RunsWizard = args.Length > 1 AndAlso args(1) = "setup"
        If Not RunsWizard Then CreateDriverWindow()
        Dim formatter As New BinaryServerFormatterSinkProvider With {.TypeFilterLevel = TypeFilterLevel.Full}
        Dim properties As New Hashtable From {{"port", CInt(args(0))}, {"bindTo", "127.0.0.1"}, {"name", "driver"}}
        ChannelServices.RegisterChannel(New TcpChannel(properties, New BinaryClientFormatterSinkProvider(), formatter), False)
        RemotingServices.Marshal(New DriverAgent(), "agent")
        Dialogs = New DialogCloser(DialogResult.OK)
        If RunsWizard Then
            GetType(MiveVia_Setup.Setup).Assembly.EntryPoint.Invoke(Nothing, New Object() {New String() {}})
        Else
            Server.Main(New String() {})
        End If
    End Sub

    ''' <summary>
    ''' The first use of myDome makes the driver's window; here on the main thread, before the agent serves.
    ''' Methods that use myDome stay apart from the wizard's code: Mono runs the module's initializer when it
    ''' compiles them, and in the wizard's process the wizard makes the window when its steps need it.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Private Sub CreateDriverWindow()
        Dim window = ASCOM.SolraVex.myDome.MiveViaMainForm
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Private Function DriverWindow() As ASCOM.SolraVex.MiveViaMain
        Return ASCOM.SolraVex.myDome.MiveViaMainForm
    End Function

    ''' <summary>The window on whose thread the program runs: the driver's main window or the wizard.</summary>
    Public Function UIWindow() As Form
        If Not RunsWizard Then Return DriverWindow()
        If WizardWindow Is Nothing Then
            Try
                WizardWindow = Application.OpenForms.OfType(Of MiveVia_Setup.Setup)().FirstOrDefault()
            Catch ex As InvalidOperationException
            End Try
        End If
        Return WizardWindow
    End Function

    ''' <summary>The driver's main window has loaded, or the wizard's Load has enabled its Action button.</summary>
    Public Function Loaded() As Boolean
        Dim w = UIWindow()
        If w Is Nothing OrElse Not w.IsHandleCreated Then Return False
        If RunsWizard Then Return CBool(w.Invoke(Function() CType(w, MiveVia_Setup.Setup).Button_Action.Enabled))
        Return CBool(w.Invoke(Function() DriverWindow().loaded))
    End Function
End Module

''' <summary>Runs a test's code inside the driver process and hands back what it returns.</summary>
Public Class DriverAgent
    Inherits MarshalByRefObject

    Public Function Run(body As Func(Of Object, Object), argument As Object) As Object
        Return body(argument)
    End Function

    Public Function DialogTexts() As String()
        SyncLock DriverHost.Dialogs.Texts
            Return DriverHost.Dialogs.Texts.ToArray()
        End SyncLock
    End Function

    Public Overrides Function InitializeLifetimeService() As Object
        Return Nothing
    End Function
End Class
