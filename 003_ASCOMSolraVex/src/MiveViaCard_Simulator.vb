''' <summary>
''' The card used for the setting "Simulator": a dome held in memory, with no hardware and no DLL.
''' It offers the same members as the hardware cards. Relays and inputs are kept by role (role i
''' is output or input i), and the state word that CardState_Current returns uses the bit map of
''' the hardware cards. Rotation and shutters are moved on from the wall clock each time the card
''' is read, so no thread is needed. CardIo calls in from several threads, so every member that
''' touches the state takes mLock.
''' </summary>
Public Class MiveViaCard_Simulator

#Region "Data"

    Public CardType As CardIo.TCardTypes = CardIo.TCardTypes.stMiveViaUSBCard_Simulator

    ''' <summary>
    ''' A full turn takes TurnSeconds whatever the counts per turn, and a shutter runs from one
    ''' limit to the other in ShutterSeconds. The home sensor is active within
    ''' HomeSensorHalfWidth degrees either side of the home position.
    ''' </summary>
    Private Const TurnSeconds As Double = 12
    Private Const ShutterSeconds As Double = 4
    Private Const HomeSensorHalfWidth As Double = 5

    ''' <summary>
    ''' State-word bit of each output role and input role, as on the hardware cards. -1 means the
    ''' role has no bit in the word.
    ''' </summary>
    Private Shared ReadOnly OutBit() As Integer = {-1, 0, 1, 2, 3, 7, 6, 5, 4, 20, 21, 22, 23, 24, 25, 28, 29, 30, 31}
    Private Shared ReadOnly InpBit() As Integer = {-1, 12, -1, 13, 14, 15, 26, 27, 17, 32, 19, 18, -1, 16}

    Private ReadOnly mLock As New Object
    Private ReadOnly mClock As Stopwatch = Stopwatch.StartNew()
    Private mLastSeconds As Double = 0

    Private mInp(13) As CheckState
    Private mOut(18) As CheckState
    Private mInputName() As String = {"", "AzCounter", "RotateCCW", "AtHome", "Shutter 1 Open", "Shutter 1 Close", "PowerFailure", "Observatory Safe", "Cloud Sensor", "Rain Sensor", "Scope At Home", "Free Input", "Shutter 2 Open", "Shutter 2 Close"}
    Private mOutputName() As String = {"", "Rotate CCW", "Rotate CW", "Shutter Open", "Shutter Close", "Telescope", "CCD", "Light", "FAN", "Relase 1", "Relase 2", "Relase 3", "Relase 4", "Shutter 2 Open", "Shutter 2 Close", "Shift", "Scope Sync", "Wind Sync", "Weather Protect"}
    Private mInpRole(13) As CardIo.TInpRole
    Private mOutRole(18) As CardIo.TOutRole

    Private mOpened As Boolean = False
    Private mPowerOn As Boolean = True
    Private mImpPerTurn As Integer = 360

    ''' <summary>
    ''' The dome starts on the home sensor. mPosition is the place of the dome in counts from the
    ''' home sensor, 0 to N, rising CCW. The azimuth counter is mPosition - mAzOffset, wrapped into
    ''' one turn; the rotate counter mRotateCount is the travel since its reset, CCW positive.
    ''' </summary>
    Private mPosition As Double = 0
    Private mAzOffset As Double = 0
    Private mRotateCount As Double = 0
    ''' <summary>
    ''' A counted move (DomeRotate) stops by itself after mCountsLeft counts, and find-home stops
    ''' on the home position. A relay set directly turns until it is cleared.
    ''' </summary>
    Private mCountedMove As Boolean = False
    Private mCountsLeft As Double = 0
    Private mFindingHome As Boolean = False

    ''' <summary>
    ''' Shutters 1 and 2 by index: travel from 0 (closed) to 1 (open). Both start closed.
    ''' </summary>
    Private mShutterTravel(2) As Double
    Private mShutterCounter(2) As Long
    Private mShutterCounterMax() As Long = {0, My.Settings.Def_Shutter_1_Counter_MaxValue, My.Settings.Def_Shutter_2_Counter_MaxValue}
    Private mShutterMaxDegree() As Double = {0, My.Settings.Def_Shutter_1_MaxOpening_Degree, My.Settings.Def_Shutter_2_MaxOpening_Degree}

    Private CardStateOld As Long = 0
    Private Dome_Command As CardIo.TDomeState = CardIo.TDomeState.DomeStop
    Private Dome_Command_Old As CardIo.TDomeState = CardIo.TDomeState.DomeStop
    Private m_Shutter_1_Command As CardIo.TShutterState = CardIo.TShutterState.ShutterStop
    Private m_Shutter_1_Command_Old As CardIo.TShutterState = CardIo.TShutterState.ShutterStop
    Private m_Shutter_2_Command As CardIo.TShutterState = CardIo.TShutterState.ShutterStop
    Private m_Shutter_2_Command_Old As CardIo.TShutterState = CardIo.TShutterState.ShutterStop
    Private mOnOfAllState As CheckState = CheckState.Unchecked
    Private mSavePosition As Boolean = True
    Private mPowerOnlyAtHome As Integer = 0
    Private m_CounterAz As Long = 0
    Private m_CardRotateCounter As Long = 0

#End Region

#Region "Simulation"

    ''' <summary>
    ''' Brings the dome and the shutters up to now: the time since the last call is spent in the
    ''' state the relays were in. Nothing moves in standby. The caller holds mLock.
    ''' </summary>
    Private Sub Advance()
        Dim now As Double = mClock.Elapsed.TotalSeconds
        Dim dt As Double = now - mLastSeconds
        mLastSeconds = now
        If mPowerOn And dt > 0 Then
            AdvanceRotation(dt)
            AdvanceShutter(1, dt)
            AdvanceShutter(2, dt)
        End If

        ' The azimuth pulse input changes with every count, like an encoder line.
        mInp(CardIo.TInpRole.AzCounter) = If(Math.Floor(mPosition) Mod 2 = 1, CheckState.Checked, CheckState.Unchecked)
        Dim fromHome As Double = Math.Min(mPosition, mImpPerTurn - mPosition)
        mInp(CardIo.TInpRole.AtHome) = If(fromHome <= mImpPerTurn * HomeSensorHalfWidth / 360, CheckState.Checked, CheckState.Unchecked)
        mInp(CardIo.TInpRole.Shutter_1_Open) = If(mShutterTravel(1) >= 1, CheckState.Checked, CheckState.Unchecked)
        mInp(CardIo.TInpRole.Shutter_1_Close) = If(mShutterTravel(1) <= 0, CheckState.Checked, CheckState.Unchecked)
        mInp(CardIo.TInpRole.Shutter_2_Open) = If(mShutterTravel(2) >= 1, CheckState.Checked, CheckState.Unchecked)
        mInp(CardIo.TInpRole.Shutter_2_Close) = If(mShutterTravel(2) <= 0, CheckState.Checked, CheckState.Unchecked)
    End Sub

    ''' <summary>
    ''' One rotation relay on turns the dome that way; both or none leave it still. CCW raises
    ''' the counters and CW lowers them, so with az = home + (360/N)(N - counter) CW raises the
    ''' azimuth.
    ''' </summary>
    Private Sub AdvanceRotation(ByVal dt As Double)
        Dim direction As Integer = 0
        If mOut(CardIo.TOutRole.RotateCCW) = CheckState.Checked And mOut(CardIo.TOutRole.RotateCW) <> CheckState.Checked Then direction = 1
        If mOut(CardIo.TOutRole.RotateCW) = CheckState.Checked And mOut(CardIo.TOutRole.RotateCCW) <> CheckState.Checked Then direction = -1
        If direction = 0 Then Return

        Dim counts As Double = dt * mImpPerTurn / TurnSeconds
        Dim limit As Double = -1
        If mCountedMove Then limit = mCountsLeft
        If mFindingHome Then limit = Wrap(-direction * mPosition)
        Dim arrived As Boolean = limit >= 0 And counts >= limit
        If arrived Then counts = limit

        mPosition = Wrap(mPosition + direction * counts)
        mRotateCount += direction * counts
        If mCountedMove Then mCountsLeft -= counts

        If arrived Then
            Dim homed As Boolean = mFindingHome
            StopRotation()
            ' Find-home ends on the home position with the azimuth counter at 0.
            If homed Then mAzOffset = mPosition
        End If
    End Sub

    ''' <summary>
    ''' A shutter relay moves its shutter until the limit, where the card clears the relay itself.
    ''' </summary>
    Private Sub AdvanceShutter(ByVal shutter As Integer, ByVal dt As Double)
        Dim openRole As CardIo.TOutRole = If(shutter = 1, CardIo.TOutRole.Shutter_1_Open, CardIo.TOutRole.Shutter_2_Open)
        Dim closeRole As CardIo.TOutRole = If(shutter = 1, CardIo.TOutRole.Shutter_1_Close, CardIo.TOutRole.Shutter_2_Close)

        If mOut(openRole) = CheckState.Checked And mOut(closeRole) <> CheckState.Checked Then
            mShutterTravel(shutter) = Math.Min(1, mShutterTravel(shutter) + dt / ShutterSeconds)
            If mShutterTravel(shutter) >= 1 Then mOut(openRole) = CheckState.Unchecked
        ElseIf mOut(closeRole) = CheckState.Checked And mOut(openRole) <> CheckState.Checked Then
            mShutterTravel(shutter) = Math.Max(0, mShutterTravel(shutter) - dt / ShutterSeconds)
            If mShutterTravel(shutter) <= 0 Then mOut(closeRole) = CheckState.Unchecked
        End If
    End Sub

    ''' <summary>
    ''' Wraps a count into one turn, 0 to N - 1 and a fraction.
    ''' </summary>
    Private Function Wrap(ByVal counts As Double) As Double
        Dim r As Double = counts Mod mImpPerTurn
        If r < 0 Then r += mImpPerTurn
        If r >= mImpPerTurn Then r -= mImpPerTurn
        Return r
    End Function

    ''' <summary>
    ''' Drops both rotation relays and ends a counted move or find-home. A stopped dome rests on a
    ''' whole count.
    ''' </summary>
    Private Sub StopRotation()
        mOut(CardIo.TOutRole.RotateCCW) = CheckState.Unchecked
        mOut(CardIo.TOutRole.RotateCW) = CheckState.Unchecked
        mCountedMove = False
        mFindingHome = False
        mCountsLeft = 0
        mPosition = Wrap(Math.Round(mPosition))
        mRotateCount = Math.Round(mRotateCount)
    End Sub

    ''' <summary>
    ''' Switches one relay. A rotation relay switched on ends any move in progress and drops the
    ''' other direction; switched off it stops the dome. A shutter relay switched on drops the
    ''' opposite one. Indeterminate changes nothing. The caller holds mLock.
    ''' </summary>
    Private Sub SetRelay(ByVal role As CardIo.TOutRole, ByVal state As CheckState)
        If role < 1 Or role > 18 Or state = CheckState.Indeterminate Then Return
        Advance()
        Select Case role
            Case CardIo.TOutRole.RotateCCW, CardIo.TOutRole.RotateCW
                If state = CheckState.Checked Or mOut(role) = CheckState.Checked Then StopRotation()
            Case CardIo.TOutRole.Shutter_1_Open : If state = CheckState.Checked Then mOut(CardIo.TOutRole.Shutter_1_Close) = CheckState.Unchecked
            Case CardIo.TOutRole.Shutter_1_Close : If state = CheckState.Checked Then mOut(CardIo.TOutRole.Shutter_1_Open) = CheckState.Unchecked
            Case CardIo.TOutRole.Shutter_2_Open : If state = CheckState.Checked Then mOut(CardIo.TOutRole.Shutter_2_Close) = CheckState.Unchecked
            Case CardIo.TOutRole.Shutter_2_Close : If state = CheckState.Checked Then mOut(CardIo.TOutRole.Shutter_2_Open) = CheckState.Unchecked
        End Select
        mOut(role) = state
    End Sub

    ''' <summary>
    ''' Slow drift for the sensor readings, so the graphs are not flat.
    ''' </summary>
    Private Function Drift(ByVal amplitude As Double, ByVal periodSeconds As Double) As Double
        Return amplitude * Math.Sin(2 * Math.PI * mClock.Elapsed.TotalSeconds / periodSeconds)
    End Function

    ''' <summary>
    ''' Checked when relay role is on and relay other is off, read at one instant.
    ''' </summary>
    Private Function OnlyRelay(ByVal role As CardIo.TOutRole, ByVal other As CardIo.TOutRole) As CheckState
        SyncLock mLock
            Advance()
            If mOut(role) = CheckState.Checked And mOut(other) <> CheckState.Checked Then Return CheckState.Checked
            Return CheckState.Unchecked
        End SyncLock
    End Function

    ''' <summary>
    ''' Checked when both relays are off, read at one instant.
    ''' </summary>
    Private Function BothOff(ByVal role As CardIo.TOutRole, ByVal other As CardIo.TOutRole) As CheckState
        SyncLock mLock
            Advance()
            If mOut(role) <> CheckState.Checked And mOut(other) <> CheckState.Checked Then Return CheckState.Checked
            Return CheckState.Unchecked
        End SyncLock
    End Function

