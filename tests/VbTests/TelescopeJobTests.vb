Imports ASCOM.SolraVex

''' <summary>
''' The telescope link of each type from the main window, against its stand-in (ASCOM.StandIn.Telescope,
''' the TheSky stand-ins, the CdC server stand-in over Socket.TCP, an INI status file read through
''' libkernel32.so), and the dome following the telescope.
''' </summary>
<Collection("Driver")>
Public Class TelescopeJobTests
    ''' <summary>
    ''' This single fixture is shared by every test in the "Driver" collection. Each job restores
    ''' the settings it changes in a Finally block, so that the next test starts from "no Scope".
    ''' </summary>
    Private ReadOnly Driver As DriverFixture

    Public Sub New(driver As DriverFixture)
        Me.Driver = driver
    End Sub

    Private Shared ReadOnly Property settings As ASCOM.SolraVex.My.MySettings
        Get
            Return ASCOM.SolraVex.My.MySettings.Default
        End Get
    End Property

    ''' <summary>What the window shows of the telescope: the Conn/Disc button, Alt or Ra, Az or Dec, status, Park/UnPark.</summary>
    Private Shared Function Shown(raDec As Boolean) As String
        Dim w = Window()
        ' Only the CdC type shows Ra and Dec; the others show Alt and Az. An example is "Disc
        ' 51:28:40 0:00:00 Conn Park".
        Return DriverFixture.OnUI(Function() String.Join(" ", w.ButtonTelescopeConnect.Text, If(raDec, w.TelescopeRa, w.TelescopeAlt).Text, If(raDec, w.TelescopeDec, w.TelescopeAz).Text, w.Telescope_Status.Text, w.ButtonTelescopePark.Text))
    End Function

    ''' <summary>Clicks a telescope button and waits until its queued command has run and the window shows the text.</summary>
    Private Shared Function Press(button As Button, shows As String, raDec As Boolean) As String
        Click(button)
        ' The click only queues a command, so the check waits for an empty queue, an idle command
        ' and the expected text. Passing "" as shows matches any text once the queue is idle.
        DriverFixture.WaitFor(Function() myDome.Telescope_Action_List.Count = 0 And myDome.Telescope_Action_Command = myDome.Telescope_Cmd.DoNothing And Shown(raDec).Contains(shows), 60)
        Return Shown(raDec)
    End Function

    ''' <summary>The telescope type and its setting; the park sensor and method the code names (the default "ASCOM AtPark" is none of them).</summary>
    Private Shared Sub Choose(type As String, Optional port As Integer = 0, Optional file_ As String = "")
        settings.Def_Telescope_Type = type
        ' The park settings use the method the telescope driver reports. Restore sets them back to
        ' "ASCOM AtPark".
        settings.Def_TelescopeParkSensorType = "Telescope Driver AtPark Solution"
        settings.Def_TelescopeParkMethod = "Telescope Driver AtPark Solution"
        settings.Def_Telescope_IP_Port_For_CdC = port
        settings.Def_TelescopeStatusFileName = file_
        Dim p As New ASCOM.Utilities.Profile With {.DeviceType = "Dome"}
        p.WriteValue(myDome.csDriverID, "Telescope_ProgID", If(type = "ASCOM", "ASCOM.StandIn.Telescope", ""))
    End Sub

    ''' <summary>Writes the INI status file of a "FileSystem" telescope, standing still and not parked.</summary>
    Private Shared Sub WriteScopeStatus(file_ As String, dec As String, alt As Integer, az As Integer)
        ' Only the AtPark line is changed later, by a text replace, so its exact spelling
        ' "AtPark=False" must stay.
        File.WriteAllText(file_, "[Telescope]" & vbCrLf & "Ra=5.5" & vbCrLf & "Dec=" & dec & vbCrLf & "Alt=" & alt & vbCrLf & "Az=" & az & vbCrLf & "SideOfPier=0" & vbCrLf & "Slewing=False" & vbCrLf & "AtPark=False" & vbCrLf)
    End Sub

    Private Shared Sub Restore()
        ' A telescope that is still linked is disconnected through the window first, so the type
        ' change applies to a disconnected driver.
        If myDome.Global_Telescope IsNot Nothing Then Press(Window.ButtonTelescopeConnect, "Not Connected", False)
        Choose("no Scope")
        settings.Def_TelescopeParkSensorType = "ASCOM AtPark"
        settings.Def_TelescopeParkMethod = "ASCOM AtPark"
    End Sub

    Private Shared Function ConnectHomeParkDisconnect(arg As Object) As Object
        Dim a = CType(arg, String())
        Dim raDec = a(0) = "CdC"
        ' a holds the type, the port text and the status file. Prefixing "0" turns an empty port
        ' into 0, while "5000" stays 5000.
        Choose(a(0), CInt("0" & a(1)), a(2))
        Try
            Dim steps As New List(Of String) From {Press(Window.ButtonTelescopeConnect, "Disc", raDec)}
            Select Case a(0)
                Case "FileSystem"
                    ' A FileSystem telescope is parked by rewriting its status file. The window
                    ' must then switch its button to UnPark within 30 s.
                    File.WriteAllText(a(2), File.ReadAllText(a(2)).Replace("AtPark=False", "AtPark=True"))
                    DriverFixture.WaitFor(Function() Shown(False).EndsWith("UnPark"), 30)
                    steps.Add(Shown(False))
                Case "ASCOM", "TheSky6", "TheSkyX"
                    ' Only the second field, Alt or Ra, is kept after Home. For example, ASCOM
                    ' gives 38:31:20.
                    steps.Add(Press(Window.ButtonTelescopeHome, "", False).Split(" "c)(1))
                    steps.Add(Press(Window.ButtonTelescopePark, "UnPark", False))
                    ' A script's slew (asynchronous, as set by default) leaves the parked telescope where it is.
                    Dome_TopLevel_Command.DomeAction_List_Add_Command(CardIo.TAction.Info_Scope_GoToAltAz, "20", "200")
                    ' The pauses before and after the wait give the slew time to be picked up and
                    ' any movement time to reach the window. The fourth snapshot must match the
                    ' parked one.
                    Threading.Thread.Sleep(1000)
                    DriverFixture.WaitFor(Function() myDome.DomeAction_List.Count = 0 And myDome.Telescope_Action_List.Count = 0 And myDome.Telescope_Action_Command = myDome.Telescope_Cmd.DoNothing, 60)
                    Threading.Thread.Sleep(3000)
                    steps.Add(Shown(False))
            End Select
            ' Disconnect is the last step for every type. CdC has no Home or Park, so it gives
            ' only two snapshots.
            steps.Add(Press(Window.ButtonTelescopeConnect, "Not Connected", raDec))
            Return String.Join("|", steps)
        Finally
            Restore()
        End Try
    End Function

    <Theory>
    <InlineData("ASCOM", "Disc 51:28:40 0:00:00 Conn Park|38:31:20|Disc 51:28:40 0:00:00 AtPark Conn UnPark|Disc 51:28:40 0:00:00 AtPark Conn UnPark|Conn ?---.--.-- ?---.--.-- Not Connected UnPark")>
    <InlineData("TheSky6", "Disc 50:00:00 0:00:00 Track Conn Park|40:00:00|Disc 50:00:00 0:00:00 AtPark Conn UnPark|Disc 50:00:00 0:00:00 AtPark Conn UnPark|Conn ?---.--.-- ?---.--.-- Not Connected UnPark")>
    <InlineData("TheSkyX", "Disc 50:00:00 0:00:00 Track Conn Park|40:00:00|Disc 50:00:00 0:00:00 AtPark Conn UnPark|Disc 50:00:00 0:00:00 AtPark Conn UnPark|Conn ?---.--.-- ?---.--.-- Not Connected UnPark")>
    <InlineData("CdC", "Disc 12:00:00 45:00:00 Conn Park|Conn ?---.--.-- ?---.--.-- Not Connected Park")>
    <InlineData("FileSystem", "Disc 30:00:00 100:00:00 Conn Park|Disc 30:00:00 100:00:00 AtPark Conn UnPark|Conn ?---.--.-- ?---.--.-- Not Connected UnPark")>
    Public Sub TelescopeType_ConnectsFromTheMainWindow_ShowsItsPosition_HomesParks_StaysParkedOnAScriptSlew_AndDisconnects(type As String, expected As String)
        ' The status file is written for every type, though only FileSystem reads it. Its Alt 30
        ' and Az 100 appear as 30:00:00 100:00:00.
        Dim status = Path.Combine(Driver.Folder, "CurrentTelescopeStatus.txt")
        WriteScopeStatus(status, "-20.25", 30, 100)
        ' A Using on Nothing is allowed and disposes nothing, so a planetarium server runs only
        ' for CdC.
        Using cdc = If(type = "CdC", LocalServer.CdC(), Nothing)
            Assert.Equal(expected, Driver.Run(AddressOf ConnectHomeParkDisconnect, {type, If(cdc Is Nothing, "", CStr(cdc.Port)), status}))
        End Using
    End Sub

    Private Shared Function ScriptSetsRates(nothing_ As Object) As Object
        Choose("ASCOM")
        Dim scope As Object = CreateObject("ASCOM.StandIn.Telescope")
        Try
            Press(Window.ButtonTelescopeConnect, "Disc", False)
            Dome_TopLevel_Command.DomeAction_List_Add_Command(CardIo.TAction.Info_Scope_SetRates, "0.5", "2")
            DriverFixture.WaitFor(Function() scope.DeclinationRate <> 0, 30)
            Return scope.RightAscensionRate & " " & scope.DeclinationRate
        Finally
            If scope.Connected Then scope.RightAscensionRate = 0 : scope.DeclinationRate = 0
            Restore()
        End Try
    End Function

    <Fact>
    Public Sub ScriptSetRates_ReachesTheTelescope()
        Assert.Equal("0.5 2", Driver.Run(AddressOf ScriptSetsRates))
    End Sub

    Private Shared Function CdCWithoutServer(nothing_ As Object) As Object
        ' Port 1 has no planetarium listening, so the connect must fail and leave Global_Telescope
        ' as Nothing.
        Choose("CdC", 1)
        Try
            Dim shown_ = Press(Window.ButtonTelescopeConnect, "Not Connected", True)
            Return (myDome.Global_Telescope Is Nothing) & "|" & shown_
        Finally
            Restore()
        End Try
    End Function

    <Fact>
    Public Sub CdC_WithNoPlanetariumListening_StaysNotConnected_AndTheTelescopeQueueGoesOn()
        Assert.StartsWith("True|Conn ?---.--.-- ?---.--.-- Not Connected", CStr(Driver.Run(AddressOf CdCWithoutServer)))
    End Sub

    Private Shared Function CardParkSensor(status As Object) As Object
        Choose("FileSystem", 0, CStr(status))
        settings.Def_TelescopeParkSensorType = "MiveVia Card Telescope AtPark Sensor"
        ' The read interval is saved and set to 1 so the sensor change shows quickly. The Finally
        ' block restores it.
        Dim interval = settings.Def_Internal_Sensors_Read_Interval
        settings.Def_Internal_Sensors_Read_Interval = 1
        Dim device = CardDevice()
        Try
            Press(Window.ButtonTelescopeConnect, "Disc", False)
            ' Only the card's park input changes, while the status file still says AtPark=False.
            ' So the AtPark shown comes from the card sensor.
            device.Inp(CardIo.TInpRole.ScopeAthome) = CheckState.Checked
            DriverFixture.WaitFor(Function() Shown(False).EndsWith("UnPark"), 30)
            Return Shown(False)
        Finally
            device.Inp(CardIo.TInpRole.ScopeAthome) = CheckState.Unchecked
            settings.Def_Internal_Sensors_Read_Interval = interval
            Restore()
        End Try
    End Function

    <Fact>
    Public Sub CardParkSensor_ChosenInConfig_ParksTheTelescopeInTheWindow()
        Dim status = Path.Combine(Driver.Folder, "CurrentTelescopeStatus.txt")
        WriteScopeStatus(status, "-20.25", 30, 100)
        Assert.Equal("Disc 30:00:00 100:00:00 AtPark Conn UnPark", Driver.Run(AddressOf CardParkSensor, status))
    End Sub

    Private Shared Function DomeFollows(folder As Object) As Object
        Dim status = Path.Combine(CStr(folder), "CurrentTelescopeStatus.txt")
        Dim map = Path.Combine(CStr(folder), "SyncMapPoints.txt")
        File.WriteAllText(map, String.Join(vbCrLf,
            "00000.00000; 00080.00000; 00020.00000; 00130.00000; 00020.00000; 00000.00000; 00000.00000",
            "00001.00000; 00120.00000; 00020.00000; 00170.00000; 00020.00000; 00000.00000; 00000.00000",
            "00002.00000; 00100.00000; 00050.00000; 00150.00000; 00050.00000; 00000.00000; 00000.00000") & vbCrLf)
        WriteScopeStatus(status, "0", 90, 90)
        Choose("FileSystem", 0, status)
        ' The pier is set 500 mm off the centre, and the status is at Alt 90 and Az 90. By
        ' geometry alone, that turns the dome to 270.
        settings.Def_Scope_Y0 = -500
        Try
            Press(Window.ButtonTelescopeConnect, "Disc", False)
            Click(Window.ButtonSyncScope)
            ' The telescope at the zenith, its pier 500 mm off the dome's centre to the south-west side: the dome turns to 270.
            DriverFixture.WaitFor(Function() Math.Round(myDome.DomeAz) = 270 And Not myDome.Slewing(), 120)
            Dim geometry = Math.Round(myDome.DomeAz)
            ' The file name is set before Map_Point_LoadPoints so that these three points are
            ' loaded. Use is enabled only afterwards.
            settings.Def_MapPoint_FileName = map
            myDome.Map_Point_LoadPoints()
            settings.Def_MapPoint_UseMapPoint = True
            ' Moving the telescope to Alt 30 and Az 100 with map points on must turn the dome to
            ' 150. MapPointsIndicator must then read "Map.".
            WriteScopeStatus(status, "0", 30, 100)
            DriverFixture.WaitFor(Function() Math.Round(myDome.DomeAz) = 150 And Not myDome.Slewing(), 120)
            Return geometry & " " & Math.Round(myDome.DomeAz) & " " & myDome.MapPointsIndicator
        Finally
            ' Sync is clicked off only if it is still on, and the code waits until the dome is
            ' idle. Otherwise the next test would start with the dome following.
            If myDome.card.ScopeSync = CheckState.Checked Then Click(Window.ButtonSyncScope)
            DriverFixture.WaitFor(Function() myDome.card.ScopeSync = CheckState.Unchecked And Idle(), 30)
            settings.Def_MapPoint_UseMapPoint = False
            settings.Def_Scope_Y0 = 0
            Restore()
        End Try
    End Function

    <Fact>
    Public Sub ScopeSync_TurnsTheDomeToTheTelescope_ByThePierGeometry_AndByTheMapPointsWhenSet()
        Assert.Equal("270 150 Map.", Driver.Run(AddressOf DomeFollows, Driver.Folder))
    End Sub
End Class
