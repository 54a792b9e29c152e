' Runs an observatory dome through a DCMlib card object: azimuth rotation, two shutters, auxiliary
' relays, sensors, thermostats, battery thresholds and analog readings. CardOpen opens the device
' through CardInit, then pushes configuration from My.Settings into the card. Callers then poll
' CardState_Current, which reads one digital word and refreshes the cached input and output arrays
' that the dome, shutter and relay getters read. Output setters mostly go through
' setStateOutDigitalChannel, which compares the wanted state with that cache and maps a logical
' role to a card channel through the OutRole table. Card methods report status through the shared
' myDome.CardError.ErrorNum argument, so a later check sees only the most recent call's result.
Imports DCMlib_3_51

''' <summary>
''' Drives the MiveVia USB card v2.1 through DCMlib. Dome, shutter and relay state is cached
''' from a single digital state word read by CardState_Current. Every card call reports its
''' error in myDome.CardError.ErrorNum.
''' </summary>
Public Class MiveViaCard_v21

#Region "Data"

    Public CardType As CardIo.TCardTypes = CardIo.TCardTypes.stMiveViaUSBCard_v21

    ''' <summary>
    ''' Default input display names, indexed by input number. Entry 0 is an empty placeholder so
    ''' that entries 1 to 13 line up with the 1-based loops in CardInit and CardState_Current.
    ''' </summary>
    Public DefInputName() As String = {"", "AzCounter", "RotateCCW", "AtHome", _
         "Shutter 1 Open", "Shutter 1 Close", "PowerFailure", _
         "Observatory Safe", "Cloud Sensor", "Rain Sensor", "Scope At Home", "Free Input", _
         "Shutter 2 Open", "Shutter 2 Close"}

    ''' <summary>
    ''' Default output display names for indices 1 to 18, with slot 0 empty.
    ''' GetOutputNamesFromDefSettings writes the last four as literal labels rather than reading
    ''' them from settings.
    ''' </summary>
    Public DefOutputName() As String = {"", "Rotate CCW", "Rotate CW", _
    "Shutter Open", "Shutter Close" _
    , "Telescope", "CCD", "Light", "FAN", "Relase 1", "Relase 2", "Relase 3", "Relase 4" _
    , "Shutter 2 Open", "Shutter 2 Close" _
    , "Shift", "Scope Sync", "Wind Sync", "Weather Protect"}

    ''' <summary>
    ''' Cached states of the 13 inputs and 18 outputs, indexed 1 to 13 and 1 to 18, with slot 0 not
    ''' filled by the loops. CardState_Current refreshes them, and the dome, shutter and relay
    ''' getters read only these caches, so their answers are as old as the last CardState_Current
    ''' call.
    ''' </summary>
    Private mInp(13) As CheckState
    Private mOut(18) As CheckState

    ''' <summary>
    ''' Arrays are reference types, so these fields start out as the same array objects as
    ''' DefInputName and DefOutputName. Renaming through InputName or OutputName therefore also
    ''' changes the public default arrays.
    ''' </summary>
    Private mInputName As String() = DefInputName
    Private mOutputName As String() = DefOutputName

    ''' <summary>
    ''' Role tables. mInpRole tells GetInput which hardware bit property answers a logical input.
    ''' mOutRole maps a logical output to the channel number that CardSetDigitalChannel and
    ''' CardClearDigitalChannel send to the card.
    ''' </summary>
    Private mInpRole(13) As CardIo.TInpRole
    Private mOutRole(18) As CardIo.TOutRole

    ''' <summary>
    ''' The single DCMlib card object. CardCounts is set to 1 after a successful OpenDevice and back
    ''' to 0 on close or failure; CardExists, CardStateTxt and FTDIDeviceName key off it.
    ''' </summary>
    Dim Card As New DCMClass_3_51
    Dim CardCounts = 0
    Dim CardList(63)() As Byte

    ''' <summary>
    ''' CardState holds the last raw digital word read by CardState_Current. CardStateOld is set
    ''' only from outside through CardState_Old, and is used in place of a failed read.
    ''' </summary>
    Dim CardState As ULong = 0
    Dim CardStateCurrent As ULong = 0
    Dim CardStateOld As ULong = 0

    Dim CardActionCurrent As CardIo.TAction
    Dim CardActionOld As CardIo.TAction


    ''' <summary>
    ''' Dome_State keeps the last value computed by DomeState, which DomeStateTxt turns into text.
    ''' The command fields are only stored and returned for callers, except that DomeState also
    ''' consults DomeCommand.
    ''' </summary>
    Dim Dome_State As CardIo.TDomeState = CardIo.TDomeState.DomeStop
    Dim Dome_Command As CardIo.TDomeState = CardIo.TDomeState.DomeStop
    Dim Dome_Command_Old As CardIo.TDomeState = CardIo.TDomeState.DomeStop


    ''' <summary>
    ''' Shutter state fields follow the same pattern as the dome fields: each ShutterN_State getter
    ''' recomputes the state and stores it here for ShutterN_StateTxt.
    ''' </summary>
    Dim m_Shutter_1_State As CardIo.TShutterState = CardIo.TShutterState.ShutterStop
    Dim m_Shutter_1_Command As CardIo.TShutterState = CardIo.TShutterState.ShutterStop
    Dim m_Shutter_1_Command_Old As CardIo.TShutterState = CardIo.TShutterState.ShutterStop

    Dim m_Shutter_2_State As CardIo.TShutterState = CardIo.TShutterState.ShutterStop
    Dim m_Shutter_2_Command As CardIo.TShutterState = CardIo.TShutterState.ShutterStop
    Dim m_Shutter_2_Command_Old As CardIo.TShutterState = CardIo.TShutterState.ShutterStop

    Dim mOnOfAllState As CheckState = CheckState.Unchecked
    ''' <summary>
    ''' Last good azimuth counter from CardReadCounter, returned again when a card read fails.
    ''' </summary>
    Dim m_CounterAz As Long = 0
    Dim mSavePosition As Boolean = True

    ''' <summary>
    ''' Last good extended rotation counter from CardRotateCounter_Read. m_PowerFailure has no
    ''' declared type, so it holds an Object boxing a CheckState. Input_PowerFailure writes it and
    ''' Inp12 reads it, so the power-failure input is only as fresh as the last Input_PowerFailure
    ''' read.
    ''' </summary>
    Dim m_CardRotateCounter As Long = 0
    Dim m_PowerFailure = CheckState.Unchecked

    ''' <summary>
    ''' Shutter position counters start from saved settings when the object is created. The
    ''' Shutter_N_Counter getters advance them, and raise the maxima and write them back to settings
    ''' when a larger count appears.
    ''' </summary>
    Dim m_shutter_1_counter As Long = My.Settings.Def_Shutter_1_Counter
    Dim m_shutter_2_counter As Long = My.Settings.Def_Shutter_2_Counter

    Dim m_shutter_1_Counter_MaxValue As Long = My.Settings.Def_Shutter_1_Counter_MaxValue
    Dim m_shutter_2_Counter_MaxValue As Long = My.Settings.Def_Shutter_2_Counter_MaxValue

    ''' <summary>
    ''' Opening angle reached at the maximum count, used to scale a shutter counter into degrees.
    ''' </summary>
    Dim m_shutter_1_MaxOpening_Degree As Double = My.Settings.Def_Shutter_1_MaxOpening_Degree
    Dim m_shutter_2_MaxOpening_Degree As Double = My.Settings.Def_Shutter_2_MaxOpening_Degree

#End Region

