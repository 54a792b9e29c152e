' Presents a dome controller to ASCOM clients as a COM-visible IDomeV2 object run by a local
' server, and adds relay, sensor and telescope helpers. Almost every member works through the
' shared myDome state and the Dome_TopLevel_Command helpers. A motion request sets myDome.Mode and
' queues an action with DomeAction_List_Add_Command. The blocking members then poll state flags in
' the Wait_For_* loops, with soft pauses, until motion ends or DomeAction returns to
' DomeDoNothing. Flags in My.Settings decide whether azimuth and altitude features are reported
' and accepted. Action and the three Command methods send text to ASCOM_Command_Procesor, which
' splits it into a name and up to two parameters and dispatches on the lowered name.
Imports ASCOM.DeviceInterface

<System.Runtime.InteropServices.Guid("440e9c21-590c-4838-93ee-427a49d95689")>
<System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)>
<ServedClassName("SolraVex Local Server")>
<System.Runtime.InteropServices.ProgId("ASCOM.SolraVex.DomeLS")>
Public Class Dome

#Region "Class Interference"

    Inherits Global.ASCOM.SolraVex.LocalServer.ASCOM.SolraVex.ReferenceCountedObjectBase
    Implements IDomeV2

    ''' <summary>
    ''' Both shared fields are filled from myDome when the type is first used, so every instance in
    ''' the server process shares them.
    ''' </summary>
    Private Shared s_csDriverID As String = myDome.csDriverID
    Private Shared s_csDriverDescription As String = myDome.csDriverDescription

    ' Constructor - Must be public for COM registration!
    '
    Public Sub New()

        ' A new instance always starts disconnected and unslaved, whatever state the card or an
        ' earlier instance left behind.
        mDomeConnected = False
        m_slaved = False
        m_Dome_Altitude = 0 'Set the initial alt at 0
        ' The list must exist before SupportedActions_Set adds to it. Each instance builds its own
        ' copy, so SupportedActions never returns Nothing.
        m_SupportedAction = New ArrayList
        SupportedActions_Set()
        ' GenerateProgIdForType returns the ProgId attribute value, "ASCOM.SolraVex.DomeLS".
        ' Because the field is Shared, every new instance writes it again.
        s_csDriverID = System.Runtime.InteropServices.Marshal.GenerateProgIdForType(Me.GetType)

    End Sub


    ''' <summary>
    ''' This is per instance. Only the Connected setter changes it, and it turns True only after the
    ''' card has been found.
    ''' </summary>
    Private mDomeConnected As Boolean

#End Region

#Region "ASCOM Dome Interface Methods"
    '
    ' PUBLIC COM INTERFACE ASCOM.DeviceInterface.IDomeV2 IMPLEMENTATION
    '

