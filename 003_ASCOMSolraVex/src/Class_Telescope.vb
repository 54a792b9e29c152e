' Wraps one telescope driver object, picked by a type string in the constructor, and caches its
' position, park, slew and pier-side state for the rest of the program. Get_Telescope_Status is
' the polling step. It reads Ra/Dec from the driver and takes Alt/Az either from the driver or
' from an ASCOM Transform conversion. It then derives hour angle, part of the sky and side of pier
' in that order, because each step reads the value the step before it stored. Park state comes
' from one of several sources chosen by a settings string, and site coordinates are built from
' degree/minute/second settings. Failures are reported through message boxes, myDome driver error
' codes, or the Error_Info enum.
Imports System.Math
Imports ASCOM.DeviceInterface
Imports ASCOM.Utilities
Public Class Class_Telescope

#Region "Variables"
    'Public enums
    Public Enum PartsOfTheSky As Byte
        PartUnknown = 0
        PartA = 1
        PartB = 2
        PartC = 3
        PartD = 4
    End Enum

    Public Enum FocusControl
        SlowIn = 1
        SlowOut = 2
        FastIn = 3
        FastOut = 4
    End Enum

    ''' <summary>
    ''' Get_Telescope_Status casts the driver's integer ErrorInfo straight into this enum, so these
    ''' numbers must match the driver's codes. BadAltAz also switches Alt/Az to being computed from
    ''' Ra/Dec.
    ''' </summary>
    Public Enum ErrorInfo
        noError = 0
        UnexpectedError = 1
        BadAltAz = 2
        BadRaDec = 3
        BadSleving = 4
        BadTracking = 5
        BadAtPark = 6
        BadSideOfPier = 7
    End Enum

    'Private variables
    Private O_Telescope As Object = Nothing

    Private Local_ScopeType As String = ""
    Private Local_ScopeAtPark As Boolean
    Private Local_TelescopeIsConnected As Boolean = False
    Private Local_can_Get_PierSide As Boolean = False
    ''' <summary>
    ''' Typed as Object because they hold either Doubles from settings or whatever the driver
    ''' returns in Site_Lat_Long_Elevation. The Site_* properties convert them back with CDbl.
    ''' </summary>
    Private Local_Site_Lat As Object = 0
    Private Local_Site_Long As Object = 0
    Private Local_Site_Elevation As Object = 0
    ''' <summary>
    ''' Alt/Az are cached in degrees, Ra/Dec as the driver reports them, and HourAngle in hours (see
    ''' HourAngle_Calculate). All of them are only as fresh as the last poll.
    ''' </summary>
    Private Local_Alt As Double = 0.0#
    Private Local_Az As Double = 0.0#
    Private Local_Ra As Double = 0.0#
    Private Local_Dec As Double = 0.0#
    Private Local_HourAngle As Double = 0.0#
    Private Local_Site_Name As String = ""
    Private Local_SideOfPier As PierSide = PierSide.pierUnknown
    ''' <summary>
    ''' Has no initializer, so it reads as PartUnknown (0) until the first PartOfTheSky_Calculate.
    ''' </summary>
    Private Local_PartOfTheSky As PartsOfTheSky
    Private Local_Slewing As Boolean = False
    Private Local_errorInfo As ErrorInfo = ErrorInfo.noError
    Public ReadOnly Property Error_Info() As ErrorInfo
        Get
            Error_Info = Local_errorInfo
        End Get
    End Property

    ''' <summary>
    ''' Position from the previous poll, used to infer slewing. It starts at 0, so when slew
    ''' calculation is on, the first poll with any non-zero position reports slewing.
    ''' </summary>
    Private old_Ra As Double = 0.0#
    Private old_Dec As Double = 0.0#

    'Astrometry
    Private transform As New ASCOM.Astrometry.Transform.Transform()
    Private AstrometryNOVASNOVAS31 As New ASCOM.Astrometry.NOVAS.NOVAS31()
#End Region

