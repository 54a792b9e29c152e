''' <summary>
''' Wraps the card library object behind the dome driver's card interface. It opens and configures
''' the controller card from application settings, polls the card's packed digital state into cached
''' input and output arrays, and derives dome and shutter states from those caches. Reads go through
''' CardState_Current, which fetches one ULong word, decodes it bit by bit with getBit and refreshes
''' Inp and Out; DomeState, Shutter_1_State and the other state properties only combine those
''' caches, so they are as fresh as the last CardState_Current read. Writes go through
''' setStateOutDigitalChannel, which compares the request against the cache and turns a role into a
''' card channel number through OutRole. Every card call is handed myDome.CardError.ErrorNum as its
''' error slot, and CardOpen must run first, because it calls CardInit, which loads roles and names
''' and opens the device.
''' </summary>
Public Class MiveViaCard_v201
    ''' <summary>
    ''' The shutter position counters and learned full-travel counts start from saved settings.
    ''' Shutter_1_Counter and Shutter_2_Counter change them on every read, and they write a max
    ''' value back to settings whenever a counter goes past it.
    ''' </summary>
    Dim m_shutter_1_counter As Long = My.Settings.Def_Shutter_1_Counter
    Dim m_shutter_2_counter As Long = My.Settings.Def_Shutter_2_Counter
    Dim m_shutter_1_Counter_MaxValue As Long = My.Settings.Def_Shutter_1_Counter_MaxValue
    Dim m_shutter_2_Counter_MaxValue As Long = My.Settings.Def_Shutter_2_Counter_MaxValue
    ''' <summary>
    ''' These are the opening angles for a full travel. Shutter_1_Degrees_Position and
    ''' Shutter_2_Degrees_Position scale the counter fraction by them.
    ''' </summary>
    Dim m_shutter_1_MaxOpening_Degree As Double = My.Settings.Def_Shutter_1_MaxOpening_Degree
    Dim m_shutter_2_MaxOpening_Degree As Double = My.Settings.Def_Shutter_2_MaxOpening_Degree

    ''' <summary>
    ''' These are the relay numbers that the card's thermostat outputs take.
    ''' Thermostats_Set_Settings_In_Card sends them, and Thermostats_Get_Settings_From_Card turns
    ''' them back into names. The numbers do not follow the name digits: r_1 is 2 and r_2 is 1, r_3
    ''' is 4 and r_4 is 3. Map by member name, never by the digit in the name.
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
    ''' The default names are indexed by role value, and index 0 is left empty, because the cache
    ''' loops in this class start at 1. The input list has 14 entries, to match mInp's 0 to 13
    ''' range, and the output list has 19, to match mOut's 0 to 18.
    ''' </summary>
    Public DefInputName As String() = {"", "AzCounter", "RotateCCW", "AtHome", "Shutter 1 Open", "Shutter 1 Close", "PowerFailure", "Observatory Safe", "Cloud Sensor", "Rain Sensor", "Scope At Home", "Free Input", "Shutter 2 Open", "Shutter 2 Close"}
    Public DefOutputName As String() = {"", "Rotate CCW", "Rotate CW", "Shutter Open", "Shutter Close", "Telescope", "CCD", "Light", "FAN", "Relase 1", "Relase 2", "Relase 3", "Relase 4", "Shutter 2 Open", "Shutter 2 Close", "Shift", "Scope Sync", "Wind Sync", "Weather Protect"}
    '--------------------------
    Public CardType As CardIo.TCardTypes = CardIo.TCardTypes.stMiveViaUSBCard_v201
    '---------card class---------------
    Private mInp As CheckState() = New CheckState(13) {}
    Private mOut As CheckState() = New CheckState(18) {}
    ''' <summary>
    ''' Assigning an array variable shares the array object. mInputName and mOutputName are
    ''' therefore the same arrays as DefInputName and DefOutputName, and writes through InputName
    ''' and OutputName also change the Def arrays.
    ''' </summary>
    Private mInputName As String() = DefInputName
    Private mOutputName As String() = DefOutputName
    ''' <summary>
    ''' In both role tables the index is the class slot. For inputs, the stored value is the role
    ''' whose hardware bit GetInput decodes for that slot. For outputs, it is the card channel
    ''' number that OutRoleToOutput hands to the card.
    ''' </summary>
    Private mInpRole As CardIo.TInpRole() = New CardIo.TInpRole(13) {}
    Private mOutRole As CardIo.TOutRole() = New CardIo.TOutRole(18) {}
    Dim Card As DCMlib_3_51.DCMClass_3_51 = New DCMlib_3_51.DCMClass_3_51()
    '---------------------------------------

    Dim CardCounts = 0 'on open params stores the available cards with the same USB number connected

    Dim CardList(63)() As Byte

    ''' <summary>
    ''' CardState holds the last word from GetAllDigitalExt, and every InpN and OutN property
    ''' decodes this word. CardStateOld is the fallback that CardState_Current uses when a read
    ''' fails. It changes only through the CardState_Old setter.
    ''' </summary>
    Dim CardState As ULong = 0 'card input/output states
    Dim CardStateCurrent As ULong = 0
    Dim CardStateOld As ULong = 0

    Dim CardActionCurrent As CardIo.TAction 'last command send
    Dim CardActionOld As CardIo.TAction

    ''' <summary>
    ''' Dome_State and the two shutter state fields are caches written by DomeState, Shutter_1_State
    ''' and Shutter_2_State. The matching Txt properties read these fields, so a Txt value describes
    ''' the last state read, not the card right now.
    ''' </summary>
    Dim Dome_State As CardIo.TDomeState = CardIo.TDomeState.DomeStop
    Dim Dome_Command As CardIo.TDomeState = CardIo.TDomeState.DomeStop
    Dim Dome_Command_Old As CardIo.TDomeState = CardIo.TDomeState.DomeStop

    Dim m_Shutter_1_State As CardIo.TShutterState = CardIo.TShutterState.ShutterStop
    Dim m_Shutter_1_Command As CardIo.TShutterState = CardIo.TShutterState.ShutterStop
    Dim m_Shutter_1_Command_Old As CardIo.TShutterState = CardIo.TShutterState.ShutterStop

    Dim m_Shutter_2_State As CardIo.TShutterState = CardIo.TShutterState.ShutterStop
    Dim m_Shutter_2_Command As CardIo.TShutterState = CardIo.TShutterState.ShutterStop
    Dim m_Shutter_2_Command_Old As CardIo.TShutterState = CardIo.TShutterState.ShutterStop

    Dim mOnOfAllState As CheckState = CheckState.Unchecked

    ''' <summary>
    ''' m_CounterAz keeps the last azimuth count that CardReadCounter produced. It is returned again
    ''' whenever a read reports an error.
    ''' </summary>
    Dim m_CounterAz As Long = 0
    ''' <summary>
    ''' mSavePosition changes only when the SavePosition setter passes its firmware check.
    ''' </summary>
    Private mSavePosition As Boolean = True
    ''' <summary>
    ''' m_CardRotateCounter keeps the last successful CardRotateCounter_Read value.
    ''' CardRotateCounter_Get returns it without calling the card.
    ''' </summary>
    Dim m_CardRotateCounter As Long = 0

    ''' <summary>
    ''' Only Input_PowerFailure updates this field. Inp12 reports it for the PowerFailure role, so
    ''' the cached Inp value follows the card's power line only after Input_PowerFailure has been
    ''' read.
    ''' </summary>
    Dim m_PowerFailure = CheckState.Unchecked 'on low level hardware we can measure 12v voltage.we do not have this option so i use old voltmeter and set power on off

    ''' <summary>
    ''' The fourteen card relays take their names from settings. The four software-only roles
    ''' (Shift, ScopeSync, WindSync, WeatherProtect) always get fixed names.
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
    ''' Seven input names come from settings. Every other input role keeps the name already in the
    ''' shared name array.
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
    ''' Outputs take their channel numbers from settings. The four software-only roles are mapped to
    ''' 29, 30, 31 and 32, which OutRoleToOutput later passes to the card as channel bytes.
    ''' </summary>
    Private Sub GetOutRoleFromDefSettings()
        Me.OutRole(CardIo.TOutRole.RotateCCW) = My.Settings.Def_Relays_Role_Number_01_Rotation_CCW
        Me.OutRole(CardIo.TOutRole.RotateCW) = My.Settings.Def_Relays_Role_Number_02_Rotation_CW
        Me.OutRole(CardIo.TOutRole.Shutter_1_Open) = My.Settings.Def_Relays_Role_Number_03_Shutter_1_Open
        Me.OutRole(CardIo.TOutRole.Shutter_1_Close) = My.Settings.Def_Relays_Role_Number_04_Shutter_1_Close
        Me.OutRole(CardIo.TOutRole.TelescopeOnOff) = My.Settings.Def_Relays_Role_Number_05_Scope_On_Off
        Me.OutRole(CardIo.TOutRole.CCDOnOff) = My.Settings.Def_Relays_Role_Number_06_CCD_On_Off
        Me.OutRole(CardIo.TOutRole.LightOnOff) = My.Settings.Def_Relays_Role_Number_07_Light_On_Off
        Me.OutRole(CardIo.TOutRole.FanOnOff) = My.Settings.Def_Relays_Role_Number_08_Fan_On_Off

        Me.OutRole(CardIo.TOutRole.Rel1) = My.Settings.Def_Relays_Role_Number_09_REL1
        Me.OutRole(CardIo.TOutRole.Rel2) = My.Settings.Def_Relays_Role_Number_10_REL2
        Me.OutRole(CardIo.TOutRole.Rel3) = My.Settings.Def_Relays_Role_Number_11_REL3
        Me.OutRole(CardIo.TOutRole.Rel4) = My.Settings.Def_Relays_Role_Number_12_REL4

        Me.OutRole(CardIo.TOutRole.Shutter_2_Open) = My.Settings.Def_Relays_Role_Number_13_Shutter2_Open
        Me.OutRole(CardIo.TOutRole.Shutter_2_Close) = My.Settings.Def_Relays_Role_Number_14_Shutter2_Close

        Me.OutRole(CardIo.TOutRole.Shift) = CType(29, CardIo.TOutRole) 'sneaky way to set something that will not save on card
        Me.OutRole(CardIo.TOutRole.ScopeSync) = CType(30, CardIo.TOutRole)
        Me.OutRole(CardIo.TOutRole.WindSync) = CType(31, CardIo.TOutRole)
        Me.OutRole(CardIo.TOutRole.WeatherProtect) = CType(32, CardIo.TOutRole)
    End Sub

    ''' <summary>
    ''' All thirteen input roles come from settings. GetInput uses them to choose which bit of
    ''' CardState feeds each Inp slot.
    ''' </summary>
    Private Sub GetInputRoleFromDefSettings()
        Me.InpRole(CardIo.TInpRole.AzCounter) = My.Settings.Def_Sensor_Role_Number_01_Az_Counter
        Me.InpRole(CardIo.TInpRole.RotateCCW) = My.Settings.Def_Sensor_Role_Number_02_Rotate_CCW
        Me.InpRole(CardIo.TInpRole.AtHome) = My.Settings.Def_Sensor_Role_Number_03_Home
        Me.InpRole(CardIo.TInpRole.Shutter_1_Open) = My.Settings.Def_Sensor_Role_Number_04_Shutter_1_Open
        Me.InpRole(CardIo.TInpRole.Shutter_1_Close) = My.Settings.Def_Sensor_Role_Number_05_Shutter_1_Close
        Me.InpRole(CardIo.TInpRole.Shutter_2_Open) = My.Settings.Def_Sensor_Role_Number_06_Shutter_2_Open
        Me.InpRole(CardIo.TInpRole.Shutter_2_Close) = My.Settings.Def_Sensor_Role_Number_07_Shutter_2_Close
        Me.InpRole(CardIo.TInpRole.ScopeAthome) = My.Settings.Def_Sensor_Role_Number_08_Scope_At_Home
        Me.InpRole(CardIo.TInpRole.RainSensor) = My.Settings.Def_Sensor_Role_Number_09_Rain_Sensor
        Me.InpRole(CardIo.TInpRole.CloudSensor) = My.Settings.Def_Sensor_Role_Number_10_Cloud_Sensor
        Me.InpRole(CardIo.TInpRole.ObservatorySafe) = My.Settings.Def_Sensor_Role_Number_11_Observatory_Safe
        Me.InpRole(CardIo.TInpRole.PowerFailure) = My.Settings.Def_Sensor_Role_Number_12_Power_Failure
        Me.InpRole(CardIo.TInpRole.FreeInput) = My.Settings.Def_Sensor_Role_Number_13_Free_Input
    End Sub

    ''' <summary>
    ''' Runs in a fixed order: clear the caches, load roles and names from settings, then open the
    ''' device only if no card is counted yet. CardCounts becomes 1 when the last error is NO_ERROR,
    ''' and the count is returned. On a failed open CardCounts stays 0 and the error stays in
    ''' ErrorNum for CardOpen to report.
    ''' </summary>
    Private Function CardInit()
        'init output/input roles in memory
        For i = 1 To 13 Step 1
            ' Starting every cached input and output at Unchecked makes each output look off until
            ' the first CardState_Current read. Until then, setStateOutDigitalChannel sends any
            ' Checked request and skips any Unchecked one.
            Me.Inp(CType(i, CardIo.TInpRole)) = CheckState.Unchecked
        Next
        For i = 1 To 18 Step 1
            Me.Out(CType(i, CardIo.TOutRole)) = CheckState.Unchecked
        Next

        'input/output roles and names are taken from settings, not from card
        GetInputRoleFromDefSettings()
        GetOutRoleFromDefSettings()

        'run time things moved from options tab stay in memory as defined in options;
        'is not changed on card
        GetOutputNamesFromDefSettings()
        GetInputNamesFromDefSettings()

        If CardCounts = 0 Then
            Card.OpenDevice(myDome.CardError.ErrorNum) 'on card init; open card
        End If

        ' ErrorNum is the same variable handed to OpenDevice, so this test checks that call's
        ' outcome. When the open was skipped, it checks whatever error was stored last.
        If myDome.CardError.ErrorNum = myDome.NO_ERROR Then
            CardCounts = 1 'card found
        End If
        Return CardCounts
    End Function

    'card open
    Public Function CardOpen()
        Dim InputStates As Integer
        ' CardInit and the device open run only when nothing is counted. If a card is already
        ' counted, the whole configuration block below is sent to the card again.
        If CardCounts = 0 Then
            CardInit()
        End If
        If CardCounts > 0 Then
            'card found
            If myDome.CardError.ErrorNum = myDome.NO_ERROR Then

                ' Configuration is sent only when the open left no error. Every call below is
                ' handed the same ErrorNum slot, and nothing checks it between calls, so a failure
                ' part way through does not stop the remaining calls.
                Card.SetCounterMaxExt(My.Settings.Def_DomeAzCounter_Max, myDome.CardError.ErrorNum)
                Card.SetCounterMinExt(My.Settings.Def_DomeAzCounter_Min, myDome.CardError.ErrorNum)
                Card.SetImpPerTurn(My.Settings.Def_DomeAzCounterFor360, myDome.CardError.ErrorNum)
                Card.SetStopTime(My.Settings.Def_DomeStopPause, myDome.CardError.ErrorNum)
                ' This turns the home azimuth in degrees into a count measured back from a full
                ' turn. Example: 1000 counts per 360 and home at 90 degrees give 360/1000 = 0.36
                ' degrees per count, 90/0.36 = 250 counts, and 1000 - 250 = 750. The VB / operator
                ' divides in floating point, and the assignment to UInt32 rounds the result.
                Dim OkImpNum As UInt32 = My.Settings.Def_DomeAzCounterFor360 - (My.Settings.Def_DomeHomePosition / (360 / My.Settings.Def_DomeAzCounterFor360))

                ' The count is narrowed to Short for the card call, so it must stay within -32768
                ' to 32767.
                Card.SetHomeSensorPosition(CType(OkImpNum, Short), myDome.CardError.ErrorNum)

                ' Assigning any value runs the Shutters_Config setter. That setter disregards the
                ' assigned &H0 and sends a byte built from Def_Use_Two_Shutters and
                ' Def_Shutter_Powered_By_Cable.
                Shutters_Config = &H0
                ' The auto-close order and every thermostat threshold, relay, mode and hysteresis
                ' setting are pushed from settings before the debounce times.
                Shutters_Set_Auto_Close_Order()
                Thermostats_Set_Settings_In_Card() 'all thermo  settings in card

                CardSetDebounceTime_Counter(My.Settings.Def_DebounceTime_Counter) 'ms
                CardSetDebounceTime_Sensors(My.Settings.Def_DebounceTime_Sensors) 'ms

                ' The setting is multiplied by 5, and the product is narrowed to a Byte, so it
                ' must stay within 0 to 255. Example: a setting of 6 sends 30, and 51 sends 255.
                Dim my_autoclose_timeout_mins = 5 * My.Settings.Def_GoToPowerFail_Counter_Max
                Card.SetAutoCloseTime(CType(my_autoclose_timeout_mins, Byte), myDome.CardError.ErrorNum)

                ' Each assignment goes straight to the card through SetLowVoltageMain or
                ' SetLowVoltageRotary. This class keeps no copy of the thresholds.
                Low_Battery_Treshold_Dome = CType(My.Settings.Def_Low_Battery_Treshold_Dome, Single)
                Low_Battery_Treshold_Shutter = CType(My.Settings.Def_Low_Battery_Treshold_Shutter, Single)

                'setting master backup config. Program in dll will setup hardware config from users message
                InputStates = Shutter_AutoClose_Events
                ' Reading Shutter_AutoClose_Events on the line above also turns on each auto-close
                ' setting whose bit the card reports. The home sensor polarity is then sent as 1
                ' when Def_Card_NegHomeSensor is True and as 0 otherwise.
                If My.Settings.Def_Card_NegHomeSensor = True Then
                    Card.NegHomeSensorActiveState(1, myDome.CardError.ErrorNum)
                Else
                    Card.NegHomeSensorActiveState(0, myDome.CardError.ErrorNum)
                End If

                ' The configuration block ends with a stop command. After that, the card's
                ' low-level log is pointed at the file name from myDome.log and switched on or off
                ' according to Def_Log_Enable.
                Card.Stop(myDome.CardError.ErrorNum)

                Card.LoggingPath = myDome.log.GetLogFileName("c:\MiveVia\MiveViaUSBCard_LowLevel_Log.txt", "MiveViaUSBCard_LowLevel_Log.txt")
                Card.LoggingEnable = My.Settings.Def_Log_Enable
            End If
        Else
            CardCounts = 0 'card not found
        End If

        ' Whenever no card is counted, CardOpen leaves Card_NO_CONNECTION in ErrorNum.
        ' CardCriticalErrors treats that code as critical, so CardExists then reports False.
        If CardCounts = 0 Then
            myDome.CardError.ErrorNum = myDome.st_Errors.Card_NO_CONNECTION 'card not found error
        End If

        Return CardCounts

    End Function

    'card close
    Public Sub CardClose()

        ' CardCounts is cleared, so a later CardOpen runs CardInit and OpenDevice again.
        If CardCounts > 0 And Not (myDome.CardError.ErrorNum = &H14) Then
            Card.CloseDevice(myDome.CardError.ErrorNum) 'On card close we will store in memory last dome state that can be loaded on next open
        End If
        CardCounts = 0

    End Sub

