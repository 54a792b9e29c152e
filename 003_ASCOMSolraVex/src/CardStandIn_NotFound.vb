' Thin stand-in base for the cards whose driver and protocol the tree does not hold (MiveViaUSB
' v0.9, v1.0, v1.1, v1.2 and Seletek PlatyPlus RollOffRoof). It reports the card as not found.

''' <summary>
''' CardOpen returns 0, so DomeCardConnect_Top ends in the program's own "is not Connected"
''' message, and CardExists is False. The other members are only those the program still reads
''' or writes while the card is absent (connect, form load, state worker, display, config save,
''' stop, close). They report nothing switched on and an unknown dome and shutter state; a stop is
''' accepted and does nothing.
''' </summary>
Public MustInherit Class CardStandIn_NotFound

    Public ReadOnly CardType As CardIo.TCardTypes
    Private ReadOnly mCardName As String

    Protected Sub New(ByVal type As CardIo.TCardTypes, ByVal name As String)
        CardType = type
        mCardName = name
    End Sub

    Public ReadOnly Property CardName() As Object
        Get
            Return mCardName
        End Get
    End Property

    Public Function CardOpen()
        Return 0
    End Function

    Public Sub CardClose()
    End Sub

    Public ReadOnly Property CardExists() As Boolean
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property ErrorInfo() As Object
        Get
            Return ""
        End Get
    End Property

    ''' <summary>
    ''' Not in standby, so the command worker still runs and a CardReconnect can be taken.
    ''' </summary>
    Public ReadOnly Property PowerOnOff() As CheckState
        Get
            Return CheckState.Checked
        End Get
    End Property

    Public Sub SafeCommunication_Stop()
    End Sub

    Public Sub RestartUSBPort()
    End Sub

    Public ReadOnly Property Multimeter_LinkStrength() As Object
        Get
            Return 0
        End Get
    End Property

    Public ReadOnly Property Inp(ByVal i As CardIo.TInpRole) As CheckState
        Get
            Return CheckState.Unchecked
        End Get
    End Property

    Public ReadOnly Property Out(ByVal i As CardIo.TOutRole) As CheckState
        Get
            Return CheckState.Unchecked
        End Get
    End Property

    Public Property DomeCommand As CardIo.TDomeState = CardIo.TDomeState.DomeStop

    Public ReadOnly Property DomeRotateCCW() As CheckState
        Get
            Return CheckState.Unchecked
        End Get
    End Property

    Public ReadOnly Property DomeRotateCW() As CheckState
        Get
            Return CheckState.Unchecked
        End Get
    End Property

    Public Property DomeStop() As CheckState
        Get
            Return CheckState.Checked
        End Get
        Set(ByVal value As CheckState)
        End Set
    End Property

    Public ReadOnly Property DomeState() As CardIo.TDomeState
        Get
            Return CardIo.TDomeState.DomeUnknown
        End Get
    End Property

    Public ReadOnly Property DomeStateTxt() As String
        Get
            Return "Card Error"
        End Get
    End Property

    Public Property Shutter_1_Stop() As CheckState
        Get
            Return CheckState.Checked
        End Get
        Set(ByVal value As CheckState)
        End Set
    End Property

    Public Property Shutter_2_Stop() As CheckState
        Get
            Return CheckState.Checked
        End Get
        Set(ByVal value As CheckState)
        End Set
    End Property

    Public ReadOnly Property Shutter_1_State() As CardIo.TShutterState
        Get
            Return CardIo.TShutterState.ShutterUnknown
        End Get
    End Property

    Public ReadOnly Property Shutter_2_State() As CardIo.TShutterState
        Get
            Return CardIo.TShutterState.ShutterUnknown
        End Get
    End Property

    Public ReadOnly Property Shutter_1_StateTxt() As String
        Get
            Return "Shutter Error"
        End Get
    End Property

    Public ReadOnly Property Shutter_2_StateTxt() As String
        Get
            Return "Shutter Error"
        End Get
    End Property

    ''' <summary>
    ''' The stored shutter counts are handed back unchanged, so closing the program with this card
    ''' selected does not overwrite them.
    ''' </summary>
    Public ReadOnly Property Shutter_1_Counter_Get As Long = My.Settings.Def_Shutter_1_Counter
    Public ReadOnly Property Shutter_2_Counter_Get As Long = My.Settings.Def_Shutter_2_Counter
    Public Property Shutter_1_Counter_MaxValue As Long = My.Settings.Def_Shutter_1_Counter_MaxValue
    Public Property Shutter_2_Counter_MaxValue As Long = My.Settings.Def_Shutter_2_Counter_MaxValue

    Public ReadOnly Property Shutter_1_Degrees_Position() As Double
        Get
            Return 0
        End Get
    End Property

    Public ReadOnly Property Shutter_2_Degrees_Position() As Double
        Get
            Return 0
        End Get
    End Property

    Public ReadOnly Property TelescopeOnOff() As CheckState
        Get
            Return CheckState.Unchecked
        End Get
    End Property

    Public ReadOnly Property CCDOnOff() As CheckState
        Get
            Return CheckState.Unchecked
        End Get
    End Property

    Public ReadOnly Property LightOnOff() As CheckState
        Get
            Return CheckState.Unchecked
        End Get
    End Property

    Public ReadOnly Property FanOnOff() As CheckState
        Get
            Return CheckState.Unchecked
        End Get
    End Property

    Public ReadOnly Property REL1_OnOff() As CheckState
        Get
            Return CheckState.Unchecked
        End Get
    End Property

    Public ReadOnly Property REL2_OnOff() As CheckState
        Get
            Return CheckState.Unchecked
        End Get
    End Property

    Public ReadOnly Property REL3_OnOff() As CheckState
        Get
            Return CheckState.Unchecked
        End Get
    End Property

    Public ReadOnly Property REL4_OnOff() As CheckState
        Get
            Return CheckState.Unchecked
        End Get
    End Property

    Public ReadOnly Property ScopeSync() As CheckState
        Get
            Return CheckState.Unchecked
        End Get
    End Property

    Public ReadOnly Property WindSync() As CheckState
        Get
            Return CheckState.Unchecked
        End Get
    End Property

    ''' <summary>
    ''' Written while the card is absent: WeatherProtect at form load, Shutter_AutoClose_Events
    ''' when the config dialog saves, CardState_Old by every display pass.
    ''' </summary>
    Public Property WeatherProtect As CheckState = CheckState.Unchecked
    Public Property Shutter_AutoClose_Events As Integer = 0
    Public Property CardState_Old As Long = 0

End Class