#Region "Constructor"
    ''' <summary>
    ''' Type strings are matched exactly. An unknown string leaves O_Telescope as Nothing and the
    ''' connected flag False without raising anything, so later calls that reach the driver fail.
    ''' </summary>
    Sub New(ByVal ScType As String)
        Local_ScopeType = ScType
        If O_Telescope Is Nothing Then
            Try
                Select Case ScType
                    Case "ASCOM"
                        O_Telescope = New Telescope_ASCOM()
                    Case "TheSky6"
                        O_Telescope = New Telescope_TheSky6()
                    Case "TheSkyX"
                        O_Telescope = New Telescope_TheSkyX()
                    Case "no Scope"
                        O_Telescope = New Telescope_NoScope()
                    Case "FileSystem"
                        O_Telescope = New Telescope_FileSystem(My.Settings.Def_TelescopeStatusFileName)
                    Case "CdC"
                        O_Telescope = New Telescope_CdC()
                    Case Else
                        O_Telescope = Nothing
                End Select
                'Preparation of the telescope
                Dim tmp As Double
                tmp = Get_Site_Elevation_From_Settings()
                tmp = Get_Site_Latitude_From_Settings()
                tmp = Get_Site_Longitude_From_Settings()
                ' At this point "connected" only means a driver object exists. The Connect setter
                ' and each poll replace it with the driver's own Connect value.
                Local_TelescopeIsConnected = O_Telescope IsNot Nothing
                Local_Site_Lat = Get_Site_Latitude_From_Settings()
                Local_Site_Long = Get_Site_Longitude_From_Settings()
                Local_Site_Elevation = Get_Site_Elevation_From_Settings()
            Catch ex As Exception
                ' On any construction or settings-parsing failure the driver reference is dropped,
                ' so later driver calls fail inside their own handlers or throw to the caller.
                O_Telescope = Nothing
                MsgBox("There is the problem with telescope object creation" & vbNewLine & ex.Message)
            End Try
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Only resets local flags and drops the driver reference; it does not call the driver itself.
    ''' Only the constructor assigns O_Telescope, so after this the instance cannot reach a driver
    ''' again and a new Class_Telescope is needed.
    ''' </summary>
    Sub Dispose()
        'Here disconnect the telescope if not disconnected.
        Local_TelescopeIsConnected = False
        Local_ScopeAtPark = False
        O_Telescope = Nothing
    End Sub

    ''' <summary>
    ''' True when Dec or Ra differs after rounding both to 3 decimals. Example: 5.12341 and 5.12349
    ''' both round to 5.123, so no movement. 5.1234 against 5.1236 gives 5.123 against 5.124, so it
    ''' counts as moved.
    ''' </summary>
    Private Function ComparePosition(ByVal Old_Dec As Object, ByVal Old_Ra As Object, _
                                               ByVal Declination As Object, ByVal RightAscension As Object)
        Dim Round As Integer = 3
        Return Math.Round(Old_Dec, Round) <> Math.Round(Declination, Round) Or _
                Math.Round(Old_Ra, Round) <> Math.Round(RightAscension, Round)
    End Function

    ''' <summary>
    ''' The order matters: the driver refresh comes first, then Ra/Dec and Alt/Az, then hour angle,
    ''' then part of the sky and pier side. Connection, slewing and park follow, and the current
    ''' position is saved last for the next comparison.
    ''' </summary>
    Sub Get_Telescope_Status()
        Try
            Call O_Telescope.Get_Telescope_Status()
            Local_errorInfo = CType(CInt(O_Telescope.ErrorInfo), ErrorInfo)

            ' These locals shadow the fields of the same names. The fields are written through Me.
            ' only after Alt/Az are settled.
            Dim Local_Dec As Double
            Dim Local_Ra As Double

            Local_Ra = CDbl(O_Telescope.Position_RightAscension)
            Local_Dec = CDbl(O_Telescope.Position_Declination)
            ' Alt/Az are computed from Ra/Dec either when the driver flags BadAltAz or when
            ' settings request it. This uses the site of myDome.Global_Telescope, not this
            ' instance's fields, and converts to radians for the call and back to degrees for the
            ' cache.
            If Local_errorInfo = ErrorInfo.BadAltAz Or _
            My.Settings.Def_Telescope_Calculate_Alt_Az_On_Ra_Dec Then
                Dim Local_Alt As Double = 0.0#
                Dim Local_Az As Double = 0.0#
                RaDec_To_AltAz(degrad(myDome.Global_Telescope.Site_Latitude), degrad(myDome.Global_Telescope.Site_Longitude), myDome.Global_Telescope.Site_Elevation, _
                    Local_Alt, Local_Az, degrad(Local_Ra), degrad(Local_Dec))
                Me.Local_Alt = raddeg(Local_Alt)
                Me.Local_Az = raddeg(Local_Az)
            Else
                Me.Local_Alt = CDbl(O_Telescope.Position_Altitude)
                Me.Local_Az = CDbl(O_Telescope.Position_Azimuth)
            End If
            Me.Local_Ra = Local_Ra
            Me.Local_Dec = Local_Dec
            ' HourAngle_Calculate reads the cached Ra/Dec/Alt/Az, so it must run after they are
            ' all assigned above.
            Me.Local_HourAngle = HourAngle_Calculate
            ' The pier side reads the stored part of the sky, so the part is refreshed first.
            Me.Local_PartOfTheSky = PartOfTheSky_Calculate
            Me.Local_SideOfPier = SideOfPier_Calculate
            ' The connection state is refreshed from the driver on every poll, overriding what the
            ' Connect setter last stored.
            Me.Local_TelescopeIsConnected = CBool(O_Telescope.Connect)
            ' Only runs when slewing is inferred instead of asked of the driver. A change of more
            ' than the 3-decimal rounding between two polls counts as slewing.
            If My.Settings.Def_Telescope_Calculate_Sleving Then
                If ComparePosition(old_Dec, old_Ra, Me.Local_Dec, Me.Local_Ra) Then
                    Me.Slewing = True
                Else
                    Me.Slewing = False
                End If
            End If
            ' In "Manual Control" mode the park flag is left alone, so only the Park setter
            ' changes it.
            If My.Settings.Def_TelescopeParkSensorType <> "Manual Control" Then
                Me.Local_ScopeAtPark = CBool(O_Telescope.AtPark)
            End If
            ' The position is saved after the comparison so the next poll compares against this
            ' one.
            old_Dec = Me.Local_Dec
            old_Ra = Me.Local_Ra
        Catch ex As Exception
            ' Any failure keeps the driver object and the last stored values, and is reported
            ' through Error_Info.
            Local_errorInfo = ErrorInfo.UnexpectedError
        End Try
    End Sub

    '
    ' Display setup dialog
    '
    Sub SetupDialog()
        ' Has no handler, so a missing driver or a driver error reaches the caller.
        Call O_Telescope.SetupDialog()
    End Sub

    Property Connect() As Boolean
        '
        ' Adds the connect into the log file
        '
        Get
            ' Returns the cached flag, which is set by the constructor, by this setter and by
            ' every poll.
            Connect = Local_TelescopeIsConnected
        End Get
        Set(ByVal value As Boolean)
            ' The request is logged before it is attempted, so the log shows it even when the
            ' driver call fails.
            If value = True Then
                myDome.log.AddToLog(TAction.Info_Scope_Connect, myDome.DomeAzCounter, "")
            Else
                myDome.log.AddToLog(TAction.Info_Scope_Disconnect, myDome.DomeAzCounter, "")
            End If
            Try
                If Not O_Telescope Is Nothing Then
                    O_Telescope.Connect = value
                    ' The flag is read back from the driver instead of assumed, so a refused
                    ' connect leaves it False.
                    Local_TelescopeIsConnected = CBool(O_Telescope.Connect)
                End If
            Catch ex As Exception
                MsgBox("There is a problem with telescope Connect" & vbNewLine & ex.Message)
                myDome.log.AddToLog(TAction.Info_Scope_Disconnect, myDome.DomeAzCounter, "There is a problem with telescope Connect")
                ' On failure the cached flag keeps its previous value, and a connect or disconnect
                ' error code is set according to the direction requested.
                If value Then myDome.DriverError.ErrorNum = myDome.st_Errors.telescopeConnect
                If Not value Then myDome.DriverError.ErrorNum = myDome.st_Errors.telescopeDisconnect
            End Try

            Dim tmp As PierSide
            If Local_TelescopeIsConnected Then
                Try
                    ' Me.SideOfPier only returns the cached field, so this flag becomes True on
                    ' every connect that leaves the driver reporting connected.
                    ' SideOfPier_Calculate then asks the driver for its pier side.
                    Local_can_Get_PierSide = True
                    tmp = Me.SideOfPier
                Catch ex As Exception
                    Local_can_Get_PierSide = False
                End Try
            End If
            If value = False Then
                ' Disconnecting ends with Dispose, which drops the driver object, so this instance
                ' cannot reconnect afterwards.
                Dispose()
            End If
        End Set
    End Property

    ReadOnly Property CanPark() As Boolean
        '
        ' Return if the telescope can go TO AT Hoome starting position
        '
        Get
            ' Forwarded without a handler. The Park setter's Try catches failures raised here.
            CanPark = CType(O_Telescope.CanPark, Boolean)
        End Get
    End Property

    ReadOnly Property CanSlew() As Boolean
        '
        ' Return if the telescope can go TO by Ra/Dec or Alt/Az coordinate
        '
        Get
            CanSlew = CType(O_Telescope.CanSlew, Boolean)
        End Get
    End Property

    ''' <summary>
    ''' Typed as Object and passed straight to and from the driver. The getter reports False when
    ''' the driver throws, but the setter has no handler.
    ''' </summary>
    Property Tracking() As Object
        Get
            Try
                Tracking = O_Telescope.Tracking
            Catch ex As Exception
                Tracking = False
            End Try
        End Get
        Set(ByVal value As Object)
            O_Telescope.Tracking = value
        End Set
    End Property

    ''' <summary>
    ''' Maps the cached hour angle (hours) to a part: 0 up to 6 gives D, 6 up to 12 gives B, -6 to 0
    ''' gives A, and -12 to -6 gives C. Example: HA -2 gives PartA. HourAngle_Calculate yields (-12,
    ''' 12], so exactly 12 falls through to PartUnknown.
    ''' </summary>
    ReadOnly Property PartOfTheSky_ASCOM() As PartsOfTheSky
        Get
'
'    Revision 3.1 - Fix bug from the Azimuth 90 and Azimuth 270
'                   In this case annotation is Bad
'
            Dim tmp As PartsOfTheSky = PartsOfTheSky.PartUnknown

            Dim i As Double = HourAngle
            If i >= 0.0# And i < 6.0# Then
                'Fix was PartA
                tmp = PartsOfTheSky.PartD
            End If
            If i >= 6.0# And i < 12.0# Then
                'Fix was PartB
                tmp = PartsOfTheSky.PartB
            End If
            If i < 0.0# And i > -(6) Then
                'Fix was PartD
                tmp = PartsOfTheSky.PartA
            End If
            If i <= -(6) And i > -(12) Then
                'Fix was PartC
                tmp = PartsOfTheSky.PartC
            End If

            PartOfTheSky_ASCOM = tmp
        End Get
    End Property

    ''' <summary>
    ''' Returns the cached part as an Object; callers cast it back to PartsOfTheSky.
    ''' </summary>
    ReadOnly Property PartOfTheSky() As Object
        Get
            PartOfTheSky = Local_PartOfTheSky
        End Get
    End Property
    ''' <summary>
    ''' Stores its result as well as returning it. Example: Az 135 gives PartA. Az exactly 360 gives
    ''' PartB, while a negative or larger azimuth gives PartUnknown.
    ''' </summary>
    ReadOnly Property PartOfTheSky_Calculate() As PartsOfTheSky
        Get

            Dim tmp As PartsOfTheSky = PartsOfTheSky.PartUnknown

            If Me.Az >= 0 And Me.Az < _
             90 Then
                tmp = PartsOfTheSky.PartC
            End If
            If Me.Az >= 90 And Me.Az < _
             180 Then
                tmp = PartsOfTheSky.PartA
            End If
            If Me.Az >= 180 And Me.Az < _
             270 Then
                tmp = PartsOfTheSky.PartD
            End If
            If Me.Az >= 270 And Me.Az <= _
             360 Then
                tmp = PartsOfTheSky.PartB
            End If
            Local_PartOfTheSky = tmp
            PartOfTheSky_Calculate = Local_PartOfTheSky
        End Get
    End Property

    ''' <summary>
    ''' As the Default property, an instance indexed by a part, for example scope(part), yields its
    ''' label, and any value outside A–D yields "?".
    ''' </summary>
    Default ReadOnly Property PartOfTheSky_ToString(ByVal Part As PartsOfTheSky) As Object
        Get
            Select Case Part
                Case PartsOfTheSky.PartA
                    PartOfTheSky_ToString = "Part A"
                Case PartsOfTheSky.PartB
                    PartOfTheSky_ToString = "Part B"
                Case PartsOfTheSky.PartC
                    PartOfTheSky_ToString = "Part C"
                Case PartsOfTheSky.PartD
                    PartOfTheSky_ToString = "Part D"
                Case Else
                    PartOfTheSky_ToString = "?"
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Only "E" and "W" map to a side; anything else, including an empty setting, gives
    ''' pierUnknown.
    ''' </summary>
    Function m_SideOfPier_Convert(ByVal s As String) As PierSide
        Select Case s
            Case "E"
                Return PierSide.pierEast
            Case "W"
                Return PierSide.pierWest
            Case Else
                Return PierSide.pierUnknown
        End Select
    End Function
    ''' <summary>
    ''' By default parts A and C (azimuth 0–180) map to East and parts B and D (180–360) map to
    ''' West. With the diagram setting, each part's side comes from its own settings letter instead.
    ''' It reads the cached part and does not recompute it.
    ''' </summary>
    Public ReadOnly Property m_SideOfPier() As PierSide
        Get
            Dim tmp As PartsOfTheSky
            tmp = CType(PartOfTheSky, PartsOfTheSky)
            m_SideOfPier = PierSide.pierUnknown
            If tmp = PartsOfTheSky.PartB Or tmp = PartsOfTheSky.PartD Then
                m_SideOfPier = PierSide.pierWest
            End If
            If tmp = PartsOfTheSky.PartA Or tmp = PartsOfTheSky.PartC Then
                m_SideOfPier = PierSide.pierEast
            End If
            If My.Settings.Def_SideOfPier_From_Diagram Then
                Select Case tmp
                    Case PartsOfTheSky.PartA
                        m_SideOfPier = m_SideOfPier_Convert(My.Settings.Def_SideOfPier_Diagram_Part_A)
                    Case PartsOfTheSky.PartB
                        m_SideOfPier = m_SideOfPier_Convert(My.Settings.Def_SideOfPier_Diagram_Part_B)
                    Case PartsOfTheSky.PartC
                        m_SideOfPier = m_SideOfPier_Convert(My.Settings.Def_SideOfPier_Diagram_Part_C)
                    Case PartsOfTheSky.PartD
                        m_SideOfPier = m_SideOfPier_Convert(My.Settings.Def_SideOfPier_Diagram_Part_D)
                    Case Else
                End Select
            End If
        End Get
    End Property

    ''' <summary>
    ''' Swaps East and West; unknown stays unknown.
    ''' </summary>
    Function SideOfPier_Invers(ByVal ScopePierSide As PierSide) As PierSide
        Select Case ScopePierSide
            Case PierSide.pierEast
                Return PierSide.pierWest
            Case PierSide.pierWest
                Return PierSide.pierEast
            Case PierSide.pierUnknown
                Return PierSide.pierUnknown
        End Select
    End Function

    ReadOnly Property SideOfPier() As PierSide
        Get
            SideOfPier = Local_SideOfPier
        End Get
    End Property
    ''' <summary>
    ''' Settings are applied in sequence and a later one overrides an earlier one. The sequence is
    ''' driver value (with a geometric fallback), then geometric calculation, then diagram, then
    ''' optional inversion. With every source setting off, the result stays pierUnknown.
    ''' </summary>
    ReadOnly Property SideOfPier_Calculate() As PierSide
        Get
            On Error Resume Next
            Dim tmp As PierSide = PierSide.pierUnknown
            If My.Settings.Def_SideOfPier_Use Then
                tmp = PierSide.pierUnknown
                If Local_can_Get_PierSide Then
                    ' CallByName is used because the driver is late bound. Under On Error Resume
                    ' Next a throwing call leaves tmp at pierUnknown, which then triggers the
                    ' geometric fallback below.
                    tmp = CType(CallByName(O_Telescope, "SideOfPier", CallType.Get), PierSide)
                    If tmp = PierSide.pierUnknown Then
                        'Gemini 1 is laft it at unknown if this is not supported
                        tmp = m_SideOfPier()
                    End If
                Else
                    tmp = m_SideOfPier()
                End If
            End If
            If My.Settings.Def_SideOfPier_Calculate Then
                tmp = m_SideOfPier()
            End If

            If My.Settings.Def_SideOfPier_From_Diagram Then
                tmp = m_SideOfPier()
            End If

            If My.Settings.Def_SideOfPier_Invers = True Then
                tmp = SideOfPier_Invers(tmp)
            End If
            Local_SideOfPier = tmp
            SideOfPier_Calculate = Local_SideOfPier

        End Get
    End Property
    ''' <summary>
    ''' Example: East with cached part C gives "Side E-Part C", and an unknown side gives "Side
    ''' I-…". The part shown is the cached one, not a fresh calculation.
    ''' </summary>
    ReadOnly Property SideOfPier_ToString(ByVal SideOfPier As PierSide) As String
        Get
            Dim ret_val As String = ""
            Select Case SideOfPier
                Case PierSide.pierEast
                    ret_val &= "Side E"
                Case PierSide.pierWest
                    ret_val &= "Side W"
                Case Else
                    ret_val &= "Side I"
            End Select
            ret_val += "-" & Me.PartOfTheSky_ToString(CType(PartOfTheSky, PartsOfTheSky))
            SideOfPier_ToString = ret_val
        End Get
    End Property


    ''' <summary>
    ''' The target is logged in sexagesimal and then forwarded. On failure the method sets the
    ''' myDome error code and shows a message but does not rethrow, so callers learn of it only
    ''' through DriverError.
    ''' </summary>
    Sub Slew_To_AltAz(ByVal Alt As Double, ByVal Az As Double, ByVal Sync As Boolean)
        Try
            myDome.log.AddToLog(TAction.Info_Scope_GoToAltAz, myDome.DomeAzCounter, "Alt: " & FmtSexa(Alt, True) & _
                                " Az: " & FmtSexa(Az, True))
            Call O_Telescope.Slew_To_AltAz(Alt, Az, Sync)
        Catch ex As Exception
            myDome.DriverError.ErrorNum = myDome.st_Errors.telescopeSlewToAltAz
            MsgBox("Telescope have problem with Slew to AltAz command")
        End Try

    End Sub

    ''' <summary>
    ''' Same pattern as Slew_To_AltAz, with Ra formatted as hours and a separate error code.
    ''' </summary>
    Sub Slew_To_RaDec(ByVal Ra As Double, ByVal Dec As Double, ByVal Sync As Boolean)
        Try
            myDome.log.AddToLog(TAction.Info_Scope_GoToRaDec, myDome.DomeAzCounter, "Ra: " & FmtSexaHour(Ra, True) & _
                                " Dec: " & FmtSexa(Dec, True))
            Call O_Telescope.Slew_To_RaDec(Ra, Dec, Sync)
        Catch ex As Exception
            myDome.DriverError.ErrorNum = myDome.st_Errors.telescopeSlewToRaDec
            MsgBox("Telescope have problem with Slew to RaDec command")
        End Try

    End Sub
    ''' <summary>
    ''' Returns silently when not connected. It clears the park flag before commanding the driver
    ''' and has no handler for driver errors.
    ''' </summary>
    Sub FindHome()
        '
        ' Driver FindHome
        '
        If Not Connect Then Return
        myDome.log.AddToLog(TAction.Info_Scope_Home, myDome.DomeAzCounter, "")
        Local_ScopeAtPark = False
        Call O_Telescope.FindHome()
        'We do not wait here (Power Management Funct)
    End Sub

    ''' <summary>
    ''' The park source is chosen by comparing the sensor-type setting with these exact literals. A
    ''' branch that cannot read its source keeps the previous cached value.
    ''' </summary>
    ReadOnly Property AtPark() As Boolean
        Get
            Try
                Select Case My.Settings.Def_TelescopeParkSensorType
                    Case "Telescope Driver AtPark Solution"
                        If Local_TelescopeIsConnected Then
                            If CType(O_Telescope.CanPark, Boolean) Then
                                Dim tmp As Boolean
                                tmp = CType(O_Telescope.AtPark, Boolean)
                                If tmp Then
                                    Local_ScopeAtPark = True
                                Else
                                    Local_ScopeAtPark = False
                                End If
                            End If
                        End If
                    ' Compares the cached Alt/Az from the last poll with the configured park
                    ' position at 0.1° resolution. Example: Az 179.96 rounds to 180.0 and matches
                    ' a setting of 180, and Alt must match the same way.
                    Case "Telescop Alt/Az Position"
                        If Local_TelescopeIsConnected Then
                            Dim Alt_Az_Res As Integer = 1
                            Dim Alt As Double = Math.Round(Me.Alt, Alt_Az_Res)
                            Dim Az As Double = Math.Round(Me.Az, Alt_Az_Res)
                            Dim At_Park_Alt As Double = Math.Round( _
                                My.Settings.Def_TelescopeAtPark_Alt, Alt_Az_Res)
                            Dim At_Park_Az As Double = Math.Round( _
                                My.Settings.Def_TelescopeAtPark_Az, Alt_Az_Res)
                            Me.Local_ScopeAtPark = (Alt = At_Park_Alt) And (Az = At_Park_Az)
                        End If
                    Case "MiveVia Card Telescope AtPark Sensor"
                        ' The hardware sensor is read only when the card check succeeds. Newer
                        ' card types read the sensor input, where Checked means parked.
                        If MiveViaUSB_cardExists_Top(myDome.card) Then
                            If myDome.card.CardType = TCardTypes.stMiveViaUSBCard_Simulator Or _
                                myDome.card.CardType = TCardTypes.stMiveViaUSBCard_v20 Or _
                                myDome.card.CardType = TCardTypes.stMiveViaUSBCard_v201 Or _
                                myDome.card.CardType = TCardTypes.stMiveViaUSBCard_v21 Then

                                Me.Local_ScopeAtPark = (myDome.card.Input_ScopeAtHomeSensor_Get = CheckState.Checked)
                            End If
                            ' Older card types read the main form's Sensor1 checkbox instead, with
                            ' the opposite sense: Unchecked means parked.
                            If myDome.card.CardType = TCardTypes.stMiveViaUSBCard_v10 Or _
                                myDome.card.CardType = TCardTypes.stMiveViaUSBCard_v11 Or _
                                myDome.card.CardType = TCardTypes.stMiveViaUSBCard_v12 Then

                                Me.Local_ScopeAtPark = (myDome.MiveViaMainForm.Sensor1.CheckState = CheckState.Unchecked)
                            End If

                        End If
                    Case "Manual Control"
                        ' Manual mode returns the flag last set by the Park setter or by FindHome
                        ' and Dispose, without looking anything up.
                        AtPark = Local_ScopeAtPark
                        Exit Property
                    Case Else
                        ' An unrecognised sensor type shows the error box on every read and then
                        ' returns the cached flag.
                        Dim tmp As String = ""
                        tmp &= "Scope AtPark function error" & vbNewLine
                        tmp &= "Please change the AtPark Sensor Type " & _
                        "into the Telescope Config Window" & vbNewLine
                        MsgBox(tmp, MsgBoxStyle.Critical, "AtPark Sensor Error")
                End Select
                AtPark = Local_ScopeAtPark
            Catch ex As Exception
                ' Any exception forces the cached flag to False before reporting.
                Local_ScopeAtPark = False
                MsgBox("Scope AtPark function error" & vbNewLine & "Try to change the Scope Type" & _
                       " and At Park Sensor Type", vbCritical, "AtPark Error" & vbNewLine & ex.Message)
                AtPark = Local_ScopeAtPark
            End Try
        End Get
    End Property

    Property Park() As Object
        Get
            ' Reading Park refreshes through AtPark, so it can show the same message boxes.
            Local_ScopeAtPark = AtPark
            Park = Local_ScopeAtPark
        End Get
        Set(ByVal value As Object)
            Try
                ' The park method here comes from Def_TelescopeParkMethod, a different setting
                ' from the sensor type AtPark uses. Parking and unparking sit in separate Try
                ' blocks, each checking value, so one assignment runs only one of them.
                If value = True Then
                    myDome.log.AddToLog(TAction.Info_Scope_Park, myDome.DomeAzCounter, "")
                    Select Case My.Settings.Def_TelescopeParkMethod
                        Case "Telescop Alt/Az Position"
                            If Connect Then
                                ' For the Alt/Az method, tracking is switched on for the slew to
                                ' the configured park position and switched off afterwards. The
                                ' park flag is not set here; AtPark derives it.
                                Tracking = True
                                If Me.CanSlew Then
                                    Me.Slew_To_AltAz(My.Settings.Def_TelescopeAtPark_Alt, My.Settings.Def_TelescopeAtPark_Az, My.Settings.Def_Telescope_Sync_Slave)
                                End If
                                Tracking = False
                            End If
                        Case "Manual Control"
                            Local_ScopeAtPark = CType(value, Boolean)
                        Case "Telescope Driver AtPark Solution"
                            If Connect Then
                                If Me.CanPark Then
                                    ' The driver branch sends the park command only when connected
                                    ' and the driver reports CanPark.
                                    O_Telescope.Park = value
                                End If
                            End If
                        Case Else
                            MsgBox("You have selected wrong telescope park metod into the config")
                    End Select
                End If
            Catch ex As Exception
                myDome.DriverError.ErrorNum = myDome.st_Errors.telescopePark
                Dim tmp As String = ""
                tmp &= "There is the problem with Telescope Park function" & vbNewLine
                tmp &= "from old version upgarede please select 'Telescope Driver AtPark Solution'" & vbNewLine
                tmp &= "into Park Sensor type" & vbNewLine
                tmp &= ex.Message
                MsgBox(tmp)
            End Try
            Try
                If value = False Then
                    ' Unparking by Alt/Az only re-enables tracking; the driver method unparks
                    ' first and then re-enables tracking.
                    myDome.log.AddToLog(TAction.Info_Scope_UnPark, myDome.DomeAzCounter, "")
                    Select Case My.Settings.Def_TelescopeParkMethod
                        Case "Telescop Alt/Az Position"
                            If Connect Then
                                Tracking = True
                            End If
                        Case "Manual Control"
                            Local_ScopeAtPark = CType(value, Boolean)
                        Case "Telescope Driver AtPark Solution"
                            If Connect Then
                                If Me.CanPark Then
                                    O_Telescope.Park = value
                                    Tracking = True
                                End If
                            End If
                        Case Else
                            MsgBox("You have selected wrong telescope park metod into the config")
                    End Select
                End If
            Catch ex As Exception
                myDome.DriverError.ErrorNum = myDome.st_Errors.telescopeUnPark
                Dim tmp As String = ""
                tmp &= "There is the problem with Telescope UnPark function" & vbNewLine
                tmp &= "from old version upgarede please select 'Telescope Driver AtPark Solution'" & vbNewLine
                tmp &= "into Park Sensor type" & vbNewLine
                tmp &= ex.Message
                MsgBox(tmp)
            End Try
        End Set
    End Property

    ''' <summary>
    ''' Example: parked, tracking and connected gives "AtPark Track Conn". Trim removes the leading
    ''' space when not parked. Reading these properties can query the driver and show AtPark message
    ''' boxes, and any exception turns the whole text into "Error".
    ''' </summary>
    ReadOnly Property TelescopeStatusTxt() As String
        Get
            Dim Sleving As String = ""
            Dim Tracking As String = ""
            Dim Park As String = ""
            Dim retval As String = ""

            Try
                If Me.AtPark Then
                    retval &= "AtPark"
                End If
                If Me.Slewing Then
                    retval &= " Slew"
                End If
                If Me.Tracking() Then
                    retval &= " Track"
                End If
                If Me.Connect Then
                    retval &= " Conn"
                Else
                    retval &= " Disconnected"
                End If

            Catch ex As Exception
                retval = "Error"
            End Try
            Return retval.Trim
        End Get
    End Property

    Sub ParkScope()
        Park = True
    End Sub

    ''' <summary>
    ''' The getter has no handler, while the setter reports failures with a message box.
    ''' </summary>
    Property UTCDate() As DateTime
        Get
            UTCDate = CDate(O_Telescope.UTCDate)
        End Get
        Set(ByVal value As DateTime)
            Try
                O_Telescope.UTCDate = value
            Catch ex As Exception
                MsgBox("Set Telescope Time Error-UTC: " & CStr(value))
            End Try
        End Set
    End Property

    Public Property Slewing() As Boolean
        Get
            ' When slewing is not calculated, the driver is asked directly, and a parked scope
            ' always counts as not slewing. When it is calculated, the getter returns the value
            ' the last poll stored.
            If Not My.Settings.Def_Telescope_Calculate_Sleving Then
                Try
                    If AtPark Then
                        Local_Slewing = False
                        Return 0
                    End If
                    Local_Slewing = CBool(O_Telescope.Slewing)
                Catch ex As Exception
                    Local_Slewing = False
                End Try
            End If
            Return Local_Slewing
        End Get
        Set(ByVal value As Boolean)
            Local_Slewing = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the site as loaded from settings in the constructor or by Site_Lat_Long_Elevation.
    ''' </summary>
    ReadOnly Property Site_Latitude() As Double
        Get
            Site_Latitude = CDbl(Local_Site_Lat)
        End Get
    End Property
    ReadOnly Property Site_Longitude() As Double
        Get
            Site_Longitude = CDbl(Local_Site_Long)
        End Get
    End Property
    ReadOnly Property Site_Elevation() As Double
        Get
            Site_Elevation = CDbl(Local_Site_Elevation)
        End Get
    End Property

    ''' <summary>
    ''' Builds a signed "D:M:S" string and converts it with DMSToDegrees. Any direction other than
    ''' "N" gives a negative value. Example: N, 45, 30, 0 gives "+45:30:0", which is 45.5.
    ''' </summary>
    Public Shared Function Get_Site_Latitude_From_Settings() As Double
        Dim tmp As Double = 0
        Dim LatDirection As String
        If My.Settings.Def_Site_Latitude_Direction = "N" Then
            LatDirection = "+"
        Else
            LatDirection = "-"
        End If
        Dim SiteLat As String = LatDirection & My.Settings.Def_Site_Latitude_Degrees.ToString & ":" & My.Settings.Def_Site_Latitude_Minutes.ToString & _
            ":" & My.Settings.Def_Site_Latitude_Seconds.ToString
        tmp = ASCOMUtilitiesUtil.DMSToDegrees(SiteLat)
        Get_Site_Latitude_From_Settings = tmp
    End Function
    ''' <summary>
    ''' East is positive and any other direction is negative. Example: W, 12, 15, 0 gives
    ''' "-12:15:0", which is -12.25.
    ''' </summary>
    Public Shared Function Get_Site_Longitude_From_Settings() As Double
        Dim tmp As Double = 0
        Dim LongDirection As String
        If My.Settings.Def_Site_Longitude_Direction = "E" Then
            LongDirection = "+"
        Else
            LongDirection = "-"
        End If
        Dim SiteLong As String = LongDirection & My.Settings.Def_Site_Longitude_Degrees.ToString & ":" & My.Settings.Def_Site_Longitude_Minutes.ToString & _
            ":" & My.Settings.Def_Site_Longitude_Seconds.ToString
        tmp = ASCOMUtilitiesUtil.DMSToDegrees(SiteLong)
        Get_Site_Longitude_From_Settings = tmp
    End Function

    Public Shared Function Get_Site_Elevation_From_Settings() As Double
        Dim tmp As Double
        tmp = My.Settings.Def_Site_Elevation
        Return tmp
    End Function

    ''' <summary>
    ''' The getter pulls the site from the driver into the cached fields and returns 0. The setter
    ''' ignores value, reloads the site from settings and pushes it to the driver in the order
    ''' elevation, longitude, latitude.
    ''' </summary>
    Property Site_Lat_Long_Elevation(ByVal ScType As String) As Object
        Get
            Site_Lat_Long_Elevation = 0
            Local_Site_Lat = O_Telescope.Site_Latitude
            Local_Site_Long = O_Telescope.Site_Longitude
            Local_Site_Elevation = O_Telescope.Site_Elevation
        End Get
        Set(ByVal value As Object)

            Local_Site_Lat = Get_Site_Latitude_From_Settings()
            Local_Site_Long = Get_Site_Longitude_From_Settings()
            Local_Site_Elevation = Get_Site_Elevation_From_Settings()

            Call O_Telescope.Site_Info_Set(Local_Site_Elevation, _
                            Local_Site_Long, Local_Site_Lat)
        End Set
    End Property

    ''' <summary>
    ''' These text properties format the values cached by the last poll and do not query the driver.
    ''' </summary>
    ReadOnly Property Az_Txt() As Object
        Get
            Return FmtSexa(Local_Az, True)
        End Get
    End Property

    ReadOnly Property Alt_Txt() As Object
        Get
            Return FmtSexa(Local_Alt, True)
        End Get
    End Property

    ReadOnly Property Ra_Txt() As Object
        Get
            Return FmtSexaHour(Local_Ra, True)
        End Get
    End Property
    ReadOnly Property Dec_Txt() As Object
        Get
            Return FmtSexa(Local_Dec, True)
        End Get
    End Property

    ReadOnly Property HourAngle_Txt() As Object
        Get
            Return FmtSexa(Local_HourAngle, True)
        End Get
    End Property

    ''' <summary>
    ''' Converts the cached Alt/Az back through AltAz_To_RaDec using myDome.Global_Telescope's site
    ''' and keeps only the hour angle, converted to hours in (-12, 12]. The Ra/Dec locals receive
    ''' outputs that are not stored.
    ''' </summary>
    Public ReadOnly Property HourAngle_Calculate() As Double
        Get
            Dim Dec As Double = Local_Dec
            Dim HourAngle As Double
            Dim Ra As Double = Local_Ra

            HourAngle = 0.0#                   ' Value to receive HourAngle, in radians
            AltAz_To_RaDec(degrad(myDome.Global_Telescope.Site_Latitude), _
                    degrad(myDome.Global_Telescope.Site_Longitude), _
                    myDome.Global_Telescope.Site_Elevation, _
                    degrad(Local_Alt), _
                    degrad(Local_Az), _
                    HourAngle, Dec, Ra)
            Local_HourAngle = radhr(HourAngle)

            HourAngle_Calculate = Local_HourAngle
        End Get
    End Property

    ReadOnly Property Alt() As Double
        Get
            Alt = Local_Alt
        End Get
    End Property

    ReadOnly Property Az() As Double
        Get
            Az = Local_Az
        End Get
    End Property

    ReadOnly Property Ra() As Double
        Get
            Ra = Local_Ra
        End Get
    End Property

    ReadOnly Property Dec() As Double
        Get
            Dec = Local_Dec
        End Get
    End Property

    ReadOnly Property HourAngle() As Double
        Get
            HourAngle = Local_HourAngle
        End Get
    End Property

    ''' <summary>
    ''' Takes the site and the Alt/Az in radians. Transform yields topocentric RA in hours and Dec
    ''' in degrees. The hour angle is then local sidereal time minus that RA, returned in radians.
    ''' </summary>
    Sub AltAz_To_RaDec(ByVal SiteLatitude As Double, ByVal SiteLongitude As Double, _
        ByVal SiteElevation As Double, _
        ByVal TelescopeAltitudeInRadians As Double, ByVal TelescopeAzimuthInRadians As Double, _
        ByRef TelescopeHourAngleInRadians As Double, _
        ByRef TelescopeDecInRadians As Double, _
        ByRef TelescopeRaInRadians As Double)

        Dim TelescopeRa As Double = 0.0#           ' Value to receive RA, in hours, in range 0 to 24
        Dim TelescopeDec As Double = 0.0#          ' Value to receive Declination, in degrees, in range -90 to +90
        transform.SiteLongitude = raddeg(SiteLongitude)
        transform.SiteLatitude = raddeg(SiteLatitude)
        transform.SiteElevation = SiteElevation
        transform.SetAzimuthElevation(raddeg(TelescopeAzimuthInRadians), _
                                      raddeg(TelescopeAltitudeInRadians))
        TelescopeRa = transform.RATopocentric
        TelescopeDec = transform.DECTopocentric

        Dim jd As Double = ASCOMUtilitiesUtil.JulianDate
        Dim gst As Double = 0.0#
        Dim ra As Double
        Dim Hr As Double

        ' Greenwich apparent sidereal time for the current Julian date, with zero low-order date
        ' part and zero delta T.
        AstrometryNOVASNOVAS31.SiderealTime(jd, 0, 0.0, ASCOM.Astrometry.GstType.GreenwichApparentSiderealTime, _
                                            ASCOM.Astrometry.Method.CIOBased, ASCOM.Astrometry.Accuracy.Full, gst)
        ' Local sidereal time is the longitude in hours plus GAST. Example: 15° E is 1 h, and with
        ' GAST 23.5 that gives 24.5, which wraps to 0.5.
        ra = raddeg(SiteLongitude)
        Hr = deghr(ra)
        ra = Hr + gst
        If ra > 24.0# Then
            ra = ra - 24.0#
        End If

        If ra < 0.0# Then
            ra = ra + 24.0#
        End If
        ' Example: LST 0.5 and RA 22 give -21.5 h, about -5.63 rad. Adding 2π gives about 0.654
        ' rad, which is 2.5 h.
        Dim local_st As Double = ra - TelescopeRa
        TelescopeHourAngleInRadians = degrad(hrdeg(local_st))
        ' The two steps keep the result in (-π, π]: negatives are raised by 2π first, then
        ' anything above π is lowered by 2π.
        If TelescopeHourAngleInRadians < 0 Then
            TelescopeHourAngleInRadians = TelescopeHourAngleInRadians + 2 * PI
        End If
        If TelescopeHourAngleInRadians > PI Then
            TelescopeHourAngleInRadians = TelescopeHourAngleInRadians - 2 * PI
        End If
        TelescopeDecInRadians = degrad(TelescopeDec)
        TelescopeRaInRadians = degrad(TelescopeRa)
    End Sub

    ''' <summary>
    ''' Converts Ra/Dec given in radians to degrees for Transform and returns azimuth and elevation
    ''' in radians through the ByRef arguments.
    ''' </summary>
    Sub RaDec_To_AltAz(ByVal SiteLatitude As Double, ByVal SiteLongitude As Double, _
        ByVal SiteElevation As Double, _
        ByRef TelescopeAltitude As Double, ByRef TelescopeAzimuth As Double, _
        ByVal TelescopeRa As Double, ByVal TelescopeDec As Double)
        transform.SiteLongitude = raddeg(SiteLongitude)
        transform.SiteLatitude = raddeg(SiteLatitude)
        transform.SiteElevation = SiteElevation
        transform.SetTopocentric(raddeg(TelescopeRa), raddeg(TelescopeDec))
        TelescopeAzimuth = degrad(transform.AzimuthTopocentric)
        TelescopeAltitude = degrad(transform.ElevationTopocentric)
    End Sub

    ''' <summary>
    ''' Returns an empty string when the driver throws or lacks ObjectInfo.
    ''' </summary>
    ReadOnly Property ObjectInfo() As String
        Get
            Dim ret_val As String = ""
            Try
                Dim res As Object
                res = O_Telescope.ObjectInfo
                ret_val = CType(res, String)
            Catch ex As Exception

            End Try
            Return ret_val
        End Get
    End Property

    ''' <summary>
    ''' Forwarded to the driver. Unlike the slews, a failure only shows a message and sets no myDome
    ''' error code.
    ''' </summary>
    Sub SetRates(ByVal ra As Double, ByVal dec As Double)
        Try
            Call O_Telescope.SetRates(ra, dec)
        Catch ex As Exception
            Dim tmp As String = ""
            tmp &= "There is the problem with Telescope SetRate function" & vbNewLine
            tmp &= ex.Message
            MsgBox(tmp)
        End Try
    End Sub

End Class