#Region "Output Names and roles"
    ''' <summary>
    ''' Turns a role into the card channel number stored in OutRole. CardSetDigitalChannel and
    ''' CardClearDigitalChannel cast that number to Byte. Example: Shift gives 29 after
    ''' GetOutRoleFromDefSettings.
    ''' </summary>
    Private Function OutRoleToOutput(ByVal i As CardIo.TOutRole) As CardIo.TOutRole
        Dim Output As CardIo.TOutRole

        Output = OutRole(i)

        OutRoleToOutput = Output
    End Function

#End Region


#Region "Card Input and Output"



    'return only current dome input state so the user can change role or names
    'anyway if we roll the roles what sense would have only the names;
    'we could have rold names
    Private ReadOnly Property GetInput(ByVal i As CardIo.TInpRole) As CheckState
        Get
            ' The Select is on InpRole(i), not on i, so a slot reads the hardware bit of the role
            ' configured for it. Example: if InpRole(RainSensor) held CloudSensor, Inp(RainSensor)
            ' would decode bit 19 through Inp10. A role value matching no Case ends the getter
            ' without a Return, which yields Unchecked, the enum's default.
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

    'return only current dome output role output; see comments on input
    Private ReadOnly Property GetOutput(ByVal i As CardIo.TOutRole) As CheckState
        Get
            ' Outputs are selected by i directly, with no lookup through OutRole. The OutRole
            ' remapping applies only to writes made through OutRoleToOutput.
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
    ''' Each InpN and OutN property decodes one fixed bit of CardState through getBit. Inputs use
    ''' bits 12 to 19, 26, 27 and 32, and outputs use bits 0 to 7, 20 to 25 and 28 to 31.
    ''' </summary>
    Private ReadOnly Property Inp1() As CheckState
        Get

            Dim a As System.Windows.Forms.CheckState = getBit(CardState, 12)
            Return a

        End Get
    End Property

    Private ReadOnly Property Inp2() As CheckState
        'Not Applicable
        Get

            ' Always Unchecked, so a slot whose role is RotateCCW never reads as active.
            Return CheckState.Unchecked

        End Get
    End Property
    Private ReadOnly Property Inp3() As CheckState
        Get

            Dim a As System.Windows.Forms.CheckState = getBit(CardState, 13)
            Return a

        End Get
    End Property
    Private ReadOnly Property Inp4() As CheckState
        Get
            Return getBit(CardState, 14)


        End Get
    End Property
    Private ReadOnly Property Inp5() As CheckState
        Get
            Dim a As System.Windows.Forms.CheckState = getBit(CardState, 15)
            Return a

        End Get
    End Property
    Private ReadOnly Property Inp6() As CheckState
        Get

            Dim a As System.Windows.Forms.CheckState = getBit(CardState, 26)
            Return a

        End Get
    End Property
    Private ReadOnly Property Inp7() As CheckState
        Get

            Dim a As System.Windows.Forms.CheckState = getBit(CardState, 27)
            Return a

        End Get
    End Property

    Private ReadOnly Property Inp8() As CheckState
        Get
            Dim a As System.Windows.Forms.CheckState = getBit(CardState, 17)
            Return a

        End Get
    End Property

    Private ReadOnly Property Inp9() As CheckState
        Get

            Dim a As System.Windows.Forms.CheckState = getBit(CardState, 32)
            Return a
        End Get
    End Property


    Private ReadOnly Property Inp10() As CheckState
        Get

            Dim a As System.Windows.Forms.CheckState = getBit(CardState, 19)
            Return a
        End Get
    End Property
    Private ReadOnly Property Inp11() As CheckState
        Get

            Dim a As System.Windows.Forms.CheckState = getBit(CardState, 18)
            Return a

        End Get
    End Property
    Private ReadOnly Property Inp12() As CheckState
        'Not applicable?
        Get
            ' Reports the value cached by Input_PowerFailure and never looks at CardState.
            Return CType(m_PowerFailure, System.Windows.Forms.CheckState)
        End Get
    End Property
    Private ReadOnly Property Inp13() As CheckState
        Get

            Dim a As System.Windows.Forms.CheckState = getBit(CardState, 16)
            Return a

        End Get
    End Property
    '-------------------------------------------------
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
    ''' Out5 to Out8 read bits 7 down to 4, the reverse of their numbering. TelescopeOnOff is
    ''' therefore bit 7 and FanOnOff is bit 4.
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
    ''' <summary>
    ''' The auxiliary relays and the shutter 2 outputs use bits 20 to 25. These sit after input bits
    ''' 12 to 19.
    ''' </summary>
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
    ''' <summary>
    ''' The software roles read bits 28 to 31, which sit after the shutter 2 sensor bits 26 and 27.
    ''' </summary>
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

    Public ReadOnly Property CardName() 'return card name
        Get
            Return "MiveViaUSBCard v2.01"
        End Get
    End Property

    Public ReadOnly Property FTDIDeviceName() As String
        Get
            If CardCounts > 0 Then
                ' The port text appears only while a card is counted. The not-found text is
                ' appended straight to CardName, with no space in between.
                Return CardName & " at port: " & Card.GetPortCom(myDome.CardError.ErrorNum)
            End If

            Return CardName & "not found (no FTDI)"

        End Get
    End Property

    '--- I/O card initializations----------------------------------------------


    '==========================CardIo card class properties==================================
    '----------- input roles---------------------------------
    '----------input current state ---------------------------------

    Public Property Inp(ByVal i As CardIo.TInpRole) As CheckState
        Get
            ' The index is the role's numeric value. Values outside 0 to 13 for inputs, or 0 to 18
            ' for outputs, raise IndexOutOfRangeException from the array.
            Return Me.mInp(CType(i, Byte))
        End Get
        Set(ByVal value As CheckState)
            Me.mInp(CType(i, Byte)) = value
        End Set
    End Property

    '---------- output current state ----------------------------------
    Public Property Out(ByVal i As CardIo.TOutRole) As CheckState
        Get
            Return Me.mOut(i)
        End Get
        Set(ByVal value As CheckState)
            Me.mOut(i) = value

        End Set
    End Property

    '----------- input NAMES from class saved in Options -----------------------------
    Public Property InputName(ByVal i As CardIo.TInpRole) As String
        Get
            Return mInputName(CType(i, Byte))
        End Get
        Set(ByVal value As String)
            ' The write lands in the array shared with DefInputName. OutputName behaves the same
            ' way with DefOutputName.
            mInputName(i) = value
        End Set
    End Property
    '------------- output names from class -------------------
    Public Property OutputName(ByVal i As CardIo.TOutRole) As String
        Get
            Return mOutputName(i)
        End Get
        Set(ByVal value As String)
            mOutputName(i) = value
        End Set
    End Property
    '------------- input roles for low level class (x input of class is input y of card) from class saved in Options----------------------
    Public Property InpRole(ByVal i As CardIo.TInpRole) As CardIo.TInpRole
        Get
            Return mInpRole(CType(i, Byte))
        End Get
        Set(ByVal value As CardIo.TInpRole)
            mInpRole(CType(i, Byte)) = value
        End Set
    End Property

    '------------- output roles for low evel class (x output of class is output y of card) from class saved in Options----------------------
    Public Property OutRole(ByVal i As CardIo.TOutRole) As CardIo.TOutRole
        Get
            Return mOutRole(i)
        End Get
        Set(ByVal value As CardIo.TOutRole)
            mOutRole(i) = value
        End Set
    End Property
    '======== input roles from class ======================================================
    'next is set inputs/outpts roles as stored into low level class
    Public Sub SetInpOutRolesAndNamesFromDefSettings()
        ' Unlike CardInit, this neither clears the Inp and Out caches nor opens the device. It
        ' only reloads roles and names from settings.
        GetInputRoleFromDefSettings()
        GetOutRoleFromDefSettings()
        GetOutputNamesFromDefSettings()
        GetInputNamesFromDefSettings()
    End Sub
    '==========================end of CardIo card class properties===============================

    '============================ card control abstract properties (use functions not methods=====================
    Public ReadOnly Property CardStateTxt() As String
        'decodes card state to textual data
        Get

            Dim CardStateTemp As String


            ' The text depends only on CardCounts. A counted card with a critical error still
            ' shows as connected here, while CardExists reports False.
            Select Case CardCounts

                Case 0

                    CardStateTemp = CardName() & " not found"

                Case Else

                    CardStateTemp = CardName() & " connected"
            End Select
            Return CardStateTemp
        End Get
    End Property

    Public Function CardCriticalErrors() As Boolean
        'so i allow connection to card (communication allways open. when a percific error is detected user must take an action
        'and card is closed
        Dim Func As Boolean = False

        ' Only these four codes count as critical. Any other error leaves CardExists True, so
        ' polling and commands continue.
        If (myDome.CardError.ErrorNum = myDome.st_Errors.FT_INVALID_HANDLE Or myDome.CardError.ErrorNum = myDome.st_Errors.FT_DEVICE_NOT_FOUND Or myDome.CardError.ErrorNum = myDome.st_Errors.FT_DEVICE_NOT_OPENED Or myDome.CardError.ErrorNum = myDome.st_Errors.Card_NO_CONNECTION) Then
            Func = True
        End If
        CardCriticalErrors = Func
    End Function

    Public ReadOnly Property CardExists() As Boolean
        Get
            'false if CardCounts=0
            Dim Func As Boolean
            ' True only when a card is counted and CardCriticalErrors finds none of its four codes
            ' in ErrorNum.
            If (CardCounts > 0) Then
                Func = True
                'now i have the posibility iether to clos ecard under critical errors to pot erros or to allow coms
                'with the card so i can send the critical errors into wuestion
                If CardCriticalErrors() = True Then
                    'these errors are the critical
                    Func = False
                End If
            End If
            CardExists = Func
        End Get
    End Property

    '-----  input/output names 0 to 20------------------------------

    Public Property GetInputName(ByVal i As Byte) As String
        Get
            Return InputName(CType(i, CardIo.TInpRole))
        End Get
        Set(ByVal value As String)
            InputName(CType(i, CardIo.TInpRole)) = value
        End Set
    End Property


    Public Property GetOutputName(ByVal i As Byte) As String
        Get
            Return OutputName(CType(i, CardIo.TOutRole))
        End Get
        Set(ByVal value As String)
            OutputName(CType(i, CardIo.TOutRole)) = value
        End Set
    End Property

    'get a long number (48 bit) and return a bit
    Public Shared Function getBit(ByVal value As Long, ByVal BitNumber As Integer) As CheckState
        ' BitConverter.GetBytes turns the Long into 8 bytes, and BitArray numbers their bits from
        ' the least significant bit of the first byte. This gives 64 bits with bit 0 as the
        ' lowest. Example: for value 5 (binary 101), bit 0 and bit 2 are Checked and bit 1 is
        ' Unchecked. A Byte argument is widened to Long first, so bits 0 to 7 keep their meaning.
        Dim b As New System.Collections.BitArray(BitConverter.GetBytes(value))
        Dim Func As CheckState
        ' When the guard fails, Func is never assigned and the function returns its default,
        ' Unchecked.
        If b.Length >= BitNumber Then
            If b(BitNumber) Then
                Func = CheckState.Checked
            Else
                Func = CheckState.Unchecked
            End If

        End If

        Return Func

    End Function

    Public Property CardState_Old() As ULong
        Get
            Return CardStateOld
        End Get
        Set(ByVal value As ULong)
            CardStateOld = value
        End Set
    End Property


    Public ReadOnly Property CardState_Current() As ULong
        Get
            ' CardState is cleared first. When CardExists is False, the card is not read and the
            ' caches keep their last values, while CardState reads 0, so every InpN and OutN then
            ' decodes as Unchecked.
            CardState = 0
            If CardExists() = True Then
                CardState = Card.GetAllDigitalExt(myDome.CardError.ErrorNum)


                ' After a failed read, the word last stored through CardState_Old is reused, and
                ' the thread pauses 100 ms before the caches are rebuilt from it.
                If Not (myDome.CardError.ErrorNum = myDome.NO_ERROR) Then
                    'we have an communication error
                    CardState = CardStateOld
                    Dome_TopLevel_Command.Pause_Soft(100)
                End If
                'we must rezet all associations
                For i As Integer = 1 To 18
                    ' Outputs are refreshed by slot number. Inputs go through InpRole inside
                    ' GetInput, so a role change takes effect on the next read.
                    Me.Out(CType(i, CardIo.TOutRole)) = Me.GetOutput(CType(i, CardIo.TOutRole))
                Next

                For j As Integer = 1 To 13
                    Me.Inp(CType(j, CardIo.TInpRole)) = Me.GetInput(CType(j, CardIo.TInpRole))
                Next

            End If
            Return CardState
        End Get
    End Property

#End Region


#Region "Abbstract Card class Dome, Shutter,Telescope"
#Region "Dome part (Commands , states)"
#Region "Dome Command and states "

#Region "comand and state from  variable"
    ''' <summary>
    ''' Only stored here. DomeState reads it, and the only value it reacts to is DomeRotateTo.
    ''' </summary>
    Public Property DomeCommand() As CardIo.TDomeState
        'set CardAction 
        Get
            Return Dome_Command
        End Get
        Set(ByVal value As CardIo.TDomeState)
            Dome_Command = value
        End Set
    End Property

    Public Property DomeCommandOld() As CardIo.TDomeState
        'set CardAction 
        Get
            Return Dome_Command_Old
        End Get
        Set(ByVal value As CardIo.TDomeState)
            Dome_Command_Old = value
        End Set
    End Property

