''' <summary>
''' Adapter over an ASCOM telescope driver, the telescope type "ASCOM". The driver is picked with the
''' ASCOM Chooser in SetupDialog; its ProgId is kept in the dome driver's ASCOM profile and the driver
''' is called late-bound. Like the other adapters it caches the last good readings, so a dropped link
''' reports the last known state.
''' </summary>
Public Class Telescope_ASCOM

    Private Const ProgIdValueName As String = "Telescope_ProgID"

    ''' <summary>
    ''' Holds the late-bound driver object. It stays Nothing when no ProgId is stored or creation
    ''' fails, and every member call on it is resolved only at run time.
    ''' </summary>
    Private m_Telescope As Object
    Private m_RightAscension As Double = (0)
    Private m_Declination As Double = (0)
    Private m_Altitude As Double = (0)
    Private m_Azimuth As Double = (0)
    ''' <summary>
    ''' Stays pierUnknown until a poll reads SideOfPier from the driver.
    ''' </summary>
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

    ''' <summary>
    ''' Get_Telescope_Status resets this to noError on each poll, so an UnexpectedError left by the
    ''' constructor or an earlier poll clears on the next successful one.
    ''' </summary>
    Dim m_errorInfo As Class_Telescope.ErrorInfo = Class_Telescope.ErrorInfo.noError
    Public ReadOnly Property ErrorInfo() As Class_Telescope.ErrorInfo
        Get
            ErrorInfo = m_errorInfo
        End Get
    End Property

    ''' <summary>The ProgId of the chosen telescope driver, "" when none was chosen.</summary>
    Private Shared Property TelescopeProgId() As String
        Get
            ' The value is kept under the dome driver's own profile entry, not under the telescope
            ' driver's, so all instances share one stored choice.
            Dim profile As New ASCOM.Utilities.Profile With {.DeviceType = "Dome"}
            Return profile.GetValue(myDome.csDriverID, ProgIdValueName)
        End Get
        Set(ByVal value As String)
            Dim profile As New ASCOM.Utilities.Profile With {.DeviceType = "Dome"}
            profile.WriteValue(myDome.csDriverID, ProgIdValueName, value)
        End Set
    End Property

    ''' <summary>
    ''' Creates the chosen driver; without one, or when it cannot be created, the adapter stays
    ''' disconnected.
    ''' </summary>
    Public Sub New()
        Try
            ' CreateObject throws when the ProgId cannot be instantiated. The catch then leaves
            ' m_Telescope as Nothing.
            If TelescopeProgId <> "" Then m_Telescope = CreateObject(TelescopeProgId)
            ' With no driver, the capability flags stay False and every cached reading stays at
            ' its initial value.
            If m_Telescope Is Nothing Then Exit Sub
            CanPark = m_Telescope.CanPark
            CanSlew = m_Telescope.CanSlew
            CanSlewAsync = m_Telescope.CanSlewAsync
            ' This is set without asking the driver, because Get_Telescope_Status turns a failing
            ' SideOfPier read into pierUnknown.
            CanGetSideOfPier = True
            ' Site data is read before the first poll. If it throws, the poll is skipped and
            ' errorInfo becomes UnexpectedError.
            Site_Info_Get()
            Get_Telescope_Status()
        Catch ex As Exception
            m_errorInfo = Class_Telescope.ErrorInfo.UnexpectedError
        End Try
    End Sub

    ''' <summary>
    ''' Callers poll this to refresh the cached values.
    ''' </summary>
    Public Sub Get_Telescope_Status()
        m_errorInfo = Class_Telescope.ErrorInfo.noError
        Try
            ' Connect queries the driver on each read. When it reports disconnected, nothing is
            ' read, the cached values are kept and errorInfo stays noError.
            If Connect Then
                m_RightAscension = m_Telescope.RightAscension
                m_Declination = m_Telescope.Declination
                m_Altitude = m_Telescope.Altitude
                m_Azimuth = m_Telescope.Azimuth
                m_AtPark = m_Telescope.AtPark
                m_Slewing = m_Telescope.Slewing
                ' Only a SideOfPier failure is absorbed here. The other readings and noError are
                ' kept, and the side becomes pierUnknown.
                Try
                    m_SideOfPier = m_Telescope.SideOfPier
                Catch ex As Exception
                    m_SideOfPier = DeviceInterface.PierSide.pierUnknown
                End Try
            End If
        Catch ex As Exception
            ' Readings taken before the failing call are already updated. For example, if Altitude
            ' throws, RA and Dec are new while Altitude, Azimuth, AtPark and Slewing keep the
            ' previous poll's values.
            m_Connected = False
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

    ''' <summary>
    ''' Every read asks the driver; a failed query, or no driver, reads as disconnected.
    ''' </summary>
    Property Connect() As Boolean
        Get
            Try
                ' AndAlso skips the driver call when there is no driver. CBool converts the
                ' late-bound result.
                m_Connected = m_Telescope IsNot Nothing AndAlso CBool(m_Telescope.Connected)
            Catch ex As Exception
                m_Connected = False
            End Try
            Return m_Connected
        End Get
        Set(ByVal value As Boolean)
            Try
                If m_Telescope IsNot Nothing Then m_Telescope.Connected = value
            Catch ex As Exception
            End Try
            ' Reading back through the getter makes m_Connected show what the driver reports after
            ' the attempt. A refused or failed connect therefore reads False.
            m_Connected = Connect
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
    ''' Parking when already parked returns early, so Park is not sent twice; unparking turns tracking
    ''' back on.
    ''' </summary>
    Property Park() As Boolean
        Get
            ' Returns the cached state from the last poll or the last Park set, not a fresh driver
            ' query.
            Park = m_AtPark
        End Get
        Set(ByVal value As Boolean)
            If value Then
                ' The early return uses the cached flag, so it reflects the last poll rather than
                ' the driver's present state.
                If m_AtPark Then Exit Property
                m_Telescope.Park()
                ' The cache is marked parked as soon as Park returns, before any poll confirms it.
                m_AtPark = True
            Else
                m_Telescope.Unpark()
                m_AtPark = False
                ' Goes through the Tracking setter, which swallows driver errors, so a failed
                ' tracking restart does not undo the unpark.
                Tracking = True
            End If
        End Set
    End Property

    Public Sub FindHome()
        Try
            m_Telescope.FindHome()
        Catch ex As Exception
            MsgBox("There is the problem with telescope driver Find Home function" & vbCrLf & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Sync True waits for the slew to end; False starts it and returns.
    ''' </summary>
    Public Sub Slew_To_AltAz(ByVal Alt As Double, ByVal Az As Double, ByVal Sync As Boolean)
        ' m_Connected is the value from the last Connect read, not a fresh query. AtPark is
        ' likewise cached. Or evaluates both sides.
        If Not m_Connected Or AtPark Then Exit Sub
        If Sync Then
            ' The ASCOM SlewToAltAz takes azimuth first, so the arguments are swapped against this
            ' method's Alt, Az order.
            m_Telescope.SlewToAltAz(Az, Alt)
        Else
            m_Telescope.SlewToAltAzAsync(Az, Alt)
        End If
    End Sub

    Public Sub Slew_To_RaDec(ByVal Ra As Double, ByVal Dec As Double, ByVal Sync As Boolean)
        If Not m_Connected Or AtPark Then Exit Sub
        If Sync Then
            ' Following the ASCOM convention, RA goes in hours and Dec in degrees, in that order.
            m_Telescope.SlewToCoordinates(Ra, Dec)
        Else
            m_Telescope.SlewToCoordinatesAsync(Ra, Dec)
        End If
    End Sub

    Property Tracking() As Boolean
        Get
            Try
                ' When disconnected, AndAlso skips the driver query and the result is False. A
                ' failing query also reads False.
                Tracking = Connect AndAlso CBool(m_Telescope.Tracking)
            Catch ex As Exception
                Tracking = False
            End Try
        End Get
        Set(ByVal value As Boolean)
            Try
                m_Telescope.Tracking = value
            Catch ex As Exception
            End Try
        End Set
    End Property

    Property UTCDate() As Date
        Get
            ' Nothing is caught here, so a driver error propagates to the caller.
            UTCDate = CDate(m_Telescope.UTCDate)
        End Get
        Set(ByVal value As Date)
            Try
                m_Telescope.UTCDate = value
            Catch ex As Exception
                ' A failed write is shown to the user in a message box and not raised, so callers
                ' cannot detect it.
                MsgBox("Set ASCOM Telescope Time Error-UTC: " & CStr(value) & vbCrLf & ex.Message)
            End Try
        End Set
    End Property

    Public Sub Site_Info_Get()
        ' Nothing is caught here, so a driver error propagates. The constructor's catch handles it
        ' during construction.
        m_site_Latitude = m_Telescope.SiteLatitude
        m_site_Longitude = m_Telescope.SiteLongitude
        m_site_Elevation = m_Telescope.SiteElevation
    End Sub

    Public Sub Site_Info_Set(ByVal Site_Elevation As Object, ByVal Site_Longitude As Object,
                             ByVal Site_Latitude As Object)
        ' CDbl converts the untyped arguments. The cached site values are not updated until the
        ' next Site_Info_Get.
        m_Telescope.SiteLatitude = CDbl(Site_Latitude)
        m_Telescope.SiteLongitude = CDbl(Site_Longitude)
        m_Telescope.SiteElevation = CDbl(Site_Elevation)
    End Sub

    ''' <summary>
    ''' Declared without a type, so the property is typed Object while holding the Double read from
    ''' the driver.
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

    ''' <summary>
    ''' Picks the telescope driver with the ASCOM Chooser and keeps its ProgId for the next start.
    ''' </summary>
    Public Sub SetupDialog()
        Dim chooser As New ASCOM.Utilities.Chooser
        chooser.DeviceType = "Telescope"
        ' Passing the stored ProgId lets the chooser start with the current selection.
        Dim progId As String = chooser.Choose(TelescopeProgId)
        ' An empty result leaves the stored choice unchanged. A new ProgId takes effect only when
        ' a new adapter is constructed, since the driver object is created in New.
        If progId <> "" Then TelescopeProgId = progId
    End Sub

    ''' <summary>An ASCOM telescope driver names no object.</summary>
    Public ReadOnly Property ObjectInfo() As String
        Get
            Return ""
        End Get
    End Property

    Public Sub SetRates(ByVal ra As Double, ByVal dec As Double)
        ' The rates are passed straight to the driver, with no connection or park check.
        m_Telescope.RightAscensionRate = ra
        m_Telescope.DeclinationRate = dec
    End Sub

End Class