#Region "Implemented Methods"
    ''' <summary>
    ''' The Abort option does a complete stop and leaves the sync modes
    ''' </summary>
    Public Sub AbortSlew() Implements DeviceInterface.IDomeV2.AbortSlew
        ' When azimuth slewing is disabled in the config, no motion command is sent. Abort only
        ' clears the slaved flag, and it does so directly rather than through the Slaved setter,
        ' which would throw in that mode.
        myDome.log.AddToASCOMLog("Sub", "AbortSlew", "None")
        If My.Settings.Def_ASCOM_Disable_SlewTo_Azimuth Then
            m_slaved = False
        Else
            If myDome.MiveViaMainForm Is Nothing Then Exit Sub
            ' The order of steps matters. Sync modes are dropped first so that nothing queues a
            ' new move while the stop is under way. The code then waits for the card to stop and
            ' for the slewing flag to clear before it resets slaving and returns the mode to idle.
            Dome_TopLevel_Command.Disable_Sync_Modes_Top()
            myDome.Mode = CardIo.TAction.Dome_Ascom_Abort_Slew
            Dome_TopLevel_Command.Ascom_Dome_Stop_Top()
            Dome_TopLevel_Command.Wait_For_Dome_Stop()    'Wait until the Dome is full stopped before continuing
            Wait_For_Stop_Slewing()  'Wait until the dome stops slewing
            ' This goes through the property setter, so the card's ScopeSync and DomeStop are
            ' written as well and the code waits for slewing to stop once more.
            Slaved = False           'After a complete stop Set Slave property to False
            myDome.Mode = CardIo.TAction.DomeDoNothing
            Dome_TopLevel_Command.Pause_Soft(500)
        End If
    End Sub

    Public ReadOnly Property Altitude() As Double Implements DeviceInterface.IDomeV2.Altitude
        Get
            myDome.log.AddToASCOMLog("GET", "Altitude", "None")
            ' When altitude is disabled in the config, reading the value throws, matching
            ' CanSetAltitude returning False.
            If My.Settings.Def_ASCOM_Disable_SlewTo_ALt Then
                Throw New PropertyNotImplementedException("Can't get Altitude")
            Else
                ' The value is read fresh from the card's shutter 1 position on each get. The
                ' cached field is updated as a side effect.
                m_Dome_Altitude = myDome.card.Shutter_1_Degrees_Position
                Return m_Dome_Altitude

            End If
        End Get

    End Property

    ''' <summary>
    ''' This field has no declared type, so it holds an Object. It takes the shutter position and is
    ''' converted to Double when Altitude returns it.
    ''' </summary>
    Dim m_Dome_Altitude

    Public ReadOnly Property AtHome() As Boolean Implements DeviceInterface.IDomeV2.AtHome
        Get
            myDome.log.AddToASCOMLog("GET", "AtHome", myDome.GetDomeAtHome.ToString)
            Return myDome.GetDomeAtHome
        End Get
    End Property

    Public ReadOnly Property AtPark() As Boolean Implements DeviceInterface.IDomeV2.AtPark
        Get
            myDome.log.AddToASCOMLog("GET", "GetDomeAtpark", myDome.GetDomeAtpark.ToString)
            Return myDome.GetDomeAtpark
        End Get
    End Property

    Public ReadOnly Property Azimuth() As Double Implements DeviceInterface.IDomeV2.Azimuth
        Get
            ' The azimuth is worked out by GetDomeAzPosition from the current raw azimuth counter.
            ' The conversion is done twice: once for the log and once for the return value.
            myDome.log.AddToASCOMLog("GET", "Azimuth", myDome.GetDomeAzPosition(myDome.DomeAzCounter).ToString)
            Return myDome.GetDomeAzPosition(myDome.DomeAzCounter)
        End Get
    End Property

    Public ReadOnly Property CanFindHome() As Boolean Implements DeviceInterface.IDomeV2.CanFindHome
        Get
            myDome.log.AddToASCOMLog("GET", "CanFindHome", True.ToString)
            ' All the Can* flags tied to azimuth motion (home, park, set park, slave, sync, set
            ' azimuth) follow this same config switch. Clients therefore see all of them turn on
            ' or off together.
            If My.Settings.Def_ASCOM_Disable_SlewTo_Azimuth Then Return False Else Return True
        End Get
    End Property

    Public ReadOnly Property CanPark() As Boolean Implements DeviceInterface.IDomeV2.CanPark
        Get
            myDome.log.AddToASCOMLog("GET", "CanPark", True.ToString)
            If My.Settings.Def_ASCOM_Disable_SlewTo_Azimuth Then Return False Else Return True
        End Get
    End Property

    Public ReadOnly Property CanSetAltitude() As Boolean Implements DeviceInterface.IDomeV2.CanSetAltitude
        Get
            myDome.log.AddToASCOMLog("GET", "CanSetAltitude", False.ToString)
            ' CanSetAltitude depends only on the altitude switch, independent of the azimuth
            ' switch.
            If My.Settings.Def_ASCOM_Disable_SlewTo_ALt Then Return False Else Return True
        End Get
    End Property

    Public ReadOnly Property CanSetAzimuth() As Boolean Implements DeviceInterface.IDomeV2.CanSetAzimuth
        Get
            myDome.log.AddToASCOMLog("GET", "CanSetAzimuth", True.ToString)
            If My.Settings.Def_ASCOM_Disable_SlewTo_Azimuth Then Return False Else Return True
        End Get
    End Property

    Public ReadOnly Property CanSetPark() As Boolean Implements DeviceInterface.IDomeV2.CanSetPark
        Get
            myDome.log.AddToASCOMLog("GET", "CanSetPark", True.ToString)
            If My.Settings.Def_ASCOM_Disable_SlewTo_Azimuth Then Return False Else Return True
        End Get
    End Property

    Public ReadOnly Property CanSetShutter() As Boolean Implements DeviceInterface.IDomeV2.CanSetShutter
        Get
            myDome.log.AddToASCOMLog("GET", "CanSetShutter", True.ToString)
            ' Shutter open and close are always reported as available. OpenShutter and
            ' CloseShutter have no config check.
            Return True
        End Get
    End Property

    Public ReadOnly Property CanSlave() As Boolean Implements DeviceInterface.IDomeV2.CanSlave
        Get
            myDome.log.AddToASCOMLog("GET", "CanSlave", True.ToString)
            If My.Settings.Def_ASCOM_Disable_SlewTo_Azimuth Then Return False Else Return True
        End Get
    End Property

    Public ReadOnly Property CanSyncAzimuth() As Boolean Implements DeviceInterface.IDomeV2.CanSyncAzimuth
        Get
            myDome.log.AddToASCOMLog("GET", "CanSyncAzimuth", True.ToString)
            If My.Settings.Def_ASCOM_Disable_SlewTo_Azimuth Then Return False Else Return True
        End Get
    End Property

#Region "CommandBlind"
    '6.6 CommandBlind - the command is passed to the ASCOM command processor

    Public Sub CommandBlind(ByVal Command As String, Optional ByVal Raw As Boolean = False) Implements DeviceInterface.IDomeV2.CommandBlind
        ' Raw is never consulted. Any exception from the processor is rethrown as
        ' ArgumentOutOfRangeException, with the command text as the actual value.
        Try
            myDome.log.AddToASCOMLog("Sub", "CommandBlind", Command)
            ASCOM_Command_Procesor(Command)
        Catch ex As Exception
            Throw New System.ArgumentOutOfRangeException("CommandBlind", Command, "")
        End Try

    End Sub
#End Region


#Region "CommandBool"
    '6.7 CommandBool 
    Public Function CommandBool(ByVal Command As String, Optional ByVal Raw As Boolean = False) As Boolean Implements DeviceInterface.IDomeV2.CommandBool
        Try
            myDome.log.AddToASCOMLog("Func", "CommandBool", Command)
            ' The processor returns a String, so CBool turns its text into a Boolean. Text that
            ' CBool cannot convert, including the empty string returned for commands with no
            ' value, ends up in the catch below.
            Return CBool(ASCOM_Command_Procesor(Command))
        Catch ex As Exception
            Throw New System.ArgumentOutOfRangeException("CommandBool", Command, "")
        End Try
    End Function
#End Region


#Region "CommandString "
    '6.8 CommandString
    Public Function CommandString(ByVal Command As String, Optional ByVal Raw As Boolean = False) As String Implements DeviceInterface.IDomeV2.CommandString
        Dim retValue As String = ""
        Try
            myDome.log.AddToASCOMLog("Func", "CommandString", Command)
            ' The result is logged a second time together with the command, so the log shows both
            ' the request and its answer.
            retValue = ASCOM_Command_Procesor(Command)
            myDome.log.AddToASCOMLog("Func", "CommandString", Command & " | return: " & retValue)
        Catch ex As Exception
            Throw New System.ArgumentOutOfRangeException("CommandString", Command, "")
        End Try

        Return retValue
    End Function
#End Region


    ''' <summary>
    ''' This exposes the shared main form. AbortSlew, Park, FindHome, SlewToAzimuth, SyncToAzimuth
    ''' and disconnect quietly do nothing while it is Nothing.
    ''' </summary>
    Public Property Form() As System.Windows.Forms.Form
        Get
            Return myDome.MiveViaMainForm
        End Get
        Set(ByVal Value As System.Windows.Forms.Form)
            myDome.MiveViaMainForm = Value
        End Set
    End Property

    Public Property Connected() As Boolean Implements DeviceInterface.IDomeV2.Connected
        Get
            myDome.log.AddToASCOMLog("GET", "Connected", mDomeConnected.ToString)
            Return mDomeConnected
        End Get
        Set(value As Boolean)
            myDome.log.AddToASCOMLog("SET", "Connected", value.ToString)
            ' A repeated connect is a no-op. If the profile is not registered, SetupDialog runs
            ' instead, and it ends by killing the server, so the flag is never set on that path.
            If value = True Then
                If mDomeConnected = True Then Exit Property

                If myDome.AscomProfileIsRegistered = False Then
                    SetupDialog()
                    Exit Property
                End If


                ' The driver reports connected only if the card is found. Otherwise the flag stays
                ' False and no exception is raised.
                If Dome_TopLevel_Command.MiveViaUSB_cardExists_Top(myDome.card) Then
                    mDomeConnected = True
                End If

            End If

            If value = False Then
                If mDomeConnected = False Then Exit Property

                ' Disconnecting needs the main form. Without it the request returns and the flag
                ' stays True. With it, the code pauses for half a second before clearing the flag.
                If myDome.MiveViaMainForm Is Nothing Then Exit Property
                Dome_TopLevel_Command.Pause_Soft(500)
                mDomeConnected = False
            End If

        End Set
    End Property
    Public ReadOnly Property Description() As String Implements DeviceInterface.IDomeV2.Description
        Get
            myDome.log.AddToASCOMLog("GET", "Description", "MiveVia Dome Driver")
            Return "MiveVia Dome Driver LS"
        End Get
    End Property

    Public ReadOnly Property DriverInfo() As String Implements DeviceInterface.IDomeV2.DriverInfo
        Get
            myDome.log.AddToASCOMLog("GET", "DriverInfo", "")
            Return "MiveVia USB Card Driver ver:" & myDome.getVersionNumber
        End Get
    End Property

    Public ReadOnly Property DriverVersion() As String Implements DeviceInterface.IDomeV2.DriverVersion
        Get
            myDome.log.AddToASCOMLog("GET", "DriverVersion", "")
            Return myDome.getVersionNumber
        End Get
    End Property

    Public ReadOnly Property InterfaceVersion() As Short Implements DeviceInterface.IDomeV2.InterfaceVersion

        Get
            myDome.log.AddToASCOMLog("GET", "InterfaceVersion", (2).ToString)
            ' This is the IDomeV2 interface level that the class implements.
            Return 2
        End Get


    End Property

    Public ReadOnly Property Name() As String Implements DeviceInterface.IDomeV2.Name
        Get
            myDome.log.AddToASCOMLog("GET", "Name", "SolraVex")
            Return "SolraVex"
        End Get
    End Property
#End Region

#Region "Dome, Dome,FindHome "
    Public Sub CloseShutter() Implements DeviceInterface.IDomeV2.CloseShutter
        myDome.log.AddToASCOMLog("Sub", "CloseShutter", "None")
        ' Both shutter commands go through the action queue. The one-second pause gives the queue
        ' time to start the command and raise its in-progress flag before the wait begins polling.
        Dome_TopLevel_Command.DomeAction_List_Add_Command(CardIo.TAction.Shutter_Ascom_Close, 0, 0, "")
        Dome_TopLevel_Command.Pause_Soft(1000)
        Wait_For_Not_Shutter_Command_In_Progres()
    End Sub

    Public Sub OpenShutter() Implements DeviceInterface.IDomeV2.OpenShutter
        myDome.log.AddToASCOMLog("Sub", "OpenShutter", "None")
        Dome_TopLevel_Command.DomeAction_List_Add_Command(CardIo.TAction.Shutter_Ascom_Open, 0, 0, "")
        Dome_TopLevel_Command.Pause_Soft(1000)
        Wait_For_Not_Shutter_Command_In_Progres()
    End Sub

    Public Sub Park() Implements DeviceInterface.IDomeV2.Park
        myDome.log.AddToASCOMLog("Sub", "Park", "None")
        ' The config check comes before the main-form check. A disabled config therefore throws
        ' even when no form exists, while a missing form alone makes Park return silently.
        If My.Settings.Def_ASCOM_Disable_SlewTo_Azimuth Then Throw New ASCOM.MethodNotImplementedException("Park is disabled by the Config")
        If myDome.MiveViaMainForm Is Nothing Then Exit Sub

        ' The mode is set before the command is queued, so code that reads myDome.Mode already
        ' sees the park request when the queued action runs.
        myDome.Mode = CardIo.TAction.Dome_GoToParkPosition
        Dome_TopLevel_Command.DomeAction_List_Add_Command(CardIo.TAction.Dome_GoToParkPosition, 0, 0, "")
        Dome_TopLevel_Command.Pause_Soft(1000) 'Pause 1 second 
        'Wait until the dome stop slewing
        Wait_For_Stop_Slewing()
        'Be sure the dome is at the at park state
        Wait_For_At_Park()
    End Sub


    Public Sub FindHome() Implements DeviceInterface.IDomeV2.FindHome
        myDome.log.AddToASCOMLog("Sub", "FindHome", "None")
        If My.Settings.Def_ASCOM_Disable_SlewTo_Azimuth Then Throw New ASCOM.MethodNotImplementedException("Find Home is disabled by the Config")
        If myDome.MiveViaMainForm Is Nothing Then Exit Sub

        ' FindHome follows the same pattern as Park, but with a half-second pause before the
        ' waits.
        myDome.Mode = CardIo.TAction.Dome_GoToHomePosition
        Dome_TopLevel_Command.DomeAction_List_Add_Command(CardIo.TAction.Dome_GoToHomePosition, 0, 0, "")
        Dome_TopLevel_Command.Pause_Soft(500)
        'Wait until the dome stop slewing
        Wait_For_Stop_Slewing()
        'Be sure the dome is at the home 
        Wait_For_At_Home()
    End Sub

    Public Sub SetPark() Implements DeviceInterface.IDomeV2.SetPark
        myDome.log.AddToASCOMLog("Sub", "SetPark", "None")
        If My.Settings.Def_ASCOM_Disable_SlewTo_Azimuth Then Throw New ASCOM.MethodNotImplementedException("SetPark is disabled by the Config")
        ' The park position is stored by myDome.setPark. Nothing here moves the dome.
        myDome.setPark()
    End Sub
#End Region

#Region "Dome, Dome, Status "
    Public Sub SetupDialog() Implements DeviceInterface.IDomeV2.SetupDialog
        myDome.log.AddToASCOMLog("Sub", "SetupDialog", "None")
        ' The main form is read without a check for Nothing, so it must exist before this is
        ' called.
        ' This polls once a second with no timeout until the main form has finished loading.
        While (myDome.MiveViaMainForm.loaded = False)
            Dome_TopLevel_Command.Pause_Soft(1000)
        End While
        ' Any config form that is already open is hidden and replaced, so only the new form is
        ' shown modally.
        If myDome.ConfigForm IsNot Nothing Then
            myDome.ConfigForm.Hide()
        End If
        myDome.ConfigForm = New Config()
        myDome.ConfigForm.TopMost = True
        myDome.ConfigForm.ShowDialog()
        MsgBox("Setup has ended, this execution of the driver will finish." & System.Environment.NewLine & System.Environment.NewLine & "Please restart your application.")
        'near the exit
        Global.ASCOM.SolraVex.LocalServer.ASCOM.SolraVex.Server.KillServer()
    End Sub

    ''' <summary>
    ''' The state is taken as is from myDome.GetShutterStatus and is read twice per call: once for
    ''' the log and once for the return value.
    ''' </summary>
    Public ReadOnly Property ShutterStatus() As ShutterState Implements DeviceInterface.IDomeV2.ShutterStatus
        Get
            myDome.log.AddToASCOMLog("GET", "ShutterStatus", myDome.GetShutterStatus.ToString)
            Return myDome.GetShutterStatus
        End Get
    End Property

    ''' <summary>
    ''' This is the cached Slaved value. AbortSlew and the Slaved setter keep it in line with the
    ''' sync mode sent to the card.
    ''' </summary>
    Dim m_slaved As Boolean

    Public Property Slaved() As Boolean Implements DeviceInterface.IDomeV2.Slaved
        Get
            myDome.log.AddToASCOMLog("GET", "Slaved", m_slaved.ToString)
            Return m_slaved
        End Get
        Set(ByVal Value As Boolean)
            myDome.log.AddToASCOMLog("SET", "Slaved", Value.ToString)
            m_slaved = Value
            If My.Settings.Def_ASCOM_Disable_SlewTo_Azimuth Then Throw New ASCOM.PropertyNotImplementedException("Slaved is disabled by Dome Config")

            ' Turning slaving on only queues the sync-with-scope action and returns at once.
            ' Turning it off writes the card directly: ScopeSync off, then DomeStop on. It then
            ' blocks until slewing stops.
            If Value = True Then
                myDome.Mode = CardIo.TAction.Dome_SyncWithScope_On
                Dome_TopLevel_Command.DomeAction_List_Add_Command(CardIo.TAction.Dome_SyncWithScope_On, 0, 0, "")
                m_slaved = True
            Else
                myDome.Mode = CardIo.TAction.DomeDoNothing
                myDome.card.ScopeSync = CheckState.Unchecked
                myDome.card.DomeStop = CheckState.Checked
                myDome.Mode = CardIo.TAction.DomeDoNothing
                Wait_For_Stop_Slewing()
                m_slaved = False
            End If

        End Set
    End Property

    Public ReadOnly Property Slewing() As Boolean Implements DeviceInterface.IDomeV2.Slewing
        Get
            myDome.log.AddToASCOMLog("GET", "Slewing", myDome.Slewing.ToString)
            ' The value returned is Slewing_ASCOM, the same flag that Wait_For_Stop_Slewing polls.
            Return myDome.Slewing_ASCOM
        End Get
    End Property

#End Region

#Region "Dome, Dome, SlewToAltitude"
    Public Sub SlewToAltitude(ByVal Altitude As Double) Implements DeviceInterface.IDomeV2.SlewToAltitude
        myDome.log.AddToASCOMLog("Sub", "SlewToAltitude", Altitude.ToString)
        If My.Settings.Def_ASCOM_Disable_SlewTo_ALt Then Throw New ASCOM.PropertyNotImplementedException("SlewToAltitude is disabled by Dome Config")
        ' The value passes through My_CDbl before the range check. The accepted range is 0 to 99
        ' inclusive, so 99.5 or -1 throws and 0 or 99 is accepted.
        Altitude = Dome_TopLevel_Command.My_CDbl(Altitude)
        If Altitude < 0 Or Altitude > 99 Then Throw New System.ArgumentOutOfRangeException("SlewToAltitude", CStr(Altitude), "Range is 0-99")
        myDome.Shutter_1_GoTo_Angle = Dome_TopLevel_Command.My_CDbl(Altitude)

        ' The target angle is stored in myDome and also passed as the command's first argument.
        ' The mode is set after queuing, then the method blocks until every shutter in-progress
        ' flag clears.
        Dome_TopLevel_Command.DomeAction_List_Add_Command(CardIo.TAction.Shutter_1_GoToAlt, myDome.Shutter_1_GoTo_Angle, 0, "")
        myDome.Mode = CardIo.TAction.Shutter_1_GoToAlt
        'Wait until the shutter command has ended
        Wait_For_Not_Shutter_Command_In_Progres()
        ' This caches the position reached. The Altitude getter reads the card again anyway.
        m_Dome_Altitude = myDome.card.Shutter_1_Degrees_Position

    End Sub

    ''' <summary>
    ''' Slew to AZ 0-360
    ''' </summary>
    Public Sub SlewToAzimuth(ByVal Azimuth As Double) Implements DeviceInterface.IDomeV2.SlewToAzimuth
        myDome.log.AddToASCOMLog("Sub", "SlewToAzimuth", Azimuth.ToString)
        If My.Settings.Def_ASCOM_Disable_SlewTo_Azimuth Then Throw New ASCOM.PropertyNotImplementedException("SlewToAzimuth is disabled by Dome Config")
        Azimuth = Dome_TopLevel_Command.My_CDbl(Azimuth)
        ' Both ends are accepted, so 0 and 360 both pass. 360.5 throws before any state is
        ' changed.
        If Azimuth < 0 Or Azimuth > 360 Then Throw New System.ArgumentOutOfRangeException("SlewToAzimuth", CStr(Azimuth), "Range is 0-360")
        If myDome.MiveViaMainForm Is Nothing Then Exit Sub
        myDome.DomeGoToAz = Dome_TopLevel_Command.My_CDbl(Azimuth)
        'Send GoTo
        Dome_TopLevel_Command.DomeAction_List_Add_Command(CardIo.TAction.Dome_GoToAzPosition, myDome.DomeGoToAz, 0, "")
        myDome.Mode = CardIo.TAction.Dome_Ascom_SlewTo
        ' If the async setting is on, the method returns as soon as the goto is queued, and
        ' clients must poll Slewing to find out when it ends.
        If My.Settings.Def_ASCOM_Use_Async_SlewToAzimuth = False Then
            ' As in Park, the pause lets the command worker take the queued goto before the wait.
            Dome_TopLevel_Command.Pause_Soft(1000)
            'Wait until the dome stop moving
            Wait_For_Stop_Slewing()
        End If
    End Sub

    ''' <summary>
    ''' Set the current Azimuth to a user provided value
    ''' </summary>
    Public Sub SyncToAzimuth(ByVal Azimuth As Double) Implements DeviceInterface.IDomeV2.SyncToAzimuth
        myDome.log.AddToASCOMLog("Sub", "SyncToAzimuth", Azimuth.ToString)
        If My.Settings.Def_ASCOM_Disable_SlewTo_Azimuth Then Throw New ASCOM.PropertyNotImplementedException("SyncToAzimuth is disabled by Dome Config")
        Azimuth = Dome_TopLevel_Command.My_CDbl(Azimuth)
        If Azimuth < 0 Or Azimuth > 360 Then Throw New System.ArgumentOutOfRangeException("SyncToAzimuth", CStr(Azimuth), "Range is 0-360")
        If myDome.MiveViaMainForm Is Nothing Then Exit Sub
        myDome.DomeGoToAz = Dome_TopLevel_Command.My_CDbl(Azimuth)
        'Send SyncTo
        Dome_TopLevel_Command.DomeAction_List_Add_Command(CardIo.TAction.Dome_GoToAzPosition, myDome.DomeGoToAz, 0, "")
        myDome.Mode = CardIo.TAction.Dome_Ascom_SyncTo
        'Wait until the dome stop moving
        Wait_For_Stop_Slewing()
    End Sub
#End Region

#Region "Action execution command"
    Private m_SupportedAction As ArrayList

    ''' <summary>
    ''' The list returned is the live instance list filled in the constructor, not a copy, so a
    ''' caller that changes it changes what later calls see.
    ''' </summary>
    Public ReadOnly Property SupportedActions() As ArrayList Implements DeviceInterface.IDomeV2.SupportedActions
        Get
            Return m_SupportedAction
        End Get
    End Property

    Public Function Action(ActionName As String, ActionParameters As String) As String Implements DeviceInterface.IDomeV2.Action
        ' Only ActionName reaches the processor, so words after the first in ActionName become its
        ' parameters. ActionParameters is not passed, and the processor's result is dropped: an
        ' empty string is returned.
        ASCOM_Command_Procesor(ActionName)
        Dim RetValueString As String = ""
        Return RetValueString
    End Function

    Public Sub Dispose() Implements DeviceInterface.IDomeV2.Dispose
        ' Dispose closes and forgets the shared main form. Afterwards, members that check
        ' MiveViaMainForm do nothing.
        myDome.MiveViaMainForm.Close()
        myDome.MiveViaMainForm = Nothing
    End Sub
#End Region

#End Region

#Region "Wait for state"

    Private Sub Wait_For_Stop_Slewing()
        ' The start values differ (0 and 1), so the loop body runs at least once even when the
        ' dome is not slewing.
        Dim dc As Integer = 0
        Dim dcold As Integer = 1
        ' The loop ends only when the dome is not slewing and the azimuth counter did not change
        ' over one second. For example, a counter reading 500 then 512 keeps the loop going, while
        ' 512 then 512 with Slewing_ASCOM False ends it.
        While (myDome.Slewing_ASCOM = True) Or (dc <> dcold)
            'check for DomeStop
            If myDome.DomeAction = CardIo.TAction.DomeDoNothing Then Exit Sub
            dc = myDome.DomeAzCounter
            Dome_TopLevel_Command.Pause_Soft(1000)
            dcold = myDome.DomeAzCounter
        End While

        ' There is a short settling pause after motion ends and before the caller goes on.
        Dome_TopLevel_Command.Pause_Soft(150)

    End Sub

    Private Sub Wait_For_Not_Shutter_Command_In_Progres()
        ' check for posible shutter status in progress ans wait until they end
        Dome_TopLevel_Command.Pause_Soft(150)
        ' The wait lasts as long as any one of the four shared shutter flags (close, open, stop,
        ' slew to altitude) is set. The initial 150 ms pause gives a newly queued command time to
        ' raise its flag.
        While Dome_TopLevel_Command.st_Ascom_Shutter_Close_InProgress Or Dome_TopLevel_Command.st_Ascom_Shutter_Open_InProgress _
            Or Dome_TopLevel_Command.st_Ascom_Shutter_Stop_InProgress Or Dome_TopLevel_Command.st_Ascom_Shutter_SlewToAlt_InProgress
            'check for DomeStop
            If myDome.DomeAction = CardIo.TAction.DomeDoNothing Then Exit Sub
            Dome_TopLevel_Command.Pause_Soft(1000)
        End While
    End Sub

    Private Sub Wait_For_At_Park()

        ' This counts the one-second passes. The loop also ends early when DomeAction returns to
        ' DomeDoNothing.
        Dim WaitAtParkCounter As Integer = 0

        While Me.AtPark Or WaitAtParkCounter > 5
            Dome_TopLevel_Command.Pause_Soft(1000)
            WaitAtParkCounter = WaitAtParkCounter + 1
            'check for DomeStop
            If myDome.DomeAction = CardIo.TAction.DomeDoNothing Then Exit Sub
        End While

        ' After the loop, the method pauses one more second before Park returns.
        Dome_TopLevel_Command.Pause_Soft(1000)
    End Sub
    Private Sub Wait_For_At_Home()

        ' This works the same way as the park wait: one-second passes are counted, with an early
        ' exit on DomeDoNothing and a final one-second pause.
        Dim WaitAtHomeCounter As Integer = 0

        While Me.AtHome Or (WaitAtHomeCounter > 5)
            Dome_TopLevel_Command.Pause_Soft(1000)
            WaitAtHomeCounter = WaitAtHomeCounter + 1
            'check for DomeStop
            If myDome.DomeAction = CardIo.TAction.DomeDoNothing Then Exit Sub
        End While

        Dome_TopLevel_Command.Pause_Soft(1000)
    End Sub
#End Region


#Region "Not ASCOM Dome commands"

#Region "Scope on/off, shutter 1 open close, shutter2 open close"
    Public Property Scope() As Boolean
        ' Relay: On = True, Off = False
        Get
            ' Any non-zero CheckState counts as on, so Indeterminate reads as True just as Checked
            ' does.
            Return 0 <> CInt(myDome.card.TelescopeOnOff)
        End Get
        Set(ByVal Value As Boolean)
            ' The parameter is a Boolean, so exactly one branch always runs: False writes
            ' Unchecked and True writes Checked to the card relay.
            Dim state As Boolean = True
            If (Value = Not state) Then
                myDome.card.TelescopeOnOff = CheckState.Unchecked
            ElseIf (Value = state) Then
                myDome.card.TelescopeOnOff = CheckState.Checked
            End If
        End Set
    End Property

    Public Property CCD() As Boolean
        ' Relay: On = True, Off = False
        Get
            ' The CCD relay follows the same mapping as Scope: any non-zero CheckState reads as
            ' on.
            Return 0 <> CInt(myDome.card.CCDOnOff)
        End Get
        Set(ByVal Value As Boolean)
            Dim state As Boolean = True
            If (Value = Not state) Then
                myDome.card.CCDOnOff = CheckState.Unchecked
            ElseIf (Value = state) Then
                myDome.card.CCDOnOff = CheckState.Checked
            End If
        End Set
    End Property
    Public Property Light() As Boolean
        ' Relay: On = True, Off = False
        Get
            ' The light relay follows the same mapping as Scope.
            Return 0 <> CInt(myDome.card.LightOnOff)
        End Get
        Set(ByVal Value As Boolean)
            Dim state As Boolean = True
            If (Value = Not state) Then
                myDome.card.LightOnOff = CheckState.Unchecked
            ElseIf (Value = state) Then
                myDome.card.LightOnOff = CheckState.Checked
            End If
        End Set
    End Property
    Public Property Fan() As Boolean
        ' Relay: On = True, Off = False
        Get
            ' The fan relay follows the same mapping as Scope.
            Return 0 <> CInt(myDome.card.FanOnOff)
        End Get
        Set(ByVal Value As Boolean)
            Dim state As Boolean = True
            If (Value = Not state) Then
                myDome.card.FanOnOff = CheckState.Unchecked
            ElseIf (Value = state) Then
                myDome.card.FanOnOff = CheckState.Checked
            End If
        End Set
    End Property


    Property Switch_All As Boolean
        Get
            ' Only Checked and Unchecked are mapped. Any other state falls through without a
            ' Return, so the getter gives the Boolean default, False.
            Select Case myDome.card.OnOffAllState
                Case CheckState.Checked
                    Return True
                Case CheckState.Unchecked
                    Return False
                Case Else

            End Select
        End Get
        Set(value As Boolean)
            ' The combined state is written first. The four relays are then set from it through
            ' their own properties, in the order Light, Fan, CCD, Scope.
            Dim state As Boolean = True
            If (value = Not state) Then
                myDome.card.OnOffAllState = CheckState.Unchecked
            ElseIf (value = state) Then
                myDome.card.OnOffAllState = CheckState.Checked
            End If
            Light = 0 <> CInt(myDome.card.OnOffAllState)
            Fan = 0 <> CInt(myDome.card.OnOffAllState)
            CCD = 0 <> CInt(myDome.card.OnOffAllState)
            Scope = 0 <> CInt(myDome.card.OnOffAllState)
        End Set
    End Property


#End Region

#End Region


#Region "Dome Commands"

    ''' <summary>
    ''' These helpers have no declared return type, so they return Object holding True. The
    ''' processor ignores the result.
    ''' </summary>
    Private Function Switch_All_On()
        Switch_All = True
        Return True
    End Function

    Private Function Switch_All_Off()
        Switch_All = False
        Return True
    End Function

    ''' <summary>
    ''' Unlike FindHome, this only sets the mode and queues the home action. It returns at once
    ''' without waiting.
    ''' </summary>
    Public Function Dome_Find_Home()

        myDome.Mode = CardIo.TAction.Dome_GoToHomePosition
        Dome_TopLevel_Command.DomeAction_List_Add_Command(CardIo.TAction.Dome_GoToHomePosition, 0, 0, "")
        Return True
    End Function

    ''' <summary>
    ''' The derotate action is queued with no arguments. Nothing waits for it to finish.
    ''' </summary>
    Public Function Dome_Derotate()
        myDome.Mode = CardIo.TAction.Dome_Derotate
        Dome_TopLevel_Command.DomeAction_List_Add_Command(CardIo.TAction.Dome_Derotate, 0, 0, "")
        Return True
    End Function

    Public Sub Dome_Wait()
        Dome_TopLevel_Command.Pause_Soft(1000)
    End Sub

    Public Function Dome_Error() As Integer

        ' The error number is read from myDome.CardError and returned as an Integer. The processor
        ' turns it into text for the caller.
        Return myDome.CardError.ErrorNum

    End Function

    ''' <summary>
    ''' Calibrate the dome 
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Dome_Calibrate_Az_Encoder()
        ' Calibration is only queued. Callers must poll other state to find out when it ends.
        myDome.Mode = CardIo.TAction.Dome_Calibrate
        Dome_TopLevel_Command.DomeAction_List_Add_Command(CardIo.TAction.Dome_Calibrate, 0, 0, "")
    End Sub


    Public Sub Dome_Calibrate_Inertia()
        ' Inertia calibration is queued without arguments and without waiting, like the encoder
        ' calibration.
        myDome.Mode = CardIo.TAction.Dome_Calibrate_Motor_Inertia
        Dome_TopLevel_Command.DomeAction_List_Add_Command(CardIo.TAction.Dome_Calibrate_Motor_Inertia, 0, 0, "")
    End Sub

    Public Sub Restore_Default()

        ' An existing config form is reused. Otherwise a new one is created and shown without
        ' blocking before the card-type defaults are restored into it.
        If myDome.ConfigForm IsNot Nothing Then
            myDome.ConfigForm.RestoreDefaultsSettings(Dome_TopLevel_Command.GetCardTypeFromSettings_Top)
        Else
            myDome.ConfigForm = New Config
            myDome.ConfigForm.Show()
            myDome.ConfigForm.RestoreDefaultsSettings(Dome_TopLevel_Command.GetCardTypeFromSettings_Top)
        End If
    End Sub