#End Region

    'dispatches dome state (variables Dome.state) to low level vars
    Public ReadOnly Property DomeState() As CardIo.TDomeState
        'calculate dome state
        Get
            '====
            Dome_State = CardIo.TDomeState.DomeUnknown

            ' Later tests override earlier ones. The order is: Unknown; then RotateTo when that is
            ' the command; then CCW or CW from the outputs; then Stop when both outputs are off;
            ' and standby above all. Example: command RotateTo with both outputs off reports
            ' DomeStop. With both outputs on, it reports DomeRotateTo if that is the command and
            ' Unknown otherwise.
            Select Case Me.DomeCommand
                Case CardIo.TDomeState.DomeRotateTo
                    Dome_State = CardIo.TDomeState.DomeRotateTo
            End Select
            If Me.DomeRotateCCW = CheckState.Checked Then
                Dome_State = CardIo.TDomeState.DomeRotateCCW
            End If
            If Me.DomeRotateCW = CheckState.Checked Then
                Dome_State = CardIo.TDomeState.DomeRotateCW
            End If
            If Me.DomeStop = CheckState.Checked Then
                Dome_State = CardIo.TDomeState.DomeStop
            End If
            ' A standby error code beats every output-derived state.
            If myDome.CardError.ErrorNum = myDome.st_Errors.Card_On_StandBy Then
                Dome_State = CardIo.TDomeState.DomeOnStanBy
            End If
            '=====
            Return Dome_State
        End Get
    End Property
    Public ReadOnly Property DomeStateTxt() As String
        'return string for dome state
        Get
            Dim a As String = ""
            ' Reads the field that DomeState last wrote, so call DomeState first. A value matching
            ' no Case returns an empty string.
            Select Case Dome_State
                Case CardIo.TDomeState.DomeStop
                    a = "Stop"
                Case CardIo.TDomeState.DomeRotateCW
                    a = "Rotate CW"
                Case CardIo.TDomeState.DomeRotateCCW
                    a = "Rotate CCW"
                Case CardIo.TDomeState.DomeRotateTo
                    a = "Rotate To"
                Case CardIo.TDomeState.DomeOnStanBy 'only card initialisation is in standby
                    a = "StandBy"
                Case CardIo.TDomeState.DomeFindHome
                    a = "FindHome"
                Case CardIo.TDomeState.DomeUnknown
                    a = "Card Error"
            End Select
            Return a
        End Get
    End Property