#End Region

#Region "Open Close Card"

    ''' <summary>
    ''' Takes the counts per turn and the relay and sensor names from My.Settings, as the hardware
    ''' cards do when they open. Returns 1, the number of cards found.
    ''' </summary>
    Public Function CardOpen()
        SyncLock mLock
            SetInpOutRolesAndNamesFromDefSettings()
            mImpPerTurn = My.Settings.Def_DomeAzCounterFor360
            If mImpPerTurn <= 0 Then mImpPerTurn = 360
            mOpened = True
            Advance()
        End SyncLock
        Return 1
    End Function

    Public Sub CardClose()
        SyncLock mLock
            mOpened = False
        End SyncLock
    End Sub

    Public ReadOnly Property CardExists() As Boolean
        Get
            Return mOpened
        End Get
    End Property

    ''' <summary>
    ''' The simulator has no link to lose, so it never has a critical error.
    ''' </summary>
    Public Function CardCriticalErrors() As Boolean
        Return False
    End Function

    Public ReadOnly Property CardName() As Object
        Get
            Return "MiveViaUSBCard Simulator"
        End Get
    End Property

    Public ReadOnly Property CardStateTxt() As String
        Get
            If mOpened Then Return "MiveViaUSB Card Simulator connected"
            Return "MiveViaUSB Card Simulator not opened"
        End Get
    End Property

    Public ReadOnly Property FTDIDeviceName() As String
        Get
            Return CardName & " (no USB device)"
        End Get
    End Property

    ''' <summary>
    ''' MiveViaMain.FormLoadClose.vb expects exactly "1" and "1" from the simulator.
    ''' </summary>
    Public ReadOnly Property CardVersionFirmware() As String
        Get
            Return "1"
        End Get
    End Property

    Public ReadOnly Property CardVersionFirmwareRotary() As String
        Get
            Return "1"
        End Get
    End Property

    Public ReadOnly Property CardVersionDll() As String
        Get
            Return "no DLL"
        End Get
    End Property

    Public ReadOnly Property ErrorNumStr() As String
        Get
            Return "0"
        End Get
    End Property

    Public ReadOnly Property ErrorInfo() As Object
        Get
            Return ""
        End Get
    End Property

    Public Sub RestartUSBPort()
    End Sub

    Public Sub SafeCommunication_Start()
    End Sub

    Public Sub SafeCommunication_Stop()
    End Sub

    ''' <summary>
    ''' The simulated dome needs no calibration.
    ''' </summary>
    Public Sub FullSystemCal()
    End Sub

    Public ReadOnly Property IsFullSystemCalReq() As Boolean
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The simulator has no thermostats, debounce or auto-close logic; these settings are accepted
    ''' and have no effect. Shutter_AutoClose_Events reads 0.
    ''' </summary>
    Public Sub Thermostats_Set_Settings_In_Card()
    End Sub

    Public Sub CardSetDebounceTime_Counter(ByVal DebounceTime As Integer)
    End Sub

    Public Sub CardSetDebounceTime_Sensors(ByVal DebounceTime As Integer)
    End Sub

    Public Property Shutter_AutoClose_Events() As Integer
        Get
            Return 0
        End Get
        Set(ByVal value As Integer)
        End Set
    End Property

    Public Property Shutter_Power_OnlyAtHomePosition()
        Get
            Return mPowerOnlyAtHome
        End Get
        Set(value)
            mPowerOnlyAtHome = CType(IIf(CBool(value), 1, 0), Integer)
        End Set
    End Property

    Public Property SavePosition() As Boolean
        Get
            Return mSavePosition
        End Get
        Set(ByVal value As Boolean)
            mSavePosition = value
        End Set
    End Property

    Public Property OnOffAllState() As CheckState
        Get
            Return mOnOfAllState
        End Get
        Set(ByVal value As CheckState)
            mOnOfAllState = value
        End Set
    End Property

    ''' <summary>
    ''' Checked is powered, Unchecked is standby. Going to standby stops the dome and the shutters.
    ''' </summary>
    Public Property PowerOnOff() As CheckState
        Get
            SyncLock mLock
                Return If(mPowerOn, CheckState.Checked, CheckState.Unchecked)
            End SyncLock
        End Get
        Set(ByVal value As CheckState)
            SyncLock mLock
                Advance()
                Select Case value
                    Case CheckState.Checked
                        mPowerOn = True
                    Case CheckState.Unchecked
                        StopRotation()
                        mOut(CardIo.TOutRole.Shutter_1_Open) = CheckState.Unchecked
                        mOut(CardIo.TOutRole.Shutter_1_Close) = CheckState.Unchecked
                        mOut(CardIo.TOutRole.Shutter_2_Open) = CheckState.Unchecked
                        mOut(CardIo.TOutRole.Shutter_2_Close) = CheckState.Unchecked
                        mPowerOn = False
                End Select
            End SyncLock
        End Set
    End Property

