Imports System.Reflection
Imports MiveVia_Setup

''' <summary>
''' Code of the setup-wizard tests that runs inside the wizard's process: clicks on its window. It uses no
''' myDome, so that the wizard's own steps are what start the driver's parts in that process.
''' </summary>
Public Module WizardSteps

    ''' <summary>
    ''' Every helper below reaches the wizard through this cast. If the process's UI window is not a
    ''' Setup form, it throws InvalidCastException.
    ''' </summary>
    Public Function Wizard() As Setup
        Return CType(DriverHost.UIWindow(), Setup)
    End Function

    ''' <summary>Goes to a step as a user does (the step before it in GoTo Step, then Next) and clicks Action.</summary>
    Public Sub DoStep(stepIndex As Integer)
        Dim w = Wizard()
        ' The step before the target is selected and then Next is pressed. For example, DoStep(7)
        ' selects index 6 and Next moves to step 7, the same path a user takes.
        w.ComboBox_Steps.SelectedIndex = stepIndex - 1
        w.Button_Next.PerformClick()
        ' Action is clicked only after Next, so it acts on the step just reached, not on the one
        ' selected in the combo.
        w.Button_Action.PerformClick()
    End Sub

    ''' <summary>The help page address the wizard computes for a step in the chosen language.</summary>
    Public Function HelpPage(stepIndex As Integer) As String
        ' GetUrl is a private instance method, so it is reached through reflection. If it is
        ' renamed or made Shared, GetMethod returns Nothing and the Invoke below fails.
        Dim getUrl = GetType(Setup).GetMethod("GetUrl", BindingFlags.Instance Or BindingFlags.NonPublic)
        ' Only the Uri's LocalPath is returned, so tests compare plain file paths such as
        ' Doc/Html/EN/Welcome.htm.
        Return CType(getUrl.Invoke(Wizard(), New Object() {stepIndex}), Uri).LocalPath
    End Function

    ''' <summary>The open form of the given type name, waiting for it at most 60 s.</summary>
    Public Function OpenForm(name As String) As Form
        Dim found As Form = Nothing
        DriverFixture.WaitFor(Function()
                                  ' Only visible forms whose type name matches exactly count.
                                  ' found is set on every poll, so the caller gets the form seen
                                  ' at the last check.
                                  found = DriverFixture.OnUI(Function() Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.GetType().Name = name AndAlso f.Visible))
                                  Return found IsNot Nothing
                              End Function, 60)
        Return found
    End Function
End Module

''' <summary>The setup wizard in a process of its own, with the driver registered in a fresh profile store.</summary>
Public Class SetupTests

    ''' <summary>
    ''' Records four snapshots joined by "|". They are the Welcome step with its help page, step 1
    ''' after Next, step 23 picked directly after Prev, and step 23 again after the language
    ''' changes. The unused parameter only fits the signature that DriverFixture.Run takes.
    ''' </summary>
    Private Shared Function Navigate(nothing_ As Object) As Object
        Dim w = Wizard()
        Dim seen As New List(Of String)
        ' All clicks run inside one OnUI call, so each snapshot sees the state left by the click
        ' just before it.
        DriverFixture.OnUI(Sub()
                               seen.Add(w.Button_Action.Text & " " & HelpPage(0))
                               w.Button_Next.PerformClick()
                               seen.Add(w.Button_Action.Text & " " & w.Controls("Label1").Enabled & " " & w.Button_Next.Enabled)
                               w.Button_Prev.PerformClick()
                               ' Setting the combo directly jumps to step 23 without Next. The
                               ' snapshot then shows Label0 disabled.
                               w.ComboBox_Steps.SelectedIndex = 23
                               seen.Add(w.Button_Action.Text & " " & w.Controls("Label0").Enabled)
                               ' Index 0 is the Polish language, as the expected "Kontakt do
                               ' pomocy technicznej" and the PL help page show.
                               w.ComboBox_Language.SelectedIndex = 0
                               seen.Add(w.Button_Action.Text & " " & w.Controls("Label1").Text & " " & HelpPage(23))
                           End Sub)
        Return String.Join("|", seen)
    End Function

    <Fact>
    Public Sub Steps_GoNextPrevAndToAStep_InEnglishAndPolish_WithTheirHelpPages()
        Using w As New DriverFixture("setup")
            ' The help pages are looked for under Doc/Html in the parent of the program folder.
            Dim html = Path.Combine(Path.GetDirectoryName(w.ProgramFolder), "Doc", "Html")
            Assert.Equal("Welcome " & Path.Combine(html, "EN", "Welcome.htm") &
                         "|1. Install ASCOM Platform True False" &
                         "|23. Help desk contact False" &
                         "|23. Kontakt do pomocy technicznej 1. Instalacja platformy ASCOM " & Path.Combine(html, "PL", "HelpDesk.htm"),
                         w.Run(AddressOf Navigate))
        End Using
    End Sub

    Private Shared Function CardTypeStep(nothing_ As Object) As Object
        Return DriverFixture.OnUI(Function()
                                      DoStep(7)
                                      Dim config = Wizard().ConfigWindow
                                      ' The config window is kept in a local so it can still be
                                      ' inspected after Done, once the wizard's ConfigWindow
                                      ' reference is Nothing. The expected values are visible, tab
                                      ' 1, Def_Card_Name focused and X = 800.
                                      Dim opened = String.Join(" ", config.Visible, config.TabControl1.SelectedIndex, config.ActiveControl.Name, config.Location.X)
                                      Wizard().Button_Done.PerformClick()
                                      ' "True True" after the bar means Done disposed the window
                                      ' and also cleared the wizard's reference to it.
                                      Return opened & "|" & config.IsDisposed & " " & (Wizard().ConfigWindow Is Nothing)
                                  End Function)
    End Function

    <Fact>
    Public Sub ConfigStep_OpensTheDriversConfigOnItsTabAndControl_AndDoneClosesIt()
        Using w As New DriverFixture("setup")
            Assert.Equal("True 1 Def_Card_Name 800|True True", w.Run(AddressOf CardTypeStep))
        End Using
    End Sub

    Private Shared Function RadiusRestoreDefaultAndSave(nothing_ As Object) As Object
        DriverFixture.OnUI(Sub()
                               ' Step 6 opens the config with the radius field focused, so typing
                               ' "2000" there is what later reads back as Def_DomeRadius.
                               DoStep(6)
                               Wizard().ConfigWindow.ActiveControl.Text = "2000"
                               Wizard().Button_Done.PerformClick()
                               DoStep(8)
                               Wizard().Button_Done.PerformClick()
                               DoStep(11)
                           End Sub)
        ' The texts are copied with ToArray before the final Done. The result therefore holds the
        ' questions asked up to step 11, and the expected value has exactly one.
        Dim texts = DriverHost.Dialogs.Texts.ToArray()
        DriverFixture.OnUI(Sub() Wizard().Button_Done.PerformClick())
        Return String.Join("|", texts)
    End Function

    Private Shared Function DriverSettings(nothing_ As Object) As Object
        With ASCOM.SolraVex.My.MySettings.Default
            ' Runs in the restarted program, so these are the values read back from the saved
            ' settings and not those held in the wizard's memory.
            Return String.Join(" ", .Def_DomeRadius, .Def_Card_Name, .Def_Relays_Role_Number_01_Rotation_CCW, .Def_DomeAzCounterFor360)
        End With
    End Function

    <Fact>
    Public Sub RestoreDefaultAndSave_AreWhatTheDriverReadsAtItsNextStart()
        Using w As New DriverFixture("setup")
            Assert.Equal("Do you want restore dafault values", w.Run(AddressOf RadiusRestoreDefaultAndSave))
            Assert.True(w.Close())
            ' Program is emptied before Start, so the second start is not the setup wizard again.
            w.Program = ""
            w.Start()
            ' The radius typed in is kept; the rest are the Simulator card's defaults (CCW on relay 2, 360 counts a turn).
            Assert.Equal("2000 Simulator 2 360", w.Run(AddressOf DriverSettings))
        End Using
    End Sub

    Private Shared Function ResetAzStep(nothing_ As Object) As Object
        DriverFixture.OnUI(Sub() DoStep(13))
        ' Step 13 must leave the wizard's own Dome object connected. That object is not created
        ' through the test's myDome.
        Return Wizard().Dome.Connected
    End Function

    Private Shared Function TurnAndResetAgain(nothing_ As Object) As Object
        GoTo_Azimuth("90")
        ' The counter is read after the slew to 90 and before the reset. The test expects 270
        ' here, then 0 after step 13 runs again.
        Dim turned = ASCOM.SolraVex.myDome.DomeAzCounter
        DriverFixture.OnUI(Sub()
                               Wizard().Button_Done.PerformClick()
                               DoStep(13)
                           End Sub)
        Return turned & " " & ASCOM.SolraVex.myDome.DomeAzCounter & " " & ASCOM.SolraVex.myDome.card.CardType.ToString()
    End Function

    <Fact>
    Public Sub DomeStep_StartsTheDriverInTheWizard_AndResetsTheAzimuthCounter()
        Using w As New DriverFixture("setup")
            Assert.Equal(True, w.Run(AddressOf ResetAzStep))
            Assert.Equal("270 0 stMiveViaUSBCard_Simulator", w.Run(AddressOf TurnAndResetAgain))
        End Using
    End Sub

    Private Shared Function DomeStepWithoutProfile(nothing_ As Object) As Object
        ' BeginInvoke is used because the Config form opened by this step is modal. Invoke would
        ' not return until it closed, so OpenForm could never find it.
        DriverHost.UIWindow().BeginInvoke(Sub() DoStep(13))
        Dim config = OpenForm("Config")
        Dim shown = config.Modal & " " & Wizard().Dome.Connected
        ' The modal form is closed from its own thread. After it closes, the test expects the
        ' whole program to end within 60 s.
        config.BeginInvoke(Sub() config.Close())
        Return shown
    End Function

    <Fact>
    Public Sub DomeStep_WithTheDriverNotRegistered_OpensItsConfigAndEndsTheProgram()
        ' register:=False leaves the driver out of the fresh profile store, so the Dome step has
        ' no profile to read.
        Using w As New DriverFixture("setup", register:=False)
            Assert.Equal("True False", w.Run(AddressOf DomeStepWithoutProfile))
            Assert.True(w.Ended(60))
        End Using
    End Sub

    Private Shared Function DriverUpgradeStep(nothing_ As Object) As Object
        ' Started from the program folder, where the driver and its batch file stand.
        Directory.SetCurrentDirectory(AppDomain.CurrentDomain.BaseDirectory)
        ' Step 3 runs the upgrade, which registers the drivers from the current folder set just
        ' above.
        DriverFixture.OnUI(Sub() DoStep(3))
        Return Nothing
    End Function

    <Fact>
    Public Sub DriverUpgradeStep_RegistersTheDomeAndTheSwitch()
        Using w As New DriverFixture("setup", register:=False)
            Dim profile = Path.Combine(w.Folder, "profile", "Profile.xml")
            Assert.False(File.Exists(profile))
            w.Run(AddressOf DriverUpgradeStep)
            ' Registration can finish after DoStep returns, so the profile is polled up to 60 s
            ' until the Switch entry appears. Only then is the Dome entry checked.
            DriverFixture.WaitFor(Function() File.Exists(profile) AndAlso File.ReadAllText(profile).Contains("ProgId=""ASCOM.SolraVex.DomeLS.Switch"""), 60)
            Assert.Contains("<Driver ProgId=""ASCOM.SolraVex.DomeLS"" ", File.ReadAllText(profile))
        End Using
    End Sub

    Private Shared Function SelectTelescope(nothing_ As Object) As Object
        ' The chooser opened by step 5 is modal, so the step is queued with BeginInvoke for the
        ' same reason as in DomeStepWithoutProfile.
        DriverHost.UIWindow().BeginInvoke(Sub() DoStep(5))
        Dim chooser = OpenForm("ChooserForm")
        chooser.Invoke(Sub()
                           Dim drivers = CType(chooser.Controls.Find("cmbDriverSelector", True).First(), ComboBox)
                           drivers.SelectedIndex = drivers.Items.Cast(Of Object)().ToList().FindIndex(Function(d) d.ToString().Contains("ASCOM.StandIn.Telescope"))
                           CType(chooser.Controls.Find("cmdOK", True).First(), Button).PerformClick()
                       End Sub)
        Dim profile As New ASCOM.Utilities.Profile With {.DeviceType = "Dome"}
        Dim chosen = ""
        DriverFixture.WaitFor(Function()
                                  chosen = profile.GetValue("ASCOM.SolraVex.DomeLS", "Telescope_ProgID")
                                  ' In Visual Basic, a Nothing string equals "", so a missing
                                  ' value and an empty one both keep the loop waiting.
                                  Return chosen <> ""
                              End Function, 10)
        Return chosen
    End Function

    <Fact>
    Public Sub SelectTelescope_KeepsTheChosenDriverInTheDomeDriversProfile()
        Using w As New DriverFixture("setup")
            Assert.Equal("ASCOM.StandIn.Telescope", w.Run(AddressOf SelectTelescope))
        End Using
    End Sub
End Class