#Region "dome commands"
    Public Sub FindHome()
        ' Only sends the command. Nothing here waits for the dome to reach home.
        Card.FindHome(myDome.CardError.ErrorNum)
    End Sub

    Public Property DomeRotateCCW() As CheckState
        Get
            'checks chackstate on output and returns 
            Dim R As Windows.Forms.CheckState = CheckState.Unchecked
            ' Checked only when CCW is on and CW is off in the cache. When both are on, neither
            ' direction reports Checked.
            If (Me.Out(CardIo.TOutRole.RotateCCW) = CheckState.Checked And Me.Out(CardIo.TOutRole.RotateCW) = CheckState.Unchecked) Then R = CheckState.Checked
            Return R
        End Get
        Set(ByVal value As CheckState)
            ' This setter leaves RotateCW as it is. The getters above report neither direction
            ' while both outputs are on.
            Call Me.setStateOutDigitalChannel(CardIo.TOutRole.RotateCCW, value)
        End Set
    End Property

    Public Property DomeRotateCW() As CheckState
        Get
            Dim R As Windows.Forms.CheckState = CheckState.Unchecked
            If (Me.Out(CardIo.TOutRole.RotateCW) = CheckState.Checked And Me.Out(CardIo.TOutRole.RotateCCW) = CheckState.Unchecked) Then R = CheckState.Checked

            Return R
        End Get
        Set(ByVal value As CheckState)
            Call Me.setStateOutDigitalChannel(CardIo.TOutRole.RotateCW, value)
        End Set
    End Property
    Public Property DomeStop() As CheckState
        Get

            Dim R As Windows.Forms.CheckState = CheckState.Unchecked
            ' Checked when both rotation outputs are off in the cache.
            If (Me.Out(CardIo.TOutRole.RotateCCW) = CheckState.Unchecked And Me.Out(CardIo.TOutRole.RotateCW) = CheckState.Unchecked) Then R = CheckState.Checked
            Return R
        End Get
        Set(ByVal Value As CheckState)
            ' Assigning any value sends the same Card.Stop call used in CardOpen and in
            ' Shutter_1_Stop.
            Card.Stop(myDome.CardError.ErrorNum)
        End Set
    End Property

    Public Sub DomeRotate(ByVal direction As CardIo.TDomeState, ByVal DeltaAzCounter As Long)
        'this command will be attached to a timer because it is possible that ;
        'card to not be able to handle the action so we will try once a second
        'stores values then watch snemaphore at timer


        If DeltaAzCounter > 65535 Then DeltaAzCounter = 65535
        ' Together with the clamp above, this keeps DeltaAzCounter within 0 to 65535, the UShort
        ' range, so the conversions below stay in range. Example: 70000 becomes 65535, and -12
        ' becomes 0.
        If DeltaAzCounter < 0 Then DeltaAzCounter = 0
        DeltaAzCounter = Convert.ToUInt16(DeltaAzCounter)


        ' Only the CW and CCW directions send a command. Any other direction returns without
        ' calling the card.
        Select Case direction
            Case CardIo.TDomeState.DomeRotateCW


                Card.CWRotation(CType(DeltaAzCounter, UShort), myDome.CardError.ErrorNum) 'rotate to


            Case CardIo.TDomeState.DomeRotateCCW


                Card.CCWRotation(CType(DeltaAzCounter, UShort), myDome.CardError.ErrorNum) 'rotate to

        End Select

    End Sub


#End Region
#End Region
#End Region