#Region "init relay settings from default settings"


    ''' <summary>
    ''' Copies the fourteen configurable relay names from settings into the name table by role.
    ''' Shift, ScopeSync, WindSync and WeatherProtect get fixed labels.
    ''' </summary>
    Private Sub GetOutputNamesFromDefSettings()

        Me.OutputName(CardIo.TOutRole.RotateCCW) = My.Settings.Def_Relays_Name_01
        Me.OutputName(CardIo.TOutRole.RotateCW) = My.Settings.Def_Relays_Name_02
        Me.OutputName(CardIo.TOutRole.Shutter_1_Open) = My.Settings.Def_Relays_Name_03
        Me.OutputName(CardIo.TOutRole.Shutter_1_Close) = My.Settings.Def_Relays_Name_04
        Me.OutputName(CardIo.TOutRole.TelescopeOnOff) = My.Settings.Def_Relays_Name_05
        Me.OutputName(CardIo.TOutRole.CCDOnOff) = My.Settings.Def_Relays_Name_06
        Me.OutputName(CardIo.TOutRole.LightOnOff) = My.Settings.Def_Relays_Name_07
        Me.OutputName(CardIo.TOutRole.FanOnOff) = My.Settings.Def_Relays_Name_08
        Me.OutputName(CardIo.TOutRole.Rel1) = My.Settings.Def_Relays_Name_09
        Me.OutputName(CardIo.TOutRole.Rel2) = My.Settings.Def_Relays_Name_10
        Me.OutputName(CardIo.TOutRole.Rel3) = My.Settings.Def_Relays_Name_11
        Me.OutputName(CardIo.TOutRole.Rel4) = My.Settings.Def_Relays_Name_12
        Me.OutputName(CardIo.TOutRole.Shutter_2_Open) = My.Settings.Def_Relays_Name_13
        Me.OutputName(CardIo.TOutRole.Shutter_2_Close) = My.Settings.Def_Relays_Name_14
        Me.OutputName(CardIo.TOutRole.Shift) = "Shift"
        Me.OutputName(CardIo.TOutRole.ScopeSync) = "Scope Sync"
        Me.OutputName(CardIo.TOutRole.WindSync) = "Wind Sync"
        Me.OutputName(CardIo.TOutRole.WeatherProtect) = "Weather Protect"

    End Sub

    ''' <summary>
    ''' Copies names for the first seven sensor roles from settings. The remaining inputs keep the
    ''' names already in the table from DefInputName.
    ''' </summary>
    Private Sub GetInputNamesFromDefSettings()

        Me.InputName(CardIo.TInpRole.AzCounter) = My.Settings.Def_Sensor_Name_01
        Me.InputName(CardIo.TInpRole.RotateCCW) = My.Settings.Def_Sensor_Name_02
        Me.InputName(CardIo.TInpRole.AtHome) = My.Settings.Def_Sensor_Name_03
        Me.InputName(CardIo.TInpRole.Shutter_1_Open) = My.Settings.Def_Sensor_Name_04
        Me.InputName(CardIo.TInpRole.Shutter_1_Close) = My.Settings.Def_Sensor_Name_05
        Me.InputName(CardIo.TInpRole.Shutter_2_Open) = My.Settings.Def_Sensor_Name_06
        Me.InputName(CardIo.TInpRole.Shutter_2_Close) = My.Settings.Def_Sensor_Name_07

    End Sub

    ''' <summary>
    ''' Loads the card channel for each output role. For the first fourteen roles, the settings
    ''' number is cast straight to TOutRole and later sent to the card as a byte channel. The last
    ''' four roles are pinned to channels 29 to 32.
    ''' </summary>
    Private Sub GetOutRoleFromDefSettings()

        Me.OutRole(CardIo.TOutRole.RotateCCW) = CType(My.Settings.Def_Relays_Role_Number_01_Rotation_CCW, CardIo.TOutRole)
        Me.OutRole(CardIo.TOutRole.RotateCW) = CType(My.Settings.Def_Relays_Role_Number_02_Rotation_CW, CardIo.TOutRole)
        Me.OutRole(CardIo.TOutRole.Shutter_1_Open) = CType(My.Settings.Def_Relays_Role_Number_03_Shutter_1_Open, CardIo.TOutRole)
        Me.OutRole(CardIo.TOutRole.Shutter_1_Close) = CType(My.Settings.Def_Relays_Role_Number_04_Shutter_1_Close, CardIo.TOutRole)
        Me.OutRole(CardIo.TOutRole.TelescopeOnOff) = CType(My.Settings.Def_Relays_Role_Number_05_Scope_On_Off, CardIo.TOutRole)
        Me.OutRole(CardIo.TOutRole.CCDOnOff) = CType(My.Settings.Def_Relays_Role_Number_06_CCD_On_Off, CardIo.TOutRole)
        Me.OutRole(CardIo.TOutRole.LightOnOff) = CType(My.Settings.Def_Relays_Role_Number_07_Light_On_Off, CardIo.TOutRole)
        Me.OutRole(CardIo.TOutRole.FanOnOff) = CType(My.Settings.Def_Relays_Role_Number_08_Fan_On_Off, CardIo.TOutRole)
        Me.OutRole(CardIo.TOutRole.Rel1) = CType(My.Settings.Def_Relays_Role_Number_09_REL1, CardIo.TOutRole)
        Me.OutRole(CardIo.TOutRole.Rel2) = CType(My.Settings.Def_Relays_Role_Number_10_REL2, CardIo.TOutRole)
        Me.OutRole(CardIo.TOutRole.Rel3) = CType(My.Settings.Def_Relays_Role_Number_11_REL3, CardIo.TOutRole)
        Me.OutRole(CardIo.TOutRole.Rel4) = CType(My.Settings.Def_Relays_Role_Number_12_REL4, CardIo.TOutRole)
        Me.OutRole(CardIo.TOutRole.Shutter_2_Open) = CType(My.Settings.Def_Relays_Role_Number_13_Shutter2_Open, CardIo.TOutRole)
        Me.OutRole(CardIo.TOutRole.Shutter_2_Close) = CType(My.Settings.Def_Relays_Role_Number_14_Shutter2_Close, CardIo.TOutRole)

        Me.OutRole(CardIo.TOutRole.Shift) = CType(29, CardIo.TOutRole)
        Me.OutRole(CardIo.TOutRole.ScopeSync) = CType(30, CardIo.TOutRole)
        Me.OutRole(CardIo.TOutRole.WindSync) = CType(31, CardIo.TOutRole)
        Me.OutRole(CardIo.TOutRole.WeatherProtect) = CType(32, CardIo.TOutRole)

    End Sub

    ''' <summary>
    ''' Loads which hardware input answers each logical input. Each settings value passes through
    ''' CByte, so a value outside 0 to 255 throws OverflowException. GetInput later matches the
    ''' stored value against the TInpRole cases.
    ''' </summary>
    Private Sub GetInputRoleFromDefSettings()
        Me.InpRole(CardIo.TInpRole.AzCounter) = CType(My.Settings.Def_Sensor_Role_Number_01_Az_Counter, Byte)
        Me.InpRole(CardIo.TInpRole.RotateCCW) = CType(My.Settings.Def_Sensor_Role_Number_02_Rotate_CCW, Byte)
        Me.InpRole(CardIo.TInpRole.AtHome) = CType(My.Settings.Def_Sensor_Role_Number_03_Home, Byte)
        Me.InpRole(CardIo.TInpRole.Shutter_1_Open) = CType(My.Settings.Def_Sensor_Role_Number_04_Shutter_1_Open, Byte)
        Me.InpRole(CardIo.TInpRole.Shutter_1_Close) = CType(My.Settings.Def_Sensor_Role_Number_05_Shutter_1_Close, Byte)
        Me.InpRole(CardIo.TInpRole.Shutter_2_Open) = CType(My.Settings.Def_Sensor_Role_Number_06_Shutter_2_Open, Byte)
        Me.InpRole(CardIo.TInpRole.Shutter_2_Close) = CType(My.Settings.Def_Sensor_Role_Number_07_Shutter_2_Close, Byte)
        Me.InpRole(CardIo.TInpRole.ScopeAthome) = CType(My.Settings.Def_Sensor_Role_Number_08_Scope_At_Home, Byte)
        Me.InpRole(CardIo.TInpRole.RainSensor) = CType(My.Settings.Def_Sensor_Role_Number_09_Rain_Sensor, Byte)
        Me.InpRole(CardIo.TInpRole.CloudSensor) = CType(My.Settings.Def_Sensor_Role_Number_10_Cloud_Sensor, Byte)
        Me.InpRole(CardIo.TInpRole.ObservatorySafe) = CType(My.Settings.Def_Sensor_Role_Number_11_Observatory_Safe, Byte)
        Me.InpRole(CardIo.TInpRole.PowerFailure) = CType(My.Settings.Def_Sensor_Role_Number_12_Power_Failure, Byte)
        Me.InpRole(CardIo.TInpRole.FreeInput) = CType(My.Settings.Def_Sensor_Role_Number_13_Free_Input, Byte)

    End Sub

#End Region

#Region "Card Init"
    ''' <summary>
    ''' Clears both caches, reloads roles and names from settings, and opens the device only while
    ''' CardCounts is 0. It returns CardCounts, which becomes 1 when OpenDevice leaves ErrorNum at
    ''' NO_ERROR and otherwise stays unchanged. The function has no declared return type, so callers
    ''' get an Object.
    ''' </summary>
    Private Function CardInit()

        For i = 1 To 13
            Me.Inp(CType(CByte(i), CardIo.TInpRole)) = CheckState.Unchecked
        Next
        For i = 1 To 18
            Me.Out(CType(i, CardIo.TOutRole)) = CheckState.Unchecked
        Next


        ' Roles and names load before the device opens, so they are in place even if the open
        ' fails.
        GetInputRoleFromDefSettings()
        GetOutRoleFromDefSettings()
        GetOutputNamesFromDefSettings()
        GetInputNamesFromDefSettings()


        ' OpenDevice reports its result through ErrorNum, and the next line reads it. Any card
        ' call placed between the two would overwrite that result.
        If CardCounts = 0 Then Call Card.OpenDevice(myDome.CardError.ErrorNum)

        If myDome.CardError.ErrorNum = myDome.NO_ERROR Then CardCounts = 1

        Return CardCounts
    End Function

#End Region

#Region "Open Close Card"

    ''' <summary>
    ''' Opens the card and, when it is open with no error, pushes the full configuration from
    ''' settings. The error check runs once, before the block. The later calls are not checked one
    ''' by one, so on return ErrorNum holds the result of the last card call. The function returns
    ''' CardCounts. When that is 0, it sets ErrorNum to Card_NO_CONNECTION so that
    ''' CardCriticalErrors and CardExists report the failure.
    ''' </summary>
    Public Function CardOpen()

        If CardCounts = 0 Then
            CardInit()
        End If

        If CardCounts > 0 Then

            If myDome.CardError.ErrorNum = myDome.NO_ERROR Then

                ' Counter bounds and pulses per full turn go to the card first. The home position
                ' below is computed in counter units from the same pulses-per-turn setting.
                Card.SetCounterMaxExt(My.Settings.Def_DomeAzCounter_Max, myDome.CardError.ErrorNum)

                Card.SetCounterMinExt(My.Settings.Def_DomeAzCounter_Min, myDome.CardError.ErrorNum)


                Card.SetImpPerTurn(CUInt(My.Settings.Def_DomeAzCounterFor360) _
                       , myDome.CardError.ErrorNum)

                ' The stop pause from settings is passed through CUInt, so a negative value throws
                ' OverflowException.
                Card.SetStopTime(CUInt(My.Settings.Def_DomeStopPause), myDome.CardError.ErrorNum)

                ' Converts the home angle in degrees into a counter value counted back from a full
                ' turn: N − degrees × N / 360. For example, with 720 pulses per turn and home at
                ' 90 degrees, 360/720 is 0.5, 90/0.5 is 180, and the counter is 720 − 180 = 540.
                ' The result must fit in Short (0 to 32767), or one of the conversions throws
                ' OverflowException.
                Dim HomePositionCounter As UInteger = CUInt(My.Settings.Def_DomeAzCounterFor360 - My.Settings.Def_DomeHomePosition / (360 / My.Settings.Def_DomeAzCounterFor360))

                Card.SetHomeSensorPosition(CType(HomePositionCounter, Short), myDome.CardError.ErrorNum)

                ' Assigning to Shutters_Config runs its setter, which ignores the 0 and builds the
                ' configuration byte from the shutter settings.
                Shutters_Config = 0
                Shutters_Set_Auto_Close_Order()

                ' Thermostat thresholds, relays, modes and hysteresis go from settings into the
                ' card in one batch.
                Thermostats_Set_Settings_In_Card()

                ' Both debounce times pass through CUShort in their helpers, so settings values
                ' must lie between 0 and 65535.
                CardSetDebounceTime_Counter(My.Settings.Def_DebounceTime_Counter)
                CardSetDebounceTime_Sensors(My.Settings.Def_DebounceTime_Sensors)

                ' The auto-close time is five times the settings value and goes through CByte.
                ' Settings values above 51 push the product past 255 and throw OverflowException;
                ' for example, 12 gives 60.
                Dim TimeOutTime As Integer = 5 * My.Settings.Def_GoToPowerFail_Counter_Max

                Card.SetAutoCloseTime(CByte(TimeOutTime), myDome.CardError.ErrorNum)

                ' Assigning these properties writes the thresholds to the card through their
                ' setters.
                Low_Battery_Treshold_Dome = CSng(My.Settings.Def_Low_Battery_Treshold_Dome)
                Low_Battery_Treshold_Shutter = CSng(My.Settings.Def_Low_Battery_Treshold_Shutter)

                ' Reading Shutter_AutoClose_Events fetches the card's auto-close mask and switches
                ' on the matching My.Settings flags. Here only that side effect matters; x is not
                ' read again.
                Dim x As Integer = Shutter_AutoClose_Events

                ' Home-sensor polarity is sent as byte 1 or 0, taken from a boolean setting.
                If My.Settings.Def_Card_NegHomeSensor Then
                    Card.NegHomeSensorActiveState(CByte(1), myDome.CardError.ErrorNum)

                Else
                    Card.NegHomeSensorActiveState(CByte(0), myDome.CardError.ErrorNum)

                End If

                ' A stop is issued after configuration, so any motion is halted before polling
                ' starts.
                Card.Stop(myDome.CardError.ErrorNum)

                ' GetLogFileName receives a default full path and a bare file name, and its result
                ' becomes the card's low-level log path. Logging is then switched by the settings
                ' flag.
                Card.LoggingPath = CStr(myDome.log.GetLogFileName("c:\MiveVia\MiveViaUSBCard_LowLevel_Log.txt", "MiveViaUSBCard_LowLevel_Log.txt"))
                Card.LoggingEnable = My.Settings.Def_Log_Enable


            End If

        Else
            Me.CardCounts = 0
        End If

        ' This also covers the path where CardInit ran but OpenDevice failed, so a caller always
        ' gets a connection error rather than a stale code.
        If Me.CardCounts = 0 Then
            myDome.CardError.ErrorNum = myDome.st_Errors.Card_NO_CONNECTION
        End If

        Return CardCounts
    End Function

    ''' <summary>
    ''' Closes only when the card is open and the last error number is not 20. Closing resets
    ''' CardCounts to 0, so the next CardOpen runs CardInit again.
    ''' </summary>
    Public Sub CardClose()

        If CardCounts > 0 And myDome.CardError.ErrorNum <> 20 Then

            Card.CloseDevice(myDome.CardError.ErrorNum)
            CardCounts = 0

        End If

    End Sub


#End Region

#Region "Get Input, Get Output functions (and helper functions)"

    ''' <summary>
    ''' Resolves a logical input through InpRole. The stored role value, not i itself, picks which
    ''' InpN bit property answers. For example, if InpRole(RainSensor) holds CloudSensor, reading
    ''' RainSensor returns Inp10. A stored value that matches no case returns the default
    ''' CheckState, Unchecked.
    ''' </summary>
    Private ReadOnly Property GetInput(ByVal i As CardIo.TInpRole) As CheckState
        Get

            Select Case InpRole(i)
                Case CardIo.TInpRole.AzCounter
                    Return Inp1
                Case CardIo.TInpRole.RotateCCW
                    Return Inp2
                Case CardIo.TInpRole.AtHome
                    Return Inp3
                Case CardIo.TInpRole.Shutter_1_Open
                    Return Inp4
                Case CardIo.TInpRole.Shutter_1_Close
                    Return Inp5
                Case CardIo.TInpRole.Shutter_2_Open
                    Return Inp6
                Case CardIo.TInpRole.Shutter_2_Close
                    Return Inp7
                Case CardIo.TInpRole.ScopeAthome
                    Return Inp8
                Case CardIo.TInpRole.RainSensor
                    Return Inp9
                Case CardIo.TInpRole.CloudSensor
                    Return Inp10
                Case CardIo.TInpRole.ObservatorySafe
                    Return Inp11
                Case CardIo.TInpRole.PowerFailure
                    Return Inp12
                Case CardIo.TInpRole.FreeInput
                    Return Inp13
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Unlike GetInput, output roles are not remapped here. Each role reads its own fixed OutN bit,
    ''' and the OutRole table applies only when commands are sent. A role matching no case returns
    ''' Unchecked.
    ''' </summary>
    Private ReadOnly Property GetOutput(ByVal i As CardIo.TOutRole) As CheckState
        Get
            Select Case i
                Case CardIo.TOutRole.RotateCCW
                    Return Out1
                Case CardIo.TOutRole.RotateCW
                    Return Out2
                Case CardIo.TOutRole.Shutter_1_Open
                    Return Out3
                Case CardIo.TOutRole.Shutter_1_Close
                    Return Out4
                Case CardIo.TOutRole.TelescopeOnOff
                    Return Out5
                Case CardIo.TOutRole.CCDOnOff
                    Return Out6
                Case CardIo.TOutRole.LightOnOff
                    Return Out7
                Case CardIo.TOutRole.FanOnOff
                    Return Out8
                Case CardIo.TOutRole.Rel1
                    Return Out9
                Case CardIo.TOutRole.Rel2
                    Return Out10
                Case CardIo.TOutRole.Rel3
                    Return Out11
                Case CardIo.TOutRole.Rel4
                    Return Out12
                Case CardIo.TOutRole.Shutter_2_Open
                    Return Out13
                Case CardIo.TOutRole.Shutter_2_Close
                    Return Out14

                Case CardIo.TOutRole.Shift
                    Return Out15
                Case CardIo.TOutRole.ScopeSync
                    Return Out16
                Case CardIo.TOutRole.WindSync
                    Return Out17
                Case CardIo.TOutRole.WeatherProtect
                    Return Out18

            End Select
        End Get
    End Property

    ''' <summary>
    ''' Looks up the card channel for a role in mOutRole. With the tables loaded by
    ''' GetOutRoleFromDefSettings, Shift returns 29.
    ''' </summary>
    Private Function OutRoleToOutput(ByVal i As CardIo.TOutRole) As CardIo.TOutRole

        Dim OutPut As CardIo.TOutRole = Me.OutRole(i)
        Return OutPut

    End Function

