''' <summary>
''' Offers the same members as Telescope_TheSky6 but communicates with no device, so callers can use
''' either class the same way. Every status refresh reports fixed values: Get_Telescope_Status
''' resets position, pier side, slewing and park state to zero, pierUnknown or False each time it
''' runs. Nothing in the class assigns the site fields, so they stay at zero. The Can* flags,
''' Connect, Tracking and Park are plain stored values that change only when a caller sets them.
''' Both slew methods throw ASCOM.PropertyNotImplementedException instead of moving anything.
''' </summary>
Public Class Telescope_NoScope

    Private m_RightAscension As Double = (0)
    Private m_Declination As Double = (0)
    Private m_Altitude As Double = (0)
    Private m_Azimuth As Double = (0)
    Private m_SideOfPier As DeviceInterface.PierSide
    Private m_Slewing As Boolean = False
    Private m_AtPark As Boolean = False

    Private m_site_Elevation As Double = (0)
    Private m_site_Longitude As Double = (0)
    Private m_site_Latitude As Double = (0)
    Private m_site_Name As String = ""

    Private m_Connected As Boolean = False
    Private m_CanGetSideOfPier As Boolean = False
    Private m_CanSlew As Boolean = False
    Private m_CanSlewAsync As Boolean = False
    Private m_CanPark As Boolean = False
    Private m_Tracking As Boolean = False

    ''' <summary>
    ''' Set only to noError, at the start of each Get_Telescope_Status, so ErrorInfo never reports a
    ''' failure from this class.
    ''' </summary>
    Dim m_errorInfo As Class_Telescope.ErrorInfo = Class_Telescope.ErrorInfo.noError
    Public ReadOnly Property ErrorInfo() As Class_Telescope.ErrorInfo
        Get
            ErrorInfo = m_errorInfo
        End Get
    End Property

    Public Sub New()

        ' Any exception from setting the flags or from the two status calls is swallowed, so
        ' construction does not fail on them; the object starts disconnected with every capability
        ' flag False.
        Try
            Connect = False
            CanPark = False
            CanSlew = False
            CanSlewAsync = False
            CanGetSideOfPier = False

            Site_Info_Get()
            Get_Telescope_Status()

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Returns True when either declination or right ascension differs after both sides are rounded
    ''' to four decimal places. For example, 1.23456 and 1.23459 both round to 1.2346, giving False,
    ''' while 1.2345 and 1.2347 give True. The untyped parameters are Object, so the rounding and
    ''' comparison are resolved at run time.
    ''' </summary>
    Private Function ComparePosition(ByVal Old_Dec, ByVal Old_Ra, ByVal Declination, ByVal RightAscension)
        Dim dp As Integer = 4
        ComparePosition = Math.Round(Old_Dec, dp) <> Math.Round(Declination, dp) _
                Or Math.Round(Old_Ra, dp) <> Math.Round(RightAscension, dp)
    End Function

    ''' <summary>
    ''' Every call reloads these zeros, so positions read after any refresh are 0 and the pier side
    ''' is pierUnknown; m_Tracking is left as it was.
    ''' </summary>
    Public Sub Get_Telescope_Status()
        m_errorInfo = Class_Telescope.ErrorInfo.noError
        m_RightAscension = (0)
        m_Declination = (0)
        m_Altitude = (0)
        m_Azimuth = (0)
        m_SideOfPier = DeviceInterface.PierSide.pierUnknown
        m_Slewing = False
        m_AtPark = False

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
            Connect = m_Connected
        End Get
        Set(ByVal value As Boolean)
            m_Connected = value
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
            Slewing = m_Slewing
        End Get
    End Property

    ReadOnly Property AtPark() As Boolean
        Get
            AtPark = m_AtPark
        End Get
    End Property

    ''' <summary>
    ''' The property is untyped, so the getter returns m_AtPark as Object and the setter converts
    ''' its value to Boolean on assignment; AtPark reads the same field.
    ''' </summary>
    Property Park()
        Get
            Park = m_AtPark
        End Get
        Set(ByVal value)
            m_AtPark = value
        End Set
    End Property

    Public Sub FindHome()

    End Sub

    ''' <summary>
    ''' Both slew calls throw whatever Sync is, so callers must catch the exception or check
    ''' CanSlew, which the constructor leaves False.
    ''' </summary>
    Public Sub Slew_To_AltAz(ByVal Alt As Double, ByVal Az As Double, ByVal Sync As Boolean)
        Throw New ASCOM.PropertyNotImplementedException("Can't slew to AltAz")
    End Sub

    Public Sub Slew_To_RaDec(ByVal Ra As Double, ByVal Dec As Double, ByVal Sync As Boolean)
        Throw New ASCOM.PropertyNotImplementedException("Can't slew to RaDec")
    End Sub


    Property Tracking() As Boolean
        Get
            Tracking = m_Tracking
        End Get
        Set(ByVal value As Boolean)
            m_Tracking = value
        End Set
    End Property

    ''' <summary>
    ''' The getter reads the local computer clock in UTC on every call; the setter ignores its
    ''' value, so the reported time cannot be changed through this class.
    ''' </summary>
    Property UTCDate() As Date
        Get
            UTCDate = My.Computer.Clock.GmtTime
        End Get
        Set(ByVal value As Date)

        End Set
    End Property

    Public Sub Site_Info_Get()

    End Sub

    Public Sub Site_Info_Set(ByVal Site_Elevation As Double, ByVal Site_Longitude As Double, _
    ByVal Site_Latitude As Double)


    End Sub

    ''' <summary>
    ''' Untyped, so the zero Double is returned boxed as Object; Site_Latitude and Site_Longitude
    ''' behave the same way.
    ''' </summary>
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

    End Sub
End Class