#End Region

#Region "30"

    ''' <summary>
    ''' Start SyncScope in ASCOM thread
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SyncWithScope()

        ' Passing Checked asks the helper to turn sync with the scope on.
        Dome_TopLevel_Command.myDome_Sync_Scope_Top(CheckState.Checked)

    End Sub

#End Region

#Region "31 Switch Telescope on on off to get values"
    Public Function Dome_Scope_Connect() As Boolean
        'Send Telescope connect and wait for connect
        Dome_TopLevel_Command.Telescope_Action_List_Add_Command(myDome.Telescope_Cmd.Connect, 0, 0, 0, 0, "ASCOM_Interface")
        Dome_TopLevel_Command.Telescope_Action_List_Add_Command(myDome.Telescope_Cmd.Wait_For_Connect, 0, 0, 0, 0, "ASCOM_Interface")
        Return False
    End Function

    Public Function Dome_Scope_DisConnect() As Boolean
        'Send Telescope disconnect and wait for disconnect
        Dome_TopLevel_Command.Telescope_Action_List_Add_Command(myDome.Telescope_Cmd.Disconnect, 0, 0, 0, 0, "ASCOM_Interface")
        Dome_TopLevel_Command.Telescope_Action_List_Add_Command(myDome.Telescope_Cmd.Wait_For_DisConnect, 0, 0, 0, 0, "ASCOM_Interface")
        Return False
    End Function

    Public Function Dome_ScopeIsConnected() As Boolean

        Dim ScopeConnected As Boolean = False
        ' With no telescope object the answer is False, and no attempt is made to connect.
        If myDome.Global_Telescope IsNot Nothing Then ScopeConnected = myDome.Global_Telescope.Connect
        Return ScopeConnected

    End Function


    Public Function Dome_ScopeRa() As Double

        Dim ScopRA As Double = 0
        ' Each of the scope readers returns 0 when no telescope object exists. The caller cannot
        ' tell that case apart from a real zero.
        If myDome.Global_Telescope IsNot Nothing Then ScopRA = myDome.Global_Telescope.Ra
        Return ScopRA

    End Function

    Public Function Dome_ScopeDec() As Double

        Dim ScopDEC As Double = 0
        If myDome.Global_Telescope IsNot Nothing Then ScopDEC = myDome.Global_Telescope.Dec
        Return ScopDEC

    End Function

    Public Function Dome_ScopeHourAngle() As Double

        Dim ScopeHa As Double = 0
        ' The hour angle is returned as the telescope object gives it, with no conversion here.
        If myDome.Global_Telescope IsNot Nothing Then ScopeHa = myDome.Global_Telescope.HourAngle
        Return ScopeHa

    End Function


    Public Function Dome_ScopeAlt() As Double

        Dim ScopeAlt As Double = 0
        ' Altitude is read as is from the shared telescope object, or left at 0 when there is
        ' none.
        If myDome.Global_Telescope IsNot Nothing Then ScopeAlt = myDome.Global_Telescope.Alt
        Return ScopeAlt

    End Function

    Public Function Dome_ScopeAz() As Double

        Dim ScopeAz As Double = 0
        ' Azimuth is read the same way as altitude.
        If myDome.Global_Telescope IsNot Nothing Then ScopeAz = myDome.Global_Telescope.Az
        Return ScopeAz

    End Function

    Public Function Get_TelescopeToDomePosition() As Double

        Dim DomeAng As Double = 0
        If myDome.Global_Telescope IsNot Nothing Then
            ' The calculation runs only when the telescope exists and reports connected. Its
            ' pointing, pier side and part of the sky are passed to TelescopeToDomePosition, and
            ' the result is passed through Astro32.raddeg. In every other case the result is 0.
            If myDome.Global_Telescope.Connect Then
                DomeAng = Astro32.raddeg(myDome.TelescopeToDomePosition(myDome.Global_Telescope.Alt, myDome.Global_Telescope.Az, myDome.Global_Telescope.HourAngle, myDome.Global_Telescope.Dec, myDome.Global_Telescope.SideOfPier, CType(myDome.Global_Telescope.PartOfTheSky, Class_Telescope.PartsOfTheSky)))
            End If
        End If
        Return DomeAng

    End Function