#End Region

#Region "System Input, Output"


    ''' <summary>
    ''' Inputs are bits of the CardState word as last stored, counted from bit 0. The azimuth
    ''' counter input is bit 12; for example, a word of 4096 reads Checked here.
    ''' </summary>
    Private ReadOnly Property Inp1() As CheckState
        Get
            Return getBit(CardState, 12)
        End Get
    End Property

    ''' <summary>
    ''' No bit of the state word feeds this input, so it always reads Unchecked.
    ''' </summary>
    Private ReadOnly Property Inp2() As CheckState
        Get
            Return CheckState.Unchecked
        End Get
    End Property

    Private ReadOnly Property Inp3() As CheckState
        Get
            Return getBit(CardState, 13)
        End Get
    End Property


    Private ReadOnly Property Inp4() As CheckState
        Get
            Return getBit(CardState, 14)
        End Get
    End Property

    Private ReadOnly Property Inp5() As CheckState
        Get
            Return getBit(CardState, 15)
        End Get
    End Property

    ''' <summary>
    ''' Shutter 2 end sensors use bits 26 and 27, just above the relay bits 20 to 25.
    ''' </summary>
    Private ReadOnly Property Inp6() As CheckState
        Get
            Return getBit(CardState, 26)
        End Get
    End Property

    Private ReadOnly Property Inp7() As CheckState
        Get
            Return getBit(CardState, 27)
        End Get
    End Property

    Private ReadOnly Property Inp8() As CheckState
        Get
            Return getBit(CardState, 17)
        End Get
    End Property

    Private ReadOnly Property Inp9() As CheckState
        Get
            ' Bit 32 lies above the low 32 bits. getBit reads it from the full 64-bit word.
            Return getBit(CardState, 32)
        End Get
    End Property

    Private ReadOnly Property Inp10() As CheckState
        Get
            Return getBit(CardState, 19)
        End Get
    End Property

    Private ReadOnly Property Inp11() As CheckState
        Get
            Return getBit(CardState, 18)
        End Get
    End Property

    ''' <summary>
    ''' This input is not taken from the state word. It returns the value cached by
    ''' Input_PowerFailure.
    ''' </summary>
    Private ReadOnly Property Inp12() As CheckState
        Get
            Return CType(m_PowerFailure, CheckState)
        End Get
    End Property

    Private ReadOnly Property Inp13() As CheckState
        Get
            Return getBit(CardState, 16)
        End Get
    End Property

    ''' <summary>
    ''' Output bits: 0 to 3 are rotation and shutter 1, 4 to 7 are the next four roles in reverse
    ''' (Out5 is bit 7, Out8 is bit 4), 20 to 25 are the four relays and shutter 2, and 28 to 31 are
    ''' the last four roles.
    ''' </summary>
    Private ReadOnly Property Out1() As CheckState
        Get
            Return getBit(CardState, 0)
        End Get
    End Property


    Private ReadOnly Property Out2() As CheckState
        Get
            Return getBit(CardState, 1)
        End Get
    End Property


    Private ReadOnly Property Out3() As CheckState
        Get
            Return getBit(CardState, 2)
        End Get
    End Property


    Private ReadOnly Property Out4() As CheckState
        Get
            Return getBit(CardState, 3)
        End Get
    End Property


    ''' <summary>
    ''' The reversal starts here: TelescopeOnOff reads bit 7 while FanOnOff reads bit 4.
    ''' </summary>
    Private ReadOnly Property Out5() As CheckState
        Get
            Return getBit(CardState, 7)
        End Get
    End Property


    Private ReadOnly Property Out6() As CheckState
        Get
            Return getBit(CardState, 6)
        End Get
    End Property


    Private ReadOnly Property Out7() As CheckState
        Get
            Return getBit(CardState, 5)
        End Get
    End Property

    Private ReadOnly Property Out8() As CheckState
        Get
            Return getBit(CardState, 4)
        End Get
    End Property

    Private ReadOnly Property Out9() As CheckState
        Get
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

    Private ReadOnly Property Out17() As CheckState
        Get
            Return getBit(CardState, 30)
        End Get
    End Property

    Private ReadOnly Property Out18() As CheckState
        Get
            Return getBit(CardState, 31)
        End Get
    End Property

#End Region

#Region "Name Property"
    Public ReadOnly Property CardName() As Object
        Get
            Return "MiveViaUSBCard v2.1"
        End Get
    End Property
    ''' <summary>
    ''' The port is fetched from the card only while it is open, and that call updates ErrorNum.
    ''' Otherwise the name carries "not found".
    ''' </summary>
    Public ReadOnly Property FTDIDeviceName() As String
        Get
            If CardCounts > 0 Then
                Return CardName & " at port: " & Card.GetPortCom(myDome.CardError.ErrorNum)
            End If
            Return CardName & " not found"
        End Get
    End Property
#End Region

#Region "Bit-Level Input, Output functions"
    ''' <summary>
    ''' Indexes the input cache by role value. CByte and the 0 to 13 bound mean a value above 13
    ''' throws IndexOutOfRangeException, and a value outside 0 to 255 throws OverflowException.
    ''' </summary>
    Public Property Inp(ByVal i As CardIo.TInpRole) As CheckState
        Get
            Return Me.mInp(CByte(i))
        End Get
        Set(ByVal value As CheckState)
            Me.mInp(CByte(i)) = value
        End Set
    End Property

    ''' <summary>
    ''' Indexes the output cache by role value, so valid roles are 0 to 18. A larger value throws
    ''' IndexOutOfRangeException.
    ''' </summary>
    Public Property Out(ByVal i As CardIo.TOutRole) As CheckState
        Get
            Out = Me.mOut(CInt(i))
        End Get
        Set(ByVal value As System.Windows.Forms.CheckState)
            Me.mOut(CInt(i)) = value
        End Set
    End Property
#End Region

#Region "Bit-Level Input, Output names functions"

    ''' <summary>
    ''' Name tables are indexed the same way as the state caches. Because they share the default
    ''' arrays, a rename here also shows through DefInputName and DefOutputName.
    ''' </summary>
    Public Property InputName(ByVal i As CardIo.TInpRole) As String
        Get
            InputName = Me.mInputName(CByte(i))
        End Get
        Set(ByVal value As String)
            Me.mInputName(CByte(i)) = value
        End Set
    End Property

    Public Property OutputName(ByVal i As CardIo.TOutRole) As String
        Get
            OutputName = Me.mOutputName(CInt(i))
        End Get
        Set(ByVal value As String)
            Me.mOutputName(CInt(i)) = value
        End Set
    End Property

    ''' <summary>
    ''' InpRole stores, for each logical input, the role whose bit property GetInput will read.
    ''' OutRole stores, for each logical output, the channel number sent to the card.
    ''' </summary>
    Public Property InpRole(ByVal i As CardIo.TInpRole) As CardIo.TInpRole
        Get
            InpRole = Me.mInpRole(CByte(i))
        End Get
        Set(ByVal value As CardIo.TInpRole)
            Me.mInpRole(CByte(i)) = value
        End Set
    End Property

    Public Property OutRole(ByVal i As CardIo.TOutRole) As CardIo.TOutRole
        Get
            OutRole = Me.mOutRole(CInt(i))
        End Get
        Set(ByVal value As CardIo.TOutRole)
            Me.mOutRole(CInt(i)) = value
        End Set
    End Property


