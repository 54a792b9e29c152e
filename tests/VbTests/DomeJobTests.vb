Imports ASCOM.SolraVex

''' <summary>
''' Code of the dome-job tests that runs inside the driver process: clicks on the main window and waits
''' for what the card and the window then show.
''' </summary>
Public Module DomeSteps

    Public Function Window() As MiveViaMain
        Return myDome.MiveViaMainForm
    End Function

    ''' <summary>Clicks a button of the main window, showing its tab first as a user does.</summary>
    Public Sub Click(button As Button)
        DriverFixture.OnUI(Sub()
                               Dim parent As Control = button.Parent
                               While parent IsNot Nothing
                                   If TypeOf parent Is TabPage Then CType(parent.Parent, TabControl).SelectedTab = CType(parent, TabPage)
                                   parent = parent.Parent
                               End While
                               button.PerformClick()
                           End Sub)
    End Sub

    ''' <summary>Presses (down) or releases a button of the main window, as the jog buttons need.</summary>
    Public Sub Press(button As Button, down As Boolean)
        DriverFixture.OnUI(Sub() button.GetType().GetMethod(If(down, "OnMouseDown", "OnMouseUp"), Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(button, {New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)}))
    End Sub

    ''' <summary>The dome stands still with nothing queued.</summary>
    Public Function Idle() As Boolean
        Return myDome.DomeAction_List.Count = 0 And myDome.DomeAction = CardIo.TAction.DomeDoNothing And Not myDome.Slewing()
    End Function

    ''' <summary>Types an azimuth into the GoTo box, clicks GoTo and waits until the dome stands there.</summary>
    Public Function GoTo_Azimuth(azimuth As String) As String
        DriverFixture.OnUI(Sub() Window.CurrentDomeGoToPosition.Text = azimuth)
        Click(Window.ButtonGoTo)
        Threading.Thread.Sleep(1000)
        DriverFixture.WaitFor(AddressOf Idle, 120)
        Return Math.Round(myDome.DomeAz).ToString() & " " & DriverFixture.OnUI(Function() Window.LabelCurrentDomePosition.Text)
    End Function

    ''' <summary>Chooses a USB card in the settings and connects it with the Restart USB Card button.</summary>
    Public Sub UseUsbCard(name As String)
        ASCOM.SolraVex.My.MySettings.Default.Def_Card_Name = name
        Click(Window.Button_Restart_USB_Card)
        DriverFixture.WaitFor(Function() Dome_TopLevel_Command.MiveViaUSB_cardExists_Top(myDome.card) AndAlso myDome.card.CardName <> "Simulator" AndAlso Idle(), 60)
    End Sub

    ''' <summary>The card's device inside CardIo (the Simulator's), whose inputs a test sets.</summary>
    Public Function CardDevice() As Object
        Return GetType(CardIo).GetField("Card", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(myDome.card)
    End Function

    Public Function Shutter_1(button As Button, state As ASCOM.DeviceInterface.ShutterState) As String
        Click(button)
        DriverFixture.WaitFor(Function() myDome.GetShutterStatus() = state And Idle(), 120)
        Return myDome.GetShutterStatus().ToString()
    End Function
End Module

''' <summary>GoTo an azimuth typed into the main window, shutter 1 open and close, on the Simulator card.</summary>
<Collection("Driver")>
Public Class DomeJobTests
    Private ReadOnly Driver As DriverFixture

    Public Sub New(driver As DriverFixture)
        Me.Driver = driver
    End Sub

    Private Shared Function GoToAndShutter(nothing_ As Object) As Object
        Return GoTo_Azimuth("90") & "|" & GoTo_Azimuth("350") & "|" & GoTo_Azimuth("10") & "|" &
            Shutter_1(Window.Button_Shuter_1_On, ASCOM.DeviceInterface.ShutterState.shutterOpen) & "|" &
            Shutter_1(Window.Button_Shuter_1_Off, ASCOM.DeviceInterface.ShutterState.shutterClosed)
    End Function

    <Fact>
    Public Sub GoTo_TurnsTheDomeToTheTypedAzimuth_AlsoAcrossNorth_AndTheShutterOpensAndCloses()
        Assert.Equal("90 90:00|350 350:00|10 10:00|shutterOpen|shutterClosed", Driver.Run(AddressOf GoToAndShutter))
    End Sub
End Class

''' <summary>Relays, sky tracking, the Dome and Switch drivers by ProgId, the rotate range and a card type without driver, on the Simulator card.</summary>
<Collection("Driver")>
Public Class DomeDriverTests
    Private ReadOnly Driver As DriverFixture

    Public Sub New(driver As DriverFixture)
        Me.Driver = driver
    End Sub

    Private Shared Function RelayOnOff(nothing_ As Object) As Object
        Click(Window.Button_REL1)
        DriverFixture.WaitFor(Function() myDome.card.REL1_OnOff = CheckState.Checked And DriverFixture.OnUI(Function() Window.Relay_Rel_1.CheckState) = CheckState.Checked, 30)
        Click(Window.Button_REL1)
        DriverFixture.WaitFor(Function() myDome.card.REL1_OnOff = CheckState.Unchecked And DriverFixture.OnUI(Function() Window.Relay_Rel_1.CheckState) = CheckState.Unchecked, 30)
        Return "on, off"
    End Function

    <Fact>
    Public Sub RelayButton_SwitchesTheCardRelayOnAndOff()
        Assert.Equal("on, off", Driver.Run(AddressOf RelayOnOff))
    End Sub

    Private Shared Function SkyTrack(nothing_ As Object) As Object
        Dim start = myDome.DomeAz
        Click(Window.ButtonSkyTrack)
        DriverFixture.WaitFor(Function() myDome.card.TrackSky = CheckState.Checked And Dome_TopLevel_Command.TrackSkyStartAz > start, 30)
        Dim moved = Math.Round(CDbl(Dome_TopLevel_Command.TrackSkyStartAz) - start, 3)
        Click(Window.ButtonSkyTrack)
        DriverFixture.WaitFor(Function() myDome.card.TrackSky = CheckState.Unchecked And Idle(), 30)
        Return moved
    End Function

    <Fact>
    Public Sub SkyTrack_MovesTheDomeTargetOneSkyStepEverySixSeconds_UntilSwitchedOff()
        Assert.Equal(0.025, CDbl(Driver.Run(AddressOf SkyTrack)))
    End Sub

    Private Shared Function AscomClient(nothing_ As Object) As Object
        Dim dome As Object = CreateObject("ASCOM.SolraVex.DomeLS")
        dome.Connected = True
        dome.OpenShutter()
        Dim opened = dome.ShutterStatus.ToString()
        dome.SlewToAzimuth(200.0)
        Dim reached = Math.Round(CDbl(dome.Azimuth)) & " " & dome.Slewing
        Dim refused As String = ""
        Try
            dome.SlewToAzimuth(400.0)
        Catch ex As ArgumentOutOfRangeException
            refused = "400 refused"
        End Try
        dome.CloseShutter()
        Dim switches As Object = CreateObject("ASCOM.SolraVex.DomeLS.Switch")
        switches.Connected = True
        switches.SetSwitch(2, True)
        Dim light = switches.GetSwitchName(2) & " " & switches.GetSwitch(2) & " " & myDome.card.LightOnOff.ToString()
        switches.SetSwitch(2, False)
        Return String.Join("|", dome.Connected, opened, reached, refused, dome.ShutterStatus.ToString(), switches.MaxSwitch, light, switches.GetSwitch(2))
    End Function

    <Fact>
    Public Sub DomeAndSwitchDrivers_ByProgId_MoveTheDomeAndSwitchARelay()
        Assert.Equal("True|shutterOpen|200 False|400 refused|shutterClosed|14|LIGHT True Checked|False", Driver.Run(AddressOf AscomClient))
    End Sub

    Private Shared Function GoToOutsideTheRotateRange(nothing_ As Object) As Object
        GoTo_Azimuth("10")
        myDome.card.Rotate_Range_From = 0
        myDome.card.Rotate_Range_To = 180
        Try
            Return GoTo_Azimuth("270") & "|" & GoTo_Azimuth("ten")
        Finally
            myDome.card.Rotate_Range_From = 0
            myDome.card.Rotate_Range_To = 0
        End Try
    End Function

    <Fact>
    Public Sub GoTo_OutsideTheRotateRange_OrNotANumber_IsRefused()
        Assert.Equal("10 10:00|10 10:00", Driver.Run(AddressOf GoToOutsideTheRotateRange))
        Assert.Contains("Invalid GoTo position: ten", Driver.DialogTexts())
    End Sub

    Private Shared Function CardWithoutDriver(nothing_ As Object) As Object
        ASCOM.SolraVex.My.MySettings.Default.Def_Card_Name = "MiveViaUSB v1.0"
        Click(Window.Button_Restart_USB_Card)
        DriverFixture.WaitFor(Function() myDome.card.CardType = CardIo.TCardTypes.stMiveViaUSBCard_v10 And Idle(), 60)
        Dim connected = Dome_TopLevel_Command.MiveViaUSB_cardExists_Top(myDome.card)
        ASCOM.SolraVex.My.MySettings.Default.Def_Card_Name = "Simulator"
        Click(Window.Button_Restart_USB_Card)
        DriverFixture.WaitFor(Function() Dome_TopLevel_Command.MiveViaUSB_cardExists_Top(myDome.card) And Idle(), 60)
        Return connected
    End Function

    <Fact>
    Public Sub CardTypeWithoutDriver_IsNotConnected()
        Assert.False(CBool(Driver.Run(AddressOf CardWithoutDriver)))
        Assert.Contains("MiveViaUSBCard v1.0 is not Connected", Driver.DialogTexts())
    End Sub
End Class

''' <summary>
''' The same jobs on the USB cards, through the card libraries DCMClass_3_51 (v2.1 f3.6, v2.0 f3.2) and
''' DCMClass_2_0 (v2.0 f2.9) and the device stand-in: the card is chosen in the settings and the Restart
''' USB Card button connects it; the stand-in reports the firmware set in MIVEVIA_CARD_FIRMWARE.
''' </summary>
Public Class UsbCardJobTests

    Private Shared Function SwitchCardAndRunJobs(card As Object) As Object
        Environment.SetEnvironmentVariable("MIVEVIA_CARD_FIRMWARE", CStr(card))
        UseUsbCard(CStr(card))
        Return myDome.card.CardType.ToString() & " " & myDome.card.CardVersionFirmware & "|" & GoTo_Azimuth("90") & "|" &
            Shutter_1(Window.Button_Shuter_1_On, ASCOM.DeviceInterface.ShutterState.shutterOpen) & "|" &
            Shutter_1(Window.Button_Shuter_1_Off, ASCOM.DeviceInterface.ShutterState.shutterClosed)
    End Function

    <Fact>
    Public Sub V21Card_Protocol351_TurnsTheDomeAndMovesTheShutter()
        Using driver As New DriverFixture()
            Assert.Equal("stMiveViaUSBCard_v21 3.52|90 90:00|shutterOpen|shutterClosed", driver.Run(AddressOf SwitchCardAndRunJobs, "MiveViaUSB v2.1 f3.6"))
        End Using
    End Sub

    <Fact>
    Public Sub V201Card_Protocol351_TurnsTheDomeAndMovesTheShutter()
        Using driver As New DriverFixture()
            Assert.Equal("stMiveViaUSBCard_v201 3.5|90 90:00|shutterOpen|shutterClosed", driver.Run(AddressOf SwitchCardAndRunJobs, "MiveViaUSB v2.0 f3.2"))
        End Using
    End Sub

    <Fact>
    Public Sub V20Card_Protocol20_TurnsTheDomeAndMovesTheShutter()
        Using driver As New DriverFixture()
            Assert.Equal("stMiveViaUSBCard_v20 2.9|90 90:00|shutterOpen|shutterClosed", driver.Run(AddressOf SwitchCardAndRunJobs, "MiveViaUSB v2.0 f2.9"))
        End Using
    End Sub
End Class
