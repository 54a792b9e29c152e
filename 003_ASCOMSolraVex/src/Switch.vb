' Exposes fourteen dome relays as an ASCOM ISwitchV2 device for the local server, with switch ids
' 0 to 13 mapped onto relay enum values. The constructor gets the dome driver through COM. Setup,
' Action and Command calls are forwarded to that dome object, while relay reads and writes go
' through Relay_Get_State and Relay_Set_State. The Connected flag is kept here and is set only
' after a profile-registration check and a card check pass. Writes are on/off only: SetSwitchValue
' rounds to SetSwitch, which then polls the relay until it reports the requested state.
Option Strict On
Option Explicit On
Option Infer Off

Imports System.Collections
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports ASCOM
Imports ASCOM.Astrometry
Imports ASCOM.Astrometry.AstroUtils
Imports ASCOM.Utilities
Imports ASCOM.DeviceInterface


<Guid("53dbfb5e-37c7-4dae-a88d-77cfb5348be7")>
<ProgId("ASCOM.SolraVex.DomeLS.Switch")>
<ServedClassName("SolraVex Local Server Switch")>
<ClassInterface(ClassInterfaceType.None)>
Public Class Switch
    Inherits LocalServer.ASCOM.SolraVex.ReferenceCountedObjectBase
    Implements ISwitchV2

    ''' <summary>
    ''' Dome driver object assigned in New; SetupDialog, Action and the three Command methods all
    ''' call through it.
    ''' </summary>
    Private Class_Ascom_Dome As Dome
    ''' <summary>
    ''' List returned by SupportedActions; nothing in this class adds to it, so clients receive an
    ''' empty list.
    ''' </summary>
    Private m_SupportedAction As ArrayList = New ArrayList
    ''' <summary>
    ''' Changed only by the Connected setter.
    ''' </summary>
    Private mSwitchConnected As Boolean = False       ' Connected state



#Region "Support Code"
    '
    ' Place to put in functions needed for support this driver
    '
    Private Sub SupportedActions_Set()

    End Sub

    ''' <summary>
    ''' Relay enum values sit one above the ASCOM id, e.g. id 0 gives relay value 1 and id 13 gives
    ''' 14; callers range-check id before calling.
    ''' </summary>
    Private Function IdToRelay(ByVal id As Short) As Dome_TopLevel_Command.Relays
        Return CType(id + 1, Dome_TopLevel_Command.Relays)
    End Function

#End Region

    Sub New()
        Me.SupportedActions_Set()
        ' Gets the dome driver through COM by its ProgId and casts it to Dome; the cast throws if
        ' the returned object is of another type.
        Me.Class_Ascom_Dome = CType(GetObject("", "ASCOM.SolraVex.DomeLS"), ASCOM.SolraVex.Dome)
    End Sub

#Region "Core Ascom IDome implementation"

    Public Sub Dispose() Implements ISwitchV2.Dispose
    End Sub

    Public Sub SetupDialog() Implements ISwitchV2.SetupDialog

        Me.Class_Ascom_Dome.SetupDialog()

    End Sub

#Region "Un-implemented ISwitchV2 interface methods"

    Public Function Action(ByVal ActionName As String, ByVal ActionParameters As String) As String Implements ISwitchV2.Action


        ' Only the action name reaches the dome command processor; ActionParameters is not passed,
        ' and the caller always receives an empty string.
        Call Me.Class_Ascom_Dome.ASCOM_Command_Procesor(ActionName)

        Dim rResponce As String = ""

        Return rResponce

    End Function
    Public Function CanWrite(ByVal id As Short) As Boolean Implements ISwitchV2.CanWrite

        ' Valid ids are 0 to MaxSwitch-1, i.e. 0 to 13; every valid id reports writable.
        If id < 0 Or id > Me.MaxSwitch - 1 Then Throw New InvalidValueException()

        Return True
    End Function

    ''' <summary>
    ''' Command and Raw are passed unchanged to the dome driver, and any result or exception comes
    ''' from there.
    ''' </summary>
    Public Sub CommandBlind(ByVal Command As String, Optional ByVal Raw As Boolean = False) Implements ISwitchV2.CommandBlind


        Me.Class_Ascom_Dome.CommandBlind(Command, Raw)

    End Sub

    Public Function CommandBool(ByVal Command As String, Optional ByVal Raw As Boolean = False) As Boolean Implements ISwitchV2.CommandBool


        Return Me.Class_Ascom_Dome.CommandBool(Command, Raw)
    End Function
    Public Function CommandString(ByVal Command As String, Optional ByVal Raw As Boolean = False) As String Implements ISwitchV2.CommandString

        Return Me.Class_Ascom_Dome.CommandString(Command, Raw)

    End Function
#End Region

#Region "Properties"
    Public Property Connected() As Boolean Implements ISwitchV2.Connected
        Get
            myDome.log.AddToASCOMLog("GET", "Connected", mSwitchConnected.ToString)
            Return mSwitchConnected
        End Get
        Set(value As Boolean)
            myDome.log.AddToASCOMLog("SET", "Connected", value.ToString)

            If value Then
                ' Setting True while already connected returns at once, without repeating the
                ' profile or card checks.
                If mSwitchConnected Then Return

                ' With no registered profile, the setup dialog opens and the flag stays False; the
                ' client has to set Connected again after setup.
                If Not myDome.AscomProfileIsRegistered Then
                    SetupDialog()
                    Exit Property
                End If

                ' The flag becomes True only when the card check succeeds; on failure it stays
                ' False and no exception is raised.
                If MiveViaUSB_cardExists_Top(myDome.card) Then

                    mSwitchConnected = True
                Else
                    Exit Property
                End If
            Else
                ' Setting False while already disconnected returns without the pause.
                If Not mSwitchConnected Then Exit Property
                ' When the main form exists, disconnecting takes effect after a 500 ms pause.
                ' Otherwise it takes effect immediately.
                If Not myDome.MiveViaMainForm Is Nothing Then
                    Pause_Soft(500)
                End If
                mSwitchConnected = False
            End If


        End Set
    End Property


    Public ReadOnly Property Description() As String Implements ISwitchV2.Description
        Get
            ' The logged text differs from the returned description.
            myDome.log.AddToASCOMLog("GET", "Description", "MiveViaUSBSwitch")
            Dim s_name As String = "MiveVia Switch Driver LS"
            Return s_name

        End Get

    End Property

    Public ReadOnly Property DriverInfo() As String Implements ISwitchV2.DriverInfo
        Get
            myDome.log.AddToASCOMLog("GET", "DriverInfo", "MiveViaUSBSwitch")
            ' Built from a fixed prefix plus the dome's version number; DriverVersion returns that
            ' same number alone.
            Dim s_driverInfo As String = "MiveVia USB Card Driver ver:" + myDome.getVersionNumber()
            Return s_driverInfo

        End Get
    End Property

    Public ReadOnly Property DriverVersion() As String Implements ISwitchV2.DriverVersion
        Get
            myDome.log.AddToASCOMLog("GET", "DriverVersion", "MiveViaUSBSwitch")

            Dim version As String = myDome.getVersionNumber
            Return version
        End Get
    End Property

    Public ReadOnly Property InterfaceVersion() As Short Implements ISwitchV2.InterfaceVersion
        Get
            myDome.log.AddToASCOMLog("GET", "InterfaceVersion=2", "MiveViaUSBSwitch")
            ' Matches the ISwitchV2 interface that this class implements.
            Return CShort(2)
        End Get
    End Property

    Public ReadOnly Property Name As String Implements ISwitchV2.Name
        Get
            myDome.log.AddToASCOMLog("GET", "Name", "MiveViaUSBSwitch")
            Return "MiveViaUSBSwitch"
        End Get
    End Property


    Public ReadOnly Property SupportedActions() As System.Collections.ArrayList Implements ISwitchV2.SupportedActions
        Get
            myDome.log.AddToASCOMLog("GET", "SupportedActions", "MiveViaUSBSwitch")
            Return m_SupportedAction
        End Get
    End Property
#End Region


#End Region

#Region "ISwitchV2 implementation"

    Public ReadOnly Property MaxSwitch() As Short Implements ISwitchV2.MaxSwitch
        Get
            myDome.log.AddToASCOMLog("GET", "MaxSwitch", CStr(14))
            ' Every range check here derives from this count, so changing it also requires
            ' matching Relays values and SetSwitchName cases.
            Return 14
        End Get
    End Property

    Public Function GetSwitchName(ByVal id As Short) As String Implements ISwitchV2.GetSwitchName
        ' Name and description both come from Relay_To_Name, so both return the same text for a
        ' given id.
        If id < 0 Or id > Me.MaxSwitch - 1 Then Throw New InvalidValueException()
        myDome.log.AddToASCOMLog("GET", "GetSwitchName", Dome_TopLevel_Command.Relay_To_Name(Me.IdToRelay(id)))
        Return Relay_To_Name(IdToRelay(id))
    End Function

    Public Function GetSwitchDescription(ByVal id As Short) As String Implements ISwitchV2.GetSwitchDescription
        If id < 0 Or id > Me.MaxSwitch - 1 Then Throw New InvalidValueException()
        myDome.log.AddToASCOMLog("GET", "GetSwitchDescription", Dome_TopLevel_Command.Relay_To_Name(Me.IdToRelay(id)))
        Return Relay_To_Name(IdToRelay(id))
    End Function

    Public Function GetSwitch(ByVal id As Short) As Boolean Implements ISwitchV2.GetSwitch
        If id < 0 Or id > Me.MaxSwitch - 1 Then Throw New InvalidValueException()
        myDome.log.AddToASCOMLog("GET", "GetSwitch", Dome_TopLevel_Command.Relay_To_Name(Me.IdToRelay(id)))
        ' Checked maps to True and Unchecked to False; an Indeterminate relay is reported as
        ' InvalidOperationException instead of a value.
        Select Case Relay_Get_State(IdToRelay(id))
            Case CheckState.Checked : Return True
            Case CheckState.Unchecked : Return False
            Case CheckState.Indeterminate : Throw New InvalidOperationException()
        End Select
    End Function

    Public Function GetSwitchValue(ByVal id As Short) As Double Implements ISwitchV2.GetSwitchValue
        If id < 0 Or id > Me.MaxSwitch - 1 Then Throw New InvalidValueException()
        myDome.log.AddToASCOMLog("GET", "GetSwitchValue", Dome_TopLevel_Command.Relay_To_Name(Me.IdToRelay(id)))
        ' Same state mapping as GetSwitch, expressed as 1.0 and 0.0.
        Select Case Relay_Get_State(IdToRelay(id))
            Case CheckState.Checked : Return 1.0
            Case CheckState.Unchecked : Return 0.0
            Case CheckState.Indeterminate : Throw New InvalidOperationException()
        End Select
    End Function

    ''' <summary>
    ''' Every switch is binary: range 0 to 1 with step 1. SetSwitchValue uses this range and
    ''' MinSwitchValue for its value check.
    ''' </summary>
    Public Function MaxSwitchValue(ByVal id As Short) As Double Implements ISwitchV2.MaxSwitchValue
        If id < 0 Or id > Me.MaxSwitch - 1 Then Throw New InvalidValueException()
        Return 1.0
    End Function

    Public Function MinSwitchValue(ByVal id As Short) As Double Implements ISwitchV2.MinSwitchValue
        If id < 0 Or id > Me.MaxSwitch - 1 Then Throw New InvalidValueException()
        Return 0.0
    End Function

    Public Function SwitchStep(ByVal id As Short) As Double Implements ISwitchV2.SwitchStep
        If id < 0 Or id > Me.MaxSwitch - 1 Then Throw New InvalidValueException()
        Return 1.0
    End Function

    Public Sub SetSwitch(ByVal id As Short, ByVal state As Boolean) Implements ISwitchV2.SetSwitch
        If id < 0 Or id > Me.MaxSwitch - 1 Then Throw New InvalidValueException()
        ' CheckState.Unchecked is 0 and Checked is 1, so False gives Unchecked and True gives
        ' Checked.
        Dim newState As CheckState = CType(If(state, 1, 0), CheckState)
        Relay_Set_State(IdToRelay(id), newState, "")
        ' Blocks until the relay reads back the requested state or the poll limit is reached.
        WaitForSwithState(id, state)

    End Sub

    Public Sub SetSwitchValue(ByVal id As Short, ByVal value As Double) Implements ISwitchV2.SetSwitchValue
        If id < 0 Or id > Me.MaxSwitch - 1 Then Throw New InvalidValueException("SetSwitchValue - Bad switch id")
        ' Values below 0 or above 1 are rejected before any relay is touched.
        If value < Me.MinSwitchValue(id) Or value > Me.MaxSwitchValue(id) _
        Then Throw New InvalidValueException("SetSwitchValue - Bad switch value")
        ' Math.Round rounds to even by default: 0.5 becomes 0 (off), 0.6 becomes 1 (on), and 1.0
        ' is on.
        Me.SetSwitch(id, Math.Round(value) = 1.0)
    End Sub

    Public Sub SetSwitchName(ByVal id As Short, ByVal name As String) Implements ISwitchV2.SetSwitchName
        If id < 0 Or id > Me.MaxSwitch - 1 Then Throw New InvalidValueException()
        ' The settings slot numbers do not follow the id order; for example, dome rotation uses
        ' slots 01/02 and shutter 1 uses 03/04. The settings are saved even when Case Else leaves
        ' them unchanged.
        Select Case IdToRelay(id)

            Case Relays.SCOPE : My.Settings.Def_Relays_Name_05 = name
            Case Relays.CCD : My.Settings.Def_Relays_Name_06 = name
            Case Relays.FAN : My.Settings.Def_Relays_Name_07 = name
            Case Relays.LIGHT : My.Settings.Def_Relays_Name_08 = name
            Case Relays.REL_1 : My.Settings.Def_Relays_Name_09 = name
            Case Relays.REL_2 : My.Settings.Def_Relays_Name_10 = name
            Case Relays.REL_3 : My.Settings.Def_Relays_Name_11 = name
            Case Relays.REL_4 : My.Settings.Def_Relays_Name_12 = name
            Case Relays.REL_SHUTTER_1_OPEN : My.Settings.Def_Relays_Name_03 = name
            Case Relays.REL_SHUTTER_1_CLOSE : My.Settings.Def_Relays_Name_04 = name
            Case Relays.REL_SHUTTER_2_OPEN : My.Settings.Def_Relays_Name_13 = name
            Case Relays.REL_SHUTTER_2_CLOSE : My.Settings.Def_Relays_Name_14 = name

            Case Relays.DOME_CW : My.Settings.Def_Relays_Name_01 = name
            Case Relays.DOME_CCW : My.Settings.Def_Relays_Name_02 = name
            Case Else
        End Select
        My.Settings.Save()

    End Sub

    Private Sub WaitForSwithState(ByVal id As Short, ByVal state As Boolean)

        ' An Indeterminate read makes GetSwitch throw, and that exception propagates out of
        ' SetSwitch.
        Dim readState As Boolean = Me.GetSwitch(id)

        Dim iteration As Integer = 0

        ' The loop polls 500 ms apart until the read state equals the requested one, for
        ' at most five polls.
        While ((Not readState = state) And iteration < 5)
            iteration += 1
            readState = Me.GetSwitch(id)
            ' The pause comes after each read, so a state that matches on the first loop read
            ' still costs 500 ms. The worst case is six reads and about 2.5 s, after which the
            ' method returns silently even if the state never matched.
            Pause_Soft(500)
        End While

    End Sub

#End Region

End Class
