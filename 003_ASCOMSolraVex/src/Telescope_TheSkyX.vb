Imports ASCOM
Imports ASCOM.Utilities
Imports ASCOM.DeviceInterface
Imports System.Runtime.InteropServices
Imports THESKYXADAPTORLib
Imports TheSky6Library

''' <summary>
''' Wraps the planetarium program's telescope object and caches the mount's position, state and site
''' values, so callers read the fields set by the last Get_Telescope_Status or Site_Info_Get call
''' rather than querying the mount.
''' </summary>
Public Class Telescope_TheSkyX

#Region "Private members"

    Private m_Telescope As THESKYXADAPTORLib.RASCOMTele      'TheSkyXObjects          - obj1 
    '
    'Variables for telescope
    '
    Private m_RightAscension As Double = 0.0#                'dobj1_RA                - obj1 - with Ra_Dec
    Private m_Declination As Double = 0.0#                   'dobj1_Dec               - obj1
    Private m_Altitude As Double = 0.0#                      'dobj1_Alt               - obj1
    Private m_Azimuth As Double = 0.0#                       'dobj1_Az                - obj1

    'Variables for mount
    Private m_SideOfPier As PierSide = PierSide.pierUnknown                    'nobj1_PierSide          - obj1
    Private m_Slewing As Boolean = False                     'bobj1_Slewing           - obj1 - with Ra_Dec
    Private m_AtPark As Boolean = False                      '                        - obj1
    '
    ' Variables for observing site
    '
    Private m_site_Elevation As Double = 0.0#                'dsite_elevation         - obj3
    Private m_site_Longitude As Double = 0.0#                'dsite_longitude         - obj3
    Private m_site_Latitude As Double = 0.0#                 ' dsite_latitude         - obj3
    '
    'Variables connecting computer 
    '
    Private m_Connected As Boolean = False
    '
    ' Variables for capabilities
    '
    Private m_CanGetSideOfPier As Boolean = False
    Private m_CanSlew As Boolean = False
    Private m_CanSlewAsync As Boolean = False
    Private m_CanPark As Boolean = False
    Private m_Tracking As Boolean = False
    '
    'Variables for telescope position change detection
    '
    Private m_Old_Ra As Double = 0.0#
    Private m_Old_Dec As Double = 0.0#
    Private m_Old_Alt As Double = 0.0#
    Private m_Old_Az As Double = 0.0#
    '
    'variables for active mount
    '
    Private m_Old_AtPark As Boolean = False
    Private m_Old_Slewing As Boolean = False
    Private m_Old_Tracking As Boolean = False
    ''' <summary>
    ''' -1 is PierSide's unknown value in ASCOM and is the start value for both the current and
    ''' saved pier side.
    ''' </summary>
    Private m_Old_SideOfPier As PierSide = PierSide.pierUnknown
    '
    'Variables for telescope actions hints and errors
    '
    Private m_errorInfo As Class_Telescope.ErrorInfo = Class_Telescope.ErrorInfo.noError
    ReadOnly Property ErrorInfo() As Class_Telescope.ErrorInfo
        Get
            Return m_errorInfo
        End Get
    End Property
#End Region

#Region "New and Dispose"
    'INITIALIZE
    '
    Public Sub New()
        'The Sub is telescope class creation
        'Program in the module defines instance
        'This sub initiates telescope class parameters
        'Need to be careful to check
        'Result for each variable and proc call

        'Step 1
        Try
            ' A failure here is reported and ends construction, so step 2 does not run.
            m_Telescope = New THESKYXADAPTORLib.RASCOMTele
            If Connect = False Then Connect = True
        Catch ex As Exception
            MsgBox("There is the problem with TheSkX object creation" & vbCrLf & ex.Message)
            Exit Sub
        End Try

        'Step 2
        Try
            ' A failure here is reported by the message box below; the capability flags then
            ' stay False.
            m_Telescope.Connect()

            ' The capability flags are set to fixed values and are not queried from the mount.
            CanPark = True
            CanSlew = True
            CanSlewAsync = True
            ' This sends a tracking-on command to the mount during construction.
            Tracking = True

            CanGetSideOfPier = True
            '

            'Step 11
            Site_Info_Get()

            Get_Telescope_Status()


        Catch ex As Exception
            MsgBox("There is the problem with TheSkX object creation" & vbCrLf & ex.Message)
        End Try
    End Sub

    Private Function ComparePosition(ByVal Old_Dec, ByVal Old_Ra, ByVal Declination, ByVal RightAscension) 'Compare telescope positions with old values
        ' Both values are rounded to 4 places before comparing, so 12.34561 and 12.34564 both give
        ' 12.3456 and count as unchanged. Or evaluates both sides.
        Return (Math.Round(Old_Dec, 4) <> Math.Round(Declination, 4)) Or (Math.Round(Old_Ra, 4) <> Math.Round(RightAscension, 4))
    End Function

    Public Sub Get_Telescope_Status()
        ' Cleared on every call, so ErrorInfo reports only the most recent status read.
        m_errorInfo = Class_Telescope.ErrorInfo.noError

        Try
            If Connect = True Then  ' When Telescope is connected

                ' A failure inside this block is ignored, so RA may update while Dec keeps its
                ' previous value.
                Try
                    m_Telescope.GetRaDec()
                    m_RightAscension = m_Telescope.dRA
                    Dome_TopLevel_Command.Pause_Soft(10) 'it needs a delay between commands
                    '--------------------------------------------------------

                    m_Telescope.GetRaDec()
                    m_Declination = m_Telescope.dDec
                    Dome_TopLevel_Command.Pause_Soft(10) 'it needs a delay between commands

                Catch ex As Exception 'Ignore this error
                End Try

                Try
                    m_Telescope.GetAzAlt()
                    m_Altitude = m_Telescope.dAlt
                    Dome_TopLevel_Command.Pause_Soft(10) 'it needs a delay between commands



                    '-------------------------------

                    m_Telescope.GetAzAlt()
                    m_Azimuth = m_Telescope.dAz

                Catch ex As Exception 'Ignore this error

                End Try

                '-------------------------------
                m_SideOfPier = PierSide.pierUnknown
                ' This read is outside the inner Try blocks. An exception here reaches the outer
                ' Catch, which throws away the positions just read and restores the saved ones.
                m_SideOfPier = m_Telescope(11, "")

                ' Slewing queries the mount again, and the next step forces the result to False
                ' whenever tracking reads False.
                m_Slewing = Slewing

                ' No way to definitively determine that mount stop slewing
                ' This is a try to correct Ascom telescope behavior
                If Tracking = False Then m_Slewing = False   'tracking =false if and only if mount is stopped

                '
                ' Get old values for future comparison
                '
                m_Old_Dec = m_Declination
                ' These snapshots are restored by the disconnected branch and by the Catch, so
                ' they are only taken after a full connected read.
                m_Old_Ra = m_RightAscension
                m_Old_Alt = m_Altitude
                m_Old_Az = m_Azimuth
                '
                ' Get old values of Telescope misc properties
                '
                m_Old_AtPark = m_AtPark
                m_Old_Slewing = m_Slewing
                m_Old_Tracking = m_Tracking
                m_Old_SideOfPier = m_SideOfPier
            Else
                ' telescope is not connected so copy old values over the current ones
                '
                m_Declination = m_Old_Dec
                ' While disconnected, callers keep seeing the last known values rather than zeros.
                m_RightAscension = m_Old_Ra
                m_Altitude = m_Old_Alt
                m_Azimuth = m_Old_Az
                '
                m_AtPark = m_Old_AtPark
                m_Slewing = m_Old_Slewing
                m_Tracking = m_Old_Tracking
                m_SideOfPier = m_Old_SideOfPier
            End If
        Catch ex As Exception
            'In case of Exception
            'Set connection to false
            m_Connected = False

            ' Any failure marks the link as down and falls back to the last complete snapshot.
            m_Declination = m_Old_Dec
            m_RightAscension = m_Old_Ra
            m_Altitude = m_Old_Alt
            m_Azimuth = m_Old_Az
            '
            m_AtPark = m_Old_AtPark
            m_Slewing = m_Old_Slewing
            m_Tracking = m_Old_Tracking
            m_SideOfPier = m_Old_SideOfPier
            '
            m_errorInfo = Class_Telescope.ErrorInfo.UnexpectedError
        End Try
    End Sub

#End Region

#Region "Telescope Capabilities Flags"
    Public Property CanSlew As Boolean
        Get
            Return m_CanSlew
        End Get
        Set(ByVal value As Boolean)
            m_CanSlew = value
        End Set
    End Property

    Public Property CanSlewAsync As Boolean
        Get
            Return m_CanSlewAsync
        End Get
        Set(ByVal value As Boolean)
            m_CanSlewAsync = value
        End Set
    End Property

    Public Property CanPark As Boolean
        Get
            Return m_CanPark
        End Get
        Set(ByVal value As Boolean)
            m_CanPark = value
        End Set
    End Property

    Public Property CanGetSideOfPier As Boolean
        Get
            Return m_CanGetSideOfPier
        End Get
        Set(ByVal value As Boolean)
            m_CanGetSideOfPier = value
        End Set
    End Property
#End Region


#Region "Property - Computer link" 'TheSkyX com connection

    Public Property Connect() As Boolean

        Get
            Try
                ' Zero means not connected, and any other value counts as connected.
                Select Case m_Telescope.IsConnected
                    Case 0
                        m_Connected = False
                    Case Else
                        m_Connected = True
                End Select
                Return m_Connected
            Catch ex As Exception
                ' m_Connected keeps its previous value when the query throws.
                Return False
            End Try

        End Get

        Set(ByVal value As Boolean)

            If value = True Then
                Try
                    m_Telescope.Connect()
                    ' Reads the link state back from the mount instead of assuming Connect()
                    ' succeeded.
                    m_Connected = Connect

                Catch ex As Exception
                    m_Connected = False
                    Tracking = False

                End Try
            Else


                Try
                    m_Telescope.Disconnect()
                    m_Connected = False
                    Tracking = False

                Catch ex As Exception
                    ' Even a failed disconnect leaves the link marked as down and tracking off.
                    m_Connected = False
                    Tracking = False
                    MsgBox("Error")

                End Try

            End If

        End Set
    End Property

#End Region

#Region "Property Telescope - Position"
    '
    ' Property Telescope
    '

    ReadOnly Property Position_RightAscension() As Double
        Get
            Return m_RightAscension
        End Get
    End Property

    ReadOnly Property Position_Declination() As Double
        Get
            Return m_Declination
        End Get
    End Property

    ReadOnly Property Position_Azimuth() As Double
        Get
            Return m_Azimuth
        End Get
    End Property

    ReadOnly Property Position_Altitude() As Double
        Get
            Return m_Altitude
        End Get
    End Property

    ReadOnly Property SideOfPier() As PierSide
        Get
            Return m_SideOfPier
        End Get
    End Property

    ReadOnly Property Slewing() As Boolean
        Get
            Try
                ' Zero from IsSlewComplete means still slewing. If the call throws, the previous
                ' m_Slewing is kept.
                m_Slewing = (m_Telescope.IsSlewComplete = 0)
            Catch ex As Exception

            End Try

            If Connect = False Then m_Slewing = (False)

            Return m_Slewing
        End Get
    End Property

    ReadOnly Property AtPark() As Boolean
        Get
            Return m_AtPark
        End Get
    End Property

    Public Property Park() As Boolean
        Get
            Return m_AtPark
        End Get

        Set(ByVal value As Boolean)
            If value = True Then
                ' This relies on the local flag, which only this setter changes, so no park
                ' command is sent twice.
                If m_AtPark = True Then Exit Property

                'Telescope goes to fork Mounted  HOME Position = THIS IS NOT SOFT PARK!!!!!!

                Tracking = False

                m_Telescope.Park()
                ' Set only after Park() returns. A throw here leaves the flag False and propagates
                ' to the caller.
                m_AtPark = True

            End If

            If value = False Then

                ' The flag is cleared before reconnecting, so it reads unparked even if the calls
                ' below throw.
                m_AtPark = False

                '------------------ Telescope should unpark at once-----------------
                m_Telescope.Connect()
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


    'Slew_To_AltAz & Slew_To_RaDec
    'Disconnect the Telescope from Dome during the slewing
    '

    Public Sub Slew_To_AltAz(ByVal Alt As Double, ByVal Az As Double, ByVal Sync As Boolean)
        'mount should be connected if it receives any slewing command
        If m_Connected = False Then Exit Sub

        ' m_Connected above is the cached flag, not a fresh query. Both paths refuse to slew
        ' while parked.
        If AtPark = True Then Exit Sub
        If Sync = True Then ' synchronous slew called
            m_Telescope.Asynchronous = 0

            ' Tracking is switched off for the slew and back on after it.
            Tracking = False

            m_Telescope.SlewToAzAlt(Az, (Alt), "")

            Tracking = True
        Else
            ' -1 is COM True. The synchronous branch sets Asynchronous back to 0 before its
            ' slew.
            m_Telescope.Asynchronous = -1 'CanSlewAsync = True when this part is executed
            Tracking = False

            m_Telescope.SlewToAzAlt(Az, (Alt), "")

            ' In asynchronous mode this runs right after the slew is issued, not when it ends.
            Tracking = True

        End If
    End Sub

    Public Sub Slew_To_RaDec(ByVal Ra As Double, ByVal Dec As Double, ByVal Sync As Boolean)
        'mount should be connected if it receives any slewing command
        If m_Connected = False Then Exit Sub

        If AtPark = True Then Exit Sub
        If Sync = True Then ' synchronous slew called
            m_Telescope.Asynchronous = 0

            Tracking = False

            m_Telescope.SlewToRaDec(Ra, Dec, "")

            Tracking = True

        Else
            m_Telescope.Asynchronous = -1 'CanSlewAsync = True when this part is executed

            Tracking = False


            m_Telescope.SlewToRaDec(Ra, Dec, "")

            Tracking = True

        End If
    End Sub

    '
    'Tracking - used as some sort of protection
    '
    Public Property Tracking As Boolean
        Get
            Try
                ' Any nonzero value counts as tracking, and a failed query keeps the previous
                ' value.
                m_Tracking = (m_Telescope.IsTracking <> 0)
            Catch ex As Exception

            End Try

            If Connect = False Then m_Tracking = False

            Return m_Tracking
        End Get
        Set(ByVal value As Boolean)
            Try
                ' The cached value changes before the command, so it stays set even if SetTracking
                ' throws.
                m_Tracking = value
                Dim itrack As Long
                If value Then itrack = 1 Else itrack = 0
                ' SetRates below passes 0 in the second place together with real rates, while this
                ' call passes 1 and zero rates.
                m_Telescope.SetTracking(itrack, 1, 0, 0)  ' full version
            Catch ex As Exception

            End Try
        End Set
    End Property

#End Region

#Region "Property Telescope - Time and Date"
    '
    ' Property Telescope - Date ! Site Time but not Local one
    '
    Public Property UTCDate() As DateTime

        Get
            ' Late-bound through Object. There is no Try here, so errors reach the caller.
            Return CDate(CType(m_Telescope, Object).UTCDate)
        End Get

        Set(ByVal value As DateTime)
            Try
                ' ASCOM Telescope Date and Time object is UTC Date Time
                '
                CType(m_Telescope, Object).UTCDate = value

            Catch ex As Exception
                MsgBox("Set ASCOM Telescope Time Error-UTC: " & value & vbCrLf & ex.Message)
            End Try

        End Set

    End Property
#End Region

#Region "Property Observing Site and Tel-O physical Parameters - Location"
    '
    ' Observing Site and Tel-O physical Parameters - Location
    '
    Public Sub Site_Info_Get()
        ' after initial initialization we need to reload actual values of 
        ' after update in m_Telescope there is no consistency with local variables  
        Dim class_sky6Objects As New THESKYXADAPTORLib.StarChart6

        ' The Site_* properties return these cached values until this runs again, and
        ' Site_Info_Set does not refresh them.
        m_site_Latitude = class_sky6Objects(TheSky6Library.SkDocumentProperty.skDocProp_Latitude)
        ' The sign is flipped on read and flipped back in Site_Info_Set. A program value of 75 is
        ' stored as -75 and written back as 75.
        m_site_Longitude = (-1) * (class_sky6Objects(TheSky6Library.SkDocumentProperty.skDocProp_Longitude))
        m_site_Elevation = class_sky6Objects(TheSky6Library.SkDocumentProperty.skDocProp_ElevationInMeters)

        class_sky6Objects = Nothing
    End Sub

    Public Sub Site_Info_Set(ByVal Site_Elevation, ByVal Site_Longitude, ByVal Site_Latitude)

        Dim class_sky6Objects As New THESKYXADAPTORLib.StarChart6
        class_sky6Objects(TheSky6Library.SkDocumentProperty.skDocProp_Latitude) = Site_Latitude
        class_sky6Objects(TheSky6Library.SkDocumentProperty.skDocProp_Longitude) = (-1) * Site_Longitude
        class_sky6Objects(TheSky6Library.SkDocumentProperty.skDocProp_ElevationInMeters) = Site_Elevation

        class_sky6Objects = Nothing

    End Sub

    ReadOnly Property Site_Elevation()
        Get
            Return m_site_Elevation
        End Get
    End Property

    ReadOnly Property Site_Latitude()
        Get
            Return m_site_Latitude
        End Get

    End Property

    ReadOnly Property Site_Longitude()
        Get
            Return m_site_Longitude
        End Get
    End Property

#End Region

#Region "SetupDialog"
    Public Sub SetupDialog()
        CType(m_Telescope, Object).SetupDialog()
    End Sub
#End Region

#Region "ObjectInfo"
    Public ReadOnly Property ObjectInfo() As String
        Get
            Dim sInfo As String = ""
            Dim objInfo As New THESKYXADAPTORLib.ObjectInformation6

            If (objInfo Is Nothing) Then
                ' handle not selected object and no star catalog attached
                Return sInfo
            End If

            sInfo = objInfo.Item(TheSky6Library.SkObjectInformationProperty.skObjInfoProp_NAME1).ToString()

            objInfo = Nothing
            Return sInfo

        End Get

    End Property
#End Region

    Public Sub SetRates(ByVal ra As Double, ByVal dec As Double)
        ' Always turns tracking on, without updating m_Tracking.
        m_Telescope.SetTracking(1, 0, ra, dec)
    End Sub


End Class