#End Region


#Region "ASCOM Action Commands"

    ''' <summary>
    ''' These names are what SupportedActions reports. The processor matches them after lowering, so
    ''' their case here is for display only.
    ''' </summary>
    Private Sub SupportedActions_Set()

        'MiveVia Generic Relay commands
        m_SupportedAction.Add("Rel_Scope_On")
        m_SupportedAction.Add("Rel_Scope_Off")
        m_SupportedAction.Add("Rel_CCD_On")
        m_SupportedAction.Add("Rel_CCD_Off")
        m_SupportedAction.Add("Rel_Light_On")
        m_SupportedAction.Add("Rel_Light_Off")
        m_SupportedAction.Add("Rel_Fan_On")
        m_SupportedAction.Add("Rel_Fan_Off")
        m_SupportedAction.Add("Rel_1_On")
        m_SupportedAction.Add("Rel_1_Off")
        m_SupportedAction.Add("Rel_2_On")
        m_SupportedAction.Add("Rel_2_Off")
        m_SupportedAction.Add("Rel_3_On")
        m_SupportedAction.Add("Rel_3_Off")
        m_SupportedAction.Add("Rel_4_On")
        m_SupportedAction.Add("Rel_4_Off")
        'MiveVia Generic Relay commands

        'MiveVia special commands
        m_SupportedAction.Add("Dome_Find_Home")
        m_SupportedAction.Add("Switch_All_On")
        m_SupportedAction.Add("Switch_All_Off")
        m_SupportedAction.Add("Dome_Derotate")
        m_SupportedAction.Add("Dome_Error")
        m_SupportedAction.Add("Dome_Wait_1000ms")
        m_SupportedAction.Add("Dome_Scope_Connect")
        m_SupportedAction.Add("Dome_Scope_DisConnect")
        m_SupportedAction.Add("Dome_Scope_Is_Connected")
        m_SupportedAction.Add("Dome_Scope_Ra")
        m_SupportedAction.Add("Dome_Scope_Dec")
        m_SupportedAction.Add("Dome_Scope_Az")
        m_SupportedAction.Add("Dome_Scope_Alt")
        m_SupportedAction.Add("Get_TelescopeToDomePosition")
        m_SupportedAction.Add("Shutter_1_Open")
        m_SupportedAction.Add("Shutter_1_Close")
        m_SupportedAction.Add("Shutter_2_Open")
        m_SupportedAction.Add("Shutter_2_Close")
        m_SupportedAction.Add("Calibrate_Dome_Az_Encoder")
        m_SupportedAction.Add("Calibrate_Dome_Inertia")
        m_SupportedAction.Add("Reset_Dome_Az_Encoder")
        m_SupportedAction.Add("Reset_Dome_Rotate_Encoder")
        m_SupportedAction.Add("Restore_Default")
        m_SupportedAction.Add("Temperature_In_Dome")
        m_SupportedAction.Add("Temperature_Outside_Dome")
        m_SupportedAction.Add("Temperature_Humidity_Sensor")
        m_SupportedAction.Add("Humidity_Humidity_Sensor")
        m_SupportedAction.Add("Pressure")
        m_SupportedAction.Add("Dew_Point")
        m_SupportedAction.Add("Wind_Speed")
        m_SupportedAction.Add("Wind_Direction")
        m_SupportedAction.Add("Temperature_In_From_Weather_Station")
        m_SupportedAction.Add("Temperature_Out_From_Weather_Station")
        m_SupportedAction.Add("Cloud_Sensor_Day_Night")
        m_SupportedAction.Add("Cloud_Sensor_Clear_Cloudy")
        m_SupportedAction.Add("Cloud_Sensor_Rain")
        m_SupportedAction.Add("Shutter_Link_Strength")
        m_SupportedAction.Add("Analog_Input_Shutter")
        m_SupportedAction.Add("Analog_Input_Main")
        m_SupportedAction.Add("Internal_Sensor_Observatory_Safe")
        m_SupportedAction.Add("Internal_Sensor_Clouds")
        m_SupportedAction.Add("Internal_Sensor_Rain")
        m_SupportedAction.Add("Internal_Sensor_Power_Failure")
        m_SupportedAction.Add("Internal_Sensor_Free_Input")
        m_SupportedAction.Add("Internal_Sensor_Scope_At_Home")
        m_SupportedAction.Add("Scope_Sync")
        m_SupportedAction.Add("Wind_Sync")
        m_SupportedAction.Add("Sky_Sync")
        m_SupportedAction.Add("Weather_Protect")
        m_SupportedAction.Add("GoTo")
        m_SupportedAction.Add("Enc_GoTo")
        m_SupportedAction.Add("Stop")
        m_SupportedAction.Add("Rel_Scope_Get_State")
        m_SupportedAction.Add("Rel_CCD_Get_State")
        m_SupportedAction.Add("Rel_Light_Get_State")
        m_SupportedAction.Add("Rel_Fan_Get_State")
        m_SupportedAction.Add("Rel_REL_1_Get_State")
        m_SupportedAction.Add("Rel_REL_2_Get_State")
        m_SupportedAction.Add("Rel_REL_3_Get_State")
        m_SupportedAction.Add("Rel_REL_4_Get_State")
        m_SupportedAction.Add("Rel_Shutter_1_Open_Get_State")
        m_SupportedAction.Add("Rel_Shutter_1_Close_Get_State")
        m_SupportedAction.Add("Rel_Shutter_2_Open_Get_State")
        m_SupportedAction.Add("Rel_Shutter_2_Close_Get_State")
        m_SupportedAction.Add("Rel_Dome_CW_Get_State")
        m_SupportedAction.Add("Rel_Dome_CCW_Get_State")
        m_SupportedAction.Add("Card_Power_Off")
        m_SupportedAction.Add("Card_Power_On")
        m_SupportedAction.Add("Card_Power_Get_State")
        m_SupportedAction.Add("Dome_Relative_Rotate")
        'MiveVia special commands

    End Sub

    ''' <summary>
    ''' A command is trimmed and split on spaces with empty entries removed. The first word is the
    ''' command, and the second and third become p1 and p2. For example, "  goto 120 " gives Command
    ''' "goto" and p1 "120".
    ''' </summary>
    Public Function ASCOM_Command_Procesor(ByVal Command As String) As String

        Command = Command.Trim()
        Dim retValue As String = ""
        Dim p1 As String = ""
        Dim p2 As String = ""
        ' An empty or blank command gives an empty array. words(0) then throws, the exception is
        ' caught, and Command stays "". That matches Case Else, so the result is "".
        Dim words As String() = Command.Split(New [Char]() {" "c}, StringSplitOptions.RemoveEmptyEntries)
        Try
            Command = words(0)
        Catch ex As Exception

        End Try
        Try
            p1 = words(1)
        Catch ex As Exception

        End Try
        Try
            p2 = words(2)
        Catch ex As Exception

        End Try


        ' Matching is case-insensitive because the command is lowered here and every label is
        ' lowercase, either written that way or lowered with ToLower.
        Select Case Command.ToLower

         'MiveVia Generic Relay commands    
            Case "rel_scope_on"
                Dome_TopLevel_Command.Relay_Set_State(Dome_TopLevel_Command.Relays.SCOPE, CheckState.Checked, "")
            Case "rel_scope_off"
                Dome_TopLevel_Command.Relay_Set_State(Dome_TopLevel_Command.Relays.SCOPE, CheckState.Unchecked, "")

            Case "rel_ccd_on"
                Dome_TopLevel_Command.Relay_Set_State(Dome_TopLevel_Command.Relays.CCD, CheckState.Checked, "")
            Case "rel_ccd_off"
                Dome_TopLevel_Command.Relay_Set_State(Dome_TopLevel_Command.Relays.CCD, CheckState.Unchecked, "")


            Case "rel_light_on"
                Dome_TopLevel_Command.Relay_Set_State(Dome_TopLevel_Command.Relays.LIGHT, CheckState.Checked, "")
            Case "rel_light_off"
                Dome_TopLevel_Command.Relay_Set_State(Dome_TopLevel_Command.Relays.LIGHT, CheckState.Unchecked, "")

            Case "rel_fan_on"
                Dome_TopLevel_Command.Relay_Set_State(Dome_TopLevel_Command.Relays.FAN, CheckState.Checked, "")
            Case "rel_fan_off"
                Dome_TopLevel_Command.Relay_Set_State(Dome_TopLevel_Command.Relays.FAN, CheckState.Unchecked, "")

            Case "rel_1_on"
                Dome_TopLevel_Command.Relay_Set_State(Dome_TopLevel_Command.Relays.REL_1, CheckState.Checked, "")
            Case "rel_1_off"
                Dome_TopLevel_Command.Relay_Set_State(Dome_TopLevel_Command.Relays.REL_1, CheckState.Unchecked, "")
            Case "rel_2_on"
                Dome_TopLevel_Command.Relay_Set_State(Dome_TopLevel_Command.Relays.REL_2, CheckState.Checked, "")
            Case "rel_2_off"
                Dome_TopLevel_Command.Relay_Set_State(Dome_TopLevel_Command.Relays.REL_2, CheckState.Unchecked, "")

            Case "rel_3_on"
                Dome_TopLevel_Command.Relay_Set_State(Dome_TopLevel_Command.Relays.REL_3, CheckState.Checked, "")
            Case "rel_3_off"
                Dome_TopLevel_Command.Relay_Set_State(Dome_TopLevel_Command.Relays.REL_3, CheckState.Unchecked, "")

            Case "rel_4_on"
                Dome_TopLevel_Command.Relay_Set_State(Dome_TopLevel_Command.Relays.REL_4, CheckState.Checked, "")
            Case "rel_4_off"
                Dome_TopLevel_Command.Relay_Set_State(Dome_TopLevel_Command.Relays.REL_4, CheckState.Unchecked, "")
                'MiveVia Generic Relay commands
            Case "switch_all_on"
                Switch_All_On()
            Case "switch_all_off"
                Switch_All_Off()
            Case "dome_find_home"
                Dome_Find_Home()
            Case "dome_derotate"
                Dome_Derotate()
            Case "dome_error"
                ' Functions that return Integer, Boolean or Double are turned into this function's
                ' String result on return. For example, True becomes "True".
                Return (Dome_Error())
            Case "dome_wait_1000ms"
                Dome_Wait()
            Case "dome_scope_connect"
                Dome_Scope_Connect()
            Case "dome_scope_disconnect"
                Dome_Scope_DisConnect()
            Case "dome_scope_is_connected"
                Return (Dome_ScopeIsConnected())
            Case "dome_scope_ra"
                Return (Dome_ScopeRa())
            Case "dome_scope_dec"
                Return (Dome_ScopeDec())
            Case "dome_scope_az"
                Return (Dome_ScopeAz())
            Case "dome_scope_alt"
                Return (Dome_ScopeAlt())
            Case "get_telescopetodomeposition"
                Return (Get_TelescopeToDomePosition())
            Case "shutter_1_open"
                ' The shutter number (1 or 2) is passed to the shared helpers.
                Dome_TopLevel_Command.myDomeShutter_Open_Top(1)
            Case "shutter_1_close"
                Dome_TopLevel_Command.myDomeShutter_Close_Top(1)
            Case "shutter_2_open"
                Dome_TopLevel_Command.myDomeShutter_Open_Top(2)
            Case "shutter_2_close"
                Dome_TopLevel_Command.myDomeShutter_Close_Top(2)
            Case "calibrate_dome_az_encoder"
                Dome_Calibrate_Az_Encoder()
            Case "calibrate_dome_inertia"
                Dome_Calibrate_Inertia()
            Case "reset_dome_az_encoder"
                Dome_TopLevel_Command.Reset_DomeCounter_Top()
            Case "reset_dome_rotate_encoder"
                Dome_TopLevel_Command.Reset_DerotateCounter_Top()
            Case "restore_default"
                Restore_Default()

            Case "temperature_in_dome"
                ' Weather values come from the last Y point of the main form's graph lists, so
                ' they need the main form to exist.
                Return myDome.MiveViaMainForm.GetLastPoint_Y(myDome.MiveViaMainForm.List_TemperatureInDome)
            Case "temperature_outside_dome"
                Return myDome.MiveViaMainForm.GetLastPoint_Y(myDome.MiveViaMainForm.List_TemperatureOutSideDome)
            Case "temperature_humidity_sensor"
                Return myDome.MiveViaMainForm.GetLastPoint_Y(myDome.MiveViaMainForm.List_TemperatureHumSensor)
            Case "humidity_humidity_sensor"
                Return myDome.MiveViaMainForm.GetLastPoint_Y(myDome.MiveViaMainForm.List_Humidity)
            Case "pressure"
                Return myDome.MiveViaMainForm.GetLastPoint_Y(myDome.MiveViaMainForm.List_Preassure)
            Case "dew_point"
                ' The dew point is calculated from the latest outside temperature and humidity
                ' points.
                Return myDome.m_Weather.Dew_Point(myDome.MiveViaMainForm.GetLastPoint_Y(myDome.MiveViaMainForm.List_TemperatureOutSideDome), myDome.MiveViaMainForm.GetLastPoint_Y(myDome.MiveViaMainForm.List_Humidity))
            Case "wind_speed"
                Return myDome.MiveViaMainForm.GetLastPoint_Y(myDome.MiveViaMainForm.List_Weather_Station_Wind_Speed)
            Case "wind_direction"
                Return myDome.MiveViaMainForm.GetLastPoint_Y(myDome.MiveViaMainForm.List_Weather_Station_Wind_Direction)
            Case "temperature_in_from_weather_station"
                Return myDome.MiveViaMainForm.GetLastPoint_Y(myDome.MiveViaMainForm.List_Weather_Station_Temp_In)
            Case "temperature_out_from_weather_station"
                Return myDome.MiveViaMainForm.GetLastPoint_Y(myDome.MiveViaMainForm.List_Weather_Station_Temp_Out)
            Case "cloud_sensor_day_night"
                Return myDome.MiveViaMainForm.GetLastPoint_Y(myDome.MiveViaMainForm.List_Cloud_Sensor_Day_Night)
            Case "cloud_sensor_clear_cloudy"
                Return myDome.MiveViaMainForm.GetLastPoint_Y(myDome.MiveViaMainForm.List_Cloud_Sensor_Clouds)
            Case "cloud_sensor_rain"
                Return myDome.m_Weather.RainSensorStatusTxt
            Case "shutter_link_strength"
                ' The multimeter readings fall back to 0 when no card object exists.
                If myDome.card IsNot Nothing Then Return myDome.card.Multimeter_LinkStrength_Get Else Return 0
            Case "analog_input_shutter"
                If myDome.card IsNot Nothing Then Return myDome.card.Multimeter_PowerSource12V_Battery_Shutter_Get Else Return 0
            Case "analog_input_main"
                If myDome.card IsNot Nothing Then Return myDome.card.Multimeter_PowerSource12V_Battery_Main_Get Else Return 0
            Case "internal_sensor_observatory_safe"
                If myDome.card IsNot Nothing Then
                    ' Each input sensor returns 1 when Checked and 0 otherwise. It returns -1 when
                    ' there is no card, which separates a missing card from an inactive input.
                    Return If(myDome.card.Input_ObservatorySafe_Get = CheckState.Checked, 1, 0)
                Else
                    Return -1
                End If
            Case "internal_sensor_clouds"
                If myDome.card IsNot Nothing Then
                    Return If(myDome.card.Input_CloudSensor_Get = CheckState.Checked, 1, 0)
                Else
                    Return -1
                End If
            Case "internal_sensor_rain"
                If myDome.card IsNot Nothing Then
                    Return If(myDome.card.Input_RainSensor_Get = CheckState.Checked, 1, 0)
                Else
                    Return -1
                End If
            Case "internal_sensor_power_failure"
                If myDome.card IsNot Nothing Then
                    Return If(myDome.card.Input_PowerFailure_Get = CheckState.Checked, 1, 0)
                Else
                    Return -1
                End If
            Case "internal_sensor_free_input"
                If myDome.card IsNot Nothing Then
                    Return If(myDome.card.Input_FreeInputSensor_Get = CheckState.Checked, 1, 0)
                Else
                    Return -1
                End If
            Case "internal_sensor_scope_at_home"
                If myDome.card IsNot Nothing Then
                    Return If(myDome.card.Input_ScopeAtHomeSensor_Get = CheckState.Checked, 1, 0)
                Else
                    Return -1
                End If
            Case "scope_sync"
                ' The sync, goto and stop commands are sent to the main form's handlers. p1
                ' carries the argument, for example "goto 120".
                myDome.MiveViaMainForm.MyDome_ScopeSync_Click(p1)
            Case "wind_sync"
                myDome.MiveViaMainForm.myDome_WindSync_Click(p1)
            Case "sky_sync"
                myDome.MiveViaMainForm.myDome_TrackSky_Click(p1)
            Case "weather_protect"
                myDome.MiveViaMainForm.myDome_Weather_Protect_Click(p1)
            Case "goto"
                myDome.MiveViaMainForm.MyDome_GoTo(p1)
            Case "enc_goto"
                myDome.MiveViaMainForm.MyDome_ENC_GoTo_Click(p1)
            Case "stop"
                myDome.MiveViaMainForm.myDome_Stop_Click()

            ' These get-state labels are written mixed-case and lowered at run time, so they
            ' compare against the lowered command like the other labels.
            Case "Rel_Scope_Get_State".ToLower
                Return Dome_TopLevel_Command.Relay_Get_State(Dome_TopLevel_Command.Relays.SCOPE)
            Case "Rel_CCD_Get_State".ToLower
                Return Dome_TopLevel_Command.Relay_Get_State(Dome_TopLevel_Command.Relays.CCD)

            Case "Rel_Light_Get_State".ToLower
                Return Dome_TopLevel_Command.Relay_Get_State(Dome_TopLevel_Command.Relays.LIGHT)
            Case "Rel_Fan_Get_State".ToLower
                Return Dome_TopLevel_Command.Relay_Get_State(Dome_TopLevel_Command.Relays.FAN)

            Case "Rel_REL_1_Get_State".ToLower
                Return Dome_TopLevel_Command.Relay_Get_State(Dome_TopLevel_Command.Relays.REL_1)
            Case "Rel_REL_2_Get_State".ToLower
                Return Dome_TopLevel_Command.Relay_Get_State(Dome_TopLevel_Command.Relays.REL_2)
            Case "Rel_REL_3_Get_State".ToLower
                Return Dome_TopLevel_Command.Relay_Get_State(Dome_TopLevel_Command.Relays.REL_3)
            Case "Rel_REL_4_Get_State".ToLower
                Return Dome_TopLevel_Command.Relay_Get_State(Dome_TopLevel_Command.Relays.REL_4)

            Case "Shutter_1_Open_Get_State".ToLower
                Return Dome_TopLevel_Command.Relay_Get_State(Dome_TopLevel_Command.Relays.REL_SHUTTER_1_OPEN)
            Case "Shutter_1_Close_Get_State".ToLower
                Return Dome_TopLevel_Command.Relay_Get_State(Dome_TopLevel_Command.Relays.REL_SHUTTER_1_CLOSE)
            Case "Shutter_2_Open_Get_State".ToLower
                Return Dome_TopLevel_Command.Relay_Get_State(Dome_TopLevel_Command.Relays.REL_SHUTTER_2_OPEN)
            Case "Shutter_2_Close_Get_State".ToLower
                Return Dome_TopLevel_Command.Relay_Get_State(Dome_TopLevel_Command.Relays.REL_SHUTTER_2_CLOSE)

            Case "Rel_Dome_CW_Get_State".ToLower
                Return Dome_TopLevel_Command.Relay_Get_State(Dome_TopLevel_Command.Relays.DOME_CW)
            Case "Rel_Dome_CCW_Get_State".ToLower
                Return Dome_TopLevel_Command.Relay_Get_State(Dome_TopLevel_Command.Relays.DOME_CCW)

            Case "card_power_off"
                ' Card power is written and read on myDome.card directly, with no check for
                ' Nothing.
                myDome.card.Power_OnOff_Set(CheckState.Unchecked)
            Case "card_power_on"
                myDome.card.Power_OnOff_Set(CheckState.Checked)
            Case "card_power_get_state"
                Return myDome.card.Power_OnOff_Get()

            Case "dome_relative_rotate"
                ' The offset is added to the current azimuth. With DomeAz 100 and
                ' "dome_relative_rotate -30", MyDome_GoTo receives 70.
                myDome.MiveViaMainForm.MyDome_GoTo(myDome.DomeAz + Dome_TopLevel_Command.My_CDbl(p1))

            ' "mode" and "domeaction" return the current shared values. They are not listed in
            ' SupportedActions.
            Case "mode"
                Return myDome.Mode
            Case "domeaction"
                Return myDome.DomeAction

            Case Else
        End Select

        Return retValue

    End Function


#End Region

End Class
