' Drives a telescope through TheSky6Library COM objects and caches its state in fields that the
' read-only properties return. Get_Telescope_Status is the refresh step. While the device reports
' itself connected, it reads RA/Dec and Alt/Az, queries slewing and tracking, and copies the
' results into the m_Old_* snapshot; when disconnected, or after an unexpected error, it restores
' the fields from that snapshot instead. Connect, Slewing and Tracking query the device on every
' get, while positions and park state change only through Get_Telescope_Status or the Park setter.
' Site coordinates come from a StarChart document, with the longitude sign flipped on both read
' and write.
Imports System.Runtime.InteropServices
Imports System.Math
Imports ASCOM.Utilities

Public Class Telescope_TheSky6

    ''' <summary>
    ''' Created in the constructor. If creation fails, later calls on it throw; members that wrap
    ''' their calls in Try, such as Connect and Tracking, then report False.
    ''' </summary>
    Private m_Telescope As TheSky6Library.TheSkyRASCOMTele
    Private m_RightAscension As Double = (0)
    Private m_Declination As Double = (0)
    Private m_Altitude As Double = (0)
    Private m_Azimuth As Double = (0)
    Private m_SideOfPier As DeviceInterface.PierSide = DeviceInterface.PierSide.pierUnknown
    Private m_Slewing As Boolean = False
    Private m_AtPark As Boolean = False

    Private m_site_Elevation As Double = (0)
    Private m_site_Longitude As Double = (0)
    Private m_site_Latitude As Double = (0)

    Private m_Connected As Boolean = False
    Private m_CanGetSideOfPier As Boolean = False
    Private m_CanSlew As Boolean = False
    Private m_CanSlewAsync As Boolean = False
    Private m_CanPark As Boolean = False
    Private m_Tracking As Boolean = False

    ''' <summary>
    ''' Last-known-good snapshot, written by Get_Telescope_Status after a connected read and copied
    ''' back into the live fields when disconnected or on error.
    ''' </summary>
    Private m_Old_Ra As Double = (0)
    Private m_Old_Dec As Double = (0)
    Private m_Old_Alt As Double = (0)
    Private m_Old_Az As Double = (0)
    Private m_Old_AtPark As Boolean = False
    Private m_Old_Slewing As Boolean = False
    Private m_Old_Tracking As Boolean = False
    Private m_Old_SideOfPier As DeviceInterface.PierSide = DeviceInterface.PierSide.pierUnknown

    ''' <summary>
    ''' Reset to noError at the start of each Get_Telescope_Status and set to UnexpectedError only
    ''' by its outer Catch.
    ''' </summary>
    Dim m_errorInfo As Class_Telescope.ErrorInfo = Class_Telescope.ErrorInfo.noError
    Public ReadOnly Property ErrorInfo() As Class_Telescope.ErrorInfo
        Get
            ErrorInfo = m_errorInfo
        End Get
    End Property

    Public Sub New()

        ' With On Error Resume Next, each later step still runs when an earlier one throws; for
        ' example, the flags and site read still run if the device connection fails. On Error GoTo
        ' 0 below restores normal error raising.
        On Error Resume Next
        m_Telescope = New TheSky6Library.TheSkyRASCOMTele
        m_Telescope.Connect()
        m_Telescope.Connect()

        CanPark = True
        CanSlew = True
        CanSlewAsync = True
        ' Setting Tracking also calls SetTracking on the device, not just the field.
        Tracking = True
        CanGetSideOfPier = False
        Site_Info_Get()
        Get_Telescope_Status()

        On Error GoTo 0

    End Sub

    ''' <summary>
    ''' True when Dec or RA differs after both sides are rounded to four decimals; for example,
    ''' 1.23456 and 1.23459 both become 1.2346, giving False.
    ''' </summary>
    Private Function ComparePosition(ByVal Old_Dec, ByVal Old_Ra, ByVal Declination, ByVal RightAscension)
        Dim dp As Integer = 4
        ComparePosition = Math.Round(Old_Dec, dp) <> Math.Round(Declination, dp) _
                Or Math.Round(Old_Ra, dp) <> Math.Round(RightAscension, dp)
    End Function

    Public Sub Get_Telescope_Status()
        m_errorInfo = Class_Telescope.ErrorInfo.noError

        Try
            If Connect Then
                Try
                    ' GetRaDec is called again before each coordinate is read, with a
                    ' Pause_Soft(10) between, so RA and Dec come from separate device reads. A
                    ' failure here keeps the previous RA/Dec values, and the Alt/Az block still
                    ' runs.
                    m_Telescope.GetRaDec()
                    m_RightAscension = m_Telescope.dRA
                    Pause_Soft(10)
                    m_Telescope.GetRaDec()
                    m_Declination = m_Telescope.dDec

                    Pause_Soft(10)

                Catch ex As Exception

                End Try

                Try
                    m_Telescope.GetAzAlt()
                    m_Altitude = m_Telescope.dAlt
                    Pause_Soft(10)
                    m_Telescope.GetAzAlt()
                    m_Azimuth = m_Telescope.dAz
                Catch ex As Exception

                End Try
                ' This class always reports pierUnknown, matching CanGetSideOfPier being False.
                m_SideOfPier = DeviceInterface.PierSide.pierUnknown

                ' The Slewing and Tracking getters query the device and update m_Slewing and
                ' m_Tracking as a side effect; slewing is reported False whenever tracking is off.
                m_Slewing = Slewing
                If Not Tracking Then m_Slewing = False

                ' The snapshot is taken only after a connected read, so the restore branches
                ' return the values of the last successful refresh, or zeros before the first one.
                m_Old_Dec = m_Declination
                m_Old_Ra = m_RightAscension
                m_Old_Alt = m_Altitude
                m_Old_Az = m_Azimuth
                m_Old_AtPark = m_AtPark
                m_Old_Slewing = m_Slewing
                m_Old_Tracking = m_Tracking
                m_Old_SideOfPier = m_SideOfPier

            Else
                m_Declination = m_Old_Dec
                m_RightAscension = m_Old_Ra
                m_Altitude = m_Old_Alt
                m_Azimuth = m_Old_Az
                m_AtPark = m_Old_AtPark
                m_Slewing = m_Old_Slewing
                m_Tracking = m_Old_Tracking
                m_SideOfPier = m_Old_SideOfPier
            End If


        Catch ex As Exception
            ' On an unexpected failure the connection is marked down and the snapshot restored, so
            ' callers see the last known state instead of partly updated values.
            m_Connected = False
            m_Declination = m_Old_Dec
            m_RightAscension = m_Old_Ra
            m_Altitude = m_Old_Alt
            m_Azimuth = m_Old_Az
            m_AtPark = m_Old_AtPark
            m_Slewing = m_Old_Slewing
            m_Tracking = m_Old_Tracking
            m_SideOfPier = m_Old_SideOfPier
            m_errorInfo = Class_Telescope.ErrorInfo.UnexpectedError

        End Try

    End Sub




    Public Property CanSlew() As Boolean
        Get
            Return m_CanSlew
        End Get
        Set(ByVal Value As Boolean)
            m_CanSlew = Value
        End Set
    End Property

    Public Property CanSlewAsync() As Boolean
        Get
            Return m_CanSlewAsync
        End Get
        Set(ByVal Value As Boolean)
            m_CanSlewAsync = Value
        End Set
    End Property

    Public Property CanPark() As Boolean
        Get
            Return m_CanPark
        End Get
        Set(ByVal Value As Boolean)
            m_CanPark = Value
        End Set
    End Property

    Public Property CanGetSideOfPier() As Boolean
        Get
            CanGetSideOfPier = m_CanGetSideOfPier
        End Get
        Set(ByVal Value As Boolean)
            m_CanGetSideOfPier = Value
        End Set
    End Property

    Property Connect() As Boolean
        Get
            ' Any nonzero IsConnected counts as connected, so -1 and 1 both give True. If the call
            ' throws, False is returned and m_Connected keeps its previous value.
            Try
                Dim tmp As Integer = m_Telescope.IsConnected

                If tmp = 0 Then
                    m_Connected = False
                Else
                    m_Connected = True
                End If
                Return m_Connected
            Catch ex As Exception
                Return False
            End Try

        End Get
        Set(ByVal value As Boolean)

            ' After connecting, the getter is read again so m_Connected reflects what the device
            ' reports rather than the requested value; a failed connect also tries to switch
            ' tracking off.
            If value Then

                Try
                    m_Telescope.Connect()
                    m_Connected = Connect
                Catch ex As Exception
                    m_Connected = False
                    Tracking = False
                End Try


            Else

                ' The flag and tracking are cleared whether or not Disconnect succeeds.
                Try
                    m_Telescope.Disconnect()
                    m_Connected = False
                    Tracking = False
                Catch ex As Exception
                    m_Connected = False
                    Tracking = False
                End Try


            End If
        End Set
    End Property

    ReadOnly Property Position_RightAscension() As Double
        Get
            Position_RightAscension = m_RightAscension
        End Get
    End Property

    ReadOnly Property Position_Declination() As Double
        Get
            Position_Declination = m_Declination
        End Get
    End Property

    ReadOnly Property Position_Azimuth() As Double
        Get
            Position_Azimuth = m_Azimuth
        End Get
    End Property

    ReadOnly Property Position_Altitude() As Double
        Get
            Position_Altitude = m_Altitude
        End Get
    End Property

    ReadOnly Property SideOfPier() As DeviceInterface.PierSide
        Get
            SideOfPier = m_SideOfPier
        End Get
    End Property

    ReadOnly Property Slewing() As Boolean
        Get
            Try
                ' An IsSlewComplete of 0 means the scope is still slewing. A throw keeps the
                ' previous m_Slewing, and the result is forced False while disconnected.
                m_Slewing = m_Telescope.IsSlewComplete = 0
            Catch ex As Exception

            End Try
            If Not Connect Then
                m_Slewing = False
            End If

            Slewing = m_Slewing

        End Get
    End Property

    ReadOnly Property AtPark() As Boolean
        Get
            AtPark = m_AtPark
        End Get
    End Property

    Property Park() As Boolean
        Get
            Park = m_AtPark
        End Get
        Set(ByVal value As Boolean)
            ' Parking is skipped if the flag already says parked, and tracking stops before Park
            ' is called. The flag is kept only locally, so AtPark reflects calls made through this
            ' setter and is never read back from the device. The device calls here are not in Try,
            ' so their exceptions reach the caller.
            If (value = True) Then

                If m_AtPark Then Exit Property
                Tracking = False
                m_Telescope.Park()
                m_AtPark = True

            End If

            ' Unparking clears the flag, reconnects and restarts tracking.
            If (value = False) Then
                m_AtPark = False

                m_Telescope.Connect()
                Tracking = True
            End If
        End Set
    End Property

    Public Sub FindHome()
        Try
            m_Telescope.FindHome()

        Catch ex As Exception
            ' FindHome failures are shown in a message box and not rethrown.
            MsgBox("There is the problem with telescope driver Find Home function" & vbCrLf & ex.Message)
        End Try
    End Sub

    Public Sub Slew_To_AltAz(ByVal Alt As Double, ByVal Az As Double, ByVal Sync As Boolean)

        ' Checks the cached m_Connected rather than querying the device; both this check and the
        ' park check return without raising an error.
        If Not m_Connected Then Exit Sub

        If AtPark Then
            Exit Sub
        End If

        ' The two branches differ only in the Asynchronous value. Tracking is switched off for the
        ' slew and back on after SlewToAzAlt returns. Azimuth is passed first, the reverse of this
        ' method's parameter order.
        If Sync Then

            m_Telescope.Asynchronous = 0

            Tracking = False
            m_Telescope.SlewToAzAlt(Az, Alt, "")
            Tracking = True

        Else

            m_Telescope.Asynchronous = -1
            Tracking = False
            m_Telescope.SlewToAzAlt(Az, Alt, "")
            Tracking = True

        End If

    End Sub

    Public Sub Slew_To_RaDec(ByVal Ra As Double, ByVal Dec As Double, ByVal Sync As Boolean)

        If Not m_Connected Then Exit Sub

        If AtPark Then
            Exit Sub
        End If

        ' Same flow as Slew_To_AltAz, with RA and Dec passed in the same order as the parameters.
        If Sync Then

            m_Telescope.Asynchronous = 0

            Tracking = False
            m_Telescope.SlewToRaDec(Ra, Dec, "")
            Tracking = True
        Else

            m_Telescope.Asynchronous = -1
            Tracking = False
            m_Telescope.SlewToRaDec(Ra, Dec, "")
            Tracking = True

        End If

    End Sub


    Property Tracking() As Boolean
        Get
            Try

                ' Any nonzero IsTracking counts as tracking, and the result is forced False when
                ' disconnected. A throw returns False without touching m_Tracking.
                m_Tracking = m_Telescope.IsTracking <> 0
                If Not Connect Then m_Tracking = False

                Tracking = m_Tracking
            Catch ex As Exception
                Tracking = False
            End Try
        End Get
        Set(ByVal value As Boolean)
            Try
                ' The field is updated before the device call, so it holds the requested value
                ' even when SetTracking throws and the exception is swallowed.
                m_Tracking = value
                Dim tmp As Long
                If value Then
                    tmp = 1
                Else
                    tmp = 0
                End If
                m_Telescope.SetTracking(tmp, 1, 0, 0)

            Catch ex As Exception

            End Try
        End Set
    End Property

    Property UTCDate() As Date
        Get
            ' Not wrapped in Try, so a failing device call, or a value CDate cannot convert,
            ' propagates to the caller. The setter instead shows a message box naming the rejected
            ' value.
            UTCDate = CDate(m_Telescope.UTCDate())
        End Get
        Set(ByVal value As Date)
            Try
                m_Telescope.UTCDate() = value
            Catch ex As Exception
                MsgBox("Set ASCOM Telescope Time Error-UTC: " & CStr(value) & vbCrLf & ex.Message)
            End Try
        End Set
    End Property

    ''' <summary>
    ''' Creates the chart document on each call.
    ''' </summary>
    Public Sub Site_Info_Get()
        Dim StarChart As TheSky6Library.StarChart
        StarChart = New TheSky6Library.StarChart


        ' Longitude is negated on read, and Site_Info_Set negates on write. So a chart value of 75
        ' reads as -75, and writing -75 stores 75 back.
        m_site_Latitude = StarChart.Item(TheSky6Library.SkDocumentProperty.skDocProp_Latitude)
        m_site_Longitude = -1 * StarChart.Item(TheSky6Library.SkDocumentProperty.skDocProp_Longitude)
        m_site_Elevation = StarChart.Item(TheSky6Library.SkDocumentProperty.skDocProp_ElevationInMeters)

        StarChart = Nothing

    End Sub

    ''' <summary>
    ''' Writes only to the chart, not to the m_site_* fields, so the Site_* properties keep their
    ''' old values until Site_Info_Get runs again. The parameters are Object, so the negation is
    ''' resolved at run time.
    ''' </summary>
    Public Sub Site_Info_Set(ByVal Site_Elevation As Object, ByVal Site_Longitude As Object,
                             ByVal Site_Latitude As Object)
        Dim StarChart As TheSky6Library.StarChart
        StarChart = New TheSky6Library.StarChart

        StarChart.Item(TheSky6Library.SkDocumentProperty.skDocProp_Latitude) = Site_Latitude
        StarChart.Item(TheSky6Library.SkDocumentProperty.skDocProp_Longitude) = -1 * Site_Longitude
        StarChart.Item(TheSky6Library.SkDocumentProperty.skDocProp_ElevationInMeters) = Site_Elevation

        StarChart = Nothing
    End Sub

    ReadOnly Property Site_Elevation()
        Get
            Site_Elevation = m_site_Elevation
        End Get
    End Property

    ReadOnly Property Site_Latitude()
        Get
            Site_Latitude = m_site_Latitude
        End Get
    End Property

    ReadOnly Property Site_Longitude()
        Get
            Site_Longitude = m_site_Longitude
        End Get
    End Property

    Public Sub SetupDialog()
        ' Calls SetupDialog on the telescope object with no Try, so errors reach the caller.
        m_Telescope.SetupDialog()
    End Sub

    Public ReadOnly Property ObjectInfo() As String

        Get
            ' A fresh ObjectInformation is built on each get. The property returns its NAME1 item
            ' as text, or an empty string if the object is Nothing.
            Dim m_ObjInfo As TheSky6Library.ObjectInformation
            Dim outp As String = ""

            m_ObjInfo = New TheSky6Library.ObjectInformation

            If (m_ObjInfo Is Nothing) Then
                Return outp
            End If

            outp = m_ObjInfo.Item(TheSky6Library.SkObjectInformationProperty.skObjInfoProp_NAME1).ToString()

            m_ObjInfo = Nothing

            Return outp

        End Get

    End Property

    Public Sub SetRates(ByVal ra As Double, ByVal dec As Double)
        ' Uses the same SetTracking call as the Tracking setter, but with the given ra and dec in
        ' the last two arguments; m_Tracking is not changed here.
        m_Telescope.SetTracking(1, 0, ra, dec)
    End Sub

End Class
