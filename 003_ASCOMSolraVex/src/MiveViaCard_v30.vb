' Drives a dome controller board through a DCMlib_3_0.DCMClass_3_0 object. CardOpen (through
' CardInit) opens the device and pushes dome, shutter, thermostat, debounce and battery settings
' from My.Settings into the board, and CardClose releases it. CardState_Current reads one packed
' digital word into CardState and decodes fixed bit positions into the cached Inp and Out arrays.
' The rotation, shutter, relay and sensor properties answer from those caches, so they are only as
' fresh as the last CardState_Current call. Commands go the other way through
' setStateOutDigitalChannel, which maps a role to a board channel through the OutRole table. Most
' board calls take myDome.CardError.ErrorNum as their status argument, and later code reads it to
' fall back on last good values, flag critical errors and pick the dome state.
Imports System.Windows.Forms
Imports ASCOM

Public Class MiveViaCard_v30

    ''' <summary>
    ''' Relay numbers that the thermostat setters send to the board. The two conversion functions
    ''' below translate between these numbers and the upper-case names kept in My.Settings. REL1
    ''' maps to r_1 = 2 and REL2 to r_2 = 1, and likewise REL3 = 4 and REL4 = 3, so a value is not
    ''' the relay's ordinal. Keep names and numbers paired through these members rather than by
    ''' arithmetic.
    ''' </summary>
    Public Enum Relays_Number_For_Thermostate As Byte

        none = 0
        r_2 = 1
        r_1 = 2
        r_4 = 3
        r_3 = 4
        r_fan = 5
        r_scope = 6
        r_ccd = 7
        r_cw = 8
        r_ccw = 9
        r_light = 10
        r_open1 = 11
        r_open2 = 12
        r_close1 = 13
        r_close2 = 14

    End Enum

    ''' <summary>
    ''' Default labels indexed by input number. Element 0 is an empty entry, so entries 1 to 13 line
    ''' up with mInp(1..13), and the loops over inputs start at 1.
    ''' </summary>
    Public DefInputName() As String = {"", "AzCounter", "RotateCCW", "AtHome", "Shutter 1 Open", "Shutter 1 Close", "PowerFailure", "Observatory Safe", _
                                "Cloud Sensor", "Rain Sensor", "Scope At Home", "Free Input", "Shutter 2 Open", "Shutter 2 Close"}
    ''' <summary>
    ''' Default labels for outputs 1 to 18, again with an unused element 0, so the 19 entries match
    ''' mOut(0..18).
    ''' </summary>
    Public DefOutputName() As String = {"", "Rotate CCW", "Rotate CW", "Shutter Open", "Shutter Close", "Telescope", "CCD", "Light", "FAN", "Relase 1", "Relase 2", "Relase 3", "Relase 4", "Shutter 2 Open", _
                        "Shutter 2 Close", "Shift", "Scope Sync", "Wind Sync", "Weather Protect"}

    Public CardType As CardIo.TCardTypes = CardIo.TCardTypes.stMiveViaUSBCard_v30


    ''' <summary>
    ''' Cached state of each input and output, indexed 1..13 and 1..18. CardInit clears both arrays
    ''' and CardState_Current rewrites them on every read while a card exists; the loops never fill
    ''' index 0.
    ''' </summary>
    Private mInp(13) As CheckState
    Private mOut(18) As CheckState

    ''' <summary>
    ''' These start as the same array objects as DefInputName and DefOutputName, not copies. Setting
    ''' InputName or OutputName therefore also changes the default arrays seen through the public
    ''' fields.
    ''' </summary>
    Private mInputName() As String = DefInputName
    Private mOutputName() As String = DefOutputName

    ''' <summary>
    ''' Role tables loaded from My.Settings. mInpRole(role) holds the physical input number (1..13)
    ''' that GetInput reads for that role. mOutRole(role) holds the board channel number that the
    ''' set and clear calls send for that role.
    ''' </summary>
    Private mInpRole(13) As CardIo.TInpRole
    Private mOutRole(18) As CardIo.TOutRole

    ''' <summary>
    ''' The board driver object is created with the class, but the configuration and polling members
    ''' expect CardOpen to have opened the device first.
    ''' </summary>
    Dim Card As DCMlib_3_0.DCMClass_3_0 = New DCMlib_3_0.DCMClass_3_0
    'Flaga, ktora pokazuje stan Card
    Private CardCounts = 0
    Private CardList(63)() As Byte
    ''' <summary>
    ''' Last packed digital word read from the board; each InpN and OutN property reads a single bit
    ''' of it.
    ''' </summary>
    Dim CardState As ULong = 0
    'Stan nowo odczytanej karty
    Private CardStateCurrent As ULong = 0
    'poprzedni stan karty wejsciowej
    Private CardStateOld As ULong = 0
    Private CardActionCurrent As CardIo.TAction
    Private CardActionOld As CardIo.TAction

    ''' <summary>
    ''' Dome_State is a cache written by the DomeState getter and read by DomeStateTxt, so the text
    ''' reflects the last DomeState evaluation.
    ''' </summary>
    Private Dome_State As CardIo.TDomeState = CardIo.TDomeState.DomeStop
    Private Dome_Command As CardIo.TDomeState = CardIo.TDomeState.DomeStop
    Private Dome_Command_Old As CardIo.TDomeState = CardIo.TDomeState.DomeStop

    ''' <summary>
    ''' The shutter state fields are caches written by Shutter_1_State and Shutter_2_State and read
    ''' by the matching StateTxt properties.
    ''' </summary>
    Private m_Shutter_1_State As CardIo.TShutterState = CardIo.TShutterState.ShutterStop
    Private m_Shutter_1_Command As CardIo.TShutterState = CardIo.TShutterState.ShutterStop
    Private m_Shutter_1_Command_Old As CardIo.TShutterState = CardIo.TShutterState.ShutterStop
    Private m_Shutter_2_State As CardIo.TShutterState = CardIo.TShutterState.ShutterStop
    Private m_Shutter_2_Command As CardIo.TShutterState = CardIo.TShutterState.ShutterStop
    Private m_Shutter_2_Command_Old As CardIo.TShutterState = CardIo.TShutterState.ShutterStop

    Private mOnOfAllState As CheckState = CheckState.Unchecked
    ''' <summary>
    ''' Last azimuth count produced by CardReadCounter; it is returned again when a board read
    ''' fails.
    ''' </summary>
    Dim m_CounterAz As Long = 0
    'Flaga, ktora helfi zapisac stan Az Encodera w karcie
    Dim mSavePosition As Boolean = True
    ''' <summary>
    ''' Last extended rotation counter read without error, used as the fallback value by
    ''' CardRotateCounter_Read.
    ''' </summary>
    Dim m_CardRotateCounter As Long = 0
    ''' <summary>
    ''' Power-failure flag updated only by the Input_PowerFailure getter and exposed as input 12
    ''' through Inp12. Input 12 therefore reflects the last call to that getter, not the last
    ''' digital read.
    ''' </summary>
    Dim m_PowerFailure = CheckState.Unchecked
    ''' <summary>
    ''' Shutter positions and full-open counts start from saved settings. The MaxValue fields can
    ''' grow at run time and are written back to My.Settings when a larger count is seen.
    ''' </summary>
    Dim m_shutter_1_counter As Long = My.Settings.Def_Shutter_1_Counter
    Dim m_shutter_2_counter As Long = My.Settings.Def_Shutter_2_Counter
    Dim m_shutter_1_Counter_MaxValue As Long = My.Settings.Def_Shutter_1_Counter_MaxValue
    Dim m_shutter_2_Counter_MaxValue As Long = My.Settings.Def_Shutter_2_Counter_MaxValue
    ''' <summary>
    ''' Opening angle at full count, used to scale a counter position into degrees.
    ''' </summary>
    Dim m_shutter_1_MaxOpening_Degree As Double = My.Settings.Def_Shutter_1_MaxOpening_Degree
    Dim m_shutter_2_MaxOpening_Degree As Double = My.Settings.Def_Shutter_2_MaxOpening_Degree


    ''' <summary>
    ''' Loads output labels indexed by output role. Roles 1..14 come from My.Settings, while Shift,
    ''' ScopeSync, WindSync and WeatherProtect get fixed text. The writes land in mOutputName, which
    ''' is the DefOutputName array itself.
    ''' </summary>
    Private Sub GetOutputNamesFromDefSettings()
        OutputName(CardIo.TOutRole.RotateCCW) = My.Settings.Def_Relays_Name_01
        OutputName(CardIo.TOutRole.RotateCW) = My.Settings.Def_Relays_Name_02
        OutputName(CardIo.TOutRole.Shutter_1_Open) = My.Settings.Def_Relays_Name_03
        OutputName(CardIo.TOutRole.Shutter_1_Close) = My.Settings.Def_Relays_Name_04
        OutputName(CardIo.TOutRole.TelescopeOnOff) = My.Settings.Def_Relays_Name_05
        OutputName(CardIo.TOutRole.CCDOnOff) = My.Settings.Def_Relays_Name_06
        OutputName(CardIo.TOutRole.LightOnOff) = My.Settings.Def_Relays_Name_07
        OutputName(CardIo.TOutRole.FanOnOff) = My.Settings.Def_Relays_Name_08
        OutputName(CardIo.TOutRole.Rel1) = My.Settings.Def_Relays_Name_09
        OutputName(CardIo.TOutRole.Rel2) = My.Settings.Def_Relays_Name_10
        OutputName(CardIo.TOutRole.Rel3) = My.Settings.Def_Relays_Name_11
        OutputName(CardIo.TOutRole.Rel4) = My.Settings.Def_Relays_Name_12
        OutputName(CardIo.TOutRole.Shutter_2_Open) = My.Settings.Def_Relays_Name_13
        OutputName(CardIo.TOutRole.Shutter_2_Close) = My.Settings.Def_Relays_Name_14
        OutputName(CardIo.TOutRole.Shift) = "Shift"
        OutputName(CardIo.TOutRole.ScopeSync) = "Scope Sync"
        OutputName(CardIo.TOutRole.WindSync) = "Wind Sync"
        OutputName(CardIo.TOutRole.WeatherProtect) = "Weather Protect"
    End Sub

    ''' <summary>
    ''' Only the seven roles below take names from settings. Power failure, the weather sensors,
    ''' scope home and the free input keep the labels from DefInputName.
    ''' </summary>
    Private Sub GetInputNamesFromDefSettings()
        InputName(CardIo.TInpRole.AzCounter) = My.Settings.Def_Sensor_Name_01
        InputName(CardIo.TInpRole.RotateCCW) = My.Settings.Def_Sensor_Name_02
        InputName(CardIo.TInpRole.AtHome) = My.Settings.Def_Sensor_Name_03
        InputName(CardIo.TInpRole.Shutter_1_Open) = My.Settings.Def_Sensor_Name_04
        InputName(CardIo.TInpRole.Shutter_1_Close) = My.Settings.Def_Sensor_Name_05
        InputName(CardIo.TInpRole.Shutter_2_Open) = My.Settings.Def_Sensor_Name_06
        InputName(CardIo.TInpRole.Shutter_2_Close) = My.Settings.Def_Sensor_Name_07
    End Sub

    ''' <summary>
    ''' Maps each output role to a board channel number. Settings supply roles 1..14, and the four
    ''' extra roles are pinned to channels 29 to 32, which CardSetDigitalChannel and
    ''' CardClearDigitalChannel send unchanged.
    ''' </summary>
    Private Sub GetOutRoleFromDefSettings()
        OutRole(CardIo.TOutRole.RotateCCW) = My.Settings.Def_Relays_Role_Number_01_Rotation_CCW
        OutRole(CardIo.TOutRole.RotateCW) = My.Settings.Def_Relays_Role_Number_02_Rotation_CW
        OutRole(CardIo.TOutRole.Shutter_1_Open) = My.Settings.Def_Relays_Role_Number_03_Shutter_1_Open
        OutRole(CardIo.TOutRole.Shutter_1_Close) = My.Settings.Def_Relays_Role_Number_04_Shutter_1_Close
        OutRole(CardIo.TOutRole.TelescopeOnOff) = My.Settings.Def_Relays_Role_Number_05_Scope_On_Off
        OutRole(CardIo.TOutRole.CCDOnOff) = My.Settings.Def_Relays_Role_Number_06_CCD_On_Off
        OutRole(CardIo.TOutRole.LightOnOff) = My.Settings.Def_Relays_Role_Number_07_Light_On_Off
        OutRole(CardIo.TOutRole.FanOnOff) = My.Settings.Def_Relays_Role_Number_08_Fan_On_Off
        OutRole(CardIo.TOutRole.Rel1) = My.Settings.Def_Relays_Role_Number_09_REL1
        OutRole(CardIo.TOutRole.Rel2) = My.Settings.Def_Relays_Role_Number_10_REL2
        OutRole(CardIo.TOutRole.Rel3) = My.Settings.Def_Relays_Role_Number_11_REL3
        OutRole(CardIo.TOutRole.Rel4) = My.Settings.Def_Relays_Role_Number_12_REL4
        OutRole(CardIo.TOutRole.Shutter_2_Open) = My.Settings.Def_Relays_Role_Number_13_Shutter2_Open
        OutRole(CardIo.TOutRole.Shutter_2_Close) = My.Settings.Def_Relays_Role_Number_14_Shutter2_Close
        OutRole(CardIo.TOutRole.Shift) = 29
        OutRole(CardIo.TOutRole.ScopeSync) = 30
        OutRole(CardIo.TOutRole.WindSync) = 31
        OutRole(CardIo.TOutRole.WeatherProtect) = 32
    End Sub

    ''' <summary>
    ''' Maps each input role to the physical input number (1..13) that GetInput reads. A role left
    ''' at 0 matches no Case in GetInput and so reads as Unchecked.
    ''' </summary>
    Private Sub GetInputRoleFromDefSettings()
        InpRole(CardIo.TInpRole.AzCounter) = My.Settings.Def_Sensor_Role_Number_01_Az_Counter
        InpRole(CardIo.TInpRole.RotateCCW) = My.Settings.Def_Sensor_Role_Number_02_Rotate_CCW
        InpRole(CardIo.TInpRole.AtHome) = My.Settings.Def_Sensor_Role_Number_03_Home
        InpRole(CardIo.TInpRole.Shutter_1_Open) = My.Settings.Def_Sensor_Role_Number_04_Shutter_1_Open
        InpRole(CardIo.TInpRole.Shutter_1_Close) = My.Settings.Def_Sensor_Role_Number_05_Shutter_1_Close
        InpRole(CardIo.TInpRole.Shutter_2_Open) = My.Settings.Def_Sensor_Role_Number_06_Shutter_2_Open
        InpRole(CardIo.TInpRole.Shutter_2_Close) = My.Settings.Def_Sensor_Role_Number_07_Shutter_2_Close
        InpRole(CardIo.TInpRole.ScopeAthome) = My.Settings.Def_Sensor_Role_Number_08_Scope_At_Home
        InpRole(CardIo.TInpRole.RainSensor) = My.Settings.Def_Sensor_Role_Number_09_Rain_Sensor
        InpRole(CardIo.TInpRole.CloudSensor) = My.Settings.Def_Sensor_Role_Number_10_Cloud_Sensor
        InpRole(CardIo.TInpRole.ObservatorySafe) = My.Settings.Def_Sensor_Role_Number_11_Observatory_Safe
        InpRole(CardIo.TInpRole.PowerFailure) = My.Settings.Def_Sensor_Role_Number_12_Power_Failure
        InpRole(CardIo.TInpRole.FreeInput) = My.Settings.Def_Sensor_Role_Number_13_Free_Input
    End Sub

    ''' <summary>
    ''' Clears the caches, reloads roles and names, then opens the device if none is open yet. The
    ''' open call leaves its status in myDome.CardError.ErrorNum, and CardCounts becomes 1 only when
    ''' that status is 0. The returned value is CardCounts: 1 means opened, 0 means not.
    ''' </summary>
    Private Function CardInit()
        Dim j As Integer
        Dim i As Integer
        For j = 1 To 13
            Inp(j) = CheckState.Unchecked
        Next j
        For i = 1 To 18
            Out(i) = CheckState.Unchecked
        Next

        GetInputRoleFromDefSettings()
        GetOutRoleFromDefSettings()
        GetOutputNamesFromDefSettings()
        GetInputNamesFromDefSettings()

        ' When called from CardOpen this test always passes, since CardOpen calls CardInit only
        ' while CardCounts is 0.
        If CardCounts = 0 Then
            Card.OpenDevice(myDome.CardError.ErrorNum)
        End If
        ' A nonzero error code here leaves CardCounts at 0, which CardOpen turns into error code
        ' &H64.
        If (myDome.CardError.ErrorNum = 0) Then CardCounts = 1
        CardInit = CardCounts
    End Function

    ''' <summary>
    ''' Opens and configures the board; call it before the polling and command members. It pushes
    ''' azimuth limits, pulses per turn, stop pause, home position, shutter configuration and close
    ''' order, thermostats, debounce times, auto-close pause and battery thresholds. It then reads
    ''' back the auto-close event flags, sets home sensor polarity, stops motion and sets up
    ''' low-level logging. It returns CardCounts, and on failure it sets ErrorNum to &amp;H64 (100),
    ''' which CardCriticalErrors counts as critical.
    ''' </summary>
    Function CardOpen()
        Dim mPermanentSettingPauseTime As Integer
        Dim Position As UInt32
        Dim i As Integer

        ' The device is opened only if not already open. A repeated CardOpen call skips opening
        ' but still reconfigures the board.
        If (CardCounts = 0) Then CardInit()
        If CardCounts > 0 Then
            ' Configuration runs only if no error code is pending, whether it came from this open
            ' or from an earlier call.
            If myDome.CardError.ErrorNum = 0 Then
                'Ustawienie konfiguracji karty
                Card.SetCounterMaxExt(My.Settings.Def_DomeAzCounter_Max, myDome.CardError.ErrorNum)
                Card.SetCounterMinExt(My.Settings.Def_DomeAzCounter_Min, myDome.CardError.ErrorNum)
                Card.SetImpPerTurn(My.Settings.Def_DomeAzCounterFor360, myDome.CardError.ErrorNum)
                Card.SetStopTime(My.Settings.Def_DomeStopPause, myDome.CardError.ErrorNum)
                ' Converts the home angle in degrees into a counter position measured back from a
                ' full turn. Example: with 1000 pulses per 360° and home at 90°, 90 / 0.36 = 250,
                ' so Position = 1000 - 250 = 750. Home at 0° gives 1000. The Double result is
                ' converted to UInt32 on assignment.
                Position = My.Settings.Def_DomeAzCounterFor360 - ((My.Settings.Def_DomeHomePosition) / (360.0 / My.Settings.Def_DomeAzCounterFor360))
                Card.SetHomeSensorPosition(Position, myDome.CardError.ErrorNum)

                ' The assigned value is ignored: the Shutters_Config setter builds its byte from
                ' My.Settings and sends that to the board.
                Shutters_Config = 0
                Shutters_Set_Auto_Close_Order()

                Thermostats_Set_Settings_In_Card()

                CardSetDebounceTime_Counter(My.Settings.Def_DebounceTime_Counter)
                CardSetDebounceTime_Sensors(My.Settings.Def_DebounceTime_Sensors)
                ' The auto-close pause is five times the power-fail counter limit from settings;
                ' for example, a limit of 12 gives 60.
                mPermanentSettingPauseTime = 5 * My.Settings.Def_GoToPowerFail_Counter_Max
                Card.SetAutoCloseTime(mPermanentSettingPauseTime, myDome.CardError.ErrorNum)

                ' These assignments go straight to the board through the threshold property
                ' setters; nothing is cached in this class.
                Low_Battery_Treshold_Dome = My.Settings.Def_Low_Battery_Treshold_Dome
                Low_Battery_Treshold_Shutter = My.Settings.Def_Low_Battery_Treshold_Shutter

                ' Reading this property fetches the auto-close event bits from the board. As a
                ' side effect, it sets the matching My.Settings flags to True for each set bit,
                ' and it never clears a flag.
                i = Me.Shutter_AutoClose_Events
                ' Home sensor polarity sent as 1 when Def_Card_NegHomeSensor is set, otherwise 0.
                If My.Settings.Def_Card_NegHomeSensor = True Then
                    Card.NegHomeSensorActiveState(1, myDome.CardError.ErrorNum)
                Else
                    Card.NegHomeSensorActiveState(0, myDome.CardError.ErrorNum)
                End If

                ' Motion is stopped once the configuration has been sent.
                Card.Stop(myDome.CardError.ErrorNum)

                ' The low-level driver log path is resolved through myDome.log from a default full
                ' path and a bare file name; logging is switched on or off from settings.
                Card.LoggingPath = myDome.log.GetLogFileName("c:\MiveVia\MiveViaUSBCard_LowLevel_Log.txt", "MiveViaUSBCard_LowLevel_Log.txt")
                Card.LoggingEnable = My.Settings.Def_Log_Enable
            End If
        Else
            ' Reached when CardInit did not open the board; the block below then records error
            ' &H64.
            CardCounts = 0
        End If

        ' Any failure to open leaves error code &H64 (100), so CardExists reports False until a
        ' later open succeeds and the code changes.
        If CardCounts = 0 Then
            myDome.CardError.ErrorNum = &H64
        End If

        CardOpen = CardCounts
    End Function

    ''' <summary>
    ''' Closes the device unless no card is open or the last error code is &amp;H14. In every case
    ''' it marks the card as closed, so the next CardOpen reopens it.
    ''' </summary>
    Public Sub CardClose()
        If ((CardCounts > 0) And (myDome.CardError.ErrorNum <> &H14)) Then Card.CloseDevice(myDome.CardError.ErrorNum)
        CardCounts = 0
    End Sub

    ''' <summary>
    ''' Returns the cached state of the physical input assigned to a role: InpRole(i) picks which of
    ''' Inp1..Inp13 is read. Example: if the AtHome role maps to input 3, this returns Inp3, which
    ''' is bit 13 of CardState. Role numbers outside 1..13 fall through the Select and yield the
    ''' default, CheckState.Unchecked.
    ''' </summary>
    Private ReadOnly Property GetInput(ByVal i As CardIo.TInpRole) As CheckState
        Get
            Select Case InpRole(i)
                Case 1
                    GetInput = Inp1
                Case 2
                    GetInput = Inp2
                Case 3
                    GetInput = Inp3
                Case 4
                    GetInput = Inp4
                Case 5
                    GetInput = Inp5
                Case 6
                    GetInput = Inp6
                Case 7
                    GetInput = Inp7
                Case 8
                    GetInput = Inp8
                Case 9
                    GetInput = Inp9
                Case 10
                    GetInput = Inp10
                Case 11
                    GetInput = Inp11
                Case 12
                    GetInput = Inp12
                Case 13
                    GetInput = Inp13
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Unlike GetInput, the index selects the output property directly with no role lookup, so
    ''' GetOutput(5) is always Out5, which is bit 7 of CardState. Values outside 1..18 give
    ''' Unchecked.
    ''' </summary>
    Private ReadOnly Property GetOutput(ByVal i As CardIo.TOutRole) As CheckState
        Get
            Select Case i
                Case 1
                    GetOutput = Out1
                Case 2
                    GetOutput = Out2
                Case 3
                    GetOutput = Out3
                Case 4
                    GetOutput = Out4
                Case 5
                    GetOutput = Out5
                Case 6
                    GetOutput = Out6
                Case 7
                    GetOutput = Out7
                Case 8
                    GetOutput = Out8
                Case 9
                    GetOutput = Out9
                Case 10
                    GetOutput = Out10
                Case 11
                    GetOutput = Out11
                Case 12
                    GetOutput = Out12
                Case 13
                    GetOutput = Out13
                Case 14
                    GetOutput = Out14
                Case 15
                    GetOutput = Out15
                Case 16
                    GetOutput = Out16
                Case 17
                    GetOutput = Out17
                Case 18
                    GetOutput = Out18
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Board channel for an output role, taken from the OutRole table loaded from settings.
    ''' </summary>
    Private Function OutRoleToOutput(ByVal i As CardIo.TOutRole) As CardIo.TOutRole
        OutRoleToOutput = OutRole(i)
    End Function

    ''' <summary>
    ''' Each InpN and OutN property decodes one fixed bit of the word in CardState. The positions
    ''' are not in order (input 1 is bit 12, input 6 is bit 26, output 5 is bit 7), so keep the
    ''' numbers exactly as written when editing. Example: CardState = &amp;H1000 has only bit 12
    ''' set, so Inp1 is Checked and every other bit-based input and output reads Unchecked.
    ''' </summary>
    Private ReadOnly Property Inp1() As CheckState
        Get
            Inp1 = getBit(CardState, 12)
        End Get
    End Property

    ''' <summary>
    ''' Input 2 has no bit in the packed word and always reads Unchecked.
    ''' </summary>
    Private ReadOnly Property Inp2() As CheckState
        Get
            Inp2 = CheckState.Unchecked
        End Get
    End Property

    Private ReadOnly Property Inp3() As CheckState
        Get
            Inp3 = getBit(CardState, 13)
        End Get
    End Property

    Private ReadOnly Property Inp4() As CheckState
        Get
            Inp4 = getBit(CardState, 14)
        End Get
    End Property

    Private ReadOnly Property Inp5() As CheckState
        Get
            Inp5 = getBit(CardState, 15)
        End Get
    End Property

    Private ReadOnly Property Inp6() As CheckState
        Get
            Inp6 = getBit(CardState, 26)
        End Get
    End Property

    Private ReadOnly Property Inp7() As CheckState
        Get
            Inp7 = getBit(CardState, 27)
        End Get
    End Property

    Private ReadOnly Property Inp8() As CheckState
        Get
            Inp8 = getBit(CardState, 17)
        End Get
    End Property

    ''' <summary>
    ''' Input 9 is bit 32, in the upper half of the 64-bit word, which getBit reaches because it
    ''' expands all eight bytes.
    ''' </summary>
    Private ReadOnly Property Inp9() As CheckState
        Get
            Inp9 = getBit(CardState, 32)
        End Get
    End Property

    Private ReadOnly Property Inp10() As CheckState
        Get
            Inp10 = getBit(CardState, 19)
        End Get
    End Property

    Private ReadOnly Property Inp11() As CheckState
        Get
            Inp11 = getBit(CardState, 18)
        End Get
    End Property

    ''' <summary>
    ''' Input 12 comes from m_PowerFailure, set by Input_PowerFailure, rather than from CardState.
    ''' </summary>
    Private ReadOnly Property Inp12() As CheckState
        Get
            Inp12 = m_PowerFailure
        End Get
    End Property

    Private ReadOnly Property Inp13() As CheckState
        Get
            Inp13 = getBit(CardState, 16)
        End Get
    End Property

    ''' <summary>
    ''' Outputs 1 to 4 are bits 0 to 3, and outputs 5 to 8 use bits 7 down to 4 in reverse order.
    ''' </summary>
    Private ReadOnly Property Out1() As CheckState
        Get
            Out1 = getBit(CardState, 0)
        End Get
    End Property

    Private ReadOnly Property Out2() As CheckState
        Get
            Out2 = getBit(CardState, 1)
        End Get
    End Property

    Private ReadOnly Property Out3() As CheckState
        Get
            Out3 = getBit(CardState, 2)
        End Get
    End Property

    Private ReadOnly Property Out4() As CheckState
        Get
            Out4 = getBit(CardState, 3)
        End Get
    End Property

    Private ReadOnly Property Out5() As CheckState
        Get
            Out5 = getBit(CardState, 7)
        End Get
    End Property

    Private ReadOnly Property Out6() As CheckState
        Get
            Out6 = getBit(CardState, 6)
        End Get
    End Property

    Private ReadOnly Property Out7() As CheckState
        Get
            Out7 = getBit(CardState, 5)
        End Get
    End Property

    Private ReadOnly Property Out8() As CheckState
        Get
            Out8 = getBit(CardState, 4)
        End Get
    End Property

    ''' <summary>
    ''' Outputs 9 to 14 take bits 20 to 25 in order, and outputs 15 to 18 take bits 28 to 31.
    ''' </summary>
    Private ReadOnly Property Out9() As CheckState
        Get
            Out9 = getBit(CardState, 20)
        End Get
    End Property

    Private ReadOnly Property Out10() As CheckState
        Get
            Out10 = getBit(CardState, 21)
        End Get
    End Property

    Private ReadOnly Property Out11() As CheckState
        Get
            Out11 = getBit(CardState, 22)
        End Get
    End Property

    Private ReadOnly Property Out12() As CheckState
        Get
            Out12 = getBit(CardState, 23)
        End Get
    End Property

    Private ReadOnly Property Out13() As CheckState
        Get
            Out13 = getBit(CardState, 24)
        End Get
    End Property

    Private ReadOnly Property Out14() As CheckState
        Get
            Out14 = getBit(CardState, 25)
        End Get
    End Property

    Private ReadOnly Property Out15() As CheckState
        Get
            Out15 = getBit(CardState, 28)
        End Get
    End Property

    Private ReadOnly Property Out16() As CheckState
        Get
            Out16 = getBit(CardState, 29)
        End Get
    End Property

    Private ReadOnly Property Out17() As CheckState
        Get
            Out17 = getBit(CardState, 30)
        End Get
    End Property

    Private ReadOnly Property Out18() As CheckState
        Get
            Out18 = getBit(CardState, 31)
        End Get
    End Property

    ''' <summary>
    ''' Reports the serial port the driver found, but only when CardCounts shows an open card;
    ''' otherwise it returns fixed text without a board call.
    ''' </summary>
    Public ReadOnly Property FTDIDeviceName() As String
        Get
            If (CardCounts > 0) Then
                FTDIDeviceName = "MiveVia USB Card ver. 2.0 at port: " + Card.GetPortCom(myDome.CardError.ErrorNum)
            Else
                FTDIDeviceName = "No FTDI Found"
            End If

        End Get
    End Property

    ''' <summary>
    ''' Cached input state indexed by the role value. Within this class it is written only by
    ''' CardInit (cleared) and CardState_Current (refreshed).
    ''' </summary>
    Public Property Inp(ByVal i As CardIo.TInpRole) As CheckState
        Get
            Inp = mInp(i)
        End Get
        Set(ByVal value As CheckState)
            mInp(i) = value
        End Set
    End Property

    ''' <summary>
    ''' Cached output state. The role-based getters such as DomeRotateCCW, and the change check in
    ''' setStateOutDigitalChannel, read this cache rather than the board.
    ''' </summary>
    Public Property Out(ByVal i As CardIo.TOutRole) As CheckState
        Get
            Out = mOut(i)
        End Get
        Set(ByVal value As CheckState)
            mOut(i) = value
        End Set
    End Property

    ''' <summary>
    ''' Labels are stored in the arrays shared with DefInputName and DefOutputName. Indexes outside
    ''' 0..13 for inputs or 0..18 for outputs raise an index error.
    ''' </summary>
    Public Property InputName(ByVal i As CardIo.TInpRole) As String
        Get
            InputName = mInputName(i)
        End Get
        Set(ByVal value As String)
            mInputName(i) = value
        End Set
    End Property

    Public Property OutputName(ByVal i As CardIo.TOutRole) As String
        Get
            OutputName = mOutputName(i)
        End Get
        Set(ByVal value As String)
            mOutputName(i) = value
        End Set
    End Property

    ''' <summary>
    ''' Input and output role tables; valid indexes run 0..13 and 0..18.
    ''' </summary>
    Public Property InpRole(ByVal i As CardIo.TInpRole) As CardIo.TInpRole
        Get
            InpRole = mInpRole(i)
        End Get
        Set(ByVal value As CardIo.TInpRole)
            mInpRole(i) = value
        End Set
    End Property

    Public Property OutRole(ByVal i As CardIo.TOutRole) As CardIo.TOutRole
        Get
            OutRole = mOutRole(i)
        End Get
        Set(ByVal value As CardIo.TOutRole)
            mOutRole(i) = value
        End Set
    End Property

    Public ReadOnly Property CardName()
        Get
            CardName = "MiveViaUSBCard v2.0"
        End Get
    End Property

    ''' <summary>
    ''' Public entry point that reloads all role numbers and labels from My.Settings without
    ''' touching the board or the cached states.
    ''' </summary>
    Public Sub SetInpOutRolesAndNamesFromDefSettings()
        GetInputRoleFromDefSettings()
        GetOutRoleFromDefSettings()
        GetOutputNamesFromDefSettings()
        GetInputNamesFromDefSettings()
    End Sub

    ''' <summary>
    ''' The text depends only on CardCounts, not on the last error code.
    ''' </summary>
    Public ReadOnly Property CardStateTxt() As String
        Get
            Select Case CardCounts
                Case 0
                    CardStateTxt = "MiveViaUSB Card ver. 2.0 not found"
                Case Else
                    CardStateTxt = "MiveViaUSB Card ver. 2.0 connected"
            End Select
        End Get
    End Property

    ''' <summary>
    ''' True when the last error code is 1, 2, 3 or 100 (&amp;H64, the code CardOpen sets when no
    ''' card opens). Any other code, including 0, counts as not critical.
    ''' </summary>
    Function CardCriticalErrors() As Boolean

        CardCriticalErrors = False

        If ((myDome.CardError.ErrorNum = 1) Or (myDome.CardError.ErrorNum = 2) Or (myDome.CardError.ErrorNum = 3) Or (myDome.CardError.ErrorNum = 100)) Then
            CardCriticalErrors = True
        End If

    End Function

    ''' <summary>
    ''' A card exists only when one is open and the last error code is not critical. While this is
    ''' False, CardState_Current reads nothing from the board.
    ''' </summary>
    ReadOnly Property CardExists() As Boolean
        Get
            CardExists = False
            If CardCounts > 0 Then
                CardExists = True
                If CardCriticalErrors() = True Then CardExists = False
            End If
        End Get
    End Property

    ''' <summary>
    ''' Byte-indexed wrappers over InputName and OutputName; the byte is converted to the role enum
    ''' on the call.
    ''' </summary>
    Public Property GetInputName(ByVal i As Byte) As String
        Get
            GetInputName = InputName(i)
        End Get
        Set(ByVal value As String)
            InputName(i) = value
        End Set
    End Property

    Public Property GetOutputName(ByVal i As Byte) As String
        Get
            GetOutputName = OutputName(i)
        End Get

        Set(ByVal value As String)
            OutputName(i) = value
        End Set
    End Property

    ''' <summary>
    ''' Returns bit BitNumber of a 64-bit value as a CheckState. BitConverter.GetBytes gives the
    ''' eight bytes of the Long, and BitArray numbers bits from bit 0 of the first byte, so on a
    ''' little-endian machine bit n is the n-th least significant bit. Example: value 5 (binary 101)
    ''' gives Checked for bits 0 and 2 and Unchecked for bit 1. When the length check fails, no
    ''' branch assigns and the default, Unchecked, is returned.
    ''' </summary>
    Public Shared Function getBit(ByVal value As Long, ByVal BitNumber As Integer) As CheckState
        Dim binaryArray As BitArray

        binaryArray = New BitArray(BitConverter.GetBytes(value))

        If binaryArray.Length >= BitNumber Then
            If binaryArray(BitNumber) = True Then
                getBit = CheckState.Checked
            Else
                getBit = CheckState.Unchecked
            End If
        End If
    End Function

    ''' <summary>
    ''' Previous state word kept for callers. CardState_Current falls back to it when a read fails
    ''' but never updates it itself, so callers must store it.
    ''' </summary>
    Public Property CardState_Old() As ULong
        Get
            CardState_Old = CardStateOld
        End Get
        Set(ByVal value As ULong)
            CardStateOld = value
        End Set
    End Property

    ''' <summary>
    ''' Refreshes the caches: it reads the packed digital word, then decodes outputs 1..18 and
    ''' inputs 1..13 into Out and Inp. On a read error it substitutes CardState_Old and pauses
    ''' through Pause_Soft(100) before decoding, so the caches show the previous word. When
    ''' CardExists is False it returns 0 and leaves Inp and Out untouched, although CardState itself
    ''' is zeroed.
    ''' </summary>
    Public ReadOnly Property CardState_Current() As ULong
        Get
            Dim i As Integer
            Dim j As Integer
            CardState = 0
            If CardExists Then
                CardState = Card.GetAllDigitalExt(myDome.CardError.ErrorNum)
                If (myDome.CardError.ErrorNum <> 0) Then
                    CardState = CardStateOld
                    Call Dome_TopLevel_Command.Pause_Soft(100)
                End If

                ' Outputs must be decoded here, because the role-based getters read only the
                ' cached Out array.
                For i = 1 To 18
                    Out(i) = GetOutput(i)
                Next i

                ' Inputs go through GetInput, so each Inp(j) holds the physical input that role j
                ' is mapped to in InpRole.
                For j = 1 To 13
                    Inp(j) = GetInput(j)
                Next j
            End If

            Return CardState
        End Get
    End Property

    ''' <summary>
    ''' The command fields are plain storage for callers. DomeState reads DomeCommand only to report
    ''' DomeRotateTo.
    ''' </summary>
    Public Property DomeCommand() As CardIo.TDomeState
        Get
            DomeCommand = Dome_Command
        End Get
        Set(ByVal value As CardIo.TDomeState)
            Dome_Command = CType(value, CardIo.TDomeState)
        End Set
    End Property

    Public Property DomeCommandOld() As CardIo.TDomeState
        Get
            DomeCommandOld = Dome_Command_Old
        End Get
        Set(ByVal value As CardIo.TDomeState)
            Dome_Command_Old = CType(value, CardIo.TDomeState)
        End Set
    End Property

    ''' <summary>
    ''' Builds the state from the cached outputs, with later checks overriding earlier ones:
    ''' DomeRotateTo from the command, then CCW, CW and Stop, and finally error code &amp;H70
    ''' forcing DomeOnStanBy. CCW, CW and Stop together cover every relay combination except both
    ''' relays on, so DomeRotateTo or DomeUnknown survives only in that case. Example: CW relay on,
    ''' CCW off and command DomeRotateTo give DomeRotateCW.
    ''' </summary>
    Public ReadOnly Property DomeState() As CardIo.TDomeState
        Get
            Dome_State = CardIo.TDomeState.DomeUnknown

            If DomeCommand = CardIo.TDomeState.DomeRotateTo Then Dome_State = CardIo.TDomeState.DomeRotateTo
            If DomeRotateCCW = CheckState.Checked Then Dome_State = CardIo.TDomeState.DomeRotateCCW
            If DomeRotateCW = CheckState.Checked Then Dome_State = CardIo.TDomeState.DomeRotateCW
            If DomeStop = CheckState.Checked Then Dome_State = CardIo.TDomeState.DomeStop
            If myDome.CardError.ErrorNum = &H70 Then Dome_State = CardIo.TDomeState.DomeOnStanBy

            DomeState = Dome_State
        End Get
    End Property

    ''' <summary>
    ''' Reads Dome_State as last set by DomeState, so DomeState should be read first. DomeUnknown,
    ''' and any state not listed, gives an empty string.
    ''' </summary>
    Public ReadOnly Property DomeStateTxt() As String
        Get
            DomeStateTxt = ""
            Select Case CType(Dome_State, CardIo.TDomeState)
                Case CardIo.TDomeState.DomeStop
                    DomeStateTxt = "Stop"
                Case CardIo.TDomeState.DomeRotateCW
                    DomeStateTxt = "Rotate CW"
                Case CardIo.TDomeState.DomeRotateCCW
                    DomeStateTxt = "Rotate CCW"
                Case CardIo.TDomeState.DomeRotateTo
                    DomeStateTxt = "Rotate To"
                Case CardIo.TDomeState.DomeOnStanBy
                    DomeStateTxt = "StandBy"
                Case CardIo.TDomeState.FindHome
                    DomeStateTxt = "FindHome"
                Case CardIo.TDomeState.CardError
                    DomeStateTxt = "Card Error"
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Hands the home search to the board; the outcome code lands in myDome.CardError.ErrorNum.
    ''' </summary>
    Public Sub FindHome()
        Card.FindHome(myDome.CardError.ErrorNum)
    End Sub

    ''' <summary>
    ''' Checked only when the cached CCW relay is on and the CW relay is off. The setter switches
    ''' the CCW relay through setStateOutDigitalChannel, which sends nothing if the cache already
    ''' matches.
    ''' </summary>
    Public Property DomeRotateCCW() As CheckState
        Get
            DomeRotateCCW = CheckState.Unchecked
            If Out(CardIo.TOutRole.RotateCCW) = CheckState.Checked And Out(CardIo.TOutRole.RotateCW) = CheckState.Unchecked Then DomeRotateCCW = CheckState.Checked
        End Get
        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.RotateCCW, value)
        End Set
    End Property

    Public Property DomeRotateCW() As CheckState
        Get
            DomeRotateCW = CheckState.Unchecked
            If Out(CardIo.TOutRole.RotateCW) = CheckState.Checked And Out(CardIo.TOutRole.RotateCCW) = CheckState.Unchecked Then DomeRotateCW = CheckState.Checked
        End Get
        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.RotateCW, value)
        End Set
    End Property

    ''' <summary>
    ''' Checked when both rotation relays are off. The setter ignores its value and always sends the
    ''' board Stop.
    ''' </summary>
    Public Property DomeStop() As CheckState
        Get
            DomeStop = CheckState.Unchecked
            If Out(CardIo.TOutRole.RotateCCW) = CheckState.Unchecked And Out(CardIo.TOutRole.RotateCW) = CheckState.Unchecked Then DomeStop = CheckState.Checked
        End Get
        Set(ByVal value As CheckState)
            Card.Stop(myDome.CardError.ErrorNum)
        End Set
    End Property

    ''' <summary>
    ''' Rotates by a relative count clamped to the 16-bit range the board takes: 70000 becomes 65535
    ''' and -5 becomes 0. Directions other than CW and CCW send nothing.
    ''' </summary>
    Public Sub DomeRotate(ByVal direction As CardIo.TDomeState, ByVal DeltaAzCounter As Int64)
        If DeltaAzCounter > 65535 Then DeltaAzCounter = 65535
        If DeltaAzCounter < 0 Then DeltaAzCounter = 0
        DeltaAzCounter = Convert.ToUInt16(DeltaAzCounter)
        Select Case direction
            Case CardIo.TDomeState.DomeRotateCW
                Card.CWRotation(DeltaAzCounter, myDome.CardError.ErrorNum)
            Case CardIo.TDomeState.DomeRotateCCW
                Card.CCWRotation(DeltaAzCounter, myDome.CardError.ErrorNum)
        End Select
    End Sub

    Public Property Shutter_1_Command() As CardIo.TShutterState
        Get
            Shutter_1_Command = m_Shutter_1_Command
        End Get
        Set(ByVal value As CardIo.TShutterState)
            m_Shutter_1_Command = CType(value, CardIo.TShutterState)
        End Set
    End Property

    Public Property Shutter_1_CommandOld() As CardIo.TShutterState
        Get
            Shutter_1_CommandOld = m_Shutter_1_Command_Old
        End Get
        Set(ByVal value As CardIo.TShutterState)
            m_Shutter_1_Command_Old = CType(value, CardIo.TShutterState)
        End Set
    End Property

    ''' <summary>
    ''' Later checks override earlier ones. Both relays off gives ShutterStop; the open limit input
    ''' overrides that; the closed limit input overrides open; and an active close or open relay
    ''' overrides the inputs. Example: open relay on and closed limit input on give
    ''' ShutterIsOpening. Both relays on with neither limit input active leaves ShutterUnknown.
    ''' </summary>
    Public ReadOnly Property Shutter_1_State() As CardIo.TShutterState
        Get
            m_Shutter_1_State = CardIo.TShutterState.ShutterUnknown

            If Not Shutter_1_Stop = CheckState.Unchecked Then m_Shutter_1_State = CardIo.TShutterState.ShutterStop
            If Not Inp(CardIo.TInpRole.Shutter_1_Open) = CheckState.Unchecked Then m_Shutter_1_State = CardIo.TShutterState.ShutterIsOpen
            If Not Inp(CardIo.TInpRole.Shutter_1_Close) = CheckState.Unchecked Then m_Shutter_1_State = CardIo.TShutterState.ShutterIsClose
            If Not Shutter_1_Close = CheckState.Unchecked Then m_Shutter_1_State = CardIo.TShutterState.ShutterIsClosing
            If Not Shutter_1_Open = CheckState.Unchecked Then m_Shutter_1_State = CardIo.TShutterState.ShutterIsOpening

            Shutter_1_State = m_Shutter_1_State
        End Get
    End Property

    ''' <summary>
    ''' Text for the state cached by the last Shutter_1_State read. ShutterUnknown, and any unlisted
    ''' state, gives "Shutter Error".
    ''' </summary>
    Public ReadOnly Property Shutter_1_StateTxt() As String
        Get
            Shutter_1_StateTxt = "Shutter Error"
            Select Case CType(m_Shutter_1_State, CardIo.TShutterState)
                Case CardIo.TShutterState.ShutterIsOpen
                    Shutter_1_StateTxt = "Open"
                Case CardIo.TShutterState.ShutterIsClose
                    Shutter_1_StateTxt = "Close"
                Case CardIo.TShutterState.ShutterStop
                    Shutter_1_StateTxt = "Stopped"
                Case CardIo.TShutterState.ShutterIsClosing
                    Shutter_1_StateTxt = "Closing Now"
                Case CardIo.TShutterState.ShutterIsOpening
                    Shutter_1_StateTxt = "Opening Now"
                Case CardIo.TShutterState.ShutterError
                    Shutter_1_StateTxt = "Shutter Error"
            End Select
            Shutter_1_StateTxt = Shutter_1_StateTxt
        End Get
    End Property

    ''' <summary>
    ''' The open relay counts as active only while the close relay is off. The setter switches just
    ''' the open relay and leaves the close relay as it is.
    ''' </summary>
    Public Property Shutter_1_Open() As CheckState
        Get
            Shutter_1_Open = CheckState.Unchecked
            If Out(CardIo.TOutRole.Shutter_1_Open) = CheckState.Checked And Out(CardIo.TOutRole.Shutter_1_Close) = CheckState.Unchecked Then Shutter_1_Open = CheckState.Checked
        End Get
        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.Shutter_1_Open, value)
        End Set
    End Property

    Public Property Shutter_1_Close() As CheckState
        Get
            Shutter_1_Close = CheckState.Unchecked
            If Out(CardIo.TOutRole.Shutter_1_Open) = CheckState.Unchecked And Out(CardIo.TOutRole.Shutter_1_Close) = CheckState.Checked Then Shutter_1_Close = CheckState.Checked
        End Get
        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.Shutter_1_Close, value)
        End Set
    End Property

    ''' <summary>
    ''' The setter ignores its value. It clears the close relay and then the open relay, each only
    ''' if the cache shows it on, and then sends the board Stop.
    ''' </summary>
    Public Property Shutter_1_Stop() As CheckState
        Get
            Shutter_1_Stop = CheckState.Unchecked
            If Out(CardIo.TOutRole.Shutter_1_Open) = CheckState.Unchecked And Out(CardIo.TOutRole.Shutter_1_Close) = CheckState.Unchecked Then Shutter_1_Stop = CheckState.Checked
        End Get
        Set(ByVal value As CheckState)
            ' Close is cleared before open, then Stop is sent regardless of whether either clear
            ' was sent.
            setStateOutDigitalChannel(CardIo.TOutRole.Shutter_1_Close, CheckState.Unchecked)
            setStateOutDigitalChannel(CardIo.TOutRole.Shutter_1_Open, CheckState.Unchecked)
            Card.Stop(myDome.CardError.ErrorNum)
        End Set
    End Property

    Public Property Shutter_2_Command() As CardIo.TShutterState
        Get
            Shutter_2_Command = m_Shutter_2_Command
        End Get
        Set(ByVal value As CardIo.TShutterState)
            m_Shutter_2_Command = CType(value, CardIo.TShutterState)
        End Set
    End Property

    Public Property Shutter_2_CommandOld() As CardIo.TShutterState
        Get
            Shutter_2_CommandOld = m_Shutter_2_Command_Old
        End Get
        Set(ByVal value As CardIo.TShutterState)
            m_Shutter_2_Command_Old = CType(value, CardIo.TShutterState)
        End Set
    End Property

    ''' <summary>
    ''' Same precedence as Shutter_1_State, using the second shutter's relays and limit inputs.
    ''' </summary>
    Public ReadOnly Property Shutter_2_State() As CardIo.TShutterState
        Get
            m_Shutter_2_State = CardIo.TShutterState.ShutterUnknown

            If Not Shutter_2_Stop = CheckState.Unchecked Then m_Shutter_2_State = CardIo.TShutterState.ShutterStop
            If Not Inp(CardIo.TInpRole.Shutter_2_Open) = CheckState.Unchecked Then m_Shutter_2_State = CardIo.TShutterState.ShutterIsOpen
            If Not Inp(CardIo.TInpRole.Shutter_2_Close) = CheckState.Unchecked Then m_Shutter_2_State = CardIo.TShutterState.ShutterIsClose
            If Not Shutter_2_Close = CheckState.Unchecked Then m_Shutter_2_State = CardIo.TShutterState.ShutterIsClosing
            If Not Shutter_2_Open = CheckState.Unchecked Then m_Shutter_2_State = CardIo.TShutterState.ShutterIsOpening

            Shutter_2_State = m_Shutter_2_State
        End Get
    End Property

    Public ReadOnly Property Shutter_2_StateTxt() As String
        Get
            Shutter_2_StateTxt = "Shutter Error"
            Select Case CType(m_Shutter_2_State, CardIo.TShutterState)
                Case CardIo.TShutterState.ShutterIsOpen
                    Shutter_2_StateTxt = "Open"
                Case CardIo.TShutterState.ShutterIsClose
                    Shutter_2_StateTxt = "Close"
                Case CardIo.TShutterState.ShutterStop
                    Shutter_2_StateTxt = "Stopped"
                Case CardIo.TShutterState.ShutterIsClosing
                    Shutter_2_StateTxt = "Closing Now"
                Case CardIo.TShutterState.ShutterIsOpening
                    Shutter_2_StateTxt = "Opening Now"
                Case CardIo.TShutterState.ShutterError
                    Shutter_2_StateTxt = "Shutter Error"
            End Select
            Shutter_2_StateTxt = Shutter_2_StateTxt
        End Get
    End Property

    Public Property Shutter_2_Open() As CheckState
        Get
            Shutter_2_Open = CheckState.Unchecked
            If Out(CardIo.TOutRole.Shutter_2_Open) = CheckState.Checked And Out(CardIo.TOutRole.Shutter_2_Close) = CheckState.Unchecked Then Shutter_2_Open = CheckState.Checked
        End Get
        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.Shutter_2_Open, value)
        End Set
    End Property

    Public Property Shutter_2_Close() As CheckState
        Get
            Shutter_2_Close = CheckState.Unchecked
            If Out(CardIo.TOutRole.Shutter_2_Open) = CheckState.Unchecked And Out(CardIo.TOutRole.Shutter_2_Close) = CheckState.Checked Then Shutter_2_Close = CheckState.Checked
        End Get
        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.Shutter_2_Close, value)
        End Set
    End Property

    ''' <summary>
    ''' Unlike Shutter_1_Stop, this setter clears both relays through CardClearDigitalChannel
    ''' without the cache check and sends no Stop.
    ''' </summary>
    Public Property Shutter_2_Stop() As CheckState
        Get
            Shutter_2_Stop = CheckState.Unchecked
            If Out(CardIo.TOutRole.Shutter_2_Open) = CheckState.Unchecked And Out(CardIo.TOutRole.Shutter_2_Close) = CheckState.Unchecked Then Shutter_2_Stop = CheckState.Checked
        End Get
        Set(ByVal value As CheckState)
            CardClearDigitalChannel(CardIo.TOutRole.Shutter_2_Open)
            CardClearDigitalChannel(CardIo.TOutRole.Shutter_2_Close)
        End Set
    End Property


    ''' <summary>
    ''' Each on/off property reports the cached state of its output role and switches that role
    ''' through setStateOutDigitalChannel. A set takes effect only when it differs from the last
    ''' decoded state.
    ''' </summary>
    Public Property TelescopeOnOff() As CheckState
        Get
            TelescopeOnOff = CheckState.Unchecked
            If Out(CardIo.TOutRole.TelescopeOnOff) = CheckState.Checked Then TelescopeOnOff = CheckState.Checked
        End Get
        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.TelescopeOnOff, value)
        End Set
    End Property

    Public Property CCDOnOff() As CheckState
        Get
            CCDOnOff = CheckState.Unchecked
            If Out(CardIo.TOutRole.CCDOnOff) = CheckState.Checked Then CCDOnOff = CheckState.Checked
        End Get
        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.CCDOnOff, value)
        End Set
    End Property

    Public Property LightOnOff() As CheckState
        Get
            LightOnOff = CheckState.Unchecked
            If Out(CardIo.TOutRole.LightOnOff) = CheckState.Checked Then LightOnOff = CheckState.Checked
        End Get
        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.LightOnOff, value)
        End Set
    End Property

    Public Property FanOnOff() As CheckState
        Get
            FanOnOff = CheckState.Unchecked
            If Out(CardIo.TOutRole.FanOnOff) = CheckState.Checked Then FanOnOff = CheckState.Checked
        End Get
        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.FanOnOff, value)
        End Set
    End Property


    Public Property REL1_OnOff() As CheckState
        Get
            REL1_OnOff = CheckState.Unchecked
            If Out(CardIo.TOutRole.Rel1) = CheckState.Checked Then REL1_OnOff = CheckState.Checked
        End Get
        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.Rel1, value)
        End Set
    End Property

    Public Property REL2_OnOff() As CheckState
        Get
            REL2_OnOff = CheckState.Unchecked
            If Out(CardIo.TOutRole.Rel2) = CheckState.Checked Then REL2_OnOff = CheckState.Checked
        End Get
        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.Rel2, value)
        End Set
    End Property

    Public Property REL3_OnOff() As CheckState
        Get
            REL3_OnOff = CheckState.Unchecked
            If Out(CardIo.TOutRole.Rel3) = CheckState.Checked Then REL3_OnOff = CheckState.Checked
        End Get
        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.Rel3, value)
        End Set
    End Property

    Public Property REL4_OnOff() As CheckState
        Get
            REL4_OnOff = CheckState.Unchecked
            If Out(CardIo.TOutRole.Rel4) = CheckState.Checked Then REL4_OnOff = CheckState.Checked
        End Get
        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.Rel4, value)
        End Set
    End Property

    ''' <summary>
    ''' Shift, ScopeSync, WindSync and WeatherProtect are sent on channels 29 to 32, as assigned in
    ''' GetOutRoleFromDefSettings.
    ''' </summary>
    Public Property Shift() As CheckState
        Get
            Shift = CheckState.Unchecked
            If Out(CardIo.TOutRole.Shift) = CheckState.Checked Then Shift = CheckState.Checked
        End Get
        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.Shift, value)
        End Set
    End Property

    Public Property ScopeSync() As CheckState
        Get
            ScopeSync = CheckState.Unchecked
            If Out(CardIo.TOutRole.ScopeSync) = CheckState.Checked Then ScopeSync = CheckState.Checked
        End Get
        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.ScopeSync, value)
        End Set
    End Property


    Public Property WindSync() As CheckState
        Get
            WindSync = CheckState.Unchecked
            If Out(CardIo.TOutRole.WindSync) = CheckState.Checked Then WindSync = CheckState.Checked
        End Get
        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.WindSync, value)
        End Set
    End Property

    Public Property WeatherProtect() As CheckState
        Get
            WeatherProtect = CheckState.Unchecked
            If Out(CardIo.TOutRole.WeatherProtect) = CheckState.Checked Then WeatherProtect = CheckState.Checked
        End Get
        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.WeatherProtect, value)
        End Set
    End Property

    ''' <summary>
    ''' Debounce times go straight to the board; CardOpen sets both from settings.
    ''' </summary>
    Public Sub CardSetDebounceTime_Counter(ByVal DebounceTime As Integer)
        Call Card.SetCounterDebounceTimeExt(DebounceTime, myDome.CardError.ErrorNum)
    End Sub

    Public Sub CardSetDebounceTime_Sensors(ByVal DebounceTime As Integer)
        Call Card.SetDebounceTimeInputs(DebounceTime, myDome.CardError.ErrorNum)
    End Sub

    Public Sub CardClearAllDigital()
        Call Card.ClearAllDigital(myDome.CardError.ErrorNum)
    End Sub

    ''' <summary>
    ''' The role is translated to a board channel through OutRole before sending, so the same role
    ''' can drive a different relay depending on settings.
    ''' </summary>
    Public Sub CardSetDigitalChannel(ByVal Channel As CardIo.TOutRole)
        Call Card.SetDigitalChannel(OutRoleToOutput(Channel), myDome.CardError.ErrorNum)
    End Sub


    Public Sub CardClearDigitalChannel(ByVal Channel As CardIo.TOutRole)
        Call Card.ClearDigitalChannel(OutRoleToOutput(Channel), myDome.CardError.ErrorNum)
    End Sub

    ''' <summary>
    ''' Sends a set or clear only when the requested state differs from the cached Out entry. A
    ''' stale cache can therefore skip a needed change or send a redundant one. Indeterminate
    ''' matches neither Case and sends nothing. The cache is not updated here; it changes on the
    ''' next CardState_Current read.
    ''' </summary>
    Public Sub setStateOutDigitalChannel(ByVal Channel As CardIo.TOutRole, ByVal state As CheckState)

        'Stan wyjscia channel
        If Out(Channel) <> state Then
            Select Case state
                Case CheckState.Checked
                    CardSetDigitalChannel(Channel)
                Case CheckState.Unchecked
                    CardClearDigitalChannel(Channel)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' The counter number is not passed on to the board.
    ''' </summary>
    Public Sub CardResetCounter(ByVal CounterNr As Integer)
        Call Card.ResetCounter(myDome.CardError.ErrorNum)
    End Sub

    Public ReadOnly Property CounterAz() As Long
        Get
            Return m_CounterAz
        End Get
    End Property

    ''' <summary>
    ''' Reads the azimuth counter; CounterNr and direction are not used. On error it returns the
    ''' last stored value and pauses through Pause_Soft(100). A negative count is wrapped by one
    ''' turn: with 1000 pulses per 360°, a reading of -10 becomes 990. The result is stored in
    ''' m_CounterAz for CounterAz.
    ''' </summary>
    Public Function CardReadCounter(ByVal CounterNr As Integer, ByVal direction As CardIo.TDomeState) As Integer
        CardReadCounter = Card.GetCounter(myDome.CardError.ErrorNum)
        If myDome.CardError.ErrorNum <> 0 Then
            CardReadCounter = m_CounterAz
            Call Dome_TopLevel_Command.Pause_Soft(100)
        End If
        If CardReadCounter < 0 Then
            CardReadCounter = My.Settings.Def_DomeAzCounterFor360 + CardReadCounter
        End If
        m_CounterAz = CardReadCounter
    End Function

    ''' <summary>
    ''' Plain flag for callers; nothing in this class sends it to the board.
    ''' </summary>
    Public Property OnOffAllState() As CheckState
        Get
            OnOffAllState = mOnOfAllState
        End Get
        Set(ByVal value As CheckState)
            mOnOfAllState = value
        End Set
    End Property

    ''' <summary>
    ''' Firmware and DLL version strings are fetched from the driver on every read.
    ''' </summary>
    Public ReadOnly Property CardVersionFirmware() As String
        Get
            CardVersionFirmware = Card.GetVersionFirmware(myDome.CardError.ErrorNum)
        End Get
    End Property

    Public ReadOnly Property CardVersionFirmwareRotary() As String
        Get
            CardVersionFirmwareRotary = Card.GetVersionFirmwareRotary(myDome.CardError.ErrorNum)
        End Get
    End Property

    Public ReadOnly Property CardVersionDll() As String
        Get
            CardVersionDll = Card.DllVersion
        End Get
    End Property

    Public Sub RestartUSBPort()
    End Sub

    ''' <summary>
    ''' The getter reads the board's auto-close event byte and sets the matching My.Settings flag to
    ''' True for each set bit, never clearing one. The setter ignores its argument and builds the
    ''' byte from the same flags: rain 1, cloud 2, no power 4, low shutter battery 8, PC link 16,
    ''' free input 32, low dome battery 64. Example: rain and no-power enabled give 1 + 4 = 5.
    ''' </summary>
    Public Property Shutter_AutoClose_Events() As Integer
        Get
            Dim byteValue As Byte
            byteValue = Card.GetAutoCloseEvents(myDome.CardError.ErrorNum)
            If getBit(byteValue, 0) = CheckState.Checked Then My.Settings.Def_Use_Card_Rain_Sensor = True
            If getBit(byteValue, 1) = CheckState.Checked Then My.Settings.Def_Use_Card_Cloud_Sensor = True
            If getBit(byteValue, 2) = CheckState.Checked Then My.Settings.Def_Use_Card_NoPower_Sensor = True
            If getBit(byteValue, 3) = CheckState.Checked Then My.Settings.Def_Use_Low_Shutter_Battery_Treshold = True
            If getBit(byteValue, 4) = CheckState.Checked Then My.Settings.Def_Use_Card_PCLink_Sensor = True
            If getBit(byteValue, 5) = CheckState.Checked Then My.Settings.Def_Use_Card_FreeInput_Sensor = True
            If getBit(byteValue, 6) = CheckState.Checked Then My.Settings.Def_Use_Low_Dome_Battery_Treshold = True
            Return byteValue
        End Get


        Set(ByVal value As Integer)
            ' The incoming value is discarded, so the byte always reflects the current settings.
            value = 0
            If My.Settings.Def_Use_Card_Rain_Sensor = True Then value += 1
            If My.Settings.Def_Use_Card_Cloud_Sensor = True Then value += 2
            If My.Settings.Def_Use_Card_NoPower_Sensor = True Then value += 4
            If My.Settings.Def_Use_Low_Shutter_Battery_Treshold = True Then value += 8
            If My.Settings.Def_Use_Card_PCLink_Sensor = True Then value += 16
            If My.Settings.Def_Use_Card_FreeInput_Sensor = True Then value += 32
            If My.Settings.Def_Use_Low_Dome_Battery_Treshold = True Then value += 64

            Call Card.SetAutoCloseEvents(value, myDome.CardError.ErrorNum)
        End Set
    End Property

    ''' <summary>
    ''' Position saving is switched only when the firmware text read from the board compares greater
    ''' than myDome.mNewFirmvareVersion. Otherwise the call changes nothing, and the getter keeps
    ''' returning the previous flag, which starts as True.
    ''' </summary>
    Public Property SavePosition() As Boolean
        Get
            SavePosition = mSavePosition
        End Get
        Set(ByVal value As Boolean)
            If CardVersionFirmware > myDome.mNewFirmvareVersion Then
                If value = True Then
                    Card.EnablePosSave(myDome.CardError.ErrorNum)
                    mSavePosition = True
                Else
                    Card.DisablePosSave(myDome.CardError.ErrorNum)
                    mSavePosition = False
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Reads the extended rotation counter. On success the value is also remembered; on error the
    ''' remembered value is returned after Pause_Soft(100). CardRotateCounter_Get returns that
    ''' remembered value without a board call.
    ''' </summary>
    Public ReadOnly Property CardRotateCounter_Read() As Long
        Get
            Dim counter As Long
            CardRotateCounter_Read = Card.GetCounterExt(myDome.CardError.ErrorNum)
            If myDome.CardError.ErrorNum = 0 Then
                counter = CardRotateCounter_Read
                m_CardRotateCounter = CardRotateCounter_Read
            Else
                counter = m_CardRotateCounter
                Call Dome_TopLevel_Command.Pause_Soft(100)
            End If
            Return counter
        End Get
    End Property

    Public ReadOnly Property CardRotateCounter_Get() As Long
        Get
            CardRotateCounter_Get = m_CardRotateCounter
        End Get
    End Property

    Public Sub CardRotateCounter_Reset()
        Call Card.ResetCounterExt(myDome.CardError.ErrorNum)
    End Sub

    Public ReadOnly Property ErrorNumStr() As String
        Get
            ErrorNumStr = Card.ErrorNum
        End Get
    End Property

    Public ReadOnly Property ErrorInfo()
        Get
            ErrorInfo = Card.ErrorInfo
        End Get
    End Property
    ''' <summary>
    ''' A board power state of 0 reads as Checked and 1 as Unchecked; any other value stays
    ''' Unchecked. Setting Checked leaves standby and setting Unchecked enters it.
    ''' </summary>
    Public Property PowerOnOff() As CheckState
        Get
            PowerOnOff = CheckState.Unchecked
            Select Case Card.GetPowerState(myDome.CardError.ErrorNum)
                Case 1
                    PowerOnOff = CheckState.Unchecked
                Case 0
                    PowerOnOff = CheckState.Checked
            End Select
        End Get
        Set(ByVal value As CheckState)
            Select Case value
                Case CheckState.Checked
                    Card.StandByOff(myDome.CardError.ErrorNum)
                Case CheckState.Unchecked
                    Card.StandByOn(myDome.CardError.ErrorNum)
            End Select
        End Set
    End Property

    ''' <summary>
    ''' Start and stop the driver's safe communication mode; this class keeps no state for it.
    ''' </summary>
    Public Sub SafeCommunication_Start()
        Card.StartSafeCommunication(myDome.CardError.ErrorNum)
    End Sub

    Public Sub SafeCommunication_Stop()
        Card.StopSafeCommunication(myDome.CardError.ErrorNum)
    End Sub

#Region "Multimeter"
    ReadOnly Property Multimeter_LinkStrength()
        Get
            Multimeter_LinkStrength = Card.GetLinkStrength(myDome.CardError.ErrorNum)
        End Get
    End Property

    ''' <summary>
    ''' Temperatures add a per-sensor offset from My.Settings to the raw board reading; humidity and
    ''' pressure are returned raw.
    ''' </summary>
    ReadOnly Property Multimeter_Temperature_In()
        Get
            Multimeter_Temperature_In = Card.GetTempIn(myDome.CardError.ErrorNum) + My.Settings.Def_Temp_Offset_In
        End Get
    End Property

    ReadOnly Property Multimeter_Temperature_Out()
        Get
            Multimeter_Temperature_Out = Card.GetTempOut(myDome.CardError.ErrorNum) + My.Settings.Def_Temp_Offset_Out
        End Get
    End Property

    ReadOnly Property Multimeter_Temperature_HumiditySensor()
        Get
            Multimeter_Temperature_HumiditySensor = Card.GetTempHum(myDome.CardError.ErrorNum) + My.Settings.Def_Temp_Offset_Humidity
        End Get
    End Property

    ReadOnly Property Multimeter_Humidity()
        Get
            Multimeter_Humidity = Card.GetHum(myDome.CardError.ErrorNum)
        End Get
    End Property

    ReadOnly Property Multimeter_Preassure()
        Get
            Multimeter_Preassure = Card.GetPressure(myDome.CardError.ErrorNum)
        End Get
    End Property

    ''' <summary>
    ''' The main-board readings use the GetMainAnalog calls, and the shutter readings use the
    ''' matching GetAnalog calls with the same channel numbers.
    ''' </summary>
    ReadOnly Property Multimeter_PowerSource12V_Internal_Main()
        Get
            Multimeter_PowerSource12V_Internal_Main = Card.GetMainAnalog2(myDome.CardError.ErrorNum)
        End Get
    End Property

    ReadOnly Property Multimeter_PowerSource12V_Internal_Shutter()
        Get
            Multimeter_PowerSource12V_Internal_Shutter = Card.GetAnalog2(myDome.CardError.ErrorNum)
        End Get
    End Property

    ReadOnly Property Multimeter_PowerSource12V_Battery_Main()
        Get
            Multimeter_PowerSource12V_Battery_Main = Card.GetMainAnalog1(myDome.CardError.ErrorNum)
        End Get
    End Property

    ReadOnly Property Multimeter_PowerSource12V_Battery_Shutter()
        Get
            Multimeter_PowerSource12V_Battery_Shutter = Card.GetAnalog1(myDome.CardError.ErrorNum)
        End Get
    End Property

    ''' <summary>
    ''' Queries the board for the mains state on each read, and any nonzero result becomes Checked.
    ''' It also stores the result in m_PowerFailure, which Inp12 reports on the next
    ''' CardState_Current.
    ''' </summary>
    Public ReadOnly Property Input_PowerFailure() As CheckState
        Get
            Dim havePowerFailure As Boolean
            havePowerFailure = CType(Card.Get230(myDome.CardError.ErrorNum), Boolean)
            If havePowerFailure = False Then
                m_PowerFailure = CheckState.Unchecked
            Else
                m_PowerFailure = CheckState.Checked
            End If
            Return CType(m_PowerFailure, CheckState)
        End Get
    End Property

    ''' <summary>
    ''' These sensor getters return cached, role-mapped inputs and are current only as of the last
    ''' CardState_Current.
    ''' </summary>
    Public ReadOnly Property Input_ObservatorySafe() As CheckState
        Get
            Return Inp(CardIo.TInpRole.ObservatorySafe)
        End Get
    End Property

    Public ReadOnly Property Input_RainSensor() As CheckState
        Get
            Input_RainSensor = Inp(CardIo.TInpRole.RainSensor)
        End Get
    End Property

    Public ReadOnly Property Input_CloudSensor() As CheckState
        Get
            Input_CloudSensor = Inp(CardIo.TInpRole.CloudSensor)
        End Get
    End Property

    Public ReadOnly Property Input_ScopeAtHomeSensor() As CheckState
        Get
            Return Inp(CardIo.TInpRole.ScopeAthome)
        End Get
    End Property

    Public ReadOnly Property Input_FreeInputSensor() As CheckState
        Get
            Return Inp(CardIo.TInpRole.FreeInput)
        End Get
    End Property

    ''' <summary>
    ''' The thresholds are not cached: every read and write goes to the board. The shutter threshold
    ''' uses the rotary calls and the dome threshold uses the main calls.
    ''' </summary>
    Public Property Low_Battery_Treshold_Shutter() As Single
        Get
            Return Card.GetLowVoltageRotary(myDome.CardError.ErrorNum)
        End Get
        Set(ByVal value As Single)
            Call Card.SetLowVoltageRotary(value, myDome.CardError.ErrorNum)
        End Set
    End Property

    Public Property Low_Battery_Treshold_Dome() As Single
        Get
            Return Card.GetLowVoltageMain(myDome.CardError.ErrorNum)
        End Get
        Set(ByVal value As Single)
            Call Card.SetLowVoltageMain(value, myDome.CardError.ErrorNum)
        End Set
    End Property