#End Region

#Region "Inputs, outputs, names and roles"

    ''' <summary>
    ''' Inputs with a simulated source (azimuth pulse, home, shutter limits) follow the dome. The
    ''' others (rain, cloud, observatory safe, scope at home, free input, power failure) stay
    ''' Unchecked unless set here, so a test can switch them.
    ''' </summary>
    Public Property Inp(ByVal i As CardIo.TInpRole) As CheckState
        Get
            SyncLock mLock
                Advance()
                Return mInp(i)
            End SyncLock
        End Get
        Set(ByVal value As CheckState)
            SyncLock mLock
                mInp(i) = value
            End SyncLock
        End Set
    End Property

    Public Property Out(ByVal i As CardIo.TOutRole) As CheckState
        Get
            SyncLock mLock
                Advance()
                Return mOut(i)
            End SyncLock
        End Get
        Set(ByVal value As CheckState)
            SyncLock mLock
                SetRelay(i, value)
            End SyncLock
        End Set
    End Property

    Public Property InputName(ByVal i As CardIo.TInpRole) As String
        Get
            Return mInputName(i)
        End Get
        Set(ByVal value As String)
            mInputName(i) = value
        End Set
    End Property

    Public Property OutputName(ByVal i As CardIo.TOutRole) As String
        Get
            Return mOutputName(i)
        End Get
        Set(ByVal value As String)
            mOutputName(i) = value
        End Set
    End Property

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

    ''' <summary>
    ''' The simulator is wired by role, so the role tables only hold what is assigned to them.
    ''' </summary>
    Public Property InpRole(ByVal i As CardIo.TInpRole) As CardIo.TInpRole
        Get
            Return mInpRole(i)
        End Get
        Set(ByVal value As CardIo.TInpRole)
            mInpRole(i) = value
        End Set
    End Property

    Public Property OutRole(ByVal i As CardIo.TOutRole) As CardIo.TOutRole
        Get
            Return mOutRole(i)
        End Get
        Set(ByVal value As CardIo.TOutRole)
            mOutRole(i) = value
        End Set
    End Property

    ''' <summary>
    ''' Names come from Def_Relays_Name_01..14 and Def_Sensor_Name_01..13, in role order. Roles
    ''' are set one to one.
    ''' </summary>
    Public Sub SetInpOutRolesAndNamesFromDefSettings()
        For i = 1 To 13
            mInpRole(i) = CType(i, CardIo.TInpRole)
            mInputName(i) = CStr(My.Settings.Item("Def_Sensor_Name_" & Format(i, "00")))
        Next
        For i = 1 To 18
            mOutRole(i) = CType(i, CardIo.TOutRole)
        Next
        For i = 1 To 14
            mOutputName(i) = CStr(My.Settings.Item("Def_Relays_Name_" & Format(i, "00")))
        Next
        mOutputName(CardIo.TOutRole.Shift) = "Shift"
        mOutputName(CardIo.TOutRole.ScopeSync) = "Scope Sync"
        mOutputName(CardIo.TOutRole.WindSync) = "Wind Sync"
        mOutputName(CardIo.TOutRole.WeatherProtect) = "Weather Protect"
    End Sub

    Public Property CardState_Old() As Long
        Get
            Return CardStateOld
        End Get
        Set(ByVal value As Long)
            CardStateOld = value
        End Set
    End Property

    ''' <summary>
    ''' The relays and inputs as one word, with the bit map of the hardware cards.
    ''' </summary>
    Public ReadOnly Property CardState_Current() As Long
        Get
            SyncLock mLock
                Advance()
                Dim word As Long = 0
                For i = 1 To 18
                    If mOut(i) = CheckState.Checked Then word = word Or (1L << OutBit(i))
                Next
                For i = 1 To 13
                    If InpBit(i) >= 0 AndAlso mInp(i) = CheckState.Checked Then word = word Or (1L << InpBit(i))
                Next
                Return word
            End SyncLock
        End Get
    End Property

    Public Sub CardClearAllDigital()
        SyncLock mLock
            Advance()
            StopRotation()
            For i = 1 To 18
                mOut(i) = CheckState.Unchecked
            Next
        End SyncLock
    End Sub

    Public Sub CardSetDigitalChannel(ByVal Channel As CardIo.TOutRole)
        SyncLock mLock
            SetRelay(Channel, CheckState.Checked)
        End SyncLock
    End Sub

    Public Sub CardClearDigitalChannel(ByVal Channel As CardIo.TOutRole)
        SyncLock mLock
            SetRelay(Channel, CheckState.Unchecked)
        End SyncLock
    End Sub

    Public Sub setStateOutDigitalChannel(ByVal Channel As CardIo.TOutRole, ByVal state As CheckState)
        SyncLock mLock
            Advance()
            If mOut(Channel) <> state Then SetRelay(Channel, state)
        End SyncLock
    End Sub

#End Region

#Region "Dome"

    Public Property DomeCommand() As CardIo.TDomeState
        Get
            Return Dome_Command
        End Get
        Set(ByVal value As CardIo.TDomeState)
            Dome_Command = value
        End Set
    End Property

    Public Property DomeCommandOld() As CardIo.TDomeState
        Get
            Return Dome_Command_Old
        End Get
        Set(ByVal value As CardIo.TDomeState)
            Dome_Command_Old = value
        End Set
    End Property

    ''' <summary>
    ''' Same precedence as the hardware cards, with FindHome while homing and StandBy when the
    ''' power is off.
    ''' </summary>
    Public ReadOnly Property DomeState() As CardIo.TDomeState
        Get
            SyncLock mLock
                Advance()
                Dim ccw As Boolean = mOut(CardIo.TOutRole.RotateCCW) = CheckState.Checked
                Dim cw As Boolean = mOut(CardIo.TOutRole.RotateCW) = CheckState.Checked
                Dim state As CardIo.TDomeState = CardIo.TDomeState.DomeUnknown
                If Dome_Command = CardIo.TDomeState.DomeRotateTo Then state = CardIo.TDomeState.DomeRotateTo
                If ccw And Not cw Then state = CardIo.TDomeState.DomeRotateCCW
                If cw And Not ccw Then state = CardIo.TDomeState.DomeRotateCW
                If mFindingHome Then state = CardIo.TDomeState.DomeFindHome
                If Not cw And Not ccw Then state = CardIo.TDomeState.DomeStop
                If Not mPowerOn Then state = CardIo.TDomeState.DomeOnStanBy
                Return state
            End SyncLock
        End Get
    End Property

    Public ReadOnly Property DomeStateTxt() As String
        Get
            Select Case DomeState
                Case CardIo.TDomeState.DomeStop : Return "Stop"
                Case CardIo.TDomeState.DomeRotateCW : Return "Rotate CW"
                Case CardIo.TDomeState.DomeRotateCCW : Return "Rotate CCW"
                Case CardIo.TDomeState.DomeRotateTo : Return "Rotate To"
                Case CardIo.TDomeState.DomeOnStanBy : Return "StandBy"
                Case CardIo.TDomeState.DomeFindHome : Return "FindHome"
            End Select
            Return "Card Error"
        End Get
    End Property

    Public Property DomeRotateCCW() As CheckState
        Get
            Return OnlyRelay(CardIo.TOutRole.RotateCCW, CardIo.TOutRole.RotateCW)
        End Get
        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.RotateCCW, value)
        End Set
    End Property

    Public Property DomeRotateCW() As CheckState
        Get
            Return OnlyRelay(CardIo.TOutRole.RotateCW, CardIo.TOutRole.RotateCCW)
        End Get
        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.RotateCW, value)
        End Set
    End Property

    ''' <summary>
    ''' Any assignment stops the rotation, whatever the value. The shutters go on.
    ''' </summary>
    Public Property DomeStop() As CheckState
        Get
            Return BothOff(CardIo.TOutRole.RotateCCW, CardIo.TOutRole.RotateCW)
        End Get
        Set(ByVal value As CheckState)
            SyncLock mLock
                Advance()
                StopRotation()
            End SyncLock
        End Set
    End Property

    ''' <summary>
    ''' Turns the dome by exactly DeltaAzCounter counts (clamped to 0..65535) and drops the relay
    ''' when done. A new call while the dome turns replaces the move from where the dome is.
    ''' </summary>
    Public Sub DomeRotate(ByVal direction As CardIo.TDomeState, ByVal DeltaAzCounter As Long)
        If DeltaAzCounter > 65535 Then DeltaAzCounter = 65535
        If DeltaAzCounter < 0 Then DeltaAzCounter = 0
        SyncLock mLock
            Select Case direction
                Case CardIo.TDomeState.DomeRotateCW
                    SetRelay(CardIo.TOutRole.RotateCW, CheckState.Checked)
                Case CardIo.TDomeState.DomeRotateCCW
                    SetRelay(CardIo.TOutRole.RotateCCW, CheckState.Checked)
                Case Else
                    Return
            End Select
            mCountedMove = True
            mCountsLeft = DeltaAzCounter
        End SyncLock
    End Sub

    ''' <summary>
    ''' Turns CCW to the home position and stops there with the azimuth counter at 0.
    ''' </summary>
    Public Sub FindHome()
        SyncLock mLock
            SetRelay(CardIo.TOutRole.RotateCCW, CheckState.Checked)
            mFindingHome = True
        End SyncLock
    End Sub

    ''' <summary>
    ''' The azimuth counter, 0 to N - 1. CounterNr and direction are not used.
    ''' </summary>
    Public Function CardReadCounter(ByVal CounterNr As Integer, ByVal direction As CardIo.TDomeState) As Integer
        SyncLock mLock
            Advance()
            m_CounterAz = CLng(Math.Floor(Wrap(mPosition - mAzOffset)))
            Return CInt(m_CounterAz)
        End SyncLock
    End Function

    Public ReadOnly Property CounterAz() As Long
        Get
            Return m_CounterAz
        End Get
    End Property

    ''' <summary>
    ''' Sets the azimuth counter to 0 where the dome is.
    ''' </summary>
    Public Sub CardResetCounter(ByVal CounterNr As Integer)
        SyncLock mLock
            Advance()
            mAzOffset = Math.Floor(mPosition)
        End SyncLock
    End Sub

    Public ReadOnly Property CardRotateCounter_Read() As Long
        Get
            SyncLock mLock
                Advance()
                m_CardRotateCounter = CLng(Math.Floor(mRotateCount))
                Return m_CardRotateCounter
            End SyncLock
        End Get
    End Property

    Public ReadOnly Property CardRotateCounter_Get() As Long
        Get
            Return m_CardRotateCounter
        End Get
    End Property

    Public Sub CardRotateCounter_Reset()
        SyncLock mLock
            Advance()
            mRotateCount -= Math.Floor(mRotateCount)
        End SyncLock
    End Sub

#End Region

#Region "Shutters"

    ''' <summary>
    ''' Same precedence as the hardware cards: a relay that is on outranks the limit inputs, which
    ''' outrank a stopped shutter.
    ''' </summary>
    Private Function ShutterState(ByVal shutter As Integer) As CardIo.TShutterState
        Dim openRole As CardIo.TOutRole = If(shutter = 1, CardIo.TOutRole.Shutter_1_Open, CardIo.TOutRole.Shutter_2_Open)
        Dim closeRole As CardIo.TOutRole = If(shutter = 1, CardIo.TOutRole.Shutter_1_Close, CardIo.TOutRole.Shutter_2_Close)
        SyncLock mLock
            Advance()
            Dim opening As Boolean = mOut(openRole) = CheckState.Checked
            Dim closing As Boolean = mOut(closeRole) = CheckState.Checked
            Dim state As CardIo.TShutterState = CardIo.TShutterState.ShutterUnknown
            If Not opening And Not closing Then state = CardIo.TShutterState.ShutterStop
            If mShutterTravel(shutter) >= 1 Then state = CardIo.TShutterState.ShutterIsOpen
            If mShutterTravel(shutter) <= 0 Then state = CardIo.TShutterState.ShutterIsClose
            If closing And Not opening Then state = CardIo.TShutterState.ShutterIsClosing
            If opening And Not closing Then state = CardIo.TShutterState.ShutterIsOpening
            Return state
        End SyncLock
    End Function

    ''' <summary>
    ''' CardIo writes the state only for the simulator (and v0.9), to force a shutter that
    ''' reported error 1101/1102 to the end it was sent to. Open and Close put the shutter there
    ''' with its relays off; Opening and Closing start it; Stop stops it.
    ''' </summary>
    Private Sub SetShutterState(ByVal shutter As Integer, ByVal value As CardIo.TShutterState)
        Dim openRole As CardIo.TOutRole = If(shutter = 1, CardIo.TOutRole.Shutter_1_Open, CardIo.TOutRole.Shutter_2_Open)
        Dim closeRole As CardIo.TOutRole = If(shutter = 1, CardIo.TOutRole.Shutter_1_Close, CardIo.TOutRole.Shutter_2_Close)
        SyncLock mLock
            Select Case value
                Case CardIo.TShutterState.ShutterIsOpening
                    SetRelay(openRole, CheckState.Checked)
                Case CardIo.TShutterState.ShutterIsClosing
                    SetRelay(closeRole, CheckState.Checked)
                Case CardIo.TShutterState.ShutterIsOpen, CardIo.TShutterState.ShutterIsClose, CardIo.TShutterState.ShutterStop
                    SetRelay(openRole, CheckState.Unchecked)
                    SetRelay(closeRole, CheckState.Unchecked)
                    If value = CardIo.TShutterState.ShutterIsOpen Then mShutterTravel(shutter) = 1
                    If value = CardIo.TShutterState.ShutterIsClose Then mShutterTravel(shutter) = 0
                    Advance()
            End Select
        End SyncLock
    End Sub

    Private Function ShutterStateTxt(ByVal state As CardIo.TShutterState) As String
        Select Case state
            Case CardIo.TShutterState.ShutterIsOpen : Return "Open"
            Case CardIo.TShutterState.ShutterIsClose : Return "Close"
            Case CardIo.TShutterState.ShutterStop : Return "Stopped"
            Case CardIo.TShutterState.ShutterIsClosing : Return "Closing Now"
            Case CardIo.TShutterState.ShutterIsOpening : Return "Opening Now"
        End Select
        Return "Shutter Error"
    End Function

    ''' <summary>
    ''' The shutter counter reads the travel as 0 to the counter maximum, or to 100 while that
    ''' maximum is still below 100. As on the hardware cards, the maximum only grows and a new one
    ''' is written to My.Settings.
    ''' </summary>
    Private Function ShutterCounterRead(ByVal shutter As Integer) As Long
        SyncLock mLock
            Advance()
            Dim counts As Long = CLng(Math.Round(mShutterTravel(shutter) * Math.Max(mShutterCounterMax(shutter), 100)))
            If counts > mShutterCounterMax(shutter) Then
                mShutterCounterMax(shutter) = counts
                If shutter = 1 Then My.Settings.Def_Shutter_1_Counter_MaxValue = counts Else My.Settings.Def_Shutter_2_Counter_MaxValue = counts
            End If
            mShutterCounter(shutter) = counts
            Return counts
        End SyncLock
    End Function

    Private Function ShutterDegrees(ByVal shutter As Integer) As Double
        SyncLock mLock
            Advance()
            Return mShutterMaxDegree(shutter) * mShutterTravel(shutter)
        End SyncLock
    End Function

    Public Property Shutter_1_Command() As CardIo.TShutterState
        Get
            Return m_Shutter_1_Command
        End Get
        Set(ByVal value As CardIo.TShutterState)
            m_Shutter_1_Command = value
        End Set
    End Property

    Public Property Shutter_1_CommandOld() As CardIo.TShutterState
        Get
            Return m_Shutter_1_Command_Old
        End Get
        Set(ByVal value As CardIo.TShutterState)
            m_Shutter_1_Command_Old = value
        End Set
    End Property

    Public Property Shutter_1_State() As CardIo.TShutterState
        Get
            Return ShutterState(1)
        End Get
        Set(ByVal value As CardIo.TShutterState)
            SetShutterState(1, value)
        End Set
    End Property

    Public ReadOnly Property Shutter_1_StateTxt() As String
        Get
            Return ShutterStateTxt(ShutterState(1))
        End Get
    End Property

    Public Property Shutter_1_Open() As CheckState
        Get
            Return OnlyRelay(CardIo.TOutRole.Shutter_1_Open, CardIo.TOutRole.Shutter_1_Close)
        End Get
        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.Shutter_1_Open, value)
        End Set
    End Property

    Public Property Shutter_1_Close() As CheckState
        Get
            Return OnlyRelay(CardIo.TOutRole.Shutter_1_Close, CardIo.TOutRole.Shutter_1_Open)
        End Get
        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.Shutter_1_Close, value)
        End Set
    End Property

    ''' <summary>
    ''' Any assignment drops both relays of the shutter, whatever the value.
    ''' </summary>
    Public Property Shutter_1_Stop() As CheckState
        Get
            Return BothOff(CardIo.TOutRole.Shutter_1_Open, CardIo.TOutRole.Shutter_1_Close)
        End Get
        Set(ByVal value As CheckState)
            CardClearDigitalChannel(CardIo.TOutRole.Shutter_1_Close)
            CardClearDigitalChannel(CardIo.TOutRole.Shutter_1_Open)
        End Set
    End Property

    Public Property Shutter_1_Counter() As Long
        Get
            Return ShutterCounterRead(1)
        End Get
        Set(ByVal value As Long)
            mShutterCounter(1) = value
        End Set
    End Property

    Public ReadOnly Property Shutter_1_Counter_Get() As Long
        Get
            Return mShutterCounter(1)
        End Get
    End Property

    Public Property Shutter_1_Counter_MaxValue() As Long
        Get
            Return mShutterCounterMax(1)
        End Get
        Set(ByVal value As Long)
            If value = 0 Then value = 1
            mShutterCounterMax(1) = value
        End Set
    End Property

    Public ReadOnly Property Shutter_1_Degrees_Position() As Double
        Get
            Return ShutterDegrees(1)
        End Get
    End Property

    Public Property Shutter_2_Command() As CardIo.TShutterState
        Get
            Return m_Shutter_2_Command
        End Get
        Set(ByVal value As CardIo.TShutterState)
            m_Shutter_2_Command = value
        End Set
    End Property

    Public Property Shutter_2_CommandOld() As CardIo.TShutterState
        Get
            Return m_Shutter_2_Command_Old
        End Get
        Set(ByVal value As CardIo.TShutterState)
            m_Shutter_2_Command_Old = value
        End Set
    End Property

    Public Property Shutter_2_State() As CardIo.TShutterState
        Get
            Return ShutterState(2)
        End Get
        Set(ByVal value As CardIo.TShutterState)
            SetShutterState(2, value)
        End Set
    End Property

    Public ReadOnly Property Shutter_2_StateTxt() As String
        Get
            Return ShutterStateTxt(ShutterState(2))
        End Get
    End Property

    Public Property Shutter_2_Open() As CheckState
        Get
            Return OnlyRelay(CardIo.TOutRole.Shutter_2_Open, CardIo.TOutRole.Shutter_2_Close)
        End Get
        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.Shutter_2_Open, value)
        End Set
    End Property

    Public Property Shutter_2_Close() As CheckState
        Get
            Return OnlyRelay(CardIo.TOutRole.Shutter_2_Close, CardIo.TOutRole.Shutter_2_Open)
        End Get
        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.Shutter_2_Close, value)
        End Set
    End Property

    Public Property Shutter_2_Stop() As CheckState
        Get
            Return BothOff(CardIo.TOutRole.Shutter_2_Open, CardIo.TOutRole.Shutter_2_Close)
        End Get
        Set(ByVal value As CheckState)
            CardClearDigitalChannel(CardIo.TOutRole.Shutter_2_Open)
            CardClearDigitalChannel(CardIo.TOutRole.Shutter_2_Close)
        End Set
    End Property

    Public Property Shutter_2_Counter() As Long
        Get
            Return ShutterCounterRead(2)
        End Get
        Set(ByVal value As Long)
            mShutterCounter(2) = value
        End Set
    End Property

    Public ReadOnly Property Shutter_2_Counter_Get() As Long
        Get
            Return mShutterCounter(2)
        End Get
    End Property

    Public Property Shutter_2_Counter_MaxValue() As Long
        Get
            Return mShutterCounterMax(2)
        End Get
        Set(ByVal value As Long)
            If value = 0 Then value = 1
            mShutterCounterMax(2) = value
        End Set
    End Property

    Public ReadOnly Property Shutter_2_Degrees_Position() As Double
        Get
            Return ShutterDegrees(2)
        End Get
    End Property