#Region "Shutter part (Commands , states)"
#Region "Shutter 1 Command and states "
    ''' <summary>
    ''' The shutter command properties only store values. The state properties do not read them.
    ''' </summary>
    Public Property Shutter_1_Command() As CardIo.TShutterState
        'set Command
        Get
            Return m_Shutter_1_Command
        End Get
        Set(ByVal value As CardIo.TShutterState)
            m_Shutter_1_Command = value

        End Set
    End Property

    Public Property Shutter_1_CommandOld() As CardIo.TShutterState
        'set CardAction 
        Get
            Return m_Shutter_1_Command_Old
        End Get
        Set(ByVal value As CardIo.TShutterState)
            m_Shutter_1_Command_Old = value
        End Set
    End Property

    'dispatches( calculates) ShutterState (variables Shutter.state) to low level vars
    Public ReadOnly Property Shutter_1_State() As CardIo.TShutterState
        'calculate ShutterState from possible varables that apears to hardware
        Get            '====
            ' Later tests override earlier ones: Unknown, then Stop when both outputs are off,
            ' then IsOpen or IsClose from the limit sensors, then IsClosing or IsOpening from a
            ' single active output. Example: both outputs off with the close sensor Checked
            ' reports ShutterIsClose. Open output on alone with the close sensor Checked reports
            ' ShutterIsOpening.
            m_Shutter_1_State = CardIo.TShutterState.ShutterUnknown
            If Me.Shutter_1_Stop Then
                m_Shutter_1_State = CardIo.TShutterState.ShutterStop
            End If
            ' A CheckState used as a condition converts to Boolean, so any value other than
            ' Unchecked counts as active.
            If Me.Inp(CardIo.TInpRole.Shutter_1_Open) Then
                'dont chenge my logic
                m_Shutter_1_State = CardIo.TShutterState.ShutterIsOpen
            End If
            If Me.Inp(CardIo.TInpRole.Shutter_1_Close) Then
                'dont chenge my logic
                m_Shutter_1_State = CardIo.TShutterState.ShutterIsClose
            End If

            If Me.Shutter_1_Close Then
                m_Shutter_1_State = CardIo.TShutterState.ShutterIsClosing
            End If
            If Me.Shutter_1_Open Then
                m_Shutter_1_State = CardIo.TShutterState.ShutterIsOpening
            End If
            '=====
            Return m_Shutter_1_State
        End Get
    End Property

    ''' <summary>
    ''' Reads the field that Shutter_1_State last wrote, so a stale state gives stale text unless
    ''' Shutter_1_State is read first.
    ''' </summary>
    Public ReadOnly Property Shutter_1_StateTxt() As String
        Get
            Dim ShutterStateTemp As String = "Shutter Error"
            Select Case m_Shutter_1_State
                Case CardIo.TShutterState.ShutterIsOpen
                    ShutterStateTemp = "Open"
                Case CardIo.TShutterState.ShutterIsClose
                    ShutterStateTemp = "Close"
                Case CardIo.TShutterState.ShutterStop
                    ShutterStateTemp = "Stopped"
                Case CardIo.TShutterState.ShutterIsClosing
                    ShutterStateTemp = "Closing Now"
                Case CardIo.TShutterState.ShutterIsOpening
                    ShutterStateTemp = "Opening Now"
                Case CardIo.TShutterState.ShutterUnknown
                    ShutterStateTemp = "Shutter Error"
            End Select
            Return ShutterStateTemp
        End Get
    End Property

#Region " shutter has limit switches so software safety can not be applyed"

    'at 2 close/open forwardings 
    Public Property Shutter_1_Open() As CheckState
        Get
            'checks chackstate on output and returns 
            Dim R As Windows.Forms.CheckState = CheckState.Unchecked
            ' Checked only when the open output is on and the close output is off. Both on makes
            ' Open, Close and Stop all read Unchecked.
            If (Me.Out(CardIo.TOutRole.Shutter_1_Open) = CheckState.Checked And Me.Out(CardIo.TOutRole.Shutter_1_Close) = CheckState.Unchecked) Then R = CheckState.Checked
            Return R
        End Get
        Set(ByVal value As CheckState)
            Call Me.setStateOutDigitalChannel(CardIo.TOutRole.Shutter_1_Open, value)
        End Set
    End Property

    'at 2 close/open forwardings 
    Public Property Shutter_1_Close() As CheckState
        Get
            'checks chackstate on output and returns 
            Dim R As Windows.Forms.CheckState = CheckState.Unchecked
            If (Me.Out(CardIo.TOutRole.Shutter_1_Open) = CheckState.Unchecked And Me.Out(CardIo.TOutRole.Shutter_1_Close) = CheckState.Checked) Then R = CheckState.Checked
            Return R
        End Get
        Set(ByVal value As CheckState)
            Call Me.setStateOutDigitalChannel(CardIo.TOutRole.Shutter_1_Close, value)
        End Set
    End Property

    Public Property Shutter_1_Stop() As CheckState
        'need pause
        Get
            Dim R As Windows.Forms.CheckState = CheckState.Unchecked
            If (Me.Out(CardIo.TOutRole.Shutter_1_Open) = CheckState.Unchecked And Me.Out(CardIo.TOutRole.Shutter_1_Close) = CheckState.Unchecked) Then R = CheckState.Checked

            Return R
        End Get
        Set(ByVal value As CheckState)

            ' Both relays are cleared through setStateOutDigitalChannel, so only a relay the cache
            ' shows as on gets a clear command. Card.Stop is then sent whatever value was
            ' assigned.
            Call Me.setStateOutDigitalChannel(CardIo.TOutRole.Shutter_1_Close, CheckState.Unchecked)
            Call Me.setStateOutDigitalChannel(CardIo.TOutRole.Shutter_1_Open, CheckState.Unchecked)
            Card.Stop(myDome.CardError.ErrorNum)

        End Set
    End Property
#End Region

#End Region

#Region "Shutter 2 Command and states"

    Public Property Shutter_2_Command() As CardIo.TShutterState
        'set Command
        Get
            Return m_Shutter_2_Command
        End Get
        Set(ByVal value As CardIo.TShutterState)
            m_Shutter_2_Command = value
        End Set
    End Property

    Public Property Shutter_2_CommandOld() As CardIo.TShutterState
        'set CardAction 
        Get
            Return m_Shutter_2_Command_Old
        End Get
        Set(ByVal value As CardIo.TShutterState)
            m_Shutter_2_Command_Old = value
        End Set
    End Property

    'dispatches( calculates) ShutterState 2 (variables Shutter.state) to low level vars
    Public ReadOnly Property Shutter_2_State() As CardIo.TShutterState
        'calculate ShutterState from possible varables that apears to hardware
        Get
            '====
            m_Shutter_2_State = CardIo.TShutterState.ShutterUnknown
            ' Shutter 2 uses the same priority as shutter 1, reading its own outputs and sensors.
            If Me.Shutter_2_Stop Then
                m_Shutter_2_State = CardIo.TShutterState.ShutterStop
            End If
            If Me.Inp(CardIo.TInpRole.Shutter_2_Open) Then
                'dont chenge my logic
                m_Shutter_2_State = CardIo.TShutterState.ShutterIsOpen
            End If
            If Me.Inp(CardIo.TInpRole.Shutter_2_Close) Then
                'dont chenge my logic
                m_Shutter_2_State = CardIo.TShutterState.ShutterIsClose
            End If

            If Me.Shutter_2_Close Then
                m_Shutter_2_State = CardIo.TShutterState.ShutterIsClosing
            End If
            If Me.Shutter_2_Open Then
                m_Shutter_2_State = CardIo.TShutterState.ShutterIsOpening
            End If
            '=====
            Return m_Shutter_2_State
        End Get
    End Property

    Public ReadOnly Property Shutter_2_StateTxt() As String
        Get
            Dim ShutterStateTemp As String = "Shutter Error"
            ' Reads the field that Shutter_2_State last wrote.
            Select Case m_Shutter_2_State
                Case CardIo.TShutterState.ShutterIsOpen
                    ShutterStateTemp = "Open"
                Case CardIo.TShutterState.ShutterIsClose
                    ShutterStateTemp = "Close"
                Case CardIo.TShutterState.ShutterStop
                    ShutterStateTemp = "Stopped"
                Case CardIo.TShutterState.ShutterIsClosing
                    ShutterStateTemp = "Closing Now"
                Case CardIo.TShutterState.ShutterIsOpening
                    ShutterStateTemp = "Opening Now"
                Case CardIo.TShutterState.ShutterUnknown
                    ShutterStateTemp = "Shutter Error"
            End Select
            Return ShutterStateTemp
        End Get
    End Property

#Region " shutter has limit switches so software safety can not be applyed"

    'at 2 close/open forwardings 
    Public Property Shutter_2_Open() As CheckState
        Get
            'checks chackstate on output and returns 
            Dim R As Windows.Forms.CheckState = CheckState.Unchecked
            If (Me.Out(CardIo.TOutRole.Shutter_2_Open) = CheckState.Checked And Me.Out(CardIo.TOutRole.Shutter_2_Close) = CheckState.Unchecked) Then R = CheckState.Checked
            Return R
        End Get
        Set(ByVal value As CheckState)
            Call Me.setStateOutDigitalChannel(CardIo.TOutRole.Shutter_2_Open, value)
        End Set
    End Property

    'at 2 close/open forwardings 
    Public Property Shutter_2_Close() As CheckState
        Get
            'checks chackstate on output and returns 
            Dim R As Windows.Forms.CheckState = CheckState.Unchecked
            If (Me.Out(CardIo.TOutRole.Shutter_2_Open) = CheckState.Unchecked And Me.Out(CardIo.TOutRole.Shutter_2_Close) = CheckState.Checked) Then R = CheckState.Checked
            Return R
        End Get
        Set(ByVal value As CheckState)
            Call Me.setStateOutDigitalChannel(CardIo.TOutRole.Shutter_2_Close, value)
        End Set
    End Property

    Public Property Shutter_2_Stop() As CheckState
        'need pause
        Get
            Dim R As Windows.Forms.CheckState = CheckState.Unchecked
            If (Me.Out(CardIo.TOutRole.Shutter_2_Open) = CheckState.Unchecked And Me.Out(CardIo.TOutRole.Shutter_2_Close) = CheckState.Unchecked) Then R = CheckState.Checked

            Return R
        End Get
        Set(ByVal value As CheckState)
            ' Unlike Shutter_1_Stop, this clears both channels without checking the cache and
            ' sends no Card.Stop.
            Call Me.CardClearDigitalChannel(CardIo.TOutRole.Shutter_2_Open)
            Call Me.CardClearDigitalChannel(CardIo.TOutRole.Shutter_2_Close)

        End Set
    End Property
#End Region

#End Region
#End Region


#Region "Auxiliary outputs"
    ''' <summary>
    ''' Each auxiliary output reads its cached Out slot. Its setter goes through
    ''' setStateOutDigitalChannel, so a write only reaches the card when it differs from the last
    ''' polled state.
    ''' </summary>
    Public Property TelescopeOnOff() As CheckState
        Get
            Dim R As Windows.Forms.CheckState = CheckState.Unchecked
            If (Me.Out(CardIo.TOutRole.TelescopeOnOff) = CheckState.Checked) Then R = CheckState.Checked
            Return R
        End Get

        Set(ByVal Value As CheckState)
            Call Me.setStateOutDigitalChannel(CardIo.TOutRole.TelescopeOnOff, Value)
        End Set
    End Property
    Public Property CCDOnOff() As CheckState
        Get
            Dim R As Windows.Forms.CheckState = CheckState.Unchecked
            If (Me.Out(CardIo.TOutRole.CCDOnOff) = CheckState.Checked) Then R = CheckState.Checked
            Return R
        End Get
        Set(ByVal Value As CheckState)
            Call Me.setStateOutDigitalChannel(CardIo.TOutRole.CCDOnOff, Value)
        End Set
    End Property

    Public Property LightOnOff() As CheckState
        Get
            Dim R As Windows.Forms.CheckState = CheckState.Unchecked
            If (Me.Out(CardIo.TOutRole.LightOnOff) = CheckState.Checked) Then R = CheckState.Checked
            Return R
        End Get
        Set(ByVal Value As CheckState)
            Call Me.setStateOutDigitalChannel(CardIo.TOutRole.LightOnOff, Value)
        End Set
    End Property

    Public Property FanOnOff() As CheckState
        Get
            Dim R As Windows.Forms.CheckState = CheckState.Unchecked
            If (Me.Out(CardIo.TOutRole.FanOnOff) = CheckState.Checked) Then R = CheckState.Checked
            Return R
        End Get
        Set(ByVal Value As CheckState)
            Call Me.setStateOutDigitalChannel(CardIo.TOutRole.FanOnOff, Value)
        End Set
    End Property

    Public Property REL1_OnOff() As CheckState
        Get
            Dim R As Windows.Forms.CheckState = CheckState.Unchecked
            If (Me.Out(CardIo.TOutRole.Rel1) = CheckState.Checked) Then R = CheckState.Checked
            Return R
        End Get
        Set(ByVal Value As CheckState)
            Call Me.setStateOutDigitalChannel(CardIo.TOutRole.Rel1, Value)
        End Set
    End Property

    Public Property REL2_OnOff() As CheckState
        Get
            Dim R As Windows.Forms.CheckState = CheckState.Unchecked
            If (Me.Out(CardIo.TOutRole.Rel2) = CheckState.Checked) Then R = CheckState.Checked
            Return R
        End Get
        Set(ByVal Value As CheckState)
            Call Me.setStateOutDigitalChannel(CardIo.TOutRole.Rel2, Value)
        End Set
    End Property

    Public Property REL3_OnOff() As CheckState
        Get
            Dim R As Windows.Forms.CheckState = CheckState.Unchecked
            If (Me.Out(CardIo.TOutRole.Rel3) = CheckState.Checked) Then R = CheckState.Checked
            Return R
        End Get
        Set(ByVal Value As CheckState)
            Call Me.setStateOutDigitalChannel(CardIo.TOutRole.Rel3, Value)
        End Set
    End Property

    Public Property REL4_OnOff() As CheckState
        Get
            Dim R As Windows.Forms.CheckState = CheckState.Unchecked
            If (Me.Out(CardIo.TOutRole.Rel4) = CheckState.Checked) Then R = CheckState.Checked
            Return R
        End Get
        Set(ByVal Value As CheckState)
            Call Me.setStateOutDigitalChannel(CardIo.TOutRole.Rel4, Value)
        End Set
    End Property

    ''' <summary>
    ''' The software roles are written like relays, and the channel sent is their OutRole value.
    ''' Shift sends 29 after GetOutRoleFromDefSettings.
    ''' </summary>
    Public Property Shift() As CheckState
        Get
            Dim R As Windows.Forms.CheckState = CheckState.Unchecked
            If (Me.Out(CardIo.TOutRole.Shift) = CheckState.Checked) Then R = CheckState.Checked
            Return R
        End Get
        Set(ByVal Value As CheckState)
            Call Me.setStateOutDigitalChannel(CardIo.TOutRole.Shift, Value)
        End Set
    End Property

    Public Property ScopeSync() As CheckState
        Get
            Dim R As Windows.Forms.CheckState = CheckState.Unchecked
            If (Me.Out(CardIo.TOutRole.ScopeSync) = CheckState.Checked) Then R = CheckState.Checked
            Return R
        End Get
        Set(ByVal Value As CheckState)
            Call Me.setStateOutDigitalChannel(CardIo.TOutRole.ScopeSync, Value)
        End Set
    End Property

    Public Property WindSync() As CheckState
        Get
            Dim R As Windows.Forms.CheckState = CheckState.Unchecked
            If (Me.Out(CardIo.TOutRole.WindSync) = CheckState.Checked) Then R = CheckState.Checked
            Return R
        End Get
        Set(ByVal Value As CheckState)
            Call Me.setStateOutDigitalChannel(CardIo.TOutRole.WindSync, Value)
        End Set
    End Property

    Public Property WeatherProtect() As CheckState
        Get
            Dim R As Windows.Forms.CheckState = CheckState.Unchecked
            If (Me.Out(CardIo.TOutRole.WeatherProtect) = CheckState.Checked) Then R = CheckState.Checked
            Return R
        End Get
        Set(ByVal Value As CheckState)
            Call Me.setStateOutDigitalChannel(CardIo.TOutRole.WeatherProtect, Value)
        End Set
    End Property

