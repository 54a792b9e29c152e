' Holds the dome controller's shared state as module-level fields that forms and background
' workers read and write directly: the I/O card object, dome azimuth and counters, pending command
' lists and configuration helpers. Position data flows from the card's azimuth counter through
' GetDomeMoveDirectionAndDomeAzPosition into DomeAz, which the home, park, go-to and rotate
' routines compare against targets in degrees. Motion requests either set card.DomeCommand and the
' rotate outputs directly or are queued with DomeAction_List_Add_Command, and the CW/CCW helpers
' stop the dome when the card's range checks fail. Settings live in My.Settings and are mirrored
' to the ASCOM profile under csDriverID, and profile loads happen only while that ID is
' registered. A geometry section turns a telescope pointing into a dome azimuth by intersecting
' the optical ray with the dome sphere, optionally overridden by a mapped-point table.
Option Strict Off
Option Explicit On
Imports System.IO

Module myDome


    ''' <summary>
    ''' The one card instance shared by every routine here; most of them first pass it to
    ''' MiveViaUSB_cardExists_Top and return early when that check fails.
    ''' </summary>
    Public card As CardIo
    ''' <summary>
    ''' Last rotation direction; DomeRotateCW and DomeRotateCCW set it, and it is handed to the
    ''' card's counter read and range checks.
    ''' </summary>
    Public Direction As CardIo.TDomeState
    Public Global_Telescope As Class_Telescope
    Public CardError As New MyError
    Public DriverError As New MyError
    Public Telescope_Action_Command As Telescope_Cmd
    Public CardPowerStatus As CardIo.PowerStatus
    ''' <summary>
    ''' Chooses the direction of RWConfigLine and Config_Read_Write_to_Registry: selSave writes the
    ''' setting into the ASCOM profile, selLoad reads it back.
    ''' </summary>
    Public Enum TReadWriteSelector
        selSave = 1
        selLoad = 2
    End Enum
    ''' <summary>
    ''' Zero, the value for "no error" in the st_Errors numbering below.
    ''' </summary>
    Public Const NO_ERROR As UInteger = st_Errors._NoErrors

    Public F_DomeMap As DomeMap
    Public ConfigForm As Config
    Public m_Weather As Weather

    ''' <summary>
    ''' Start time and check flags for each shutter's move; the DeltaT fields are taken from Now
    ''' while the module initialises, so they start at about zero.
    ''' </summary>
    Public timeCounter_Shutter_1_Start_Move As DateTime = Now
    Public Check_Shutter_1_StartTime As Boolean = False
    Public Check_Shutter_1_MoveTime As Boolean = False
    Public DeltaT_Shutter_1_StartDelay As TimeSpan = Now.Subtract(timeCounter_Shutter_1_Start_Move)
    Public timeCounter_Shutter_2_Start_Move As DateTime = Now
    Public Check_Shutter_2_StartTime As Boolean = False
    Public Check_Shutter_2_MoveTime As Boolean = False
    Public DeltaT_Shutter_2_StartDelay As TimeSpan = Now.Subtract(timeCounter_Shutter_2_Start_Move)

    ''' <summary>
    ''' Error codes grouped by range: 0 for none, 1 to 18 for the card driver API, 100 to 112 for
    ''' the card itself, 1000s for dome operations, 1200s for power, 2000s for driver internals,
    ''' 3001 for reconnect and 4000s for telescope commands.
    ''' </summary>
    Public Enum st_Errors As UInteger
        _NoErrors = 0
        'Error from card Driver API 
        FT_INVALID_HANDLE = 1
        FT_DEVICE_NOT_FOUND = 2
        FT_DEVICE_NOT_OPENED = 3
        FT_IO_ERROR = 4
        FT_INSUFFICIENT_RESOURCES = 5
        FT_INVALID_PARAMETER = 6
        FT_INVALID_BAUD_RATE = 7
        FT_DEVICE_NOT_OPENED_FOR_ERASE = 8
        FT_DEVICE_NOT_OPENED_FOR_WRITE = 9
        FT_FAILED_TO_WRITE_DEVICE = 10
        FT_EEPROM_READ_FAILED = 11
        FT_EEPROM_WRITE_FAILED = 12
        FT_EEPROM_ERASE_FAILED = 13
        FT_EEPROM_NOT_PRESENT = 14
        FT_EEPROM_NOT_PROGRAMMED = 15
        FT_INVALID_ARGS = 16
        FT_NOT_SUPPORTED = 17
        FT_OTHER_ERROR = 18
        'ERROR FROM USB CARD
        Card_NO_CONNECTION = 100
        Card_READ_TIMEOUT_ERROR = 101
        Card_WRITE_TIMEOUT_ERROR = 102
        Card_CHECKSUM_ERROR = 103
        Card_PACKET_LENGTH_ERROR = 104
        Card_FUNCTION_NOT_SUPPORTED_BY_FIRMWARE = 105
        Card_PARAM_ERROR = 106
        Card_BUSY_ERROR = 107
        Card_AUTHORISATION_ERROR = 108
        Card_MONTION_CONFLICT = 109
        Card_FUNCTION_NOT_SUPPORTED = 110
        Card_COMMAND_SYNC_ERROR = 111
        Card_On_StandBy = 112
        'ERRORS OF DOME OPERATIONS
        Dome_Rotate_Too_Slow = 1000
        Shutter_1_Not_Start = 1101 'ShutterCounterDropFast
        Shutter_1_Move_To_Long = 1102
        Shutter_2_Not_Start = 1110 'ShutterCounterDropFast
        Shutter_2_Move_To_Long = 1111
        Shutters_Close_On_Free_Input_Signal = 1106
        Shutters_Close_On_Bad_Weather_Signal = 1114
        Shutters_To_Small_Link_Value = 1115
        Shutters_Close_On_SafeSwich = 1116
        Shutters_Open_Close_Only_if_Telescope_AtPark = 1117


        Weather_Protect = 1103
        'ERRORS OF Power Failure
        Power_GoTo_Failure = 1200
        Power_Fail_or_Battery_Low = 1201
        Power_No_Main_Power = 1202
        Power_Battery_Too_Low_Shutter = 1203
        Power_Battery_Too_Low_Dome = 1204
        'Dome Range Sensing Errors
        Range_GoTo_Az_Not_In_Range = 1107
        Range_GoTo_RotateAngle_Not_In_Range = 1108
        Range_Dome_Out_Of_Limits = 1109
        'Driver Time error
        Driver_Session_Time_To_Long = 1112
        Driver_Computer_Lost_Internet_Connection = 1113
        'Driver internal
        Driver_Communication_Conflict = 2000
        Close_Shutter_On_Time = 2001

        'Card Reconnect Error
        Card_Reconnect_Error = 3001
        telescopeConnect = 4001
        telescopeDisconnect = 4002
        telescopePark = 4003
        telescopeUnPark = 4004
        telescopeSlewToAltAz = 4005
        telescopeSlewToRaDec = 4006
        telescopeHome = 4007
