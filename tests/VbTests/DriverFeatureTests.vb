Imports ASCOM.SolraVex

''' <summary>Scripts, internal sensors, map points and logs in the running driver, on the Simulator card.</summary>
<Collection("Driver")>
Public Class DriverFeatureTests
    ''' <summary>
    ''' One DriverFixture shared by every class of the "Driver" collection, so settings, relays and
    ''' files left by one test are seen by the next; the tests below switch relays off and restore
    ''' settings for that reason.
    ''' </summary>
    Private ReadOnly Driver As DriverFixture

    ''' <summary>
    ''' xUnit passes in the collection's fixture.
    ''' </summary>
    Public Sub New(driver As DriverFixture)
        Me.Driver = driver
    End Sub

    ''' <summary>
    ''' Read inside the driver process: the Shared functions here run there through Driver.Run, so
    ''' this is the running driver's live settings object.
    ''' </summary>
    Private Shared ReadOnly Property Settings As ASCOM.SolraVex.My.MySettings
        Get
            Return ASCOM.SolraVex.My.MySettings.Default
        End Get
    End Property

    ''' <summary>
    ''' Runs in the driver process; folder is Driver.Folder, typed Object to fit Run's Func(Of
    ''' Object, Object). Returns four parts joined by "|": the state after the tab's script, the
    ''' state after park, the reloaded script's second line, and the Post entry's name with its
    ''' first line.
    ''' </summary>
    Private Shared Function ScriptsRun(folder As Object) As Object
        Dim dir = Path.Combine(CStr(folder), "Scripts")
        Directory.CreateDirectory(dir)
        Settings.Def_Script_Directory = dir
        ' Event script that the park below is expected to run; it turns the light on, giving the
        ' "0 Checked" part.
        File.WriteAllText(Path.Combine(dir, "Before Park.txt"), "RELAY LIGHT ON" & vbCrLf)
        ' "FLY 99" is not a command; the expected "45 Checked" shows that the run skipped it and
        ' still did GOTO 45 and RELAY FAN ON.
        DriverFixture.OnUI(Sub()
                               Window.ScriptName.Text = "Evening"
                               Window.ScriptRichTextBox.Text = "FLY 99" & vbCrLf & "GOTO 45" & vbCrLf & "RELAY FAN ON" & vbCrLf
                           End Sub)
        Click(Window.Button_Script_Run)
        ' The pause lets the script start before the wait begins polling Idle().
        Threading.Thread.Sleep(2000)
        DriverFixture.WaitFor(Function() Idle() And myDome.card.FanOnOff = CheckState.Checked, 60)
        ' For example "45 Checked": the azimuth rounded to whole degrees, then the name of the fan
        ' state.
        Dim ran = Math.Round(myDome.DomeAz) & " " & myDome.card.FanOnOff.ToString()
        Click(Window.ButtonPark)
        Threading.Thread.Sleep(2000)
        DriverFixture.WaitFor(Function() Idle() And myDome.card.LightOnOff = CheckState.Checked, 60)
        ' Expected "0 Checked": the dome parked at azimuth 0, and the light switched on by the
        ' Before Park script.
        Dim parked = Math.Round(myDome.DomeAz) & " " & myDome.card.LightOnOff.ToString()
        ' Removed so that later parks in the shared driver do not switch the light.
        File.Delete(Path.Combine(dir, "Before Park.txt"))
        ' Emptying the editor first means the text read back can only come from the saved file.
        DriverFixture.OnUI(Sub() Window.ScriptRichTextBox.Text = "")
        Click(Window.ButtonScript_Load)
        ' Line index 1 is "GOTO 45", so the saved script kept its unknown first line and its
        ' order.
        Dim loaded = DriverFixture.OnUI(Function() Window.ScriptRichTextBox.Lines(1).Trim())
        ' Two clicks of the all-relays button; the wait after them requires fan and light both
        ' off, the state the next tests start from.
        Click(Window.ButtonOnOff_All)
        Click(Window.ButtonOnOff_All)
        DriverFixture.WaitFor(Function() Idle() And myDome.card.FanOnOff = CheckState.Unchecked And myDome.card.LightOnOff = CheckState.Unchecked, 30)
        ' The first shutter relay entry of the list's Post section opens that relay's Post script.
        File.WriteAllText(Path.Combine(dir, "REL_Shutter_1_Open_On_Post.txt"), "RELAY FAN ON" & vbCrLf)
        Dim post = DriverFixture.OnUI(Function()
                                          Window.ScriptName.SelectedIndex = Window.ScriptName.Items.IndexOf("Fan_Off_Post") + 2
                                          Return Window.ScriptName.Text & " " & Window.ScriptRichTextBox.Lines(0).Trim()
                                      End Function)
        ' Joined into one string so a single Assert.Equal checks all four parts.
        Return String.Join("|", ran, parked, loaded, post)
    End Function

    <Fact>
    Public Sub ScriptTab_SavesAndRunsTheScript_SkippingAnUnknownCommand_AndAnEventScriptRunsAtItsEvent()
        ' The parts are "45 Checked" after the tab's script, "0 Checked" after park, "GOTO 45"
        ' reloaded, and the Post entry's name with its first line.
        Assert.Equal("45 Checked|0 Checked|GOTO 45|REL_Shutter_1_Open_On_Post RELAY FAN ON", Driver.Run(AddressOf ScriptsRun, Driver.Folder))
    End Sub

    Private Shared Function ScriptMessage(folder As Object) As Object
        ' CreateDirectory returns the folder's DirectoryInfo, whose FullName becomes the script
        ' directory.
        Settings.Def_Script_Directory = Directory.CreateDirectory(Path.Combine(CStr(folder), "Scripts")).FullName
        ' The driver is shared, so a command left over from an earlier test must finish first.
        DriverFixture.WaitFor(AddressOf Idle, 60)
        DriverFixture.OnUI(Sub()
                               Window.ScriptName.Text = "Note"
                               ' The quotes are part of the text; the expected result keeps them.
                               Window.ScriptRichTextBox.Text = "MESSAGE 'Dome ready'" & vbCrLf
                           End Sub)
        Click(Window.Button_Script_Run)
        Dim shown As Message_Form = Nothing
        ' The lambda stores the form it finds in shown, so the label can be read once the wait
        ' ends.
        DriverFixture.WaitFor(Function()
                                  shown = Application.OpenForms.OfType(Of Message_Form)().FirstOrDefault()
                                  Return shown IsNot Nothing
                              End Function, 30)
        Dim text = shown.Label_Info.Text
        ' Waits for the script to finish before the next test uses the driver.
        DriverFixture.WaitFor(AddressOf Idle, 60)
        Return text
    End Function

    <Fact>
    Public Sub ScriptMessage_WithItsTextLast_ShowsTheText()
        Assert.Equal("'Dome ready'", Driver.Run(AddressOf ScriptMessage, Driver.Folder))
    End Sub

    ''' <summary>
    ''' The argument is unused; Run passes Nothing.
    ''' </summary>
    Private Shared Function SensorsGraphAndHeat(nothing_ As Object) As Object
        ' One read per interval of 1, so the sensors, the relay logic and the graph get data
        ' quickly.
        Settings.Def_Internal_Sensors_Read_Interval = 1
        Settings.def_thermometers_name_1 = "Card Temp. In"
        Settings.def_thermometers_name_2 = "Card Temp. Out"
        ' With the delta at 3 the FAN relay is expected to switch on, and with it at 0 to switch
        ' off again; each state is awaited for up to 30 s.
        Settings.Def_Thermometers_Delta_Temp = 3
        Settings.Def_Thermometers_RelayName_1 = "FAN"
        DriverFixture.WaitFor(Function() myDome.card.FanOnOff = CheckState.Checked, 30)
        Settings.Def_Thermometers_Delta_Temp = 0
        DriverFixture.WaitFor(Function() myDome.card.FanOnOff = CheckState.Unchecked, 30)
        ' "none" detaches the relay, so sensor reads stop driving the fan in later tests.
        Settings.Def_Thermometers_RelayName_1 = "none"
        ' Checking and selecting the series, then opening the graph tab, draws it as curve 0. The
        ' result, e.g. "Temperature In Dome True True True", gives the label, whether there is
        ' more than one point, whether a °C reading is shown, and whether the rendered image is
        ' wider than 0.
        Return DriverFixture.OnUI(Function()
                                      Window.TabControl1.SelectedTab = Window.TabPage_Graph_Select
                                      Window.CheckedListBox_Sel_Graph.SetItemChecked(Window.CheckedListBox_Sel_Graph.Items.IndexOf("Temperature In Dome"), True)
                                      Window.CheckedListBox_Sel_Graph.SelectedIndex = Window.CheckedListBox_Sel_Graph.Items.IndexOf("Temperature In Dome")
                                      Window.TabControl1.SelectedTab = Window.TabPage_Graph
                                      Dim curve = Window.Zgc.GraphPane.CurveList(0)
                                      Return curve.Label.Text & " " & (curve.Points.Count > 1) & " " & Window.Label_TemperatureInDome.Text.Contains("°C") & " " & (Window.Zgc.MasterPane.GetImage().Width > 0)
                                  End Function)
    End Function

    <Fact>
    Public Sub InternalSensors_AreShownAndDrawn_AndTheirDeltaSwitchesTheHeatRelay()
        ' No argument is given, so the body gets Nothing.
        Assert.Equal("Temperature In Dome True True True", Driver.Run(AddressOf SensorsGraphAndHeat))
    End Sub

    ''' <summary>
    ''' The telescope comes from a status file that the driver reads, so editing Scope.txt moves it.
    ''' Returns the labels, the map position, the indicator, and the generated and saved counts,
    ''' joined by "|".
    ''' </summary>
    Private Shared Function MapPoints(folder As Object) As Object
        Dim scope = Path.Combine(CStr(folder), "Scope.txt")
        File.WriteAllText(scope, String.Join(vbCrLf, "[Telescope]", "Ra=5.5", "Dec=10", "Alt=45", "Az=200", "SideOfPier=0", "Slewing=False", "AtPark=False", ""))
        Settings.Def_TelescopeStatusFileName = scope
        Settings.Def_Telescope_Type = "FileSystem"
        ' Called after the type and file name are set, so the new telescope uses them.
        Dome_TopLevel_Command.Global_Telescope_Init()
        Dim file_ = Path.Combine(CStr(folder), "MapPoints.txt")
        Settings.Def_MapPoint_FileName = file_
        Settings.Def_MapPoint_UseMapPoint = True
        ' Three rows of seven semicolon-separated numbers; the dome azimuths 140 and 150 in the
        ' expected string follow from them through the driver's map.
        File.WriteAllText(file_, String.Join(vbCrLf,
            "00000.00000; 00080.00000; 00020.00000; 00130.00000; 00020.00000; 00000.00000; 00000.00000",
            "00001.00000; 00120.00000; 00020.00000; 00170.00000; 00020.00000; 00000.00000; 00000.00000",
            "00002.00000; 00100.00000; 00050.00000; 00150.00000; 00050.00000; 00000.00000; 00000.00000") & vbCrLf)
        Dim map As New DomeMap()
        DriverFixture.OnUI(Sub() map.Show())
        ' Load reads the file named by Def_MapPoint_FileName.
        DriverFixture.OnUI(Sub() map.Button_Load.PerformClick())
        File.WriteAllText(scope, File.ReadAllText(scope).Replace("Az=200", "Az=90").Replace("Alt=45", "Alt=25"))
        ' The driver polls the file; waiting for Az 90 makes the labels below show the new
        ' position.
        DriverFixture.WaitFor(Function() myDome.Global_Telescope.Az = 90, 30)
        DriverFixture.OnUI(Sub() map.Show())
        Dim shown = DriverFixture.OnUI(Function() map.Label_Scope.Text & " " & map.Label_Dome.Text)
        ' The result is in radians, as raddeg converts it; rounded, it gives 150.
        Dim fromMap = Math.Round(Astro32.raddeg(myDome.TelescopeToDomePosition(30, 100, 0, 0, ASCOM.DeviceInterface.PierSide.pierEast, Class_Telescope.PartsOfTheSky.PartUnknown)))
        Dim indicator = myDome.MapPointsIndicator
        DriverFixture.OnUI(Sub() map.Button_Generate.PerformClick())
        ' The size of the generated map, 1387 in the expected string.
        Dim generated = myDome.Points.NumberOfPoints
        DriverFixture.OnUI(Sub() map.Button_Save.PerformClick())
        ' Saving writes one line per point, so the line count equals the generated count.
        Dim saved = File.ReadAllLines(file_).Length
        ' Restores the state the other tests expect: no map, no telescope, and type "no Scope".
        Settings.Def_MapPoint_UseMapPoint = False
        DriverFixture.OnUI(Sub() map.Close())
        myDome.Global_Telescope = Nothing
        Settings.Def_Telescope_Type = "no Scope"
        Return String.Join("|", shown, fromMap, indicator, generated, saved)
    End Function

    <Fact>
    Public Sub MapPoints_LoadedInTheMapWindow_GiveTheDomePosition_AndAGeneratedMapIsSaved()
        Assert.Equal("Telescope  Az: 90:00   Alt: 25:00 Dome  Az: 140:00   Alt: 25:00|150|Map.|1387|1387", Driver.Run(AddressOf MapPoints, Driver.Folder))
    End Sub

    Private Shared Function Logs(folder As Object) As Object
        ' A maximum size of 1 makes the program log rotate during the four GoTos below.
        Settings.Def_Log_Enable = True
        Settings.Def_Log_Max_File_Size = 1
        For Each az In {"30", "60", "90", "120"}
            GoTo_Azimuth(az)
        Next
        ' Late-bound through COM by its ProgID; reading Azimuth is the ASCOM call that the log
        ' check below looks for.
        Dim dome As Object = CreateObject("ASCOM.SolraVex.DomeLS")
        Dim azimuth = dome.Azimuth
        Settings.Def_Log_Max_File_Size = 500
        ' After rotation the first GoTo line may sit in the old file, so both files are read
        ' together.
        Dim program = ReadShared(Path.Combine(CStr(folder), "MiveViaUSBCard_Log.txt")) & ReadShared(Path.Combine(CStr(folder), "Old_MiveViaUSBCard_Log.txt"))
        ' Gives "True True" when both the first and the last GoTo are logged and the ASCOM log
        ' records the Azimuth read.
        Return (program.Contains("GoTo Az: 030.00") And program.Contains("GoTo Az: 120.00")) & " " & ReadShared(Path.Combine(CStr(folder), "MiveViaUSBCard_Log_ASCOM.txt")).Contains("Azimuth")
    End Function

    <Fact>
    Public Sub ProgramAndAscomLogs_AreWritten_AndTheProgramLogRotatesAboveItsSize()
        Assert.Equal("True True", Driver.Run(AddressOf Logs, Driver.Folder))
    End Sub
End Class

''' <summary>
''' The daily scheduler, in a driver whose clock is early afternoon (a time zone chosen for that) at
''' a site on the equator where that zone's noon is the Sun's: the Sun has risen and not yet set.
''' </summary>
Public Class DailySchedulerTests

    ''' <summary>
    ''' Returns the rounded azimuth and both flags; the expected "20 True False" means started but
    ''' not finished.
    ''' </summary>
    Private Shared Function RunDay(folder As Object) As Object
        Dim settings = ASCOM.SolraVex.My.MySettings.Default
        Dim dir = Path.Combine(CStr(folder), "Scripts")
        Directory.CreateDirectory(dir)
        settings.Def_Script_Directory = dir
        ' The start and finish scripts move to different azimuths, so the azimuth shows which one
        ' ran.
        File.WriteAllText(Path.Combine(dir, "Daily_Start.txt"), "GOTO 20" & vbCrLf)
        File.WriteAllText(Path.Combine(dir, "Daily_Finish.txt"), "GOTO 200" & vbCrLf)
        ' One minute script for the current minute and one for the next, so a file still matches
        ' if the minute turns before the scheduler checks; each switches the fan on.
        For Each moment In {Now, Now.AddMinutes(1)}
            File.WriteAllText(Path.Combine(dir, moment.ToString("HH_mm") & ".txt"), "RELAY FAN ON" & vbCrLf)
        Next
        ' For example, an offset of +2 h gives a longitude of 30° E; 15° per hour puts the zone's
        ' noon at the Sun's noon for a site at latitude 0.
        Dim zoneHours = TimeZone.CurrentTimeZone.GetUtcOffset(Now).TotalHours
        settings.Def_Site_Latitude_Degrees = 0
        settings.Def_Site_Longitude_Direction = If(zoneHours >= 0, "E", "W")
        settings.Def_Site_Longitude_Degrees = Math.Abs(zoneHours) * 15
        settings.Def_Daily_Object_Selector = "Sun"
        settings.Def_Daily_Start_On_Object_Rise = True
        settings.Def_Daily_Finish_On_Object_Set = True
        For Each day In {"Monday", "Tuesday", "Wednesday", "Thursday", "Friday", "Saturday", "Sunday"}
            ' Uses the settings indexer by name, one entry per weekday, so today is enabled
            ' whatever day it is.
            settings("Def_Daily_Day_" & day) = True
        Next
        ' Enabled last, after every daily setting is in place.
        settings.Def_Daily_Activate_Daily_Scripts = True
        ' The dome at 20 means the start script ran; the fan checked means a minute script ran.
        DriverFixture.WaitFor(Function() Math.Round(myDome.DomeAz) = 20 And Idle() And myDome.card.FanOnOff = CheckState.Checked, 60)
        ' Gives a finish script that started wrongly time to show in the flags.
        Threading.Thread.Sleep(3000)
        Return Math.Round(myDome.DomeAz) & " " & settings.Def_Daily_Start_Script_Was_Rised & " " & settings.Def_Daily_Finish_Script_Was_Rised
    End Function

    Private Shared Function SchedulerFlags(nothing_ As Object) As Object
        ' Leaves time for the restarted scheduler's checks before the flags are read.
        Threading.Thread.Sleep(10000)
        Return ASCOM.SolraVex.My.MySettings.Default.Def_Daily_Start_Script_Was_Rised & " " & ASCOM.SolraVex.My.MySettings.Default.Def_Daily_Finish_Script_Was_Rised
    End Function

    <Fact>
    Public Sub DailyStartScript_RunsAfterSunrise_AndTheFinishScriptWaitsForSunset_AndTheScriptOfTheMinuteRuns()
        ' The offset that makes the local hour 13; for example, at 09 UTC the zone is 4.
        Dim zone = 13 - DateTime.UtcNow.Hour
        If zone < -11 Then zone += 24
        ' Etc/GMT names invert the sign: zone 4 becomes "Etc/GMT-4", which is UTC+4.
        Dim environment As New Dictionary(Of String, String) From {{"TZ", "Etc/GMT" & If(zone > 0, "-", "+") & Math.Abs(zone)}}
        ' A driver of its own, outside the shared collection, because it needs its own TZ.
        Using driver As New DriverFixture(environment)
            Assert.Equal("20 True False", driver.Run(AddressOf RunDay, driver.Folder))
            ' Started again on the same day, the finish script still waits for sunset.
            Assert.True(driver.Close())
            ' Uses the same environment, so the restart keeps the time zone.
            driver.Start(environment)
            Assert.Equal("True False", driver.Run(AddressOf SchedulerFlags))
        End Using
    End Sub
End Class

''' <summary>The safety checks on the driver's own paths, on the Simulator card.</summary>
<Collection("Driver")>
Public Class SafetyTests
    ''' <summary>
    ''' The same shared fixture as the other "Driver" classes.
    ''' </summary>
    Private ReadOnly Driver As DriverFixture

    Public Sub New(driver As DriverFixture)
        Me.Driver = driver
    End Sub

    ''' <summary>
    ''' Returns three parts joined by "|": whether the stall line was logged, whether the overtime
    ''' line was logged, and the final shutter state.
    ''' </summary>
    Private Shared Function StallOvertimeAndPowerFailure(folder As Object) As Object
        Dim settings = ASCOM.SolraVex.My.MySettings.Default
        settings.Def_Log_Enable = True
        ' A very large minimum delta, checked every second, makes a held rotation count as too
        ' slow.
        settings.Def_RotateMinDelta = 100000
        settings.Def_Rotate_TimeCheck = 1
        Dim logFile = Path.Combine(CStr(folder), "MiveViaUSBCard_Log.txt")
        ' Holds CW down until the stall line shows, then releases it.
        Press(Window.ButtonCW, True)
        ' The command worker clears code 1000 as soon as it has stopped the dome: its log line stays.
        DriverFixture.WaitFor(Function() ReadShared(logFile).Contains("1000 Dome Rotate To Slow"), 20)
        Press(Window.ButtonCW, False)
        ' Restores the check interval before waiting for idle.
        settings.Def_Rotate_TimeCheck = 5
        DriverFixture.WaitFor(AddressOf Idle, 30)

        ' A limit of 1 makes opening shutter 1 exceed it and log 1102; the wait still expects the
        ' shutter to end up open.
        settings.Def_Shutter_1_MaxOpeningTime = 1
        Click(Window.Button_Shuter_1_On)
        DriverFixture.WaitFor(Function() myDome.GetShutterStatus() = ASCOM.DeviceInterface.ShutterState.shutterOpen And Idle(), 60)
        settings.Def_Shutter_1_MaxOpeningTime = 50
        ' Read now, before the power part writes more.
        Dim log = ReadShared(logFile)

        Dim dir = Path.Combine(CStr(folder), "Scripts")
        Directory.CreateDirectory(dir)
        settings.Def_Script_Directory = dir
        File.WriteAllText(Path.Combine(dir, "Power_Failure.txt"), "RELAY LIGHT ON" & vbCrLf)
        settings.Def_Internal_Sensors_Read_Interval = 1
        settings.Def_Use_Card_NoPower_Sensor = True
        ' The Simulator card's inputs; with the sensor enabled, checking PowerFailure is expected
        ' to close the shutter and run Power_Failure.txt, which turns the light on.
        Dim device = CardDevice()
        device.Inp(CardIo.TInpRole.PowerFailure) = CheckState.Checked
        DriverFixture.WaitFor(Function() myDome.GetShutterStatus() = ASCOM.DeviceInterface.ShutterState.shutterClosed And myDome.card.LightOnOff = CheckState.Checked, 90)
        ' Undone in reverse order: clear the input, stop using the sensor, remove the script, then
        ' wait for PowerOk.
        device.Inp(CardIo.TInpRole.PowerFailure) = CheckState.Unchecked
        settings.Def_Use_Card_NoPower_Sensor = False
        File.Delete(Path.Combine(dir, "Power_Failure.txt"))
        DriverFixture.WaitFor(Function() myDome.CardPowerStatus = CardIo.PowerStatus.PowerOk, 30)
        ' Two clicks, then a wait for the light to be off, leaving the relays as the next tests
        ' expect.
        Click(Window.ButtonOnOff_All)
        Click(Window.ButtonOnOff_All)
        DriverFixture.WaitFor(Function() Idle() And myDome.card.LightOnOff = CheckState.Unchecked, 30)
        Return String.Join("|", log.Contains("1000 Dome Rotate To Slow"), log.Contains("1102 Shutter 1 Move Too Long"), myDome.GetShutterStatus().ToString())
    End Function

    <Fact>
    Public Sub StalledRotation_OvertimeShutter_AndPowerFailure_AreCaught_AndThePowerFailureClosesTheShutter()
        Assert.Equal("True|True|shutterClosed", Driver.Run(AddressOf StallOvertimeAndPowerFailure, Driver.Folder))
    End Sub
End Class