#End Region

    ''' <summary>
    ''' The Integer is narrowed to UShort, so the time must stay within 0 to 65535 ms.
    ''' </summary>
    Public Sub CardSetDebounceTime_Counter(ByVal DebounceTime As Integer)
        'this is not a safe function ,but serial communications are not
        Card.SetCounterDebounceTimeExt(CType(DebounceTime, UShort), myDome.CardError.ErrorNum) 'ms

    End Sub
    Public Sub CardSetDebounceTime_Sensors(ByVal DebounceTime As Integer)
        'this is not a safe function ,but serial communications are not
        Card.SetDebounceTimeInputs(CType(DebounceTime, UShort), myDome.CardError.ErrorNum) 'ms
    End Sub
#Region "Software Safety"
#End Region

    Public Sub CardClearAllDigital()
        Card.ClearAllDigital(myDome.CardError.ErrorNum)
    End Sub
    Public Sub CardSetDigitalChannel(ByVal Channel As CardIo.TOutRole)

        ' The role is turned into a channel through OutRole before the cast, so a changed role in
        ' settings changes which card channel switches.
        Card.SetDigitalChannel(CType(OutRoleToOutput(Channel), Byte), myDome.CardError.ErrorNum)
    End Sub

    Public Sub CardClearDigitalChannel(ByVal Channel As CardIo.TOutRole)


        Card.ClearDigitalChannel(CType(OutRoleToOutput(Channel), Byte), myDome.CardError.ErrorNum)
    End Sub

    '-----------------------------------------------------------
    'note that lowest level general fonctions/methods are separated from higher level attached to specific purpose words like set true/false in MMtoStandard
    'and used them there where can be checked if var can be changed and if it should
    Public Sub setStateOutDigitalChannel(ByVal Channel As CardIo.TOutRole, ByVal state As CheckState)
        ' Sends a command only when the request differs from the cached Out value. Indeterminate
        ' sends nothing. The cache is not updated here, so until the next CardState_Current read a
        ' repeated request is sent again.
        If Not Me.Out(Channel) = state Then

            Select Case state
                Case CheckState.Checked
                    Call Me.CardSetDigitalChannel(Channel)
                Case CheckState.Unchecked
                    Call Me.CardClearDigitalChannel(Channel)
            End Select
        End If
    End Sub

    Public Sub CardResetCounter(ByVal CounterNr As Integer)
        ' Resets the card's counter through ResetCounter. CardRotateCounter_Reset uses
        ' ResetCounterExt instead.
        Card.ResetCounter(myDome.CardError.ErrorNum)
    End Sub
    '---------------------------------------------------------
    Public ReadOnly Property CounterAz() As Long
        Get
            Return m_CounterAz
        End Get
    End Property

    ''' <summary>
    ''' Reads the azimuth count from the card. On error it reuses m_CounterAz and pauses 100 ms, and
    ''' it wraps negative counts into one turn before caching the result.
    ''' </summary>
    Public Function CardReadCounter(ByVal CounterNr As Integer, ByVal direction As CardIo.TDomeState) As Integer
        CardReadCounter = Card.GetCounter(myDome.CardError.ErrorNum)
        If Not myDome.CardError.ErrorNum = myDome.NO_ERROR Then
            CardReadCounter = m_CounterAz
            Dome_TopLevel_Command.Pause_Soft(100)
        End If
        ' Example: with 1000 counts per 360, a reading of -10 becomes 990.
        If CardReadCounter < 0 Then
            CardReadCounter = My.Settings.Def_DomeAzCounterFor360 + CardReadCounter
        End If
        m_CounterAz = CardReadCounter
    End Function
    '---------------------------------------------------------
    Public Property OnOffAllState() As CheckState 'adds another property to dome
        Get
            Return mOnOfAllState
        End Get
        Set(ByVal Value As CheckState)
            mOnOfAllState = Value
        End Set
    End Property
    '------------card firmware version------------------------------------
    Public ReadOnly Property CardVersionFirmware() As String
        Get
            ' The firmware text read here is also what SavePosition compares against before it
            ' changes the save mode.
            Return Card.GetVersionFirmware(myDome.CardError.ErrorNum)
        End Get
    End Property
    Public ReadOnly Property CardVersionFirmwareRotary() As String
        Get
            Return Card.GetVersionFirmwareRotary(myDome.CardError.ErrorNum)
        End Get
    End Property
    '------------driver (class, dll) version------------------------------------
    Public ReadOnly Property CardVersionDll() As String
        Get
            Return Card.DllVersion
        End Get
    End Property


    '--------------Restart USB port --------------------------------------------------
    Public Sub RestartUSBPort()


    End Sub

    'autoclose events
    Public Property Shutter_AutoClose_Events() As Integer
        Get
            ' Bit n of the card's event byte turns on one setting: bit 0 rain, 1 cloud, 2 no
            ' power, 3 low shutter battery, 4 PC link, 5 free input, 6 low dome battery. A clear
            ' bit leaves its setting as it was, and the byte read is returned.
            Dim Events As Byte = Card.GetAutoCloseEvents(myDome.CardError.ErrorNum)
            If Me.getBit(Events, 0) = CheckState.Checked Then
                My.Settings.Def_Use_Card_Rain_Sensor = True
            End If
            If Me.getBit(Events, 1) = CheckState.Checked Then
                My.Settings.Def_Use_Card_Cloud_Sensor = True
            End If
            If Me.getBit(Events, 2) = CheckState.Checked Then
                My.Settings.Def_Use_Card_NoPower_Sensor = True
            End If
            If Me.getBit(Events, 3) = CheckState.Checked Then
                My.Settings.Def_Use_Low_Shutter_Battery_Treshold = True
            End If
            If Me.getBit(Events, 4) = CheckState.Checked Then
                My.Settings.Def_Use_Card_PCLink_Sensor = True
            End If
            If Me.getBit(Events, 5) = CheckState.Checked Then
                My.Settings.Def_Use_Card_FreeInput_Sensor = True
            End If
            If Me.getBit(Events, 6) = CheckState.Checked Then
                My.Settings.Def_Use_Low_Dome_Battery_Treshold = True
            End If
            Return Events
        End Get

        Set(ByVal Value As Integer)
            ' The assigned value is disregarded, and the byte is rebuilt from the seven settings
            ' flags, one bit per flag, in the same order the getter reads them. Example: with only
            ' rain and PC link enabled, 1 + 16 = 17 is sent.
            Dim Events As Integer = 0
            If My.Settings.Def_Use_Card_Rain_Sensor = True Then
                Events = Events + 1
            End If
            If My.Settings.Def_Use_Card_Cloud_Sensor = True Then
                Events = Events + 2
            End If
            If My.Settings.Def_Use_Card_NoPower_Sensor = True Then
                Events = Events + 4
            End If
            If My.Settings.Def_Use_Low_Shutter_Battery_Treshold = True Then
                Events = Events + 8
            End If
            If My.Settings.Def_Use_Card_PCLink_Sensor = True Then
                Events = Events + 16
            End If
            If My.Settings.Def_Use_Card_FreeInput_Sensor = True Then
                Events = Events + 32
            End If
            If My.Settings.Def_Use_Low_Dome_Battery_Treshold = True Then
                Events = Events + 64
            End If
            Card.SetAutoCloseEvents(CType(Events, Byte), myDome.CardError.ErrorNum)
        End Set
    End Property

    'enable disable save homeposition
    Public Property SavePosition() As Boolean
        'this property is not std from card class
        Get
            Return mSavePosition
        End Get
        Set(ByVal value As Boolean)
            ' Acts only when the firmware text compares greater than myDome.mNewFirmvareVersion.
            ' Otherwise neither the card nor mSavePosition changes.
            If Me.CardVersionFirmware > myDome.mNewFirmvareVersion Then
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

    Public ReadOnly Property CardRotateCounter_Read() As Long
        Get
            Dim RetVal As Long
            ' On success the value is cached. On error the cached value is returned and the thread
            ' pauses 100 ms, the same pattern as CardReadCounter.
            RetVal = Card.GetCounterExt(myDome.CardError.ErrorNum)
            If (myDome.CardError.ErrorNum = myDome.NO_ERROR) Then
                m_CardRotateCounter = RetVal
            Else
                RetVal = m_CardRotateCounter
                Dome_TopLevel_Command.Pause_Soft(100)
            End If
            Return RetVal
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

    '-------------------------------------------
    '###########################################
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
    Public Property PowerOnOff() As CheckState
        Get
            ' A card value of 1 maps to Unchecked and 0 to Checked. Any other value returns
            ' Nothing, which for this enum is Unchecked as well.
            Dim PowerState As Byte = Card.GetPowerState(myDome.CardError.ErrorNum)
            Select Case PowerState
                Case 1
                    Return CheckState.Unchecked
                Case 0
                    Return CheckState.Checked
                Case Else
                    Return Nothing
            End Select
        End Get
        Set(ByVal Value As CheckState)
            ' Checked leaves standby and Unchecked enters it. Indeterminate sends nothing.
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


    Public ReadOnly Property Multimeter_LinkStrength()
        Get
            Return Card.GetLinkStrength(myDome.CardError.ErrorNum)
        End Get
    End Property
    Public ReadOnly Property Multimeter_Temperature_In()
        Get
            ' The temperatures add a per-sensor offset from settings. Example: a reading of 18.5
            ' with offset -0.5 returns 18.0.
            Return Card.GetTempIn(myDome.CardError.ErrorNum) + My.Settings.Def_Temp_Offset_In
        End Get
    End Property
    Public ReadOnly Property Multimeter_Temperature_Out()
        Get
            Return Card.GetTempOut(myDome.CardError.ErrorNum) + My.Settings.Def_Temp_Offset_Out
        End Get
    End Property
    Public ReadOnly Property Multimeter_Temperature_HumiditySensor()
        Get
            Return Card.GetTempHum(myDome.CardError.ErrorNum) + My.Settings.Def_Temp_Offset_Humidity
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
    Public ReadOnly Property Multimeter_PowerSource12V_Internal_Main()
        Get
            ' The voltage readings are returned as the card gives them, with no offset or scaling.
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
    Public ReadOnly Property Input_PowerFailure() As CheckState
        Get
            ' A False line reading maps to Unchecked and anything else to Checked. The result is
            ' stored in m_PowerFailure, where Inp12 picks it up.
            If Card.Get230(myDome.CardError.ErrorNum) = False Then
                m_PowerFailure = CheckState.Unchecked
            Else
                m_PowerFailure = CheckState.Checked

            End If
            Return CType(m_PowerFailure, System.Windows.Forms.CheckState)

        End Get
    End Property
    Public ReadOnly Property Input_ObservatorySafe() As CheckState
        Get
            ' These inputs return the cached Inp slots, so they reflect the last CardState_Current
            ' read and the role mapping at that time.
            Return Me.Inp(CardIo.TInpRole.ObservatorySafe)
        End Get
    End Property

    Public ReadOnly Property Input_RainSensor() As CheckState
        Get
            Return Me.Inp(CardIo.TInpRole.RainSensor)
        End Get
    End Property

    Public ReadOnly Property Input_CloudSensor() As CheckState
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
    Public Property Low_Battery_Treshold_Shutter() As Single
        Get
            ' The thresholds are read from and written to the card directly on every access.
            Return Card.GetLowVoltageRotary(myDome.CardError.ErrorNum)

        End Get
        Set(ByVal Value As Single)
            Card.SetLowVoltageRotary(Value, myDome.CardError.ErrorNum)

        End Set
    End Property
    Public Property Low_Battery_Treshold_Dome() As Single
        Get
            Return Card.GetLowVoltageMain(myDome.CardError.ErrorNum)

        End Get
        Set(ByVal Value As Single)
            Card.SetLowVoltageMain(Value, myDome.CardError.ErrorNum)

        End Set
    End Property

    'need 3 functions
    'one converts string relay name to a byte value
    Public Function Thermostate_RelayName_To_RelayNumber(ByVal RelayName) As Byte
        ' Names are matched after ToUpper, so matching ignores case. Any unknown name gives none,
        ' 0. Example: "rel1" gives r_1, which is 2.
        Dim relayNr As Byte = Relays_Number_For_Thermostate.none
        Select Case RelayName.ToUpper()
            Case "TELESCOPE"
                relayNr = Relays_Number_For_Thermostate.r_scope
            Case "CCD"
                relayNr = Relays_Number_For_Thermostate.r_ccd
            Case "LIGHT"
                relayNr = Relays_Number_For_Thermostate.r_light
            Case "FAN"
                relayNr = Relays_Number_For_Thermostate.r_fan
            Case "REL1"
                relayNr = Relays_Number_For_Thermostate.r_1
            Case "REL2"
                relayNr = Relays_Number_For_Thermostate.r_2
            Case "REL3"
                relayNr = Relays_Number_For_Thermostate.r_3
            Case "REL4"
                relayNr = Relays_Number_For_Thermostate.r_4
            Case "REL_SHUTTER_1_OPEN"
                relayNr = Relays_Number_For_Thermostate.r_open1
            Case "REL_SHUTTER_1_CLOSE"
                relayNr = Relays_Number_For_Thermostate.r_close1
            Case "REL_SHUTTER_2_OPEN"
                relayNr = Relays_Number_For_Thermostate.r_open2
            Case "REL_SHUTTER_2_CLOSE"
                relayNr = Relays_Number_For_Thermostate.r_close2
        End Select
        Return relayNr
    End Function
    '2 one converts ThermostateNumber to a string value
    Public Function Thermostate_RelayNumber_To_RelayName(ByVal ThermostateNumber) As String
        ' A number matching no relay gives "NONE". That name maps back to none through
        ' Thermostate_RelayName_To_RelayNumber, so the round trip keeps 0.
        Dim RelayName As String = "NONE"
        Select Case ThermostateNumber
            Case Relays_Number_For_Thermostate.r_scope
                RelayName = "TELESCOPE"
            Case Relays_Number_For_Thermostate.r_ccd
                RelayName = "CCD"
            Case Relays_Number_For_Thermostate.r_light
                RelayName = "LIGHT"
            Case Relays_Number_For_Thermostate.r_fan
                RelayName = "FAN"
            Case Relays_Number_For_Thermostate.r_1
                RelayName = "REL1"
            Case Relays_Number_For_Thermostate.r_2
                RelayName = "REL2"
            Case Relays_Number_For_Thermostate.r_3
                RelayName = "REL3"
            Case Relays_Number_For_Thermostate.r_4
                RelayName = "REL4"
            Case Relays_Number_For_Thermostate.r_open1
                RelayName = "REL_SHUTTER_1_OPEN"
            Case Relays_Number_For_Thermostate.r_close1
                RelayName = "REL_SHUTTER_1_CLOSE"
            Case Relays_Number_For_Thermostate.r_open2
                RelayName = "REL_SHUTTER_2_OPEN"
            Case Relays_Number_For_Thermostate.r_close2
                RelayName = "REL_SHUTTER_2_CLOSE"
        End Select
        Return RelayName
    End Function

    'last is to convert mode 0,1,2 to "none","Lower","Biger" and viceversa. I will convert to none as the case comparison is faster
    Public Function Thermostate_Mode_To_HeatingMode(ByVal mode) As String
        ' Values other than 0, 1 or 2 also give "None".
        Dim functionReturnValue As String = "None"
        Select Case mode
            Case 0
                functionReturnValue = "None"
            Case 1
                functionReturnValue = "Lower"
            Case 2
                functionReturnValue = "Biger"
        End Select
        Return functionReturnValue
    End Function

    Public Function Thermostate_HeatingMode_To_Mode(ByVal CstrMode As String) As Byte
        ' Matching ignores case, and any unrecognised text gives 0. This inverts
        ' Thermostate_Mode_To_HeatingMode for its three values.
        Dim ByteMode As Byte = 0
        Select Case CstrMode.ToUpper()
            Case "LOWER"
                ByteMode = 1
            Case "BIGER"
                ByteMode = 2
            Case "NONE"
                ByteMode = 0
        End Select
        Return ByteMode
    End Function

    ''' <summary>
    ''' Copies the card's three thermostats into settings, converting relay numbers and modes to the
    ''' text that Thermostats_Set_Settings_In_Card converts back. The two methods are therefore
    ''' symmetric for names and modes the converters know.
    ''' </summary>
    Public Sub Thermostats_Get_Settings_From_Card()
        'gets settings for thermostate from card
        My.Settings.Def_Temp_In_Treshold = Card.GetTherm1Val(myDome.CardError.ErrorNum)
        My.Settings.Def_Temp_Out_Treshold = Card.GetTherm2Val(myDome.CardError.ErrorNum)
        My.Settings.Def_Temp_Hum_Treshold = Card.GetTherm3Val(myDome.CardError.ErrorNum)
        My.Settings.Def_Temp_In_ActiveRelay1 = Me.Thermostate_RelayNumber_To_RelayName(Card.GetTherm1Out1(myDome.CardError.ErrorNum))
        My.Settings.Def_Temp_Out_ActiveRelay1 = Me.Thermostate_RelayNumber_To_RelayName(Card.GetTherm2Out1(myDome.CardError.ErrorNum))
        My.Settings.Def_Temp_Hum_ActiveRelay1 = Me.Thermostate_RelayNumber_To_RelayName(Card.GetTherm3Out1(myDome.CardError.ErrorNum))
        My.Settings.Def_Temp_In_ActiveRelay2 = Me.Thermostate_RelayNumber_To_RelayName(Card.GetTherm1Out2(myDome.CardError.ErrorNum))
        My.Settings.Def_Temp_Out_ActiveRelay2 = Me.Thermostate_RelayNumber_To_RelayName(Card.GetTherm2Out2(myDome.CardError.ErrorNum))
        My.Settings.Def_Temp_Hum_ActiveRelay2 = Me.Thermostate_RelayNumber_To_RelayName(Card.GetTherm3Out2(myDome.CardError.ErrorNum))
        My.Settings.Def_Temp_In_Active_If_Biger_Lower = Me.Thermostate_Mode_To_HeatingMode(Card.GetTherm1Mode(myDome.CardError.ErrorNum))
        My.Settings.Def_Temp_Out_Active_If_Biger_Lower = Me.Thermostate_Mode_To_HeatingMode(Card.GetTherm2Mode(myDome.CardError.ErrorNum))
        My.Settings.Def_Temp_Hum_Active_If_Biger_Lower = Me.Thermostate_Mode_To_HeatingMode(Card.GetTherm3Mode(myDome.CardError.ErrorNum))
        My.Settings.Def_Temp_In_Hist = Card.GetTherm1Hist(myDome.CardError.ErrorNum)
        My.Settings.Def_Temp_Out_Hist = Card.GetTherm2Hist(myDome.CardError.ErrorNum)
        My.Settings.Def_Temp_Hum_Hist = Card.GetTherm3Hist(myDome.CardError.ErrorNum)
    End Sub

    'puts settings into card
    Public Sub Thermostats_Set_Settings_In_Card()
        ' Settings are cast to Single for thresholds and hysteresis. Relay names and modes go
        ' through the converters, so an unknown name sends relay none.
        Card.SetTherm1Val(CType(My.Settings.Def_Temp_In_Treshold, Single), myDome.CardError.ErrorNum)
        Card.SetTherm2Val(CType(My.Settings.Def_Temp_Out_Treshold, Single), myDome.CardError.ErrorNum)
        Card.SetTherm3Val(CType(My.Settings.Def_Temp_Hum_Treshold, Single), myDome.CardError.ErrorNum)
        Card.SetTherm1Out1(Me.Thermostate_RelayName_To_RelayNumber(My.Settings.Def_Temp_In_ActiveRelay1), myDome.CardError.ErrorNum)
        Card.SetTherm2Out1(Me.Thermostate_RelayName_To_RelayNumber(My.Settings.Def_Temp_Out_ActiveRelay1), myDome.CardError.ErrorNum)
        Card.SetTherm3Out1(Me.Thermostate_RelayName_To_RelayNumber(My.Settings.Def_Temp_Hum_ActiveRelay1), myDome.CardError.ErrorNum)
        Card.SetTherm1Out2(Me.Thermostate_RelayName_To_RelayNumber(My.Settings.Def_Temp_In_ActiveRelay2), myDome.CardError.ErrorNum)
        Card.SetTherm2Out2(Me.Thermostate_RelayName_To_RelayNumber(My.Settings.Def_Temp_Out_ActiveRelay2), myDome.CardError.ErrorNum)
        Card.SetTherm3Out2(Me.Thermostate_RelayName_To_RelayNumber(My.Settings.Def_Temp_Hum_ActiveRelay2), myDome.CardError.ErrorNum)
        Card.SetTherm1Mode(Me.Thermostate_HeatingMode_To_Mode(My.Settings.Def_Temp_In_Active_If_Biger_Lower), myDome.CardError.ErrorNum)
        Card.SetTherm2Mode(Me.Thermostate_HeatingMode_To_Mode(My.Settings.Def_Temp_Out_Active_If_Biger_Lower), myDome.CardError.ErrorNum)
        Card.SetTherm3Mode(Me.Thermostate_HeatingMode_To_Mode(My.Settings.Def_Temp_Hum_Active_If_Biger_Lower), myDome.CardError.ErrorNum)
        Card.SetTherm1Hist(CType(My.Settings.Def_Temp_In_Hist, Single), myDome.CardError.ErrorNum)
        Card.SetTherm2Hist(CType(My.Settings.Def_Temp_Out_Hist, Single), myDome.CardError.ErrorNum)
        Card.SetTherm3Hist(CType(My.Settings.Def_Temp_Hum_Hist, Single), myDome.CardError.ErrorNum)
    End Sub

