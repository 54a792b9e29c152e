Public Class CardIo
    ''' <summary>
    ''' Card models the driver supports; the numbers, not the declaration order, identify a model
    ''' (v09 is 6, v10 is 1). Card_Select builds an object for the Simulator, the MiveVia versions
    ''' and the Seletek roll-off value; it has no case for stMiveViaUSBCard_21_RollOffRoof or
    ''' stAudurino_RollOffRoof and leaves Card as it was for them.
    ''' </summary>
    Public Enum TCardTypes As Integer
        stMiveViaUSBCard_Simulator = 0
        stMiveViaUSBCard_v09 = 6
        stMiveViaUSBCard_v10 = 1
        stMiveViaUSBCard_v11 = 2
        stMiveViaUSBCard_v12 = 3
        stMiveViaUSBCard_v20 = 4
        stMiveViaUSBCard_v201 = 5
        stMiveViaUSBCard_v21 = 7
        stSeletek_PlatyPlus_RollOffRoof = 8
        stMiveViaUSBCard_21_RollOffRoof = 9
        stAudurino_RollOffRoof = 10
    End Enum

    ''' <summary>
    ''' Output roles numbered 1 to 18 so they can index the card's output tables; DefOutputName
    ''' holds a display name at each of these numbers, with position 0 left blank.
    ''' </summary>
    Enum TOutRole As Integer
        RotateCCW = 1
        RotateCW = 2
        Shutter_1_Open = 3
        Shutter_1_Close = 4
        TelescopeOnOff = 5
        CCDOnOff = 6
        LightOnOff = 7
        FanOnOff = 8
        Rel1 = 9
        Rel2 = 10
        Rel3 = 11
        Rel4 = 12
        Shutter_2_Open = 13
        Shutter_2_Close = 14
        Shift = 15
        ScopeSync = 16
        WindSync = 17
        WeatherProtect = 18
    End Enum

    ''' <summary>
    ''' Input roles stored as Byte and passed to the card as indexes for Inp, InpRole and InputName;
    ''' numbering starts at 1, leaving 0 unused.
    ''' </summary>
    Enum TInpRole As Byte
        AzCounter = 1
        RotateCCW = 2
        AtHome = 3
        Shutter_1_Open = 4
        Shutter_1_Close = 5
        Shutter_2_Open = 6
        Shutter_2_Close = 7
        ScopeAthome = 8
        RainSensor = 9
        CloudSensor = 10
        ObservatorySafe = 11
        PowerFailure = 12
        FreeInput = 13
    End Enum

    ''' <summary>
    ''' Shutter states as this class and the card exchange them. Shutter_1_State and Shutter_2_State
    ''' turn ShutterStop into ShutterIsClose or ShutterIsOpen when the shutter counter sits at 0 or
    ''' at its maximum, and -1 is what Shutter_1_Command returns when the card is not found.
    ''' </summary>
    Public Enum TShutterState As Integer
        ShutterUnknown = -1
        ShutterStop = 0
        ShutterIsOpening = 1
        ShutterIsClosing = 2
        ShutterIsOpen = 3
        ShutterIsClose = 4
    End Enum

    ''' <summary>
    ''' Dome motion states. DomeState derives one of these from several card flags, while
    ''' DomeRotate, Derotate_Angle_In_Range and the distance functions use only DomeStop,
    ''' DomeRotateCW and DomeRotateCCW to pick a way.
    ''' </summary>
    Enum TDomeState
        DomeUnknown = -1
        DomeStop = 0
        DomeRotateCCW = 1
        DomeRotateCW = 2
        DomeRotateTo = 3
        DomeFindHome = 4
        DomeOnStanBy = 5
    End Enum

    ''' <summary>
    ''' Action codes numbered 0 to 94 without gaps. Here they serve as the first argument of
    ''' myDome.log.AddToLog for sync and weather-protect changes, and DomeRotate compares
    ''' myDome.Mode with Dome_Calibrate_Motor_Inertia to decide whether to send the raw counter
    ''' distance.
    ''' </summary>
    Enum TAction
        DomeDoNothing = 0
        DomeStop = 1
        DomeRotateCW = 2
        DomeRotateCCW = 3
        Dome_GoToAzPosition = 4
        Dome_GoToEncoderValue = 5
        Dome_GoToHomePosition = 6
        Dome_GoToParkPosition = 7
        Dome_Calibrate = 8
        Dome_Derotate = 9
        Dome_Pause = 10
        Dome_Calibrate_Motor_Inertia = 11
        Shutter_1_Open = 12
        Shutter_1_Close = 13
        Shutter_1_Stop = 14
        Shutter_1_GoToAlt = 15
        Shutter_2_Open = 16
        Shutter_2_Close = 17
        Shutter_2_Stop = 18
        Shutter_2_GoToAlt = 19
        Dome_Ascom_SlewTo = 20
        Dome_Ascom_SyncTo = 21
        Dome_Ascom_Slaved = 22
        Dome_Ascom_Abort_Slew = 23
        Shutter_Ascom_Open = 24
        Shutter_Ascom_Close = 25
        Shutter_Ascom_Stop = 26
        DomeConnect = 27
        DomeDisconnect = 28
        Script_Execution = 29
        Wait = 30
        Relay_On_Off = 31
        Relay_Rel_1_On = 32
        Relay_Rel_1_Off = 33
        Relay_Rel_2_On = 34
        Relay_Rel_2_Off = 35
        Relay_Rel_3_On = 36
        Relay_Rel_3_Off = 37
        Relay_Rel_4_On = 38
        Relay_Rel_4_Off = 39
        Relay_Telescope_On = 40
        Relay_Telescope_Off = 41
        Relay_Fan_On = 42
        Relay_Fan_Off = 43
        Relay_CCD_On = 44
        Relay_CCD_Off = 45
        Relay_Light_On = 46
        Relay_Light_Off = 47
        Relay_Shutter_1_Open_On = 48
        Relay_Shutter_1_Open_Off = 49
        Relay_Shutter_2_Open_On = 50
        Relay_Shutter_2_Open_Off = 51
        Relay_Shutter_1_Close_On = 52
        Relay_Shutter_1_Close_Off = 53
        Relay_Shutter_2_Close_On = 54
        Relay_Shutter_2_Close_Off = 55
        Relay_DomeRotate_CW_On = 56
        Relay_DomeRotate_CW_Off = 57
        Relay_DomeRotate_CCW_On = 58
        Relay_DomeRotate_CCW_Off = 59

        Info_Dome_Rotate_To_Slow = 60

        Info_Shutter_1_NotStart = 61
        Info_Shutter_2_NotStart = 62
        Info_Shutter_1_Open_Close_Too_Long = 63
        Info_Shutter_2_Open_Close_Too_Long = 64
        Info_Session_Too_Long = 65
        Info_Internet_Connection_Check = 66
        Info_Close_Shutter_On_Time = 67

        Info_CardType = 68
        Info_ProgramStart = 69
        Info_ProgramEnd = 70
        Info_Scope_Park = 71
        Info_Scope_UnPark = 72
        Info_Scope_Connect = 73
        Info_Scope_Disconnect = 74
        Info_Scope_GoToAltAz = 75
        Info_Scope_GoToRaDec = 76
        Info_Scope_GoToCurrentMoonPosition = 77
        Info_Scope_GoToCurrentSunPosition = 78
        Info_Scope_SetRates = 79

        Dome_SyncWithScope_On = 80
        Dome_SyncWithScope_Off = 81
        Dome_Weather_Protect_On = 82
        Dome_Weather_Protect_Off = 83
        Dome_SyncWithSky_On = 84
        Dome_SyncWithSky_Off = 85
        Dome_SyncWithWind_On = 86
        Dome_SyncWithWind_Off = 87
        Dome_OnStandBy_On = 88
        Dome_OnStandBy_Off = 89

        Info_Scope_Wait_For_Operation_Finish = 90
        Info_Scope_Home = 91
        CardReconnect = 92
        Message = 93
        Dome_Calibrate_Motor_Inertia_Get_CounterValue = 94
    End Enum

    ''' <summary>
    ''' Errors of the driver's own checks, kept in MyError.ErrorNum beside myDome.st_Errors, in a
    ''' range of their own.
    ''' </summary>
    Enum TErrorType As UInteger
        eWaitForCard = 1300
        eBadAzimuthValue = 1301
        eShutterPowerSupplyNotConnected = 1302
        eShutterOverSpeed = 1303
        eShutter_1_OverTravel = 1304
        eShutter_2_OverTravel = 1305
        eShutter_Over_Current = 1306
        ''' <summary>
        ''' Unlike its neighbours, this member takes its number from myDome.st_Errors, so its value
        ''' follows that enumeration rather than a fixed number written in this list.
        ''' </summary>
        eTelescopeIsNotParked = myDome.st_Errors.Shutters_Open_Close_Only_if_Telescope_AtPark
        eCantOpenShutterBecauseOfClouds = 1308
    End Enum

    ''' <summary>
    ''' Power verdicts: PowerSoursceStatus_Set yields only PowerOk or PowerFail, and
    ''' PowerSoursceStatus_Get turns a PowerFail into PowerGoToFail until the failure has been seen
    ''' enough times in a row.
    ''' </summary>
    Enum PowerStatus As Byte
        PowerFail = 0
        PowerOk = 1
        PowerGoToFail = 2
    End Enum

    'Card folder
    Dim Card As Object
    ''' <summary>
    ''' Busy flag for card exchanges: members that serialize their card calls set it True just
    ''' before the call and False just after, and they call WaitForCommandEnd first to poll it, so a
    ''' new exchange from this class waits for the running one unless that wait times out.
    ''' </summary>
    Dim mCommandInProgres As Boolean = False
    'inp- names
    Public DefInputName() As String = {"", "AzCounter", "RotateCCW", "AtHome", "Shutter 1 Open", "Shutter 1 Close", "PowerFailure", _
                "Observatory Safe", "Cloud Sensor", "Rain Sensor", "Scope At Home", "Free Input", "Shutter 2 Open", "Shutter 2 Close"}
    'out- names
    Public DefOutputName() As String = {"", "Rotate CCW", "Rotate CW", "Shutter Open", "Shutter Close", "Telescope", "CCD", "Light", _
                "FAN", "Relase 1", "Relase 2", "Relase 3", "Relase 4", "Shutter 2 Open", "Shutter 2 Close", "Shift", "Scope Sync", _
                "Wind Sync", "Weather Protect"}
    ''' <summary>
    ''' Last card state read by CardState_Current; that getter copies it into CardState_Old before
    ''' replacing it, so at the next read it holds the reading from the previous call.
    ''' </summary>
    Private mCardState As Long = 0
    ''' <summary>
    ''' Direction of the last DomeRotate call, starting as DomeStop; when a new call asks for a
    ''' different direction, DomeRotate runs Delay_Dome_Stop_Interval first. A stop or zero-distance
    ''' call returns before this field is updated.
    ''' </summary>
    Private mDirection_Old As TDomeState = TDomeState.DomeStop
    'Telescope management
    Private m_TrackSky As System.Windows.Forms.CheckState = System.Windows.Forms.CheckState.Unchecked
    ''' <summary>
    ''' Power on/off state cached by PowerOnOff_Read and returned by Power_OnOff_Get; it starts
    ''' Checked, and Power_OnOff_Set writes the card without updating it.
    ''' </summary>
    Private mPowerOnOff As CheckState = Windows.Forms.CheckState.Checked
    ''' <summary>
    ''' Rotate range ends in counter ticks, filled by CardOpen from the degree settings and exposed
    ''' through RotateLimitFrom and RotateLimitTo; the degree-based checks in this class use
    ''' Rotate_Range_From and Rotate_Range_To instead.
    ''' </summary>
    Private s_RotateLimitFrom As Long = 0
    Private s_RotateLimitTo As Long = 0
    ''' <summary>
    ''' Allowed azimuth arc in degrees, starting from the saved settings. Both zero means no range,
    ''' and RotateRange_Value_Sets then returns False. Equal values make GoToAz_Cross_From_To_Limits
    ''' take the shortest way, and From greater than To describes an arc that wraps past 360, such
    ''' as 300 to 60.
    ''' </summary>
    Public Rotate_Range_From As Double = My.Settings.Def_Rotate_Range_From
    Public Rotate_Range_To As Double = My.Settings.Def_Rotate_Range_To
    ''' <summary>
    ''' Largest derotation angle in degrees, taken as an absolute value here; CardOpen later assigns
    ''' the setting again without Math.Abs. A value of zero switches off the check in
    ''' Derotate_Angle_In_Range.
    ''' </summary>
    Public Max_Derotate_Angle = Math.Abs(My.Settings.Def_Max_Derotate_Angle)
    ''' <summary>
    ''' Derotation limit in counter ticks: the angle divided by the degrees per tick. Example: 540
    ''' degrees with 360 ticks per turn is 540 / 1 = 540, and with 720 ticks per turn it is 540 /
    ''' 0.5 = 1080. It is computed when the object is created, and CardOpen does not recompute it.
    ''' </summary>
    Public Max_Derotate_Counter = Math.Round(Math.Abs(My.Settings.Def_Max_Derotate_Angle / (360 / My.Settings.Def_DomeAzCounterFor360)))
    Private DomeAzCounterFor360 = My.Settings.Def_DomeAzCounterFor360
    Private DomeAzCounter_Max = My.Settings.Def_DomeAzCounter_Max
    Private DomeAzCounter_Min = My.Settings.Def_DomeAzCounter_Min
    ''' <summary>
    ''' Result left by GoToAz_Cross_From_To_Limits, which clears it at the start and sets it when it
    ''' picks a way; GoToAz_In_Range only returns it.
    ''' </summary>
    Private m_GoToAz_In_Range As Boolean = True
    'Power management
    Private m_Multimeter_LinkStrength = 0
    Private m_Multimeter_Temperature_In = 0
    Private m_Multimeter_Temperature_Out = 0
    Private m_Multimeter_Temperature_HumiditySensor = 0
    Private m_Multimeter_Humidity = 0
    Private m_Multimeter_Preassure = 0
    Private m_Multimeter_PowerSource12V_Internal_Main = 0
    ''' <summary>
    ''' Declared As Object without a starting value, so
    ''' Multimeter_PowerSource12V_Internal_Shutter_Get returns Nothing until the first _Read.
    ''' </summary>
    Private m_Multimeter_PowerSource12V_Internal_Shutter As Object
    Private m_Multimeter_PowerSource12V_Battery_Main = 0
    Private m_Multimeter_PowerSource12V_Battery_Shutter = 0
    ''' <summary>
    ''' Input states cached by the Input_*_Read properties; they stay Indeterminate until the first
    ''' read, and PowerSoursceStatus_Set tests the power-failure one.
    ''' </summary>
    Private m_Input_PowerFailure = Windows.Forms.CheckState.Indeterminate
    Private m_Input_RainSensor = Windows.Forms.CheckState.Indeterminate
    Private m_Input_ObservatorySafe = Windows.Forms.CheckState.Indeterminate
    Private m_Input_ScopeAtHomeSensor = Windows.Forms.CheckState.Indeterminate
    Private m_Input_FreeInputSensor As System.Windows.Forms.CheckState = Windows.Forms.CheckState.Indeterminate
    Private m_Input_CloudSensor As System.Windows.Forms.CheckState = Windows.Forms.CheckState.Indeterminate
    ''' <summary>
    ''' Power verdict shared by PowerSoursceStatus_Set, which writes PowerOk or PowerFail, and
    ''' PowerSoursceStatus_Get, which may downgrade it to PowerGoToFail.
    ''' </summary>
    Private m_Power_Status As PowerStatus = PowerStatus.PowerOk
    ''' <summary>
    ''' Number of consecutive PowerSoursceStatus_Get calls that found PowerFail, capped at
    ''' m_Power_Status_Counter_Max, which comes from settings.
    ''' </summary>
    Private m_Pover_Status_Counter As Integer = 0
    Private m_Power_Status_Counter_Max As Integer = My.Settings.Def_GoToPowerFail_Counter_Max
    '======================================================================
    Public Sub Card_Select(ByVal CardType As CardIo.TCardTypes)
        Select Case CardType
            Case TCardTypes.stMiveViaUSBCard_Simulator : Card = New MiveViaCard_Simulator
            Case TCardTypes.stMiveViaUSBCard_v09 : Card = New MiveViaCard_v09
            Case TCardTypes.stMiveViaUSBCard_v10 : Card = New MiveViaCard_v10
            Case TCardTypes.stMiveViaUSBCard_v11 : Card = New MiveViaCard_v11
            Case TCardTypes.stMiveViaUSBCard_v12 : Card = New MiveViaCard_v12
            Case TCardTypes.stMiveViaUSBCard_v20 : Card = New MiveViaCard_v20
            Case TCardTypes.stMiveViaUSBCard_v201 : Card = New MiveViaCard_v201
            Case TCardTypes.stMiveViaUSBCard_v21 : Card = New MiveViaCard_v21
            Case TCardTypes.stSeletek_PlatyPlus_RollOffRoof : Card = New Seletek_PlatyPlus_RollOffRoof
        End Select
    End Sub

    ''' <summary>
    ''' Asks Dome_TopLevel_Command for the model stored in settings; Card is not consulted, so this
    ''' works before Card_Select.
    ''' </summary>
    Public Function GetCardTypeFromSettings() As CardIo.TCardTypes
        Return Dome_TopLevel_Command.GetCardTypeFromSettings_Top
    End Function

    ''' <summary>
    ''' Blocks until mCommandInProgres clears, pausing with Pause_Soft(202) between checks. After 21
    ''' pauses without the flag clearing, it makes one more pause, clears the flag itself and
    ''' returns, so a flag left set by a failed call cannot block the class forever. The caller then
    ''' sets the flag again for its own exchange.
    ''' </summary>
    Private Sub WaitForCommandEnd()
        Dim count As Integer = 0
        Do While mCommandInProgres
            Dome_TopLevel_Command.Pause_Soft(202)
            count += 1
            If count > 20 Then
                Dome_TopLevel_Command.Pause_Soft(205)
                mCommandInProgres = False
                Exit Sub
            End If
        Loop
    End Sub

    '======================================================================
    'PROPERTIES
    'read only
    ReadOnly Property FTDIDeviceName() As String
        Get
            Return Card.ftdiDeviceName
        End Get
    End Property

    Public ReadOnly Property CardType() As CardIo.TCardTypes
        Get
            Return Card.CardType
        End Get
    End Property

    ' Inp
    Default Public Property Inp(ByVal i As TInpRole) As CheckState
        Get
            ' Default property, so cardIo(role) reads an input. Reads and writes go straight to
            ' the card without the busy flag.
            Return Card.inp(i)
        End Get
        Set(ByVal value As CheckState)
            Card.Inp(i) = value
        End Set
    End Property

    'out
    Public Property [Out](ByVal i As TOutRole) As System.Windows.Forms.CheckState
        Get
            ' Output reads and writes go straight to the card without the busy flag, unlike the
            ' named relay properties further down, which wait for it.
            Return Card.out(i)
        End Get
        Set(ByVal value As CheckState)
            Card.Out(i) = value
        End Set
    End Property

    ' InpName
    Public Property InputName(ByVal i As TInpRole) As String
        Get
            Return Card.InputName(i)
        End Get
        Set(ByVal value As String)
            Card.InputName(i) = value
        End Set
    End Property

    'out
    Public Property OutputName(ByVal i As TOutRole) As String
        Get
            Return Card.OutputName(i)
        End Get
        Set(ByVal value As String)
            Card.OutputName(i) = value
        End Set
    End Property

    'InpRole
    Public Property InpRole(ByVal i As TInpRole) As TInpRole
        Get
            Return Card.InpRole(i)
        End Get
        Set(ByVal value As TInpRole)
            Card.InpRole(i) = value
        End Set
    End Property

    'OutRole
    Public Property OutRole(ByVal i As TOutRole) As TOutRole
        Get
            Return Card.OutRole(i)
        End Get
        Set(ByVal value As TOutRole)
            Card.OutRole(i) = value
        End Set
    End Property

    '=============================================================================================================================
    '==== Card Functions =======================================================================
    ' CardName 
    Public ReadOnly Property CardName() As Object
        Get
            Return Card.CardName
        End Get
    End Property

    'CardOpen
    Public Function CardOpen()
        ' Creates a fresh Weather object before opening, and CardClose sets it to Nothing, so
        ' opening and closing pair up with creating and dropping it.
        myDome.m_Weather = New Weather ' Weather form initialization
        myDome.MiveViaMainForm.S_Label_Error.Text = ""
        ' Card must already be chosen by Card_Select. The card's open result is returned unchanged
        ' after the limits below are set, whether or not the open succeeded.
        Dim ret As Object = Card.CardOpen
        ' Converts the degree range to ticks by dividing by the degrees per tick. Example: 90
        ' degrees with 720 ticks per turn is 90 / 0.5 = 180, and assigning the Double to the Long
        ' property rounds it.
        RotateLimitFrom = My_CDbl(My.Settings.Def_Rotate_Range_From) / (360 / My.Settings.Def_DomeAzCounterFor360)
        RotateLimitTo = My_CDbl(My.Settings.Def_Rotate_Range_To) / (360 / My.Settings.Def_DomeAzCounterFor360)
        ' Reassigns the angle from settings; Max_Derotate_Counter keeps the value it got when the
        ' object was created.
        Max_Derotate_Angle = My.Settings.Def_Max_Derotate_Angle
        Return ret
    End Function

    'CardClose
    Public Sub CardClose()
        ' Guarded so that a second CardClose, or one before Card_Select, does nothing to the card.
        ' Card then becomes Nothing, so forwarding members fail until Card_Select runs again.
        If Card IsNot Nothing Then
            Card.CardClose()
            Card = Nothing
        End If
        myDome.m_Weather = Nothing
    End Sub

    'Card state
    Public ReadOnly Property CardStateTxt() As String
        Get
            Return Card.CardStateTxt
        End Get
    End Property

    Public Function CardCriticalErrors() As Boolean
        Return Card.CardCriticalErrors
    End Function


    ' CardExists
    Public ReadOnly Property CardExists() As Boolean
        Get
            ' Any exception is turned into False, so this property can be polled without a Try
            ' block. The top-level check runs first, and the card's own CardExists is asked only
            ' when that check passes.
            Dim ret As Boolean = False
            Try
                If Not Dome_TopLevel_Command.MiveViaUSB_cardExists_Top(Card) Then Return False
                ret = Card.CardExists
            Catch ex As Exception
                ret = False
            End Try
            Return ret
        End Get
    End Property


    '=============================================================================================================================
    'Digital IO Name
    Public Property GetInputName(ByVal i As Byte) As String
        Get
            Return Card.GetInputName(i)
        End Get
        Set(ByVal value As String)
            Card.GetInputName(i) = value
        End Set
    End Property

    Public Property GetOutputName(ByVal i As Byte) As String
        Get
            Return Card.GetOutputName(i)
        End Get
        Set(ByVal value As String)
            Card.GetOutputName(i) = value
        End Set
    End Property

    'Set Inp and Out roles and names from default settings 
    Public Sub SetInpOutRolesAndNamesFromDefSettings()
        Card.SetInpOutRolesAndNamesFromDefSettings()
    End Sub

    'CardState_Old
    Public Property CardState_Old() As Long
        Get
            ' Stored on the card object, not here; CardState_Current writes it on each read.
            Return Card.CardState_Old
        End Get
        Set(ByVal value As Long)
            Card.CardState_Old = value
        End Set
    End Property

    'CardState_Current
    Public ReadOnly Property CardState_Current() As Long
        Get
            ' Each read shifts the history: the previous reading in mCardState goes to
            ' CardState_Old, then the card is asked for a fresh state. Two reads in a row with no
            ' change leave old and current equal. Assigning to the property name sets the value
            ' the getter returns.
            WaitForCommandEnd()
            mCommandInProgres = True
            CardState_Old = mCardState
            mCardState = Card.CardState_Current
            CardState_Current = mCardState
            mCommandInProgres = False
        End Get
    End Property

    'Dome_operacia
    Public Property DomeCommand() As CardIo.TDomeState
        Get
            Return Card.DomeCommand
        End Get
        Set(ByVal value As CardIo.TDomeState)
            Card.DomeCommand = value
        End Set
    End Property

    Public Property DomeCommandOld() As CardIo.TDomeState
        Get
            Return Card.DomeCommandOld
        End Get
        Set(ByVal value As CardIo.TDomeState)
            Card.DomeCommandOld = value
        End Set
    End Property

    'Dome_State
    Public ReadOnly Property DomeState() As CardIo.TDomeState
        Get
            ' Later checks override earlier ones, so their order sets the priority, from highest:
            ' standby error, then a DomeStop command, then the stop flag, then CW, then CCW, then
            ' a RotateTo command. Example: DomeCommand is DomeRotateTo and DomeRotateCW is
            ' Checked, which gives DomeRotateCW. With none of them true, the result stays
            ' DomeUnknown.
            Dim ret As CardIo.TDomeState = TDomeState.DomeUnknown
            If Card.DomeCommand = TDomeState.DomeRotateTo Then
                ret = TDomeState.DomeRotateTo
            End If
            If Card.DomeRotateCCW = Windows.Forms.CheckState.Checked Then
                ret = TDomeState.DomeRotateCCW
            End If

            If Card.DomeRotateCW = Windows.Forms.CheckState.Checked Then
                ret = TDomeState.DomeRotateCW
            End If

            If Card.DomeStop = Windows.Forms.CheckState.Checked Then
                ret = TDomeState.DomeStop
            End If

            If Card.DomeCommand = TDomeState.DomeStop Then
                ret = TDomeState.DomeStop
            End If

            If myDome.CardError.ErrorNum = myDome.st_Errors.Card_On_StandBy Then
                ret = TDomeState.DomeOnStanBy
            End If

            Return ret
        End Get
    End Property

    'Dome_StateTxt
    Public ReadOnly Property DomeStateTxt() As String
        Get
            Dim moje = Card.DomeState
            Return Card.DomeStateTxt
        End Get
    End Property

    'Rotate_ccw - cw
    Public Property DomeRotateCCW() As CheckState
        Get
            Dim c As CheckState = Card.DomeRotateCCW
            Return c
        End Get
        Set(ByVal value As CheckState)
            ' Writes wait for the busy flag and hold it only for the single card call, while reads
            ' go straight to the card.
            WaitForCommandEnd()
            mCommandInProgres = True
            Card.DomeRotateCCW = value
            mCommandInProgres = False
        End Set
    End Property

    Public Property DomeRotateCW() As CheckState
        Get
            Dim c As CheckState = Card.DomeRotateCW
            Return c
        End Get
        Set(ByVal value As CheckState)
            WaitForCommandEnd()
            mCommandInProgres = True
            Card.DomeRotateCW = value
            mCommandInProgres = False
        End Set
    End Property

    Public Property DomeStop() As CheckState
        Get
            Dim c As System.Windows.Forms.CheckState = Card.DomeStop
            Return c
        End Get
        Set(ByVal value As CheckState)
            WaitForCommandEnd()
            mCommandInProgres = True
            Card.DomeStop = value
            ' On v10, v11 and v12 cards the same stop value is also sent to both shutters inside
            ' the same busy window, so a dome stop halts the shutters too.
            If Me.CardType = CardIo.TCardTypes.stMiveViaUSBCard_v10 Or Me.CardType = CardIo.TCardTypes.stMiveViaUSBCard_v11 Or Me.CardType = CardIo.TCardTypes.stMiveViaUSBCard_v12 Then
                'stack
                Card.Shutter_1_Stop = value
                Card.Shutter_2_Stop = value
            End If
            mCommandInProgres = False
        End Set
    End Property

    ''' <summary>
    ''' Finds the commanded tick count whose travel, as recorded in Dome_Inertia_Table, matches the
    ''' wanted distance. The table is read as index = ticks commanded and value = ticks travelled.
    ''' An exact match returns that index, and the first value beyond the distance returns the index
    ''' before it. Distances 0 to 3 skip the table: 0 gives 0, and 1 to 3 give 1. Example: with
    ''' table 2, 5, 9, 14, distance 9 returns 2, and distance 7 stops at value 9 and returns 1.
    ''' </summary>
    Private Function Calculate_DeltaAzCounter_From_Dome_Inertia_Table(ByVal Direction As CardIo.TDomeState, ByVal DeltaAzCounter As Long) As UShort
        If DeltaAzCounter = 0 Then Return 0
        If DeltaAzCounter = 1 Then Return 1
        If DeltaAzCounter = 2 Then Return 1
        If DeltaAzCounter = 3 Then Return 1

        Dim ret As Long = 0

        Dim ii As Long
        Dim nearest_step As Integer
        Dim found As Boolean
        Dim max_step_nr As Integer
        Dim AzCountSteps As Integer

        ii = -1
        found = False
        max_step_nr = 0
        AzCountSteps = 0
        Do While ii < Dome_TopLevel_Command.Dome_Inertia_Table_MaxSteps - 1 And AzCountSteps <= DeltaAzCounter
            ii += 1
            AzCountSteps = Dome_TopLevel_Command.Dome_Inertia_Table(ii)
            ' nearest_step keeps the largest gap between a value and its index seen so far; it is
            ' used below when the distance lies past the last table entry.
            Dim stepNr As Long = AzCountSteps - ii
            If AzCountSteps > max_step_nr Then max_step_nr = ii
            If nearest_step < stepNr Then nearest_step = stepNr
            If AzCountSteps = DeltaAzCounter Then
                found = True
                ret = ii
                'Found exact step
                Return ret
            End If
            found = False
            ret = max_step_nr
            If AzCountSteps > DeltaAzCounter Then
                'Found near step < ii
                ret = ii - 1
                Return ret
            End If
        Loop

        ' Reached when the scan ran past the table without meeting a value above the distance; the
        ' commanded count is then the distance minus that largest gap. Example: with a largest gap
        ' of 5, a distance of 200 commands 195.
        If DeltaAzCounter > max_step_nr Then
            ret = DeltaAzCounter - nearest_step
            Return ret
        End If

        ' Any other case shows a message box and sends the distance uncorrected.
        MsgBox("There is the problem with Calculate_DeltaAzCounter_From_Dome_Inertia_Table")
        Return DeltaAzCounter
    End Function

    ''' <summary>
    ''' Starts a relative move of DeltaAzCounter ticks in the given direction, after trimming the
    ''' distance for motor inertia. It holds the busy flag for the whole sequence, including the
    ''' direction-change delay and the pause after the command.
    ''' </summary>
    Public Sub DomeRotate(ByVal Direction As CardIo.TDomeState, ByVal DeltaAzCounter As Long)
        Dim DomeIn As UShort = 0
        WaitForCommandEnd()
        mCommandInProgres = True
        ' A stop request or a zero distance sends nothing, releases the flag and leaves
        ' mDirection_Old untouched.
        If Direction = TDomeState.DomeStop Or DeltaAzCounter = 0 Then
            mCommandInProgres = False
            Exit Sub
        End If

        ' Clamps to the UShort range used by the card call and the inertia-table result: values
        ' above 65535 are cut to 65535, and negatives become 0.
        If DeltaAzCounter > 65535 Then DeltaAzCounter = 65535
        If DeltaAzCounter < 0 Then DeltaAzCounter = 0
        DeltaAzCounter = Convert.ToUInt16(DeltaAzCounter)
        ' Reversing direction first runs Delay_Dome_Stop_Interval, before the new command is sent.
        If mDirection_Old <> Direction Then Delay_Dome_Stop_Interval()


        ' With a recorded inertia table, the commanded count comes from it; otherwise a fixed
        ' inertia from settings is subtracted according to the distance band.
        If Dome_TopLevel_Command.Dome_Inertia_Table_Exists Then
            DomeIn = Calculate_DeltaAzCounter_From_Dome_Inertia_Table(Direction, DeltaAzCounter)
        Else
            Dim DomeInertia As Integer = My.Settings.Def_DomeInertia
            ' Bands: up to 25 ticks is sent as is, 26 to 65 loses half the inertia, and longer
            ' moves lose all of it. Example with inertia 10: 20 gives 20, 40 gives 40 - 5 = 35,
            ' and 100 gives 90. Math.Max keeps the result at 0 or more before it is stored in the
            ' UShort. Math.Round rounds halves to even, so inertia 9 subtracts Round(4.5) = 4.
            Select Case DeltaAzCounter
                Case 0 To 25
                    DomeIn = DeltaAzCounter
                Case 26 To 65
                    DomeIn = Math.Max(0, DeltaAzCounter - Math.Round(DomeInertia / 2))
                Case Else
                    DomeIn = Math.Max(0, DeltaAzCounter - DomeInertia)
            End Select
        End If

        If DomeIn < 0 Then DomeIn = 0

        ' In motor-inertia calibration mode and on the simulator, the untrimmed distance is sent.
        ' Other cards get the trimmed count followed by Pause_Soft(1000) while the flag is still
        ' held.
        If (myDome.Mode = CardIo.TAction.Dome_Calibrate_Motor_Inertia) Or (Me.CardType = TCardTypes.stMiveViaUSBCard_Simulator) Then
            Card.DomeRotate(Direction, DeltaAzCounter) 'Do not adds additional Az counter calculation 
        Else
            Card.DomeRotate(Direction, DomeIn)
            Dome_TopLevel_Command.Pause_Soft(1000)
        End If

        ' Recorded only after a command was sent, so the next call compares against the last move
        ' actually commanded.
        mDirection_Old = Direction
        mCommandInProgres = False
    End Sub

    'Shutter_operacia
    Public Property Shutter_1_Command() As CardIo.TShutterState
        Get
            ' Returns ShutterUnknown instead of touching Card when the top-level check reports no
            ' card; the setter has no such guard.
            If Dome_TopLevel_Command.MiveViaUSB_cardExists_Top(Card) Then
                Return Card.Shutter_1_Command
            End If
            Return TShutterState.ShutterUnknown
        End Get
        Set(ByVal value As CardIo.TShutterState)
            Card.Shutter_1_Command = value
        End Set
    End Property

    Public Property Shutter_1_CommandOld() As CardIo.TShutterState
        Get
            Return Card.Shutter_1_CommandOld
        End Get
        Set(ByVal value As CardIo.TShutterState)
            Card.Shutter_1_CommandOld = value
        End Set
    End Property

    'Shutter_State
    Public Property Shutter_1_State() As CardIo.TShutterState
        Get
            ' Keeps the card's shutter counter in step with the end states: a closed shutter
            ' forces it to 0, and an open one forces it to Shutter_1_Counter_MaxValue. A reported
            ' stop is then read from the counter, where 0 becomes ShutterIsClose, the maximum
            ' becomes ShutterIsOpen, and any other count stays ShutterStop. Example: with a
            ' maximum of 500, a stop at 500 gives ShutterIsOpen, and a stop at 230 stays
            ' ShutterStop.
            Dim iret As CardIo.TShutterState = Card.Shutter_1_State
            If iret = TShutterState.ShutterIsClose And Shutter_1_Counter_Get <> 0 Then Shutter_1_Counter_Set(0)
            If (iret = TShutterState.ShutterIsOpen And Shutter_1_Counter_Get <> Card.Shutter_1_Counter_MaxValue) Then Shutter_1_Counter_Set(Card.Shutter_1_Counter_MaxValue)
            If iret = TShutterState.ShutterStop Then
                If Shutter_1_Counter_Get = 0 Then iret = TShutterState.ShutterIsClose
                If Shutter_1_Counter_Get = Card.Shutter_1_Counter_MaxValue Then
                    iret = TShutterState.ShutterIsOpen
                End If
            End If
            Return iret
        End Get
        Set(ByVal value As CardIo.TShutterState)
            ' Only the v09 card and the simulator accept a state written from outside; for other
            ' models the assignment is ignored.
            If Card.CardType = TCardTypes.stMiveViaUSBCard_v09 Or Card.CardType = TCardTypes.stMiveViaUSBCard_Simulator Then Card.Shutter_1_State = value
        End Set
    End Property

    'Shutter_1_StateTxt
    Public ReadOnly Property Shutter_1_StateTxt() As String
        Get
            Return Card.Shutter_1_StateTxt
        End Get

    End Property

    'Shutter_open - close - stop
    Public Property Shutter_1_Open() As CheckState
        Get
            Return Card.Shutter_1_Open
        End Get
        Set(ByVal value As CheckState)
            WaitForCommandEnd()
            mCommandInProgres = True
            Card.Shutter_1_Open = value
            mCommandInProgres = False
        End Set
    End Property

    Public Property Shutter_1_Close() As CheckState
        Get
            Return Card.Shutter_1_Close
        End Get
        Set(ByVal value As CheckState)
            WaitForCommandEnd()
            mCommandInProgres = True
            Card.Shutter_1_Close = value
            mCommandInProgres = False
        End Set
    End Property

    Public Property Shutter_1_Stop() As CheckState
        Get
            Return Card.Shutter_1_Stop
        End Get
        Set(ByVal value As CheckState)
            WaitForCommandEnd()
            mCommandInProgres = True
            Card.Shutter_1_Stop = value
            mCommandInProgres = False
        End Set
    End Property

    Public Property Shutter_2_Command() As CardIo.TShutterState
        Get
            Return Card.Shutter_2_Command
        End Get
        Set(ByVal value As CardIo.TShutterState)
            Card.Shutter_2_Command = value
        End Set
    End Property

    Public Property Shutter_2_CommandOld() As CardIo.TShutterState
        Get
            Return Card.Shutter_2_CommandOld
        End Get
        Set(ByVal value As CardIo.TShutterState)
            Card.Shutter_2_CommandOld = value
        End Set
    End Property

    'Shutter_State
    Public Property Shutter_2_State() As CardIo.TShutterState
        Get
            ' Same counter reconciliation as Shutter_1_State, applied to the second shutter's
            ' counter and maximum.
            Dim iret As CardIo.TShutterState = Card.Shutter_2_State
            If iret = TShutterState.ShutterIsClose And Shutter_2_Counter_Get <> 0 Then Shutter_2_Counter_Set(0)
            If (iret = TShutterState.ShutterIsOpen And Shutter_2_Counter_Get <> Card.Shutter_2_Counter_MaxValue) Then Shutter_2_Counter_Set(Card.Shutter_2_Counter_MaxValue)
            If iret = TShutterState.ShutterStop Then
                If Shutter_2_Counter_Get = 0 Then iret = TShutterState.ShutterIsClose
                If Shutter_2_Counter_Get = Card.Shutter_2_Counter_MaxValue Then
                    iret = TShutterState.ShutterIsOpen
                End If
            End If
            Return iret
        End Get
        Set(ByVal value As CardIo.TShutterState)
            ' As for shutter 1, only v09 and the simulator take the written state.
            If Card.CardType = TCardTypes.stMiveViaUSBCard_v09 Or Card.CardType = TCardTypes.stMiveViaUSBCard_Simulator Then Card.Shutter_2_State = value
        End Set
    End Property

    'Shutter_2_StateTxt
    Public ReadOnly Property Shutter_2_StateTxt() As String
        Get
            Return Card.Shutter_2_StateTxt
        End Get
    End Property

    'Shutter_open - close - stop
    Public Property Shutter_2_Open() As CheckState
        Get
            Return Card.Shutter_2_Open
        End Get
        Set(ByVal value As CheckState)
            WaitForCommandEnd()
            mCommandInProgres = True
            Card.Shutter_2_Open = value
            mCommandInProgres = False
        End Set
    End Property

    Public Property Shutter_2_Close() As CheckState
        Get
            Return Card.Shutter_2_Close
        End Get
        Set(ByVal value As CheckState)
            WaitForCommandEnd()
            mCommandInProgres = True
            Card.Shutter_2_Close = value
            mCommandInProgres = False
        End Set
    End Property

    Public Property Shutter_2_Stop() As CheckState
        Get
            Return Card.Shutter_2_Stop
        End Get
        Set(ByVal value As CheckState)
            WaitForCommandEnd()
            mCommandInProgres = True
            Card.Shutter_2_Stop = value
            mCommandInProgres = False
        End Set
    End Property

    ''' <summary>
    ''' Maps an ASCOM ShutterState to a short label; any value outside the five listed gives Shutter
    ''' Unknown.
    ''' </summary>
    Public Function ShutterStateTXT(ByVal Shutter_State As ASCOM.DeviceInterface.ShutterState) As String
            Dim ret As String = "Shutter Unknown"
            Select Case Shutter_State
                Case ASCOM.DeviceInterface.ShutterState.shutterClosed : Return "Closed"
                Case ASCOM.DeviceInterface.ShutterState.shutterOpen : Return "Open"
                Case ASCOM.DeviceInterface.ShutterState.shutterOpening : Return "Opening"
                Case ASCOM.DeviceInterface.ShutterState.shutterClosing : Return "Closing"
                Case ASCOM.DeviceInterface.ShutterState.shutterError : Return "Error"
            End Select
            Return ret
    End Function
    'Out DI
    Public Property TelescopeOnOff() As CheckState
        Get
            Return Card.TelescopeOnOff
        End Get
        Set(ByVal value As CheckState)
            ' The relay outputs from here through Shift follow one pattern: the getter reads the
            ' card directly, and the setter waits for the busy flag and holds it for the single
            ' write.
            WaitForCommandEnd()
            mCommandInProgres = True
            Card.TelescopeOnOff = value
            mCommandInProgres = False
        End Set
    End Property

    Public Property CCDOnOff() As CheckState
        Get
            Return Card.CCDOnOff
        End Get
        Set(ByVal value As CheckState)
            WaitForCommandEnd()
            mCommandInProgres = True
            Card.CCDOnOff = value
            mCommandInProgres = False
        End Set
    End Property

    Public Property LightOnOff() As CheckState
        Get
            Return Card.LightOnOff
        End Get
        Set(ByVal value As CheckState)
            WaitForCommandEnd()
            mCommandInProgres = True
            Card.LightOnOff = value
            mCommandInProgres = False
        End Set
    End Property

    Public Property FanOnOff() As CheckState
        Get
            Return Card.FanOnOff
        End Get
        Set(ByVal value As CheckState)
            WaitForCommandEnd()
            mCommandInProgres = True
            Card.FanOnOff = value
            mCommandInProgres = False
        End Set
    End Property

    Public Property REL1_OnOff() As CheckState
        Get
            Return Card.REL1_OnOff
        End Get
        Set(ByVal value As CheckState)
            WaitForCommandEnd()
            mCommandInProgres = True
            Card.REL1_OnOff = value
            mCommandInProgres = False
        End Set
    End Property

    Public Property REL2_OnOff() As CheckState
        Get
            Return Card.REL2_OnOff
        End Get
        Set(ByVal value As CheckState)
            WaitForCommandEnd()
            mCommandInProgres = True
            Card.REL2_OnOff = value
            mCommandInProgres = False
        End Set
    End Property

    Public Property REL3_OnOff() As CheckState
        Get
            Return Card.REL3_OnOff
        End Get
        Set(ByVal value As CheckState)
            WaitForCommandEnd()
            mCommandInProgres = True
            Card.REL3_OnOff = value
            mCommandInProgres = False
        End Set
    End Property

    Public Property REL4_OnOff() As CheckState
        Get
            Return Card.REL4_OnOff
        End Get
        Set(ByVal value As CheckState)
            WaitForCommandEnd()
            mCommandInProgres = True
            Card.REL4_OnOff = value
            mCommandInProgres = False
        End Set
    End Property

    Public Property Shift() As CheckState
        Get
            Return Card.Shift
        End Get
        Set(ByVal value As CheckState)
            WaitForCommandEnd()
            mCommandInProgres = True
            Card.Shift = value
            mCommandInProgres = False
        End Set
    End Property

    Public Property ScopeSync() As CheckState
        Get
            Return Card.ScopeSync
        End Get
        Set(ByVal value As CheckState)
            ' Only a real change is sent to the card and logged, together with the dome counter at
            ' that moment. Checked logs the On action and Unchecked the Off action, while
            ' Indeterminate is sent but logged under neither.
            If value <> Card.ScopeSync Then
                WaitForCommandEnd()
                mCommandInProgres = True
                Card.ScopeSync = value
                mCommandInProgres = False
                If value = Windows.Forms.CheckState.Checked Then
                    myDome.log.AddToLog(CardIo.TAction.Dome_SyncWithScope_On, myDome.DomeAzCounter, "Scope Sync On")
                End If
                If value = Windows.Forms.CheckState.Unchecked Then
                    myDome.log.AddToLog(CardIo.TAction.Dome_SyncWithScope_Off, myDome.DomeAzCounter, "Scope Sync Off")
                End If
            End If
        End Set
    End Property

    Public Property WindSync() As CheckState
        Get
            Return Card.WindSync
        End Get
        Set(ByVal value As CheckState)
            ' Same change-only write and logging as ScopeSync, using the wind-sync action codes.
            If value <> Card.WindSync Then
                WaitForCommandEnd()
                mCommandInProgres = True
                Card.WindSync = value
                mCommandInProgres = False
                If value = Windows.Forms.CheckState.Checked Then
                    myDome.log.AddToLog(CardIo.TAction.Dome_SyncWithWind_On, myDome.DomeAzCounter, "Wind Sync On")
                End If
                If value = Windows.Forms.CheckState.Unchecked Then
                    myDome.log.AddToLog(CardIo.TAction.Dome_SyncWithWind_Off, myDome.DomeAzCounter, "Wind Sync Off")
                End If
            End If
        End Set
    End Property

    Public Property WeatherProtect() As CheckState
        Get
            Return Card.WeatherProtect
        End Get
        Set(ByVal value As System.Windows.Forms.CheckState)
            ' Same change-only write and logging as ScopeSync, using the weather-protect action
            ' codes.
            If value <> Card.WeatherProtect Then
                WaitForCommandEnd()
                mCommandInProgres = True
                Card.WeatherProtect = value
                mCommandInProgres = False
                If value = Windows.Forms.CheckState.Checked Then
                    myDome.log.AddToLog(CardIo.TAction.Dome_Weather_Protect_On, myDome.DomeAzCounter, "Weather Protect On")
                End If
                If value = Windows.Forms.CheckState.Unchecked Then
                    myDome.log.AddToLog(CardIo.TAction.Dome_Weather_Protect_Off, myDome.DomeAzCounter, "Weather Protect Off")
                End If
            End If
        End Set
    End Property

    '****************************************
    ' If checked Dome sync with sky 
    '****************************************
    Public Property TrackSky() As CheckState
        Get
            Return m_TrackSky
        End Get

        Set(ByVal value As CheckState)
            ' Kept only in this class, with no card call; a change is logged with the sky-sync
            ' action codes, as in ScopeSync.
            If value <> m_TrackSky Then
                m_TrackSky = value
                If value = Windows.Forms.CheckState.Checked Then
                    myDome.log.AddToLog(CardIo.TAction.Dome_SyncWithSky_On, myDome.DomeAzCounter, "Sky Sync On")
                End If
                If value = Windows.Forms.CheckState.Unchecked Then
                    myDome.log.AddToLog(CardIo.TAction.Dome_SyncWithSky_Off, myDome.DomeAzCounter, "Sky Sync Off")
                End If
            End If
        End Set
    End Property

    'CardSetCounterDebounceTime_Sensors
    Public Sub CardSetCounterDebounceTime_Sensors(ByVal DebounceTime As Integer)
        ' Errors are swallowed, so a card model without this member, or a Card of Nothing, makes
        ' the call do nothing; the busy flag is not used here.
        On Error Resume Next
        Card.CardSetDebounceTime_Sensors(DebounceTime)
    End Sub

    'CardSetCounterDebounceTime_Counter
    Public Sub CardSetCounterDebounceTime_Counter(ByVal DebounceTime As Integer)
        ' As with the sensor debounce, errors are swallowed and the busy flag is not taken.
        On Error Resume Next
        Card.CardSetDebounceTime_Counter(DebounceTime)
    End Sub

    'CardClearAllDigital
    Public Sub CardClearAllDigital()
        ' With On Error Resume Next, a failing card call still falls through to the line that
        ' clears the busy flag, so a failure here does not leave the flag set; the same holds for
        ' the channel and counter subs below.
        On Error Resume Next
        WaitForCommandEnd()
        mCommandInProgres = True
        Card.CardClearAllDigital()
        mCommandInProgres = False
    End Sub

    'CardSetDigitalChannel
    Public Sub CardSetDigitalChannel(ByVal Channel As CardIo.TOutRole)
        On Error Resume Next
        WaitForCommandEnd()
        mCommandInProgres = True
        Card.CardSetDigitalChannel(Channel)
        mCommandInProgres = False
    End Sub

    'CardClearDigitalChannel
    Public Sub CardClearDigitalChannel(ByVal Channel As CardIo.TOutRole)
        On Error Resume Next
        WaitForCommandEnd()
        mCommandInProgres = True
        Card.CardClearDigitalChannel(Channel)
        mCommandInProgres = False
    End Sub

    ' setStateOutDigitalChannel
    Public Sub setStateOutDigitalChannel(ByVal Channel As CardIo.TOutRole, ByVal state As System.Windows.Forms.CheckState)
        On Error Resume Next
        WaitForCommandEnd()
        mCommandInProgres = True
        Card.setStateOutDigitalChannel(Channel, state)
        mCommandInProgres = False
    End Sub


    'CardResetCounter
    Public Sub CardResetCounter(ByVal CounterNr As Integer)
        On Error Resume Next
        WaitForCommandEnd()
        mCommandInProgres = True

        Card.CardResetCounter(CounterNr)
        mCommandInProgres = False
    End Sub

    'CardReadCounter
    Public Function CardReadCounter(ByVal CounterNr As Integer, ByVal direction As TDomeState) As Integer
        On Error Resume Next
        WaitForCommandEnd()
        mCommandInProgres = True
        Dim AzCoint As Integer
        ' When the external-counter option is set, real cards are read through
        ' CardRotateCounter_Read, without CounterNr or direction. The simulator, and every card
        ' when the option is off, use CardReadCounter. If the read fails, AzCoint keeps its
        ' default of 0, and that is returned.
        If Dome_TopLevel_Command.st_ReadExtCounter Then
            If Me.CardType = TCardTypes.stMiveViaUSBCard_Simulator Then
                AzCoint = Card.CardReadCounter(CounterNr, direction)
            Else
                AzCoint = Card.CardRotateCounter_Read
            End If
        Else
            AzCoint = Card.CardReadCounter(CounterNr, direction)
        End If
        mCommandInProgres = False
        Return AzCoint
    End Function

    Public Property OnOffAllState As System.Windows.Forms.CheckState
        Get
            ' Passed straight through to the card without the busy flag.
            Return Card.OnOffAllState()
        End Get

        Set(ByVal value As System.Windows.Forms.CheckState)
            Card.OnOffAllState() = value
        End Set
    End Property

    Public ReadOnly Property CardVersionFirmware() As String
        Get
            ' Firmware version reads are treated as card exchanges and serialized with the busy
            ' flag; the DLL version below is read without it.
            WaitForCommandEnd()
            mCommandInProgres = True
            Dim ret As String = Card.CardVersionFirmware
            mCommandInProgres = False
            Return ret
        End Get
    End Property

    Public ReadOnly Property CardVersionFirmwareRotary() As String
        Get
            WaitForCommandEnd()
            mCommandInProgres = True
            Dim ret As String = Card.CardVersionFirmwareRotary
            mCommandInProgres = False
            Return ret
        End Get
    End Property

    Public ReadOnly Property CardVersionDll() As String
        Get
            Return Card.CardVersionDll
        End Get
    End Property

    '==== Card Functions ======================================================================================================
    Public Sub RestartUSBPort()
        ' Guarded against a Card of Nothing and called without the busy flag, so it does not wait
        ' for a running exchange.
        If Card IsNot Nothing Then
            Card.RestartUSBPort()
        End If
    End Sub

    Public Sub Thermostats_Set_Settings_In_Card()
        WaitForCommandEnd()
        mCommandInProgres = True
        Card.Thermostats_Set_Settings_In_Card()
        mCommandInProgres = False
    End Sub

    '================================
    '     Shutter_AutoClose_Events
    '    Exercise:
    '    Lower shutter few times (5)
    '    If one lowering too long (30 sec) it is indicates that shutter is closed during this waiting time
    '    Shutter_AutoClose_Events is event when shutter is closed during lowering
    '    When sutter stack and operator command to open shutter the shutter do not stop in closing control but is slowly cability up and down.
    '    How much events is lower the roof is indicated four that status  Shutter_AutoClose_Events counter
    '    If Shutter_AutoClose_Events is > 5 the operation for opening shutter is cuted and shutter_state is only close because it is assume that
    '    sutter is open to high or it is slipp. for that moment till now the wiring for that sugestion is not directlly seen
    '    ==================================
    Public Sub FindHome()
        ' Starts the card's home search, serialized like the other commands.
        WaitForCommandEnd()
        mCommandInProgres = True
        Card.FindHome()
        mCommandInProgres = False
    End Sub
    Public Property Shutter_AutoClose_Events() As Integer
        Get
            ' Read without the Nothing check that the setter has.
            Return Card.Shutter_AutoClose_Events
        End Get
        Set(ByVal value As Integer)
            WaitForCommandEnd()
            mCommandInProgres = True
            ' Whatever value is assigned, the card's count is set to 0, so assigning acts as a
            ' reset; with no card the assignment does nothing.
            If Card IsNot Nothing Then
                Card.Shutter_AutoClose_Events = 0
            End If
            mCommandInProgres = False
        End Set
    End Property

    'Save parameters to USB stick
    Public Property SavePosition() As Boolean
        Get
            Return Card.SavePosition
        End Get
        Set(ByVal value As Boolean)
            WaitForCommandEnd()
            mCommandInProgres = True
            If value Then
                Card.SavePosition = True
            Else
                Card.SavePosition = False
            End If
            mCommandInProgres = False
        End Set
    End Property

    'CounterAz Read from stick
    Public ReadOnly Property CounterAz() As Long
        Get
            WaitForCommandEnd()
            mCommandInProgres = True
            Dim ret As Long = Card.CounterAz
            mCommandInProgres = False
            Return ret
        End Get
    End Property


    '====================================================
    'New Roatate function
    '====================================================
    Public ReadOnly Property CardRotateCounter_Get() As Long
        Get
            ' This form reads without the busy flag; CardRotateCounter_Read below takes the flag
            ' for its read.
            Dim aa As Long = Card.CardRotateCounter_Get
            Return aa
        End Get
    End Property

    '======================================
    Public Sub CardRotateCounter_Reset()
        WaitForCommandEnd()
        mCommandInProgres = True
        Card.CardRotateCounter_Reset()
        mCommandInProgres = False
    End Sub

    Public ReadOnly Property CardRotateCounter_Read()
        Get
            WaitForCommandEnd()
            mCommandInProgres = True
            Dim aa = Card.CardRotateCounter_Read
            mCommandInProgres = False
            Return aa
        End Get
    End Property

    '=====================================================================

    ' if multimeter is not implemented constantly use power for something
    Public Function PowerOnOff_Read() As System.Windows.Forms.CheckState
        ' If the card read fails, the error is skipped and mPowerOnOff keeps its previous value,
        ' which is then returned; the busy flag is still cleared.
        On Error Resume Next
        WaitForCommandEnd()
        mCommandInProgres = True
        mPowerOnOff = Card.PowerOnOff
        PowerOnOff_Read = mPowerOnOff
        mCommandInProgres = False
    End Function

    ' if multimeter is not implemented constantly use power for something
    Public Function Power_OnOff_Get() As System.Windows.Forms.CheckState
        ' Returns the value cached by the last PowerOnOff_Read, without touching the card.
        Return mPowerOnOff
    End Function

    ' if multimeter is not implemented constantly use power for something
    Public Function Power_OnOff_Set(ByVal value As CheckState)
        ' Writes the card and returns the same value. mPowerOnOff is not changed, so
        ' Power_OnOff_Get shows the new state only after the next PowerOnOff_Read.
        WaitForCommandEnd()
        mCommandInProgres = True
        Card.PowerOnOff = value
        mCommandInProgres = False
        Return value
    End Function

    Public Property Shutter_Power_OnlyAtHomePosition()
        Get
            WaitForCommandEnd()
            mCommandInProgres = True
            Dim ret = Card.Shutter_Power_OnlyAtHomePosition
            mCommandInProgres = False
            Return ret
        End Get
        Set(ByVal value)
            WaitForCommandEnd()
            mCommandInProgres = True
            Card.Shutter_Power_OnlyAtHomePosition = value
            mCommandInProgres = False
        End Set
    End Property

    Public Sub SafeCommunication_Start()
        On Error Resume Next
        ' The card's safe-communication mode is started only when the setting for restarting after
        ' a lost USB link is on, and errors are swallowed. SafeCommunication_Stop below runs
        ' regardless of that setting.
        If My.Settings.Def_Card_Restart_After_USB_Connection_Lost Then Card.SafeCommunication_Start()
    End Sub

    Public Sub SafeCommunication_Stop()
        On Error Resume Next
        Card.SafeCommunication_Stop()
    End Sub

    Public ReadOnly Property IsFullSystemCalReq() As Boolean
        Get
            ' True only for v201 cards that report the need; AndAlso keeps other models from being
            ' asked.
            Return ((CardType = CardIo.TCardTypes.stMiveViaUSBCard_v201) Or (CardType = CardIo.TCardTypes.stMiveViaUSBCard_v201)) AndAlso Card.IsFullSystemCalReq
        End Get
    End Property

    Public Property RotateLimitFrom() As Long
        Get
            Return s_RotateLimitFrom
        End Get
        Set(ByVal value As Long)
            s_RotateLimitFrom = value
        End Set
    End Property

    Public Property RotateLimitTo() As Long
        Get
            Return s_RotateLimitTo
        End Get
        Set(ByVal value As Long)
            s_RotateLimitTo = value
        End Set
    End Property

    ''' <summary>
    ''' Reports whether a dome position breaks a limit. The derotation counter is checked first and
    ''' takes precedence over the azimuth test: with Max_Derotate_Counter 360, a counter of -400
    ''' returns True whatever Az is. A limit of 0 switches this check off.
    ''' </summary>
    Public Function DomeAz_OutOff_Limits(ByVal Az As Double, ByVal RotateCounter As Long) As Boolean
        Dim ret As Boolean = False
        If Math.Abs(RotateCounter) > Max_Derotate_Counter And Max_Derotate_Counter > 0 Then Return True
        ' The azimuth test runs only when a range is set. A plain range has From below To, while
        ' From above To wraps through 0: with 300 to 60, an azimuth of 20 or 330 is inside and 200
        ' is outside. Equal non-zero ends apply no azimuth test and leave the result False.
        If RotateRange_Value_Sets() Then
            If Rotate_Range_From < Rotate_Range_To Then
                ret = Not myDome.InRange(Rotate_Range_From, Rotate_Range_To, Az)
            End If

            If Rotate_Range_From > Rotate_Range_To Then
                ret = Not (myDome.InRange(Rotate_Range_From, 360, Az) Or myDome.InRange(0, Rotate_Range_To, Az))
            End If
        End If
        Return ret
    End Function

    'Opposite direction
    Public Function Opisite_Direction(ByVal direction As CardIo.TDomeState) As CardIo.TDomeState
        ' Only CW and CCW are swapped; any other state, such as DomeStop, comes back unchanged.
        Dim ret As CardIo.TDomeState = direction
        Select Case direction
            Case TDomeState.DomeRotateCCW : ret = TDomeState.DomeRotateCW
            Case TDomeState.DomeRotateCW : ret = TDomeState.DomeRotateCCW
        End Select
        Return ret
    End Function

    ''' <summary>
    ''' Counts ticks from Az to GoToAz in the stated direction. The target is measured from Az and
    ''' wrapped into 0 to 360; CW travels that angle, CCW travels its complement, and any other
    ''' direction gives 0 degrees. Example: Az 350 and GoToAz 10 with 360 ticks per turn gives 20
    ''' ticks CW or 340 CCW. Assigning the Double to Long rounds to the nearest tick.
    ''' </summary>
    Public Function Delta_Az_Counter_Precise(ByVal Az As Double, ByVal GoToAz As Double, ByVal direction As CardIo.TDomeState) As Long
        'transfer coordinateis
        'set Az zero
        Dim zeroAz As Double = Az
        Dim Delta As Double = Az - zeroAz
        Dim ReqD As Double = GoToAz - zeroAz
        If ReqD < 0 Then ReqD = 360 + ReqD
        Dim DeltaWay As Double = 0
        If direction = TDomeState.DomeRotateCW Then DeltaWay = ReqD
        If direction = TDomeState.DomeRotateCCW Then DeltaWay = 360 - ReqD

        Dim ret As Long = Math.Abs(DeltaWay / (360 / My.Settings.Def_DomeAzCounterFor360))
        ' A result that myDome.InRange places in 0 to 1 is raised to 1, so a small move still
        ' commands a tick. With Az equal to GoToAz, CCW yields a full turn, which Delta_Az_Counter
        ' avoids by testing for equal angles before calling here.
        If myDome.InRange(0, 1, ret) Then ret = 1
        Return ret
    End Function

    Public Function Delta_Az_Counter(ByVal Az As Double, ByVal GoToAz As Double, ByVal direction As CardIo.TDomeState) As Long
        ' Positions that myDome.AngleIsEqual treats as equal, within DomePositionComparePrecision
        ' converted to Integer, give 0 ticks; otherwise the precise count is computed.
        If myDome.AngleIsEqual(Az, GoToAz, CInt(myDome.DomePositionComparePrecision)) Then Return 0
        Dim ret As Long = Delta_Az_Counter_Precise(Az, GoToAz, direction)
        Return ret
    End Function

    ''' <summary>
    ''' Checks that a move would keep the derotation counter within its limit. A zero angle limit, a
    ''' stopped dome or a stop direction all pass at once. Otherwise the counter after the move is
    ''' predicted: CCW adds the tick distance and CW subtracts it. Example: with a limit of 360
    ''' ticks and a counter of 300, CCW 100 ticks gives 400, which is outside -361 to 361, so the
    ''' result is False; CW 100 gives 200 and passes.
    ''' </summary>
    Public Function Derotate_Angle_In_Range(ByVal Az As Double, ByVal GoToAz As Double, ByVal direction As CardIo.TDomeState) As Boolean
        If Max_Derotate_Angle = 0 Then Return True
        If Me.DomeCommand = TDomeState.DomeStop Or direction = TDomeState.DomeStop Then Return True
        Dim DeltaAzCounter As Long = Delta_Az_Counter(Az, GoToAz, direction)
        Dim ret As Boolean
        Dim futureRotateCounterVal As Integer = 0
        Select Case direction
            Case TDomeState.DomeRotateCCW : futureRotateCounterVal = myDome.DomeRotateCounter + DeltaAzCounter
            Case TDomeState.DomeRotateCW : futureRotateCounterVal = myDome.DomeRotateCounter - DeltaAzCounter
        End Select
        ret = myDome.InRange(-Max_Derotate_Counter - 1, Max_Derotate_Counter + 1, futureRotateCounterVal) Or Max_Derotate_Angle = 0
        Return ret
    End Function

    ''' <summary>
    ''' Chooses the direction and distance for a GoTo inside the rotate range. It returns False when
    ''' a way was found and True when the target lies outside the range. The chosen direction, the
    ''' angle in degrees and the tick count come back through the ByRef arguments, and
    ''' m_GoToAz_In_Range records success. With the dome stopped it returns False at once, leaving
    ''' the ByRef arguments and the flag untouched.
    ''' </summary>
    Public Function GoToAz_Cross_From_To_Limits(ByVal Az As Double, ByVal GoToAz As Double, ByRef direction As CardIo.TDomeState, ByRef Dome_Way_Angle As Double, ByRef Dome_Way_Counter As Long) As Boolean
        If DomeCommand = TDomeState.DomeStop Then Return False
        Dim Cross_From_To_Limits As Boolean = True
        Dim Way_CCW, Way_CW As Boolean
        Dim zeroAz, Delta, ReqDeg, RotateRange, DeltaWaySmall, DeltaWayBig As Double

        direction = TDomeState.DomeStop
        Dome_Way_Angle = 0
        Dome_Way_Counter = 0
        m_GoToAz_In_Range = False

        ' Shifts coordinates so that Rotate_Range_From becomes 0: Delta is the current position
        ' and ReqDeg the target within the range, and RotateRange is its width, each wrapped into
        ' 0 to 360. Example: a range of 45 to 315 gives width 270, and Az 60 gives Delta 15.
        zeroAz = -Rotate_Range_From
        Delta = Az - Rotate_Range_From
        ReqDeg = GoToAz - Rotate_Range_From
        RotateRange = Rotate_Range_To - Rotate_Range_From

        If Delta < 0 Then Delta = 360 + Delta
        If ReqDeg < 0 Then ReqDeg = 360 + ReqDeg
        If RotateRange < 0 Then RotateRange = 360 + RotateRange

        ' The shortest way comes first: a positive difference means CW, and a difference of 180 or
        ' more is replaced by its complement in the opposite direction. Example: Az 60 and GoToAz
        ' 300 give 240, so the way is 120 degrees CCW, and DeltaWayBig is the other 240.
        DeltaWaySmall = GoToAz - Az
        If DeltaWaySmall > 0 Then direction = TDomeState.DomeRotateCW Else direction = TDomeState.DomeRotateCCW
        If Math.Abs(DeltaWaySmall) >= 180 Then DeltaWaySmall = 360 - Math.Abs(DeltaWaySmall) : direction = Opisite_Direction(direction)
        DeltaWaySmall = Math.Abs(DeltaWaySmall)

        DeltaWayBig = 360 - DeltaWaySmall

        'if rotate limits are not set only enable GoTo smallest distance
        If Rotate_Range_To = Rotate_Range_From Then
            Dome_Way_Angle = DeltaWaySmall
            Dome_Way_Counter = Math.Round(Dome_Way_Angle / (360 / My.Settings.Def_DomeAzCounterFor360))
            m_GoToAz_In_Range = True
            Return False
        End If

        ' A target beyond the range width cannot be reached without leaving the range. The ByRef
        ' results stay DomeStop and 0, and the flag stays False.
        If ReqDeg > RotateRange Then
            Return True 'mora sa prejst
        End If

        Cross_From_To_Limits = True
        ' The short way crosses a limit when CW travel carries Delta past the width or CCW travel
        ' carries it below 0. Rounding to four decimals keeps floating-point noise from tipping an
        ' exact fit. Example: Delta 15 with 120 degrees CCW gives -105, so the short way would
        ' cross the From end.
        Way_CCW = Math.Round(Delta, 4) + Math.Round(DeltaWaySmall, 4) > Math.Round(RotateRange, 4) And direction = TDomeState.DomeRotateCW
        Way_CW = Math.Round(Delta, 4) - Math.Round(DeltaWaySmall, 4) < Math.Round(0, 4) And direction = TDomeState.DomeRotateCCW

        If Way_CCW Or Way_CW Then
            Cross_From_To_Limits = True
        Else
            Cross_From_To_Limits = False
        End If

        If Cross_From_To_Limits = False Then
            Dome_Way_Angle = DeltaWaySmall
            Dome_Way_Counter = Math.Round(Dome_Way_Angle / (360 / My.Settings.Def_DomeAzCounterFor360))
            m_GoToAz_In_Range = True
            Return False ' OK All is good
        End If

        ' On a crossing, the long way is taken in the opposite direction. Continuing the example,
        ' the dome travels 240 degrees CW, which is 240 ticks at 360 ticks per turn, and ends at
        ' ReqDeg 255, within the width of 270.
        If Cross_From_To_Limits Then
            Dome_Way_Angle = DeltaWayBig
            Dome_Way_Counter = Math.Round(Dome_Way_Angle / (360 / My.Settings.Def_DomeAzCounterFor360))
            direction = Opisite_Direction(direction)
            m_GoToAz_In_Range = True
            Return False
        End If

        Return True
    End Function

    Public Function GoToAz_In_Range(ByVal Az As Double, ByVal GoToAz As Double, ByRef direction As CardIo.TDomeState) As Boolean
        ' Returns the flag left by the last GoToAz_Cross_From_To_Limits call. The positions passed
        ' here are not examined, so that call must run first.
        Dim ret As Boolean = m_GoToAz_In_Range
        Return ret
    End Function

    Public Function RotateRange_Value_Sets() As Boolean
        ' VB evaluates the comparisons before Not, so this is True when either end is non-zero.
        ' From 0 To 0 gives False and turns off the azimuth test in DomeAz_OutOff_Limits.
        Dim ret As Boolean = (Not Rotate_Range_From = 0 Or Not Rotate_Range_To = 0)
        Return ret
    End Function

    'CardError
    Public ReadOnly Property ErrorNumStr() As String
        Get
            Return Card.ErrorNumStr
        End Get
    End Property

    Public ReadOnly Property ErrorInfo()
        Get
            Return Card.ErrorInfo
        End Get
    End Property

    '============================Multimeter
    Public ReadOnly Property Multimeter_LinkStrength_Read() 'Ton milivotlmeter
        Get
            ' Each _Read property takes the busy flag, queries the card, stores the value in its
            ' field and returns it. The _Get property beside it returns that stored value with no
            ' card traffic, so it can lag behind the hardware.
            WaitForCommandEnd()
            mCommandInProgres = True
            m_Multimeter_LinkStrength = Card.Multimeter_LinkStrength
            mCommandInProgres = False
            Return m_Multimeter_LinkStrength
        End Get
    End Property
    Public ReadOnly Property Multimeter_LinkStrength_Get() 'Ton milivotlmeter
        Get
            Return m_Multimeter_LinkStrength
        End Get
    End Property

    Public ReadOnly Property Multimeter_Temperature_In_Read()
        Get
            WaitForCommandEnd()
            mCommandInProgres = True
            m_Multimeter_Temperature_In = Card.Multimeter_Temperature_In
            mCommandInProgres = False
            Return m_Multimeter_Temperature_In
        End Get
    End Property

    Public ReadOnly Property Multimeter_Temperature_In_Get()
        Get
            Return m_Multimeter_Temperature_In
        End Get
    End Property

    Public ReadOnly Property Multimeter_Temperature_Out_Read()
        Get
            WaitForCommandEnd()
            mCommandInProgres = True
            m_Multimeter_Temperature_Out = Card.Multimeter_Temperature_Out
            mCommandInProgres = False
            Return m_Multimeter_Temperature_Out
        End Get
    End Property

    Public ReadOnly Property Multimeter_Temperature_Out_Get()
        Get
            Return m_Multimeter_Temperature_Out
        End Get
    End Property

    Public ReadOnly Property Multimeter_Temperature_HumiditySensor_Read()
        Get
            WaitForCommandEnd()
            mCommandInProgres = True
            m_Multimeter_Temperature_HumiditySensor = Card.Multimeter_Temperature_HumiditySensor
            mCommandInProgres = False
            Return m_Multimeter_Temperature_HumiditySensor
        End Get

    End Property

    Public ReadOnly Property Multimeter_Temperature_HumiditySensor_Get()
        Get
            Return m_Multimeter_Temperature_HumiditySensor
        End Get
    End Property

    Public ReadOnly Property Multimeter_Humidity_Read()
        Get
            WaitForCommandEnd()
            mCommandInProgres = True
            m_Multimeter_Humidity = Card.Multimeter_Humidity
            mCommandInProgres = False
            Return m_Multimeter_Humidity
        End Get
    End Property

    Public ReadOnly Property Multimeter_Humidity_Get()
        Get
            Return m_Multimeter_Humidity
        End Get
    End Property

    Public ReadOnly Property Multimeter_Preassure_Read()
        Get
            WaitForCommandEnd()
            mCommandInProgres = True
            m_Multimeter_Preassure = Card.Multimeter_Preassure
            mCommandInProgres = False
            Return m_Multimeter_Preassure
        End Get
    End Property

    Public ReadOnly Property Multimeter_Preassure_Get()
        Get
            Return m_Multimeter_Preassure
        End Get
    End Property

    Public ReadOnly Property Multimeter_PowerSource12V_Internal_Main_Read()
        Get
            WaitForCommandEnd()
            mCommandInProgres = True
            m_Multimeter_PowerSource12V_Internal_Main = Card.Multimeter_PowerSource12V_Internal_Main
            mCommandInProgres = False
            Return m_Multimeter_PowerSource12V_Internal_Main
        End Get
    End Property

    Public ReadOnly Property Multimeter_PowerSource12V_Internal_Main_Get()
        Get
            Return m_Multimeter_PowerSource12V_Internal_Main
        End Get
    End Property

    Public ReadOnly Property Multimeter_PowerSource12V_Internal_Shutter_Read()
        Get
            WaitForCommandEnd()
            mCommandInProgres = True
            m_Multimeter_PowerSource12V_Internal_Shutter = Card.Multimeter_PowerSource12V_Internal_Shutter
            mCommandInProgres = False
            Return m_Multimeter_PowerSource12V_Internal_Shutter
        End Get
    End Property

    Public ReadOnly Property Multimeter_PowerSource12V_Internal_Shutter_Get()
        Get
            Return m_Multimeter_PowerSource12V_Internal_Shutter
        End Get
    End Property

    Public ReadOnly Property Multimeter_PowerSource12V_Battery_Main_Read()
        Get
            WaitForCommandEnd()
            mCommandInProgres = True
            m_Multimeter_PowerSource12V_Battery_Main = Card.Multimeter_PowerSource12V_Battery_Main
            mCommandInProgres = False
            Return m_Multimeter_PowerSource12V_Battery_Main
        End Get
    End Property

    Public ReadOnly Property Multimeter_PowerSource12V_Battery_Main_Get()
        Get
            Return m_Multimeter_PowerSource12V_Battery_Main
        End Get
    End Property

    Public ReadOnly Property Multimeter_PowerSource12V_Battery_Shutter_Read()
        Get
            WaitForCommandEnd()
            mCommandInProgres = True
            m_Multimeter_PowerSource12V_Battery_Shutter = Card.Multimeter_PowerSource12V_Battery_Shutter
            mCommandInProgres = False
            Return m_Multimeter_PowerSource12V_Battery_Shutter
        End Get
    End Property

    Public ReadOnly Property Multimeter_PowerSource12V_Battery_Shutter_Get()
        Get
            Return m_Multimeter_PowerSource12V_Battery_Shutter
        End Get
    End Property


    '    = Card
    Public ReadOnly Property Input_PowerFailure_Read() As CheckState
        Get
            ' Input reads follow the same _Read and _Get pairing. PowerSoursceStatus_Set consults
            ' Input_PowerFailure_Get, so Input_PowerFailure_Read must run first for a current
            ' verdict.
            WaitForCommandEnd()
            mCommandInProgres = True
            m_Input_PowerFailure = Card.Input_PowerFailure
            mCommandInProgres = False
            Return m_Input_PowerFailure
        End Get
    End Property

    Public ReadOnly Property Input_PowerFailure_Get() As CheckState
        Get
            Return m_Input_PowerFailure
        End Get
    End Property

    Public ReadOnly Property Input_RainSensor_Read() As CheckState
        Get
            WaitForCommandEnd()
            mCommandInProgres = True
            m_Input_RainSensor = Card.Input_RainSensor
            mCommandInProgres = False
            Return m_Input_RainSensor
        End Get
    End Property

    Public ReadOnly Property Input_RainSensor_Get() As CheckState
        Get
            Return m_Input_RainSensor
        End Get
    End Property

    Public ReadOnly Property Input_ObservatorySafe_Read() As CheckState
        Get
            WaitForCommandEnd()
            mCommandInProgres = True
            m_Input_ObservatorySafe = Card.Input_ObservatorySafe
            mCommandInProgres = False
            Return m_Input_ObservatorySafe
        End Get
    End Property

    Public ReadOnly Property Input_ObservatorySafe_Get() As CheckState
        Get
            Return m_Input_ObservatorySafe
        End Get
    End Property

    Public ReadOnly Property Input_ScopeAtHomeSensor_Read() As CheckState
        Get
            WaitForCommandEnd()
            mCommandInProgres = True
            m_Input_ScopeAtHomeSensor = Card.Input_ScopeAtHomeSensor
            mCommandInProgres = False
            Return m_Input_ScopeAtHomeSensor
        End Get
    End Property

    Public ReadOnly Property Input_ScopeAtHomeSensor_Get() As CheckState
        Get
            Return m_Input_ScopeAtHomeSensor
        End Get
    End Property

    Public ReadOnly Property Input_FreeInputSensor_Read() As CheckState
        Get
            WaitForCommandEnd()
            mCommandInProgres = True
            m_Input_FreeInputSensor = Card.Input_FreeInputSensor
            mCommandInProgres = False
            Return m_Input_FreeInputSensor
        End Get
    End Property

    Public ReadOnly Property Input_FreeInputSensor_Get() As CheckState
        Get
            Return m_Input_FreeInputSensor
        End Get
    End Property

    Public ReadOnly Property Input_CloudSensor_Read() As System.Windows.Forms.CheckState
        Get
            WaitForCommandEnd()
            mCommandInProgres = True
            m_Input_CloudSensor = Card.Input_CloudSensor
            mCommandInProgres = False
            Return m_Input_CloudSensor
        End Get
    End Property

    Public ReadOnly Property Input_CloudSensor_Get() As CheckState
        Get
            Return m_Input_CloudSensor
        End Get
    End Property

    Public ReadOnly Property PowerSoursceStatus_Set() As PowerStatus
        Get
            ' Despite its name, this is a getter that recomputes the verdict from cached values
            ' only: Input_PowerFailure_Get and the battery _Get properties. It starts from
            ' PowerOk, and each enabled check can set PowerFail. Example: with the shutter-battery
            ' check on, a cached 11.2 below a threshold of 11.5 gives PowerFail.
            m_Power_Status = PowerStatus.PowerOk
            ' While the card error is Card_On_StandBy, the inputs are not consulted and PowerOk is
            ' returned.
            If myDome.CardError.ErrorNum = myDome.st_Errors.Card_On_StandBy Then Return m_Power_Status ' I'm not sure that at condition Error Komm with card communication port is OK input ko card can be read  line is send only if serial port is working OK
            If My.Settings.Def_Use_Card_NoPower_Sensor Then If Input_PowerFailure_Get = System.Windows.Forms.CheckState.Checked Then m_Power_Status = PowerStatus.PowerFail
            If My.Settings.Def_Use_Low_Shutter_Battery_Treshold Then If Multimeter_PowerSource12V_Battery_Shutter_Get < My.Settings.Def_Low_Battery_Treshold_Shutter Then m_Power_Status = PowerStatus.PowerFail
            If My.Settings.Def_Use_Low_Dome_Battery_Treshold Then If Multimeter_PowerSource12V_Battery_Main_Get < My.Settings.Def_Low_Battery_Treshold_Dome Then m_Power_Status = PowerStatus.PowerFail

            Return m_Power_Status
        End Get
    End Property

    Public ReadOnly Property PowerSoursceStatus_Get() As PowerStatus
        Get
            ' Debounces a failure over consecutive calls. Each call that finds PowerFail counts up
            ' to m_Power_Status_Counter_Max, and until the count reaches it, the stored status
            ' becomes PowerGoToFail. That write replaces PowerFail, so the next call would find
            ' PowerGoToFail and restart the count at 0. PowerSoursceStatus_Set must therefore run
            ' before each call. Example with a maximum of 3 and Set before each Get: GoToFail,
            ' GoToFail, then PowerFail. A maximum of 0 reports PowerFail on the first call.
            If m_Power_Status = PowerStatus.PowerFail Then
                If m_Pover_Status_Counter < m_Power_Status_Counter_Max Then m_Pover_Status_Counter += 1
            Else
                m_Pover_Status_Counter = 0
            End If
            If m_Pover_Status_Counter >= m_Power_Status_Counter_Max And m_Power_Status = PowerStatus.PowerFail Then m_Power_Status = PowerStatus.PowerFail
            If m_Pover_Status_Counter < m_Power_Status_Counter_Max And m_Power_Status = PowerStatus.PowerFail Then m_Power_Status = PowerStatus.PowerGoToFail
            Return m_Power_Status
        End Get
    End Property

    'Shutter 1 features
    Public Property Shutter_1_Counter_MaxValue() As Long
        Get
            Return Card.Shutter_1_Counter_MaxValue()
        End Get
        Set(ByVal value As Long)
            Card.Shutter_1_Counter_MaxValue() = value
        End Set
    End Property

    Public ReadOnly Property Shutter_1_Counter_Get() As Long
        Get
            ' Reads Card.Shutter_1_Counter_Get without the busy flag, while Shutter_1_Counter_Read
            ' reads Card.Shutter_1_Counter under it. Shutter_1_State uses this form to compare the
            ' counter with its end values.
            Return Card.Shutter_1_Counter_Get
        End Get
    End Property

    Public ReadOnly Property Shutter_1_Counter_Read() As Long
        Get
            WaitForCommandEnd()
            mCommandInProgres = True
            Dim aa = Card.Shutter_1_Counter
            mCommandInProgres = False
            Return aa
        End Get
    End Property

    Public Sub Shutter_1_Counter_Set(ByVal value As Long)
        WaitForCommandEnd()
        mCommandInProgres = True
        ' Used by Shutter_1_State to pin the counter to 0 or to the maximum when the card reports
        ' an end state.
        Card.Shutter_1_Counter = value
        mCommandInProgres = False
    End Sub

    'Shutter 2 features
    Public Property Shutter_2_Counter_MaxValue() As Long
        Get
            Return Card.Shutter_2_Counter_MaxValue
        End Get
        Set(ByVal value As Long)
            Card.Shutter_2_Counter_MaxValue() = value
        End Set
    End Property

    Public ReadOnly Property Shutter_2_Counter_Get() As Long
        Get
            ' The shutter 2 counter members mirror the shutter 1 ones and serve Shutter_2_State.
            Return Card.Shutter_2_Counter_Get()
        End Get
    End Property

    Public ReadOnly Property Shutter_2_Counter_Read() As Long
        Get
            WaitForCommandEnd()
            mCommandInProgres = True
            Dim aa = Card.Shutter_2_Counter
            mCommandInProgres = False
            Return aa
        End Get
    End Property

    Public Sub Shutter_2_Counter_Set(ByVal value As Long)
        WaitForCommandEnd()
        mCommandInProgres = True
        Card.Shutter_2_Counter = value
        mCommandInProgres = False
    End Sub

    Public ReadOnly Property Shutter_1_Degrees_Position() As Double
        Get
            Return Card.Shutter_1_Degrees_Position()
        End Get
    End Property

    Public ReadOnly Property Shutter_2_Degrees_Position() As Double
        Get
            Return Card.Shutter_2_Degrees_Position()
        End Get
    End Property

    'Read all mesered values from card eneconding + multimeter
    Public Sub FullSystemCal()
        ' Forwarded without the busy flag or a Nothing check; IsFullSystemCalReq reports when a
        ' v201 card asks for this.
        Card.FullSystemCal()
    End Sub

End Class
