' Drives a dome-control USB card through the DCMClass_2_0 library: it opens and configures the
' card from My.Settings, polls the card's packed 64-bit digital state, and exposes relays,
' sensors, counters, analog readings and thermostat settings as properties. Reading
' CardState_Current pulls the state word, splits it through the InpN/OutN bit properties and the
' role tables, and stores the result in the mInp and mOut caches. Getters such as DomeRotateCCW or
' Shutter_1_State then read only those caches. Writes go the other way: a relay setter compares
' the cache with the wanted state and, on a change, maps the role through OutRole to a card
' channel. Every card call passes CardHandler, which CardOpen sets, and myDome.CardError.ErrorNum,
' which later checks read, so CardOpen has to run first and CardState_Current should be read
' before any cache-based getter or relay setter.
Option Explicit On

Imports ASCOM.DeviceInterface
Imports System.Runtime.InteropServices
Imports DCMlib_2_0

Public Class MiveViaCard_v20

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Index 0 of both default name arrays is an empty placeholder, so index n lines up with role
    ''' number n: 1 to 13 for inputs and 1 to 18 for outputs, the same ranges the loops in CardInit
    ''' and CardState_Current walk.
    ''' </summary>
    Public DefInputName() As String = New String() {"", "AzCounter", "RotateCCW", "AtHome", "Shutter 1 Open", "Shutter 1 Close", "PowerFailure", "Observatory Safe", "Cloud Sensor", "Rain Sensor", "Scope At Home", "Free Input", "Shutter 2 Open", "Shutter 2 Close"}
    Public DefOutputName() As String = New String() {"", "Rotate CCW", "Rotate CW", "Shutter Open", "Shutter Close", "Telescope", "CCD", "Light", "FAN", "Relase 1", "Relase 2", "Relase 3", "Relase 4", "Shutter 2 Open", "Shutter 2 Close", "Shift", "Scope Sync", "Wind Sync", "Weather Protect"}
    Public CardType As CardIo.TCardTypes = CardIo.TCardTypes.stMiveViaUSBCard_v20

    ''' <summary>
    ''' Caches filled by CardState_Current and cleared by CardInit. Element 0 of each is never
    ''' written by those loops, so only indices 1-13 and 1-18 carry readings.
    ''' </summary>
    Private mInp(13) As CheckState
    Private mOut(18) As CheckState

    ''' <summary>
    ''' Arrays are reference types, so these fields hold the same array objects as DefInputName and
    ''' DefOutputName. Renaming through InputName or OutputName therefore also changes what the
    ''' public default arrays show.
    ''' </summary>
    Private mInputName() As String = DefInputName
    Private mOutputName() As String = DefOutputName

    ''' <summary>
    ''' Role tables: mInpRole(slot) picks which physical input a slot reports, and mOutRole(role)
    ''' gives the card channel number a relay write goes to. Both start at zero until the
    ''' Get...RoleFromDefSettings methods fill them.
    ''' </summary>
    Private mInpRole(13) As CardIo.TInpRole
    Private mOutRole(18) As CardIo.TOutRole

    ''' <summary>
    ''' One library object per instance. CardHandler is 0 until CardOpen succeeds, and CardCounts is
    ''' the number of devices found; CardCounts &gt; 0 is the test used throughout for card
    ''' presence.
    ''' </summary>
    Private Card As DCMClass_2_0 = New DCMClass_2_0
    Private CardHandler = 0, CardCounts = 0
    ''' <summary>
    ''' Receives the device list from FindDevices, with room for 64 entries of byte arrays. CardOpen
    ''' opens the entry indexed by Def_Card_USBdress, and FTDIDeviceName reads entry 0.
    ''' </summary>
    Private CardList(63)() As Byte

    ''' <summary>
    ''' CardState holds the last word read by CardState_Current and is the source for every
    ''' InpN/OutN bit property. CardStateOld is set from outside through CardState_Old and is
    ''' substituted when a read reports an error.
    ''' </summary>
    Private CardState As UInt64 = 0, CardStateCurrent As ULong = 0, CardStateOld As ULong = 0
    Private CardActionCurrent As CardIo.TAction, CardActionOld As CardIo.TAction
    Private Dome_State As CardIo.TDomeState = CardIo.TDomeState.DomeStop, Dome_Command As CardIo.TDomeState = CardIo.TDomeState.DomeStop, Dome_Command_Old As CardIo.TDomeState = CardIo.TDomeState.DomeStop
    Private m_Shutter_1_State As CardIo.TShutterState = CardIo.TShutterState.ShutterStop, m_Shutter_1_Command As CardIo.TShutterState = CardIo.TShutterState.ShutterStop, m_Shutter_1_Command_Old As CardIo.TShutterState = CardIo.TShutterState.ShutterStop
    Private m_Shutter_2_State As CardIo.TShutterState = CardIo.TShutterState.ShutterStop, m_Shutter_2_Command As CardIo.TShutterState = CardIo.TShutterState.ShutterStop, m_Shutter_2_Command_Old As CardIo.TShutterState = CardIo.TShutterState.ShutterStop
    ''' <summary>
    ''' m_CounterAz keeps the last value CardReadCounter produced, and is returned again when a
    ''' later read fails. mSavePosition only changes when the firmware check in SavePosition passes.
    ''' </summary>
    Private mOnOfAllState As CheckState = CheckState.Unchecked, m_CounterAz As Long = 0, mSavePosition As Boolean = True, m_CardRotateCounter As Long = 0
    ''' <summary>
    ''' Written only by Input_PowerFailure and reported by Inp12, so the PowerFailure input cache
    ''' reflects the card only after Input_PowerFailure has been read and CardState_Current has run
    ''' after it.
    ''' </summary>
    Private m_PowerFailure = CheckState.Unchecked

    ''' <summary>
    ''' These initialisers read My.Settings once, when the object is built. Later setting changes
    ''' are not picked up. Only the max values are written back, and that happens in the counter
    ''' getters.
    ''' </summary>
    Private m_shutter_1_counter As Long = My.Settings.Def_Shutter_1_Counter, m_shutter_2_counter As Long = My.Settings.Def_Shutter_2_Counter
    Private m_shutter_1_Counter_MaxValue As Long = My.Settings.Def_Shutter_1_Counter_MaxValue
    Private m_shutter_2_Counter_MaxValue As Long = My.Settings.Def_Shutter_2_Counter_MaxValue
    Private m_shutter_1_MaxOpening_Degree As Double = My.Settings.Def_Shutter_1_MaxOpening_Degree
    Private m_shutter_2_MaxOpening_Degree As Double = My.Settings.Def_Shutter_2_MaxOpening_Degree

    ''' <summary>
    ''' Gives each relay role a display name. Roles 1-14 come from the Def_Relays_Name_01..14
    ''' settings, and the last four roles get fixed names.
    ''' </summary>
    Private Sub GetOutputNamesFromDefSettings()
        'Rotation
        Me.OutputName(CardIo.TOutRole.RotateCCW) = My.Settings.Def_Relays_Name_01
        Me.OutputName(CardIo.TOutRole.RotateCW) = My.Settings.Def_Relays_Name_02
        'Shutter
        Me.OutputName(CardIo.TOutRole.Shutter_1_Open) = My.Settings.Def_Relays_Name_03
        Me.OutputName(CardIo.TOutRole.Shutter_1_Close) = My.Settings.Def_Relays_Name_04
        'Services
        Me.OutputName(CardIo.TOutRole.TelescopeOnOff) = My.Settings.Def_Relays_Name_05
        Me.OutputName(CardIo.TOutRole.CCDOnOff) = My.Settings.Def_Relays_Name_06
        Me.OutputName(CardIo.TOutRole.LightOnOff) = My.Settings.Def_Relays_Name_07
        Me.OutputName(CardIo.TOutRole.FanOnOff) = My.Settings.Def_Relays_Name_08
        'Custom
        Me.OutputName(CardIo.TOutRole.Rel1) = My.Settings.Def_Relays_Name_09
        Me.OutputName(CardIo.TOutRole.Rel2) = My.Settings.Def_Relays_Name_10
        Me.OutputName(CardIo.TOutRole.Rel3) = My.Settings.Def_Relays_Name_11
        Me.OutputName(CardIo.TOutRole.Rel4) = My.Settings.Def_Relays_Name_12
        'Shutter 2
        Me.OutputName(CardIo.TOutRole.Shutter_2_Open) = My.Settings.Def_Relays_Name_13
        Me.OutputName(CardIo.TOutRole.Shutter_2_Close) = My.Settings.Def_Relays_Name_14
        Me.OutputName(CardIo.TOutRole.Shift) = "Shift"
        Me.OutputName(CardIo.TOutRole.ScopeSync) = "Scope Sync"
        Me.OutputName(CardIo.TOutRole.WindSync) = "Wind Sync"
        Me.OutputName(CardIo.TOutRole.WeatherProtect) = "Weather Protect"
    End Sub
    ''' <summary>
    ''' Only seven input slots are renamed from settings. The remaining six keep whatever the
    ''' DefInputName array holds at that position.
    ''' </summary>
    Private Sub GetInputNamesFromDefSettings()
        'Inputs
        Me.InputName(CardIo.TInpRole.AzCounter) = My.Settings.Def_Sensor_Name_01
        Me.InputName(CardIo.TInpRole.RotateCCW) = My.Settings.Def_Sensor_Name_02
        Me.InputName(CardIo.TInpRole.AtHome) = My.Settings.Def_Sensor_Name_03
        Me.InputName(CardIo.TInpRole.Shutter_1_Open) = My.Settings.Def_Sensor_Name_04
        Me.InputName(CardIo.TInpRole.Shutter_1_Close) = My.Settings.Def_Sensor_Name_05
        Me.InputName(CardIo.TInpRole.Shutter_2_Open) = My.Settings.Def_Sensor_Name_06
        Me.InputName(CardIo.TInpRole.Shutter_2_Close) = My.Settings.Def_Sensor_Name_07
    End Sub
    ''' <summary>
    ''' Loads the role-to-channel table used by OutRoleToOutput. Each relay role gets the channel
    ''' number stored in its setting, so swapping two settings swaps which physical channel a relay
    ''' property drives.
    ''' </summary>
    Private Sub GetOutRoleFromDefSettings()
        'Relays
        Me.OutRole(CardIo.TOutRole.RotateCCW) = CType(My.Settings.Def_Relays_Role_Number_01_Rotation_CCW, CardIo.TOutRole) '1, //rotate CCW  
        Me.OutRole(CardIo.TOutRole.RotateCW) = CType(My.Settings.Def_Relays_Role_Number_02_Rotation_CW, CardIo.TOutRole) '2, //rotate CW
        Me.OutRole(CardIo.TOutRole.Shutter_1_Open) = CType(My.Settings.Def_Relays_Role_Number_03_Shutter_1_Open, CardIo.TOutRole) '3, //shutter open
        Me.OutRole(CardIo.TOutRole.Shutter_1_Close) = CType(My.Settings.Def_Relays_Role_Number_04_Shutter_1_Close, CardIo.TOutRole) '4, //shutter close
        Me.OutRole(CardIo.TOutRole.TelescopeOnOff) = CType(My.Settings.Def_Relays_Role_Number_05_Scope_On_Off, CardIo.TOutRole) '5, //Scope 12V
        Me.OutRole(CardIo.TOutRole.CCDOnOff) = CType(My.Settings.Def_Relays_Role_Number_06_CCD_On_Off, CardIo.TOutRole) '6, //CCD 12V
        Me.OutRole(CardIo.TOutRole.LightOnOff) = CType(My.Settings.Def_Relays_Role_Number_07_Light_On_Off, CardIo.TOutRole) '7, //Light 230
        Me.OutRole(CardIo.TOutRole.FanOnOff) = CType(My.Settings.Def_Relays_Role_Number_08_Fan_On_Off, CardIo.TOutRole) '8, //FAN 12
        Me.OutRole(CardIo.TOutRole.Rel1) = CType(My.Settings.Def_Relays_Role_Number_09_REL1, CardIo.TOutRole) '9 ,//free rel 1
        Me.OutRole(CardIo.TOutRole.Rel2) = CType(My.Settings.Def_Relays_Role_Number_10_REL2, CardIo.TOutRole) '10 , //free rel 2
        Me.OutRole(CardIo.TOutRole.Rel3) = CType(My.Settings.Def_Relays_Role_Number_11_REL3, CardIo.TOutRole) '11, //free rel 3
        Me.OutRole(CardIo.TOutRole.Rel4) = CType(My.Settings.Def_Relays_Role_Number_12_REL4, CardIo.TOutRole) '12, //free rel 4
        Me.OutRole(CardIo.TOutRole.Shutter_2_Open) = CType(My.Settings.Def_Relays_Role_Number_13_Shutter2_Open, CardIo.TOutRole) '13, //shutter 2 open
        Me.OutRole(CardIo.TOutRole.Shutter_2_Close) = CType(My.Settings.Def_Relays_Role_Number_14_Shutter2_Close, CardIo.TOutRole) '14, //shutter 2 close
        ' These four roles do not come from settings. They are bound to fixed channel numbers 29
        ' to 32.
        Me.OutRole(CardIo.TOutRole.Shift) = CType(29, CardIo.TOutRole)
        Me.OutRole(CardIo.TOutRole.ScopeSync) = CType(30, CardIo.TOutRole)
        Me.OutRole(CardIo.TOutRole.WindSync) = CType(31, CardIo.TOutRole)
        Me.OutRole(CardIo.TOutRole.WeatherProtect) = CType(32, CardIo.TOutRole)
    End Sub
    ''' <summary>
    ''' Loads the slot-to-input table used by GetInput. All thirteen input slots are filled from
    ''' their Def_Sensor_Role_Number settings.
    ''' </summary>
    Private Sub GetInputRoleFromDefSettings()
        'Sensors
        Me.InpRole(CardIo.TInpRole.AzCounter) = CType(My.Settings.Def_Sensor_Role_Number_01_Az_Counter, CardIo.TInpRole) '1, //AzCounter
        Me.InpRole(CardIo.TInpRole.RotateCCW) = CType(My.Settings.Def_Sensor_Role_Number_02_Rotate_CCW, CardIo.TInpRole) '2, //rotate CCW  
        Me.InpRole(CardIo.TInpRole.AtHome) = CType(My.Settings.Def_Sensor_Role_Number_03_Home, CardIo.TInpRole) ' 3, //home sensor
        Me.InpRole(CardIo.TInpRole.Shutter_1_Open) = CType(My.Settings.Def_Sensor_Role_Number_04_Shutter_1_Open, CardIo.TInpRole) '4, //shutter open
        Me.InpRole(CardIo.TInpRole.Shutter_1_Close) = CType(My.Settings.Def_Sensor_Role_Number_05_Shutter_1_Close, CardIo.TInpRole) '5, //shutter close
        Me.InpRole(CardIo.TInpRole.Shutter_2_Open) = CType(My.Settings.Def_Sensor_Role_Number_06_Shutter_2_Open, CardIo.TInpRole) '6, //shutter 2 open
        Me.InpRole(CardIo.TInpRole.Shutter_2_Close) = CType(My.Settings.Def_Sensor_Role_Number_07_Shutter_2_Close, CardIo.TInpRole) '7, //shutter 2 close
        Me.InpRole(CardIo.TInpRole.ScopeAthome) = CType(My.Settings.Def_Sensor_Role_Number_08_Scope_At_Home, CardIo.TInpRole) '8 ,//scope at home sensor
        Me.InpRole(CardIo.TInpRole.RainSensor) = CType(My.Settings.Def_Sensor_Role_Number_09_Rain_Sensor, CardIo.TInpRole) '9, //rain sensor
        Me.InpRole(CardIo.TInpRole.CloudSensor) = CType(My.Settings.Def_Sensor_Role_Number_10_Cloud_Sensor, CardIo.TInpRole) '0xa, //cloud sensor
        Me.InpRole(CardIo.TInpRole.ObservatorySafe) = CType(My.Settings.Def_Sensor_Role_Number_11_Observatory_Safe, CardIo.TInpRole) '0xb, //observatory safe sensor
        Me.InpRole(CardIo.TInpRole.PowerFailure) = CType(My.Settings.Def_Sensor_Role_Number_12_Power_Failure, CardIo.TInpRole) '0xc, //PowerFailure    
        Me.InpRole(CardIo.TInpRole.FreeInput) = CType(My.Settings.Def_Sensor_Role_Number_13_Free_Input, CardIo.TInpRole) '0xd, //Free input

    End Sub

    'digital sensors inputs
    Private ReadOnly Property GetInput(ByVal i As CardIo.TInpRole) As CheckState
        Get
            ' Selects by the role stored for slot i, not by i itself. If settings put RainSensor
            ' into the CloudSensor slot, Inp(CloudSensor) ends up holding Inp9's reading. A role
            ' outside the listed cases falls to Case Else.
            Select Case InpRole(i)
                Case CardIo.TInpRole.AzCounter              '1, //AzCounter
                    Return Inp1

                Case CardIo.TInpRole.RotateCCW              '2, //rotate CCW  
                    Return Inp2

                Case CardIo.TInpRole.AtHome                 '3, //home sensor
                    Return Inp3

                Case CardIo.TInpRole.Shutter_1_Open         '4, //shutter 1 open
                    Return Inp4

                Case CardIo.TInpRole.Shutter_1_Close        '5, //shutter 1 close
                    Return Inp5

                Case CardIo.TInpRole.Shutter_2_Open         '6, //shutter 2 open
                    Return Inp6

                Case CardIo.TInpRole.Shutter_2_Close        '7, //shutter 2 close
                    Return Inp7

                Case CardIo.TInpRole.ScopeAthome            '8 ,//scope at home sensor
                    Return Inp8

                Case CardIo.TInpRole.RainSensor             '9, //rain sensor
                    Return Inp9

                Case CardIo.TInpRole.CloudSensor                'a, //cloud sensor
                    Return Inp10

                Case CardIo.TInpRole.ObservatorySafe            'b, //observatory safe sensor
                    Return Inp11

                Case CardIo.TInpRole.PowerFailure               'c, //PowerFailure
                    Return Inp12

                Case CardIo.TInpRole.FreeInput                  'd, //Free input
                    Return Inp13

                ' A Dim without initialiser holds the enum's default of 0, so an unmapped role
                ' reads as Unchecked.
                Case Else
                    Dim unknownState As CheckState

                    Return unknownState
            End Select
        End Get
    End Property

    Private ReadOnly Property GetOutput(ByVal i As CardIo.TOutRole) As CheckState
        Get
            ' Unlike GetInput, this selects on i directly, so output reads are by fixed slot. The
            ' OutRole table is applied only on writes, through OutRoleToOutput.
            Select Case i
                Case CardIo.TOutRole.RotateCCW              '1, //rotate CCW  
                    Return Out1

                Case CardIo.TOutRole.RotateCW               '2, //rotate CW
                    Return Out2

                Case CardIo.TOutRole.Shutter_1_Open         '3, //shutter open
                    Return Out3

                Case CardIo.TOutRole.Shutter_1_Close        '4, //shutter close
                    Return Out4

                Case CardIo.TOutRole.TelescopeOnOff         '5, //Scope 12V
                    Return Out5

                Case CardIo.TOutRole.CCDOnOff               '6, //CCD 12V
                    Return Out6

                Case CardIo.TOutRole.LightOnOff             '7, //Light 230
                    Return Out7

                Case CardIo.TOutRole.FanOnOff               '8, //FAN 12
                    Return Out8

                Case CardIo.TOutRole.Rel1                   '9 ,//free rel 1
                    Return Out9

                Case CardIo.TOutRole.Rel2                   '10 , //free rel 2
                    Return Out10

                Case CardIo.TOutRole.Rel3                   '11, //free rel 3
                    Return Out11

                Case CardIo.TOutRole.Rel4                   '12, //free rel 4
                    Return Out12

                Case CardIo.TOutRole.Shutter_2_Open         '13, //shutter 2 open
                    Return Out13

                Case CardIo.TOutRole.Shutter_2_Close        '14, //shutter 2 close
                    Return Out14

                Case CardIo.TOutRole.Shift
                    Return Out15

                Case CardIo.TOutRole.ScopeSync
                    Return Out16

                Case CardIo.TOutRole.WindSync
                    Return Out17

                Case CardIo.TOutRole.WeatherProtect
                    Return Out18

                Case Else
                    Dim unknownState As CheckState
                    Return unknownState
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Turns a relay role into the card channel number from the OutRole table.
    ''' CardSetDigitalChannel and CardClearDigitalChannel cast the result to Byte.
    ''' </summary>
    Private Function OutRoleToOutput(ByVal i As CardIo.TOutRole) As CardIo.TOutRole
        Dim output As CardIo.TOutRole

        output = OutRole(i)

        Return output
    End Function


    'digital state on the card
    Private ReadOnly Property Inp1() As CheckState
        'Czarný szary
        Get
            ' Each InpN and OutN property tests one bit of the last-read CardState word with
            ' getBit. The bit numbers are the wiring of this card, so changing one changes which
            ' physical signal a role reports.
            Return getBit(CardState, 12)
        End Get
    End Property

    Private ReadOnly Property Inp2() As CheckState
        Get
            ' Input 2 is not taken from the state word, so the RotateCCW input slot always reads
            ' Unchecked.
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

    Private ReadOnly Property Inp12() As CheckState
        Get
            ' Power failure is not a bit of CardState. It returns the value Input_PowerFailure
            ' last stored, which starts as Unchecked.
            Return CType(m_PowerFailure, CheckState)
        End Get
    End Property

    Private ReadOnly Property Inp13() As CheckState
        Get
            Return getBit(CardState, 16)
        End Get
    End Property

    Private ReadOnly Property Out1() As CheckState
        Get
            ' Outputs 1-4 sit in bits 0-3 in order, while outputs 5-8 sit in bits 7 down to 4 in
            ' reverse. For example, Out5 tests bit 7 and Out8 tests bit 4.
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

    Public ReadOnly Property FTDIDeviceName() As String
        Get
            Dim i As Integer

            ' With at least one device found, the name is built from the first 8 bytes of device
            ' entry 0, each byte turned into a character with Chr. With none found, the fixed text
            ' is returned.
            If (CardCounts > 0) Then
                FTDIDeviceName = ""

                For i = 0 To 7
                    FTDIDeviceName += Chr(CardList(0)(i))
                Next
            Else
                FTDIDeviceName = "No FTDI Found"
            End If

        End Get
    End Property

    'ieks 1-13
    Public Property Inp(ByVal i As CardIo.TInpRole) As CheckState
        Get
            ' No range check is made: an index outside 0-13 here, or 0-18 in Out, raises
            ' IndexOutOfRangeException from the array access.
            Return mInp(i)
        End Get
        Set(ByVal Value As CheckState)
            mInp(i) = Value
        End Set
    End Property

    'ieks 1-18
    Public Property Out(ByVal i As CardIo.TOutRole) As CheckState
        Get
            Return mOut(i)
        End Get
        Set(ByVal Value As CheckState)
            mOut(i) = Value
        End Set
    End Property

    'ieks 1-13
    Public Property InputName(ByVal i As CardIo.TInpRole) As String
        Get
            Return mInputName(i)
        End Get
        Set(ByVal Value As String)
            mInputName(i) = Value
        End Set
    End Property

    'ieks 1-18
    Public Property OutputName(ByVal i As CardIo.TOutRole) As String
        Get
            Return mOutputName(i)
        End Get
        Set(ByVal Value As String)
            mOutputName(i) = Value
        End Set
    End Property

    'Input Output roles

    Public Property InpRole(ByVal i As CardIo.TInpRole) As CardIo.TInpRole
        Get
            Return mInpRole(i)
        End Get
        Set(ByVal Value As CardIo.TInpRole)
            mInpRole(i) = Value
        End Set
    End Property

    Public Property OutRole(ByVal i As CardIo.TOutRole) As CardIo.TOutRole
        Get
            Return mOutRole(i)
        End Get
        Set(ByVal Value As CardIo.TOutRole)
            mOutRole(i) = Value
        End Set
    End Property

    Public ReadOnly Property CardName() As Object
        Get
            CardName = "MiveViaUSBCard v2.0"

        End Get
    End Property

    ''' <summary>
    ''' Public entry that reloads both role tables and both name tables from settings. It runs the
    ''' same four loads CardInit does, without clearing the caches or searching for devices.
    ''' </summary>
    Public Sub SetInpOutRolesAndNamesFromDefSettings()
        Me.GetInputRoleFromDefSettings()
        Me.GetOutRoleFromDefSettings()
        Me.GetOutputNamesFromDefSettings()
        Me.GetInputNamesFromDefSettings()
    End Sub

    ''' <summary>
    ''' Clears both caches to Unchecked and loads roles and names from settings. Then, only if no
    ''' device has been counted yet, it searches for devices, so a second call never searches again
    ''' while CardCounts &gt; 0.
    ''' </summary>
    Private Function CardInit()
        Dim i As Integer

        For i = 1 To 13
            Me.Inp(CType(i, CardIo.TInpRole)) = CheckState.Unchecked
        Next
        For i = 1 To 18
            Me.Out(CType(i, CardIo.TOutRole)) = CheckState.Unchecked
        Next

        GetInputRoleFromDefSettings()
        GetOutRoleFromDefSettings()
        GetOutputNamesFromDefSettings()
        GetInputNamesFromDefSettings()

        If CardCounts = 0 Then
            ' The error number is reset to NO_ERROR right after the search, so any error the
            ' search reported is dropped and callers judge the result by the returned count alone.
            CardCounts = Card.FindDevices(CardList, myDome.CardError.ErrorNum)
            myDome.CardError.ErrorNum = myDome.NO_ERROR
        End If

        Return CardCounts
    End Function

    ''' <summary>
    ''' Opens and configures the card. It runs CardInit when nothing has been counted, opens the
    ''' device, and on a clean open pushes settings to the card, reads some settings back from the
    ''' card, and ends with a stop. It returns CardHandler, which is 0 when no device exists.
    ''' </summary>
    Public Function CardOpen()
        Dim cardValue As Integer
        Dim homeCounter As UInt32
        Dim delta As Integer
        Dim frw As Integer


        If CardCounts = 0 Then
            CardInit()
        End If

        If CardCounts > 0 Then

            ' Opens the device-list entry chosen by Def_Card_USBdress. Configuration below runs
            ' only if this open leaves the error number at NO_ERROR, otherwise the handle is
            ' returned unconfigured.
            CardHandler = Card.OpenDevices(CardList(My.Settings.Def_Card_USBdress), myDome.CardError.ErrorNum)

            If myDome.CardError.ErrorNum = myDome.NO_ERROR Then
                ' The azimuth counter limits and impulses per full turn are pushed before the home
                ' position, because the home position below is derived from the same per-turn
                ' count.
                Card.SetCounterMaxExt(CardHandler, My.Settings.Def_DomeAzCounter_Max, myDome.CardError.ErrorNum)
                Card.SetCounterMinExt(CardHandler, My.Settings.Def_DomeAzCounter_Min, myDome.CardError.ErrorNum)
                Card.SetImpPerTurn(CardHandler, CUInt(My.Settings.Def_DomeAzCounterFor360), myDome.CardError.ErrorNum)
                ' The stop pause setting is divided by 4 and rounded by CInt, so 1000 becomes 250,
                ' and 1002 also becomes 250, because CInt rounds 250.5 to the even value.
                Card.SetStopTime(CardHandler, CInt(My.Settings.Def_DomeStopPause / 4), myDome.CardError.ErrorNum)
                'Home position
                homeCounter = CType(My.Settings.Def_DomeAzCounterFor360 - My.Settings.Def_DomeHomePosition / (360 / My.Settings.Def_DomeAzCounterFor360), UInt32)
                ' homeCounter, computed just above, turns the home angle into counter steps
                ' measured back from a full turn. With 1000 steps per turn and home at 90 degrees:
                ' 360/1000 = 0.36, 90/0.36 = 250, and 1000 - 250 = 750 is sent. A home angle of 0
                ' sends 1000.
                Card.SetHomeSensorPosition(CardHandler, CShort(homeCounter), myDome.CardError.ErrorNum)

                ' Shutter configuration is 1 when two shutters are in use and 0 otherwise.
                frw = CType(IIf(My.Settings.Def_Use_Two_Shutters, 1, 0), Int32)
                Card.SetShutterConfig(CardHandler, CType(frw, UInt32), myDome.CardError.ErrorNum)

                ' 0 when the shutter is powered by cable, 1 otherwise. Assigning it calls the
                ' Shutter_Power_OnlyAtHomePosition setter, which writes it to the card as a byte.
                delta = CType(IIf(My.Settings.Def_Shutter_Powered_By_Cable, 0, 1), Int32)
                Shutter_Power_OnlyAtHomePosition = delta

                ' Both debounce settings go through the UInt16 conversions in these helpers, so a
                ' setting above 65535 raises OverflowException here.
                CardSetDebounceTime_Counter(My.Settings.Def_DebounceTime_Counter)
                CardSetDebounceTime_Sensors(My.Settings.Def_DebounceTime_Sensors)


                ' The auto-close time sent is five times the setting: a
                ' Def_GoToPowerFail_Counter_Max of 12 sends 60.
                cardValue = 5 * My.Settings.Def_GoToPowerFail_Counter_Max
                Card.SetAutoCloseTime(CardHandler, CType(cardValue, UInt32), myDome.CardError.ErrorNum)

                ' These assignments go through the threshold setters, which write straight to the
                ' card. The auto-close read on the next lines then runs the
                ' Shutter_AutoClose_Events getter, which can switch Def_Use_* settings on from the
                ' card's event byte.
                Low_Battery_Treshold_Dome = CType(My.Settings.Def_Low_Battery_Treshold_Dome, Single)
                Low_Battery_Treshold_Shutter = CType(My.Settings.Def_Low_Battery_Treshold_Shutter, Single)

                'read from card
                cardValue = Me.Shutter_AutoClose_Events

                ' The home sensor's active state is written as 1 when Def_Card_NegHomeSensor is
                ' set and 0 otherwise.
                If My.Settings.Def_Card_NegHomeSensor Then
                    Card.NegHomeSensorActiveState(CardHandler, CByte(1), myDome.CardError.ErrorNum)
                Else
                    Card.NegHomeSensorActiveState(CardHandler, CByte(0), myDome.CardError.ErrorNum)
                End If

                ' Reads thermostat thresholds, relays, modes and hysteresis from the card and
                ' overwrites the matching My.Settings values, so the card's values win over the
                ' settings on every open.
                Thermostats_Get_Settings_From_Card()

                ' A stop is sent last, so the dome starts configured and not moving.
                Card.Stop(CardHandler, myDome.CardError.ErrorNum)

            End If

        Else
            ' With no device found, CardHandler is reset to 0, and every later card call receives
            ' that 0 handle.
            CardHandler = 0
        End If
        ' Checked after both branches, so a failed search always ends with Card_NO_CONNECTION in
        ' the error number, overriding the NO_ERROR set in CardInit.
        If CardCounts = 0 Then
            myDome.CardError.ErrorNum = myDome.st_Errors.Card_NO_CONNECTION
        End If

        Return CardHandler

    End Function

    Public Sub CardClose()

        ' Closes only when a handle exists and the current error number is not &H14. In every
        ' other case the device is left as it is.
        If CardHandler > 0 And myDome.CardError.ErrorNum <> &H14 Then
            Card.CloseDevice(CardHandler, myDome.CardError.ErrorNum)
        End If
    End Sub

    Public ReadOnly Property CardStateTxt() As String
        Get

            ' The text depends only on whether a device was counted, not on whether the open or
            ' later calls succeeded.
            Select Case CardCounts

                Case 0
                    CardStateTxt = "MiveViaUSB Card ver. 2.0 not found"

                Case Else
                    CardStateTxt = "MiveViaUSB Card ver. 2.0 connected"
            End Select
        End Get
    End Property

    Public Function CardCriticalErrors() As Boolean

        CardCriticalErrors = False

        ' True only for these four error codes. Any other non-zero error number counts as
        ' non-critical.
        If myDome.CardError.ErrorNum = myDome.st_Errors.FT_INVALID_HANDLE Or
           myDome.CardError.ErrorNum = myDome.st_Errors.FT_DEVICE_NOT_FOUND Or
           myDome.CardError.ErrorNum = myDome.st_Errors.FT_DEVICE_NOT_OPENED Or
           myDome.CardError.ErrorNum = myDome.st_Errors.Card_NO_CONNECTION Then
            CardCriticalErrors = True
        End If
    End Function

    Public ReadOnly Property CardExists() As Boolean

        Get
            CardExists = False

            ' Presence needs a counted device and either no error or error &H21. Any other
            ' positive error number makes the card read as absent. CardState_Current checks this,
            ' so a single failed call stops further state reads until the error number changes.
            If CardCounts > 0 Then
                CardExists = True

                If myDome.CardError.ErrorNum > 0 And myDome.CardError.ErrorNum <> &H21 Then
                    CardExists = False
                End If
            Else
                CardExists = False
            End If

        End Get

    End Property

    ''' <summary>
    ''' Byte-indexed access to the name tables. The byte is cast straight to the role enum, so 3
    ''' addresses role value 3, and the same range limits as InputName and OutputName apply.
    ''' </summary>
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
    ''' BitConverter.GetBytes of a Long gives 8 bytes, so the BitArray has 64 bits, and on
    ''' little-endian hardware index n is bit n of the value. For example, 4096 with BitNumber 12
    ''' gives Checked.
    ''' </summary>
    Public Shared Function getBit(ByVal value As Long, ByVal BitNumber As Integer) As CheckState
        Dim BA As BitArray = New BitArray(System.BitConverter.GetBytes(value))
        Dim result As CheckState


        ' For BitNumber above 64 this test fails and result is returned, which still holds the
        ' enum default of 0, Unchecked.
        If BA.Length >= BitNumber Then
            If BA(BitNumber) Then
                Return CheckState.Checked
            Else
                Return CheckState.Unchecked
            End If
        End If

        Return result

    End Function

    ''' <summary>
    ''' Set by callers to the last good state word. CardState_Current falls back to it on a read
    ''' error and never updates it itself.
    ''' </summary>
    Public Property CardState_Old As UInt64
        Get
            Return CardStateOld
        End Get
        Set(value As UInt64)
            CardStateOld = value
        End Set
    End Property

    Public ReadOnly Property CardState_Current() As UInt64      'digital state on the card
        Get

            ' CardState is zeroed first, so when the card does not exist the result is 0 and every
            ' InpN/OutN bit reads Unchecked. The caches are not refreshed in that case and keep
            ' their old values.
            CardState = 0

            If CardExists Then
                Dim i As Integer

                CardState = Card.ReadAllDigitalExt(CardHandler, myDome.CardError.ErrorNum)

                ' On a read error the caller-maintained old word stands in, and the pause gives
                ' the card time before the next call. The caches below are still rebuilt from that
                ' substituted word.
                If myDome.CardError.ErrorNum <> myDome.NO_ERROR Then
                    CardState = CardStateOld
                    Dome_TopLevel_Command.Pause_Soft(100)
                End If

                ' Refreshes the caches that all relay and sensor getters read. Outputs are copied
                ' slot by slot, and inputs go through the InpRole remapping in GetInput.
                For i = 1 To 18
                    Me.Out(CType(i, CardIo.TOutRole)) = Me.GetOutput(CType(i, CardIo.TOutRole))
                Next
                For i = 1 To 13
                    Me.Inp(CType(i, CardIo.TInpRole)) = Me.GetInput(CType(i, CardIo.TInpRole))
                Next
            End If

            Return CardState
        End Get

    End Property

    ''' <summary>
    ''' Only stored here. DomeState reads it to report DomeRotateTo, and no card call is made.
    ''' </summary>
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

    Public ReadOnly Property DomeState As CardIo.TDomeState

        Get
            ' Later tests override earlier ones, so priority runs standby, then stop, then CW,
            ' then CCW, then RotateTo, then unknown. For example, with command RotateTo and both
            ' rotation relays off in the cache, the result is DomeStop.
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

            If DomeStop = CheckState.Checked Then
                Dome_State = CardIo.TDomeState.DomeStop
            End If

            ' Standby is taken from the error number, not from the relays, and it overrides every
            ' relay-based state.
            If myDome.CardError.ErrorNum = myDome.st_Errors.Card_On_StandBy Then
                Dome_State = CardIo.TDomeState.DomeOnStanBy
            End If

            Return Dome_State

        End Get

    End Property

    Public ReadOnly Property DomeStateTxt() As String

        Get
            DomeStateTxt = ""
            ' Reads the Dome_State field left by the last DomeState get, so DomeState has to be
            ' read first for the text to be current.
            Select Case Dome_State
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
                Case CardIo.TDomeState.DomeFindHome
                    DomeStateTxt = "FindHome"
                Case CardIo.TDomeState.DomeUnknown
                    DomeStateTxt = "Card Error"
            End Select
        End Get
    End Property

    Public Sub FindHome()

        ' Starts a home search on the card. Nothing here waits for it to finish or changes
        ' Dome_State.
        Card.FindHome(CardHandler, myDome.CardError.ErrorNum)

    End Sub

    Public Property DomeRotateCCW() As CheckState

        Get
            DomeRotateCCW = CheckState.Unchecked

            ' Uses the cached outputs: CCW counts only when the CCW relay is on and the CW relay
            ' is off. With both on, neither DomeRotateCCW nor DomeRotateCW reads Checked.
            If Out(CardIo.TOutRole.RotateCCW) = CheckState.Checked And Out(CardIo.TOutRole.RotateCW) = CheckState.Unchecked Then
                DomeRotateCCW = CheckState.Checked
            End If
        End Get

        Set(ByVal Value As CheckState)
            ' Goes through setStateOutDigitalChannel, so the relay is written only when the cached
            ' state differs from Value.
            setStateOutDigitalChannel(CardIo.TOutRole.RotateCCW, Value)
        End Set
    End Property

    Public Property DomeRotateCW() As CheckState

        Get
            DomeRotateCW = CheckState.Unchecked

            If Out(CardIo.TOutRole.RotateCW) = CheckState.Checked And Out(CardIo.TOutRole.RotateCCW) = CheckState.Unchecked Then
                DomeRotateCW = CheckState.Checked
            End If
        End Get

        Set(ByVal Value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.RotateCW, Value)
        End Set
    End Property

    Public Property DomeStop() As CheckState

        Get
            DomeStop = CheckState.Unchecked

            ' Stop reads Checked only when both rotation relays are off in the cache.
            If Out(CardIo.TOutRole.RotateCCW) = CheckState.Unchecked And Out(CardIo.TOutRole.RotateCW) = CheckState.Unchecked Then
                DomeStop = CheckState.Checked
            End If
        End Get

        Set(ByVal Value As CheckState)

            ' Value is ignored: any assignment sends a card stop.
            Card.Stop(CardHandler, myDome.CardError.ErrorNum)

        End Set

    End Property

    Public Sub DomeRotate(ByVal direction As CardIo.TDomeState, ByVal DeltaAzCounter As Long)

        ' The step count is clamped to 0..65535 before conversion, so -5 becomes 0 and 70000
        ' becomes 65535, and Convert.ToUInt16 below never overflows.
        If DeltaAzCounter > 65535 Then DeltaAzCounter = 65535
        If DeltaAzCounter < 0 Then DeltaAzCounter = 0

        DeltaAzCounter = Convert.ToUInt16(DeltaAzCounter)

        ' Only the CW and CCW states send a rotation. Any other direction leaves the card
        ' unchanged.
        Select Case direction
            Case CardIo.TDomeState.DomeRotateCW

                Card.CWRotation(CardHandler, CType(DeltaAzCounter, UInt16), myDome.CardError.ErrorNum)

            Case CardIo.TDomeState.DomeRotateCCW

                Card.CCWRotation(CardHandler, CType(DeltaAzCounter, UInt16), myDome.CardError.ErrorNum)

        End Select

    End Sub

    ''' <summary>
    ''' The shutter command and old-command properties only store values for callers.
    ''' Shutter_1_State does not read them.
    ''' </summary>
    Public Property Shutter_1_Command() As CardIo.TShutterState
        Get
            Return m_Shutter_1_Command
        End Get
        Set(ByVal Value As CardIo.TShutterState)
            m_Shutter_1_Command = Value
        End Set
    End Property


    Public Property Shutter_1_CommandOld() As CardIo.TShutterState
        Get
            Return m_Shutter_1_Command_Old
        End Get
        Set(ByVal Value As CardIo.TShutterState)
            m_Shutter_1_Command_Old = Value
        End Set
    End Property


    Public ReadOnly Property Shutter_1_State() As CardIo.TShutterState

        Get
            ' Later tests override earlier ones, so opening beats closing, closing beats the
            ' closed sensor, the closed sensor beats the open sensor, the open sensor beats
            ' stopped, and stopped beats unknown. Relay states come from the mOut cache and
            ' sensors from the mInp cache.
            m_Shutter_1_State = CardIo.TShutterState.ShutterUnknown

            If Shutter_1_Stop Then
                m_Shutter_1_State = CardIo.TShutterState.ShutterStop
            End If
            ' The CheckState is converted to Boolean, so any non-zero value, Indeterminate
            ' included, counts as true.
            If Inp(CardIo.TInpRole.Shutter_1_Open) Then
                m_Shutter_1_State = CardIo.TShutterState.ShutterIsOpen
            End If
            If Inp(CardIo.TInpRole.Shutter_1_Close) Then
                m_Shutter_1_State = CardIo.TShutterState.ShutterIsClose
            End If
            If Shutter_1_Close Then
                m_Shutter_1_State = CardIo.TShutterState.ShutterIsClosing
            End If
            If Shutter_1_Open Then
                m_Shutter_1_State = CardIo.TShutterState.ShutterIsOpening
            End If

            Return m_Shutter_1_State

        End Get
    End Property    'read current state

    Public ReadOnly Property Shutter_1_StateTxt() As String

        Get
            Shutter_1_StateTxt = "Shutter Error"

            ' Reads the field left by the last Shutter_1_State get, which has to be read first for
            ' this text to be current.
            Select Case m_Shutter_1_State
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
                Case CardIo.TShutterState.ShutterUnknown
                    Shutter_1_StateTxt = "Shutter Error"
            End Select
        End Get
    End Property


    Public Property Shutter_1_Open() As CheckState

        Get
            'read current state
            Shutter_1_Open = CheckState.Unchecked

            ' Opening is reported only when the open relay is on and the close relay is off in the
            ' cache.
            If Out(CardIo.TOutRole.Shutter_1_Open) = CheckState.Checked And Out(CardIo.TOutRole.Shutter_1_Close) = CheckState.Unchecked Then
                Shutter_1_Open = CheckState.Checked
            End If
        End Get

        Set(ByVal Value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.Shutter_1_Open, Value)
        End Set
    End Property

    Public Property Shutter_1_Close() As CheckState

        Get
            'read current state
            Shutter_1_Close = CheckState.Unchecked

            If Out(CardIo.TOutRole.Shutter_1_Open) = CheckState.Unchecked And Out(CardIo.TOutRole.Shutter_1_Close) = CheckState.Checked Then
                Shutter_1_Close = CheckState.Checked
            End If
        End Get

        Set(ByVal Value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.Shutter_1_Close, Value)
        End Set
    End Property

    Public Property Shutter_1_Stop() As CheckState
        Get
            'read current state
            Shutter_1_Stop = CheckState.Unchecked

            If Out(CardIo.TOutRole.Shutter_1_Open) = CheckState.Unchecked And Out(CardIo.TOutRole.Shutter_1_Close) = CheckState.Unchecked Then
                Shutter_1_Stop = CheckState.Checked
            End If
        End Get

        Set(ByVal Value As CheckState)
            ' Both shutter relays are cleared, each only if the cache shows it on, and then a card
            ' stop is sent. The assigned Value is ignored.
            setStateOutDigitalChannel(CardIo.TOutRole.Shutter_1_Close, CheckState.Unchecked)
            setStateOutDigitalChannel(CardIo.TOutRole.Shutter_1_Open, CheckState.Unchecked)

            Card.Stop(CardHandler, myDome.CardError.ErrorNum)

        End Set

    End Property

    Public Property Shutter_2_Command() As CardIo.TShutterState
        Get
            Return m_Shutter_2_Command
        End Get
        Set(ByVal Value As CardIo.TShutterState)
            m_Shutter_2_Command = Value
        End Set
    End Property


    Public Property Shutter_2_CommandOld() As CardIo.TShutterState
        Get
            Return m_Shutter_2_Command_Old
        End Get
        Set(ByVal Value As CardIo.TShutterState)
            m_Shutter_2_Command_Old = Value
        End Set
    End Property


    Public ReadOnly Property Shutter_2_State() As CardIo.TShutterState

        Get

            ' Same precedence as Shutter_1_State, using the shutter-2 relays and sensors.
            m_Shutter_2_State = CardIo.TShutterState.ShutterUnknown

            If Shutter_2_Stop Then
                m_Shutter_2_State = CardIo.TShutterState.ShutterStop
            End If
            If Inp(CardIo.TInpRole.Shutter_2_Open) Then
                m_Shutter_2_State = CardIo.TShutterState.ShutterIsOpen
            End If
            If Inp(CardIo.TInpRole.Shutter_2_Close) Then
                m_Shutter_2_State = CardIo.TShutterState.ShutterIsClose
            End If
            If Shutter_2_Close Then
                m_Shutter_2_State = CardIo.TShutterState.ShutterIsClosing
            End If
            If Shutter_2_Open Then
                m_Shutter_2_State = CardIo.TShutterState.ShutterIsOpening
            End If

            Return m_Shutter_2_State

        End Get
    End Property    'read current state

    Public ReadOnly Property Shutter_2_StateTxt() As String

        Get
            Shutter_2_StateTxt = "Shutter Error"

            ' Reads the field left by the last Shutter_2_State get.
            Select Case m_Shutter_2_State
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
                Case CardIo.TShutterState.ShutterUnknown
                    Shutter_2_StateTxt = "Shutter Error"
            End Select
        End Get
    End Property

    Public Property Shutter_2_Open() As CheckState

        Get
            'read current state
            Shutter_2_Open = CheckState.Unchecked

            If Out(CardIo.TOutRole.Shutter_2_Open) = CheckState.Checked And Out(CardIo.TOutRole.Shutter_2_Close) = CheckState.Unchecked Then
                Shutter_2_Open = CheckState.Checked
            End If
        End Get

        Set(ByVal Value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.Shutter_2_Open, Value)
        End Set
    End Property

    Public Property Shutter_2_Close() As CheckState

        Get
            'read current state
            Shutter_2_Close = CheckState.Unchecked

            If Out(CardIo.TOutRole.Shutter_2_Open) = CheckState.Unchecked And Out(CardIo.TOutRole.Shutter_2_Close) = CheckState.Checked Then
                Shutter_2_Close = CheckState.Checked
            End If
        End Get

        Set(ByVal Value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.Shutter_2_Close, Value)
        End Set
    End Property

    Public Property Shutter_2_Stop() As CheckState
        Get
            'read current state
            Shutter_2_Stop = CheckState.Unchecked

            If Out(CardIo.TOutRole.Shutter_2_Open) = CheckState.Unchecked And Out(CardIo.TOutRole.Shutter_2_Close) = CheckState.Unchecked Then
                Shutter_2_Stop = CheckState.Checked
            End If
        End Get

        Set(ByVal Value As CheckState)

            ' Value is ignored. Both shutter-2 relays are cleared through CardClearDigitalChannel
            ' directly, which skips the cache comparison and sends no card stop.
            CardClearDigitalChannel(CardIo.TOutRole.Shutter_2_Open)
            CardClearDigitalChannel(CardIo.TOutRole.Shutter_2_Close)

        End Set
    End Property


    Public Property TelescopeOnOff() As CheckState

        Get
            'read current state
            TelescopeOnOff = CheckState.Unchecked

            ' The on/off relay getters from here to REL4_OnOff report only Checked or Unchecked
            ' from the cache, and their setters go through setStateOutDigitalChannel.
            If Me.Out(CardIo.TOutRole.TelescopeOnOff) = CheckState.Checked Then
                TelescopeOnOff = CheckState.Checked
            End If
        End Get

        Set(ByVal Value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.TelescopeOnOff, Value)
        End Set
    End Property

    Public Property CCDOnOff() As CheckState

        Get
            'read current state
            CCDOnOff = CheckState.Unchecked

            If Me.Out(CardIo.TOutRole.CCDOnOff) = CheckState.Checked Then
                CCDOnOff = CheckState.Checked
            End If
        End Get

        Set(ByVal Value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.CCDOnOff, Value)


        End Set
    End Property

    Public Property LightOnOff() As CheckState

        Get
            'read current state
            LightOnOff = CheckState.Unchecked

            If Me.Out(CardIo.TOutRole.LightOnOff) = CheckState.Checked Then
                LightOnOff = CheckState.Checked
            End If
        End Get

        Set(ByVal Value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.LightOnOff, Value)
        End Set
    End Property

    Public Property FanOnOff() As CheckState

        Get
            'read current state
            FanOnOff = CheckState.Unchecked

            If Out(CardIo.TOutRole.FanOnOff) = CheckState.Checked Then
                FanOnOff = CheckState.Checked
            End If
        End Get

        Set(ByVal Value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.FanOnOff, Value)
        End Set
    End Property

    Public Property REL1_OnOff() As CheckState

        Get
            'read current state
            REL1_OnOff = CheckState.Unchecked

            If Out(CardIo.TOutRole.Rel1) = CheckState.Checked Then
                REL1_OnOff = CheckState.Checked
            End If
        End Get

        Set(ByVal Value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.Rel1, Value)
        End Set
    End Property

    Public Property REL2_OnOff() As CheckState

        Get
            'read current state
            REL2_OnOff = CheckState.Unchecked

            If Out(CardIo.TOutRole.Rel2) = CheckState.Checked Then
                REL2_OnOff = CheckState.Checked
            End If
        End Get

        Set(ByVal Value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.Rel2, Value)
        End Set
    End Property

    Public Property REL3_OnOff() As CheckState

        Get
            'read current state
            REL3_OnOff = CheckState.Unchecked

            If Out(CardIo.TOutRole.Rel3) = CheckState.Checked Then
                REL3_OnOff = CheckState.Checked
            End If
        End Get

        Set(ByVal Value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.Rel3, Value)
        End Set
    End Property

    Public Property REL4_OnOff() As CheckState

        Get
            'read current state
            REL4_OnOff = CheckState.Unchecked

            If Out(CardIo.TOutRole.Rel4) = CheckState.Checked Then
                REL4_OnOff = CheckState.Checked
            End If
        End Get

        Set(ByVal Value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.Rel4, Value)
        End Set
    End Property

    ''' <summary>
    ''' These four roles use the fixed channels 29-32 from GetOutRoleFromDefSettings when written,
    ''' and bits 28-31 of the state word when read.
    ''' </summary>
    Public Property Shift() As CheckState
        Get
            Shift = CheckState.Unchecked

            If Me.Out(CardIo.TOutRole.Shift) = CheckState.Checked Then
                Shift = CheckState.Checked
            End If
        End Get

        Set(value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.Shift, value)
        End Set
    End Property

    Public Property ScopeSync() As CheckState
        Get
            ScopeSync = CheckState.Unchecked

            If Me.Out(CardIo.TOutRole.ScopeSync) = CheckState.Checked Then
                ScopeSync = CheckState.Checked
            End If
        End Get

        Set(value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.ScopeSync, value)
        End Set
    End Property

    Public Property WindSync() As CheckState
        Get
            WindSync = CheckState.Unchecked

            If Me.Out(CardIo.TOutRole.WindSync) = CheckState.Checked Then
                WindSync = CheckState.Checked
            End If
        End Get

        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.WindSync, value)
        End Set
    End Property

    Public Property WeatherProtect() As CheckState
        Get
            WeatherProtect = CheckState.Unchecked

            If Me.Out(CardIo.TOutRole.WeatherProtect) = CheckState.Checked Then
                WeatherProtect = CheckState.Checked
            End If
        End Get

        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.WeatherProtect, value)
        End Set
    End Property

    Public Sub CardSetDebounceTime_Counter(ByVal DebounceTime As Integer)
        ' CType to UInt16 raises OverflowException for values outside 0..65535, and the same holds
        ' for the sensor debounce below.
        Card.SetCounterDebounceTimeExt(CardHandler,
                          CType(DebounceTime, UInt16), myDome.CardError.ErrorNum)
    End Sub
    Public Sub CardSetDebounceTime_Sensors(ByVal DebounceTime As Integer)
        Card.SetDebounceTimeInputs(CardHandler,
                          CType(DebounceTime, UInt16), myDome.CardError.ErrorNum)
    End Sub
    Public Sub CardClearAllDigital()
        Card.ClearAllDigital(CardHandler, myDome.CardError.ErrorNum)
    End Sub
    Public Sub CardSetDigitalChannel(ByVal Channel As CardIo.TOutRole)
        ' The role is mapped through the OutRole table to a card channel and cast to Byte, so a
        ' channel number above 255 raises OverflowException.
        Card.SetDigitalChannel(CardHandler,
                          CType(OutRoleToOutput(Channel), Byte), myDome.CardError.ErrorNum)
    End Sub
    Public Sub CardClearDigitalChannel(ByVal Channel As CardIo.TOutRole)
        Card.ClearDigitalChannel(CardHandler,
                          CType(OutRoleToOutput(Channel), Byte), myDome.CardError.ErrorNum)
    End Sub
    Public Sub setStateOutDigitalChannel(ByVal Channel As CardIo.TOutRole, ByVal state As CheckState)

        ' Writes only on a change against the cache. If CardState_Current has not run since the
        ' relay last changed, the comparison uses stale data. Indeterminate matches neither case
        ' and writes nothing.
        If (Me.Out(Channel) <> state) Then
            Select Case state
                Case CheckState.Checked
                    CardSetDigitalChannel(Channel)
                Case CheckState.Unchecked
                    CardClearDigitalChannel(Channel)
            End Select
        End If

    End Sub

    Public Sub CardResetCounter(ByVal CounterNr As Integer)
        Card.ResetCounter(CardHandler, myDome.CardError.ErrorNum)
    End Sub

    Public ReadOnly Property CounterAz() As Long

        Get
            Return m_CounterAz
        End Get
    End Property

    Public Function CardReadCounter(ByVal CounterNr As Integer, ByVal direction As CardIo.TDomeState) As Integer
        'CounterNr=0 - Dome Az Counter

        CardReadCounter = Card.ReadCounter(CardHandler, myDome.CardError.ErrorNum)

        ' On a read error the previous m_CounterAz is returned again and the call pauses, so
        ' callers always get a number.
        If myDome.CardError.ErrorNum <> myDome.NO_ERROR Then
            CardReadCounter = CInt(m_CounterAz)
            Dome_TopLevel_Command.Pause_Soft(100)
        End If
        ' A negative reading is folded into one turn: -10 with 1000 steps per turn gives 990. Only
        ' one turn is added, so -1500 gives -500.
        If CardReadCounter < 0 Then
            CardReadCounter = My.Settings.Def_DomeAzCounterFor360 + CardReadCounter
        End If

        ' Saved for CounterAz and for reuse after a failed read.
        m_CounterAz = CardReadCounter
    End Function

    ''' <summary>
    ''' Only stored and returned. No card call is made.
    ''' </summary>
    Public Property OnOffAllState() As CheckState

        Get
            Return mOnOfAllState
        End Get

        Set(ByVal Value As CheckState)
            mOnOfAllState = Value
        End Set
    End Property

    Public ReadOnly Property CardVersionFirmware() As String
        Get
            ' Each firmware read is a card call. SavePosition compares against this value on every
            ' assignment.
            Return Card.ReadVersionFirmware(CardHandler, myDome.CardError.ErrorNum)
        End Get
    End Property

    Public ReadOnly Property CardVersionFirmwareRotary() As String
        Get
            Return Card.ReadVersionFirmwareRotary(CardHandler, myDome.CardError.ErrorNum)
        End Get
    End Property

    Public ReadOnly Property CardVersionDll() As String
        Get
            Return Card.ReadVersionDll()
        End Get
    End Property


    Public Sub RestartUSBPort()
        ' Resets the USB port through the library with the current handle.
        Card.FtReset(CardHandler, myDome.CardError.ErrorNum)
    End Sub

    Public Property Shutter_AutoClose_Events() As Integer

        Get

            Dim events As Byte

            ' The getter returns the byte read. Each set bit also turns the matching setting
            ' on, and clear bits never turn a setting off.
            events = Card.GetAutoCloseEvents(CardHandler, myDome.CardError.ErrorNum)

            ' Bits 0-6 map to the same settings, with the same weights 1, 2, 4, 8, 16, 32, 64,
            ' that the setter uses. For example, an event byte of 5 (bits 0 and 2) turns on the
            ' rain and no-power settings.
            If getBit(CType(events, Long), 0) = CheckState.Checked Then
                My.Settings.Def_Use_Card_Rain_Sensor = True
            End If
            If getBit(CType(events, Long), 1) = CheckState.Checked Then
                My.Settings.Def_Use_Card_Cloud_Sensor = True
            End If
            If getBit(CType(events, Long), 2) = CheckState.Checked Then
                My.Settings.Def_Use_Card_NoPower_Sensor = True
            End If
            If getBit(CType(events, Long), 3) = CheckState.Checked Then
                My.Settings.Def_Use_Low_Shutter_Battery_Treshold = True
            End If
            If getBit(CType(events, Long), 4) = CheckState.Checked Then
                My.Settings.Def_Use_Card_PCLink_Sensor = True
            End If
            If getBit(CType(events, Long), 5) = CheckState.Checked Then
                My.Settings.Def_Use_Card_FreeInput_Sensor = True
            End If
            If getBit(CType(events, Long), 6) = CheckState.Checked Then
                My.Settings.Def_Use_Low_Dome_Battery_Treshold = True
            End If

            Return events
        End Get

        Set(ByVal Value As Integer)

            'convert
            Dim ewent As Integer = 0

            ' The mask is built from the seven Def_Use_* settings, whatever Value is passed. Rain
            ' on plus low dome battery on gives 1 + 64 = 65.
            If My.Settings.Def_Use_Card_Rain_Sensor Then
                ewent += 1
            End If
            If My.Settings.Def_Use_Card_Cloud_Sensor Then
                ewent += 2
            End If
            If My.Settings.Def_Use_Card_NoPower_Sensor Then
                ewent += 4
            End If
            If My.Settings.Def_Use_Low_Shutter_Battery_Treshold Then
                ewent += 8
            End If
            If My.Settings.Def_Use_Card_PCLink_Sensor Then
                ewent += 16
            End If
            If My.Settings.Def_Use_Card_FreeInput_Sensor Then
                ewent += 32
            End If
            If My.Settings.Def_Use_Low_Dome_Battery_Treshold Then
                ewent += 64
            End If

            Card.SetAutoCloseEvents(CardHandler, CType(ewent, UInt32), myDome.CardError.ErrorNum)

        End Set

    End Property

    Public Property Shutter_Power_OnlyAtHomePosition()

        Get
            Dim delta As Integer

            ' The card has no read for this mode, so the getter gives what CardOpen wrote from the
            ' settings.
            delta = CType(IIf(My.Settings.Def_Shutter_Powered_By_Cable, 0, 1), Integer)
            Return delta
        End Get

        Set(value)
            Dim delta As Integer

            ' Any value that CBool reads as true sends 1, otherwise 0. CardOpen passes 1 when the
            ' shutter is not cable-powered.
            delta = CType(IIf(CBool(value), 1, 0), Integer)
            Card.PowerOnlyAtHome(CardHandler, CType(delta, Byte), myDome.CardError.ErrorNum)

        End Set
    End Property

    Public Property SavePosition() As Boolean

        Get
            Return mSavePosition
        End Get

        Set(ByVal Value As Boolean)

            ' Position saving is switched on the card only when the reported firmware version
            ' compares greater than myDome.mNewFirmvareVersion. Otherwise neither the card nor
            ' mSavePosition changes.
            If CardVersionFirmware > myDome.mNewFirmvareVersion Then
                If Value = True Then
                    Card.EPOSSAVE(CardHandler, myDome.CardError.ErrorNum)
                    mSavePosition = True
                Else
                    Card.DPOSSAVE(CardHandler, myDome.CardError.ErrorNum)
                    mSavePosition = False
                End If
            End If

        End Set
    End Property

    Public ReadOnly Property CardRotateCounter_Read() As Long
        '*******************************************************************************
        ' Dzwrocenie licznika koibran ze sterownika (dome walking counter)
        '*******************************************************************************

        Get
            Dim rotateCounter As Long

            rotateCounter = Card.ReadCounterExt(CardHandler, myDome.CardError.ErrorNum)

            ' On success the fresh reading is returned but not stored. On error the stored
            ' m_CardRotateCounter comes back after a pause.
            If myDome.CardError.ErrorNum = myDome.NO_ERROR Then
                Return rotateCounter
            Else
                Dome_TopLevel_Command.Pause_Soft(100)
                Return m_CardRotateCounter
            End If

        End Get
    End Property

    Public ReadOnly Property CardRotateCounter_Get() As Long

        Get
            ' Returns the stored value without calling the card.
            Return m_CardRotateCounter
        End Get

    End Property

    Public Sub CardRotateCounter_Reset()
        '*******************************************************************************
        ' Set 0 to rotation counter
        '*******************************************************************************
        Card.ResetCounterExt(CardHandler, myDome.CardError.ErrorNum)
    End Sub

    Public ReadOnly Property ErrorNumStr() As String

        Get
            ' Both error properties pass through the library's own error values, which are
            ' separate from myDome.CardError.ErrorNum.
            Return Card.ErrorNum
        End Get
    End Property

    Public ReadOnly Property ErrorInfo()

        Get
            Return Card.ErrorInfo
        End Get
    End Property

    Public Property PowerOnOff() As CheckState

        Get
            Dim bValue As Byte

            bValue = Card.GetPowerState(CardHandler, myDome.CardError.ErrorNum)

            ' The mapping is inverted: a card value of 1 reads as Unchecked and 0 as Checked. Any
            ' other byte gives the enum default, Unchecked.
            Select Case bValue
                Case 1
                    Return CheckState.Unchecked
                Case 0
                    Return CheckState.Checked
                Case Else
                    Dim unknownState As CheckState

                    Return unknownState
            End Select

        End Get

        Set(value As CheckState)

            ' Checked leaves standby and Unchecked enters it, matching the inverted getter.
            ' Indeterminate sends nothing.
            Select Case value
                Case CheckState.Checked
                    Card.StandByOff(CardHandler, myDome.CardError.ErrorNum)
                Case CheckState.Unchecked
                    Card.StandByOn(CardHandler, myDome.CardError.ErrorNum)
            End Select
        End Set

    End Property

    Public ReadOnly Property Multimeter_LinkStrength()
        Get
            Dim strength As Byte

            ' Each multimeter property makes a fresh card call on every read and returns it as
            ' Object, since no return type is declared.
            strength = Card.ReadLinkStrength(CardHandler, myDome.CardError.ErrorNum)
            Return strength
        End Get
    End Property

    Public ReadOnly Property Multimeter_Temperature_In()

        Get
            Dim temperature As Single

            ' Temperatures get a per-sensor offset from settings added. An offset of -1.5 turns a
            ' reading of 20.0 into 18.5. Humidity and pressure are returned raw.
            temperature = Card.ReadTempIn(CardHandler, myDome.CardError.ErrorNum)

            Return (temperature + My.Settings.Def_Temp_Offset_In)

        End Get
    End Property

    Public ReadOnly Property Multimeter_Temperature_Out()
        Get
            Dim temperature As Single

            temperature = Card.ReadTempOut(CardHandler, myDome.CardError.ErrorNum)

            Return (temperature + My.Settings.Def_Temp_Offset_Out)

        End Get
    End Property

    Public ReadOnly Property Multimeter_Temperature_HumiditySensor()
        Get
            Dim temperature As Single

            temperature = Card.READTEMPHUM(CardHandler, myDome.CardError.ErrorNum)

            Return (temperature + My.Settings.Def_Temp_Offset_Humidity)

        End Get
    End Property

    Public ReadOnly Property Multimeter_Humidity()
        Get
            Dim humidity As Single

            humidity = Card.READHUM(CardHandler, myDome.CardError.ErrorNum)

            Return humidity

        End Get
    End Property

    Public ReadOnly Property Multimeter_Preassure()
        Get
            Dim pressure As Single

            pressure = Card.ReadPressure(CardHandler, myDome.CardError.ErrorNum)

            Return pressure

        End Get
    End Property

    Public ReadOnly Property Multimeter_PowerSource12V_Internal_Main()
        Get
            Dim voltage As Single

            ' The main readings use the ReadMainAnalog calls and the shutter readings use
            ' READANALOG. Analog 2 feeds the internal 12V properties and analog 1 feeds the
            ' battery properties.
            voltage = Card.ReadMainAnalog2(CardHandler, myDome.CardError.ErrorNum)

            Return voltage

        End Get
    End Property

    Public ReadOnly Property Multimeter_PowerSource12V_Internal_Shutter()
        Get
            Dim voltage As Single

            voltage = Card.READANALOG2(CardHandler, myDome.CardError.ErrorNum)

            Return voltage

        End Get
    End Property

    Public ReadOnly Property Multimeter_PowerSource12V_Battery_Main()
        Get
            Dim voltage As Single

            voltage = Card.ReadMainAnalog1(CardHandler, myDome.CardError.ErrorNum)

            Return voltage

        End Get
    End Property

    Public ReadOnly Property Multimeter_PowerSource12V_Battery_Shutter()
        Get
            Dim voltage As Single

            voltage = Card.READANALOG1(CardHandler, myDome.CardError.ErrorNum)

            Return voltage

        End Get
    End Property

    Public ReadOnly Property Input_PowerFailure() As CheckState
        '1-fail 12V
        Get
            Dim powerState As Boolean
            Dim stateValue As Integer

            ' Each read refreshes m_PowerFailure: false maps to Unchecked and true to Checked.
            ' That stored value is what Inp12 copies into the cache on the next CardState_Current.
            powerState = Card.READ230(CardHandler, myDome.CardError.ErrorNum)
            stateValue = CType(powerState, Int32)

            If stateValue = 0 Then
                m_PowerFailure = CheckState.Unchecked
            Else
                m_PowerFailure = CheckState.Checked
            End If

            Return CType(m_PowerFailure, CheckState)

        End Get
    End Property

    Public ReadOnly Property Input_ObservatorySafe() As CheckState
        '1-sensor closed
        Get
            ' These sensor getters read the mInp cache, so they reflect the card only as of the
            ' last CardState_Current, after InpRole remapping.
            Return Inp(CardIo.TInpRole.ObservatorySafe)
        End Get
    End Property

    Public ReadOnly Property Input_RainSensor() As CheckState
        '1-sensor closed
        Get
            Return Inp(CardIo.TInpRole.RainSensor)
        End Get
    End Property

    Public ReadOnly Property Input_CloudSensor() As CheckState
        '1-sensor closed
        Get
            Return Inp(CardIo.TInpRole.CloudSensor)
        End Get
    End Property

    Public ReadOnly Property Input_ScopeAtHomeSensor() As CheckState
        '1-sensor closed
        Get
            Return Inp(CardIo.TInpRole.ScopeAthome)
        End Get
    End Property

    Public ReadOnly Property Input_FreeInputSensor() As CheckState
        '1-sensor closed
        Get
            Return Inp(CardIo.TInpRole.FreeInput)
        End Get
    End Property

    Public Property Low_Battery_Treshold_Shutter() As Single

        Get
            Dim delta As Single

            ' Both thresholds are read from and written to the card directly on each access.
            ' Nothing is cached here.
            delta = Card.GetLowVoltageRotary(CardHandler, myDome.CardError.ErrorNum)
            Return delta

        End Get

        Set(value As Single)
            Card.SetLowVoltageRotary(CardHandler, value, myDome.CardError.ErrorNum)

        End Set
    End Property

    Public Property Low_Battery_Treshold_Dome() As Single

        Get
            Dim delta As Single

            delta = Card.GetLowVoltageMain(CardHandler, myDome.CardError.ErrorNum)
            Return delta

        End Get

        Set(value As Single)
            Card.SetLowVoltageMain(CardHandler, value, myDome.CardError.ErrorNum)

        End Set
    End Property

    ''' <summary>
    ''' With an encoder, the card's rotary counter is the position. Without one, the position is
    ''' counted in calls: each read while opening adds 1 and each read while closing subtracts 1, so
    ''' the scale depends on how often the getter is polled.
    ''' </summary>
    Public Property Shutter_1_Counter() As Long

        Get

            'encoder on pc
            If My.Settings.Def_Shutter_1_Have_Encoder Then

                m_shutter_1_counter = Card.ReadRotaryCounter1(CardHandler, myDome.CardError.ErrorNum)

            Else

                If Shutter_1_State = CardIo.TShutterState.ShutterIsOpening Then
                    m_shutter_1_counter += 1
                End If

                If Shutter_1_State = CardIo.TShutterState.ShutterIsClosing Then
                    m_shutter_1_counter -= 1
                End If
            End If

            ' The recorded maximum only grows. A count of 120 against a max of 100 raises the max
            ' to 120, and the new max is also written into My.Settings.
            If m_shutter_1_counter > m_shutter_1_Counter_MaxValue Then
                'set it
                m_shutter_1_Counter_MaxValue = m_shutter_1_counter
                My.Settings.Def_Shutter_1_Counter_MaxValue = m_shutter_1_Counter_MaxValue
            End If

            ' A closed shutter pins the count to 0 and resets the card's rotary counter, so both
            ' sources restart from zero.
            If Shutter_1_State = CardIo.TShutterState.ShutterIsClose Then
                m_shutter_1_counter = 0

                Card.ResetRotaryCounter1(CardHandler, myDome.CardError.ErrorNum)

            End If

            ' An open shutter pins the count to the maximum, so the degrees reading shows full
            ' opening there.
            If Shutter_1_State = CardIo.TShutterState.ShutterIsOpen Then
                m_shutter_1_counter = m_shutter_1_Counter_MaxValue

            End If

            Return m_shutter_1_counter
        End Get

        Set(value As Long)
            ' Assigning 0 also resets the card's rotary counter. Other values change only the
            ' stored count.
            m_shutter_1_counter = value

            If value = 0 Then
                Card.ResetRotaryCounter1(CardHandler, myDome.CardError.ErrorNum)
            End If

        End Set

    End Property

    ''' <summary>
    ''' Same scheme as Shutter_1_Counter, using the shutter-2 encoder setting, states and rotary
    ''' counter.
    ''' </summary>
    Public Property Shutter_2_Counter() As Long

        Get

            'encoder on pc
            If My.Settings.Def_Shutter_2_Have_Encoder Then

                m_shutter_2_counter = Card.ReadRotaryCounter2(CardHandler, myDome.CardError.ErrorNum)

            Else

                If Shutter_2_State = CardIo.TShutterState.ShutterIsOpening Then
                    m_shutter_2_counter += 1
                End If

                If Shutter_2_State = CardIo.TShutterState.ShutterIsClosing Then
                    m_shutter_2_counter -= 1
                End If
            End If

            If m_shutter_2_counter > m_shutter_2_Counter_MaxValue Then
                'set it
                m_shutter_2_Counter_MaxValue = m_shutter_2_counter
                My.Settings.Def_Shutter_2_Counter_MaxValue = m_shutter_2_Counter_MaxValue
            End If

            If Shutter_2_State = CardIo.TShutterState.ShutterIsClose Then
                m_shutter_2_counter = 0

                Card.ResetRotaryCounter2(CardHandler, myDome.CardError.ErrorNum)

            End If

            If Shutter_2_State = CardIo.TShutterState.ShutterIsOpen Then
                m_shutter_2_counter = m_shutter_2_Counter_MaxValue

            End If

            Return m_shutter_2_counter
        End Get

        Set(value As Long)
            m_shutter_2_counter = value

            If value = 0 Then
                Card.ResetRotaryCounter2(CardHandler, myDome.CardError.ErrorNum)
            End If

        End Set

    End Property

    ''' <summary>
    ''' Returns the stored count with no card call and no state update.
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

    Public Property Shutter_1_Counter_MaxValue() As Long
        Get
            Return m_shutter_1_Counter_MaxValue
        End Get
        Set(ByVal value As Long)
            ' Zero is replaced by 1, so the maximum set here never leads to a division by zero in
            ' the degrees properties.
            If value = 0 Then
                value = 1
            End If
            m_shutter_1_Counter_MaxValue = value
        End Set
    End Property

    Public Property Shutter_2_Counter_MaxValue() As Long
        Get
            Return m_shutter_2_Counter_MaxValue
        End Get
        Set(ByVal value As Long)
            If value = 0 Then
                value = 1
            End If
            m_shutter_2_Counter_MaxValue = value
        End Set
    End Property

    Public ReadOnly Property Shutter_1_Degrees_Position() As Double
        Get
            Dim deg As Double

            ' The zero guard covers the value loaded from settings at construction, which does not
            ' pass through the setter.
            If m_shutter_1_Counter_MaxValue = 0 Then
                Return 0
            End If

            ' Scales the stored count to the opening angle: a max angle of 90, count 50 and max
            ' 100 give 90 * 0.5 = 45 degrees. A count above the max gives more than the max angle.
            deg = m_shutter_1_MaxOpening_Degree * (CDbl(m_shutter_1_counter) / CDbl(m_shutter_1_Counter_MaxValue))
            Return deg
        End Get
    End Property

    Public ReadOnly Property Shutter_2_Degrees_Position() As Double
        Get
            Dim deg As Double

            If m_shutter_2_Counter_MaxValue = 0 Then
                Return 0
            End If

            deg = m_shutter_2_MaxOpening_Degree * (CDbl(m_shutter_2_counter) / CDbl(m_shutter_2_Counter_MaxValue))
            Return deg
        End Get
    End Property

    ''' <summary>
    ''' Relay numbers used by the thermostat settings on the card. These differ from the OutRole
    ''' channel numbers, so they are only used through the two conversion functions below.
    ''' </summary>
    Enum Relays_Number_For_Thermostate As Byte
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

    Public Function Thermostate_RelayName_To_RelayNumber(ByVal RelayName) As Byte
        Dim relayNumber As Byte

        relayNumber = Relays_Number_For_Thermostate.none 'brak

        ' The name is upper-cased first, so matching is case-insensitive. Any name not listed,
        ' including "NONE", gives 0.
        Select Case RelayName.ToUpper
            Case "TELESCOPE"
                relayNumber = Relays_Number_For_Thermostate.r_scope

            Case "CCD"
                relayNumber = Relays_Number_For_Thermostate.r_ccd

            Case "LIGHT"
                relayNumber = Relays_Number_For_Thermostate.r_light

            Case "FAN"
                relayNumber = Relays_Number_For_Thermostate.r_fan

            Case "REL1"
                relayNumber = Relays_Number_For_Thermostate.r_1

            Case "REL2"
                relayNumber = Relays_Number_For_Thermostate.r_2

            Case "REL3"
                relayNumber = Relays_Number_For_Thermostate.r_3

            Case "REL4"
                relayNumber = Relays_Number_For_Thermostate.r_4

            Case "REL_SHUTTER_1_OPEN"
                relayNumber = Relays_Number_For_Thermostate.r_open1

            Case "REL_SHUTTER_1_CLOSE"
                relayNumber = Relays_Number_For_Thermostate.r_close1

            Case "REL_SHUTTER_2_OPEN"
                relayNumber = Relays_Number_For_Thermostate.r_open2

            Case "REL_SHUTTER_2_CLOSE"
                relayNumber = Relays_Number_For_Thermostate.r_close2

        End Select

        Return relayNumber

    End Function

    Public Function Thermostate_RelayNumber_To_RelayName(ByVal ThermostateNumber) As String
        Dim relayName As String

        relayName = "NONE"

        ' The reverse mapping. A number with no case gives "NONE", which the forward function maps
        ' back to 0.
        Select Case ThermostateNumber

            Case Relays_Number_For_Thermostate.r_scope
                relayName = "TELESCOPE"

            Case Relays_Number_For_Thermostate.r_ccd
                relayName = "CCD"

            Case Relays_Number_For_Thermostate.r_light
                relayName = "LIGHT"

            Case Relays_Number_For_Thermostate.r_fan
                relayName = "FAN"

            Case Relays_Number_For_Thermostate.r_1
                relayName = "REL1"

            Case Relays_Number_For_Thermostate.r_2
                relayName = "REL2"

            Case Relays_Number_For_Thermostate.r_3
                relayName = "REL3"

            Case Relays_Number_For_Thermostate.r_4
                relayName = "REL4"

            Case Relays_Number_For_Thermostate.r_open1
                relayName = "REL_SHUTTER_1_OPEN"

            Case Relays_Number_For_Thermostate.r_close1
                relayName = "REL_SHUTTER_1_CLOSE"

            Case Relays_Number_For_Thermostate.r_open2
                relayName = "REL_SHUTTER_2_OPEN"

            Case Relays_Number_For_Thermostate.r_close2
                relayName = "REL_SHUTTER_2_CLOSE"

        End Select

        Return relayName

    End Function

    Public Function Thermostate_Mode_To_HeatingMode(ByVal mode) As String
        Dim modeName As String
        modeName = "None"

        ' Mode 1 is "Lower" and 2 is "Biger". Anything else gives "None", which
        ' Thermostate_HeatingMode_To_Mode turns back into 0.
        Select Case mode
            Case 1
                modeName = "Lower"

            Case 2
                modeName = "Biger"
        End Select

        Return modeName

    End Function

    Public Function Thermostate_HeatingMode_To_Mode(ByVal CstrMode) As Byte
        Dim modeNumber As Byte

        modeNumber = 0
        ' Matching here is case-sensitive, unlike the relay names, so "lower" gives 0.
        Select Case CstrMode
            Case "Lower"    '(<)  Mniejsze
                modeNumber = 1

            Case "Biger"    ' (>)    Wieksze
                modeNumber = 2
        End Select

        Return modeNumber


    End Function

    ''' <summary>
    ''' Overwrites the thermostat settings with the card's values for all three thermostats:
    ''' threshold, two relays, mode and hysteresis. CardOpen calls this, so local edits are replaced
    ''' on each open unless Thermostats_Set_Settings_In_Card ran first.
    ''' </summary>
    Public Sub Thermostats_Get_Settings_From_Card()


        'read it from card
        My.Settings.Def_Temp_In_Treshold = Card.GetTherm1Val(CardHandler, myDome.CardError.ErrorNum)
        My.Settings.Def_Temp_Out_Treshold = Card.GetTherm2Val(CardHandler, myDome.CardError.ErrorNum)
        My.Settings.Def_Temp_Hum_Treshold = Card.GetTherm3Val(CardHandler, myDome.CardError.ErrorNum)

        My.Settings.Def_Temp_In_ActiveRelay1 = Thermostate_RelayNumber_To_RelayName(Card.GetTherm1out1(CardHandler, myDome.CardError.ErrorNum))
        My.Settings.Def_Temp_Out_ActiveRelay1 = Thermostate_RelayNumber_To_RelayName(Card.GetTherm2out1(CardHandler, myDome.CardError.ErrorNum))
        My.Settings.Def_Temp_Hum_ActiveRelay1 = Thermostate_RelayNumber_To_RelayName(Card.GetTherm3out1(CardHandler, myDome.CardError.ErrorNum))

        My.Settings.Def_Temp_In_ActiveRelay2 = Thermostate_RelayNumber_To_RelayName(Card.GetTherm1out2(CardHandler, myDome.CardError.ErrorNum))
        My.Settings.Def_Temp_Out_ActiveRelay2 = Thermostate_RelayNumber_To_RelayName(Card.GetTherm2out2(CardHandler, myDome.CardError.ErrorNum))
        My.Settings.Def_Temp_Hum_ActiveRelay2 = Thermostate_RelayNumber_To_RelayName(Card.GetTherm3out2(CardHandler, myDome.CardError.ErrorNum))

        My.Settings.Def_Temp_In_Active_If_Biger_Lower = Thermostate_Mode_To_HeatingMode(Card.GetTherm1mode(CardHandler, myDome.CardError.ErrorNum))
        My.Settings.Def_Temp_Out_Active_If_Biger_Lower = Thermostate_Mode_To_HeatingMode(Card.GetTherm2mode(CardHandler, myDome.CardError.ErrorNum))
        My.Settings.Def_Temp_Hum_Active_If_Biger_Lower = Thermostate_Mode_To_HeatingMode(Card.GetTherm3mode(CardHandler, myDome.CardError.ErrorNum))

        My.Settings.Def_Temp_In_Hist = Card.GetTherm1Hist(CardHandler, myDome.CardError.ErrorNum)
        My.Settings.Def_Temp_Out_Hist = Card.GetTherm2Hist(CardHandler, myDome.CardError.ErrorNum)
        My.Settings.Def_Temp_Hum_Hist = Card.GetTherm3Hist(CardHandler, myDome.CardError.ErrorNum)

    End Sub

    ''' <summary>
    ''' Writes the same fifteen values from settings to the card. Relay names and modes pass through
    ''' the name-to-number functions, so an unrecognised text is sent as 0.
    ''' </summary>
    Public Sub Thermostats_Set_Settings_In_Card()

        'write it to card
        Card.SetTherm1Val(CardHandler,
                          CType(My.Settings.Def_Temp_In_Treshold, Single), myDome.CardError.ErrorNum)
        Card.SetTherm2Val(CardHandler,
                          CType(My.Settings.Def_Temp_Out_Treshold, Single), myDome.CardError.ErrorNum)
        Card.SetTherm3Val(CardHandler,
                          CType(My.Settings.Def_Temp_Hum_Treshold, Single), myDome.CardError.ErrorNum)

        Card.SetTherm1out1(CardHandler,
                          Thermostate_RelayName_To_RelayNumber(My.Settings.Def_Temp_In_ActiveRelay1), myDome.CardError.ErrorNum)
        Card.SetTherm2out1(CardHandler,
                          Thermostate_RelayName_To_RelayNumber(My.Settings.Def_Temp_Out_ActiveRelay1), myDome.CardError.ErrorNum)
        Card.SetTherm3out1(CardHandler,
                          Thermostate_RelayName_To_RelayNumber(My.Settings.Def_Temp_Hum_ActiveRelay1), myDome.CardError.ErrorNum)

        Card.SetTherm1out2(CardHandler,
                        Thermostate_RelayName_To_RelayNumber(My.Settings.Def_Temp_In_ActiveRelay2), myDome.CardError.ErrorNum)
        Card.SetTherm2out2(CardHandler,
                          Thermostate_RelayName_To_RelayNumber(My.Settings.Def_Temp_Out_ActiveRelay2), myDome.CardError.ErrorNum)
        Card.SetTherm3out2(CardHandler,
                          Thermostate_RelayName_To_RelayNumber(My.Settings.Def_Temp_Hum_ActiveRelay2), myDome.CardError.ErrorNum)

        Card.SetTherm1mode(CardHandler,
                      Thermostate_HeatingMode_To_Mode(My.Settings.Def_Temp_In_Active_If_Biger_Lower), myDome.CardError.ErrorNum)
        Card.SetTherm2mode(CardHandler,
                      Thermostate_HeatingMode_To_Mode(My.Settings.Def_Temp_Out_Active_If_Biger_Lower), myDome.CardError.ErrorNum)
        Card.SetTherm3mode(CardHandler,
                      Thermostate_HeatingMode_To_Mode(My.Settings.Def_Temp_Hum_Active_If_Biger_Lower), myDome.CardError.ErrorNum)

        Card.SetTherm1Hist(CardHandler, CType(My.Settings.Def_Temp_In_Hist, Single), myDome.CardError.ErrorNum)
        Card.SetTherm2Hist(CardHandler, CType(My.Settings.Def_Temp_Out_Hist, Single), myDome.CardError.ErrorNum)
        Card.SetTherm3Hist(CardHandler, CType(My.Settings.Def_Temp_Hum_Hist, Single), myDome.CardError.ErrorNum)

    End Sub


    Public Sub SafeCommunication_Start()

    End Sub

    Public Sub SafeCommunication_Stop()

    End Sub


End Class
