''' <summary>
''' Astronomy helpers of the driver: unit conversions between radians, degrees and hours, sexagesimal
''' text in both directions, the horizon-to-equatorial conversion of a direction for a site, and the
''' shared ASCOM utility object.
''' </summary>
Public Module Astro32

    Public ASCOMUtilitiesUtil As New ASCOM.Utilities.Util

    Public Function raddeg(ByVal x As Double) As Double
        Return x * 180.0 / Math.PI
    End Function

    Public Function degrad(ByVal x As Double) As Double
        Return x * Math.PI / 180.0
    End Function

    Public Function hrdeg(ByVal x As Double) As Double
        Return x * 15.0
    End Function

    Public Function deghr(ByVal x As Double) As Double
        Return x / 15.0
    End Function

    Public Function radhr(ByVal x As Double) As Double
        Return deghr(raddeg(x))
    End Function

    ''' <summary>Degrees as [-]d:mm, or [-]d:mm:ss when WithSeconds.</summary>
    Public Function FmtSexa(ByVal Value As Double, ByVal WithSeconds As Boolean) As String
        Dim sign As String = If(Value < 0, "-", "")
        Dim a As Double = Math.Abs(Value)
        If WithSeconds Then
            Dim s As Long = CLng(Math.Round(a * 3600.0))
            Return String.Format("{0}{1}:{2:00}:{3:00}", sign, s \ 3600, (s \ 60) Mod 60, s Mod 60)
        End If
        Dim m As Long = CLng(Math.Round(a * 60.0))
        Return String.Format("{0}{1}:{2:00}", sign, m \ 60, m Mod 60)
    End Function

    ''' <summary>Hours as [-]h:mm, or [-]h:mm:ss when WithSeconds.</summary>
    Public Function FmtSexaHour(ByVal Value As Double, ByVal WithSeconds As Boolean) As String
        Return FmtSexa(Value, WithSeconds)
    End Function

    ''' <summary>
    ''' Reads up to three numbers (whole part, minutes, seconds) out of a text such as "12h34m56.7s",
    ''' "+12°34'56""" or "-12:34:56"; a minus sign before the first number makes the value negative.
    ''' </summary>
    Private Function Sexa_To_Value(ByVal Text As String) As Double
        Dim parts = System.Text.RegularExpressions.Regex.Matches(Text, "\d+(\.\d+)?")
        Dim value As Double = 0
        Dim unit As Double = 1
        For i As Integer = 0 To Math.Min(parts.Count, 3) - 1
            value += Double.Parse(parts(i).Value, Globalization.CultureInfo.InvariantCulture) / unit
            unit *= 60
        Next
        If parts.Count > 0 AndAlso Text.Substring(0, parts(0).Index).Contains("-") Then value = -value
        Return value
    End Function

    Public Function HMS_To_Hours(ByVal Text As String) As Double
        Return Sexa_To_Value(Text)
    End Function

    Public Function DMS_To_Degrees(ByVal Text As String) As Double
        Return Sexa_To_Value(Text)
    End Function

    ''' <summary>
    ''' Splits a DegreesToDMS text such as "-52° 13' 07.5""" into degrees, minutes, seconds and the
    ''' sign, "+" or "-".
    ''' </summary>
    Public Sub Degrees_To_DD_MM_SS_Sign(ByVal Text As String, ByRef Degrees As Double, ByRef Minutes As Double, ByRef Seconds As Double, ByRef Sign As String)
        Dim parts = System.Text.RegularExpressions.Regex.Matches(Text, "\d+(\.\d+)?")
        Degrees = 0 : Minutes = 0 : Seconds = 0
        If parts.Count > 0 Then Degrees = Double.Parse(parts(0).Value, Globalization.CultureInfo.InvariantCulture)
        If parts.Count > 1 Then Minutes = Double.Parse(parts(1).Value, Globalization.CultureInfo.InvariantCulture)
        If parts.Count > 2 Then Seconds = Double.Parse(parts(2).Value, Globalization.CultureInfo.InvariantCulture)
        Sign = If(Sexa_To_Value(Text) < 0, "-", "+")
    End Sub

    ''' <summary>
    ''' Turns a direction given by altitude and azimuth (radians, azimuth from north through east)
    ''' into hour angle and declination (radians, hour angle positive west) for the site's latitude.
    ''' Visible is 1 when the direction is above the horizon, else 0. Longitude and elevation do not
    ''' change the result; they are taken for the site as a whole.
    ''' </summary>
    Public Sub aa_AltAz_To_RaDec(ByVal Latitude As Double, ByVal Longitude As Double, ByVal Elevation As Double, _
                                 ByVal Alt As Double, ByVal Az As Double, _
                                 ByRef HourAngle As Double, ByRef Dec As Double, ByRef Visible As Double)
        Dim north As Double = Math.Cos(Alt) * Math.Cos(Az)
        Dim east As Double = Math.Cos(Alt) * Math.Sin(Az)
        Dim up As Double = Math.Sin(Alt)
        Dec = Math.Asin(Math.Max(-1.0, Math.Min(1.0, up * Math.Sin(Latitude) + north * Math.Cos(Latitude))))
        HourAngle = Math.Atan2(-east, up * Math.Cos(Latitude) - north * Math.Sin(Latitude))
        Visible = If(Alt > 0, 1, 0)
    End Sub

End Module
