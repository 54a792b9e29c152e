' Wraps one USB dome-control card, reached through DCMClass_3_51, and exposes dome rotation, two
' shutters, auxiliary relays, thermostats and analog readings as properties for the rest of the
' driver. CardOpen must run first: it loads the role and name tables from application settings,
' opens the device once and pushes counter, home, debounce, thermostat, shutter and auto-close
' settings to the card. After that, each read of CardState_Current fetches one packed bit word and
' refreshes the cached Out and Inp arrays, which the dome, shutter and relay properties read, so
' those properties reflect the last poll rather than the live card. Commands go the other way
' through setStateOutDigitalChannel, which maps a role to a card channel through OutRole. Card
' calls take myDome.CardError.ErrorNum, which the code then reads as the status of the call just
' made.
Imports DCMlib_3_51
Imports ASCOM.SolraVex.CardIo

Imports ASCOM.Utilities
Imports System.Runtime.InteropServices.Marshal
Class MiveViaCard_v351

    '******************************************************************************************************
    '
    '*******************************    MiveViaCard_v351    ******************************************
    '
    '******************************************************************************************************

    Public CardType As TCardTypes = TCardTypes.stMiveViaUSBCard_v351

    '******************************************************************************************************
    '
    '*******************************    variable SECTION    ******************************************
    '
    '******************************************************************************************************

    Public DefInputName() As String = {"",
                                               "AzCounter",
                                               "RotateCCW",
                                               "AtHome",
                                               "Shutter 1 Open",
                                               "Shutter 1 Close",
                                               "PowerFailure",
                                               "Observatory Safe",
                                               "Cloud Sensor",
                                               "Rain Sensor",
                                               "Scope At Home",
                                               "Free Input",
                                               "Shutter 2 Open",
                                               "Shutter 2 Close"}
    ''' <summary>
    ''' Both default name tables keep an empty entry at index 0, so role numbers that start at 1
    ''' index them directly: the output table has 19 entries for output roles 1 to 18, the input
    ''' table 14 entries for input roles 1 to 13.
    ''' </summary>
    Public DefOutputName() As String = {"",
                                               "Rotate CCW",
                                               "Rotate CW",
                                               "Shutter Open",
                                               "Shutter Close",
                                               "Telescope",
                                               "CCD",
                                               "Light",
                                               "FAN",
                                               "Relase 1",
                                               "Relase 2",
                                               "Relase 3",
                                               "Relase 4",
                                               "Shutter 2 Open",
                                               "Shutter 2 Close",
                                               "Shift",
                                               "Scope Sync",
                                               "Wind Sync",
                                               "Weather Protect"}

    '******************************************************************************************************
    '
    '*******************************   private variable SECTION    ******************************************
    '
    '******************************************************************************************************
    Private mInp(13) As CheckState      ' Negated!  Checked means OFF!! Commande Bit
    ''' <summary>
    ''' Holds 19 slots with index 0 unused; CardState_Current fills slots 1 to 18 from GetOutput,
    ''' and the dome, shutter and relay getters read these cached values instead of asking the card.
    ''' </summary>
    Private mOut(18) As CheckState      ' Commande Out
    ''' <summary>
    ''' Assigning the array makes mInputName and DefInputName the same array object, so a name
    ''' written through InputName, for example by GetInputNamesFromDefSettings, also changes
    ''' DefInputName.
    ''' </summary>
    Private mInputName() As String = DefInputName
    ''' <summary>
    ''' As with the input names, this is the same array object as DefOutputName, so OutputName
    ''' writes change both.
    ''' </summary>
    Private mOutputName() As String = DefOutputName
    ''' <summary>
    ''' Indexed by input role; each value is the hardware input number, 1 to 13, that GetInput uses
    ''' to choose which of Inp1 to Inp13 supplies that role. Filled from settings by
    ''' GetInputRoleFromDefSettings.
    ''' </summary>
    Private mInpRole(13) As CardIo.TInpRole
    ''' <summary>
    ''' Indexed by output role; each value is the card channel number that CardSetDigitalChannel and
    ''' CardClearDigitalChannel send to the card for that role.
    ''' </summary>
    Private mOutRole(18) As CardIo.TOutRole

    '******************************************************************************************************
    '
    '*******************************    No accessible variable SECTION    ******************************************
    '
    '******************************************************************************************************

    Private Card As New DCMClass_3_51
    ''' <summary>
    ''' Declared without a type; holds 0 while no card is open and 1 once OpenDevice has reported a
    ''' zero status. CardOpen, CardClose, CardExists, CardStateTxt and the device name property all
    ''' branch on it.
    ''' </summary>
    Private CardCounts = 0
    Private CardList(63)() As Byte
    ' Old and Current state of Card
    Private CardState As ULong = 0
    ''' <summary>
    ''' CardState holds the last packed word returned by CardState_Current and is the source every
    ''' InpN and OutN property decodes; CardStateOld is changed only through CardState_Old and
    ''' becomes the word reused when a card read fails.
    ''' </summary>
    Private CardStateCurrent As ULong = 0
    Private CardStateOld As ULong = 0
    ' Current Command 
    Private CardActionCurrent As TAction
    Private CardActionOld As TAction
    ''' <summary>
    ''' Dome_State keeps the result of the last DomeState read so DomeStateTxt can format it without
    ''' recomputing; Dome_Command is consulted by DomeState to report DomeRotateTo.
    ''' </summary>
    Private Dome_State As TDomeState = CardIo.TDomeState.DomeStop
    Private Dome_Command As TDomeState = CardIo.TDomeState.DomeStop
    Private Dome_Command_Old As TDomeState = CardIo.TDomeState.DomeStop

    ''' <summary>
    ''' Holds the last result computed by Shutter_1_State, which Shutter_1_StateTxt formats; the
    ''' command fields are only stored and returned for callers.
    ''' </summary>
    Dim m_Shutter_1_State As TShutterState = CardIo.TShutterState.ShutterStop
    Dim m_Shutter_1_Command As TShutterState = TShutterState.ShutterStop
    Dim m_Shutter_1_Command_Old As TShutterState = TShutterState.ShutterStop

    Dim m_Shutter_2_State As TShutterState = CardIo.TShutterState.ShutterStop
    Dim m_Shutter_2_Command As TShutterState = TShutterState.ShutterStop
    Dim m_Shutter_2_Command_Old As TShutterState = TShutterState.ShutterStop

    Dim mOnOfAllState As CheckState = CheckState.Unchecked

    ''' <summary>
    ''' Last azimuth count accepted by CardReadCounter; reused as the result when a later card read
    ''' reports an error.
    ''' </summary>
    Private m_CounterAz As Long = 0
    ''' <summary>
    ''' Reported as True until the SavePosition setter actually reaches the card and changes it.
    ''' </summary>
    Private mSavePosition As Boolean = True
    ''' <summary>
    ''' Last value CardRotateCounter_Read obtained without error; returned on failed reads and by
    ''' CardRotateCounter_Get.
    ''' </summary>
    Private m_CardRotateCounter As Long = 0
    ''' <summary>
    ''' Declared without a type; written only by Input_PowerFailure and returned by Inp12, so it
    ''' carries the result of the last explicit power read.
    ''' </summary>
    Private m_PowerFailure = CheckState.Unchecked

#Region "Shutters Counters"
    'Z Axes (Shutter movement)
    Private m_shutter_1_counter As Long = My.MySettings.Default.Def_Shutter_1_Counter
    ''' <summary>
    ''' Both shutter counters start from the values saved in settings; without an encoder they are
    ''' advanced in software by the counter getters on each poll.
    ''' </summary>
    Private m_shutter_2_counter As Long = My.MySettings.Default.Def_Shutter_2_Counter
    ''' <summary>
    ''' Counter value that stands for a fully open shutter; the counter getters raise it whenever
    ''' the counter passes it and write the new value back to settings.
    ''' </summary>
    Private m_shutter_1_Counter_MaxValue As Long = My.MySettings.Default.Def_Shutter_1_Counter_MaxValue
    Private m_shutter_2_Counter_MaxValue As Long = My.MySettings.Default.Def_Shutter_2_Counter_MaxValue
    ''' <summary>
    ''' Opening angle in degrees that corresponds to the maximum counter value; the degree-position
    ''' properties scale the counter by it.
    ''' </summary>
    Dim m_shutter_1_MaxOpening_Degree As Double = My.MySettings.Default.Def_Shutter_1_MaxOpening_Degree
    Dim m_shutter_2_MaxOpening_Degree As Double = My.MySettings.Default.Def_Shutter_2_MaxOpening_Degree

    '******************************************************************************************************
    '
    '*******************************    Function SECTION    ******************************************
    '
    '******************************************************************************************************
#End Region

#Region "Get Set Outputs Names And Inputs Names From Def Silver SENSOR"
    ''' <summary>
    ''' Fills the names of output roles 1 to 14 from settings and gives the last four roles fixed
    ''' text, so settings cannot rename Shift, Scope Sync, Wind Sync or Weather Protect.
    ''' </summary>
    Private Sub GetOutputNamesFromDefSettings()
        OutputName(CardIo.TOutRole.RotateCCW) = My.MySettings.Default.Def_Relays_Name_01
        OutputName(CardIo.TOutRole.RotateCW) = My.MySettings.Default.Def_Relays_Name_02
        OutputName(CardIo.TOutRole.Shutter_1_Open) = My.MySettings.Default.Def_Relays_Name_03
        OutputName(CardIo.TOutRole.Shutter_1_Close) = My.MySettings.Default.Def_Relays_Name_04
        OutputName(CardIo.TOutRole.TelescopeOnOff) = My.MySettings.Default.Def_Relays_Name_05
        OutputName(CardIo.TOutRole.CCDOnOff) = My.MySettings.Default.Def_Relays_Name_06
        OutputName(CardIo.TOutRole.LightOnOff) = My.MySettings.Default.Def_Relays_Name_07
        OutputName(CardIo.TOutRole.FanOnOff) = My.MySettings.Default.Def_Relays_Name_08
        OutputName(CardIo.TOutRole.Rel1) = My.MySettings.Default.Def_Relays_Name_09
        OutputName(CardIo.TOutRole.Rel2) = My.MySettings.Default.Def_Relays_Name_10
        OutputName(CardIo.TOutRole.Rel3) = My.MySettings.Default.Def_Relays_Name_11
        OutputName(CardIo.TOutRole.Rel4) = My.MySettings.Default.Def_Relays_Name_12
        OutputName(CardIo.TOutRole.Shutter_2_Open) = My.MySettings.Default.Def_Relays_Name_13
        OutputName(CardIo.TOutRole.Shutter_2_Close) = My.MySettings.Default.Def_Relays_Name_14
        OutputName(CardIo.TOutRole.Shift) = "Shift"
        OutputName(CardIo.TOutRole.ScopeSync) = "Scope Sync"
        OutputName(CardIo.TOutRole.WindSync) = "Wind Sync"
        OutputName(CardIo.TOutRole.WeatherProtect) = "Weather Protect"
    End Sub
    ''' <summary>
    ''' Only the seven dome and shutter input roles receive names from settings; the weather, power,
    ''' safety, telescope and free inputs keep the entries of the default table.
    ''' </summary>
    Private Sub GetInputNamesFromDefSettings()
        InputName(CardIo.TInpRole.AzCounter) = My.MySettings.Default.Def_Sensor_Name_01
        InputName(CardIo.TInpRole.RotateCCW) = My.MySettings.Default.Def_Sensor_Name_02
        InputName(CardIo.TInpRole.AtHome) = My.MySettings.Default.Def_Sensor_Name_03
        InputName(CardIo.TInpRole.Shutter_1_Open) = My.MySettings.Default.Def_Sensor_Name_04
        InputName(CardIo.TInpRole.Shutter_1_Close) = My.MySettings.Default.Def_Sensor_Name_05
        InputName(CardIo.TInpRole.Shutter_2_Open) = My.MySettings.Default.Def_Sensor_Name_06
        InputName(CardIo.TInpRole.Shutter_2_Close) = My.MySettings.Default.Def_Sensor_Name_07
    End Sub