#End Region

    ''' <summary>
    ''' Reloads roles and names from settings without touching the device or the state caches, in
    ''' the same order CardInit uses.
    ''' </summary>
    Public Sub SetInpOutRolesAndNamesFromDefSettings()
        GetInputRoleFromDefSettings()
        GetOutRoleFromDefSettings()
        GetOutputNamesFromDefSettings()
        GetInputNamesFromDefSettings()
    End Sub

    ''' <summary>
    ''' Text depends only on CardCounts, not on the last error, so an open card with a failing link
    ''' still reads "connected".
    ''' </summary>
    Public ReadOnly Property CardStateTxt() As String
        Get
            Select Case CardCounts
                Case 0
                    CardStateTxt = "MiveViaUSB Card ver. 2.1 not found"
                Case Else
                    CardStateTxt = "MiveViaUSB Card ver. 2.1 connected"
            End Select
        End Get
    End Property


    ''' <summary>
    ''' True for the four connection-level error codes: invalid handle, device not found, device not
    ''' opened, and no connection. It looks only at the shared ErrorNum, so it reflects whichever
    ''' card call ran last.
    ''' </summary>
    Public Function CardCriticalErrors() As Boolean

        Dim x As Boolean = False
        If myDome.CardError.ErrorNum = myDome.st_Errors.FT_INVALID_HANDLE Or myDome.CardError.ErrorNum = myDome.st_Errors.FT_DEVICE_NOT_FOUND Or myDome.CardError.ErrorNum = myDome.st_Errors.FT_DEVICE_NOT_OPENED Or myDome.CardError.ErrorNum = myDome.st_Errors.Card_NO_CONNECTION Then
            x = True
        End If
        Return x
    End Function

    ''' <summary>
    ''' False when CardCounts is 0 (the Boolean default) or when the last ErrorNum is critical. Any
    ''' failing card call, even an unrelated one, can therefore make the card look absent until a
    ''' later call succeeds.
    ''' </summary>
    Public ReadOnly Property CardExists() As Boolean
        Get

            If CardCounts > 0 Then
                CardExists = True
                If CardCriticalErrors() Then
                    CardExists = False
                End If
            End If

        End Get
    End Property

    ''' <summary>
    ''' Byte-indexed wrappers around InputName and OutputName, with the same index limits.
    ''' </summary>
    Public Property GetInputName(ByVal i As Byte) As String
        Get
            Return Me.InputName(CType(i, CardIo.TInpRole))
        End Get
        Set(ByVal value As String)
            Me.InputName(CType(i, CardIo.TInpRole)) = value
        End Set
    End Property

    Public Property GetOutputName(ByVal i As Byte) As String
        Get
            Return Me.OutputName(CType(i, CardIo.TOutRole))
        End Get
        Set(ByVal value As String)
            Me.OutputName(CType(i, CardIo.TOutRole)) = value
        End Set
    End Property


    ''' <summary>
    ''' Expands the value into a 64-entry BitArray built from its eight bytes and reports one bit as
    ''' Checked or Unchecked. For example, value 4096 with BitNumber 12 gives Checked. Callers pass
    ''' ULong and Byte values, which widen to Long. A ULong with bit 63 set does not fit in Long,
    ''' and the conversion throws OverflowException.
    ''' </summary>
    Public Shared Function getBit(ByVal value As Long, ByVal BitNumber As Integer) As CheckState

        Dim bits As New BitArray(BitConverter.GetBytes(value))

        Dim ret As CheckState

        If bits.Length >= BitNumber Then
            If bits(BitNumber) = True Then
                ret = CheckState.Checked
            Else
                ret = CheckState.Unchecked
            End If
        End If

        Return ret

    End Function

    Public Property CardState_Old() As ULong
        Get
            CardState_Old = CardStateOld

        End Get
        Set(ByVal Value As ULong)
            CardStateOld = Value
        End Set
    End Property

    ''' <summary>
    ''' Reads the card's digital word and rebuilds both caches. This must run before the dome,
    ''' shutter and relay getters are trusted. When CardExists is False, it returns 0 and leaves the
    ''' caches untouched.
    ''' </summary>
    Public ReadOnly Property CardState_Current() As ULong
        Get

            CardState = 0

            If Me.CardExists = True Then

                Me.CardState = Card.GetAllDigitalExt(myDome.CardError.ErrorNum)

                ' On a failed read the previous word from CardState_Old is used instead, and the
                ' loop pauses briefly through Pause_Soft. The caches are then rebuilt from that
                ' older word.
                If myDome.CardError.ErrorNum <> myDome.NO_ERROR Then
                    Me.CardState = Me.CardStateOld
                    Dome_TopLevel_Command.Pause_Soft(100)
                End If

                ' Outputs read fixed bits by role. Inputs go through the InpRole table in
                ' GetInput, so the two loops are independent of each other.
                For i = 1 To 18
                    Me.Out(CType(i, CardIo.TOutRole)) = Me.GetOutput(CType(i, CardIo.TOutRole))
                Next

                For i = 1 To 13
                    ' The Byte loop index converts implicitly to TInpRole, both for the cache slot
                    ' and for the role passed to GetInput.
                    Me.Inp(CType(i, Byte)) = Me.GetInput(CType(i, Byte))
                Next

            End If
            Return CardState

        End Get
    End Property

#Region "Dome Input, Output"


    Public Property DomeCommand() As CardIo.TDomeState
        Get
            Return Dome_Command
        End Get
        Set(ByVal Value As CardIo.TDomeState)
            Dome_Command = Value
        End Set
    End Property
    Public Property DomeCommandOld() As CardIo.TDomeState
        Get
            Return Dome_Command_Old
        End Get
        Set(ByVal Value As CardIo.TDomeState)
            Dome_Command_Old = Value
        End Set
    End Property

    ''' <summary>
    ''' Later checks override earlier ones, so precedence runs standby, then stop, then CW, then
    ''' CCW, then a RotateTo command. With both rotation relays on, neither direction nor stop
    ''' matches, so the result is DomeUnknown unless the command is RotateTo. The result is also
    ''' stored for DomeStateTxt.
    ''' </summary>
    Public ReadOnly Property DomeState() As CardIo.TDomeState
        Get

            Dome_State = CardIo.TDomeState.DomeUnknown

            If DomeCommand = CardIo.TDomeState.DomeRotateTo Then
                Dome_State = CardIo.TDomeState.DomeRotateTo
            End If
            If DomeRotateCCW = CheckState.Checked Then
                Dome_State = CardIo.TDomeState.DomeRotateCCW
            End If

            If DomeRotateCW = CheckState.Checked Then
                Dome_State = CardIo.TDomeState.DomeRotateCW
            End If

            If Me.DomeStop = CheckState.Checked Then
                Dome_State = CardIo.TDomeState.DomeStop
            End If

            If myDome.CardError.ErrorNum = myDome.st_Errors.Card_On_StandBy Then
                Dome_State = CardIo.TDomeState.DomeOnStanBy
            End If

            DomeState = Dome_State
        End Get
    End Property

    ''' <summary>
    ''' Reads the value cached by the last DomeState call, so DomeState must be read first to get
    ''' current text. DomeState itself never produces DomeFindHome, and a value matching no case
    ''' returns an empty string.
    ''' </summary>
    Public ReadOnly Property DomeStateTxt() As String
        Get
            DomeStateTxt = ""
            Select Case Dome_State
                Case CardIo.TDomeState.DomeStop
                    Return "Stop"
                Case CardIo.TDomeState.DomeRotateCW
                    Return "Rotate CW"
                Case CardIo.TDomeState.DomeRotateCCW
                    Return "Rotate CCW"
                Case CardIo.TDomeState.DomeRotateTo
                    Return "Rotate To"
                Case CardIo.TDomeState.DomeOnStanBy
                    Return "StandBy"
                Case CardIo.TDomeState.DomeFindHome
                    Return "FindHome"
                Case CardIo.TDomeState.DomeUnknown
                    Return "Card Error"
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Starts the card's own homing routine; its result goes to ErrorNum.
    ''' </summary>
    Public Sub FindHome()
        Card.FindHome(myDome.CardError.ErrorNum)
    End Sub

    ''' <summary>
    ''' Reads Checked only when the CCW relay is on and the CW relay is off. The setter switches the
    ''' CCW relay alone, through the cache comparison in setStateOutDigitalChannel.
    ''' </summary>
    Public Property DomeRotateCCW() As CheckState
        Get

            DomeRotateCCW = CheckState.Unchecked

            If Me.Out(CardIo.TOutRole.RotateCCW) = CheckState.Checked And _
            Me.Out(CardIo.TOutRole.RotateCW) = CheckState.Unchecked Then
                DomeRotateCCW = CheckState.Checked
            End If

        End Get
        Set(ByVal Value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.RotateCCW, Value)
        End Set
    End Property

    Public Property DomeRotateCW() As CheckState
        Get

            DomeRotateCW = CheckState.Unchecked
            If Me.Out(CardIo.TOutRole.RotateCW) = CheckState.Checked And _
            Me.Out(CardIo.TOutRole.RotateCCW) = CheckState.Unchecked Then
                DomeRotateCW = CheckState.Checked
            End If

        End Get
        Set(ByVal Value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.RotateCW, Value)
        End Set
    End Property

    ''' <summary>
    ''' The getter reads Checked when both rotation relays are off. The setter ignores its value and
    ''' issues Card.Stop.
    ''' </summary>
    Public Property DomeStop() As CheckState
        Get

            DomeStop = CheckState.Unchecked
            If Me.Out(CardIo.TOutRole.RotateCCW) = CheckState.Unchecked And _
            Me.Out(CardIo.TOutRole.RotateCW) = CheckState.Unchecked Then
                DomeStop = CheckState.Checked
            End If

        End Get
        Set(ByVal Value As CheckState)
            Card.Stop(myDome.CardError.ErrorNum)
        End Set
    End Property


    ''' <summary>
    ''' Clamps the pulse count to 0 to 65535 so that CUShort cannot overflow; for example, 70000
    ''' becomes 65535 and −5 becomes 0. Directions other than CW and CCW send nothing.
    ''' </summary>
    Public Sub DomeRotate(ByVal direction As CardIo.TDomeState, ByVal DeltaAzCounter As Long)

        If DeltaAzCounter > 65535 Then DeltaAzCounter = 65535
        If DeltaAzCounter < 0 Then DeltaAzCounter = 0

        DeltaAzCounter = Convert.ToUInt16(DeltaAzCounter)

        Select Case direction
            Case CardIo.TDomeState.DomeRotateCW
                Card.CWRotation(CUShort(DeltaAzCounter), myDome.CardError.ErrorNum)

            Case CardIo.TDomeState.DomeRotateCCW
                Card.CCWRotation(CUShort(DeltaAzCounter), myDome.CardError.ErrorNum)

        End Select


    End Sub

#End Region


