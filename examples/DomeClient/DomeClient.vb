''' <summary>
''' Example ASCOM client of the dome driver. It does what a client program does and no more: the
''' driver's local server runs its main window in this process, as its Sub Main does (register it first
''' with `MiveViaDriver.exe /regserver`); meanwhile the client creates the Dome and Switch drivers by
''' their ProgIds, connects, opens the shutter, slews, reads the status, parks, sets and reads a switch,
''' prints what came back and releases the driver, which closes its window.
''' </summary>
Module DomeClient

    <STAThread()>
    Sub Main()
        Dim client As New Threading.Thread(AddressOf RunClient) With {.IsBackground = True}
        client.Start()
        ASCOM.SolraVex.LocalServer.ASCOM.SolraVex.Server.Main(New String() {})
    End Sub

    Private Sub RunClient()
        ' The server's window comes first: the driver creates it on the thread that starts the server.
        While Application.OpenForms.Count = 0
            Threading.Thread.Sleep(200)
        End While
        Dim dome As Object = CreateObject("ASCOM.SolraVex.DomeLS")
        ' Connected stays False until the driver's window has connected its card.
        Do
            Threading.Thread.Sleep(1000)
            dome.Connected = True
        Loop Until dome.Connected
        Console.WriteLine("Dome: " & dome.Description & ", connected")

        dome.OpenShutter()
        Console.WriteLine("ShutterStatus after OpenShutter: " & dome.ShutterStatus.ToString())
        dome.SlewToAzimuth(120.0)
        Console.WriteLine("After SlewToAzimuth(120): Azimuth " & dome.Azimuth & ", Slewing " & dome.Slewing & ", AtPark " & dome.AtPark)
        dome.Park()
        ' Park may return while the dome still turns; the client waits for AtPark.
        For i As Integer = 1 To 60
            If dome.AtPark Then Exit For
            Threading.Thread.Sleep(1000)
        Next
        Console.WriteLine("After Park: Azimuth " & dome.Azimuth & ", AtPark " & dome.AtPark)

        Dim switches As Object = CreateObject("ASCOM.SolraVex.DomeLS.Switch")
        switches.Connected = True
        switches.SetSwitch(2, True)
        Console.WriteLine("Switch 2 (" & switches.GetSwitchName(2) & ") after SetSwitch(2, True): " & switches.GetSwitch(2))
        switches.SetSwitch(2, False)
        Console.WriteLine("Switch 2 (" & switches.GetSwitchName(2) & ") after SetSwitch(2, False): " & switches.GetSwitch(2))

        dome.Connected = False
        dome.Dispose()
    End Sub
End Module
