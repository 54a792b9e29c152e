''' <summary>
''' Names a class that the local server serves to ASCOM clients; the name is its description in the
''' ASCOM profile.
''' </summary>
<AttributeUsage(AttributeTargets.Class)>
Public NotInheritable Class ServedClassNameAttribute
    Inherits Attribute

    Public ReadOnly DisplayName As String

    Public Sub New(ByVal ServedClassName As String)
        DisplayName = ServedClassName
    End Sub
End Class

Namespace LocalServer.ASCOM.SolraVex

    ''' <summary>
    ''' Base of the served classes (Dome, Switch): making one starts the server for its client.
    ''' </summary>
    Public Class ReferenceCountedObjectBase
        Public Sub New()
            Server.StartForClient()
        End Sub
    End Class

    ''' <summary>
    ''' The driver program: the local server that hosts the Dome and Switch classes and shows the
    ''' main window.
    ''' </summary>
    Public Module Server

        ''' <summary>
        ''' /regserver and /unregserver register and unregister the served classes in the ASCOM
        ''' profile and end; otherwise the main window runs on this (UI) thread.
        ''' </summary>
        <STAThread()>
        Public Sub Main(ByVal args As String())
            For Each arg As String In args
                Select Case arg.TrimStart("/"c, "-"c).ToLowerInvariant()
                    Case "regserver"
                        RegisterServedClasses(True)
                        Exit Sub
                    Case "unregserver"
                        RegisterServedClasses(False)
                        Exit Sub
                End Select
            Next
            Application.EnableVisualStyles()
            RunMainWindow()
        End Sub

        ''' <summary>
        ''' The first use of the myDome module creates the main window, so it stays out of Main: Mono
        ''' runs a module's initializer when it compiles a method that uses it, and /regserver needs
        ''' no window.
        ''' </summary>
        <Runtime.CompilerServices.MethodImpl(Runtime.CompilerServices.MethodImplOptions.NoInlining)>
        Private Sub RunMainWindow()
            ' Under Mono a message loop still running when the window closes (a DoEvents, a dialog's)
            ' can take the quit message, leaving the program without windows: once the window's own
            ' FormClosed work is done, the program ends as KillServer ends it.
            AddHandler Global.ASCOM.SolraVex.myDome.MiveViaMainForm.FormClosed, Sub() KillServer()
            Application.Run(Global.ASCOM.SolraVex.myDome.MiveViaMainForm)
        End Sub

        ''' <summary>
        ''' COM starts the local server for a client's first object; here the client creates the object in
        ''' its own process (CreateObject/GetObject), so the server's main window is shown on the client's
        ''' thread when it is not running yet, and connects the card as in the driver program.
        ''' </summary>
        Friend Sub StartForClient()
            If Not Global.ASCOM.SolraVex.myDome.MiveViaMainForm.IsHandleCreated Then Global.ASCOM.SolraVex.myDome.MiveViaMainForm.Show()
        End Sub

        ''' <summary>Ends the driver program.</summary>
        Public Sub KillServer()
            Application.Exit()
            ' Under Mono an Application.DoEvents of code still running (the client's call that ended
            ' here) can take the quit message, leaving the program without windows: it ends here.
            Environment.Exit(0)
        End Sub

        ''' <summary>
        ''' Each class with a ServedClassName is (un)registered under its ProgId, with its class name
        ''' (Dome, Switch) as the profile's device type.
        ''' </summary>
        Private Sub RegisterServedClasses(ByVal Register As Boolean)
            Dim profile As New Global.ASCOM.Utilities.Profile
            For Each t As Type In GetType(Server).Assembly.GetTypes()
                Dim names = t.GetCustomAttributes(GetType(ServedClassNameAttribute), False)
                If names.Length = 0 Then Continue For
                profile.DeviceType = t.Name
                If Register Then
                    profile.Register(Marshal.GenerateProgIdForType(t), CType(names(0), ServedClassNameAttribute).DisplayName)
                Else
                    profile.Unregister(Marshal.GenerateProgIdForType(t))
                End If
            Next
        End Sub
    End Module

End Namespace