#Region "ShutterInput, Output"

    Property Shutter_1_Command() As CardIo.TShutterState
        Get
            Return m_Shutter_1_Command
        End Get
        Set(ByVal Value As CardIo.TShutterState)
            m_Shutter_1_Command = Value
        End Set
    End Property

    Property Shutter_1_CommandOld() As CardIo.TShutterState
        Get
            Return m_Shutter_1_Command_Old
        End Get
        Set(ByVal Value As CardIo.TShutterState)
            m_Shutter_1_Command_Old = Value
        End Set
    End Property

    ''' <summary>
    ''' Later checks override earlier ones, so a running relay beats an end sensor, and an end
    ''' sensor beats an idle relay pair. For example, with the open sensor on and the open relay
    ''' still driven, the result is ShutterIsOpening. CheckState values are used as Boolean, so any
    ''' non-Unchecked state counts as true.
    ''' </summary>
    Public ReadOnly Property Shutter_1_State() As CardIo.TShutterState
        Get

            m_Shutter_1_State = CardIo.TShutterState.ShutterUnknown

            If Me.Shutter_1_Stop Then
                m_Shutter_1_State = CardIo.TShutterState.ShutterStop
            End If

            If Me.Inp(CardIo.TInpRole.Shutter_1_Open) Then
                m_Shutter_1_State = CardIo.TShutterState.ShutterIsOpen
            End If

            If Me.Inp(CardIo.TInpRole.Shutter_1_Close) Then
                m_Shutter_1_State = CardIo.TShutterState.ShutterIsClose
            End If

            If Me.Shutter_1_Close Then
                m_Shutter_1_State = CardIo.TShutterState.ShutterIsClosing
            End If
            If Me.Shutter_1_Open Then
                m_Shutter_1_State = CardIo.TShutterState.ShutterIsOpening
            End If
            Return m_Shutter_1_State
        End Get
    End Property

    ''' <summary>
    ''' Uses the state cached by the last Shutter_1_State read. "Shutter Error" is both the default
    ''' and the Unknown text.
    ''' </summary>
    Public ReadOnly Property Shutter_1_StateTxt() As String
        Get
            Shutter_1_StateTxt = "Shutter Error"
            Select Case m_Shutter_1_State
                Case CardIo.TShutterState.ShutterIsOpen
                    Return "Open"
                Case CardIo.TShutterState.ShutterIsClose
                    Return "Close"
                Case CardIo.TShutterState.ShutterStop
                    Return "Stopped"
                Case CardIo.TShutterState.ShutterIsClosing
                    Return "Closing Now"
                Case CardIo.TShutterState.ShutterIsOpening
                    Return "Opening Now"
                Case CardIo.TShutterState.ShutterUnknown
                    Return "Shutter Error"
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Checked only when the open relay is on and the close relay is off, so both relays on reads
    ''' neither as opening nor as closing.
    ''' </summary>
    Public Property Shutter_1_Open() As CheckState
        Get
            Shutter_1_Open = CheckState.Unchecked
            If Me.Out(CardIo.TOutRole.Shutter_1_Open) = CheckState.Checked And
                Me.Out(CardIo.TOutRole.Shutter_1_Close) = CheckState.Unchecked Then
                Shutter_1_Open = CheckState.Checked
            End If
        End Get
        Set(ByVal Value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.Shutter_1_Open, Value)
        End Set
    End Property

    Public Property Shutter_1_Close() As CheckState
        Get
            Shutter_1_Close = CheckState.Unchecked
            If Me.Out(CardIo.TOutRole.Shutter_1_Open) = CheckState.Unchecked And
                Me.Out(CardIo.TOutRole.Shutter_1_Close) = CheckState.Checked Then
                Shutter_1_Close = CheckState.Checked
            End If
        End Get
        Set(ByVal Value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.Shutter_1_Close, Value)
        End Set
    End Property

    ''' <summary>
    ''' The setter ignores its value: it clears the close relay, then the open relay, and then calls
    ''' the same Card.Stop that DomeStop uses. The clears go through the cache comparison, so a
    ''' relay the cache already shows as off is not sent.
    ''' </summary>
    Public Property Shutter_1_Stop() As CheckState
        Get
            Shutter_1_Stop = CheckState.Unchecked
            If Me.Out(CardIo.TOutRole.Shutter_1_Open) = CheckState.Unchecked And
                    Me.Out(CardIo.TOutRole.Shutter_1_Close) = CheckState.Unchecked Then
                Shutter_1_Stop = CheckState.Checked
            End If
        End Get
        Set(ByVal Value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.Shutter_1_Close, CheckState.Unchecked)
            setStateOutDigitalChannel(CardIo.TOutRole.Shutter_1_Open, CheckState.Unchecked)
            Card.Stop(myDome.CardError.ErrorNum)
        End Set
    End Property

    Property Shutter_2_Command() As CardIo.TShutterState
        Get
            Return m_Shutter_2_Command
        End Get
        Set(ByVal Value As CardIo.TShutterState)
            m_Shutter_2_Command = Value
        End Set
    End Property

    Property Shutter_2_CommandOld() As CardIo.TShutterState
        Get
            Return m_Shutter_2_Command_Old
        End Get
        Set(ByVal Value As CardIo.TShutterState)
            m_Shutter_2_Command_Old = Value
        End Set
    End Property

    ''' <summary>
    ''' Same precedence as Shutter_1_State, applied to the shutter 2 relays and end sensors.
    ''' </summary>
    Public ReadOnly Property Shutter_2_State() As CardIo.TShutterState
        Get

            m_Shutter_2_State = CardIo.TShutterState.ShutterUnknown

            If Me.Shutter_2_Stop Then
                m_Shutter_2_State = CardIo.TShutterState.ShutterStop
            End If

            If Me.Inp(CardIo.TInpRole.Shutter_2_Open) Then
                m_Shutter_2_State = CardIo.TShutterState.ShutterIsOpen
            End If

            If Me.Inp(CardIo.TInpRole.Shutter_2_Close) Then
                m_Shutter_2_State = CardIo.TShutterState.ShutterIsClose
            End If

            If Me.Shutter_2_Close Then
                m_Shutter_2_State = CardIo.TShutterState.ShutterIsClosing
            End If
            If Me.Shutter_2_Open Then
                m_Shutter_2_State = CardIo.TShutterState.ShutterIsOpening
            End If
            Return m_Shutter_2_State

        End Get
    End Property

    Public ReadOnly Property Shutter_2_StateTxt() As String
        Get
            Shutter_2_StateTxt = "Shutter Error"
            Select Case m_Shutter_2_State
                Case CardIo.TShutterState.ShutterIsOpen
                    Return "Open"
                Case CardIo.TShutterState.ShutterIsClose
                    Return "Close"
                Case CardIo.TShutterState.ShutterStop
                    Return "Stopped"
                Case CardIo.TShutterState.ShutterIsClosing
                    Return "Closing Now"
                Case CardIo.TShutterState.ShutterIsOpening
                    Return "Opening Now"
                Case CardIo.TShutterState.ShutterUnknown
                    Return "Shutter Error"
            End Select
        End Get
    End Property


    Public Property Shutter_2_Open() As CheckState
        Get
            Shutter_2_Open = CheckState.Unchecked
            If Me.Out(CardIo.TOutRole.Shutter_2_Open) = CheckState.Checked And _
            Me.Out(CardIo.TOutRole.Shutter_2_Close) = CheckState.Unchecked Then
                Shutter_2_Open = CheckState.Checked
            End If
        End Get
        Set(ByVal Value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.Shutter_2_Open, Value)
        End Set
    End Property

    Public Property Shutter_2_Close() As CheckState
        Get
            Shutter_2_Close = CheckState.Unchecked
            If Me.Out(CardIo.TOutRole.Shutter_2_Open) = CheckState.Unchecked And _
            Me.Out(CardIo.TOutRole.Shutter_2_Close) = CheckState.Checked Then
                Shutter_2_Close = CheckState.Checked
            End If
        End Get
        Set(ByVal Value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.Shutter_2_Close, Value)
        End Set
    End Property

    ''' <summary>
    ''' The setter ignores its value and clears both shutter 2 channels directly. It skips the cache
    ''' comparison and does not call Card.Stop, unlike Shutter_1_Stop.
    ''' </summary>
    Public Property Shutter_2_Stop() As CheckState
        Get
            Shutter_2_Stop = CheckState.Unchecked
            If Me.Out(CardIo.TOutRole.Shutter_2_Open) = CheckState.Unchecked And _
            Me.Out(CardIo.TOutRole.Shutter_2_Close) = CheckState.Unchecked Then
                Shutter_2_Stop = CheckState.Checked
            End If
        End Get
        Set(ByVal Value As CheckState)
            CardClearDigitalChannel(CardIo.TOutRole.Shutter_2_Open)
            CardClearDigitalChannel(CardIo.TOutRole.Shutter_2_Close)
        End Set
    End Property

#End Region

#Region "Other Input, Output"

    ''' <summary>
    ''' Each auxiliary relay property reads its cached output bit. Its setter switches the relay
    ''' through setStateOutDigitalChannel, so the cache must be current for a change to be sent.
    ''' </summary>
    Public Property TelescopeOnOff() As CheckState
        Get
            TelescopeOnOff = CheckState.Unchecked
            If Me.Out(CardIo.TOutRole.TelescopeOnOff) = CheckState.Checked Then TelescopeOnOff = CheckState.Checked
        End Get
        Set(ByVal Value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.TelescopeOnOff, Value)
        End Set
    End Property

    Public Property CCDOnOff() As CheckState
        Get
            CCDOnOff = CheckState.Unchecked
            If Me.Out(CardIo.TOutRole.CCDOnOff) = CheckState.Checked Then CCDOnOff = CheckState.Checked
        End Get
        Set(ByVal Value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.CCDOnOff, Value)
        End Set
    End Property

    Public Property LightOnOff() As CheckState
        Get
            LightOnOff = CheckState.Unchecked
            If Me.Out(CardIo.TOutRole.LightOnOff) = CheckState.Checked Then LightOnOff = CheckState.Checked
        End Get
        Set(ByVal Value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.LightOnOff, Value)
        End Set
    End Property

    Public Property FanOnOff() As CheckState
        Get
            FanOnOff = CheckState.Unchecked
            If Me.Out(CardIo.TOutRole.FanOnOff) = CheckState.Checked Then FanOnOff = CheckState.Checked
        End Get
        Set(ByVal Value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.FanOnOff, Value)
        End Set
    End Property

    Public Property REL1_OnOff() As CheckState
        Get
            REL1_OnOff = CheckState.Unchecked
            If Me.Out(CardIo.TOutRole.Rel1) = CheckState.Checked Then REL1_OnOff = CheckState.Checked
        End Get
        Set(ByVal Value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.Rel1, Value)
        End Set
    End Property

    Public Property REL2_OnOff() As CheckState
        Get
            REL2_OnOff = CheckState.Unchecked
            If Me.Out(CardIo.TOutRole.Rel2) = CheckState.Checked Then REL2_OnOff = CheckState.Checked
        End Get
        Set(ByVal Value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.Rel2, Value)
        End Set
    End Property

    Public Property REL3_OnOff() As CheckState
        Get
            REL3_OnOff = CheckState.Unchecked
            If Me.Out(CardIo.TOutRole.Rel3) = CheckState.Checked Then REL3_OnOff = CheckState.Checked
        End Get
        Set(ByVal Value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.Rel3, Value)
        End Set
    End Property

    Public Property REL4_OnOff() As CheckState
        Get
            REL4_OnOff = CheckState.Unchecked
            If Me.Out(CardIo.TOutRole.Rel4) = CheckState.Checked Then REL4_OnOff = CheckState.Checked
        End Get
        Set(ByVal Value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.Rel4, Value)
        End Set
    End Property

    ''' <summary>
    ''' Shift, ScopeSync, WindSync and WeatherProtect use channels 29 to 32 from the role table, but
    ''' they are read back from state-word bits 28 to 31.
    ''' </summary>
    Public Property Shift() As CheckState
        Get
            Shift = CheckState.Unchecked
            If Me.Out(CardIo.TOutRole.Shift) = CheckState.Checked Then Shift = CheckState.Checked
        End Get
        Set(ByVal Value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.Shift, Value)
        End Set
    End Property

    Public Property ScopeSync() As CheckState
        Get
            ScopeSync = CheckState.Unchecked
            If Me.Out(CardIo.TOutRole.ScopeSync) = CheckState.Checked Then ScopeSync = CheckState.Checked
        End Get
        Set(ByVal Value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.ScopeSync, Value)
        End Set
    End Property

    Public Property WindSync() As CheckState
        Get
            WindSync = CheckState.Unchecked
            If Me.Out(CardIo.TOutRole.WindSync) = CheckState.Checked Then WindSync = CheckState.Checked
        End Get
        Set(ByVal Value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.WindSync, Value)
        End Set
    End Property

    Public Property WeatherProtect() As CheckState
        Get
            WeatherProtect = CheckState.Unchecked
            If Me.Out(CardIo.TOutRole.WeatherProtect) = CheckState.Checked Then WeatherProtect = CheckState.Checked
        End Get
        Set(ByVal Value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.WeatherProtect, Value)
        End Set
    End Property

    ''' <summary>
    ''' Debounce times pass through CUShort, so values outside 0 to 65535 throw OverflowException
    ''' before the card is called.
    ''' </summary>
    Public Sub CardSetDebounceTime_Counter(ByVal DebounceTime As Integer)
        Card.SetCounterDebounceTimeExt(CUShort(DebounceTime), myDome.CardError.ErrorNum)
    End Sub

    Public Sub CardSetDebounceTime_Sensors(ByVal DebounceTime As Integer)
        Card.SetDebounceTimeInputs(CUShort(DebounceTime), myDome.CardError.ErrorNum)
    End Sub

    Public Sub CardClearAllDigital()
        Card.ClearAllDigital(myDome.CardError.ErrorNum)
    End Sub
    ''' <summary>
    ''' The role is mapped to its configured channel and then converted with CByte, so the channel
    ''' must lie between 0 and 255.
    ''' </summary>
    Public Sub CardSetDigitalChannel(ByVal Channel As CardIo.TOutRole)
        Card.SetDigitalChannel(CByte(OutRoleToOutput(Channel)), myDome.CardError.ErrorNum)
    End Sub

    Public Sub CardClearDigitalChannel(ByVal Channel As CardIo.TOutRole)
        Card.ClearDigitalChannel(CByte(OutRoleToOutput(Channel)), myDome.CardError.ErrorNum)
    End Sub
    ''' <summary>
    ''' Sends a command only when the cached state differs from the wanted one, and does nothing for
    ''' Indeterminate. Because the cache comes from CardState_Current, a stale cache can hide a
    ''' change. For example, if the cache still shows Rel1 Checked after it dropped, setting Checked
    ''' sends nothing until the next refresh.
    ''' </summary>
    Public Sub setStateOutDigitalChannel(ByVal Channel As CardIo.TOutRole, ByVal state As CheckState)

        If Me.Out(Channel) <> state Then
            Select Case state
                Case CheckState.Checked
                    Me.CardSetDigitalChannel(Channel)
                Case CheckState.Unchecked
                    Me.CardClearDigitalChannel(Channel)
            End Select

        End If

    End Sub

