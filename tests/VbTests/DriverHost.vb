Imports System.Runtime.Remoting
Imports System.Runtime.Remoting.Channels
Imports System.Runtime.Remoting.Channels.Tcp
Imports System.Runtime.Serialization.Formatters
Imports ASCOM.SolraVex.LocalServer.ASCOM.SolraVex

''' <summary>
''' Runs the dome driver for the tests in a process of its own, as its Sub Main runs it on the main
''' thread (`VbTests.exe PORT`). The tests reach it through the DriverAgent that this process serves on
''' 127.0.0.1:PORT; message boxes the driver shows are answered and recorded.
''' </summary>
Module DriverHost
    Friend Dialogs As DialogCloser

    <STAThread()>
    Sub Main(args As String())
        Dim window = ASCOM.SolraVex.myDome.MiveViaMainForm
        Dim formatter As New BinaryServerFormatterSinkProvider With {.TypeFilterLevel = TypeFilterLevel.Full}
        Dim properties As New Hashtable From {{"port", CInt(args(0))}, {"bindTo", "127.0.0.1"}, {"name", "driver"}}
        ChannelServices.RegisterChannel(New TcpChannel(properties, New BinaryClientFormatterSinkProvider(), formatter), False)
        RemotingServices.Marshal(New DriverAgent(), "agent")
        Dialogs = New DialogCloser(DialogResult.OK)
        Server.Main(New String() {})
    End Sub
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
