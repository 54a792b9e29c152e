' Mirrors a telescope's state as reported by a planetarium program over a local TCP text socket
' and exposes it through ASCOM-style properties. Every exchange goes through Cdc_Command, which
' sends one text command and returns one reply line. The constructor reads the site (GETOBS) and
' then the position (GETSCOPERADEC). After that, callers must call Get_Telescope_Status repeatedly
' to refresh. Each refresh infers slewing by comparing the new RA/Dec with the previous snapshot
' kept in the m_Old_ fields, which also serve as rollback values when a read fails.
Option Strict Off
Option Explicit On

Imports ASCOM.Utilities
Imports ASCOMDeviceInterface = ASCOM.DeviceInterface
Imports ASCOMAstrometry = ASCOM.Astrometry
Imports System
Imports System.ComponentModel
Imports Microsoft.Win32


Public Class Telescope_CdC
    Private m_RightAscension As Double = 0.0#
    Private m_Declination As Double = 0.0#
    Private m_Altitude As Double = 0.0#
    Private m_Azimuth As Double = 0.0#
    Private m_SideOfPier As ASCOMDeviceInterface.PierSide
    Private m_Slewing As Boolean = False
    Private m_AtPark As Boolean = False
    Private m_site_Elevation As Double = 0.0#
    Private m_site_Longitude As Double = 0.0#
    Private m_site_Latitude As Double = 0.0#
    Private m_site_Name As String = ""
    Private m_Connected As Boolean = False

    Private m_CanGetSideOfPier As Boolean = False
    Private m_CanSlew As Boolean = False

    Private m_CanSlewAsync As Boolean = False
    Private m_CanPark As Boolean = False

    Private m_Tracking As Boolean = False ' normally on when the station is started up

    ''' <summary>
    ''' Snapshot of the last completed poll: compared against the new position to infer slewing, and
    ''' copied back into the live fields when a poll throws.
    ''' </summary>
    Private m_Old_Ra As Double = 0.0#
    Private m_Old_Dec As Double = 0.0#
    Private m_Old_Alt As Double = 0.0#
    Private m_Old_Az As Double = 0.0#
    Private m_Old_AtPark As Boolean = False
    Private m_Old_Slewing As Boolean = False
    Private m_Old_Tracking As Boolean = False
    Private m_Old_SideOfPier As ASCOMDeviceInterface.PierSide = ASCOMDeviceInterface.PierSide.pierUnknown
    ''' <summary>
    ''' The planetarium's TCP port; Cdc_Command turns it into "localhost:" followed by the port.
    ''' </summary>
    Private m_CdC_Port As Long = My.Settings.Def_Telescope_IP_Port_For_CdC

    Private m_errorInfo As Class_Telescope.ErrorInfo = Class_Telescope.ErrorInfo.noError
    Public ReadOnly Property ErrorInfo() As Class_Telescope.ErrorInfo
        Get
            Return m_errorInfo
        End Get
    End Property
    ''' <summary>
    ''' Opens a COM socket by ProgID, reads one line, sends the command and returns the next line
    ''' read. Any exception is swallowed, so a failed exchange normally returns an empty string and
    ''' the caller's parsing is what fails. Example: Command "SETOBS" with Parameter "LAT:..." sends
    ''' "SETOBS LAT:...".
    ''' </summary>
    Private Function Cdc_Command(ByVal Port As Long, ByVal Command As String, ByVal Parameter As String) As String
        Dim reply As String = ""
        Dim CdC_Socket As Object
        Dim CdC_Status As Object
        '
        '   If Parameter is empty then don't append it to the command
        '   Return the info either as returned by CdC or their error string
        ' .localhost:7070
        Try
            CdC_Socket = CreateObject("Socket.TCP")
            CdC_Socket.Host = "localhost:" + CStr(Port).Trim

            CdC_Socket.open()
            ' This first line is stored in CdC_Status and not used further; only the line read
            ' after sending becomes the reply.
            CdC_Status = CdC_Socket.getline()
            If Not Parameter = "" Then Command = Command + " " + Parameter
            CdC_Socket.sendline(Command)
            reply = CdC_Socket.getline
            '
            CdC_Socket.Close()
            CdC_Socket = Nothing
        Catch ex As Exception

        End Try
        Return reply
    End Function

    ''' <summary>
    ''' Reading sends GETOBS and returns the raw reply; assigning sends SETOBS with the value and
    ''' discards the reply.
    ''' </summary>
    Private Property CdC_Site_Info() As String
        Get
            '
            '   Get info needed to display web page
            '
            Return Cdc_Command(m_CdC_Port, "GETOBS", "")
        End Get
        Set(ByVal value As String)
            Cdc_Command(m_CdC_Port, "SETOBS", value)
        End Set
    End Property

    ''' <summary>
    ''' Splits the reply at its first space into an RA text and a Dec text, converts them and stores
    ''' them. Any parse failure rolls every live field back to the m_Old_ snapshot and clears
    ''' m_Connected.
    ''' </summary>
    Public Sub CdC_Get_Telescope_Status()
        m_errorInfo = Class_Telescope.ErrorInfo.noError

        Try
            Dim CdC_Ra_Dec As String = Cdc_Command(m_CdC_Port, "GETSCOPERADEC", "")
            Dim l As Int32 = CdC_Ra_Dec.IndexOf(" ")

            Dim ra As String

            ' When the reply has no space, l is -1 and Substring throws, which sends control to
            ' the rollback in the Catch.
            ra = CdC_Ra_Dec.Substring(0, l)
            Dim dec As String
            ' Takes everything after the first space. Example: "12:00:00 +45:00:00" has length 18
            ' and l = 8, so Substring(9, 9) gives "+45:00:00".
            dec = CdC_Ra_Dec.Substring(l + 1, CdC_Ra_Dec.Length - 1 - l)
            Dim CdC_ra, CdC_dec As Double

            CdC_ra = Astro32.HMS_To_Hours(ra)
            CdC_dec = Astro32.DMS_To_Degrees(dec)
            m_RightAscension = CdC_ra
            m_Declination = CdC_dec
            ' Each successful read forces pier side to unknown and AtPark to False, overriding any
            ' value set through Park.
            m_SideOfPier = ASCOMDeviceInterface.PierSide.pierUnknown
            m_AtPark = False
            m_Connected = True
            m_errorInfo = Class_Telescope.ErrorInfo.BadAltAz

        Catch ex As Exception
            m_Declination = m_Old_Dec
            m_RightAscension = m_Old_Ra
            m_AtPark = m_Old_AtPark
            m_Slewing = m_Old_Slewing
            m_Tracking = m_Old_Tracking
            m_SideOfPier = m_Old_SideOfPier
            m_Connected = False

            m_errorInfo = Class_Telescope.ErrorInfo.UnexpectedError
        End Try
    End Sub

    ''' <summary>
    ''' Capability flags are set through their properties and then the site and position are loaded.
    ''' Any exception is swallowed, so construction always completes, possibly with default fields.
    ''' </summary>
    Public Sub New()
        '   Create starting state
        '   Create initial condition
        m_errorInfo = Class_Telescope.ErrorInfo.noError

        Try
            Connect = True
            CanPark = False
            CanSlew = False
            CanSlewAsync = False
            CanGetSideOfPier = False

            ' Because the m_Old_ fields start at zero, the first poll reports Slewing as True
            ' whenever the position read is not zero after rounding.
            Site_Info_Get()
            Get_Telescope_Status()

        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' The parameters are untyped, so they arrive as Object under Option Strict Off. Both values
    ''' are rounded to two decimals before comparing. Example: 10.004 and 10.006 round to 10.00 and
    ''' 10.01, which counts as moved. Or evaluates both sides.
    ''' </summary>
    Private Function ComparePosition(ByVal Old_Dec, ByVal Old_Ra, ByVal Declination, ByVal RightAscension)
        Dim iDigits As Integer = 2
        Return Math.Round(Old_Dec, iDigits) <> Math.Round(Declination, iDigits) Or Math.Round(Old_Ra, iDigits) <> Math.Round(RightAscension, iDigits)
    End Function

    Public Sub Get_Telescope_Status()
        Try
            '   Get info needed to display web page
            CdC_Get_Telescope_Status()
            ' Slewing is only an inference: True when RA or Dec changed since the previous poll.
            If ComparePosition(m_Old_Dec, m_Old_Ra, m_Declination, m_RightAscension) Then
                m_Slewing = True
            Else
                m_Slewing = False
            End If
            m_AtPark = Me.AtPark

            ' The snapshot is taken even when the inner read failed, because that method catches
            ' its own exceptions; the restored values then equal the snapshot, so the next
            ' comparison reports no movement.
            m_Old_Dec = m_Declination
            m_Old_Ra = m_RightAscension
            m_Old_AtPark = m_AtPark
            m_Old_Slewing = m_Slewing
            m_Old_Tracking = m_Tracking
            m_Old_SideOfPier = m_SideOfPier

        Catch ex As Exception
            m_Declination = m_Old_Dec
            m_RightAscension = m_Old_Ra
            m_AtPark = m_Old_AtPark
            m_Slewing = m_Old_Slewing
            m_Tracking = m_Old_Tracking
            m_SideOfPier = m_Old_SideOfPier

        End Try

    End Sub

    Public Property CanSlew() As Boolean
        Get
            CanSlew = m_CanSlew
        End Get
        Set(ByVal Value As Boolean)
            m_CanSlew = Value
        End Set
    End Property


#Region "ScopeSim members"


    Public Property CanSlewAsync() As Boolean
        Get
            CanSlewAsync = m_CanSlewAsync
        End Get
        Set(ByVal Value As Boolean)
            m_CanSlewAsync = Value
        End Set
    End Property
    Public Property CanPark() As Boolean
        Get
            CanPark = m_CanPark
        End Get
        Set(ByVal Value As Boolean)
            m_CanPark = Value
        End Set
    End Property
    Public Property CanGetSideOfPier() As Boolean
        Get
            CanGetSideOfPier = m_CanGetSideOfPier
        End Get
        Set(ByVal value As Boolean)
            m_CanGetSideOfPier = value
        End Set
    End Property

    ''' <summary>
    ''' Only a flag; setting it opens or closes nothing. Successful or failed polls overwrite it.
    ''' </summary>
    Public Property Connect() As Boolean
        Get
            Connect = m_Connected
        End Get
        Set(ByVal Value As Boolean)
            m_Connected = Value
        End Set
    End Property


    Public ReadOnly Property Position_RightAscension() As Double
        Get
            Position_RightAscension = m_RightAscension
        End Get
    End Property
    Public ReadOnly Property Position_Declination() As Double
        Get
            Position_Declination = m_Declination
        End Get
    End Property
    Public ReadOnly Property Position_Azimuth() As Double
        Get
            Position_Azimuth = m_Azimuth
        End Get
    End Property
    Public ReadOnly Property Position_Altitude() As Double
        Get
            Position_Altitude = m_Altitude
        End Get
    End Property
    Public ReadOnly Property SideOfPier() As ASCOMDeviceInterface.PierSide
        Get
            SideOfPier = m_SideOfPier
        End Get

    End Property

    Public ReadOnly Property Slewing() As Boolean
        Get
            Slewing = m_Slewing
        End Get

    End Property
    Public ReadOnly Property AtPark() As Boolean
        Get
            AtPark = m_AtPark
        End Get

    End Property

    ''' <summary>
    ''' Untyped, so it is Object. Setting it changes only the flag, and the next successful poll
    ''' resets it to False.
    ''' </summary>
    Public Property Park()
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
    ''' Slewing is not supported, whatever Sync is.
    ''' </summary>
    Public Sub Slew_To_AltAz(ByVal Alt As Double, ByVal Az As Double, ByVal Sync As Boolean)
        Throw New PropertyNotImplementedException("Can't slew to AltAz")

    End Sub

    Public Sub Slew_To_RaDec(ByVal Ra As Double, ByVal Dec As Double, ByVal Sync As Boolean)
        Throw New PropertyNotImplementedException("Can't slew to RaDec")

    End Sub
    Public Property Tracking() As Boolean
        Get
            Tracking = m_Tracking
        End Get
        Set(ByVal value As Boolean)
            m_Tracking = value

        End Set
    End Property

    ''' <summary>
    ''' Returns the local machine's UTC clock; assigned values are ignored.
    ''' </summary>
    Public Property UTCDate() As Date
        Get
            UTCDate = My.Computer.Clock.GmtTime
        End Get
        Set(ByVal value As Date)

        End Set
    End Property


    '
    Public Sub Site_Info_Get()   ' Get the site data from the output screen of CdC
        '
        '   Get info needed to display web page
        Dim CdC_Site_Info As String = Me.CdC_Site_Info

        ' Expects the markers in the order LAT:, LON:, ALT:, OBS:. Each field is the text between
        ' the end of one marker and the start of the next. If a marker is missing, IndexOf returns
        ' -1, Substring throws, and the exception leaves this method uncaught.
        Dim lat_loc, lon_loc, alt_loc, id_loc As Integer
        lat_loc = CdC_Site_Info.IndexOf("LAT:")
        lon_loc = CdC_Site_Info.IndexOf("LON:")
        alt_loc = CdC_Site_Info.IndexOf("ALT:")
        id_loc = CdC_Site_Info.IndexOf("OBS:")

        Dim lat, lon, alt, site As String
        lat = CdC_Site_Info.Substring(lat_loc + 4, lon_loc - lat_loc - 4)
        lon = CdC_Site_Info.Substring(lon_loc + 4, alt_loc - lon_loc - 4)
        ' The extra 1 drops the character just before "OBS:", such as the "m" that Site_Info_Set
        ' appends. Example: "ALT:120mOBS:x" gives Substring(4, 8 - 0 - 5) = "120".
        alt = CdC_Site_Info.Substring(alt_loc + 4, id_loc - alt_loc - 5)
        site = CdC_Site_Info.Substring(id_loc + 4, CdC_Site_Info.Length - id_loc - 4)

        m_site_Name = site

        m_site_Latitude = Astro32.ASCOMUtilitiesUtil.DMSToDegrees(lat)
        ' Longitude is negated on read, and Site_Info_Set negates it again on write, so a value
        ' survives a round trip unchanged.
        m_site_Longitude = -1 * Astro32.ASCOMUtilitiesUtil.DMSToDegrees(lon)
        ' CInt rounds the elevation to a whole number before it is stored as a Double.
        m_site_Elevation = CInt(My_CDbl(alt))
    End Sub
    '
    Public Sub Site_Info_Set(ByVal Site_Elevation As Double, ByVal Site_Longitude As Double, ByVal Site_Latitude As Double)
        ' Refreshing first loads the current m_site_Name so that the SETOBS string resends the
        ' existing site name.
        Site_Info_Get()

        Dim data As String
        data = ""

        data = data + "LAT:" + Astro32.ASCOMUtilitiesUtil.DegreesToDMS(Site_Latitude, "d", "m", "s")
        data = data + "LON:" + Astro32.ASCOMUtilitiesUtil.DegreesToDMS(-1 * Site_Longitude, "d", "m", "s")
        ' The "m" suffix is the character that Site_Info_Get's extra -1 strips back off.
        data = data + "ALT:" + CStr(Site_Elevation).Trim + "m"
        data = data + "OBS:" + m_site_Name

        CdC_Site_Info = data

    End Sub

    ''' <summary>
    ''' These site properties are untyped and return Object, holding the values parsed by the last
    ''' Site_Info_Get.
    ''' </summary>
    Public ReadOnly Property Site_Elevation()
        Get
            Site_Elevation = m_site_Elevation
        End Get
    End Property

    Public ReadOnly Property Site_Latitude()
        Get
            Site_Latitude = m_site_Latitude
        End Get
    End Property


    Public ReadOnly Property Site_Longitude()
        Get
            Site_Longitude = m_site_Longitude
        End Get
    End Property

    Public Sub SetupDialog()

    End Sub


#End Region

End Class