#Region "Encoders properties"

    Public Property Shutter_1_Counter() As Long
        Get
            ' With an encoder, the card's rotary count is used. Without one, the count moves by
            ' one per read while the shutter is moving, so the scale depends on how often this
            ' getter is polled.
            If My.Settings.Def_Shutter_1_Have_Encoder = True Then
                m_shutter_1_counter = Card.GetRotaryCounter1(myDome.CardError.ErrorNum)
            Else
                'Do we open?
                If (Shutter_1_State = CardIo.TShutterState.ShutterIsOpening) Then
                    m_shutter_1_counter = m_shutter_1_counter + 1
                End If
                'Do we close?
                If (Shutter_1_State = CardIo.TShutterState.ShutterIsClosing) Then
                    m_shutter_1_counter = m_shutter_1_counter - 1
                End If
            End If
            ' The full-travel count is learned: any count beyond the stored max becomes the new
            ' max and is saved to settings. Example: max 200 and a count of 203 make the max 203.
            If m_shutter_1_counter > m_shutter_1_Counter_MaxValue Then
                m_shutter_1_Counter_MaxValue = m_shutter_1_counter
                My.Settings.Def_Shutter_1_Counter_MaxValue = m_shutter_1_Counter_MaxValue
            End If
            ' The limit sensors correct any drift: closed forces 0 and resets the card's rotary
            ' counter, and open forces the learned max.
            If Shutter_1_State = CardIo.TShutterState.ShutterIsClose Then
                m_shutter_1_counter = 0
                Card.ResetRotaryCounter1(myDome.CardError.ErrorNum)
            End If
            If Shutter_1_State = CardIo.TShutterState.ShutterIsOpen Then
                m_shutter_1_counter = m_shutter_1_Counter_MaxValue
            End If
            Return m_shutter_1_counter
        End Get
        Set(ByVal value As Long)
            ' Setting 0 also resets the card's rotary counter. Other values only change the cached
            ' count.
            m_shutter_1_counter = value
            If value = 0 Then
                Card.ResetRotaryCounter1(myDome.CardError.ErrorNum)
            End If

        End Set
    End Property

    Public Property Shutter_2_Counter() As Long
        Get
            If My.Settings.Def_Shutter_2_Have_Encoder = True Then
                m_shutter_2_counter = Card.GetRotaryCounter2(myDome.CardError.ErrorNum)
            Else
                'Do we open?
                If (Shutter_2_State = CardIo.TShutterState.ShutterIsOpening) Then
                    m_shutter_2_counter = m_shutter_2_counter + 1
                End If
                'Do we close?
                If (Shutter_2_State = CardIo.TShutterState.ShutterIsClosing) Then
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
        Set(ByVal value As Long)
            m_shutter_2_counter = value

            If value = 0 Then

                Card.ResetRotaryCounter2(myDome.CardError.ErrorNum)
            End If
        End Set
    End Property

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

    Public Property Shutter_1_Counter_MaxValue() As Long
        Get
            Return m_shutter_1_Counter_MaxValue
        End Get
        Set(ByVal value As Long)
            ' Zero is stored as 1, so values set through here never give a zero divisor in the
            ' degree properties.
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

    Public ReadOnly Property Shutter_1_Degrees_Position() As Double
        Get
            If m_shutter_1_Counter_MaxValue = 0 Then Return 0.0
            ' Example: 90 degrees maximum, max count 200 and counter 50 give 90 × 0.25 = 22.5. The
            ' counter is the cached field, so read Shutter_1_Counter first to refresh it.
            Return m_shutter_1_MaxOpening_Degree * (m_shutter_1_counter / m_shutter_1_Counter_MaxValue)
        End Get
    End Property

    Public ReadOnly Property Shutter_2_Degrees_Position() As Double
        Get
            If m_shutter_2_Counter_MaxValue = 0 Then Return 0.0
            Return m_shutter_2_MaxOpening_Degree * (m_shutter_2_counter / m_shutter_2_Counter_MaxValue)
        End Get
    End Property