#End Region

    ''' <summary>
    ''' Resets the card's azimuth counter through ResetCounter; the result goes to ErrorNum.
    ''' </summary>
    Public Sub CardResetCounter(ByVal CounterNr As Integer)
        Card.ResetCounter(myDome.CardError.ErrorNum)
    End Sub

    Public ReadOnly Property CounterAz() As Long
        Get
            Return m_CounterAz
        End Get
    End Property

    ''' <summary>
    ''' Reads the azimuth counter, falls back to the last good value after a brief pause on error,
    ''' and wraps negative readings by adding one full turn. For example, −10 with 720 pulses per
    ''' turn becomes 710. The result is kept in m_CounterAz for CounterAz and for the next failure.
    ''' </summary>
    Public Function CardReadCounter(ByVal CounterNr As Integer, ByVal direction As CardIo.TDomeState) As Integer

        CardReadCounter = Card.GetCounter(myDome.CardError.ErrorNum)

        If myDome.CardError.ErrorNum <> myDome.NO_ERROR Then
            CardReadCounter = CType(m_CounterAz, Integer)
            Dome_TopLevel_Command.Pause_Soft(100)
        End If


        If CardReadCounter < 0 Then
            CardReadCounter = My.Settings.Def_DomeAzCounterFor360 + CardReadCounter
        End If

        m_CounterAz = CardReadCounter

    End Function

