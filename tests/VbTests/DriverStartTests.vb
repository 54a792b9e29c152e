Imports ASCOM.SolraVex

''' <summary>The driver starts on the Simulator card with its workers running, and closes cleanly.</summary>
<Collection("Driver")>
Public Class DriverStartTests
    Private ReadOnly Driver As DriverFixture

    Public Sub New(driver As DriverFixture)
        Me.Driver = driver
    End Sub

    ''' <summary>
    ''' Reads the title, whether the card was found, the card type, and whether both background
    ''' workers are busy, all on the UI thread.
    ''' </summary>
    Private Shared Function StartState(nothing_ As Object) As Object
        Return DriverFixture.OnUI(Function() String.Join("|", myDome.MiveViaMainForm.Text,
            Dome_TopLevel_Command.MiveViaUSB_cardExists_Top(myDome.card), myDome.card.CardType,
            myDome.MiveViaMainForm.BackGround_Dome_State.IsBusy And myDome.MiveViaMainForm.BackGround_Dome_Command.IsBusy))
    End Function

    <Fact>
    Public Sub MainWindow_IsLoadedOnTheSimulatorCard_WithItsWorkersRunning()
        Assert.Equal("MiveVia LS|True|stMiveViaUSBCard_Simulator|True", Driver.Run(AddressOf StartState))
    End Sub

    <Fact>
    Public Sub Close_EndsTheProgram_AfterSavingTheSettings_AndANewStartConnectsAgain()
        ' Closes through the main window; Close returns False if the process has not ended within
        ' 90 s.
        Assert.True(Driver.Close())
        Dim profile As New ASCOM.Utilities.Profile With {.DeviceType = "Dome"}
        ' Points this process's ASCOM profile at the fixture's store, where the closed driver
        ' saved its settings.
        Environment.SetEnvironmentVariable("ASCOM_PROFILE_DIR", Path.Combine(Driver.Folder, "profile"))
        Assert.Equal("Simulator", profile.GetValue("ASCOM.SolraVex.DomeLS", "Def_Card_Name"))

        ' Restarted so the rest of the collection has a running driver.
        Driver.Start()
        Assert.Equal("MiveVia LS|True|stMiveViaUSBCard_Simulator|True", Driver.Run(AddressOf StartState))
    End Sub
End Class