#End Region

#Region "Get Set Outputs Roles And Inputs Roles From Def Silver SENSOR"
    ''' <summary>
    ''' Assigns each output role the card channel it drives; the first fourteen come from settings,
    ''' so a relay can be moved to another channel without code changes.
    ''' </summary>
    Private Sub GetOutRoleFromDefSettings()
        OutRole(CardIo.TOutRole.RotateCCW) = My.MySettings.Default.Def_Relays_Role_Number_01_Rotation_CCW
        OutRole(CardIo.TOutRole.RotateCW) = My.MySettings.Default.Def_Relays_Role_Number_02_Rotation_CW
        OutRole(CardIo.TOutRole.Shutter_1_Open) = My.MySettings.Default.Def_Relays_Role_Number_03_Shutter_1_Open
        OutRole(CardIo.TOutRole.Shutter_1_Close) = My.MySettings.Default.Def_Relays_Role_Number_04_Shutter_1_Close
        OutRole(CardIo.TOutRole.TelescopeOnOff) = My.MySettings.Default.Def_Relays_Role_Number_05_Scope_On_Off
        OutRole(CardIo.TOutRole.CCDOnOff) = My.MySettings.Default.Def_Relays_Role_Number_06_CCD_On_Off
        OutRole(CardIo.TOutRole.LightOnOff) = My.MySettings.Default.Def_Relays_Role_Number_07_Light_On_Off
        OutRole(CardIo.TOutRole.FanOnOff) = My.MySettings.Default.Def_Relays_Role_Number_08_Fan_On_Off
        OutRole(CardIo.TOutRole.Rel1) = My.MySettings.Default.Def_Relays_Role_Number_09_REL1
        OutRole(CardIo.TOutRole.Rel2) = My.MySettings.Default.Def_Relays_Role_Number_10_REL2
        OutRole(CardIo.TOutRole.Rel3) = My.MySettings.Default.Def_Relays_Role_Number_11_REL3
        OutRole(CardIo.TOutRole.Rel4) = My.MySettings.Default.Def_Relays_Role_Number_12_REL4
        OutRole(CardIo.TOutRole.Shutter_2_Open) = My.MySettings.Default.Def_Relays_Role_Number_13_Shutter2_Open
        OutRole(CardIo.TOutRole.Shutter_2_Close) = My.MySettings.Default.Def_Relays_Role_Number_14_Shutter2_Close
        ' The last four roles always map to channels 29 to 32, whatever the settings hold.
        OutRole(CardIo.TOutRole.Shift) = 29
        OutRole(CardIo.TOutRole.ScopeSync) = 30
        OutRole(CardIo.TOutRole.WindSync) = 31
        OutRole(CardIo.TOutRole.WeatherProtect) = 32
    End Sub
    Private Sub GetInputRoleFromDefSettings()
        ' CByte throws OverflowException for setting values outside 0 to 255, and only values 1 to
        ' 13 let GetInput pick an input; any other number makes that role read as Unchecked.
        InpRole(CardIo.TInpRole.AzCounter) = CByte(My.MySettings.Default.Def_Sensor_Role_Number_01_Az_Counter)
        InpRole(CardIo.TInpRole.RotateCCW) = CByte(My.MySettings.Default.Def_Sensor_Role_Number_02_Rotate_CCW)
        InpRole(CardIo.TInpRole.AtHome) = CByte(My.MySettings.Default.Def_Sensor_Role_Number_03_Home)
        InpRole(CardIo.TInpRole.Shutter_1_Open) = CByte(My.MySettings.Default.Def_Sensor_Role_Number_04_Shutter_1_Open)
        InpRole(CardIo.TInpRole.Shutter_1_Close) = CByte(My.MySettings.Default.Def_Sensor_Role_Number_05_Shutter_1_Close)
        InpRole(CardIo.TInpRole.Shutter_2_Open) = CByte(My.MySettings.Default.Def_Sensor_Role_Number_06_Shutter_2_Open)
        InpRole(CardIo.TInpRole.Shutter_2_Close) = CByte(My.MySettings.Default.Def_Sensor_Role_Number_07_Shutter_2_Close)
        InpRole(CardIo.TInpRole.ScopeAthome) = CByte(My.MySettings.Default.Def_Sensor_Role_Number_08_Scope_At_Home)
        InpRole(CardIo.TInpRole.RainSensor) = CByte(My.MySettings.Default.Def_Sensor_Role_Number_09_Rain_Sensor)
        InpRole(CardIo.TInpRole.CloudSensor) = CByte(My.MySettings.Default.Def_Sensor_Role_Number_10_Cloud_Sensor)
        InpRole(CardIo.TInpRole.ObservatorySafe) = CByte(My.MySettings.Default.Def_Sensor_Role_Number_11_Observatory_Safe)
        InpRole(CardIo.TInpRole.PowerFailure) = CByte(My.MySettings.Default.Def_Sensor_Role_Number_12_Power_Failure)
        InpRole(CardIo.TInpRole.FreeInput) = CByte(My.MySettings.Default.Def_Sensor_Role_Number_13_Free_Input)
    End Sub