#End Region

#Region "Config properties"
    'shutters Config
    Public Property Shutters_Config() As Byte
        Get
            ' Bit 0 sets Def_Use_Two_Shutters, and bit 1 set means not powered by cable. Both
            ' settings are overwritten on every read.
            Dim received As Byte
            received = Card.GetShutterConfig(myDome.CardError.ErrorNum)

            If Me.getBit(received, 0) = CheckState.Checked Then
                My.Settings.Def_Use_Two_Shutters = True
            Else
                My.Settings.Def_Use_Two_Shutters = False
            End If
            If Me.getBit(received, 1) = CheckState.Checked Then
                My.Settings.Def_Shutter_Powered_By_Cable = False
            Else
                My.Settings.Def_Shutter_Powered_By_Cable = True
            End If
            Return received

        End Get
        Set(ByVal Value As Byte)
            ' The assigned value is disregarded, and the byte is built from settings. Example: two
            ' shutters on battery send 1 Or 2 = 3, and one cable-powered shutter sends 0.
            Dim toSend As Byte = 0

            If My.Settings.Def_Use_Two_Shutters = True Then
                toSend = toSend Or (1 << 0) 'set bit 0: 1 at 0 means that we use 2 shuters
            End If
            If My.Settings.Def_Shutter_Powered_By_Cable = False Then
                toSend = toSend Or (1 << 1) '1 at 1 means that shutters are powered by battery (independet power supply) and are connected to serial
            End If


            Card.SetShutterConfig(toSend, myDome.CardError.ErrorNum)
        End Set

    End Property

    'shutters auto close
    Public Sub Shutters_Set_Auto_Close_Order()
        ' Maps the two sequence settings, each "none", "1" or "2", to a code. none/none, none/1
        ' and 1/none give 0; none/2, 1/1 and 2/none give 1; 1/2 gives 2; 2/1 and 2/2 give 3. Any
        ' other text leaves 0.
        Dim autocloseorder As Byte = 0


        If My.Settings.Def_Shutter_Sequence_Close_1 = "none" And My.Settings.Def_Shutter_Sequence_Close_2 = "none" Then
            autocloseorder = 0

        End If

        If My.Settings.Def_Shutter_Sequence_Close_1 = "none" And My.Settings.Def_Shutter_Sequence_Close_2 = "1" Then
            autocloseorder = 0
        End If

        If My.Settings.Def_Shutter_Sequence_Close_1 = "none" And My.Settings.Def_Shutter_Sequence_Close_2 = "2" Then
            autocloseorder = 1
        End If


        If My.Settings.Def_Shutter_Sequence_Close_1 = "1" And My.Settings.Def_Shutter_Sequence_Close_2 = "none" Then
            autocloseorder = 0
        End If

        If My.Settings.Def_Shutter_Sequence_Close_1 = "1" And My.Settings.Def_Shutter_Sequence_Close_2 = "1" Then
            autocloseorder = 1
        End If

        If My.Settings.Def_Shutter_Sequence_Close_1 = "1" And My.Settings.Def_Shutter_Sequence_Close_2 = "2" Then
            autocloseorder = 2
        End If


        If My.Settings.Def_Shutter_Sequence_Close_1 = "2" And My.Settings.Def_Shutter_Sequence_Close_2 = "none" Then
            autocloseorder = 1
        End If

        If My.Settings.Def_Shutter_Sequence_Close_1 = "2" And My.Settings.Def_Shutter_Sequence_Close_2 = "1" Then
            autocloseorder = 3
        End If

        If My.Settings.Def_Shutter_Sequence_Close_1 = "2" And My.Settings.Def_Shutter_Sequence_Close_2 = "2" Then
            autocloseorder = 3
        End If

        Card.SetAutoCloseOrder(autocloseorder, myDome.CardError.ErrorNum)

    End Sub

#End Region

#Region "Calibration functions"

    'full system cal
    Public Sub FullSystemCal()
        Dim CardImpPerTurnRead As UInt32
        ' Starts calibration, then blocks the caller, polling GetStatus every 200 ms until it
        ' returns 0.
        Card.FullSystemCal(myDome.CardError.ErrorNum)
        While Card.GetStatus(myDome.CardError.ErrorNum) <> 0
            Dome_TopLevel_Command.Pause_Soft(200)
        End While
        CardImpPerTurnRead = Card.GetImpPerTurn(myDome.CardError.ErrorNum)
        If MsgBox("Calibration Done" & vbCrLf & "Do you want to save new Az Counter for 360° value=" & CardImpPerTurnRead.ToString, MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
            ' On OK the count is read from the card a second time rather than reusing
            ' CardImpPerTurnRead, and it is saved as the counts-per-360 setting that CardOpen and
            ' CardReadCounter use.
            My.Settings.Def_DomeAzCounterFor360 = Card.GetImpPerTurn(myDome.CardError.ErrorNum)

        End If
    End Sub

    Public ReadOnly Property IsFullSystemCalReq() As Boolean
        Get
            ' Passes the card's answer through with no caching.
            Return Card.IsFullSystemCalReq(myDome.CardError.ErrorNum)
        End Get
    End Property
#End Region
#End Region

End Class