#End Region

#Region "Other relays"

    Private Property Relay(ByVal role As CardIo.TOutRole) As CheckState
        Get
            If Out(role) = CheckState.Checked Then Return CheckState.Checked
            Return CheckState.Unchecked
        End Get
        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(role, value)
        End Set
    End Property

    Public Property TelescopeOnOff() As CheckState
        Get
            Return Relay(CardIo.TOutRole.TelescopeOnOff)
        End Get
        Set(ByVal value As CheckState)
            Relay(CardIo.TOutRole.TelescopeOnOff) = value
        End Set
    End Property

    Public Property CCDOnOff() As CheckState
        Get
            Return Relay(CardIo.TOutRole.CCDOnOff)
        End Get
        Set(ByVal value As CheckState)
            Relay(CardIo.TOutRole.CCDOnOff) = value
        End Set
    End Property

    Public Property LightOnOff() As CheckState
        Get
            Return Relay(CardIo.TOutRole.LightOnOff)
        End Get
        Set(ByVal value As CheckState)
            Relay(CardIo.TOutRole.LightOnOff) = value
        End Set
    End Property

    Public Property FanOnOff() As CheckState
        Get
            Return Relay(CardIo.TOutRole.FanOnOff)
        End Get
        Set(ByVal value As CheckState)
            Relay(CardIo.TOutRole.FanOnOff) = value
        End Set
    End Property

    Public Property REL1_OnOff() As CheckState
        Get
            Return Relay(CardIo.TOutRole.Rel1)
        End Get
        Set(ByVal value As CheckState)
            Relay(CardIo.TOutRole.Rel1) = value
        End Set
    End Property

    Public Property REL2_OnOff() As CheckState
        Get
            Return Relay(CardIo.TOutRole.Rel2)
        End Get
        Set(ByVal value As CheckState)
            Relay(CardIo.TOutRole.Rel2) = value
        End Set
    End Property

    Public Property REL3_OnOff() As CheckState
        Get
            Return Relay(CardIo.TOutRole.Rel3)
        End Get
        Set(ByVal value As CheckState)
            Relay(CardIo.TOutRole.Rel3) = value
        End Set
    End Property

    Public Property REL4_OnOff() As CheckState
        Get
            Return Relay(CardIo.TOutRole.Rel4)
        End Get
        Set(ByVal value As CheckState)
            Relay(CardIo.TOutRole.Rel4) = value
        End Set
    End Property

    Public Property Shift() As CheckState
        Get
            Return Relay(CardIo.TOutRole.Shift)
        End Get
        Set(ByVal value As CheckState)
            Relay(CardIo.TOutRole.Shift) = value
        End Set
    End Property

    Public Property ScopeSync() As CheckState
        Get
            Return Relay(CardIo.TOutRole.ScopeSync)
        End Get
        Set(ByVal value As CheckState)
            Relay(CardIo.TOutRole.ScopeSync) = value
        End Set
    End Property

    Public Property WindSync() As CheckState
        Get
            Return Relay(CardIo.TOutRole.WindSync)
        End Get
        Set(ByVal value As CheckState)
            Relay(CardIo.TOutRole.WindSync) = value
        End Set
    End Property

    Public Property WeatherProtect() As CheckState
        Get
            Return Relay(CardIo.TOutRole.WeatherProtect)
        End Get
        Set(ByVal value As CheckState)
            Relay(CardIo.TOutRole.WeatherProtect) = value
        End Set
    End Property