#End Region

    ''' <summary>
    ''' Clears the cached inputs and outputs, reloads roles and names, and opens the device only
    ''' when none is open; returns CardCounts, which becomes 1 when the open status in ErrorNum is
    ''' zero.
    ''' </summary>
    Private Function CardInit()
        Dim i As Integer, ii As Integer
        ' Index 0 of both caches is never touched; roles start at 1.
        For i = 1 To 13
            Inp(i) = CheckState.Unchecked
        Next

        For ii = 1 To 18
            Out(ii) = CheckState.Unchecked
        Next
        ' Role and name tables are loaded before the device is opened, so they are in place even
        ' when opening fails.
        GetInputRoleFromDefSettings()
        GetOutRoleFromDefSettings()
        GetOutputNamesFromDefSettings()
        GetInputNamesFromDefSettings()

        ' Init Card
        If CardCounts = 0 Then
            ' OpenDevice reports its status through myDome.CardError.ErrorNum; the check below
            ' treats only zero as a present card.
            Card.OpenDevice(myDome.CardError.ErrorNum)
        End If
        ' When a card was already open, ErrorNum still holds the status of whatever card call ran
        ' last, so a leftover non-zero status leaves CardCounts unchanged at its current value.
        If myDome.CardError.ErrorNum = 0 Then
            CardCounts = 1
        End If
        Return CardCounts
    End Function

    ''' <summary>
    ''' Brings the card into a configured, stopped state and returns CardCounts: 0 with ErrorNum set
    ''' to 100 when no card is available, otherwise 1.
    ''' </summary>
    Public Function CardOpen()
        Dim i As Integer, ii As Integer

        ' CardInit runs only while no card is open, so a second CardOpen call skips the table
        ' reloads and reopening but still repeats the configuration below.
        If CardCounts = 0 Then
            CardInit()
        End If
        If CardCounts > 0 Then
            ' ErrorNum is checked once before the sequence; each later call overwrites it, so
            ' after CardOpen it holds the status of the last call made.
            If myDome.CardError.ErrorNum = 0 Then
                ' Counter limits and impulses per turn are sent before the home position because
                ' Homepos is computed from the same impulses-per-360 setting.
                Card.SetCounterMaxExt(My.MySettings.Default.Def_DomeAzCounter_Max, myDome.CardError.ErrorNum)
                Card.SetCounterMinExt(My.MySettings.Default.Def_DomeAzCounter_Min, myDome.CardError.ErrorNum)
                Card.SetImpPerTurn(My.MySettings.Default.Def_DomeAzCounterFor360, myDome.CardError.ErrorNum)
                Card.SetStopTime(My.MySettings.Default.Def_DomeStopPause, myDome.CardError.ErrorNum)
                ' Converts the home angle into counter impulses counted back from a full turn.
                ' Example: 3600 impulses per turn and home at 90 degrees give 360/3600 = 0.1
                ' degrees per impulse, 90/0.1 = 900, and Homepos = 3600 - 900 = 2700.
                Dim Homepos As UInteger = My.MySettings.Default.Def_DomeAzCounterFor360 - ((My.MySettings.Default.Def_DomeHomePosition) / (360 / My.MySettings.Default.Def_DomeAzCounterFor360))
                Card.SetHomeSensorPosition(Homepos, myDome.CardError.ErrorNum)

                ' The Shutters_Config setter ignores the assigned value and sends a byte built
                ' from the shutter settings, so assigning 0 here pushes the current shutter
                ' configuration.
                Shutters_Config = 0 ' Clear Settings Of card this will be settings later
                ' Sends the close order derived from the two shutter sequence settings.
                Shutters_Set_Auto_Close_Order()

                ' Pushes all three thermostat configurations, then the counter and sensor debounce
                ' times.
                Thermostats_Set_Settings_In_Card()
                CardSetDebounceTime_Counter(My.MySettings.Default.Def_DebounceTime_Counter)
                CardSetDebounceTime_Sensors(My.MySettings.Default.Def_DebounceTime_Sensors)
                ' The card value is five times the setting; CByte throws OverflowException once i
                ' exceeds 255, so the setting must stay at 51 or below.
                i = 5 * My.MySettings.Default.Def_GoToPowerFail_Counter_Max
                Card.SetAutoCloseTime(CByte(i), myDome.CardError.ErrorNum)
                ' Assigning these properties writes the battery thresholds into the card; their
                ' getters read them back from the card.
                Low_Battery_Treshold_Dome = My.MySettings.Default.Def_Low_Battery_Treshold_Dome
                Low_Battery_Treshold_Shutter = My.MySettings.Default.Def_Low_Battery_Treshold_Shutter

                ' Reading the property fetches the card's auto-close mask and turns on each
                ' settings flag whose bit is set; the value kept in ii serves only to trigger that
                ' read.
                ii = Shutter_AutoClose_Events

                'Card_NegHomeSensor
                If My.MySettings.Default.Def_Card_NegHomeSensor Then
                    ' 1 inverts the active level of the home sensor on the card, 0 keeps it; the
                    ' choice comes straight from the Def_Card_NegHomeSensor setting.
                    Card.NegHomeSensorActiveState(1, myDome.CardError.ErrorNum)
                Else
                    Card.NegHomeSensorActiveState(0, myDome.CardError.ErrorNum)
                End If
                ' Stops card motion after configuration, then attaches the low-level log file
                ' chosen by myDome.log and enables logging as the settings say.
                Card.Stop(myDome.CardError.ErrorNum)
                Card.LoggingPath = myDome.log.GetLogFileName("c:\MiveVia\MiveViaUSBCard_LowLevel_Log.txt", "MiveViaUSBCard_LowLevel_Log.txt")
                Card.LoggingEnable = My.MySettings.Default.Def_Log_Enable

            End If

        Else
            CardCounts = 0
        End If

        If CardCounts = 0 Then
            ' 100 is a code set by this class, not by the card; CardCriticalErrors treats it as
            ' critical, so CardExists turns False.
            myDome.CardError.ErrorNum = 100  '100 is a custom code error signal card not found!
        End If

        Return CardCounts

    End Function

    ''' <summary>
    ''' Skips CloseDevice while the last status is 20, but always resets CardCounts to 0, so the
    ''' next CardOpen runs CardInit and opens the device again.
    ''' </summary>
    Public Sub CardClose()
        If (CardCounts > 0 And myDome.CardError.ErrorNum <> 20) Then
            Card.CloseDevice(myDome.CardError.ErrorNum)

        End If
        CardCounts = 0

    End Sub

    'Inputs
    Private ReadOnly Property GetInput(ByVal i As TInpRole) As CheckState
        Get
            ' The role is first translated through InpRole to a hardware input number. Example: if
            ' InpRole(AtHome) is 3, Inp3 is returned, which decodes bit 13 of CardState. A number
            ' outside 1 to 13 matches no case and the property returns the default, Unchecked.
            Select Case InpRole(i)
                Case 1 : Return Inp1
                Case 2 : Return Inp2
                Case 3 : Return Inp3
                Case 4 : Return Inp4
                Case 5 : Return Inp5
                Case 6 : Return Inp6
                Case 7 : Return Inp7
                Case 8 : Return Inp8
                Case 9 : Return Inp9
                Case 10 : Return Inp10
                Case 11 : Return Inp11
                Case 12 : Return Inp12
                Case 13 : Return Inp13
            End Select
        End Get
    End Property
    'Outputs
    Private ReadOnly Property GetOutput(ByVal i As TOutRole) As CheckState
        Get
            ' Unlike GetInput, the role number picks the OutN property directly without going
            ' through OutRole. Example: role 5 reads Out5, which decodes bit 7 of CardState. A
            ' role outside 1 to 18 returns the default, Unchecked.
            Select Case i
                Case 1 : Return Out1
                Case 2 : Return Out2
                Case 3 : Return Out3
                Case 4 : Return Out4
                Case 5 : Return Out5
                Case 6 : Return Out6
                Case 7 : Return Out7
                Case 8 : Return Out8
                Case 9 : Return Out9
                Case 10 : Return Out10
                Case 11 : Return Out11
                Case 12 : Return Out12
                Case 13 : Return Out13
                Case 14 : Return Out14
                Case 15 : Return Out15
                Case 16 : Return Out16
                Case 17 : Return Out17
                Case 18 : Return Out18
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Looks up the card channel assigned to an output role; used by the channel set and clear
    ''' methods before the number is passed to the card.
    ''' </summary>
    Private Function OutRoleToOutput(ByVal i As TOutRole) As TOutRole
        Return OutRole(i)
    End Function

    ' ****************************************************************************
    ' * 
    ' * Input
    ' *
    ' ****************************************************************************
    '<TInpRole.AzCounter: 1 Pulse>
    Private ReadOnly Property Inp1() As CheckState
        Get
            ' Example: a CardState of 4096 has only bit 12 set, so this input reads Checked and
            ' every other input decoded from CardState reads Unchecked.
            Return getBit(CardState, 12)    '1 - Quiescent level is open
        End Get
    End Property
    '<TInpRole.RotateCCW: 2 Pulse>
    Private ReadOnly Property Inp2() As CheckState
        Get
            Return CheckState.Unchecked ' hardware unsupported 
        End Get
    End Property
    '<TInpRole.AtHome: 3 - Quiescent level is open>
    Private ReadOnly Property Inp3() As CheckState
        Get
            Return getBit(CardState, 13)
        End Get
    End Property
    '<TInpRole.Shutter_1_Open: 4 - Quiescent level is open. Shutter not moving and blocked in open position (sensors watcher)>
    Private ReadOnly Property Inp4() As CheckState
        Get
            Return getBit(CardState, 14)
        End Get
    End Property
    '<TInpRole.Shutter_1_Close: 5 - Quiescent level is open. Shutter not moving and blocked in close position (sensors watcher)>
    Private ReadOnly Property Inp5() As CheckState
        Get
            Return getBit(CardState, 15)
        End Get
    End Property
    '<TInpRole.Shutter_2_Open: 6 - Quiescent level is open. Shutter not moving and blocked in open position (sensors watcher)>
    Private ReadOnly Property Inp6() As CheckState
        Get
            ' The shutter 2 sensors sit on bits 26 and 27, apart from the shutter 1 sensors on
            ' bits 14 and 15; the outputs decoded below skip these two bits.
            Return getBit(CardState, 26)
        End Get
    End Property
    '<TInpRole.Shutter_2_Close: 7 - Quiescent level is open. Shutter not moving and blocked in open position (sensors watcher)>
    Private ReadOnly Property Inp7() As CheckState
        Get
            Return getBit(CardState, 27)
        End Get
    End Property
    '<TInpRole.PowerFailure: 8 - Quiescent level is open>

    Private ReadOnly Property Inp8() As CheckState
        Get
            Return getBit(CardState, 17)
        End Get
    End Property
    '<TInpRole.ObservatorySafe: 9 - Quiescent level is open>
    Private ReadOnly Property Inp9() As CheckState
        Get
            ' Bit 32 lies in the upper four bytes of the state word, so this input depends on the
            ' full 64-bit conversion done in getBit.
            Return getBit(CardState, 32)
        End Get
    End Property
    '<TInpRole.CloudSensor: Cloud sensor, 10 - Quiescent level is close and state change to open at any anomaly>
    Private ReadOnly Property Inp10() As CheckState
        Get
            Return getBit(CardState, 19)
        End Get
    End Property
    '<TInpRole.RainSensor: Rain sensor, 11 - Quiescent level is close and state change to open at any anomaly>
    Private ReadOnly Property Inp11() As CheckState
        Get
            Return getBit(CardState, 18)
        End Get
    End Property
    '<TInpRole.ScopeAthome: Telescope At home sensor 12 - Quiescent level is open and close if telescope not at home>
    Private ReadOnly Property Inp12() As CheckState
        Get
            ' Does not decode CardState; returns m_PowerFailure, so this input changes only when
            ' Input_PowerFailure is read.
            Return m_PowerFailure ' set this for synvhronise with card
        End Get
    End Property
    '<TInpRole.FreeInput: Free 13 - No Quiescent level, is a free input to custom scripts>
    Private ReadOnly Property Inp13() As CheckState
        Get
            Return getBit(CardState, 16)
        End Get
    End Property

    ' ****************************************************************************
    ' * 
    ' * Outputs
    ' *
    ' ****************************************************************************

    '<TOutRole.RotateCCW: 1>
    Private ReadOnly Property Out1() As CheckState
        Get
            ' Bits 0 to 3 carry the rotation relays and the shutter 1 relays in the order CCW, CW,
            ' open, close.
            Return getBit(CardState, 0)
        End Get
    End Property
    '<TOutRole.RotateCW: 2>
    Private ReadOnly Property Out2() As CheckState
        Get
            Return getBit(CardState, 1)
        End Get
    End Property
    '<TOutRole.Shutter_1_Open: 3>
    Private ReadOnly Property Out3() As CheckState
        Get
            Return getBit(CardState, 2)

        End Get
    End Property
    '<TOutRole.Shutter_1_Close: 4>
    Private ReadOnly Property Out4() As CheckState
        Get
            Return getBit(CardState, 3)
        End Get
    End Property

    '<TOutRole.TelescopeOnOff: 5>
    Private ReadOnly Property Out5() As CheckState
        Get
            ' Outputs 5 to 8 use bits 7 down to 4, in reverse order of their role numbers.
            Return getBit(CardState, 7)
        End Get
    End Property
    '<TOutRole.CCDOnOff: 6>
    Private ReadOnly Property Out6() As CheckState
        Get
            Return getBit(CardState, 6)
        End Get
    End Property
    '<TOutRole.LightOnOff: 7>
    Private ReadOnly Property Out7() As CheckState
        Get
            Return getBit(CardState, 5)
        End Get
    End Property
    '<TOutRole.FanOnOff>
    Private ReadOnly Property Out8() As CheckState
        Get
            Return getBit(CardState, 4)
        End Get
    End Property
    Private ReadOnly Property Out9() As CheckState
        Get
            ' Outputs 9 to 14 use bits 20 to 25, and outputs 15 to 18 use bits 28 to 31, passing
            ' over bits 26 and 27, which carry the shutter 2 sensors.
            Return getBit(CardState, 20)
        End Get
    End Property
    Private ReadOnly Property Out10() As CheckState
        Get
            Return getBit(CardState, 21)
        End Get
    End Property

    Private ReadOnly Property Out11() As CheckState
        Get
            Return getBit(CardState, 22)
        End Get
    End Property
    Private ReadOnly Property Out12() As CheckState
        Get
            Return getBit(CardState, 23)
        End Get
    End Property

    Private ReadOnly Property Out13() As CheckState
        Get
            Return getBit(CardState, 24)
        End Get
    End Property
    Private ReadOnly Property Out14() As CheckState
        Get
            Return getBit(CardState, 25)
        End Get
    End Property
    Private ReadOnly Property Out15() As CheckState
        Get
            Return getBit(CardState, 28)
        End Get
    End Property
    Private ReadOnly Property Out16() As CheckState
        Get
            Return getBit(CardState, 29)
        End Get
    End Property
    'Shift
    Private ReadOnly Property Out17() As CheckState
        Get
            Return getBit(CardState, 30)
        End Get
    End Property
    '30 1F ScopeSync
    '31 1G WindSync
    '32 1H WeatherProtect
    Private ReadOnly Property Out18() As CheckState
        Get
            Return getBit(CardState, 31)
        End Get
    End Property

#Region "General"
    ''' <summary>
    ''' Returns a label with the port reported by Card.GetPortCom while a card is open, otherwise a
    ''' fixed not-found text; reading it while open also overwrites ErrorNum.
    ''' </summary>
    ReadOnly Property FTDIDeviceName() As String
        Get
            Dim RetVal As String = ""
            If CardCounts > 0 Then
                RetVal = "MiveVia USB Card ver. 2.0 at port: " & Card.GetPortCom(myDome.CardError.ErrorNum)
            Else
                RetVal = "No FTDI Found"
            End If
            Return RetVal
        End Get
    End Property

    ''' <summary>
    ''' No range check: indexes 0 to 13 are valid, and any other role number throws
    ''' IndexOutOfRangeException. The setter only changes the cache, not the card.
    ''' </summary>
    Public Property Inp(ByVal i As TInpRole) As CheckState
        Get
            Return mInp(i)
        End Get
        Set(ByVal value As CheckState)
            mInp(i) = value
        End Set
    End Property
    ''' <summary>
    ''' Valid indexes are 0 to 18; writing here changes only the cached value that the output
    ''' getters and setStateOutDigitalChannel compare against, not the card.
    ''' </summary>
    Public Property Out(ByVal i As TOutRole) As CheckState
        Get
            Return mOut(i)
        End Get
        Set(ByVal value As CheckState)
            mOut(i) = value
        End Set
    End Property
    Public Property InputName(ByVal i As TInpRole) As String
        Get
            Return mInputName(i)
        End Get
        Set(ByVal value As String)
            mInputName(i) = value
        End Set
    End Property
    Public Property OutputName(ByVal i As TOutRole) As String
        Get
            Return mOutputName(i)
        End Get
        Set(ByVal value As String)
            mOutputName(i) = value
        End Set
    End Property

    ''' <summary>
    ''' Writes change only the mapping table; inputs re-read through GetInput use the new hardware
    ''' number on the next CardState_Current poll.
    ''' </summary>
    Public Property InpRole(ByVal i As TInpRole) As TInpRole
        Get
            Return mInpRole(i)
        End Get
        Set(ByVal value As TInpRole)
            mInpRole(i) = value
        End Set
    End Property
    Public Property OutRole(ByVal i As TOutRole) As TOutRole
        Get
            Return mOutRole(i)
        End Get
        Set(ByVal value As TOutRole)
            mOutRole(i) = value
        End Set
    End Property

    ''' <summary>
    ''' Declared without a type; always returns the same fixed text, whether a card is present or
    ''' not.
    ''' </summary>
    Public ReadOnly Property CardName()
        Get
            Return "MiveViaUSBCard v2.0"
        End Get
    End Property

    ''' <summary>
    ''' Runs the same four table loads as CardInit without touching the card, so role and name
    ''' changes in settings can be applied to an open card.
    ''' </summary>
    Public Sub SetInpOutRolesAndNamesFromDefSettings()
        GetInputRoleFromDefSettings()
        GetOutRoleFromDefSettings()
        GetOutputNamesFromDefSettings()
        GetInputNamesFromDefSettings()
    End Sub

    ''' <summary>
    ''' Only distinguishes CardCounts 0 from any other value; it reports connected even when the
    ''' last call left a critical error.
    ''' </summary>
    Public ReadOnly Property CardStateTxt() As String

        Get
            Dim Cnt = CardCounts
            Dim stato As String
            Select Case Cnt

                Case 0 : stato = "MiveViaUSB Card ver. 2.0 not found"
                Case Else : stato = "MiveViaUSB Card ver. 2.0 connected"
            End Select

            Return stato
        End Get
    End Property

    ''' <summary>
    ''' Treats statuses 1, 2, 3 and the class's own 100 as critical; every other value, including
    ''' non-zero ones, counts as non-critical.
    ''' </summary>
    Public Function CardCriticalErrors() As Boolean
        Dim RetVal As Boolean = False
        If (myDome.CardError.ErrorNum = 1 Or myDome.CardError.ErrorNum = 2 Or myDome.CardError.ErrorNum = 3) Or myDome.CardError.ErrorNum = 100 Then RetVal = True
        Return RetVal
    End Function

    ''' <summary>
    ''' prova1 starts False, so the result is True only when a card is open and the last status is
    ''' not critical.
    ''' </summary>
    Public ReadOnly Property CardExists() As Boolean
        Get
            Dim prova1 As Boolean
            If CardCounts > 0 Then
                prova1 = True
                If CardCriticalErrors() Then prova1 = False
            End If
            Return prova1
        End Get
    End Property


    ''' <summary>
    ''' The Byte index is converted to the role enum and forwarded to InputName, so the same 0 to 13
    ''' range applies.
    ''' </summary>
    Public Property GetInputName(ByVal i As Byte) As String
        Get
            Return InputName(i)
        End Get
        Set(ByVal value As String)
            InputName(i) = value
        End Set
    End Property
    Public Property GetOutputName(ByVal i As Byte) As String
        Get
            Return OutputName(i)
        End Get
        Set(ByVal value As String)
            OutputName(i) = value
        End Set
    End Property
    ''' <summary>
    ''' Converts the Long into its eight bytes and wraps them in a 64-bit BitArray, so BitNumber 0
    ''' is the least significant bit. Example: value 5 gives Checked for bits 0 and 2 and Unchecked
    ''' for bit 1.
    ''' </summary>
    Public Overloads Shared Function getBit(ByVal value As Long, ByVal BitNumber As Integer) As CheckState
        Dim ba As BitArray
        Dim retVal As CheckState
        ba = New BitArray(BitConverter.GetBytes(CType(value, System.Int64)))
        ' For BitNumber above 64 the test fails and retVal keeps its default, Unchecked.
        If ba.Length >= BitNumber Then
            If ba.Item(BitNumber) Then
                retVal = CheckState.Checked
            Else
                retVal = CheckState.Unchecked
            End If
        End If
        Return retVal
    End Function