#End Region

#Region "Card Thermostate"

    ''' <summary>
    ''' Converts a relay name from settings, case-insensitively, into the board's thermostat relay
    ''' number. Unknown names such as "NONE" give 0. Example: "rel1" gives r_1, which is 2.
    ''' </summary>
    Public Function Thermostate_RelayName_To_RelayNumber(ByVal RelayName) As Byte

        Thermostate_RelayName_To_RelayNumber = 0
        Select Case RelayName.ToUpper
            Case "TELESCOPE" : Thermostate_RelayName_To_RelayNumber = Relays_Number_For_Thermostate.r_scope '6
            Case "CCD" : Thermostate_RelayName_To_RelayNumber = Relays_Number_For_Thermostate.r_ccd '7
            Case "LIGHT" : Thermostate_RelayName_To_RelayNumber = Relays_Number_For_Thermostate.r_light '10
            Case "FAN" : Thermostate_RelayName_To_RelayNumber = Relays_Number_For_Thermostate.r_fan '5
            Case "REL1" : Thermostate_RelayName_To_RelayNumber = Relays_Number_For_Thermostate.r_1
            Case "REL2" : Thermostate_RelayName_To_RelayNumber = Relays_Number_For_Thermostate.r_2
            Case "REL3" : Thermostate_RelayName_To_RelayNumber = Relays_Number_For_Thermostate.r_3
            Case "REL4" : Thermostate_RelayName_To_RelayNumber = Relays_Number_For_Thermostate.r_4
            Case "REL_SHUTTER_1_OPEN" : Thermostate_RelayName_To_RelayNumber = Relays_Number_For_Thermostate.r_open1
            Case "REL_SHUTTER_1_CLOSE" : Thermostate_RelayName_To_RelayNumber = Relays_Number_For_Thermostate.r_close1
            Case "REL_SHUTTER_2_OPEN" : Thermostate_RelayName_To_RelayNumber = Relays_Number_For_Thermostate.r_open2
            Case "REL_SHUTTER_2_CLOSE" : Thermostate_RelayName_To_RelayNumber = Relays_Number_For_Thermostate.r_close2
        End Select
    End Function

    ''' <summary>
    ''' Inverse of the function above: 0, or any unlisted number, gives "NONE", so every known name
    ''' survives a round trip through both functions.
    ''' </summary>
    Public Function Thermostate_RelayNumber_To_RelayName(ByVal ThermostateNumber) As String

        Thermostate_RelayNumber_To_RelayName = "NONE"
        Select Case ThermostateNumber
            Case Relays_Number_For_Thermostate.r_scope : Thermostate_RelayNumber_To_RelayName = "TELESCOPE" '6
            Case Relays_Number_For_Thermostate.r_ccd : Thermostate_RelayNumber_To_RelayName = "CCD" '7
            Case Relays_Number_For_Thermostate.r_light : Thermostate_RelayNumber_To_RelayName = "LIGHT" '10
            Case Relays_Number_For_Thermostate.r_fan : Thermostate_RelayNumber_To_RelayName = "FAN" '5
            Case Relays_Number_For_Thermostate.r_1 : Thermostate_RelayNumber_To_RelayName = "REL1"
            Case Relays_Number_For_Thermostate.r_2 : Thermostate_RelayNumber_To_RelayName = "REL2"
            Case Relays_Number_For_Thermostate.r_3 : Thermostate_RelayNumber_To_RelayName = "REL3"
            Case Relays_Number_For_Thermostate.r_4 : Thermostate_RelayNumber_To_RelayName = "REL4"
            Case Relays_Number_For_Thermostate.r_open1 : Thermostate_RelayNumber_To_RelayName = "REL_SHUTTER_1_OPEN"
            Case Relays_Number_For_Thermostate.r_close1 : Thermostate_RelayNumber_To_RelayName = "REL_SHUTTER_1_CLOSE"
            Case Relays_Number_For_Thermostate.r_open2 : Thermostate_RelayNumber_To_RelayName = "REL_SHUTTER_2_OPEN"
            Case Relays_Number_For_Thermostate.r_close2 : Thermostate_RelayNumber_To_RelayName = "REL_SHUTTER_2_CLOSE"
        End Select
    End Function

    ''' <summary>
    ''' Converts board mode 0, 1 or 2 to the text kept in settings; other values give "None".
    ''' Thermostate_HeatingMode_To_Mode reverses it, so "Lower" round-trips to 1 and "Biger" to 2.
    ''' </summary>
    Public Function Thermostate_Mode_To_HeatingMode(ByVal mode) As String

        Thermostate_Mode_To_HeatingMode = "None"
        Select Case mode
            Case 0 : Thermostate_Mode_To_HeatingMode = "None"
            Case 1 : Thermostate_Mode_To_HeatingMode = "Lower"
            Case 2 : Thermostate_Mode_To_HeatingMode = "Biger"
        End Select
    End Function


    Public Function Thermostate_HeatingMode_To_Mode(ByVal CstrMode As String) As Byte

        Thermostate_HeatingMode_To_Mode = 0
        Select Case CstrMode.ToUpper
            Case "LOWER" : Thermostate_HeatingMode_To_Mode = 1
            Case "BIGER" : Thermostate_HeatingMode_To_Mode = 2
            Case "NONE" : Thermostate_HeatingMode_To_Mode = 0
        End Select
    End Function


    ''' <summary>
    ''' Pulls threshold, two relay outputs, mode and hysteresis for the three thermostats (In, Out,
    ''' Hum) from the board into My.Settings, converting relay numbers and modes to text.
    ''' </summary>
    Public Sub Thermostats_Get_Settings_From_Card()
        My.Settings.Def_Temp_In_Treshold = Card.GetTherm1Val(myDome.CardError.ErrorNum)
        My.Settings.Def_Temp_Out_Treshold = Card.GetTherm2Val(myDome.CardError.ErrorNum)
        My.Settings.Def_Temp_Hum_Treshold = Card.GetTherm3Val(myDome.CardError.ErrorNum)

        My.Settings.Def_Temp_In_ActiveRelay1 = Thermostate_RelayNumber_To_RelayName(Card.GetTherm1Out1(myDome.CardError.ErrorNum))
        My.Settings.Def_Temp_Out_ActiveRelay1 = Thermostate_RelayNumber_To_RelayName(Card.GetTherm2Out1(myDome.CardError.ErrorNum))
        My.Settings.Def_Temp_Hum_ActiveRelay1 = Thermostate_RelayNumber_To_RelayName(Card.GetTherm3Out1(myDome.CardError.ErrorNum))
        My.Settings.Def_Temp_In_ActiveRelay2 = Thermostate_RelayNumber_To_RelayName(Card.GetTherm1Out2(myDome.CardError.ErrorNum))
        My.Settings.Def_Temp_Out_ActiveRelay2 = Thermostate_RelayNumber_To_RelayName(Card.GetTherm2Out2(myDome.CardError.ErrorNum))
        My.Settings.Def_Temp_Hum_ActiveRelay2 = Thermostate_RelayNumber_To_RelayName(Card.GetTherm3Out2(myDome.CardError.ErrorNum))

        My.Settings.Def_Temp_In_Active_If_Biger_Lower = Thermostate_Mode_To_HeatingMode(Card.GetTherm1Mode(myDome.CardError.ErrorNum))
        My.Settings.Def_Temp_Out_Active_If_Biger_Lower = Thermostate_Mode_To_HeatingMode(Card.GetTherm2Mode(myDome.CardError.ErrorNum))
        My.Settings.Def_Temp_Hum_Active_If_Biger_Lower = Thermostate_Mode_To_HeatingMode(Card.GetTherm3Mode(myDome.CardError.ErrorNum))

        My.Settings.Def_Temp_In_Hist = Card.GetTherm1Hist(myDome.CardError.ErrorNum)
        My.Settings.Def_Temp_Out_Hist = Card.GetTherm2Hist(myDome.CardError.ErrorNum)
        My.Settings.Def_Temp_Hum_Hist = Card.GetTherm3Hist(myDome.CardError.ErrorNum)

    End Sub

    ''' <summary>
    ''' Pushes the same settings back to the board, converting text back to numbers; CardOpen calls
    ''' this during configuration.
    ''' </summary>
    Public Sub Thermostats_Set_Settings_In_Card()

        Card.SetTherm1Val(My.Settings.Def_Temp_In_Treshold, myDome.CardError.ErrorNum)
        Card.SetTherm2Val(My.Settings.Def_Temp_Out_Treshold, myDome.CardError.ErrorNum)
        Card.SetTherm3Val(My.Settings.Def_Temp_Hum_Treshold, myDome.CardError.ErrorNum)
        Card.SetTherm1Out1(Thermostate_RelayName_To_RelayNumber(My.Settings.Def_Temp_In_ActiveRelay1), myDome.CardError.ErrorNum)
        Card.SetTherm2Out1(Thermostate_RelayName_To_RelayNumber(My.Settings.Def_Temp_Out_ActiveRelay1), myDome.CardError.ErrorNum)
        Card.SetTherm3Out1(Thermostate_RelayName_To_RelayNumber(My.Settings.Def_Temp_Hum_ActiveRelay1), myDome.CardError.ErrorNum)
        Card.SetTherm1Out2(Thermostate_RelayName_To_RelayNumber(My.Settings.Def_Temp_In_ActiveRelay2), myDome.CardError.ErrorNum)
        Card.SetTherm2Out2(Thermostate_RelayName_To_RelayNumber(My.Settings.Def_Temp_Out_ActiveRelay2), myDome.CardError.ErrorNum)
        Card.SetTherm3Out2(Thermostate_RelayName_To_RelayNumber(My.Settings.Def_Temp_Hum_ActiveRelay2), myDome.CardError.ErrorNum)
        Card.SetTherm1Mode(Thermostate_HeatingMode_To_Mode(My.Settings.Def_Temp_In_Active_If_Biger_Lower), myDome.CardError.ErrorNum)
        Card.SetTherm2Mode(Thermostate_HeatingMode_To_Mode(My.Settings.Def_Temp_Out_Active_If_Biger_Lower), myDome.CardError.ErrorNum)
        Card.SetTherm3Mode(Thermostate_HeatingMode_To_Mode(My.Settings.Def_Temp_Hum_Active_If_Biger_Lower), myDome.CardError.ErrorNum)
        Card.SetTherm1Hist(My.Settings.Def_Temp_In_Hist, myDome.CardError.ErrorNum)
        Card.SetTherm2Hist(My.Settings.Def_Temp_Out_Hist, myDome.CardError.ErrorNum)
        Card.SetTherm3Hist(My.Settings.Def_Temp_Hum_Hist, myDome.CardError.ErrorNum)

    End Sub
#End Region

#Region "Shutters"

    ''' <summary>
    ''' With an encoder, the position comes from the board. Without one, it is estimated by adding
    ''' or subtracting 1 on every read while the shutter state is opening or closing, so the count
    ''' rate depends on how often this getter is polled. Example: polled 40 times while opening from
    ''' closed, the count reaches 40.
    ''' </summary>
    Public Property Shutter_1_Counter() As Long
        Get

            If My.Settings.Def_Shutter_1_Have_Encoder = True Then
                m_shutter_1_counter = Card.GetRotaryCounter1(myDome.CardError.ErrorNum)
            Else
                If Shutter_1_State = CardIo.TShutterState.ShutterIsOpening Then m_shutter_1_counter += 1
                If Shutter_1_State = CardIo.TShutterState.ShutterIsClosing Then m_shutter_1_counter -= 1
            End If

            ' A larger count becomes the new maximum and is saved to My.Settings, so the open
            ' position and the degree scale follow the largest count seen.
            If m_shutter_1_counter > m_shutter_1_Counter_MaxValue Then
                m_shutter_1_Counter_MaxValue = m_shutter_1_counter
                My.Settings.Def_Shutter_1_Counter_MaxValue = m_shutter_1_Counter_MaxValue
            End If

            'If shutter is closed, set counter to 0
            If Shutter_1_State = CardIo.TShutterState.ShutterIsClose Then
                m_shutter_1_counter = 0
                Call Card.ResetRotaryCounter1(myDome.CardError.ErrorNum)
            End If

            ' An active open limit pins the count to the maximum.
            If Shutter_1_State = CardIo.TShutterState.ShutterIsOpen Then
                m_shutter_1_counter = m_shutter_1_Counter_MaxValue
            End If

            Return m_shutter_1_counter
        End Get
        Set(ByVal value As Long)
            ' Setting 0 also resets the board encoder; any other value is held only in the field.
            m_shutter_1_counter = value
            If value = 0 Then Call Card.ResetRotaryCounter1(myDome.CardError.ErrorNum)
        End Set
    End Property

    Public Property Shutter_2_Counter() As Long
        Get

            If My.Settings.Def_Shutter_2_Have_Encoder = True Then
                m_shutter_2_counter = Card.GetRotaryCounter2(myDome.CardError.ErrorNum)
            Else
                If Shutter_2_State = CardIo.TShutterState.ShutterIsOpening Then m_shutter_2_counter += 1
                If Shutter_2_State = CardIo.TShutterState.ShutterIsClosing Then m_shutter_2_counter -= 1
            End If

            If m_shutter_2_counter > m_shutter_2_Counter_MaxValue Then
                m_shutter_2_Counter_MaxValue = m_shutter_2_counter
                My.Settings.Def_Shutter_2_Counter_MaxValue = m_shutter_2_Counter_MaxValue
            End If

            'If shutter is closed, set counter to 0
            If Shutter_2_State = CardIo.TShutterState.ShutterIsClose Then
                m_shutter_2_counter = 0
                Call Card.ResetRotaryCounter2(myDome.CardError.ErrorNum)
            End If

            If Shutter_2_State = CardIo.TShutterState.ShutterIsOpen Then
                m_shutter_2_counter = m_shutter_2_Counter_MaxValue
            End If

            Return m_shutter_2_counter
        End Get
        Set(ByVal value As Long)
            m_shutter_2_counter = value
            If value = 0 Then Call Card.ResetRotaryCounter2(myDome.CardError.ErrorNum)
        End Set
    End Property

    ''' <summary>
    ''' Last value computed by Shutter_1_Counter, returned without a board read or counting step.
    ''' </summary>
    Public ReadOnly Property Shutter_1_Counter_Get() As Long
        Get
            Return m_shutter_1_counter
        End Get
    End Property

    Public ReadOnly Property Shutter_2_Counter_Get() As Long
        Get
            Return m_shutter_2_counter
        End Get
    End Property

    ''' <summary>
    ''' A value of 0 is stored as 1, so this setter never leaves a zero divisor for the degree
    ''' calculation.
    ''' </summary>
    Public Property Shutter_1_Counter_MaxValue() As Long
        Get
            Return m_shutter_1_Counter_MaxValue
        End Get
        Set(ByVal value As Long)
            If value = 0 Then value = 1
            m_shutter_1_Counter_MaxValue = value
        End Set
    End Property

    Public Property Shutter_2_Counter_MaxValue() As Long
        Get
            Return m_shutter_2_Counter_MaxValue
        End Get
        Set(ByVal value As Long)
            If value = 0 Then value = 1
            m_shutter_2_Counter_MaxValue = value
        End Set
    End Property

    ''' <summary>
    ''' Scales the last count linearly: with a 90° full opening, a count of 50 out of 200 gives 90 ×
    ''' 0.25 = 22.5°. A maximum of 0, which can come from settings, returns 0.
    ''' </summary>
    Public ReadOnly Property Shutter_1_Degrees_Position() As Double
        Get
            If m_shutter_1_Counter_MaxValue = 0 Then Return 0
            Return m_shutter_1_MaxOpening_Degree * (m_shutter_1_counter / m_shutter_1_Counter_MaxValue)
        End Get
    End Property

    Public ReadOnly Property Shutter_2_Degrees_Position() As Double
        Get
            If m_shutter_2_Counter_MaxValue = 0 Then Return 0
            Return m_shutter_2_MaxOpening_Degree * (m_shutter_2_counter / m_shutter_2_Counter_MaxValue)
        End Get
    End Property

    ''' <summary>
    ''' The getter reads the board's shutter byte and rewrites two settings: bit 0 means two
    ''' shutters, and bit 1 means battery rather than cable power. The setter ignores its argument
    ''' and builds the byte the same way; for example, two battery-powered shutters give 1 + 2 = 3.
    ''' </summary>
    Public Property Shutters_Config() As Byte
        Get
            Dim byteConfig As Byte
            byteConfig = Card.GetShutterConfig(myDome.CardError.ErrorNum)
            If getBit(byteConfig, 0) = CheckState.Checked Then
                My.Settings.Def_Use_Two_Shutters = True
            Else
                My.Settings.Def_Use_Two_Shutters = False
            End If
            If getBit(byteConfig, 1) = CheckState.Checked Then
                My.Settings.Def_Shutter_Powered_By_Cable = False
            Else
                My.Settings.Def_Shutter_Powered_By_Cable = True
            End If
            Return byteConfig
        End Get
        Set(ByVal value As Byte)
            Dim iConfig As Byte = 0

            If My.Settings.Def_Use_Two_Shutters = True Then iConfig += 1
            If My.Settings.Def_Shutter_Powered_By_Cable = False Then 'Shutter Are Send Power From Battery
                iConfig += 2
            End If

            Call Card.SetShutterConfig(iConfig, myDome.CardError.ErrorNum)
        End Set
    End Property

    ''' <summary>
    ''' Encodes the two close-sequence settings into one byte for the board from a fixed table. Any
    ''' pair not listed, including unexpected text, leaves 0. Examples: "2" then "1" gives 3, and
    ''' "1" then "2" gives 2.
    ''' </summary>
    Public Sub Shutters_Set_Auto_Close_Order()
        Dim buffer As Byte = 0

        If My.Settings.Def_Shutter_Sequence_Close_1 = "none" And My.Settings.Def_Shutter_Sequence_Close_2 = "none" Then buffer = 0
        If My.Settings.Def_Shutter_Sequence_Close_1 = "none" And My.Settings.Def_Shutter_Sequence_Close_2 = "1" Then buffer = 0
        If My.Settings.Def_Shutter_Sequence_Close_1 = "none" And My.Settings.Def_Shutter_Sequence_Close_2 = "2" Then buffer = 1


        If My.Settings.Def_Shutter_Sequence_Close_1 = "1" And My.Settings.Def_Shutter_Sequence_Close_2 = "none" Then buffer = 0
        If My.Settings.Def_Shutter_Sequence_Close_1 = "1" And My.Settings.Def_Shutter_Sequence_Close_2 = "1" Then buffer = 1
        If My.Settings.Def_Shutter_Sequence_Close_1 = "1" And My.Settings.Def_Shutter_Sequence_Close_2 = "2" Then buffer = 2

        If My.Settings.Def_Shutter_Sequence_Close_1 = "2" And My.Settings.Def_Shutter_Sequence_Close_2 = "none" Then buffer = 1
        If My.Settings.Def_Shutter_Sequence_Close_1 = "2" And My.Settings.Def_Shutter_Sequence_Close_2 = "1" Then buffer = 3
        If My.Settings.Def_Shutter_Sequence_Close_1 = "2" And My.Settings.Def_Shutter_Sequence_Close_2 = "2" Then buffer = 3

        Card.SetAutoCloseOrder(buffer, myDome.CardError.ErrorNum)

    End Sub

    ''' <summary>
    ''' Blocks the caller. It starts full calibration and polls the board status with
    ''' Pause_Soft(200) between reads until the status is 0. It then shows the measured pulses per
    ''' turn and stores that value in Def_DomeAzCounterFor360 only if the user presses OK.
    ''' </summary>
    Public Sub FullSystemCal()
        Dim Pos As UInt32
        Call Card.FullSystemCal(myDome.CardError.ErrorNum)
        Do While Card.GetStatus(myDome.CardError.ErrorNum) <> 0
            Call Dome_TopLevel_Command.Pause_Soft(200)
        Loop
        Pos = Card.GetImpPerTurn(myDome.CardError.ErrorNum)
        If (MsgBox("Calibration Done" + vbCrLf + "Do you want to save new Az Counter for 360° value=" + Pos.ToString, MsgBoxStyle.OkCancel) = vbOK) Then
            ' The value is read from the board again rather than taken from Pos.
            My.Settings.Def_DomeAzCounterFor360 = Card.GetImpPerTurn(myDome.CardError.ErrorNum)
        End If
    End Sub

    ''' <summary>
    ''' Queried from the board on each read.
    ''' </summary>
    Public ReadOnly Property IsFullSystemCalReq() As Boolean
        Get
            IsFullSystemCalReq = Card.IsFullSystemCalReq(myDome.CardError.ErrorNum)
        End Get
    End Property


#End Region


End Class
