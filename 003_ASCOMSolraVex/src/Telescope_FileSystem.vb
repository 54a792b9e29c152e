' Mirrors a telescope's state from an INI-style status file, read through
' myDome.m_Weather.ReadINI, and exposes it as read-only properties; it commands no motion. The
' constructor stores the file name, marks the link connected, clears the capability flags and
' takes a first reading through Get_Telescope_Status, which calls FileSystem_Get_Telescope_Status.
' Each successful read also copies the values into the m_Old_* fields. A later failed read puts
' those values back and sets ErrorInfo to UnexpectedError. Callers are expected to call
' Get_Telescope_Status again whenever they need fresh values.
Option Strict Off
Option Explicit On

Imports ASCOM.Utilities
Imports ASCOMDeviceInterface = ASCOM.DeviceInterface
Imports ASCOMAstrometry = ASCOM.Astrometry
Imports System
Imports System.ComponentModel
Imports Microsoft.Win32


Public Class Telescope_FileSystem
    ''' <summary>
    ''' Default path only; the constructor replaces it with the FileName it is given.
    ''' </summary>
    Private m_Telescope_StatusFileName As String = "c:\MiveVia\CurrentTelescopeStatus.txt"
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
    ''' Last values that were read successfully, used as the fallback when a read fails.
    ''' </summary>
    Private m_Old_Ra As Double = 0.0#
    Private m_Old_Dec As Double = 0.0#
    Private m_Old_Alt As Double = 0.0#
    Private m_Old_Az As Double = 0.0#
    Private m_Old_AtPark As Boolean = False
    Private m_Old_Slewing As Boolean = False
    Private m_Old_Tracking As Boolean = False
    Private m_Old_SideOfPier As ASCOMDeviceInterface.PierSide = ASCOMDeviceInterface.PierSide.pierUnknown

    Private m_errorInfo As Class_Telescope.ErrorInfo = Class_Telescope.ErrorInfo.noError
    Public ReadOnly Property ErrorInfo() As Class_Telescope.ErrorInfo
        Get
            Return m_errorInfo
        End Get
    End Property

    Public Sub FileSystem_Get_Telescope_Status()
        '
        '   This function reads a file with the telescope status else regurgates the current values
        Dim RetVal As String = ""
        m_errorInfo = Class_Telescope.ErrorInfo.noError

        Try
            ' Keys are read from the [Telescope] section one by one; if any key throws, the Catch
            ' below restores every field, including those already overwritten by earlier keys in
            ' this pass.
            m_RightAscension = My_CDbl(myDome.m_Weather.ReadINI("Telescope", "Ra", m_Telescope_StatusFileName))
            m_Declination = My_CDbl(myDome.m_Weather.ReadINI("Telescope", "Dec", m_Telescope_StatusFileName))
            m_Altitude = My_CDbl(myDome.m_Weather.ReadINI("Telescope", "Alt", m_Telescope_StatusFileName))
            m_Azimuth = My_CDbl(myDome.m_Weather.ReadINI("Telescope", "Az", m_Telescope_StatusFileName))
            ' Option Strict Off lets the text be converted with CInt and stored into the PierSide
            ' enum without a cast; text that is not a number throws and lands in the Catch.
            m_SideOfPier = CInt(myDome.m_Weather.ReadINI("Telescope", "SideOfPier", m_Telescope_StatusFileName))
            ' The text converts implicitly to Boolean, so "True" or "False" work, while any other
            ' text throws into the Catch.
            m_Slewing = myDome.m_Weather.ReadINI("Telescope", "Slewing", m_Telescope_StatusFileName)
            m_AtPark = myDome.m_Weather.ReadINI("Telescope", "AtPark", m_Telescope_StatusFileName)
            ' Connected becomes True only once every key has been read.
            m_Connected = True

            ' Snapshot the new reading so that a later failed read falls back to it instead of to
            ' zeros.
            m_Old_Dec = m_Declination
            m_Old_Ra = m_RightAscension
            m_Old_Alt = m_Altitude
            m_Old_Az = m_Azimuth

            m_Old_AtPark = m_AtPark
            m_Old_Slewing = m_Slewing
            m_Old_SideOfPier = m_SideOfPier

        Catch ex As Exception
            ' Roll back to the last good reading, so the properties never show a half-updated set
            ' of values.
            m_Declination = m_Old_Dec
            m_RightAscension = m_Old_Ra
            m_Altitude = m_Old_Alt
            m_Azimuth = m_Old_Az

            m_AtPark = m_Old_AtPark
            m_Slewing = m_Old_Slewing
            m_SideOfPier = m_Old_SideOfPier

            m_errorInfo = Class_Telescope.ErrorInfo.UnexpectedError
        End Try
    End Sub

    Public Sub New(ByVal FileName As Object)
        '   Create starting state
        '   Create initial condition
        m_errorInfo = Class_Telescope.ErrorInfo.noError
        Try
            ' FileName is an Object and is converted to String implicitly under Option Strict Off.
            m_Telescope_StatusFileName = FileName
            ' The property setters only assign fields; Site_Info_Get has an empty body; the status
            ' read handles its own errors.
            Connect = True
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
    ''' Untyped parameters are Object, so Math.Round is late bound. With 4 digits, 10.12344 and
    ''' 10.12341 both round to 10.1234 and count as equal, while 10.1234 and 10.1235 differ. The Or
    ''' operator evaluates both comparisons.
    ''' </summary>
    Private Function ComparePosition(ByVal Old_Dec, ByVal Old_Ra, ByVal Declination, ByVal RightAscension)
        Dim iDigits As Integer = 4
        Return Math.Round(Old_Dec, iDigits) <> Math.Round(Declination, iDigits) Or Math.Round(Old_Ra, iDigits) <> Math.Round(RightAscension, iDigits)
    End Function
    ''' <summary>
    ''' Saves the current RA/Dec before reading, then runs the file read, which keeps its own
    ''' fallback and error state.
    ''' </summary>
    Public Sub Get_Telescope_Status()
        Try
            m_Old_Dec = m_Declination
            m_Old_Ra = m_RightAscension
            '   Get info needed to display web page

            FileSystem_Get_Telescope_Status()
            If ComparePosition(m_Old_Dec, m_Old_Ra, m_Declination, m_RightAscension) Then
                m_Slewing = True
            Else
                m_Slewing = False
            End If
            m_AtPark = Me.AtPark

        Catch ex As Exception
            ' Reached only if something outside the inner read throws; unlike the read's fallback,
            ' this resets the position to zero and the pier side to unknown.
            m_RightAscension = 0.0#
            m_Declination = 0.0#
            m_SideOfPier = ASCOMDeviceInterface.PierSide.pierUnknown
            m_Slewing = False
            m_AtPark = False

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
        Set(ByVal Value As Boolean)
            m_CanGetSideOfPier = Value
        End Set
    End Property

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
    ''' Untyped, so the value is Object; it reads and writes the same field that AtPark reports.
    ''' </summary>
    Public Property Park()
        Get
            Park = m_AtPark
        End Get
        Set(ByVal value)
            m_AtPark = value
        End Set
    End Property


    ''' <summary>
    ''' Empty body: homing does nothing here.
    ''' </summary>
    Public Sub FindHome()
    End Sub

    Public Sub Slew_To_AltAz(ByVal Alt As Double, ByVal Az As Double, ByVal Sync As Boolean)
        ' Both slew methods always throw, which matches CanSlew and CanSlewAsync being set False
        ' by the constructor.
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
    ''' Always returns the machine clock's GMT time; the setter discards the value it is given.
    ''' </summary>
    Public Property UTCDate() As Date
        Get
            UTCDate = My.Computer.Clock.GmtTime
        End Get
        Set(ByVal value As Date)

        End Set
    End Property


    Public Sub Site_Info_Get()
    End Sub

    Public Sub Site_Info_Set(ByVal Site_Elevation As Double, ByVal Site_Longitude As Double, ByVal Site_Latitude As Double)
    End Sub

    ''' <summary>
    ''' Site_Info_Get and Site_Info_Set have empty bodies and nothing else writes the site fields,
    ''' so these properties return their initial value of 0.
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


    ''' <summary>
    ''' Empty body: there is no setup dialog to show.
    ''' </summary>
    Public Sub SetupDialog()

    End Sub


#End Region

End Class