#End Region

#Region "Read Card Definition"
    ''' <summary>
    ''' CardStateOld is written only through this setter, so the fallback word used after a failed
    ''' read is whatever the caller last stored here.
    ''' </summary>
    Public Property CardState_Old() As ULong
        Get
            Return CardStateOld
        End Get
        Set(ByVal value As ULong)
            CardStateOld = value
        End Set
    End Property
    ''' <summary>
    ''' Reading this property polls the card: it fetches the packed word and rewrites the Out and
    ''' Inp caches. DomeState, the shutter states and the relay getters read only those caches, so
    ''' this must be read before them to get fresh values.
    ''' </summary>
    Public ReadOnly Property CardState_Current() As ULong
        Get
            ' Without a card, or with a critical error, the property returns 0 and leaves the
            ' caches as they were.
            CardState = 0
            If CardExists Then
                CardState = Card.GetAllDigitalExt(myDome.CardError.ErrorNum)
                ' On a non-zero status the old word is reused and the caller waits 100 through
                ' Pause_Soft before continuing, so one failed read does not clear all inputs and
                ' outputs.
                If myDome.CardError.ErrorNum <> 0 Then
                    CardState = CardStateOld
                    Dome_TopLevel_Command.Pause_Soft(100)
                End If
                Dim i As Integer
                ' Outputs are decoded first and inputs second, both from the same CardState word,
                ' so the two caches always describe the same poll.
                For i = 1 To 18
                    Out(i) = GetOutput(i)
                Next
                Dim ii As Integer
                For ii = 1 To 13
                    Inp(ii) = GetInput(ii)
                Next
            End If
            Return CardState
        End Get
    End Property
#End Region

#Region "Dome"
    ''' <summary>
    ''' Stored only; DomeState compares it with DomeRotateTo, and no card call is made here.
    ''' </summary>
    Public Property DomeCommand() As TDomeState
        Get
            Return Dome_Command
        End Get
        Set(ByVal value As TDomeState)
            Dome_Command = value
        End Set
    End Property
    Public Property DomeCommandOld() As TDomeState
        Get
            Return Dome_Command_Old
        End Get
        Set(ByVal value As TDomeState)
            Dome_Command_Old = value
        End Set
    End Property
    ''' <summary>
    ''' Starts from DomeUnknown and lets each later test override the earlier one, so the priority
    ''' is standby (status 112), then stop, then CW, then CCW, then a RotateTo command. Example:
    ''' with DomeCommand = DomeRotateTo and both rotation relays off in the cache, the result is
    ''' DomeStop. With both relays on, none of the relay tests match and the result stays
    ''' DomeUnknown unless a RotateTo command is set.
    ''' </summary>
    Public ReadOnly Property DomeState() As CardIo.TDomeState
        Get
            Dome_State = TDomeState.DomeUnknown
            If DomeCommand = TDomeState.DomeRotateTo Then Dome_State = TDomeState.DomeRotateTo
            If DomeRotateCCW = CheckState.Checked Then Dome_State = TDomeState.DomeRotateCCW
            If DomeRotateCW = CheckState.Checked Then Dome_State = TDomeState.DomeRotateCW
            If DomeStop = CheckState.Checked Then Dome_State = TDomeState.DomeStop
            If myDome.CardError.ErrorNum = 112 Then Dome_State = TDomeState.DomeOnStanBy
            Return Dome_State
        End Get
    End Property
    ''' <summary>
    ''' Formats Dome_State as last computed by DomeState, so DomeState must be read first;
    ''' DomeUnknown has no case and gives an empty string.
    ''' </summary>
    Public ReadOnly Property DomeStateTxt As String
        Get
            Dim Stato As String = ""
            Select Case Dome_State
                Case TDomeState.DomeStop : Stato = "Stop"
                Case TDomeState.DomeRotateCW : Stato = "Rotate CW"
                Case TDomeState.DomeRotateCCW : Stato = "Rotate CCW"
                Case TDomeState.DomeRotateTo : Stato = "Rotate To"
                Case TDomeState.DomeOnStanBy : Stato = "StandBy"
                Case TDomeState.DomeFindHome : Stato = "FindHome"
                Case TDomeState.DomeError : Stato = "Card Error"
            End Select
            Return Stato
        End Get
    End Property

    ''' <summary>
    ''' Starts the card's home search; the card status is left in ErrorNum.
    ''' </summary>
    Public Sub FindHome()
        Card.FindHome(myDome.CardError.ErrorNum)
    End Sub

    ''' <summary>
    ''' Checked only when the CCW relay is on and the CW relay off in the cache; both on reads as
    ''' neither CCW nor CW.
    ''' </summary>
    Public Property DomeRotateCCW() As CheckState
        Get
            Dim retVal As CheckState = CheckState.Unchecked
            If Out(CardIo.TOutRole.RotateCCW) = CheckState.Checked And Out(CardIo.TOutRole.RotateCW) = CheckState.Unchecked Then retVal = CheckState.Checked
            Return retVal
        End Get
        Set(ByVal value As CheckState)
            ' The setter goes through setStateOutDigitalChannel, which sends nothing when the
            ' cached output already has the requested state.
            setStateOutDigitalChannel(CardIo.TOutRole.RotateCCW, value)
        End Set
    End Property
    Public Property DomeRotateCW() As CheckState
        Get
            Dim retVal As CheckState = CheckState.Unchecked
            If Out(CardIo.TOutRole.RotateCW) = CheckState.Checked And Out(CardIo.TOutRole.RotateCCW) = CheckState.Unchecked Then retVal = CheckState.Checked
            Return retVal
        End Get
        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.RotateCW, value)
        End Set
    End Property
    ''' <summary>
    ''' The setter ignores the value and always calls Card.Stop, the same call CardOpen and
    ''' Shutter_1_Stop use.
    ''' </summary>
    Public Property DomeStop() As CheckState
        Get
            Dim retVal As CheckState = CheckState.Unchecked
            If Out(CardIo.TOutRole.RotateCCW) = CheckState.Unchecked And Out(CardIo.TOutRole.RotateCW) = CheckState.Unchecked Then retVal = CheckState.Checked
            Return retVal
        End Get
        Set(ByVal value As CheckState)
            Card.Stop(myDome.CardError.ErrorNum)
        End Set
    End Property

    ''' <summary>
    ''' Clamps the distance to the UInt16 range before sending it. Example: 70000 becomes 65535 and
    ''' -5 becomes 0.
    ''' </summary>
    Public Sub DomeRotate(ByVal direction As CardIo.TDomeState, ByVal DeltaAzCounter As Int64)
        If DeltaAzCounter > 65535 Then DeltaAzCounter = 65535
        If DeltaAzCounter < 0 Then DeltaAzCounter = 0
        ' Convert.ToUInt16 cannot overflow here because of the clamps above; the result is stored
        ' back into the Int64 variable and narrowed again by CUShort in the calls below.
        DeltaAzCounter = Convert.ToUInt16(DeltaAzCounter)
        ' Only DomeRotateCW and DomeRotateCCW send a rotation; any other direction returns without
        ' a card call.
        Select Case direction
            Case CardIo.TDomeState.DomeRotateCW : Card.CWRotation(CUShort(DeltaAzCounter), myDome.CardError.ErrorNum)
            Case CardIo.TDomeState.DomeRotateCCW : Card.CCWRotation(CUShort(DeltaAzCounter), myDome.CardError.ErrorNum)
        End Select
    End Sub

#End Region