End Enum

    ''' <summary>
    ''' One queued dome command with its action and two parameters held as strings, plus the text of
    ''' the script line it came from.
    ''' </summary>
    Public Structure TDomeAction
        Public dome_action_command As CardIo.TAction
        Public param1 As String
        Public param2 As String
        Public ScriptInfo As String
    End Structure

    ''' <summary>
    ''' One queued telescope command; which target fields matter, RA/Dec or Alt/Az, depends on the
    ''' command.
    ''' </summary>
    Public Structure TTelescopeAction
        Public telescope_action_command As Telescope_Cmd
        Public ra As Double
        Public dec As Double
        Public alt As Double
        Public az As Double
        Public ScriptInfo As String
    End Structure

    ''' <summary>
    ''' Used only by CalibrateDome: it keeps the last azimuth counter seen above 50 during the
    ''' calibration turn, and that value is offered as the new counts-per-360° setting.
    ''' </summary>
    Dim AzCounterOld As Integer

    ''' <summary>
    ''' Counter and time at the start of a move, written by SaveStartMovePosition.
    ''' </summary>
    Public CounterMoveStart As Integer
    Public timeCounterMoveStart As DateTime
    Public Points As New Class_DomeMapPoints
    ''' <summary>
    ''' Private constant for the geometry routines; TelescopeToDomePosition, CalcDomeAzAlt, Asin and
    ''' Atn2 all work in radians with it.
    ''' </summary>
    Private pi As Double = 3.141592653589793
    ''' <summary>
    ''' Set by TelescopeToDomePosition to "St." when the last azimuth came from the geometric model
    ''' and to "Map." when it came from the map-point table.
    ''' </summary>
    Public MapPointsIndicator As String = "St."
    Public HelpFileName As String = My.Computer.FileSystem.GetParentPath(My.Application.Info.DirectoryPath) & "\Help\MiveViaDomeDriverHelp.chm"
    Public DefaultProgramLogFileName As String = "c:\MiveVia\MiveViaUSBCard_Log.txt"
    Public DefaultProgramLogASCOMFileName As String = "c:\MiveVia\MiveViaUSBCard_Log_ASCOM.txt"
    Public DefaultProgramLogCurrentStatusFileName As String = "c:\MiveVia\DomeState\MiveViaUSBCard_Current_Status.txt"
    Public DefaultProgramLogCardError As String = "c:\MiveVia\MiveViaUSBCard_Card_Error_Log.txt"
    Public mNewFirmvareVersion As String = "1.8"
    ''' <summary>
    ''' Calibration stage for CalibrateDome: 0 waits for the home sensor, 1 counts a full turn, 2
    ''' means the turn is finished and the user is asked, and 4 does the cleanup and resets to 0.
    ''' </summary>
    Public waitForHomeSensor As Integer = 0

    ''' <summary>
    ''' Current dome action. GoToAzPosition refuses to start while it is DomeStop, and Slewing_ASCOM
    ''' reports motion while it is Dome_GoToAzPosition.
    ''' </summary>
    Public DomeAction As CardIo.TAction = CardIo.TAction.DomeDoNothing
    Public DomeActionOld As CardIo.TAction = CardIo.TAction.DomeDoNothing
    Public Mode As CardIo.TAction = CardIo.TAction.DomeDoNothing
    ''' <summary>
    ''' Raw state word read from the card on each poll.
    ''' </summary>
    Public DomeStateCurrent As Long = 0
    ''' <summary>
    ''' Dome azimuth in degrees, recomputed from DomeAzCounter by GetDomeAzPosition on each poll.
    ''' </summary>
    Public DomeAz As Double = 0
    Public DomeAzCounter As Long = 0
    Public DomeAzCounterOld As Long = 0
    Public DomeAzOld As Double = 0
    ''' <summary>
    ''' Total counter ticks travelled in either direction, summed from absolute DAz steps on each
    ''' poll.
    ''' </summary>
    Public DomeAzCounter_DomeWay As Long = 0
    ''' <summary>
    ''' Go-to target in degrees; the CW/CCW helpers set it a few degrees ahead of DomeAz, and
    ''' GoToAzPosition sets it to the normalised request.
    ''' </summary>
    Public DomeGoToAz As Double = 0
    Public DomeGoToAz_Encoder As Double = 0
    Public Shutter_1_GoTo_Angle As Double = 0
    Public Shutter_2_GoTo_Angle As Double = 0
    Public DomeGoToAzOld As Double = 0
    ''' <summary>
    ''' Rotation counter, seeded from settings in DomeInit and re-read from the card each poll. Its
    ''' sign opens the fallback branch in the CW and CCW helpers.
    ''' </summary>
    Public DomeRotateCounter As Long = 0

    Public log As New MyLog

    ''' <summary>
    ''' Pending dome commands, each with the fields of TDomeAction.
    ''' </summary>
    Public DomeAction_List As New List(Of TDomeAction)
    Public Global_Telescope_Command_OldControll As Telescope_Cmd = Telescope_Cmd.DoNothing
    Public Telescope_Action_List As New List(Of TTelescopeAction)

    ''' <summary>
    ''' Created when the module first initialises. The poll routine reads the cancel flags of this
    ''' form's background workers, and the temperature and label routines read from and write to its
    ''' controls.
    ''' </summary>
    Public MiveViaMainForm As New MiveViaMain
    Public NewVersionFromWeb As String = ""

    Public What_New As String = ""
    ''' <summary>
    ''' Downloads a text file from the settings URL. Its first line is taken as the newest driver
    ''' version and the rest is kept in What_New. Any exception, such as no network or a bad URL,
    ''' makes the result False.
    ''' </summary>
    Function CheckForNewDriverVersion() As Boolean

        Try

            Dim myWebClient As New System.Net.WebClient

            Dim strReader As StreamReader = New StreamReader(myWebClient.OpenRead(My.Settings.Def_Version_Info_Url))


            Dim NewDriverVersion As String = strReader.ReadLine
            What_New = strReader.ReadToEnd
            strReader.Close()

            ' An empty first line leaves NewVersionFromWeb unchanged and ends the function without
            ' a Return, so the Boolean default False comes back.
            If NewDriverVersion <> "" Then
                NewVersionFromWeb = NewDriverVersion

                If (NewDriverVersion > getVersionNumber()) Then
                    Return True
                Else
                    Return False
                End If
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function

    Function getVersionNumber() As String
        getVersionNumber = My.Application.Info.Version.Major & "." & _
                      My.Application.Info.Version.MajorRevision & "." & _
                       My.Application.Info.Version.Minor & "." & _
                       My.Application.Info.Version.MinorRevision

    End Function


    Public csDriverID As String = "ASCOM.SolraVex.DomeLS"
    Public csDriverDescription As String = "SolraVex Local Server"

    ''' <summary>
    ''' Reports whether csDriverID is registered as a Dome. DeviceType is set on the shared profile
    ''' first because the ASCOM Profile looks the ID up under its current device type.
    ''' </summary>
    Public Function AscomProfileIsRegistered() As Boolean
        If (IsNothing(DomeProfile) = False) Then
            DomeProfile.DeviceType = "Dome"
            If (DomeProfile.IsRegistered(csDriverID) = True) Then
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Shared ASCOM profile object used for all reads and writes of driver settings, including the
    ''' calibration result written by CalibrateDome.
    ''' </summary>
    Public DomeProfile As New ASCOM.Utilities.Profile

    ''' <summary>
    ''' Loads or saves one named setting. A load replaces value only when the profile is registered,
    ''' but the type fix-up after it runs on every load. Any exception shows a message box and
    ''' leaves value as last assigned.
    ''' </summary>
    Sub RWConfigLine(ByVal ReadWriteSelector As TReadWriteSelector, ByVal Name As String, ByRef value As Object)
        Try
            Select Case ReadWriteSelector
                Case TReadWriteSelector.selLoad
                    If (AscomProfileIsRegistered() = True) Then
                        value = DomeProfile.GetValue(csDriverID, Name)
                    End If
                Case TReadWriteSelector.selSave
                    DomeProfile.WriteValue(csDriverID, Name, value)
            End Select

            If ReadWriteSelector = TReadWriteSelector.selLoad Then
                ' The target type comes from the value already held in My.Settings, not from the
                ' profile entry. An empty string for a non-string setting becomes 0 first, so the
                ' conversions below get a numeric value.
                If value = "" And My.Settings.Item(Name).GetType.FullName <> "System.String" Then value = 0
                ' The conversion is picked by the CLR type name of the current setting value; a
                ' type with no matching case keeps whatever the profile returned.
                Select Case My.Settings.Item(Name).GetType.FullName
                    Case "System.Integer"
                        value = CInt(value)
                    Case "System.Int32"
                        value = CInt(value)
                    Case "System.Int64"
                        value = CLng(value)
                    Case "System.Long"
                        value = CLng(value)
                    Case "System.Double"
                        value = CDbl(value)
                    Case "System.Date"
                        value = CDate(value)
                    Case "System.Boolean"
                        value = CBool(value)
                    Case "System.Byte"
                        value = CByte(value)
                End Select
            End If
        Catch ex As Exception
            MsgBox("Error - Read/Write Config Values from ASCOM Profile")
        End Try
    End Sub

    ''' <summary>
    ''' Runs RWConfigLine over every setting, and nothing happens in either direction unless the
    ''' profile is registered. My.Settings.Item(name) is a property passed ByRef, so VB copies the
    ''' loaded value back into the setting after each call; that copy is how a load updates
    ''' My.Settings.
    ''' </summary>
    Sub Config_Read_Write_to_Registry(ByVal ReadWriteSelector As TReadWriteSelector)
        If (AscomProfileIsRegistered() = True) Then
            For Each Sitting As System.Configuration.SettingsProperty In My.Settings.Properties
                RWConfigLine(ReadWriteSelector, Sitting.Name, My.Settings.Item(Sitting.Name))
            Next
        End If
    End Sub


    Public def_RegFileName = "c:\MiveVia\MiveVia_Reg_Info.txt"

    ''' <summary>
    ''' Converts the azimuth counter to degrees. The counter runs backwards from the home position:
    ''' each tick is 360 / Def_DomeAzCounterFor360 degrees, and counter 0 is exactly the home
    ''' azimuth.
    ''' </summary>
    Function GetDomeAzPosition(ByVal DomeAzCounter As Integer) As Double
        Dim WholeTurns As Double

        If (DomeAzCounter = 0) Then
            GetDomeAzPosition = My.Settings.Def_DomeHomePosition
        Else
            ' With home 10° and 400 ticks per turn, counter 100 gives 10 + 0.9 × (400 − 100) =
            ' 280°. Counter 10 gives 10 + 0.9 × 390 = 361°, which the next step folds to 1°.
            GetDomeAzPosition = My.Settings.Def_DomeHomePosition + (360 / My.Settings.Def_DomeAzCounterFor360) * (My.Settings.Def_DomeAzCounterFor360 - DomeAzCounter)
            WholeTurns = System.Math.Truncate(GetDomeAzPosition / 360)
            If (GetDomeAzPosition >= 360) Then
                GetDomeAzPosition = GetDomeAzPosition - (WholeTurns * 360)
            End If
            If (GetDomeAzPosition < 0) Then
                ' A counter past a full turn makes the sum negative. For example, home 0 and
                ' counter 500 give 0.9 × (−100) = −90; WholeTurns is 0, so the result is 360 − 90
                ' = 270°.
                GetDomeAzPosition = 360 - (WholeTurns * 360) - (-1 * GetDomeAzPosition)
            End If
        End If
    End Function

    ''' <summary>
    ''' Turns the rotation counter into a signed angle. The formula reads the module field
    ''' DomeRotateCounter. Home's fractional part survives because CInt(home) is subtracted from
    ''' home.
    ''' </summary>
    Function GetDomeRotateAngle(ByVal RotateCounter As Integer) As Double
        Dim dz As Integer
        dz = CInt(My.Settings.Def_DomeHomePosition)

        ' With home 10, 400 ticks and DomeRotateCounter 0, the result is −10 − 360 + 10 + 0.9 ×
        ' 400 = 0. With DomeRotateCounter 100 it is 0.9 × 300 − 360 = −90.
        GetDomeRotateAngle = -1 * dz - 360 + My.Settings.Def_DomeHomePosition + (360 / My.Settings.Def_DomeAzCounterFor360) * (My.Settings.Def_DomeAzCounterFor360 - DomeRotateCounter)


    End Function

    ''' <summary>
    ''' Folds any angle into 0 to 360 by subtracting the nearest whole turn. Math.Round rounds
    ''' halves to even, so 540 goes to 540 − 720 = −180 and then 180, while 370 goes to 10. The
    ''' argument is untyped, so the arithmetic is late-bound.
    ''' </summary>
    Public Function Mod360(ByVal az) As Double
        Mod360 = az - (Math.Round(az / 360, 0) * 360)
        ' The remainder lies in −180..180 before this step. Adding 360 to a tiny negative value
        ' can round to exactly 360, which is why InRange360 checks for 360.
        If Mod360 < 0 Then Mod360 = Mod360 + 360
    End Function


    ''' <summary>
    ''' Inclusive at both ends; the parameters are untyped, so any numeric mix compares late-bound.
    ''' </summary>
    Public Function InRange(ByVal s_From, ByVal s_To, ByVal azimuth)
        InRange = (azimuth >= s_From) And (azimuth <= s_To)
    End Function

    ''' <summary>
    ''' Tests whether azimuth lies on the arc from s_From clockwise to s_To after folding all three
    ''' into 0 to 360. From 350 to 10 is a wrapped arc, so 5 counts as inside and 180 does not.
    ''' </summary>
    Public Function InRange360(ByVal s_From, ByVal s_To, ByVal azimuth)
        Dim IsRange As Object = False
        s_From = Mod360(s_From)
        s_To = Mod360(s_To)
        azimuth = Mod360(azimuth)
        If s_From = 360 Then s_From = 0
        If s_To = 360 Then s_To = 0
        If azimuth = 360 Then azimuth = 0
        ' When the two bounds are equal, both tests run and the second wins: InRange(from, 360) Or
        ' InRange(0, from) is true for every azimuth, so equal bounds mean the whole circle.
        If s_From <= s_To Then IsRange = InRange(s_From, s_To, azimuth)
        If s_From >= s_To Then IsRange = InRange(s_From, 360, azimuth) Or InRange(0, s_To, azimuth)
        InRange360 = IsRange
    End Function


    ''' <summary>
    ''' The dome counts as home when the card's home input is checked or when DomeAz, rounded to
    ''' whole degrees, lies within ±HomeSensorAccuracy of the rounded home setting. With no card it
    ''' is False.
    ''' </summary>
    Function GetDomeAtHome() As Boolean

        If MiveViaUSB_cardExists_Top(card) = False Then
            Return False
        End If

        Dim Home_Sensor As CheckState = card(CardIo.TInpRole.AtHome)
        Dim HomeEstimate As Double = Math.Round(My.Settings.Def_DomeHomePosition, 0)
        ' With home 359.6 the estimate is 360, so the window runs from 359 to 361. InRange360
        ' folds that to the wrapped arc 359..1, so DomeAz values that round to 359, 0 or 1 all
        ' count as home.
        GetDomeAtHome = ((Home_Sensor = CheckState.Checked) Or (InRange360(HomeEstimate - HomeSensorAccuracy, HomeEstimate + HomeSensorAccuracy, Math.Round(DomeAz, 0))))


    End Function

    ''' <summary>
    ''' Half-width in degrees of the home and park windows. Positions are rounded to whole degrees
    ''' first, so a value of 1 accepts three whole-degree readings.
    ''' </summary>
    Public HomeSensorAccuracy As Double = 1
    Public DomeAtPark As Boolean = False
    ''' <summary>
    ''' When set, TelescopeToDomePosition adds pi to the computed azimuth, putting the dome opening
    ''' on the opposite side.
    ''' </summary>
    Public DomeInOpisitPosition As Boolean = False
    ''' <summary>
    ''' Park is detected only from the azimuth window around Def_DomeParkPosition; no card input is
    ''' read for it. With no card it is False.
    ''' </summary>
    Function GetDomeAtpark() As Boolean
        If MiveViaUSB_cardExists_Top(card) = False Then
            Return False
        End If


        Dim ParkEstimate As Double = Math.Round(My.Settings.Def_DomeParkPosition, 0)
        GetDomeAtpark = InRange360(ParkEstimate - HomeSensorAccuracy, ParkEstimate + HomeSensorAccuracy, Math.Round(DomeAz, 0))


    End Function

    ''' <summary>
    ''' Maps the card's shutter states to the ASCOM shutter states. With two shutters enabled, both
    ''' are combined into one answer; with no card the answer is shutterError.
    ''' </summary>
    Function GetShutterStatus() As DeviceInterface.ShutterState
        Dim Shutter_1_Status As Integer = -1
        Dim Shutter_2_Status As Integer = -1

        If card Is Nothing Then Return DeviceInterface.ShutterState.shutterError

        Select Case card.Shutter_1_State
            Case CardIo.TShutterState.ShutterIsOpening
                Shutter_1_Status = DeviceInterface.ShutterState.shutterOpening
            Case CardIo.TShutterState.ShutterIsClosing
                Shutter_1_Status = DeviceInterface.ShutterState.shutterClosing
            Case CardIo.TShutterState.ShutterIsOpen
                Shutter_1_Status = DeviceInterface.ShutterState.shutterOpen
            Case CardIo.TShutterState.ShutterIsClose
                Shutter_1_Status = DeviceInterface.ShutterState.shutterClosed
            Case Else
                Shutter_1_Status = DeviceInterface.ShutterState.shutterError
        End Select


        If My.Settings.Def_Use_Two_Shutters = False Then
            GetShutterStatus = Shutter_1_Status

        ElseIf My.Settings.Def_Use_Two_Shutters = True Then
            Select Case card.Shutter_2_State
                Case CardIo.TShutterState.ShutterIsOpening
                    Shutter_2_Status = DeviceInterface.ShutterState.shutterOpening
                Case CardIo.TShutterState.ShutterIsClosing
                    Shutter_2_Status = DeviceInterface.ShutterState.shutterClosing
                Case CardIo.TShutterState.ShutterIsOpen
                    Shutter_2_Status = DeviceInterface.ShutterState.shutterOpen
                Case CardIo.TShutterState.ShutterIsClose
                    Shutter_2_Status = DeviceInterface.ShutterState.shutterClosed
                Case Else
                    Shutter_2_Status = DeviceInterface.ShutterState.shutterError
            End Select


            ' With two shutters the checks go in priority order: any opening shutter wins, then
            ' any closing, then any open. Closed needs both shutters closed. Every mapped pair
            ' reaches one of these returns; for example, open plus error reports open.
            If (Shutter_1_Status = DeviceInterface.ShutterState.shutterOpening Or Shutter_2_Status = DeviceInterface.ShutterState.shutterOpening) Then
                Return DeviceInterface.ShutterState.shutterOpening
            End If
            If (Shutter_1_Status = DeviceInterface.ShutterState.shutterClosing Or Shutter_2_Status = DeviceInterface.ShutterState.shutterClosing) Then
                Return DeviceInterface.ShutterState.shutterClosing
            End If
            If (Shutter_1_Status = DeviceInterface.ShutterState.shutterOpen Or Shutter_2_Status = DeviceInterface.ShutterState.shutterOpen) Then
                Return DeviceInterface.ShutterState.shutterOpen
            End If
            If (Shutter_1_Status = DeviceInterface.ShutterState.shutterClosed And Shutter_2_Status = DeviceInterface.ShutterState.shutterClosed) Then
                Return DeviceInterface.ShutterState.shutterClosed
            End If
            If (Shutter_1_Status = DeviceInterface.ShutterState.shutterError Or Shutter_2_Status = DeviceInterface.ShutterState.shutterError) Then
                Return DeviceInterface.ShutterState.shutterError
            End If
        End If

    End Function

    Public DomeGoToAz_P1 As Double
    Public DomeGoToAz_P2 As Double
    Public DomeGoToAz_D1 As Double
    Public DomeGoToAz_D2 As Double
    Public Dome_GoToAz_Is_In_Range As Boolean = False
    Public Dome_GoToAz_Is_In_DerotateAngle As Boolean = False
    Public Dome_GoToAz_Is_Cross_Limits As Boolean = False


    ''' <summary>
    ''' Text for the combined shutter state. On Error Resume Next means any failure in the card
    ''' lookup leaves the empty string set on the first line.
    ''' </summary>
    Function GetShutterStatusTxt()
        On Error Resume Next

        GetShutterStatusTxt = ""
        If (card Is Nothing) Then
            Return ""
        End If

        GetShutterStatusTxt = card.ShutterStateTXT(GetShutterStatus())

    End Function
    ''' <summary>
    ''' Per-shutter text comes straight from the card rather than from the combined GetShutterStatus
    ''' value.
    ''' </summary>
    Function Get_Shutter_1_StatusTxt()
        Return card.Shutter_1_StateTxt
    End Function

    Function Get_Shutter_2_StatusTxt()
        Return card.Shutter_2_StateTxt
    End Function

    ''' <summary>
    ''' Records the target in DomeGoToAz and queues a go-to command. It returns True at once,
    ''' without waiting for motion or checking limits.
    ''' </summary>
    Function slevTo(ByVal az As Double) As Boolean

        DomeGoToAz = az
        DomeAction_List_Add_Command(CardIo.TAction.Dome_GoToAzPosition, az, 0, "")
        slevTo = True
    End Function
    ''' <summary>
    ''' The dome counts as moving when any rotate or shutter output on the card is checked; shutter
    ''' 2 outputs count only when two shutters are enabled. GoToAzPosition uses this test to refuse
    ''' a new go-to while anything is moving.
    ''' </summary>
    Function Slewing() As Boolean
        Dim SLew As Boolean = False
        If MiveViaUSB_cardExists_Top(card) = True Then
            If card.DomeRotateCCW = CheckState.Checked Then SLew = True
            If card.DomeRotateCW = CheckState.Checked Then SLew = True
            If card.Shutter_1_Open = CheckState.Checked Then SLew = True
            If card.Shutter_1_Close = CheckState.Checked Then SLew = True
            If My.Settings.Def_Use_Two_Shutters = True Then
                If card.Shutter_2_Open = CheckState.Checked Then SLew = True
                If card.Shutter_2_Close = CheckState.Checked Then SLew = True
            End If

            Return SLew
        End If
    End Function

    ''' <summary>
    ''' Same output test as Slewing, widened for ASCOM clients. Any pending ASCOM shutter request
    ''' flag also counts as moving.
    ''' </summary>
    Function Slewing_ASCOM() As Boolean
        Dim SLew As Boolean = False
        If MiveViaUSB_cardExists_Top(card) = True Then
            If card.DomeRotateCCW = CheckState.Checked Then SLew = True
            If card.DomeRotateCW = CheckState.Checked Then SLew = True
            If card.Shutter_1_Open = CheckState.Checked Then SLew = True
            If card.Shutter_1_Close = CheckState.Checked Then SLew = True
            If st_Ascom_Shutter_Close_InProgress = True Or _
                st_Ascom_Shutter_Open_InProgress = True Or _
                st_Ascom_Shutter_Stop_InProgress = True Or _
                st_Ascom_Shutter_SlewToAlt_InProgress = True Then SLew = True

            If My.Settings.Def_Use_Two_Shutters = True Then
                If card.Shutter_2_Open = CheckState.Checked Then SLew = True
                If card.Shutter_2_Close = CheckState.Checked Then SLew = True
            End If

            ' An active go-to reports moving even when no rotate output is on at this instant.
            If DomeAction = CardIo.TAction.Dome_GoToAzPosition Then SLew = True

            Return SLew
        End If
    End Function

    ''' <summary>
    ''' Stores the current DomeAz as the park position and saves it. Reload then refreshes
    ''' My.Settings from the stored values.
    ''' </summary>
    Sub setPark()
        My.Settings.Def_DomeParkPosition = setposition("Park")
        My.Settings.Save()
        My.Settings.Reload()

    End Sub


    ''' <summary>
    ''' Takes a snapshot of the azimuth counter and the time as the start point of a move; nothing
    ''' is recorded when the card check fails.
    ''' </summary>
    Sub SaveStartMovePosition()
        If MiveViaUSB_cardExists_Top(card) = False Then Exit Sub


        CounterMoveStart = card.CounterAz
        timeCounterMoveStart = Now

    End Sub

    ''' <summary>
    ''' Closes and kills every running process whose ProcessName equals the argument exactly.
    ''' ProcessName carries no ".exe" suffix, and the = comparison here is case-sensitive.
    ''' </summary>
    Sub KillProcess(ByVal ProgramName As String)
        Dim prcName As String = ""

        Dim prcs() As System.Diagnostics.Process
        prcs = System.Diagnostics.Process.GetProcesses

        For Each prc In prcs
            prcName = prc.ProcessName
            If prcName = ProgramName Then
                prc.CloseMainWindow()
                prc.Kill()
                prc.Dispose()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns the current DomeAz. The value passes through its string form and back, both times in
    ''' the current culture.
    ''' </summary>
    Function setposition(ByVal PositionName As String) As Double
        setposition = CDbl(DomeAz.ToString)

    End Function


    ''' <summary>
    ''' Display label for an action. Anything not listed gives "Mode Error". DomeActionToTxt keeps a
    ''' separate, different set of labels ("Waiting for Command" here against "Doing Nothing"
    ''' there), so a new TAction needs a case in both.
    ''' </summary>
    Public Function ModeToTxt(ByVal Mode As CardIo.TAction) As String
        Dim txt As String = "???"
        Select Case Mode
            Case CardIo.TAction.DomeDoNothing
                txt = "Waiting for Command"
            Case CardIo.TAction.DomeStop
                txt = "Dome Stop"
            Case CardIo.TAction.DomeRotateCW
                txt = "Rotate CW"
            Case CardIo.TAction.DomeRotateCCW
                txt = "Rotate CCW"
            Case CardIo.TAction.Dome_GoToAzPosition
                txt = "GoTo Az"
            Case CardIo.TAction.Dome_GoToEncoderValue
                txt = "GoTo Enc.Pos."
            Case CardIo.TAction.Dome_GoToHomePosition
                txt = "Find Home"
            Case CardIo.TAction.Dome_GoToParkPosition
                txt = "GoTo Park Position"
            Case CardIo.TAction.Dome_Derotate
                txt = "Dome Derotate"
            Case CardIo.TAction.Dome_SyncWithScope_On
                txt = "Scope Sync On"
            Case CardIo.TAction.Dome_SyncWithSky_On
                txt = "Sky Sync On"
            Case CardIo.TAction.Dome_SyncWithWind_On
                txt = "Wind Sync On"
            Case CardIo.TAction.Dome_SyncWithScope_Off
                txt = "Scope Sync Off"
            Case CardIo.TAction.Dome_SyncWithSky_Off
                txt = "Sky Sync Off"
            Case CardIo.TAction.Dome_SyncWithWind_Off
                txt = "Wind Sync Off"
            Case CardIo.TAction.Shutter_1_Open
                txt = "Shutter 1 Open "
            Case CardIo.TAction.Shutter_1_Close
                txt = "Shutter 1 Close "
            Case CardIo.TAction.Shutter_1_Stop
                txt = "Shutter 1 Stop "
            Case CardIo.TAction.Shutter_1_GoToAlt
                txt = "Shutter 1 SlewTo Alt."



            Case CardIo.TAction.Shutter_2_Open
                txt = "Shutter 2 Open"
            Case CardIo.TAction.Shutter_2_Close
                txt = "Shutter 2 Close"

            Case CardIo.TAction.Shutter_2_Stop
                txt = "Shutter 2 Stop"
            Case CardIo.TAction.Shutter_2_GoToAlt
                txt = "Shutter 2 SlewTo Alt."

            Case CardIo.TAction.Shutter_Ascom_Close
                txt = "Shutters Close"
            Case CardIo.TAction.Shutter_Ascom_Open
                txt = "Shutters Open"
            Case CardIo.TAction.Shutter_Ascom_Stop
                txt = "Shutters Stop"


            Case CardIo.TAction.Dome_Ascom_Slaved
                txt = "Slaved On"
            Case CardIo.TAction.Dome_Ascom_SlewTo
                txt = "Slew To Azimuth"
            Case CardIo.TAction.Dome_Ascom_SyncTo
                txt = "Sync To Azimuth"
            Case CardIo.TAction.Dome_Ascom_Abort_Slew
                txt = "Abort Slew"

            Case CardIo.TAction.Dome_OnStandBy_On
                txt = "StandBy On"
            Case CardIo.TAction.Dome_OnStandBy_Off
                txt = "StandBy Off"

            Case CardIo.TAction.Dome_Calibrate
                txt = "Calalibrate"
            Case CardIo.TAction.Dome_Calibrate_Motor_Inertia
                txt = "Calibrate Dome Motor"
            Case CardIo.TAction.DomeConnect
                txt = "Dome Card Connecting"
            Case CardIo.TAction.DomeDisconnect
                txt = "Dome Card Disconnecting"

            Case CardIo.TAction.Script_Execution
                txt = "Script"
            Case CardIo.TAction.Wait
                txt = "Wait Pause"

            Case CardIo.TAction.Relay_Telescope_On
                txt = "Relay Telescope On"
            Case CardIo.TAction.Relay_Telescope_Off
                txt = "Relay Telescope Off"
            Case CardIo.TAction.Relay_CCD_On
                txt = "Relay CCD On"
            Case CardIo.TAction.Relay_CCD_Off
                txt = "Relay CCD Off"

            Case CardIo.TAction.Relay_Light_On
                txt = "Relay Light On"
            Case CardIo.TAction.Relay_Light_Off
                txt = "Relay Light Off"
            Case CardIo.TAction.Relay_Fan_On
                txt = "Relay FAN On"
            Case CardIo.TAction.Relay_Fan_Off
                txt = "Relay FAN Off"

            Case CardIo.TAction.Relay_Rel_1_On
                txt = "Relay 1 On"
            Case CardIo.TAction.Relay_Rel_1_Off
                txt = "Relay 1 Off"
            Case CardIo.TAction.Relay_Rel_2_On
                txt = "Relay 2 On"
            Case CardIo.TAction.Relay_Rel_2_Off
                txt = "Relay 2 Off"

            Case CardIo.TAction.Relay_Rel_3_On
                txt = "Relay 3 On"
            Case CardIo.TAction.Relay_Rel_3_Off
                txt = "Relay 3 Off"
            Case CardIo.TAction.Relay_Rel_4_On
                txt = "Relay 4 On"
            Case CardIo.TAction.Relay_Rel_4_Off
                txt = "Relay 4 Off"

            Case CardIo.TAction.Relay_Shutter_1_Close_Off
                txt = "Relay Shutter 1 Close Off"
            Case CardIo.TAction.Relay_Shutter_1_Close_On
                txt = "Relay Shutter 1 Close On"
            Case CardIo.TAction.Relay_Shutter_2_Close_Off
                txt = "Relay Shutter 2 Close Off"
            Case CardIo.TAction.Relay_Shutter_2_Close_On
                txt = "Relay Shutter 2 Close On"

            Case CardIo.TAction.Relay_Shutter_1_Open_Off
                txt = "Relay Shutter 1 Open Off"
            Case CardIo.TAction.Relay_Shutter_1_Open_On
                txt = "Relay Shutter 1 Open On"
            Case CardIo.TAction.Relay_Shutter_2_Open_Off
                txt = "Relay Shutter 2 Open Off"
            Case CardIo.TAction.Relay_Shutter_2_Open_On
                txt = "Relay Shutter 2 Open On"

            Case CardIo.TAction.Relay_DomeRotate_CCW_On
                txt = "Relay Rotate CCW On"
            Case CardIo.TAction.Relay_DomeRotate_CCW_Off
                txt = "Relay Rotate CCW Off"
            Case CardIo.TAction.Relay_DomeRotate_CW_On
                txt = "Relay Rotate CW On"
            Case CardIo.TAction.Relay_DomeRotate_CW_Off
                txt = "Relay Rotate CW Off"

            Case Else
                txt = "Mode Error"
        End Select
        Return txt
    End Function

    ''' <summary>
    ''' Status-line text for the current action. Some labels are built live from module state: the
    ''' go-to target, the calibration stage and the inertia step counter. Unlisted actions give
    ''' "DomeAction Error".
    ''' </summary>
    Public Function DomeActionToTxt(ByVal Action As CardIo.TAction) As String
        DomeActionToTxt = "???"

        Select Case Action
            Case CardIo.TAction.DomeDoNothing
                DomeActionToTxt = "Doing Nothing"
            Case CardIo.TAction.DomeStop
                DomeActionToTxt = "Dome Stop"
            Case CardIo.TAction.DomeRotateCW
                DomeActionToTxt = "Rotate CW"
            Case CardIo.TAction.DomeRotateCCW
                DomeActionToTxt = "Rotate CCW"

            Case CardIo.TAction.Dome_GoToAzPosition
                ' st_ReadExtCounter picks the target form. 0 shows the degrees target, with "##0°"
                ' rounding 123.6 to "124°"; 1 shows the encoder target in clicks. Any other value
                ' leaves "???".
                Select Case st_ReadExtCounter
                    Case 0
                        DomeActionToTxt = "GoTo Az: " & Format(My_CDbl(DomeGoToAz), "##0°")
                    Case 1
                        DomeActionToTxt = "GoTo Enc: " & Format(My_CDbl(DomeGoToAz_Encoder), "###0 clk")
                    Case Else
                End Select
            Case CardIo.TAction.Dome_GoToHomePosition
                DomeActionToTxt = "Find Home"
            Case CardIo.TAction.Dome_GoToParkPosition
                DomeActionToTxt = "GoTo Park"
            Case CardIo.TAction.Dome_Derotate
                DomeActionToTxt = "Dome Derotate"
            Case CardIo.TAction.Dome_SyncWithScope_On
                DomeActionToTxt = "Scope Sync On"
            Case CardIo.TAction.Dome_SyncWithSky_On
                DomeActionToTxt = "Sky Sync On"
            Case CardIo.TAction.Dome_SyncWithWind_On
                DomeActionToTxt = "Wind Sync On"
            Case CardIo.TAction.Dome_SyncWithScope_Off
                DomeActionToTxt = "Scope Sync Off"
            Case CardIo.TAction.Dome_SyncWithSky_Off
                DomeActionToTxt = "Sky Sync Off"
            Case CardIo.TAction.Dome_SyncWithWind_Off
                DomeActionToTxt = "Wind Sync Off"
            Case CardIo.TAction.Shutter_1_Open
                DomeActionToTxt = "Open Shutter 1"
            Case CardIo.TAction.Shutter_1_Close
                DomeActionToTxt = "Close Shutter 1"
            Case CardIo.TAction.Shutter_1_Stop
                DomeActionToTxt = "Stop Shutter 1"
            Case CardIo.TAction.Shutter_1_GoToAlt
                DomeActionToTxt = "Shutter 1 GoTo Altitude"


            Case CardIo.TAction.Shutter_2_Open
                DomeActionToTxt = "Open Shutter 2"
            Case CardIo.TAction.Shutter_2_Close
                DomeActionToTxt = "Close Shutter 2"
            Case CardIo.TAction.Shutter_2_Stop
                DomeActionToTxt = "Stop Shutter 2"
            Case CardIo.TAction.Shutter_2_GoToAlt
                DomeActionToTxt = "Shutter 2 GoTo Altitude"

            Case CardIo.TAction.Shutter_Ascom_Close
                DomeActionToTxt = "Shutters Close"
            Case CardIo.TAction.Shutter_Ascom_Open
                DomeActionToTxt = "Shutters Open"
            Case CardIo.TAction.Shutter_Ascom_Stop
                DomeActionToTxt = "Shutters Stop"

            Case CardIo.TAction.Dome_Pause
                DomeActionToTxt = "Dome Pause"
            Case CardIo.TAction.Dome_OnStandBy_On
                DomeActionToTxt = "StandBy On"
            Case CardIo.TAction.Dome_OnStandBy_Off
                DomeActionToTxt = "StandBy Off"

            Case CardIo.TAction.Dome_GoToEncoderValue
                DomeActionToTxt = "GoTo Enc.Pos."
            Case CardIo.TAction.Dome_Ascom_Slaved
                DomeActionToTxt = "Slaved On"
            Case CardIo.TAction.Dome_Calibrate
                ' Shows the CalibrateDome stage. Stage 4, or any other value, keeps "???".
                Select Case waitForHomeSensor
                    Case 0
                        DomeActionToTxt = "Cal. Wait Home"
                    Case 1
                        DomeActionToTxt = "Cal. for 360°"
                    Case 2
                        DomeActionToTxt = "Cal. Done"
                End Select


            Case CardIo.TAction.DomeConnect
                DomeActionToTxt = "Dome Card Connecting"
            Case CardIo.TAction.DomeDisconnect
                DomeActionToTxt = "Dome Card Disconnecting"
            Case CardIo.TAction.Dome_Calibrate_Motor_Inertia
                ' Shows progress of the motor-inertia calibration, for example "Step 3 of 10".
                DomeActionToTxt = "Step " & Dome_Inertia_Current_Step.ToString() & " of " & Dome_Inertia_Table_MaxSteps.ToString()

            Case CardIo.TAction.Wait
                DomeActionToTxt = "Wait"
            Case CardIo.TAction.Dome_Weather_Protect_On
                DomeActionToTxt = "Dome Weather Protect ON"
            Case CardIo.TAction.Dome_Weather_Protect_Off
                DomeActionToTxt = "Dome Weather Protect OFF"


            Case CardIo.TAction.Relay_Telescope_Off
                DomeActionToTxt = "Relay Scope Off"
            Case CardIo.TAction.Relay_Telescope_On
                DomeActionToTxt = "Relay Scope On"
            Case CardIo.TAction.Relay_CCD_Off
                DomeActionToTxt = "Relay CCD Off"
            Case CardIo.TAction.Relay_CCD_On
                DomeActionToTxt = "Relay CCD On"
            Case CardIo.TAction.Relay_Light_Off
                DomeActionToTxt = "Relay Light Off"
            Case CardIo.TAction.Relay_Light_On
                DomeActionToTxt = "Relay Light On"
            Case CardIo.TAction.Relay_Fan_Off
                DomeActionToTxt = "Relay Fan Off"
            Case CardIo.TAction.Relay_Fan_On
                DomeActionToTxt = "Relay Fan On"


            Case CardIo.TAction.Relay_On_Off
                DomeActionToTxt = "Relays On/Off"

            Case CardIo.TAction.Relay_Rel_1_Off
                DomeActionToTxt = "Relay 1 Off"
            Case CardIo.TAction.Relay_Rel_1_On
                DomeActionToTxt = "Relay 1 On"
            Case CardIo.TAction.Relay_Rel_2_Off
                DomeActionToTxt = "Relay 2 Off"
            Case CardIo.TAction.Relay_Rel_2_On
                DomeActionToTxt = "Relay 2 On"
            Case CardIo.TAction.Relay_Rel_3_Off
                DomeActionToTxt = "Relay 3 Off"
            Case CardIo.TAction.Relay_Rel_3_On
                DomeActionToTxt = "Relay 3 On"
            Case CardIo.TAction.Relay_Rel_4_Off
                DomeActionToTxt = "Relay 4 Off"
            Case CardIo.TAction.Relay_Rel_4_On
                DomeActionToTxt = "Relay 4 On"

            Case CardIo.TAction.Relay_Shutter_1_Close_Off
                DomeActionToTxt = "Relay Shutter 1 Close Off"
            Case CardIo.TAction.Relay_Shutter_1_Close_On
                DomeActionToTxt = "Relay Shutter 1 Close On"
            Case CardIo.TAction.Relay_Shutter_2_Close_Off
                DomeActionToTxt = "Relay Shutter 2 Close Off"
            Case CardIo.TAction.Relay_Shutter_2_Close_On
                DomeActionToTxt = "Relay Shutter 2 Close On"

            Case CardIo.TAction.Relay_Shutter_1_Open_Off
                DomeActionToTxt = "Relay Shutter 1 Open Off"
            Case CardIo.TAction.Relay_Shutter_1_Open_On
                DomeActionToTxt = "Relay Shutter 1 Open On"
            Case CardIo.TAction.Relay_Shutter_2_Open_Off
                DomeActionToTxt = "Relay Shutter 2 Open Off"
            Case CardIo.TAction.Relay_Shutter_2_Open_On
                DomeActionToTxt = "Relay Shutter 2 Open On"

            Case CardIo.TAction.Info_CardType
                DomeActionToTxt = "Card Type"
            Case CardIo.TAction.Info_Dome_Rotate_To_Slow
                DomeActionToTxt = "Dome Rotate Too Slow"
            Case CardIo.TAction.Info_Shutter_1_NotStart
                DomeActionToTxt = "Shutter 1 Not Start"
            Case CardIo.TAction.Info_Shutter_2_NotStart
                DomeActionToTxt = "Shutter 2 Not Start"

            Case CardIo.TAction.Info_Shutter_1_Open_Close_Too_Long
                DomeActionToTxt = "Shutter 1 Move Too Long"
            Case CardIo.TAction.Info_Shutter_2_Open_Close_Too_Long
                DomeActionToTxt = "Shutter 2 Move Too Long"

            Case CardIo.TAction.Info_Internet_Connection_Check
                DomeActionToTxt = "Check Internet Connection"
            Case CardIo.TAction.Info_Session_Too_Long
                DomeActionToTxt = "Session Too Long"
            Case CardIo.TAction.Info_ProgramStart
                DomeActionToTxt = "Program Start"
            Case CardIo.TAction.Info_ProgramEnd
                DomeActionToTxt = "Program End"
            Case CardIo.TAction.Script_Execution
                DomeActionToTxt = "Script"

            Case CardIo.TAction.Info_Scope_Park
                DomeActionToTxt = "Telescope Park"
            Case CardIo.TAction.Info_Scope_UnPark
                DomeActionToTxt = "Telescope UnPark"
            Case CardIo.TAction.Info_Scope_Connect
                DomeActionToTxt = "Telescope Connect"
            Case CardIo.TAction.Info_Scope_Disconnect
                DomeActionToTxt = "Telescope Disconnect"
            Case CardIo.TAction.Info_Scope_GoToAltAz
                DomeActionToTxt = "Telescope GoToAltAz"
            Case CardIo.TAction.Info_Scope_GoToRaDec
                DomeActionToTxt = "Telescope GoToRaDec"
            Case CardIo.TAction.Info_Scope_Home
                DomeActionToTxt = "Telescope Home"

            Case CardIo.TAction.Info_Scope_Wait_For_Operation_Finish
                DomeActionToTxt = "Wait for telescope"
            Case CardIo.TAction.Info_Scope_GoToCurrentMoonPosition
                DomeActionToTxt = "Telescope GoTo Moon"
            Case CardIo.TAction.Info_Scope_GoToCurrentSunPosition
                DomeActionToTxt = "Telescope GoTo Sun"
            Case CardIo.TAction.Message
                DomeActionToTxt = "Message"
            Case CardIo.TAction.CardReconnect
                DomeActionToTxt = "Card Reconnect"


            Case Else
                DomeActionToTxt = "DomeAction Error"
        End Select
    End Function

    ''' <summary>
    ''' Resets the go-to target even with no card. With a card, it syncs DomeAzCounterOld to the
    ''' counter just read, so the first DAz step in the poll is 0. It then loads the rotation
    ''' counter from settings and commands a stop.
    ''' </summary>
    Sub DomeInit()
        DomeGoToAz = 0
        If MiveViaUSB_cardExists_Top(card) = False Then Exit Sub

        DomeAzCounter = card.CardReadCounter(My.Settings.Def_Sensor_Role_Number_01_Az_Counter, Direction)
        DomeAzCounterOld = DomeAzCounter
        DomeRotateCounter = My.Settings.Def_Dome_Counter_Rotate
        card.DomeCommand = CardIo.TDomeState.DomeStop

    End Sub
    ''' <summary>
    ''' Starts a go-to toward GoToAz unless the dome is in DomeStop, something is moving, the target
    ''' already equals Az within DomePositionComparePrecision, or the card reports the current
    ''' position out of limits. The result is never assigned, so the function returns 0.
    ''' </summary>
    Function GoToAzPosition(ByVal Az As Double, ByRef GoToAz As Double) As Integer
        If DomeAction = CardIo.TAction.DomeStop Then Exit Function
        If Slewing() = True Then Exit Function
        ' The equality test uses the raw target, before the normalisation below; AngleIsEqual
        ' itself treats 360 as 0.
        If AngleIsEqual(Az, GoToAz, DomePositionComparePrecision) Then Exit Function

        ' Removes whole turns above 360, so 725 becomes 725 − 720 = 5. GoToAz is ByRef, so a
        ' variable passed by the caller receives the normalised value. A negative target is not
        ' changed here.
        If GoToAz > 360 Then GoToAz = GoToAz - (360 * System.Math.Truncate(GoToAz / 360))
        If GoToAz = 360 Then GoToAz = 0

        If card.DomeAz_OutOff_Limits(DomeAz, DomeRotateCounter) = True Then
            Exit Function
        End If

        DomeGoToAz = GoToAz

        ' Only the card command is set here. The rotate outputs are not switched on by this
        ' function.
        card.DomeCommand = CardIo.TDomeState.DomeRotateTo

    End Function


    ''' <summary>
    ''' Sets a short target just past the motor's inertia in the CW direction and switches the CW
    ''' output on only when the card's range checks allow it; otherwise the dome is stopped. With
    ''' Def_DomeInertia 20 and 400 ticks per turn, the target is DomeAz + 30 × 0.9 = DomeAz + 27°.
    ''' </summary>
    Function DomeRotateCW() As Integer
        DomeGoToAz = DomeAz + (My.Settings.Def_DomeInertia + 10) * (360 / My.Settings.Def_DomeAzCounterFor360)

        ' The CW command is set before the checks; the failure branch below replaces it with
        ' DomeStop.
        card.DomeCommand = CardIo.TDomeState.DomeRotateCW
        If DomeGoToAz > 360 Then DomeGoToAz = DomeGoToAz - 360
        Direction = CardIo.TDomeState.DomeRotateCW

        Dome_GoToAz_Is_Cross_Limits = card.GoToAz_Cross_From_To_Limits(DomeAz, DomeGoToAz, Direction, 0, DeltaAzCounter)

        Dome_GoToAz_Is_In_Range = card.GoToAz_In_Range(DomeAz, DomeGoToAz, Direction)
        Dome_GoToAz_Is_In_DerotateAngle = card.Derotate_Angle_In_Range(DomeAz, DomeGoToAz, Direction)

        ' The normal case needs all three card checks: target in range, inside the derotate angle,
        ' and no limit crossing.
        If (Dome_GoToAz_Is_In_Range = True) And (Dome_GoToAz_Is_In_DerotateAngle = True) And (Dome_GoToAz_Is_Cross_Limits = False) Then
            card.DomeRotateCW = CheckState.Checked
        ElseIf (DomeRotateCounter > 0) And (Dome_GoToAz_Is_In_Range = True) Then
            card.DomeRotateCW = CheckState.Checked
        Else
            card.DomeRotateCW = CheckState.Unchecked
            ' Failure path: turns off the CW output, commands stop, runs the stop routine and
            ' queues DoNothing, so the action list no longer holds a rotate request.
            card.DomeCommand = CardIo.TDomeState.DomeStop
            MyDome_Stop_Top()
            DomeAction_List_Add_Command(CardIo.TAction.DomeDoNothing, 0, 0, "")
        End If

    End Function
    ''' <summary>
    ''' Mirror of DomeRotateCW. The target is DomeAz minus the inertia step, wrapped once into 0 to
    ''' 360. With the same settings, DomeAz 10 gives 10 − 27 = −17, which becomes 343.
    ''' </summary>
    Function DomeRotateCCW() As Integer
        DomeGoToAz = DomeAz - (My.Settings.Def_DomeInertia + 10) * (360 / My.Settings.Def_DomeAzCounterFor360)


        card.DomeCommand = CardIo.TDomeState.DomeRotateCCW
        If DomeGoToAz < 0 Then DomeGoToAz = 360 + DomeGoToAz
        Direction = CardIo.TDomeState.DomeRotateCCW


        Dome_GoToAz_Is_Cross_Limits = card.GoToAz_Cross_From_To_Limits(DomeAz, DomeGoToAz, Direction, 0, DeltaAzCounter)

        Dome_GoToAz_Is_In_Range = card.GoToAz_In_Range(DomeAz, DomeGoToAz, Direction)
        Dome_GoToAz_Is_In_DerotateAngle = card.Derotate_Angle_In_Range(DomeAz, DomeGoToAz, Direction)

        If (Dome_GoToAz_Is_In_Range = True) And (Dome_GoToAz_Is_In_DerotateAngle = True) And (Dome_GoToAz_Is_Cross_Limits = False) Then
            card.DomeRotateCCW = CheckState.Checked
        ElseIf (DomeRotateCounter < 0) And (Dome_GoToAz_Is_In_Range = True) Then
            ' In the fallback case the target becomes one degree behind the current azimuth
            ' instead of the inertia step.
            DomeGoToAz = DomeAz - 1
            card.DomeRotateCCW = CheckState.Checked
        Else
            card.DomeRotateCCW = CheckState.Unchecked
            card.DomeCommand = CardIo.TDomeState.DomeStop
            MyDome_Stop_Top()
            DomeAction_List_Add_Command(CardIo.TAction.DomeDoNothing, 0, 0, "")
        End If

    End Function

    ''' <summary>
    ''' Compares two azimuths in counter ticks, not degrees. Both are taken the short way round the
    ''' circle, converted to ticks with RoundPosition and rounded to multiples of precision; they
    ''' are equal when the tick values differ by at most precision.
    ''' </summary>
    Function AngleIsEqual(ByVal a1 As Double, ByVal a2 As Double, ByVal precision As Integer) As Boolean
        AngleIsEqual = False
        If a1 = 360 Then a1 = 0
        If a2 = 360 Then a2 = 0

        ' Moves a2 by a full turn toward a1 when they sit on either side of 0. For a1 = 359 and a2
        ' = 1 the difference is 358, so a2 becomes 361.
        If Math.Abs(a1 - a2) > 180 Then a2 = a2 + Math.Sign(a1 - a2) * 360

        ' Both angles get the same 100000 shift, so they are positive before rounding; the shift
        ' drops out of the difference. With 400 ticks and precision 2, 100359 becomes 111510 ticks
        ' and 100361 becomes 111512, a difference of 2, so the angles count as equal.
        a1 = a1 + 100000
        a2 = a2 + 100000
        Dim C1 As String = RoundPosition(a1, precision)
        Dim C2 As String = RoundPosition(a2, precision)

        Dim dd As Double = Math.Abs(CDbl(C1) - CDbl(C2))

        ' RoundPosition returns a string, so the values are converted back with CDbl before
        ' subtracting. With precision 0, the tick values must match exactly.
        If dd <= precision Then
            AngleIsEqual = True
        Else
            AngleIsEqual = False
        End If

    End Function


    ''' <summary>
    ''' Signed counter step from oldAz to Az, taking the shorter way around a counter that wraps.
    ''' The ±(AzMax + 1) correction treats the counter as having AzMax + 1 values, 0 to AzMax.
    ''' </summary>
    Function DAz(ByVal oldAz, ByVal Az) As Integer
        If oldAz = Az Then Return 0
        Dim ddAz As Integer
        Dim AzMax As Integer = My.Settings.Def_DomeAzCounterFor360


        ddAz = Az - oldAz


        ' With AzMax 400, a reading going from 395 to 5 gives −390, which is at most −200, so the
        ' step is −390 + 401 = 11: five ticks to 400, one to 0 and five more.
        If ddAz <= -1 * AzMax / 2 Then ddAz = ddAz + AzMax + 1

        If ddAz >= AzMax / 2 Then ddAz = ddAz - AzMax - 1

        DAz = ddAz
    End Function

    Public DeltaAzCounter As Integer = 0
    ''' <summary>
    ''' One poll of the card. It reads the state, the azimuth counter (passing direction along), the
    ''' rotation counter and the moving shutters' counters, and updates DomeAz, DomeAtPark and the
    ''' travel total. The result is always 0.
    ''' </summary>
    Function GetDomeMoveDirectionAndDomeAzPosition(ByRef direction As CardIo.TDomeState) As Integer
        Dim DomeStatReadTimeOut As Integer = 0
        GetDomeMoveDirectionAndDomeAzPosition = 0
        If MiveViaUSB_cardExists_Top(card) = False Then
            Exit Function
        End If


        ' Returns before touching the card while either background worker is being cancelled, so
        ' no card reads run during shutdown.
        If MiveViaMainForm.BackGround_Dome_Command.CancellationPending = True Then Exit Function
        If MiveViaMainForm.BackGround_Dome_State.CancellationPending = True Then Exit Function
        GetDomeMoveDirectionAndDomeAzPosition = 0

        Pause_Soft(DomeStatReadTimeOut)
        DomeStateCurrent = card.CardState_Current

        Pause_Soft(DomeStatReadTimeOut)
        DomeAzCounter = card.CardReadCounter(My.Settings.Def_Sensor_Role_Number_01_Az_Counter, direction)

        Pause_Soft(DomeStatReadTimeOut)
        DomeRotateCounter = card.CardRotateCounter_Read

        Pause_Soft(DomeStatReadTimeOut)
        ' Order matters: DomeAz must be refreshed from the new counter before GetDomeAtpark, which
        ' reads DomeAz.
        DomeAz = GetDomeAzPosition(DomeAzCounter)

        Pause_Soft(DomeStatReadTimeOut)
        DomeAtPark = GetDomeAtpark()


        ' The absolute wrapped step is added to the travel total before the old counter is
        ' replaced; reversing these two steps would make every step 0.
        Dim ddAz = DAz(DomeAzCounterOld, DomeAzCounter)
        DomeAzCounter_DomeWay = DomeAzCounter_DomeWay + Math.Abs(ddAz)

        DomeAzCounterOld = DomeAzCounter

        ' A shutter's counter is read from the card only while that shutter is between states,
        ' that is, neither closed, open nor stopped.
        If (card.Shutter_1_State <> CardIo.TShutterState.ShutterIsClose) And (card.Shutter_1_State <> CardIo.TShutterState.ShutterIsOpen) And (card.Shutter_1_State <> CardIo.TShutterState.ShutterStop) Then
            Dim Shutter_1_Counter As Long = card.Shutter_1_Counter_Read
        End If

        If (card.Shutter_2_State <> CardIo.TShutterState.ShutterIsClose) And (card.Shutter_2_State <> CardIo.TShutterState.ShutterIsOpen) And (card.Shutter_2_State <> CardIo.TShutterState.ShutterStop) Then
            Dim Shutter_2_Counter As Long = card.Shutter_2_Counter_Read
        End If

    End Function


    ''' <summary>
    ''' Queues a park go-to and also starts GoToAzPosition at once. The park setting goes through
    ''' its string form; Option Strict Off converts it back to Double for DomeGoToAz and for the
    ''' ByRef argument. Because that argument is an expression, the normalised value is not written
    ''' back.
    ''' </summary>
    Function GoToParkPosition() As Integer

        DomeGoToAz = My.Settings.Def_DomeParkPosition.ToString
        DomeAction_List_Add_Command(CardIo.TAction.Dome_GoToParkPosition, DomeGoToAz, 0, "")
        GoToAzPosition(DomeAz, My.Settings.Def_DomeParkPosition.ToString)


    End Function

    ''' <summary>
    ''' Calibration state machine, called once per cycle while calibration runs. It turns CCW to the
    ''' home sensor, zeroes the counter there, counts ticks through one full turn until the sensor
    ''' fires again, and then offers that count as Def_DomeAzCounterFor360.
    ''' </summary>
    Public Sub CalibrateDome()


        ' First call: while CCW is not yet on, it switches CCW on and returns; the home sensor is
        ' only checked from the next call.
        If (waitForHomeSensor = 0) And (card.DomeRotateCCW = CheckState.Unchecked) Then
            card.DomeCommand = CardIo.TDomeState.DomeRotateCCW
            card.DomeRotateCCW = CheckState.Checked
            Exit Sub
        End If

        Dim AzCounter As Integer = DomeAzCounter
        Dim homeSensor As Boolean = card(CardIo.TInpRole.AtHome) = CheckState.Checked

        ' Home reached for the first time: the counter is reset, and position and counters are set
        ' to home and 0, so the count for the full turn starts from zero.
        If (homeSensor = True) And (waitForHomeSensor = 0) Then
            waitForHomeSensor = 1
            card.CardResetCounter(My.Settings.Def_Sensor_Role_Number_01_Az_Counter)
            DomeAz = My.Settings.Def_DomeHomePosition
            DomeAzCounter = 0
            AzCounterOld = 0
            Exit Sub
        End If

        If (homeSensor = True) And (waitForHomeSensor = 1) Then
            ' The sensor is still active just after the reset, so a small count (below 100) means
            ' the dome has not yet left home. It keeps reading and waiting. A count of 100 or more
            ' means the sensor fired again after a full turn.
            If (AzCounterOld < 100) Then
                AzCounter = card.CardReadCounter(My.Settings.Def_Sensor_Role_Number_01_Az_Counter, Direction)
                AzCounterOld = AzCounter
                Exit Sub
            Else
                card.DomeCommand = CardIo.TDomeState.DomeStop
                MyDome_Stop_Top()
                waitForHomeSensor = 2
                ' The stop routine runs first; a CCW command is then set again on the card before
                ' stage 2.
                card.DomeCommand = CardIo.TDomeState.DomeRotateCCW
            End If


        End If

        ' Asks the user whether to keep AzCounterOld as the new counts per turn. Cancel skips
        ' saving, but the stage still moves on to cleanup.
        If waitForHomeSensor = 2 Then
            Dim r As MsgBoxResult = MsgBox("Calibration Done" & vbNewLine & "Do you want to save new Az Counter for 360° value=" & AzCounterOld.ToString(), MsgBoxStyle.OkCancel)
            If r = MsgBoxResult.Ok Then
                DomeAction_List_Add_Command(CardIo.TAction.DomeStop, 0, 0, "")
                My.Settings.Def_DomeAzCounterFor360 = AzCounterOld
                DomeProfile.WriteValue(csDriverID, "Def_DomeAzCounterFor360", My.Settings.Def_DomeAzCounterFor360)
                ' Also writes the derived scale, 360 / count, to the profile. With 400 ticks that
                ' is 0.9 degrees per tick.
                DomeProfile.WriteValue(csDriverID, "Def_CounterScale", (360 / My.Settings.Def_DomeAzCounterFor360))


                My.Settings.Save()
                My.Settings.Reload()

                If ConfigForm IsNot Nothing Then
                    ConfigForm.Def_DomeAzCounterFor360.Text = My.Settings.Def_DomeAzCounterFor360
                    ConfigForm.Refresh()
                End If


            End If
            ' Stage 4 is set here, so the cleanup block below runs in this same call.
            waitForHomeSensor = 4
        End If

        ' Cleanup: returns to DoNothing, resets the stage to 0 for the next calibration and saves
        ' the counters through the main form.
        If waitForHomeSensor = 4 Then
            DomeAction = CardIo.TAction.DomeDoNothing
            waitForHomeSensor = 0
            MiveViaMainForm.SaveDomeCounters()

            Exit Sub
        End If

        ' During the turn, AzCounterOld keeps following DomeAzCounter once it passes 50. When the
        ' sensor fires again, it therefore holds the last count before the turn closed, for
        ' example 399 on a 400-tick dome.
        If (AzCounter > 50) Then
            AzCounterOld = AzCounter
        End If


    End Sub


    ''' <summary>
    ''' Converts degrees to counter ticks, then, if Precision is positive, rounds to the nearest
    ''' multiple of Precision. With 400 ticks per turn, 100° is 111.1, giving 111; Precision 5 gives
    ''' 5 × round(22.2) = 110. The result is returned as a string.
    ''' </summary>
    Function RoundPosition(ByVal position As Double, ByVal Precision As Integer) As String
        Dim i As Long = Math.Round(Math.Round((position / (360 / My.Settings.Def_DomeAzCounterFor360)), 0))
        If (Precision > 0) Then
            RoundPosition = Precision * Math.Round(i / Precision, 0)
        Else
            RoundPosition = i
        End If

    End Function

    ''' <summary>
    ''' Read once from Def_Precision when the module first initialises; a later change to that
    ''' setting does not update this field while the program runs.
    ''' </summary>
    Public DomePositionComparePrecision = CInt(My_CDbl(My.Settings.Def_Precision))

    ''' <summary>
    ''' Wrappers around System.Math taking radians; the geometry code below calls them with untyped
    ''' arguments.
    ''' </summary>
    Public Function sin(ByVal a) As Double
        sin = System.Math.Sin((a))
    End Function

    Public Function cos(ByVal a) As Double
        cos = System.Math.Cos((a))
    End Function

    Function sqr(ByVal a) As Double
        sqr = System.Math.Sqrt((a))
    End Function

    Public Global_Telescope_GoTo_Ra As Double = 0
    Public Global_Telescope_GoTo_Dec As Double = 0
    Public Global_Telescope_GoTo_Alt As Double = 0
    Public Global_Telescope_GoTo_Az As Double = 0


    ''' <summary>
    ''' Returns the dome azimuth, in radians, that a telescope pointing needs. The scope's offsets,
    ''' declination-axis offset and dome radius come from settings, and the ray is intersected with
    ''' the dome in CalcDomeAzAlt. When map points are enabled and return a result, that result
    ''' replaces the geometric one.
    ''' </summary>
    Public Function TelescopeToDomePosition(ByVal ScopeAlt As Double, ByVal ScopeAz As Double, ByVal ScopeHourAngle As Double, ByVal ScopeDec As Double, ByVal ScopePierSide As DeviceInterface.PierSide, ByVal ScopePartOfTheSky As Class_Telescope.PartsOfTheSky) As Double

        Dim dome_A As Double = 0
        Dim dome_h As Double = 0


        Dim Gem_Axis As Double
        Dim phi As Double = degrad(Global_Telescope.Site_Latitude)
        Dim _long As Double = degrad(Global_Telescope.Site_Longitude)
        Dim height As Double = Global_Telescope.Site_Elevation 'Höhe ü.N.N.
        Dim Radius_Dome As Double
        Dim Xdome0 As Double
        Dim Ydome0 As Double
        Dim Zdome0 As Double

        Xdome0 = My.Settings.Def_Scope_X0
        Ydome0 = My.Settings.Def_Scope_Y0
        Zdome0 = My.Settings.Def_Scope_Z0


        Gem_Axis = My.Settings.Def_Gem_Axis
        Radius_Dome = My.Settings.Def_DomeRadius

        Dim Pier_Side As DeviceInterface.PierSide = -1
        Dim Parts_Of_Sky As Class_Telescope.PartsOfTheSky = Class_Telescope.PartsOfTheSky.PartUnknown
        Pier_Side = ScopePierSide


        Dim HourAngle As Double = degrad(hrdeg(ScopeHourAngle))
        Dim Dec As Double = degrad(ScopeDec)
        Dim ObjectVisible As Integer = Nothing

        Parts_Of_Sky = ScopePartOfTheSky
        Dim ddDome_Az As Double = ScopeAz
        ' In parts B and D the azimuth is mirrored about 180° and the Y offset is negated. For
        ' example, ScopeAz 200 becomes 160; the azimuth result is mirrored back after the
        ' calculation.
        If (Parts_Of_Sky = Class_Telescope.PartsOfTheSky.PartB Or Parts_Of_Sky = Class_Telescope.PartsOfTheSky.PartD) Then
            ddDome_Az = 180 - (ScopeAz - 180)
        End If

        If (Parts_Of_Sky = Class_Telescope.PartsOfTheSky.PartB Or Parts_Of_Sky = Class_Telescope.PartsOfTheSky.PartD) Then
            Ydome0 = -1 * Ydome0
        End If


        ' HourAngle and Dec already hold the scope's own values in radians when they are passed
        ' here; CalcDomeAzAlt then uses them for the ray direction.
        aa_AltAz_To_RaDec(phi, _long, height, degrad(ScopeAlt), degrad(ddDome_Az), HourAngle, Dec, ObjectVisible)

        Call CalcDomeAzAlt(Pier_Side, Parts_Of_Sky, HourAngle, Dec, phi, Xdome0, Ydome0, Zdome0, Gem_Axis, Radius_Dome, dome_A, dome_h)


        ' Undoes the part B/D mirroring: the result becomes 2pi − dome_A. For example, pi/2
        ' becomes 3pi/2.
        If (Parts_Of_Sky = Class_Telescope.PartsOfTheSky.PartB Or Parts_Of_Sky = Class_Telescope.PartsOfTheSky.PartD) Then
            dome_A = pi - dome_A + pi
        End If

        Dim MapPoint_dome_A As Double
        Dim MapPoint_dome_h As Double

        ' The map-point table is searched with the raw scope azimuth and altitude. It signals "no
        ' point" with −1 or NaN, and in that case the geometric result is used.
        If (My.Settings.Def_MapPoint_UseMapPoint = True) Then
            MapPoint_dome_A = -1
            MapPoint_dome_h = -1

            Points.CalculatePosition(CInt(ScopePierSide), ScopeAz, ScopeAlt, My.Settings.Def_MapPoint_Accuracy, My.Settings.Def_MapPoint_Radius, MapPoint_dome_A, MapPoint_dome_h)
            If Double.IsNaN(MapPoint_dome_A) Or (MapPoint_dome_A = -1) Then
                MapPointsIndicator = "St."
                TelescopeToDomePosition = dome_A
            Else
                MapPointsIndicator = "Map."
                ' The map result is in the other angular unit, so it is converted with degrad to
                ' match the radians of dome_A.
                TelescopeToDomePosition = degrad(MapPoint_dome_A)

            End If
        Else
            MapPointsIndicator = "St."
            TelescopeToDomePosition = dome_A
        End If

        ' Adds pi without folding back, so the result can exceed 2pi.
        If DomeInOpisitPosition = True Then
            TelescopeToDomePosition = TelescopeToDomePosition + pi
        End If

    End Function


    ''' <summary>
    ''' Intersects the telescope's optical ray with a dome sphere of radius Rdome, centred at the
    ''' origin. It returns the hit point's azimuth and altitude in radians through dome_A and
    ''' dome_h.
    ''' </summary>
    Public Sub CalcDomeAzAlt(ByVal ScopePierSide As DeviceInterface.PierSide, ByVal PartsOfTheSky As Class_Telescope.PartsOfTheSky, ByVal HA As Double, ByVal Dec As Double, ByVal phi As Double, _
    ByVal Xdome0 As Double, ByVal Ydome0 As Double, ByVal Zdome0 As Double, _
    ByVal rDecAxis As Double, ByVal Rdome As Double, _
    ByRef dome_A As Double, ByRef dome_h As Double)

        ' This first Select has no statements in any branch, so it does not affect the result.
        Select Case PartsOfTheSky
            Case Class_Telescope.PartsOfTheSky.PartA

            Case Class_Telescope.PartsOfTheSky.PartB

            Case Class_Telescope.PartsOfTheSky.PartC

            Case Class_Telescope.PartsOfTheSky.PartD

        End Select

            ' The ray starts at the mount offset plus the declination-axis offset swung by the
            ' hour angle. The colatitude term (phi − pi/2) tilts that swing to the polar axis.
            Dim Xdome As Double = Xdome0 + rDecAxis * cos((phi - pi / 2)) * sin((HA - pi))
            Dim Ydome As Double = Ydome0 + rDecAxis * cos((HA - pi))

        ' The sign of the Y offset follows the pier side: it is flipped for a west pier in parts A
        ' and C and for an east pier in parts B and D.
        Select Case PartsOfTheSky
            Case Class_Telescope.PartsOfTheSky.PartA
                If (ScopePierSide = DeviceInterface.PierSide.pierWest) Then
                    Ydome = -1 * Ydome
                End If
            Case Class_Telescope.PartsOfTheSky.PartB
                If (ScopePierSide = DeviceInterface.PierSide.pierEast) Then
                    Ydome = -1 * Ydome
                End If
            Case Class_Telescope.PartsOfTheSky.PartC
                If (ScopePierSide = DeviceInterface.PierSide.pierWest) Then
                    Ydome = -1 * Ydome
                End If
            Case Class_Telescope.PartsOfTheSky.PartD
                If (ScopePierSide = DeviceInterface.PierSide.pierEast) Then
                    Ydome = -1 * Ydome
                End If


        End Select


            Dim Zdome As Double = Zdome0 - rDecAxis * sin((phi - pi / 2)) * sin((HA - pi))

            ' Unit direction of the ray from declination and hour angle, rotated by the colatitude
            ' into the dome's axes.
            Dim rx As Double = cos((phi - pi / 2)) * cos(Dec) * cos((-HA)) + sin((phi - pi / 2)) * sin(Dec)
            Dim rY As Double = cos(Dec) * sin((-HA))
            Dim rZ As Double = -1 * sin((phi - pi / 2)) * cos(Dec) * cos((-HA)) + cos((phi - pi / 2)) * sin(Dec)


            ' Solves |O + L·r|² = Rdome² for L and takes the root with the plus sign, the forward
            ' hit when the origin lies inside the sphere. If the expression under Math.Sqrt is
            ' negative, the result is NaN and it flows into both outputs.
            Dim p As Double = -(Xdome * rx + Ydome * rY + Zdome * rZ) + sqr((Xdome * rx + Ydome * rY + Zdome * rZ) ^ 2 + (rx ^ 2 + rY ^ 2 + rZ ^ 2) * ((Rdome ^ 2) - Xdome ^ 2 - Ydome ^ 2 - Zdome ^ 2))
            Dim LL As Double = p / (rx ^ 2 + rY ^ 2 + rZ ^ 2)
            Dim xy As Double
            Dim yEnd As Double
            Dim zEnd As Double

            xy = Xdome + (rx) * LL
            yEnd = Ydome + (rY) * LL
            zEnd = Zdome + (rZ) * LL

            ' Atn2 returns from −pi/2 to 3pi/2, so pi − Atn2 falls between −pi/2 and 3pi/2.
            dome_A = -Atn2(yEnd, xy)
            dome_A = pi + dome_A
            If dome_A > 2 * pi Then dome_A = dome_A - pi

            ' Altitude is the arcsine of the hit point's height over the radius. For example, zEnd
            ' equal to half of Rdome gives pi/6.
            Dim ddDome_h As Double = zEnd / Rdome

            dome_h = Asin(ddDome_h)

        End Sub

    ''' <summary>
    ''' Moves the mount point by the GEM offset, rotated by hour angle and latitude, and finds the
    ''' distance along the Alt/Az ray that reaches radius R. It returns Math.Atan of the x/y ratio,
    ''' which lies within ±pi/2, so the quadrant is not kept.
    ''' </summary>
    Private Function Get_DomeAzimuthFromScopePozition(ByVal X, ByVal Y, ByVal Z, ByVal R, ByVal GEM, ByVal SiteLatitude, ByVal Az, ByVal Alt, ByVal Ha)
        Dim r1 As Double
        Dim xM, yM, zM
        Dim R_ As Double
        Dim xs, ys, zs
        xM = X + GEM * Math.Sin(Ha)
        yM = Y - GEM * Math.Sin(SiteLatitude) * Math.Cos(Ha)
        zM = Z + GEM * Math.Cos(SiteLatitude) * Math.Cos(Ha)

        R_ = Math.Sqrt(xM ^ 2 + yM ^ 2 + zM ^ 2)

        xs = xM * Math.Cos(Alt) * Math.Sin(Az) - yM * Math.Cos(Alt) * Math.Cos(Az) + zM * Math.Sin(Alt)
        ys = R_ ^ 2 - R ^ 2
        zs = Math.Sqrt(xs ^ 2 - ys) - xs
        xM = zs * Math.Cos(Alt) * Math.Sin(Az) + xM
        yM = zs + Math.Cos(Alt) * Math.Cos(Az) - yM
        zM = zs * Math.Sin(Alt) + zM

        r1 = Math.Atan(xM / yM)

        Get_DomeAzimuthFromScopePozition = r1

    End Function


    ''' <summary>
    ''' Arcsine through arctangent, ang / sqrt(1 − ang²), with ±1 handled separately so the square
    ''' root is never zero in a divisor. Values outside −1..1 make the square root NaN.
    ''' </summary>
    Private Function Asin(ByVal ang As Double) As Double
        If (ang = 1 Or ang = -1) Then
            Asin = (pi / 2) * Math.Sign(ang)
        Else
            Asin = Math.Atan((ang / sqr(-ang * ang + 1)))
        End If
    End Function




    ''' <summary>
    ''' Two-argument arctangent returning from −pi/2 to 3pi/2 rather than −pi to pi. A zero
    ''' denominator has its own branch, and a negative one adds pi: for example, Atn2(1, −1) is
    ''' −pi/4 + pi = 3pi/4.
    ''' </summary>
    Private Function Atn2(ByVal num As Double, ByVal denom As Double) As Double

        If (denom = 0) Then
            Atn2 = pi / 2 + Math.Sign(num)
        ElseIf (denom > 0) Then
            Atn2 = Math.Atan(num / denom)
        ElseIf (denom < 0) Then
            Atn2 = Math.Atan(num / denom) + pi
        End If
    End Function


    ''' <summary>
    ''' With On Error Resume Next, the result is True only when GetObject on the name wrapped in
    ''' backslashes raises no error; the error state is then cleared for the caller.
    ''' </summary>
    Function AppIsRunning(ByVal AppName As String) As Boolean
        On Error Resume Next


        Dim MyObj As Object
        AppIsRunning = False
        MyObj = GetObject("\" & AppName & "\")

        If Err.Number = 0 Then
            AppIsRunning = True
        End If
        Call Err.Clear()
        MyObj = Nothing
    End Function

    ''' <summary>
    ''' Creates the point table if needed, then loads it from the settings file name. Order matters:
    ''' loading sets the point counts, and only then are the old buffers released, the mesh built
    ''' from those counts and the result passed to the DLL.
    ''' </summary>
    Sub Map_Point_LoadPoints()

        If (Points Is Nothing) Then
            Points = New Class_DomeMapPoints
        End If


        Dim filename As String = My.Settings.Def_MapPoint_FileName
        Points.Load(filename)
        Points.MapPointsRelaseMemory()
        Points.MapPointInitMesh(Points.NumberOfPoints_Normal, Points.NumberOfPoints_Oposite)
        Points.TransferToDll()

    End Sub

    ''' <summary>
    ''' Resets every user setting to its default through My.Settings; the ASCOM profile is not
    ''' touched here.
    ''' </summary>
    Sub RestoreMyDefaultsSettings()
        My.Settings.Reset()
    End Sub

    Public ShutterOpeningTime As Integer = 0
    ''' <summary>
    ''' Thermometer identifiers passed to the main form's temperature lookup; st_Temp_Delta is the
    ''' one DomeHeat_SetRelay_On_Delta reads as the difference value.
    ''' </summary>
    Public Enum Thermometers As Byte
        st_Card_Temp_In = CByte(1)
        st_Card_Temp_Out = CByte(2)
        st_Card_Temp_Hum = CByte(3)
        st_Temp_CloudSensor = CByte(4)
        st_Temp_Weather_In = CByte(5)
        st_Temp_Weather_Out = CByte(6)
        st_Temp_Delta = CByte(7)
    End Enum


    ''' <summary>
    ''' Telescope commands. The Wait_For_* values are waiting states that follow an action, such as
    ''' Wait_For_Park after Park.
    ''' </summary>
    Public Enum Telescope_Cmd As Integer
        DoNothing = 0
        Connect = 1
        Disconnect = 2
        Park = 3
        Unpark = 4
        Home = 5
        Wait_For_Home = 6
        GoToAltAz = 7
        GoToRaDec = 8
        Wait_For_Connect = 9
        Wait_For_DisConnect = 10
        Wait_For_Park = 11
        Wait_For_UnPark = 12
        Wait_For_Tarcking_On = 13
        Wait_For_Tarcking_Off = 14
        Wait_For_Start_Slewing = 15
        Wait_For_Stop_Slewing = 16
        Wait_For_Operations_Finish = 17
        GoToCurrentMoonPosition = 18
        GoToCurrentSunPosition = 19
        SetRates = 20
    End Enum


    ''' <summary>
    ''' Switches one named relay from one thermometer against a threshold. "BIGER" turns it on at or
    ''' above the threshold and "LOWER" at or below; both are matched case-insensitively. Any other
    ''' mode string leaves the relay as it is, and a relay name of "NONE" skips everything.
    ''' </summary>
    Public Sub DomeHeat_Set_Relay(ByVal Thermometer As Thermometers, ByVal RelayName As String, ByVal Treshold As Double, ByVal TurnOnIfLowerBigger As String)
        If RelayName.ToUpper = "NONE" Then Exit Sub
        Dim Rel As Relays = Relay_Name_To_Relay(RelayName)
        Dim Temperature_From_Thermometer = MiveViaMainForm.GetTemperatureFromThrmometer(Thermometer)

        Select Case TurnOnIfLowerBigger.ToUpper

            Case "BIGER"
                ' For example, with threshold 5 and mode "BIGER", 5.0 switches the relay on
                ' because the test is inclusive, and 4.9 switches it off.
                If Temperature_From_Thermometer >= Treshold Then
                    Relay_Set_State(Rel, CheckState.Checked, "")
                Else
                    Relay_Set_State(Rel, CheckState.Unchecked, "")
                End If
            Case "LOWER"
                If Temperature_From_Thermometer <= Treshold Then
                    Relay_Set_State(Rel, CheckState.Checked, "")
                Else
                    Relay_Set_State(Rel, CheckState.Unchecked, "")
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Applies one thermometer, threshold and mode to two relays; each relay is skipped on its own
    ''' if named "NONE".
    ''' </summary>
    Public Sub DomeHeat_SetRelays(ByVal Thermometer As Thermometers, ByVal RelayName1 As String, ByVal RelayName2 As String, ByVal Treshold As Double, ByVal TurnOnIfLowerBigger As String)
        DomeHeat_Set_Relay(Thermometer, RelayName1, Treshold, TurnOnIfLowerBigger)
        DomeHeat_Set_Relay(Thermometer, RelayName2, Treshold, TurnOnIfLowerBigger)
    End Sub

    ''' <summary>
    ''' Switches a relay from the two named thermometers and the delta thermometer. A positive
    ''' Def_Thermometers_Delta_Temp needs the first reading warmer and the delta above the setting.
    ''' A negative setting needs the first reading colder and the delta below the setting. A setting
    ''' of 0 always turns the relay off.
    ''' </summary>
    Sub DomeHeat_SetRelay_On_Delta(ByVal RelayName As String)
        If RelayName.ToUpper = "NONE" Then Exit Sub
        Dim Rel As Relays = Relay_Name_To_Relay(RelayName)
        Dim Temp1 As Double = MiveViaMainForm.GetTemperatureFromThrmometerByName(My.Settings.Def_Thermometers_Name_1)
        Dim Temp2 As Double = MiveViaMainForm.GetTemperatureFromThrmometerByName(My.Settings.Def_Thermometers_Name_2)

        Dim Temp3 As Double = MiveViaMainForm.GetTemperatureFromThrmometer(Thermometers.st_Temp_Delta)


        ' With a setting of 2, readings 10 and 7 and a delta of 3 switch the relay on. A delta of
        ' exactly 2 switches it off because the comparison is strict.
        If ((My.Settings.Def_Thermometers_Delta_Temp > 0) And _
           ((Temp1 > Temp2) And (Temp3 > My.Settings.Def_Thermometers_Delta_Temp))) Or _
           ((My.Settings.Def_Thermometers_Delta_Temp < 0) And _
           ((Temp1 < Temp2) And (Temp3 < My.Settings.Def_Thermometers_Delta_Temp))) Then

            Relay_Set_State(Rel, CheckState.Checked, "")
        Else
            Relay_Set_State(Rel, CheckState.Unchecked, "")
        End If

    End Sub

    ''' <summary>
    ''' Runs the delta rule for the two relays named in settings, using the same thermometers and
    ''' setting for both.
    ''' </summary>
    Sub DomeHeat_SetRelays_On_Delta()
        DomeHeat_SetRelay_On_Delta(My.Settings.Def_Thermometers_RelayName_1)
        DomeHeat_SetRelay_On_Delta(My.Settings.Def_Thermometers_RelayName_2)
    End Sub


    ''' <summary>
    ''' Copies the card's configured names for each output and input role onto the main form's relay
    ''' labels, sensor labels and relay buttons; nothing changes when no card is present.
    ''' </summary>
    Sub SetLabelsName()
        If MiveViaUSB_cardExists_Top(card) = True Then


            MiveViaMainForm.Label_Relay1.Text = card.OutputName(CardIo.TOutRole.RotateCW)
            MiveViaMainForm.Label_Relay2.Text = card.OutputName(CardIo.TOutRole.RotateCCW)
            MiveViaMainForm.Label_Relay3.Text = card.OutputName(CardIo.TOutRole.Shutter_1_Open)
            MiveViaMainForm.Label_Relay4.Text = card.OutputName(CardIo.TOutRole.Shutter_1_Close)
            MiveViaMainForm.Label_Relay5.Text = card.OutputName(CardIo.TOutRole.TelescopeOnOff)
            MiveViaMainForm.Label_Relay6.Text = card.OutputName(CardIo.TOutRole.CCDOnOff)
            MiveViaMainForm.Label_Relay7.Text = card.OutputName(CardIo.TOutRole.LightOnOff)
            MiveViaMainForm.Label_Relay8.Text = card.OutputName(CardIo.TOutRole.FanOnOff)

            MiveViaMainForm.Label_Relay9.Text = card.OutputName(CardIo.TOutRole.Rel1)
            MiveViaMainForm.Label_Relay10.Text = card.OutputName(CardIo.TOutRole.Rel2)
            MiveViaMainForm.Label_Relay11.Text = card.OutputName(CardIo.TOutRole.Rel3)
            MiveViaMainForm.Label_Relay12.Text = card.OutputName(CardIo.TOutRole.Rel4)
            MiveViaMainForm.Label_Relay13.Text = card.OutputName(CardIo.TOutRole.Shutter_2_Open)
            MiveViaMainForm.Label_Relay14.Text = card.OutputName(CardIo.TOutRole.Shutter_2_Close)


            MiveViaMainForm.Sensor1_Label.Text = card.InputName(CardIo.TInpRole.AzCounter)
            MiveViaMainForm.Sensor3_Label.Text = card.InputName(CardIo.TInpRole.AtHome)
            MiveViaMainForm.Sensor4_Label.Text = card.InputName(CardIo.TInpRole.Shutter_1_Open)
            MiveViaMainForm.Sensor5_Label.Text = card.InputName(CardIo.TInpRole.Shutter_1_Close)
            MiveViaMainForm.Sensor6_Label.Text = card.InputName(CardIo.TInpRole.Shutter_2_Open)
            MiveViaMainForm.Sensor7_Label.Text = card.InputName(CardIo.TInpRole.Shutter_2_Close)

            MiveViaMainForm.Button_REL1.Text = card.OutputName(CardIo.TOutRole.Rel1)
            MiveViaMainForm.Button_REL2.Text = card.OutputName(CardIo.TOutRole.Rel2)
            MiveViaMainForm.Button_REL3.Text = card.OutputName(CardIo.TOutRole.Rel3)
            MiveViaMainForm.Button_REL4.Text = card.OutputName(CardIo.TOutRole.Rel4)
        End If

    End Sub
End Module