#Region "DomeSimulator Controls"


    Public Property OnOffAllState() As CheckState
        Get
            Return Me.mOnOfAllState
        End Get
        Set(ByVal Value As CheckState)
            Me.mOnOfAllState = Value
        End Set
    End Property

    ''' <summary>
    ''' Firmware version strings come straight from the card, and each read also updates ErrorNum.
    ''' </summary>
    Public ReadOnly Property CardVersionFirmware() As String
        Get
            Return CStr(Card.GetVersionFirmware(myDome.CardError.ErrorNum))
        End Get
    End Property

    Public ReadOnly Property CardVersionFirmwareRotary() As String
        Get
            Return CStr(Card.GetVersionFirmwareRotary(myDome.CardError.ErrorNum))
        End Get
    End Property

    Public ReadOnly Property CardVersionDll() As String
        Get
            Return CStr(Card.DllVersion)
        End Get
    End Property

    Public Sub RestartUSBPort()
    End Sub

    ''' <summary>
    ''' The getter reads the card's auto-close mask and switches on the setting for each set bit,
    ''' from bit 0 (rain) to bit 6 (dome battery). It never turns a flag off. The setter ignores its
    ''' value and rebuilds the mask from settings with weights 1 to 64, matching those bits. For
    ''' example, rain plus power loss gives 1 + 4 = 5.
    ''' </summary>
    Public Property Shutter_AutoClose_Events() As Integer
        Get


            Dim i As Integer
            Dim x As Byte = Card.GetAutoCloseEvents(myDome.CardError.ErrorNum)

            If getBit(x, 0) = CheckState.Checked Then
                My.Settings.Def_Use_Card_Rain_Sensor = True
            End If

            If getBit(x, 1) = CheckState.Checked Then
                My.Settings.Def_Use_Card_Cloud_Sensor = True
            End If
            If getBit(x, 2) = CheckState.Checked Then
                My.Settings.Def_Use_Card_NoPower_Sensor = True
            End If
            If getBit(x, 3) = CheckState.Checked Then
                My.Settings.Def_Use_Low_Shutter_Battery_Treshold = True
            End If
            If getBit(x, 4) = CheckState.Checked Then
                My.Settings.Def_Use_Card_PCLink_Sensor = True
            End If
            If getBit(x, 5) = CheckState.Checked Then
                My.Settings.Def_Use_Card_FreeInput_Sensor = True
            End If
            If getBit(x, 6) = CheckState.Checked Then
                My.Settings.Def_Use_Low_Dome_Battery_Treshold = True
            End If

            Return x
        End Get
        Set(ByVal Value As Integer)

            Dim AutoCloseEvent As Integer = 0

            If My.Settings.Def_Use_Card_Rain_Sensor Then AutoCloseEvent += 1
            If My.Settings.Def_Use_Card_Cloud_Sensor Then AutoCloseEvent += 2
            If My.Settings.Def_Use_Card_NoPower_Sensor Then AutoCloseEvent += 4
            If My.Settings.Def_Use_Low_Shutter_Battery_Treshold Then AutoCloseEvent += 8
            If My.Settings.Def_Use_Card_PCLink_Sensor Then AutoCloseEvent += 16
            If My.Settings.Def_Use_Card_FreeInput_Sensor Then AutoCloseEvent += 32
            If My.Settings.Def_Use_Low_Dome_Battery_Treshold Then AutoCloseEvent += 64


            Card.SetAutoCloseEvents(CByte(AutoCloseEvent), myDome.CardError.ErrorNum)
        End Set
    End Property

    ''' <summary>
    ''' Only acts when the card firmware compares greater than myDome.mNewFirmvareVersion. Otherwise
    ''' the setter does nothing and mSavePosition keeps its earlier value, which starts as True.
    ''' </summary>
    Public Property SavePosition() As Boolean
        Get
            Return Me.mSavePosition
        End Get
        Set(ByVal Value As Boolean)
            If CardVersionFirmware > myDome.mNewFirmvareVersion Then
                If Value = True Then
                    Card.EnablePosSave(myDome.CardError.ErrorNum)
                    Me.mSavePosition = True
                Else
                    Card.DisablePosSave(myDome.CardError.ErrorNum)
                    Me.mSavePosition = False
                End If
            End If

        End Set
    End Property

    ''' <summary>
    ''' Reads the extended counter. On success it caches the value; on error it returns the last
    ''' good value after a brief pause. CardRotateCounter_Get returns that cache without calling the
    ''' card.
    ''' </summary>
    Public ReadOnly Property CardRotateCounter_Read() As Long
        Get
            Dim i As Long
            i = Card.GetCounterExt(myDome.CardError.ErrorNum)

            If myDome.CardError.ErrorNum = myDome.NO_ERROR Then
                CardRotateCounter_Read = i
                m_CardRotateCounter = i
            Else
                CardRotateCounter_Read = m_CardRotateCounter
                Dome_TopLevel_Command.Pause_Soft(100)
            End If
        End Get
    End Property
    Public ReadOnly Property CardRotateCounter_Get() As Long
        Get
            Return m_CardRotateCounter
        End Get
    End Property

    Public Sub CardRotateCounter_Reset()
        Card.ResetCounterExt(myDome.CardError.ErrorNum)
    End Sub

    ''' <summary>
    ''' Returns the card object's own error property, which is separate from the shared
    ''' myDome.CardError.ErrorNum.
    ''' </summary>
    Public ReadOnly Property ErrorNumStr() As String
        Get
            Return Card.ErrorNum
        End Get
    End Property
    Public ReadOnly Property ErrorInfo() As Object
        Get
            Return Card.ErrorInfo
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Power state byte 1 reads as Unchecked and 0 as Checked. Any other byte returns Nothing,
    ''' which for CheckState is Unchecked. The setter maps Checked to StandByOff and Unchecked to
    ''' StandByOn, so Checked means the card is out of standby.
    ''' </summary>
    Public Property PowerOnOff() As CheckState
        Get
            Dim z As Byte = Card.GetPowerState(myDome.CardError.ErrorNum)
            Select Case z
                Case 1
                    Return CheckState.Unchecked
                Case 0
                    Return CheckState.Checked
            End Select
            Return Nothing
        End Get
        Set(ByVal Value As CheckState)
            Select Case Value
                Case CheckState.Checked
                    Card.StandByOff(myDome.CardError.ErrorNum)
                Case CheckState.Unchecked
                    Card.StandByOn(myDome.CardError.ErrorNum)
            End Select
        End Set
    End Property

    Public Sub SafeCommunication_Start()
        Card.StartSafeCommunication(myDome.CardError.ErrorNum)
    End Sub
    Public Sub SafeCommunication_Stop()
        Card.StopSafeCommunication(myDome.CardError.ErrorNum)
    End Sub

    Public ReadOnly Property Multimeter_LinkStrength() As Object
        Get
            Return Card.GetLinkStrength(myDome.CardError.ErrorNum)
        End Get
    End Property

    ''' <summary>
    ''' Temperatures are card readings plus a per-sensor offset from settings. The result is
    ''' returned as Object.
    ''' </summary>
    Public ReadOnly Property Multimeter_Temperature_In() As Object
        Get
            Return Card.GetTempIn(myDome.CardError.ErrorNum) + My.Settings.Def_Temp_Offset_In
        End Get
    End Property

    Public ReadOnly Property Multimeter_Temperature_Out() As Object
        Get
            Return Card.GetTempOut(myDome.CardError.ErrorNum) + My.Settings.Def_Temp_Offset_Out
        End Get
    End Property

    Public ReadOnly Property Multimeter_Temperature_HumiditySensor() As Object
        Get
            Return Card.GetTempHum(myDome.CardError.ErrorNum) + CDbl(My.Settings.Def_Temp_Offset_Humidity)
        End Get
    End Property
    Public ReadOnly Property Multimeter_Humidity() As Object
        Get
            Return Card.GetHum(myDome.CardError.ErrorNum)
        End Get
    End Property

    Public ReadOnly Property Multimeter_Preassure() As Object
        Get
            Return Card.GetPressure(myDome.CardError.ErrorNum)
        End Get
    End Property

    ''' <summary>
    ''' Main-unit readings come from MainAnalog2 (internal) and MainAnalog1 (battery). Shutter-unit
    ''' readings come from Analog2 and Analog1.
    ''' </summary>
    Public ReadOnly Property Multimeter_PowerSource12V_Internal_Main() As Object
        Get
            Return Card.GetMainAnalog2(myDome.CardError.ErrorNum)
        End Get
    End Property
    Public ReadOnly Property Multimeter_PowerSource12V_Internal_Shutter() As Object
        Get
            Return Card.GetAnalog2(myDome.CardError.ErrorNum)
        End Get
    End Property

    Public ReadOnly Property Multimeter_PowerSource12V_Battery_Main() As Object
        Get
            Return Card.GetMainAnalog1(myDome.CardError.ErrorNum)
        End Get
    End Property

    Public ReadOnly Property Multimeter_PowerSource12V_Battery_Shutter() As Object
        Get
            Return Card.GetAnalog1(myDome.CardError.ErrorNum)
        End Get
    End Property

    ''' <summary>
    ''' Reads the power-failure input from the card and caches it in m_PowerFailure. Inp12, and so
    ''' the PowerFailure slot filled by CardState_Current, reads that cache, so this property must
    ''' be read first for the slot to be current.
    ''' </summary>
    Public ReadOnly Property Input_PowerFailure() As CheckState
        Get
            Dim value As Boolean = Card.Get230(myDome.CardError.ErrorNum)
            If value = 0 Then
                m_PowerFailure = CheckState.Unchecked
            Else
                m_PowerFailure = CheckState.Checked
            End If

            Return CType(m_PowerFailure, CheckState)
        End Get
    End Property

    ''' <summary>
    ''' These sensor properties read the input cache filled by CardState_Current rather than calling
    ''' the card.
    ''' </summary>
    Public ReadOnly Property Input_ObservatorySafe() As System.Windows.Forms.CheckState
        Get
            Return Me.Inp(CardIo.TInpRole.ObservatorySafe)
        End Get
    End Property

    Public ReadOnly Property Input_RainSensor() As System.Windows.Forms.CheckState
        Get
            Return Me.Inp(CardIo.TInpRole.RainSensor)
        End Get
    End Property

    Public ReadOnly Property Input_CloudSensor() As System.Windows.Forms.CheckState
        Get
            Return Me.Inp(CardIo.TInpRole.CloudSensor)
        End Get
    End Property

    Public ReadOnly Property Input_ScopeAtHomeSensor() As CheckState
        Get
            Return Me.Inp(CardIo.TInpRole.ScopeAthome)
        End Get
    End Property

    Public ReadOnly Property Input_FreeInputSensor() As CheckState
        Get
            Return Me.Inp(CardIo.TInpRole.FreeInput)
        End Get
    End Property

    ''' <summary>
    ''' Battery thresholds are read from and written to the card directly, and are not kept in
    ''' fields; CardOpen pushes the settings values through these setters.
    ''' </summary>
    Public Property Low_Battery_Treshold_Shutter() As Single
        Get
            Dim x As Single = Card.GetLowVoltageRotary(myDome.CardError.ErrorNum)
            Return x
        End Get
        Set(ByVal Value As Single)
            Card.SetLowVoltageRotary(Value, myDome.CardError.ErrorNum)
        End Set
    End Property

    Public Property Low_Battery_Treshold_Dome() As Single
        Get
            Dim x As Single = Card.GetLowVoltageMain(myDome.CardError.ErrorNum)
            Return x
        End Get
        Set(ByVal Value As Single)
            Card.SetLowVoltageMain(Value, myDome.CardError.ErrorNum)
        End Set
    End Property

    ''' <summary>
    ''' Maps a relay name to the card's thermostat relay code, ignoring case. An unknown name
    ''' returns none (0). The parameter has no declared type, so ToUpper is resolved at run time.
    ''' </summary>
    Public Function Thermostate_RelayName_To_RelayNumber(ByVal RelayName) As Byte

        Thermostate_RelayName_To_RelayNumber = CByte(0)

        Select Case RelayName.ToUpper
            Case "TELESCOPE"
                Thermostate_RelayName_To_RelayNumber = CByte(Relays_Number_For_Thermostate.r_scope)
            Case "CCD"
                Thermostate_RelayName_To_RelayNumber = CByte(Relays_Number_For_Thermostate.r_ccd)
            Case "LIGHT"
                Thermostate_RelayName_To_RelayNumber = CByte(Relays_Number_For_Thermostate.r_light)
            Case "FAN"
                Thermostate_RelayName_To_RelayNumber = CByte(Relays_Number_For_Thermostate.r_fan)
            Case "REL1"
                Thermostate_RelayName_To_RelayNumber = CByte(Relays_Number_For_Thermostate.r_1)
            Case "REL2"
                Thermostate_RelayName_To_RelayNumber = CByte(Relays_Number_For_Thermostate.r_2)
            Case "REL3"
                Thermostate_RelayName_To_RelayNumber = CByte(Relays_Number_For_Thermostate.r_3)
            Case "REL4"
                Thermostate_RelayName_To_RelayNumber = CByte(Relays_Number_For_Thermostate.r_4)
            Case "REL_SHUTTER_1_OPEN"
                Thermostate_RelayName_To_RelayNumber = CByte(Relays_Number_For_Thermostate.r_open1)
            Case "REL_SHUTTER_1_CLOSE"
                Thermostate_RelayName_To_RelayNumber = CByte(Relays_Number_For_Thermostate.r_close1)
            Case "REL_SHUTTER_2_OPEN"
                Thermostate_RelayName_To_RelayNumber = CByte(Relays_Number_For_Thermostate.r_open2)
            Case "REL_SHUTTER_2_CLOSE"
                Thermostate_RelayName_To_RelayNumber = CByte(Relays_Number_For_Thermostate.r_close2)
            Case Else
                Thermostate_RelayName_To_RelayNumber = CByte(Relays_Number_For_Thermostate.none)
        End Select

    End Function

    ''' <summary>
    ''' Inverse of the name mapping. Codes without a name here, such as r_cw and r_ccw, come back as
    ''' "NONE", and "NONE" maps forward to 0.
    ''' </summary>
    Public Function Thermostate_RelayNumber_To_RelayName(ByVal ThermostateNumber) As String

        Thermostate_RelayNumber_To_RelayName = "NONE"

        Select Case ThermostateNumber
            Case Relays_Number_For_Thermostate.r_scope
                Thermostate_RelayNumber_To_RelayName = "TELESCOPE"
            Case Relays_Number_For_Thermostate.r_ccd
                Thermostate_RelayNumber_To_RelayName = "CCD"
            Case Relays_Number_For_Thermostate.r_light
                Thermostate_RelayNumber_To_RelayName = "LIGHT"
            Case Relays_Number_For_Thermostate.r_fan
                Thermostate_RelayNumber_To_RelayName = "FAN"
            Case Relays_Number_For_Thermostate.r_1
                Thermostate_RelayNumber_To_RelayName = "REL1"
            Case Relays_Number_For_Thermostate.r_2
                Thermostate_RelayNumber_To_RelayName = "REL2"
            Case Relays_Number_For_Thermostate.r_3
                Thermostate_RelayNumber_To_RelayName = "REL3"
            Case Relays_Number_For_Thermostate.r_4
                Thermostate_RelayNumber_To_RelayName = "REL4"
            Case Relays_Number_For_Thermostate.r_open1
                Thermostate_RelayNumber_To_RelayName = "REL_SHUTTER_1_OPEN"
            Case Relays_Number_For_Thermostate.r_close1
                Thermostate_RelayNumber_To_RelayName = "REL_SHUTTER_1_CLOSE"
            Case Relays_Number_For_Thermostate.r_open2
                Thermostate_RelayNumber_To_RelayName = "REL_SHUTTER_2_OPEN"
            Case Relays_Number_For_Thermostate.r_close2
                Thermostate_RelayNumber_To_RelayName = "REL_SHUTTER_2_CLOSE"
            Case Else
                Thermostate_RelayNumber_To_RelayName = "NONE"
        End Select


    End Function

    ''' <summary>
    ''' Mode 0, 1 and 2 map to "None", "Lower" and "Biger"; any other value gives "None". The
    ''' inverse function below accepts the same three words in any case.
    ''' </summary>
    Public Function Thermostate_Mode_To_HeatingMode(ByVal mode) As String

        Thermostate_Mode_To_HeatingMode = "None"
        Select Case mode
            Case 0
                Return "None"
            Case 1
                Return "Lower"
            Case 2
                Return "Biger"
        End Select

    End Function

    ''' <summary>
    ''' An unrecognised word leaves the result at 0, the same as "NONE".
    ''' </summary>
    Public Function Thermostate_HeatingMode_To_Mode(ByVal CstrMode As String) As Byte
        CstrMode = CstrMode.ToUpper
        Thermostate_HeatingMode_To_Mode = CByte(0)
        Select Case CstrMode
            Case "LOWER"
                Thermostate_HeatingMode_To_Mode = CByte(1)
            Case "BIGER"
                Thermostate_HeatingMode_To_Mode = CByte(2)
            Case "NONE"
                Thermostate_HeatingMode_To_Mode = CByte(0)
        End Select

    End Function

    ''' <summary>
    ''' Copies all three thermostats' threshold, two relays, mode and hysteresis from the card into
    ''' settings. It does not save the settings. Each call overwrites ErrorNum, so only the last
    ''' read's status survives.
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
    ''' Mirror of the method above: settings values are converted to card codes and written to all
    ''' three thermostats, and only the last write's status stays in ErrorNum.
    ''' </summary>
    Public Sub Thermostats_Set_Settings_In_Card()

        Card.SetTherm1Val(CSng(My.Settings.Def_Temp_In_Treshold), myDome.CardError.ErrorNum)
        Card.SetTherm2Val(CSng(My.Settings.Def_Temp_Out_Treshold), myDome.CardError.ErrorNum)
        Card.SetTherm3Val(CSng(My.Settings.Def_Temp_Hum_Treshold), myDome.CardError.ErrorNum)

        Card.SetTherm1Out1(Thermostate_RelayName_To_RelayNumber(My.Settings.Def_Temp_In_ActiveRelay1), myDome.CardError.ErrorNum)
        Card.SetTherm2Out1(Thermostate_RelayName_To_RelayNumber(My.Settings.Def_Temp_Out_ActiveRelay1), myDome.CardError.ErrorNum)
        Card.SetTherm3Out1(Thermostate_RelayName_To_RelayNumber(My.Settings.Def_Temp_Hum_ActiveRelay1), myDome.CardError.ErrorNum)

        Card.SetTherm1Out2(Thermostate_RelayName_To_RelayNumber(My.Settings.Def_Temp_In_ActiveRelay2), myDome.CardError.ErrorNum)
        Card.SetTherm2Out2(Thermostate_RelayName_To_RelayNumber(My.Settings.Def_Temp_Out_ActiveRelay2), myDome.CardError.ErrorNum)
        Card.SetTherm3Out2(Thermostate_RelayName_To_RelayNumber(My.Settings.Def_Temp_Hum_ActiveRelay2), myDome.CardError.ErrorNum)

        Card.SetTherm1Mode(Thermostate_HeatingMode_To_Mode(My.Settings.Def_Temp_In_Active_If_Biger_Lower), myDome.CardError.ErrorNum)
        Card.SetTherm2Mode(Thermostate_HeatingMode_To_Mode(My.Settings.Def_Temp_Out_Active_If_Biger_Lower), myDome.CardError.ErrorNum)
        Card.SetTherm3Mode(Thermostate_HeatingMode_To_Mode(My.Settings.Def_Temp_Hum_Active_If_Biger_Lower), myDome.CardError.ErrorNum)

        Card.SetTherm1Hist(CSng(My.Settings.Def_Temp_In_Hist), myDome.CardError.ErrorNum)
        Card.SetTherm2Hist(CSng(My.Settings.Def_Temp_Out_Hist), myDome.CardError.ErrorNum)
        Card.SetTherm3Hist(CSng(My.Settings.Def_Temp_Hum_Hist), myDome.CardError.ErrorNum)

    End Sub

    ''' <summary>
    ''' With an encoder, the count comes from the card. Without one, the count moves by one on each
    ''' read while the shutter is moving, so its rate depends on how often it is polled. Each read
    ''' re-evaluates Shutter_1_State, which uses the cached relays and sensors.
    ''' </summary>
    Public Property Shutter_1_Counter() As Long
        Get

            If My.Settings.Def_Shutter_1_Have_Encoder Then
                m_shutter_1_counter = Card.GetRotaryCounter1(myDome.CardError.ErrorNum)
            Else
                If Shutter_1_State = CardIo.TShutterState.ShutterIsOpening Then
                    m_shutter_1_counter = m_shutter_1_counter + 1
                End If
                If Shutter_1_State = CardIo.TShutterState.ShutterIsClosing Then
                    m_shutter_1_counter = m_shutter_1_counter - 1

                End If

            End If

            ' The maximum grows to any larger count and is written to settings before the
            ' end-sensor snaps below. For example, with a maximum of 200, a read while opening at
            ' 200 gives 201 and stores 201.
            If m_shutter_1_counter > m_shutter_1_Counter_MaxValue Then
                m_shutter_1_Counter_MaxValue = m_shutter_1_counter
                My.Settings.Def_Shutter_1_Counter_MaxValue = m_shutter_1_Counter_MaxValue

            End If

            ' A closed sensor zeroes both the local count and the card's rotary counter. An open
            ' sensor snaps the count to the current maximum.
            If Shutter_1_State = CardIo.TShutterState.ShutterIsClose Then
                m_shutter_1_counter = 0
                Card.ResetRotaryCounter1(myDome.CardError.ErrorNum)
            End If

            If Shutter_1_State = CardIo.TShutterState.ShutterIsOpen Then
                m_shutter_1_counter = m_shutter_1_Counter_MaxValue
            End If

            Return m_shutter_1_counter

        End Get
        Set(ByVal Value As Long)
            ' Setting 0 also resets the card's rotary counter, so the encoder and local count
            ' restart together.
            m_shutter_1_counter = Value
            If Value = 0 Then
                Card.ResetRotaryCounter1(myDome.CardError.ErrorNum)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same counting rules as Shutter_1_Counter, applied to shutter 2, its encoder and its rotary
    ''' counter.
    ''' </summary>
    Public Property Shutter_2_Counter() As Long
        Get
            If My.Settings.Def_Shutter_2_Have_Encoder Then
                m_shutter_2_counter = Card.GetRotaryCounter2(myDome.CardError.ErrorNum)
            Else
                If Shutter_2_State = CardIo.TShutterState.ShutterIsOpening Then
                    m_shutter_2_counter = m_shutter_2_counter + 1
                End If
                If Shutter_2_State = CardIo.TShutterState.ShutterIsClosing Then
                    m_shutter_2_counter = m_shutter_2_counter - 1

                End If

            End If

            If m_shutter_2_counter > m_shutter_2_Counter_MaxValue Then
                m_shutter_2_Counter_MaxValue = m_shutter_2_counter
                My.Settings.Def_Shutter_2_Counter_MaxValue = m_shutter_2_Counter_MaxValue
            End If

            If Shutter_2_State = CardIo.TShutterState.ShutterIsClose Then
                m_shutter_2_counter = 0
                Card.ResetRotaryCounter2(myDome.CardError.ErrorNum)
            End If

            If Shutter_2_State = CardIo.TShutterState.ShutterIsOpen Then
                m_shutter_2_counter = m_shutter_2_Counter_MaxValue
            End If

            Return m_shutter_2_counter

        End Get
        Set(ByVal Value As Long)
            m_shutter_2_counter = Value
            If Value = 0 Then
                Card.ResetRotaryCounter2(myDome.CardError.ErrorNum)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns the last computed count without touching the card or advancing the count.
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
    ''' Zero is stored as 1 so that the degree conversion never divides by zero. These setters do
    ''' not write settings.
    ''' </summary>
    Public Property Shutter_1_Counter_MaxValue() As Long
        Get
            Return m_shutter_1_Counter_MaxValue
        End Get
        Set(ByVal Value As Long)
            If Value = 0 Then Value = 1
            m_shutter_1_Counter_MaxValue = Value
        End Set
    End Property

    Public Property Shutter_2_Counter_MaxValue() As Long
        Get
            Return m_shutter_2_Counter_MaxValue
        End Get
        Set(ByVal Value As Long)
            If Value = 0 Then Value = 1
            m_shutter_2_Counter_MaxValue = Value
        End Set
    End Property

    ''' <summary>
    ''' Degrees are the maximum opening angle scaled by count over maximum count. For example, 90
    ''' degrees × 50 / 200 gives 22.5.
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
    ''' Bit 0 of the card's shutter byte selects two shutters. Bit 1 set means the shutter is not
    ''' powered by cable. For example, a byte of 2 gives one shutter, not cable-powered. The getter
    ''' rewrites both settings to match.
    ''' </summary>
    Public Property Shutters_Config() As Byte
        Get
            Dim x As Byte = Card.GetShutterConfig(myDome.CardError.ErrorNum)
            If getBit(x, 0) = CheckState.Checked Then
                My.Settings.Def_Use_Two_Shutters = True
            Else
                My.Settings.Def_Use_Two_Shutters = False

            End If

            If getBit(x, 1) = CheckState.Checked Then
                My.Settings.Def_Shutter_Powered_By_Cable = False
            Else
                My.Settings.Def_Shutter_Powered_By_Cable = True

            End If

            Return x
        End Get
        Set(ByVal Value As Byte)

            ' The setter ignores its value and builds the byte from settings: +1 for two shutters,
            ' +2 when not cable-powered.
            Dim i As Byte = CByte(0)

            If My.Settings.Def_Use_Two_Shutters = True Then
                i = CByte(i + 1)

            End If

            If My.Settings.Def_Shutter_Powered_By_Cable = False Then
                i = CByte(i + 2)

            End If

            Card.SetShutterConfig(i, myDome.CardError.ErrorNum)

        End Set
    End Property

    ''' <summary>
    ''' Encodes the two close-sequence settings into one byte. "1","2" gives 2; "2","1" and "2","2"
    ''' give 3; "1","1", "none","2" and "2","none" give 1; the other listed pairs, and any unlisted
    ''' strings, give 0. Comparisons are exact and case-sensitive.
    ''' </summary>
    Public Sub Shutters_Set_Auto_Close_Order()
        Dim i As Byte = CByte(0)

        If My.Settings.Def_Shutter_Sequence_Close_1 = "none" And My.Settings.Def_Shutter_Sequence_Close_2 = "none" Then
            i = CByte(0)
        End If

        If My.Settings.Def_Shutter_Sequence_Close_1 = "none" And My.Settings.Def_Shutter_Sequence_Close_2 = "1" Then
            i = CByte(0)
        End If
        If My.Settings.Def_Shutter_Sequence_Close_1 = "none" And My.Settings.Def_Shutter_Sequence_Close_2 = "2" Then
            i = CByte(1)
        End If


        If My.Settings.Def_Shutter_Sequence_Close_1 = "1" And My.Settings.Def_Shutter_Sequence_Close_2 = "none" Then
            i = CByte(0)
        End If

        If My.Settings.Def_Shutter_Sequence_Close_1 = "1" And My.Settings.Def_Shutter_Sequence_Close_2 = "1" Then
            i = CByte(1)
        End If

        If My.Settings.Def_Shutter_Sequence_Close_1 = "1" And My.Settings.Def_Shutter_Sequence_Close_2 = "2" Then
            i = CByte(2)
        End If


        If My.Settings.Def_Shutter_Sequence_Close_1 = "2" And My.Settings.Def_Shutter_Sequence_Close_2 = "none" Then
            i = CByte(1)
        End If

        If My.Settings.Def_Shutter_Sequence_Close_1 = "2" And My.Settings.Def_Shutter_Sequence_Close_2 = "1" Then
            i = CByte(3)
        End If

        If My.Settings.Def_Shutter_Sequence_Close_1 = "2" And My.Settings.Def_Shutter_Sequence_Close_2 = "2" Then
            i = CByte(3)
        End If


        Card.SetAutoCloseOrder(i, myDome.CardError.ErrorNum)
    End Sub

    ''' <summary>
    ''' Starts full calibration, then polls the status every 200 through Pause_Soft until it returns
    ''' 0, blocking the caller meanwhile. It then shows the pulses-per-turn value and saves it to
    ''' settings only when the user confirms with OK.
    ''' </summary>
    Public Sub FullSystemCal()
        Dim res As UInteger


        Card.FullSystemCal(myDome.CardError.ErrorNum)

        While Card.GetStatus(myDome.CardError.ErrorNum) <> 0

            Dome_TopLevel_Command.Pause_Soft(200)

        End While

        res = Card.GetImpPerTurn(myDome.CardError.ErrorNum)

        Dim x As MsgBoxResult = MsgBox("Calibration Done" & vbNewLine & "Do you want to save new Az Counter for 360° value=" & res.ToString, MsgBoxStyle.OkCancel)
        If x = MsgBoxResult.Ok Then
            My.Settings.Def_DomeAzCounterFor360 = CInt(Card.GetImpPerTurn(myDome.CardError.ErrorNum))
        End If

    End Sub

    Public ReadOnly Property IsFullSystemCalReq() As Boolean
        Get
            Return Card.IsFullSystemCalReq(myDome.CardError.ErrorNum)
        End Get
    End Property

    ''' <summary>
    ''' Byte codes the card uses for thermostat relay outputs. The numbering does not follow the
    ''' declaration order; for example, r_2 is 1 and r_1 is 2.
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

End Class