#Region "Shutters"
    ''' <summary>
    ''' Stored only; none of the shutter methods here reads the command fields.
    ''' </summary>
    Public Property Shutter_1_Command() As TShutterState
        Get
            Return m_Shutter_1_Command
        End Get
        Set(ByVal value As TShutterState)
            m_Shutter_1_Command = value
        End Set
    End Property
    Public Property Shutter_1_CommandOld() As TShutterState
        Get
            Return m_Shutter_1_Command_Old
        End Get
        Set(ByVal value As TShutterState)
            m_Shutter_1_Command_Old = value
        End Set
    End Property
    ''' <summary>
    ''' Later tests override earlier ones: opening beats closing, closing beats the close sensor,
    ''' the close sensor beats the open sensor, and stop with no sensor active reads as ShutterStop.
    ''' Example: both relays off with the close sensor active gives ShutterIsClose. Inputs and
    ''' outputs come from the caches refreshed by CardState_Current.
    ''' </summary>
    Public ReadOnly Property Shutter_1_State() As CardIo.TShutterState
        Get
            m_Shutter_1_State = TShutterState.ShutterUnknown
            If Shutter_1_Stop <> 0 Then m_Shutter_1_State = TShutterState.ShutterStop
            If Inp(CardIo.TInpRole.Shutter_1_Open) <> 0 Then m_Shutter_1_State = TShutterState.ShutterIsOpen
            If Inp(CardIo.TInpRole.Shutter_1_Close) <> 0 Then m_Shutter_1_State = TShutterState.ShutterIsClose
            If Shutter_1_Close <> 0 Then m_Shutter_1_State = TShutterState.ShutterIsClosing
            If Shutter_1_Open <> 0 Then m_Shutter_1_State = TShutterState.ShutterIsOpening
            Return m_Shutter_1_State
        End Get
    End Property

    ''' <summary>
    ''' Formats the field last set by Shutter_1_State; ShutterUnknown has no case and keeps the
    ''' starting text "Shutter Error".
    ''' </summary>
    Public ReadOnly Property Shutter_1_StateTxt As String
        Get
            Dim stato As String = "Shutter Error"
            Select Case m_Shutter_1_State
                Case TShutterState.ShutterIsOpen : stato = "Open"
                Case TShutterState.ShutterIsClose : stato = "Close"
                Case TShutterState.ShutterStop : stato = "Stopped"
                Case TShutterState.ShutterIsClosing : stato = "Closing Now"
                Case TShutterState.ShutterIsOpening : stato = "Opening Now"
                Case TShutterState.ShutterError : stato = "Shutter Error"
            End Select
            Return stato
        End Get
    End Property

    ''' <summary>
    ''' Checked only when the open relay is on and the close relay off in the cache, so both relays
    ''' on reads as neither opening nor closing.
    ''' </summary>
    Public Property Shutter_1_Open() As CheckState
        Get
            Dim retVal As CheckState = CheckState.Unchecked
            If Out(CardIo.TOutRole.Shutter_1_Open) = CheckState.Checked And Out(CardIo.TOutRole.Shutter_1_Close) = CheckState.Unchecked Then retVal = CheckState.Checked
            Return retVal
        End Get
        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.Shutter_1_Open, value)
        End Set
    End Property
    Public Property Shutter_1_Close() As CheckState
        Get
            Dim retVal As CheckState = CheckState.Unchecked
            If Out(CardIo.TOutRole.Shutter_1_Open) = CheckState.Unchecked And Out(CardIo.TOutRole.Shutter_1_Close) = CheckState.Checked Then retVal = CheckState.Checked
            Return retVal
        End Get
        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.Shutter_1_Close, value)
        End Set
    End Property
    ''' <summary>
    ''' The setter ignores the value: it clears both shutter 1 relays through
    ''' setStateOutDigitalChannel, which skips any relay already cached as off, and then calls
    ''' Card.Stop.
    ''' </summary>
    Public Property Shutter_1_Stop() As CheckState
        Get
            Dim retVal As CheckState = CheckState.Unchecked
            If Out(CardIo.TOutRole.Shutter_1_Open) = CheckState.Unchecked And Out(CardIo.TOutRole.Shutter_1_Close) = CheckState.Unchecked Then retVal = CheckState.Checked
            Return retVal
        End Get
        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.Shutter_1_Close, CheckState.Unchecked)
            setStateOutDigitalChannel(CardIo.TOutRole.Shutter_1_Open, CheckState.Unchecked)
            Card.Stop(myDome.CardError.ErrorNum)
        End Set
    End Property

    Public Property Shutter_2_Command() As TShutterState
        Get
            Return m_Shutter_2_Command
        End Get
        Set(ByVal value As TShutterState)
            m_Shutter_2_Command = value
        End Set
    End Property

    Public Property Shutter_2_CommandOld() As TShutterState
        Get
            Return m_Shutter_2_Command_Old
        End Get
        Set(ByVal value As TShutterState)
            m_Shutter_2_Command_Old = value
        End Set
    End Property

    ''' <summary>
    ''' Same priority as Shutter_1_State, using the shutter 2 inputs and relays.
    ''' </summary>
    Public ReadOnly Property Shutter_2_State() As CardIo.TShutterState
        Get
            m_Shutter_2_State = TShutterState.ShutterUnknown
            If Shutter_2_Stop <> 0 Then m_Shutter_2_State = TShutterState.ShutterStop
            If Inp(CardIo.TInpRole.Shutter_2_Open) <> 0 Then m_Shutter_2_State = TShutterState.ShutterIsOpen
            If Inp(CardIo.TInpRole.Shutter_2_Close) <> 0 Then m_Shutter_2_State = TShutterState.ShutterIsClose
            If Shutter_2_Close <> 0 Then m_Shutter_2_State = TShutterState.ShutterIsClosing
            If Shutter_2_Open <> 0 Then m_Shutter_2_State = TShutterState.ShutterIsOpening
            Return m_Shutter_2_State
        End Get
    End Property

    Public ReadOnly Property Shutter_2_StateTxt As String
        Get
            Dim stato As String = "Shutter Error"
            Select Case m_Shutter_2_State
                Case TShutterState.ShutterIsOpen : stato = "Open"
                Case TShutterState.ShutterIsClose : stato = "Close"
                Case TShutterState.ShutterStop : stato = "Stopped"
                Case TShutterState.ShutterIsClosing : stato = "Closing Now"
                Case TShutterState.ShutterIsOpening : stato = "Opening Now"
                Case TShutterState.ShutterError : stato = "Shutter Error"
            End Select

            Return stato

        End Get
    End Property

    Public Property Shutter_2_Open() As CheckState
        Get
            Dim retVal As CheckState = CheckState.Unchecked
            If Out(CardIo.TOutRole.Shutter_2_Open) = CheckState.Checked And Out(CardIo.TOutRole.Shutter_2_Close) = CheckState.Unchecked Then retVal = CheckState.Checked
            Return retVal
        End Get
        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.Shutter_2_Open, value)
        End Set
    End Property
    Public Property Shutter_2_Close() As CheckState
        Get
            Dim retVal As CheckState = CheckState.Unchecked
            If Out(CardIo.TOutRole.Shutter_2_Open) = CheckState.Unchecked And Out(CardIo.TOutRole.Shutter_2_Close) = CheckState.Checked Then retVal = CheckState.Checked
            Return retVal
        End Get
        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.Shutter_2_Close, value)
        End Set
    End Property
    ''' <summary>
    ''' The setter ignores the value and clears both shutter 2 channels directly through
    ''' CardClearDigitalChannel, without the cache comparison and without calling Card.Stop.
    ''' </summary>
    Public Property Shutter_2_Stop() As CheckState
        Get
            Dim retVal As CheckState = CheckState.Unchecked
            If Out(CardIo.TOutRole.Shutter_2_Open) = CheckState.Unchecked And Out(CardIo.TOutRole.Shutter_2_Close) = CheckState.Unchecked Then retVal = CheckState.Checked
            Return retVal
        End Get
        Set(ByVal value As CheckState)
            CardClearDigitalChannel(CardIo.TOutRole.Shutter_2_Open)
            CardClearDigitalChannel(CardIo.TOutRole.Shutter_2_Close)
        End Set
    End Property

#End Region

#Region "Relays controlled by ascom"

    ''' <summary>
    ''' Each relay property below reads the cached output and sends a change through
    ''' setStateOutDigitalChannel, so a relay already cached in the requested state produces no card
    ''' call.
    ''' </summary>
    Public Property TelescopeOnOff() As CheckState
        Get
            Dim retVal As CheckState = CheckState.Unchecked
            If Out(CardIo.TOutRole.TelescopeOnOff) = CheckState.Checked Then retVal = CheckState.Checked
            Return retVal
        End Get
        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.TelescopeOnOff, value)
        End Set
    End Property
    Public Property CCDOnOff() As CheckState
        Get
            Dim retVal As CheckState = CheckState.Unchecked
            If Out(CardIo.TOutRole.CCDOnOff) = CheckState.Checked Then retVal = CheckState.Checked
            Return retVal
        End Get
        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.CCDOnOff, value)
        End Set
    End Property
    Public Property LightOnOff() As CheckState
        Get
            Dim retVal As CheckState = CheckState.Unchecked
            If Out(CardIo.TOutRole.LightOnOff) = CheckState.Checked Then retVal = CheckState.Checked
            Return retVal
        End Get
        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.LightOnOff, value)
        End Set
    End Property
    Public Property FanOnOff() As CheckState
        Get
            Dim retVal As CheckState = CheckState.Unchecked
            If Out(CardIo.TOutRole.FanOnOff) = CheckState.Checked Then retVal = CheckState.Checked
            Return retVal
        End Get
        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.FanOnOff, value)
        End Set
    End Property
#End Region

#Region "Controlled by Ascom"
    ''' <summary>
    ''' REL1 to REL4 are sent to the channels that settings assign to roles Rel1 to Rel4 through
    ''' OutRole.
    ''' </summary>
    Public Property REL1_OnOff() As CheckState
        Get
            Dim retVal As CheckState = CheckState.Unchecked
            If Out(CardIo.TOutRole.Rel1) = CheckState.Checked Then retVal = CheckState.Checked
            Return retVal
        End Get
        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.Rel1, value)
        End Set
    End Property
    Public Property REL2_OnOff() As CheckState
        Get
            Dim retVal As CheckState = CheckState.Unchecked
            If Out(CardIo.TOutRole.Rel2) = CheckState.Checked Then retVal = CheckState.Checked
            Return retVal
        End Get
        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.Rel2, value)
        End Set
    End Property
    Public Property REL3_OnOff() As CheckState
        Get
            Dim retVal As CheckState = CheckState.Unchecked
            If Out(CardIo.TOutRole.Rel3) = CheckState.Checked Then retVal = CheckState.Checked
            Return retVal
        End Get
        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.Rel3, value)
        End Set
    End Property
    Public Property REL4_OnOff() As CheckState
        Get
            Dim retVal As CheckState = CheckState.Unchecked
            If Out(CardIo.TOutRole.Rel4) = CheckState.Checked Then retVal = CheckState.Checked
            Return retVal
        End Get
        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.Rel4, value)
        End Set
    End Property
    ''' <summary>
    ''' Shift, ScopeSync, WindSync and WeatherProtect always drive channels 29 to 32, because
    ''' GetOutRoleFromDefSettings fixes those mappings.
    ''' </summary>
    Public Property Shift() As CheckState
        Get
            Dim retVal As CheckState = CheckState.Unchecked
            If Out(CardIo.TOutRole.Shift) = CheckState.Checked Then retVal = CheckState.Checked
            Return retVal
        End Get
        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.Shift, value)
        End Set
    End Property
    Public Property ScopeSync() As CheckState
        Get
            Dim retVal As CheckState = CheckState.Unchecked
            If Out(CardIo.TOutRole.ScopeSync) = CheckState.Checked Then retVal = CheckState.Checked
            Return retVal
        End Get
        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.ScopeSync, value)
        End Set
    End Property
    Public Property WindSync() As CheckState
        Get
            Dim retVal As CheckState = CheckState.Unchecked
            If Out(CardIo.TOutRole.WindSync) = CheckState.Checked Then retVal = CheckState.Checked
            Return retVal
        End Get
        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.WindSync, value)
        End Set
    End Property
    Public Property WeatherProtect() As CheckState
        Get
            Dim retVal As CheckState = CheckState.Unchecked
            If Out(CardIo.TOutRole.WeatherProtect) = CheckState.Checked Then retVal = CheckState.Checked
            Return retVal
        End Get
        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.WeatherProtect, value)
        End Set
    End Property