#End Region

#Region "Sensors"

    ''' <summary>
    ''' Always above Def_Shutter_Link_Minimal_Value (at least 80).
    ''' </summary>
    Public ReadOnly Property Multimeter_LinkStrength() As Object
        Get
            Return CByte(Math.Min(255, Math.Max(80, Math.Ceiling(My.Settings.Def_Shutter_Link_Minimal_Value) + 5)))
        End Get
    End Property

    ''' <summary>
    ''' The temperature offsets from My.Settings are added here, as on the hardware cards.
    ''' </summary>
    Public ReadOnly Property Multimeter_Temperature_In() As Object
        Get
            Return 18 + Drift(0.5, 600) + My.Settings.Def_Temp_Offset_In
        End Get
    End Property

    Public ReadOnly Property Multimeter_Temperature_Out() As Object
        Get
            Return 12 + Drift(1.5, 900) + My.Settings.Def_Temp_Offset_Out
        End Get
    End Property

    Public ReadOnly Property Multimeter_Temperature_HumiditySensor() As Object
        Get
            Return 16 + Drift(0.5, 700) + CDbl(My.Settings.Def_Temp_Offset_Humidity)
        End Get
    End Property

    Public ReadOnly Property Multimeter_Humidity() As Object
        Get
            Return 55 + Drift(5, 1200)
        End Get
    End Property

    Public ReadOnly Property Multimeter_Preassure() As Object
        Get
            Return 1013 + Drift(1, 1800)
        End Get
    End Property

    Public ReadOnly Property Multimeter_PowerSource12V_Internal_Main() As Object
        Get
            Return 13.2 + Drift(0.05, 300)
        End Get
    End Property

    Public ReadOnly Property Multimeter_PowerSource12V_Internal_Shutter() As Object
        Get
            Return 13.0 + Drift(0.05, 300)
        End Get
    End Property

    Public ReadOnly Property Multimeter_PowerSource12V_Battery_Main() As Object
        Get
            Return 12.9 + Drift(0.05, 400)
        End Get
    End Property

    Public ReadOnly Property Multimeter_PowerSource12V_Battery_Shutter() As Object
        Get
            Return 12.8 + Drift(0.05, 400)
        End Get
    End Property

    Public ReadOnly Property Input_PowerFailure() As CheckState
        Get
            Return Inp(CardIo.TInpRole.PowerFailure)
        End Get
    End Property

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

#End Region

End Class