#End Region

#Region "Advanced Multimeter"
    ''' <summary>
    ''' CUShort throws OverflowException outside 0 to 65535, so debounce settings must stay in that
    ''' range.
    ''' </summary>
    Public Sub CardSetDebounceTime_Counter(ByVal DebounceTime As Integer)
        Card.SetCounterDebounceTimeExt(CUShort(DebounceTime), myDome.CardError.ErrorNum)
    End Sub
    Public Sub CardSetDebounceTime_Sensors(ByVal DebounceTime As Integer)
        Card.SetDebounceTimeInputs(CUShort(DebounceTime), myDome.CardError.ErrorNum)
    End Sub

    ''' <summary>
    ''' Clears every output on the card at once; the Out cache keeps the old states until the next
    ''' CardState_Current read.
    ''' </summary>
    Public Sub CardClearAllDigital()
        Card.ClearAllDigital(myDome.CardError.ErrorNum)
    End Sub

    ''' <summary>
    ''' The role is mapped through OutRole and narrowed with CByte, so a channel number above 255
    ''' throws OverflowException.
    ''' </summary>
    Public Sub CardSetDigitalChannel(ByVal Channel As CardIo.TOutRole)
        Card.SetDigitalChannel(CByte(OutRoleToOutput(Channel)), myDome.CardError.ErrorNum)
    End Sub
    Public Sub CardClearDigitalChannel(ByVal Channel As CardIo.TOutRole)
        Card.ClearDigitalChannel(CByte(OutRoleToOutput(Channel)), myDome.CardError.ErrorNum)
    End Sub
    ''' <summary>
    ''' Compares the requested state with the cached output and sends a set or clear only when they
    ''' differ. The cache must be current, or a change the card has not yet made, or one it
    ''' reverted, can be skipped.
    ''' </summary>
    Public Sub setStateOutDigitalChannel(ByVal Channel As CardIo.TOutRole, ByVal state As CheckState)
        If Out(Channel) = state Then Exit Sub
        ' Indeterminate matches neither case, so no card call is made.
        Select Case state
            Case CheckState.Checked : CardSetDigitalChannel(Channel)
            Case CheckState.Unchecked : CardClearDigitalChannel(Channel)
        End Select
    End Sub

    Public Sub CardResetCounter(ByVal CounterNr As Integer)
        Card.ResetCounter(myDome.CardError.ErrorNum)
    End Sub


    ''' <summary>
    ''' Returns the last value CardReadCounter stored, without contacting the card.
    ''' </summary>
    Public ReadOnly Property CounterAz() As Long
        Get
            Return m_CounterAz
        End Get
    End Property

    ''' <summary>
    ''' Reads the azimuth counter; on a non-zero status it reuses the last stored value and waits
    ''' 100 through Pause_Soft.
    ''' </summary>
    Public Function CardReadCounter(ByVal CounterNr As Integer, ByVal direction As CardIo.TDomeState) As Integer
        Dim CounterValue As Integer = Card.GetCounter(myDome.CardError.ErrorNum)
        If (myDome.CardError.ErrorNum <> 0) Then

            CounterValue = CInt(m_CounterAz)
            Dome_TopLevel_Command.Pause_Soft(100)
        End If
        ' Negative counts wrap into one turn. Example: with 3600 impulses per 360 degrees, -100
        ' becomes 3600 + (-100) = 3500.
        If CounterValue < 0 Then CounterValue = My.MySettings.Default.Def_DomeAzCounterFor360 + CounterValue
        m_CounterAz = CounterValue
        Return CounterValue
    End Function


    ''' <summary>
    ''' Stored only; no card call is made when it changes.
    ''' </summary>
    Public Property OnOffAllState() As CheckState
        Get
            Return mOnOfAllState
        End Get
        Set(ByVal value As CheckState)
            mOnOfAllState = value
        End Set
    End Property
    ''' <summary>
    ''' Both firmware properties query the card on every read and leave the call status in ErrorNum;
    ''' the DLL version property reads the library's DllVersion without a status.
    ''' </summary>
    Public ReadOnly Property CardVersionFirmware() As String
        Get
            Return Card.GetVersionFirmware(myDome.CardError.ErrorNum)
        End Get
    End Property
    Public ReadOnly Property CardVersionFirmwareRotary() As String
        Get
            Return Card.GetVersionFirmwareRotary(myDome.CardError.ErrorNum)
        End Get
    End Property
    Public ReadOnly Property CardVersionDll() As String
        Get
            Dim Result As String
            Result = Card.DllVersion
            Return Result
        End Get
    End Property

    Public Sub RestartUSBPort()
    End Sub

    ''' <summary>
    ''' The getter reads the card's auto-close mask and, for each set bit, turns the matching
    ''' settings flag on: bit 0 rain, 1 cloud, 2 no power, 3 low shutter battery, 4 PC link, 5 free
    ''' input, 6 low dome battery. Cleared bits do not turn flags off.
    ''' </summary>
    Public Property Shutter_AutoClose_Events() As Integer
        Get
            Dim Res = Card.GetAutoCloseEvents(myDome.CardError.ErrorNum)
            If getBit(Res, 0) = CheckState.Checked Then My.MySettings.Default.Def_Use_Card_Rain_Sensor = True
            If getBit(Res, 1) = CheckState.Checked Then My.MySettings.Default.Def_Use_Card_Cloud_Sensor = True
            If getBit(Res, 2) = CheckState.Checked Then My.MySettings.Default.Def_Use_Card_NoPower_Sensor = True
            If getBit(Res, 3) = CheckState.Checked Then My.MySettings.Default.Def_Use_Low_Shutter_Battery_Treshold = True
            If getBit(Res, 4) = CheckState.Checked Then My.MySettings.Default.Def_Use_Card_PCLink_Sensor = True
            If getBit(Res, 5) = CheckState.Checked Then My.MySettings.Default.Def_Use_Card_FreeInput_Sensor = True
            If getBit(Res, 6) = CheckState.Checked Then My.MySettings.Default.Def_Use_Low_Dome_Battery_Treshold = True
            Return Res

        End Get
        Set(ByVal value As Integer)
            ' The setter ignores the value and rebuilds the mask from settings with the same bit
            ' order. Example: rain, no power and low dome battery give 1 + 4 + 64 = 69.
            Dim Res As Integer = 0
            If My.MySettings.Default.Def_Use_Card_Rain_Sensor = True Then Res += 1
            If My.MySettings.Default.Def_Use_Card_Cloud_Sensor = True Then Res += 2
            If My.MySettings.Default.Def_Use_Card_NoPower_Sensor = True Then Res += 4
            If My.MySettings.Default.Def_Use_Low_Shutter_Battery_Treshold = True Then Res += 8
            If My.MySettings.Default.Def_Use_Card_PCLink_Sensor = True Then Res += 16
            If My.MySettings.Default.Def_Use_Card_FreeInput_Sensor = True Then Res += 32
            If My.MySettings.Default.Def_Use_Low_Dome_Battery_Treshold = True Then Res += 64
            ' With all seven flags set the mask is 127, within the Byte range required by CByte.
            Card.SetAutoCloseEvents(CByte(Res), myDome.CardError.ErrorNum)
        End Set
    End Property

    ''' <summary>
    ''' The getter returns the cached flag without asking the card.
    ''' </summary>
    Public Property SavePosition() As Boolean
        Get
            Return mSavePosition
        End Get
        Set(ByVal value As Boolean)
            ' When the firmware text compares at or below myDome.mNewFirmvareVersion, the set is
            ' dropped and mSavePosition keeps its previous value.
            If CardVersionFirmware <= myDome.mNewFirmvareVersion Then Exit Property
            If value = True Then
                Card.EnablePosSave(myDome.CardError.ErrorNum)
                mSavePosition = True
            Else
                Card.DisablePosSave(myDome.CardError.ErrorNum)
                mSavePosition = False
            End If
        End Set
    End Property

    ''' <summary>
    ''' On success the value is cached and returned; on a non-zero status the caller waits 100
    ''' through Pause_Soft and receives the last cached value.
    ''' </summary>
    Public ReadOnly Property CardRotateCounter_Read() As Long
        Get
            Dim ris As Long = Card.GetCounterExt(myDome.CardError.ErrorNum)
            If myDome.CardError.ErrorNum = 0 Then
                m_CardRotateCounter = ris
                Return ris
            Else
                Dome_TopLevel_Command.Pause_Soft(100)
                Return m_CardRotateCounter
            End If
        End Get
    End Property
    ''' <summary>
    ''' Returns the cached counter without contacting the card, so it never changes ErrorNum.
    ''' </summary>
    Public ReadOnly Property CardRotateCounter_Get() As Long
        Get
            Return m_CardRotateCounter
        End Get
    End Property

    Public Sub CardRotateCounter_Reset()
        Card.ResetCounterExt(myDome.CardError.ErrorNum)
    End Sub

    ''' <summary>
    ''' Returns the Card object's own ErrorNum converted to a String, not the shared
    ''' myDome.CardError.ErrorNum that the other calls write.
    ''' </summary>
    Public ReadOnly Property ErrorNumStr() As String
        Get
            Return Me.Card.ErrorNum
        End Get
    End Property
    Public ReadOnly Property ErrorInfo()
        Get
            Return Me.Card.ErrorInfo
        End Get
    End Property

    ''' <summary>
    ''' Card power state 1 reads as Unchecked and 0 as Checked; any other value matches no case and
    ''' the getter returns the default, Unchecked. Setting Checked ends standby, Unchecked starts
    ''' it.
    ''' </summary>
    Public Property PowerOnOff() As CheckState
        Get
            Select Case Card.GetPowerState(myDome.CardError.ErrorNum)
                Case 1 : Return CheckState.Unchecked
                Case 0 : Return CheckState.Checked
            End Select

        End Get
        Set(ByVal value As CheckState)
            Select Case value
                Case CheckState.Checked : Card.StandByOff(myDome.CardError.ErrorNum)
                Case CheckState.Unchecked : Card.StandByOn(myDome.CardError.ErrorNum)
            End Select
        End Set
    End Property
    ''' <summary>
    ''' These two calls start and stop the card's safe communication mode; nothing in this class
    ''' calls them itself.
    ''' </summary>
    Public Sub SafeCommunication_Start()
        Card.StartSafeCommunication(myDome.CardError.ErrorNum)
    End Sub
    Public Sub SafeCommunication_Stop()
        Card.StopSafeCommunication(myDome.CardError.ErrorNum)
    End Sub

    Public ReadOnly Property Multimeter_LinkStrength()
        Get
            Return Card.GetLinkStrength(myDome.CardError.ErrorNum)
        End Get
    End Property
    ''' <summary>
    ''' Each temperature adds a calibration offset from settings to the card's raw value. Example:
    ''' 12.5 from the card with an offset of -0.5 returns 12.0.
    ''' </summary>
    Public ReadOnly Property Multimeter_Temperature_In()
        Get
            Return Card.GetTempIn(myDome.CardError.ErrorNum) + My.MySettings.Default.Def_Temp_Offset_In
        End Get
    End Property
    Public ReadOnly Property Multimeter_Temperature_Out()
        Get
            Return Card.GetTempOut(myDome.CardError.ErrorNum) + My.MySettings.Default.Def_Temp_Offset_Out
        End Get
    End Property
    Public ReadOnly Property Multimeter_Temperature_HumiditySensor()
        Get
            Return Card.GetTempHum(myDome.CardError.ErrorNum) + My.MySettings.Default.Def_Temp_Offset_Humidity
        End Get
    End Property
    Public ReadOnly Property Multimeter_Humidity()
        Get
            Return Card.GetHum(myDome.CardError.ErrorNum)
        End Get
    End Property
    Public ReadOnly Property Multimeter_Preassure()
        Get
            Return Card.GetPressure(myDome.CardError.ErrorNum)
        End Get
    End Property
    ''' <summary>
    ''' The main unit's internal supply uses GetMainAnalog2 and its battery GetMainAnalog1, while
    ''' the shutter side uses GetAnalog2 for internal and GetAnalog1 for battery.
    ''' </summary>
    Public ReadOnly Property Multimeter_PowerSource12V_Internal_Main()
        Get
            Return Card.GetMainAnalog2(myDome.CardError.ErrorNum)
        End Get
    End Property
    Public ReadOnly Property Multimeter_PowerSource12V_Internal_Shutter()
        Get
            Return Card.GetAnalog2(myDome.CardError.ErrorNum)
        End Get
    End Property

    Public ReadOnly Property Multimeter_PowerSource12V_Battery_Main()
        Get
            Return Card.GetMainAnalog1(myDome.CardError.ErrorNum)
        End Get
    End Property
    Public ReadOnly Property Multimeter_PowerSource12V_Battery_Shutter()
        Get
            Return Card.GetAnalog1(myDome.CardError.ErrorNum)
        End Get
    End Property

    ''' <summary>
    ''' A zero from Get230 reads as Unchecked and any other value as Checked; the result is stored
    ''' in m_PowerFailure, which Inp12 then reports on the next CardState_Current poll.
    ''' </summary>
    Public ReadOnly Property Input_PowerFailure() As CheckState
        Get
            If Card.Get230(myDome.CardError.ErrorNum) = 0 Then
                m_PowerFailure = CheckState.Unchecked
            Else
                m_PowerFailure = CheckState.Checked
            End If

            Return CType(m_PowerFailure, CheckState)
        End Get
    End Property
    ''' <summary>
    ''' These input properties return cached values, so they reflect the last CardState_Current poll
    ''' and the role mapping in InpRole.
    ''' </summary>
    Public ReadOnly Property Input_ObservatorySafe() As CheckState
        Get
            Return Inp(CardIo.TInpRole.ObservatorySafe)
        End Get
    End Property
    Public ReadOnly Property Input_RainSensor() As CheckState
        Get
            Return Inp(CardIo.TInpRole.RainSensor)
        End Get
    End Property
    Public ReadOnly Property Input_CloudSensor() As CheckState
        Get
            Return Inp(CardIo.TInpRole.CloudSensor)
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
    ''' Both thresholds live on the card: the getter reads and the setter writes the card value each
    ''' time, with no local copy.
    ''' </summary>
    Public Property Low_Battery_Treshold_Shutter() As Single
        Get
            Dim retVal As Single = Card.GetLowVoltageRotary(myDome.CardError.ErrorNum)
            Return retVal
        End Get
        Set(ByVal value As Single)
            Card.SetLowVoltageRotary(value, myDome.CardError.ErrorNum)
        End Set
    End Property
    Public Property Low_Battery_Treshold_Dome() As Single
        Get
            Dim retVal As Single = Card.GetLowVoltageMain(myDome.CardError.ErrorNum)
            Return retVal
        End Get
        Set(ByVal value As Single)
            Card.SetLowVoltageMain(value, myDome.CardError.ErrorNum)
        End Set
    End Property


    ''' <summary>
    ''' Relay numbers as the card's thermostats use them; REL1 and REL2, and REL3 and REL4, are
    ''' swapped relative to their names, so the members r_1 = 2 and r_2 = 1 must stay paired with
    ''' the name mapping below.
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
    ''' RelayName is declared without a type, so ToUpper is resolved at run time and the match
    ''' ignores case. Example: "rel3" becomes "REL3" and gives 4; any unlisted name gives 0, which
    ''' stands for none.
    ''' </summary>
    Public Function Thermostate_RelayName_To_RelayNumber(ByVal RelayName) As Byte
        Dim ris As Byte = 0
        Select Case RelayName.ToUpper
            Case "TELESCOPE" : ris = 6
            Case "CCD" : ris = 7
            Case "LIGHT" : ris = 10
            Case "FAN" : ris = 5
            Case "REL1" : ris = 2
            Case "REL2" : ris = 1
            Case "REL3" : ris = 4
            Case "REL4" : ris = 3
            Case "REL_SHUTTER_1_OPEN" : ris = 11
            Case "REL_SHUTTER_1_CLOSE" : ris = 13
            Case "REL_SHUTTER_2_OPEN" : ris = 12
            Case "REL_SHUTTER_2_CLOSE" : ris = 14
        End Select
        Return ris
    End Function
    ''' <summary>
    ''' Inverse of the name-to-number mapping, so a round trip keeps the name: "REL3" goes to 4 and
    ''' 4 back to "REL3". Numbers without a name, including 0 and the rotation relays, give "NONE".
    ''' </summary>
    Public Function Thermostate_RelayNumber_To_RelayName(ByVal ThermostateNumber) As String
        Dim ris As String = "NONE"
        Select Case ThermostateNumber
            Case MiveViaCard_v351.Relays_Number_For_Thermostate.r_scope : ris = "TELESCOPE"
            Case MiveViaCard_v351.Relays_Number_For_Thermostate.r_ccd : ris = "CCD"
            Case MiveViaCard_v351.Relays_Number_For_Thermostate.r_light : ris = "LIGHT"
            Case MiveViaCard_v351.Relays_Number_For_Thermostate.r_fan : ris = "FAN"
            Case MiveViaCard_v351.Relays_Number_For_Thermostate.r_1 : ris = "REL1"
            Case MiveViaCard_v351.Relays_Number_For_Thermostate.r_2 : ris = "REL2"
            Case MiveViaCard_v351.Relays_Number_For_Thermostate.r_3 : ris = "REL3"
            Case MiveViaCard_v351.Relays_Number_For_Thermostate.r_4 : ris = "REL4"
            Case MiveViaCard_v351.Relays_Number_For_Thermostate.r_open1 : ris = "REL_SHUTTER_1_OPEN"
            Case MiveViaCard_v351.Relays_Number_For_Thermostate.r_close1 : ris = "REL_SHUTTER_1_CLOSE"
            Case MiveViaCard_v351.Relays_Number_For_Thermostate.r_open2 : ris = "REL_SHUTTER_2_OPEN"
            Case MiveViaCard_v351.Relays_Number_For_Thermostate.r_close2 : ris = "REL_SHUTTER_2_CLOSE"
        End Select

        Return ris
    End Function
    ''' <summary>
    ''' Card modes 0, 1 and 2 become "None", "Lower" and "Biger"; any other value becomes "None".
    ''' </summary>
    Public Function Thermostate_Mode_To_HeatingMode(ByVal mode) As String
        Dim ris As String = "None"
        Select Case mode
            Case 0 : ris = "None"
            Case 1 : ris = "Lower"
            Case 2 : ris = "Biger"
        End Select
        Return ris
    End Function
    ''' <summary>
    ''' Matches case-insensitively; any text other than the three known modes gives 0.
    ''' </summary>
    Public Function Thermostate_HeatingMode_To_Mode(ByVal CstrMode As String) As Byte
        Dim ris As Byte = 0
        Select Case CstrMode.ToUpper
            Case "LOWER" : ris = 1
            Case "BIGER" : ris = 2
            Case "NONE" : ris = 0
        End Select
        Return ris

    End Function
    ''' <summary>
    ''' Copies the three card thermostats, 1 for inside, 2 for outside and 3 for humidity-sensor
    ''' temperature, into settings: threshold, two relay names, mode name and hysteresis.
    ''' </summary>
    Public Sub Thermostats_Get_Settings_From_Card()
        My.MySettings.Default.Def_Temp_In_Treshold = Card.GetTherm1Val(myDome.CardError.ErrorNum)
        My.MySettings.Default.Def_Temp_Out_Treshold = Card.GetTherm2Val(myDome.CardError.ErrorNum)
        My.MySettings.Default.Def_Temp_Hum_Treshold = Card.GetTherm3Val(myDome.CardError.ErrorNum)

        My.MySettings.Default.Def_Temp_In_ActiveRelay1 = Thermostate_RelayNumber_To_RelayName(Card.GetTherm1Out1(myDome.CardError.ErrorNum))
        My.MySettings.Default.Def_Temp_Out_ActiveRelay1 = Thermostate_RelayNumber_To_RelayName(Card.GetTherm2Out1(myDome.CardError.ErrorNum))
        My.MySettings.Default.Def_Temp_Hum_ActiveRelay1 = Thermostate_RelayNumber_To_RelayName(Card.GetTherm3Out1(myDome.CardError.ErrorNum))

        My.MySettings.Default.Def_Temp_In_ActiveRelay2 = Thermostate_RelayNumber_To_RelayName(Card.GetTherm1Out2(myDome.CardError.ErrorNum))
        My.MySettings.Default.Def_Temp_Out_ActiveRelay2 = Thermostate_RelayNumber_To_RelayName(Card.GetTherm2Out2(myDome.CardError.ErrorNum))
        My.MySettings.Default.Def_Temp_Hum_ActiveRelay2 = Thermostate_RelayNumber_To_RelayName(Card.GetTherm3Out2(myDome.CardError.ErrorNum))

        My.MySettings.Default.Def_Temp_In_Active_If_Biger_Lower = Thermostate_Mode_To_HeatingMode(Card.GetTherm1Mode(myDome.CardError.ErrorNum))
        My.MySettings.Default.Def_Temp_Out_Active_If_Biger_Lower = Thermostate_Mode_To_HeatingMode(Card.GetTherm2Mode(myDome.CardError.ErrorNum))
        My.MySettings.Default.Def_Temp_Hum_Active_If_Biger_Lower = Thermostate_Mode_To_HeatingMode(Card.GetTherm3Mode(myDome.CardError.ErrorNum))

        My.MySettings.Default.Def_Temp_In_Hist = Card.GetTherm1Hist(myDome.CardError.ErrorNum)
        My.MySettings.Default.Def_Temp_Out_Hist = Card.GetTherm2Hist(myDome.CardError.ErrorNum)
        My.MySettings.Default.Def_Temp_Hum_Hist = Card.GetTherm3Hist(myDome.CardError.ErrorNum)

    End Sub
    ''' <summary>
    ''' Reverse of the settings read: the same five values per thermostat, with relay names and mode
    ''' names converted to the card's numbers before sending.
    ''' </summary>
    Public Sub Thermostats_Set_Settings_In_Card()
        Card.SetTherm1Val(CSng(My.MySettings.Default.Def_Temp_In_Treshold), myDome.CardError.ErrorNum)
        Card.SetTherm2Val(CSng(My.MySettings.Default.Def_Temp_Out_Treshold), myDome.CardError.ErrorNum)
        Card.SetTherm3Val(CSng(My.MySettings.Default.Def_Temp_Hum_Treshold), myDome.CardError.ErrorNum)

        Card.SetTherm1Out1(Thermostate_RelayName_To_RelayNumber(My.MySettings.Default.Def_Temp_In_ActiveRelay1), myDome.CardError.ErrorNum)
        Card.SetTherm2Out1(Thermostate_RelayName_To_RelayNumber(My.MySettings.Default.Def_Temp_Out_ActiveRelay1), myDome.CardError.ErrorNum)
        Card.SetTherm3Out1(Thermostate_RelayName_To_RelayNumber(My.MySettings.Default.Def_Temp_Hum_ActiveRelay1), myDome.CardError.ErrorNum)

        Card.SetTherm1Out2(Thermostate_RelayName_To_RelayNumber(My.MySettings.Default.Def_Temp_In_ActiveRelay2), myDome.CardError.ErrorNum)
        Card.SetTherm2Out2(Thermostate_RelayName_To_RelayNumber(My.MySettings.Default.Def_Temp_Out_ActiveRelay2), myDome.CardError.ErrorNum)
        Card.SetTherm3Out2(Thermostate_RelayName_To_RelayNumber(My.MySettings.Default.Def_Temp_Hum_ActiveRelay2), myDome.CardError.ErrorNum)

        Card.SetTherm1Mode(Thermostate_HeatingMode_To_Mode(My.MySettings.Default.Def_Temp_In_Active_If_Biger_Lower), myDome.CardError.ErrorNum)
        Card.SetTherm2Mode(Thermostate_HeatingMode_To_Mode(My.MySettings.Default.Def_Temp_Out_Active_If_Biger_Lower), myDome.CardError.ErrorNum)
        Card.SetTherm3Mode(Thermostate_HeatingMode_To_Mode(My.MySettings.Default.Def_Temp_Hum_Active_If_Biger_Lower), myDome.CardError.ErrorNum)

        Card.SetTherm1Hist(CSng(My.MySettings.Default.Def_Temp_In_Hist), myDome.CardError.ErrorNum)
        Card.SetTherm2Hist(CSng(My.MySettings.Default.Def_Temp_Out_Hist), myDome.CardError.ErrorNum)
        Card.SetTherm3Hist(CSng(My.MySettings.Default.Def_Temp_Hum_Hist), myDome.CardError.ErrorNum)
    End Sub


    ''' <summary>
    ''' With an encoder the count comes from the card; without one it moves by one per read while
    ''' opening or closing, so the count measures how often the property is polled during motion.
    ''' </summary>
    Public Property Shutter_1_Counter() As Long
        Get
            If My.MySettings.Default.Def_Shutter_1_Have_Encoder = True Then
                Me.m_shutter_1_counter = Card.GetRotaryCounter1(myDome.CardError.ErrorNum)
            Else
                If Shutter_1_State = CardIo.TShutterState.ShutterIsOpening Then m_shutter_1_counter += 1
                If Shutter_1_State = CardIo.TShutterState.ShutterIsClosing Then m_shutter_1_counter -= 1
            End If

            ' Update Max Value if necessary 
            If m_shutter_1_counter > m_shutter_1_Counter_MaxValue Then
                ' The maximum grows to the highest count seen and is written to settings at once,
                ' so later degree positions scale against it.
                m_shutter_1_Counter_MaxValue = m_shutter_1_counter
                My.MySettings.Default.Def_Shutter_1_Counter_MaxValue = m_shutter_1_Counter_MaxValue
            End If

            ' A closed shutter resets both the software count and the card's rotary counter, and
            ' an open shutter pins the count to the maximum, so sensor positions override any
            ' drift.
            If Shutter_1_State = CardIo.TShutterState.ShutterIsClose Then
                Me.m_shutter_1_counter = 0
                Card.ResetRotaryCounter1(myDome.CardError.ErrorNum)
            End If
            If Shutter_1_State = CardIo.TShutterState.ShutterIsOpen Then Me.m_shutter_1_counter = m_shutter_1_Counter_MaxValue
            Return Me.m_shutter_1_counter
        End Get
        Set(ByVal value As Long)
            ' Setting 0 also clears the card's rotary counter; any other value changes only the
            ' software count.
            Me.m_shutter_1_counter = value
            If value = 0 Then Card.ResetRotaryCounter1(myDome.CardError.ErrorNum)
        End Set
    End Property
    Public Property Shutter_2_Counter() As Long
        Get
            If My.MySettings.Default.Def_Shutter_2_Have_Encoder = True Then
                Me.m_shutter_2_counter = Card.GetRotaryCounter2(myDome.CardError.ErrorNum)
            Else
                If Shutter_2_State = CardIo.TShutterState.ShutterIsOpening Then m_shutter_2_counter += 1
                If Shutter_2_State = CardIo.TShutterState.ShutterIsClosing Then m_shutter_2_counter -= 1
            End If

            ' Update Max Value if necessary 
            If m_shutter_2_counter > m_shutter_2_Counter_MaxValue Then
                m_shutter_2_Counter_MaxValue = m_shutter_2_counter
                My.MySettings.Default.Def_Shutter_2_Counter_MaxValue = m_shutter_2_Counter_MaxValue
            End If

            If Shutter_2_State = CardIo.TShutterState.ShutterIsClose Then
                Me.m_shutter_2_counter = 0
                Card.ResetRotaryCounter2(myDome.CardError.ErrorNum)
            End If
            If Shutter_2_State = CardIo.TShutterState.ShutterIsOpen Then Me.m_shutter_2_counter = m_shutter_2_Counter_MaxValue
            Return Me.m_shutter_2_counter
        End Get
        Set(ByVal value As Long)
            Me.m_shutter_2_counter = value
            If value = 0 Then Card.ResetRotaryCounter2(myDome.CardError.ErrorNum)
        End Set
    End Property
    ''' <summary>
    ''' Returns the stored count without polling or adjusting it, unlike Shutter_1_Counter.
    ''' </summary>
    Public ReadOnly Property Shutter_1_Counter_Get() As Long
        Get
            Return Me.m_shutter_1_counter
        End Get
    End Property
    Public ReadOnly Property Shutter_2_Counter_Get() As Long
        Get
            Return Me.m_shutter_2_counter
        End Get
    End Property

    ''' <summary>
    ''' Zero is replaced by 1, so the degree properties never divide by a zero maximum set through
    ''' these properties.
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
    ''' Uses the stored count, so Shutter_1_Counter should be read first to update it. Example: a
    ''' maximum of 200, a count of 50 and 90 degrees full opening give 90 * (50 / 200) = 22.5
    ''' degrees.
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
#End Region

#Region "Shutters Configuration"
    ''' <summary>
    ''' The getter reads the card's shutter configuration and rewrites both settings: bit 0 set
    ''' means two shutters, bit 1 set means the shutter is not cable-powered.
    ''' </summary>
    Public Property Shutters_Config() As Byte
        Get
            Dim res As Byte = Card.GetShutterConfig(myDome.CardError.ErrorNum)
            If getBit(res, 0) = CheckState.Checked Then My.MySettings.Default.Def_Use_Two_Shutters = True Else My.MySettings.Default.Def_Use_Two_Shutters = False
            ' Bit 1 works inversely: set means Def_Shutter_Powered_By_Cable = False.
            If getBit(res, 1) = CheckState.Checked Then My.MySettings.Default.Def_Shutter_Powered_By_Cable = False Else My.MySettings.Default.Def_Shutter_Powered_By_Cable = True
            Return res
        End Get
        Set(ByVal value As Byte)
            ' The setter ignores the assigned value and builds the byte from settings. Example:
            ' two shutters on battery power give 1 + 2 = 3; one cable-powered shutter gives 0.
            Dim Res As Byte = 0
            If My.MySettings.Default.Def_Use_Two_Shutters = True Then Res += 1
            If My.MySettings.Default.Def_Shutter_Powered_By_Cable = False Then Res += 2
            Card.SetShutterConfig(Res, myDome.CardError.ErrorNum)
        End Set
    End Property

    Public Sub Shutters_Set_Auto_Close_Order()
        ' Turns the pair of close-sequence settings into the card's order code. Example: "1" then
        ' "2" gives 2, "2" then "1" gives 3, "none" then "2" gives 1. Any pair not listed, such as
        ' an unknown text, leaves 0.
        Dim order As Byte = 0
        'Sequence Order for close = 0 No active, 1 = Shutter 1, 2 = shutter 2
        If My.MySettings.Default.Def_Shutter_Sequence_Close_1 = "none" And My.MySettings.Default.Def_Shutter_Sequence_Close_2 = "none" Then
            order = 0
        End If
        If My.MySettings.Default.Def_Shutter_Sequence_Close_1 = "none" And My.MySettings.Default.Def_Shutter_Sequence_Close_2 = "1" Then
            order = 0
        End If
        If My.MySettings.Default.Def_Shutter_Sequence_Close_1 = "none" And My.MySettings.Default.Def_Shutter_Sequence_Close_2 = "2" Then
            order = 1
        End If
        If My.MySettings.Default.Def_Shutter_Sequence_Close_1 = "1" And My.MySettings.Default.Def_Shutter_Sequence_Close_2 = "none" Then
            order = 0
        End If
        If My.MySettings.Default.Def_Shutter_Sequence_Close_1 = "1" And My.MySettings.Default.Def_Shutter_Sequence_Close_2 = "1" Then
            order = 1
        End If
        If My.MySettings.Default.Def_Shutter_Sequence_Close_1 = "1" And My.MySettings.Default.Def_Shutter_Sequence_Close_2 = "2" Then
            order = 2
        End If
        If My.MySettings.Default.Def_Shutter_Sequence_Close_1 = "2" And My.MySettings.Default.Def_Shutter_Sequence_Close_2 = "none" Then
            order = 1
        End If
        If My.MySettings.Default.Def_Shutter_Sequence_Close_1 = "2" And My.MySettings.Default.Def_Shutter_Sequence_Close_2 = "1" Then
            order = 3
        End If
        If My.MySettings.Default.Def_Shutter_Sequence_Close_1 = "2" And My.MySettings.Default.Def_Shutter_Sequence_Close_2 = "2" Then
            order = 3
        End If
        ' Exactly one of the tests above can match a given pair, so their order does not change
        ' the result.
        Card.SetAutoCloseOrder(order, myDome.CardError.ErrorNum)
    End Sub
#End Region

    ''' <summary>
    ''' Starts the card's full calibration and blocks until it finishes, then offers to save the
    ''' measured impulses per turn in settings.
    ''' </summary>
    Public Sub FullSystemCal()
        Dim cc As UInt32
        Card.FullSystemCal(myDome.CardError.ErrorNum)
        ' Polls the card status every 200 through Pause_Soft until it reads 0, so the caller is
        ' held here for the whole calibration.
        Do While (Card.GetStatus(myDome.CardError.ErrorNum) <> 0)
            Dome_TopLevel_Command.Pause_Soft(200)
        Loop
        cc = Card.GetImpPerTurn(myDome.CardError.ErrorNum)
        ' The dialog shows the value read once, and on Ok the card is asked again, so the saved
        ' value comes from a second read.
        If MsgBox("Calibration Done" + vbCrLf + "Do you want to save new Az Counter for 360° value=" + cc.ToString, MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then My.MySettings.Default.Def_DomeAzCounterFor360 = Card.GetImpPerTurn(myDome.CardError.ErrorNum)
    End Sub
    ''' <summary>
    ''' Asks the card on every read whether a full calibration is needed; the call status is left in
    ''' ErrorNum.
    ''' </summary>
    Public ReadOnly Property IsFullSystemCalReq() As Boolean
        Get
            Dim CalReq As Boolean
            CalReq = Card.IsFullSystemCalReq(myDome.CardError.ErrorNum)
            Return CalReq
        End Get
    End Property
End Class
