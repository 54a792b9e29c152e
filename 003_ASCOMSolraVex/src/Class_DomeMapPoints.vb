' Keeps a list of dome map points, each pairing a telescope azimuth/altitude and pier side with
' the dome azimuth/altitude that suits it, and hands that list to the mesh object in
' DomeMapPointsDLL for interpolation. Points come from add, from the three Generate methods, or
' from Load, which reads the semicolon-separated text file that Save writes. After a load the mesh
' is released, sized with the normal and opposite-side counts, and filled through TransferToDll,
' in that order. CalculatePosition then asks the mesh for a dome position and records the three
' anchor points it used. MapPointsChanged tracks unsaved edits so Save can skip work.
Imports System.IO
Imports System.Runtime.InteropServices


Public Class Class_DomeMapPoints
    ''' <summary>
    ''' Mesh object that receives the points; Load frees it, re-initialises it with the side counts
    ''' and refills it from MapPoints.
    ''' </summary>
    Private DomeMapPointsDLL As New DomeMapPoint_Org.DomeMapPoint_Dll
    ''' <summary>
    ''' Set by add, delete and the Generate methods, cleared after a load or a confirmed save; Save
    ''' returns at once while it is False.
    ''' </summary>
    Private m_MapPointsChanged As Boolean = False


    'Used for Map Points Popup Dialog
    Public MapPoints As New List(Of DomeMapPoint_Org.Point)
    ''' <summary>
    ''' T1, T2 and T3 hold the three anchor points the mesh reports after each CalculatePosition,
    ''' for the map points dialog.
    ''' </summary>
    Public T1 As New DomeMapPoint_Org.Point
    Public T2 As New DomeMapPoint_Org.Point
    Public T3 As New DomeMapPoint_Org.Point
    ''' <summary>
    ''' Both side counters start at -1 and add increments from there; Load resets them to 0 before
    ''' counting, and MapPointInitMesh ignores any negative count such as the untouched -1.
    ''' </summary>
    Private m_NumberOfPoints_Normal As Int64 = -1
    Private m_NumberOfPoints_Oposite As Int64 = -1 'if scope  went to normal and ocoper side and rotated lots of times, there will be a lot of points allready ..

    Private m_MapPointIndex As Int64 = -1 'Shows which map point is "under" the movable point



    Property MapPointsChanged() As Boolean
        Get
            Return m_MapPointsChanged
        End Get
        Set(value As Boolean)
            m_MapPointsChanged = value
        End Set
    End Property

    ''' <summary>
    ''' Appends one point and increments the counter of the side chosen by ScopePierFlip; the mesh
    ''' is not touched here, the list reaches it through TransferToDll.
    ''' </summary>
    Sub add(ScopePierFlip As Boolean, TAz As Double, TAlt As Double, DAz As Double, DAlt As Double, PointStatus As DomeMapPoint_Org.TPointStatus)
        Dim MP As New DomeMapPoint_Org.Point

        MP.T_az = TAz
        MP.T_alt = TAlt
        MP.PierFlip = ScopePierFlip
        MP.D_az = DAz
        MP.D_alt = DAlt
        MP.status = PointStatus
        If MP.PierFlip Then m_NumberOfPoints_Oposite += 1 Else m_NumberOfPoints_Normal += 1
        Me.MapPoints.Add(MP)
        MP = Nothing
        MapPointsChanged = True
    End Sub

    ''' <summary>
    ''' Looks up the point at index and removes that value from the list, then flags the list as
    ''' changed.
    ''' </summary>
    Sub delete(ByVal index)
        Dim tmp As DomeMapPoint_Org.Point
        tmp = Me.MapPoints.Item(index)
        Me.MapPoints.Remove(tmp)
        MapPointsChanged = True
    End Sub

    Sub MapPointsRelaseMemory()
        DomeMapPointsDLL.exit()
    End Sub

    ReadOnly Property NumberOfPoints() As Long
        Get
            NumberOfPoints = Me.MapPoints.Count
        End Get
    End Property
    ReadOnly Property NumberOfPoints_Normal() As Long
        Get
            Return m_NumberOfPoints_Normal
        End Get
    End Property

    ReadOnly Property NumberOfPoints_Oposite() As Long
        Get
            Return m_NumberOfPoints_Oposite
        End Get
    End Property

    Property MapPointIndex() As Long
        Get
            Return m_MapPointIndex
        End Get
        Set(value As Long)
            m_MapPointIndex = value
        End Set
    End Property

    ''' <summary>
    ''' Sizes the mesh with the per-side point counts; a negative count, such as the starting -1,
    ''' leaves the mesh untouched.
    ''' </summary>
    Sub MapPointInitMesh(NumberOfPoints_Normal As Long, NumberOfPoints_Oposite As Long)
        If NumberOfPoints_Normal < 0 Or NumberOfPoints_Oposite < 0 Then Exit Sub
        DomeMapPointsDLL.init(NumberOfPoints_Normal, NumberOfPoints_Oposite)
    End Sub

    ''' <summary>
    ''' Parses a field written by FN, rebuilding it around the culture's decimal separator before
    ''' CDbl from fixed positions: "00012.34500" becomes "00012" + separator + "3450", and a leading
    ''' minus shifts every cut by one, so "-00012.34500" becomes "-00012" + separator + "3450". An
    ''' empty field yields 0.
    ''' </summary>
    Private Function ConvertNumber(s As String) As Double
        Dim n As Double
        If s = "" Then Return 0
        Dim Point As String = My.Application.Culture.NumberFormat.CurrencyDecimalSeparator
        s = s.Replace(Point, ".")
        If IsNumeric(s(0)) Then
            s = s.Substring(0, 5) & Point & s.Substring(6, 4)
        Else
            s = s.Substring(0, 6) & Point & s.Substring(7, 4)
        End If
        n = CDbl(s)
        Return n
    End Function

    ''' <summary>
    ''' Returns the text before the first ";" and leaves s starting two characters later, past the
    ''' "; " delimiter Save writes: "00001.00000; 00002.00000" returns "00001.00000" and leaves
    ''' "00002.00000". Without a ";" the whole rest is returned and s becomes empty.
    ''' </summary>
    Public Function ReadNextNumber(ByRef s As String) As String
        Dim n As String
        Dim i As Integer
        i = s.IndexOf(";")
        If i <> -1 Then
            n = s.Substring(0, i)
            s = s.Substring(i + 2, Len(s) - i - 2)
        Else
            n = s
            s = ""

        End If
        Return n
    End Function


    ''' <summary>
    ''' Replaces the list with the file's points and rebuilds the mesh from them; the name is ByRef,
    ''' so a name resolved through GetLogFileName is handed back to the caller. When neither name
    ''' exists, list and mesh stay as they were.
    ''' </summary>
    Function Load(ByRef MapPointsFileName) As Integer
        Dim AllMapPoints As StreamReader

        'Check if the file exists in MapPoint_Directory
        If My.Computer.FileSystem.FileExists(MapPointsFileName) = False Then
            'Get MapPointsFileName from myDomeForm.MapPoint_Directory directory
            MapPointsFileName = myDome.log.GetLogFileName(MapPointsFileName, "MapPoints.txt")
        End If

        If My.Computer.FileSystem.FileExists(MapPointsFileName) = False Then
            Exit Function
        End If

        ' Counters restart at 0 here, not -1, because each line read increments exactly one of
        ' them.
        Me.MapPoints.Clear()
        m_NumberOfPoints_Normal = 0
        m_NumberOfPoints_Oposite = 0

        AllMapPoints = My.Computer.FileSystem.OpenTextFileReader(MapPointsFileName)

        Do Until AllMapPoints.EndOfStream
            Dim s As String
            Dim n As Int32
            Dim pos_t_az As Double
            Dim pos_t_alt As Double
            Dim pos_pier_flip As Double
            Dim pos_d_az As Double
            Dim pos_d_alt As Double
            Dim pos_status As Double

            Dim p As DomeMapPoint_Org.Point

            s = AllMapPoints.ReadLine()
            ' Fields in file order: index, telescope az, telescope alt, dome az, dome alt, status,
            ' pier flag; the index is read only to advance the string.
            n = ConvertNumber(ReadNextNumber(s))
            pos_t_az = ConvertNumber(ReadNextNumber(s))
            pos_t_alt = ConvertNumber(ReadNextNumber(s))
            pos_d_az = ConvertNumber(ReadNextNumber(s))
            pos_d_alt = ConvertNumber(ReadNextNumber(s))
            pos_status = ConvertNumber(ReadNextNumber(s))
            pos_pier_flip = ConvertNumber(ReadNextNumber(s))
            p = New DomeMapPoint_Org.Point
            p.T_az = pos_t_az
            p.T_alt = pos_t_alt
            ' Save writes the pier flag as 0 or 1; any nonzero value counts as flipped.
            If pos_pier_flip = 0 Then
                p.PierFlip = False
                m_NumberOfPoints_Normal += 1
            Else
                p.PierFlip = True
                m_NumberOfPoints_Oposite += 1
            End If
            p.D_az = pos_d_az
            p.D_alt = pos_d_alt
            p.status = pos_status
            'Add this point to the MapPoints list
            Me.MapPoints.Add(p)
            p = Nothing

        Loop

        AllMapPoints.Dispose()
        ' The old mesh is freed first, then sized with the counts gathered above, and only then
        ' filled from the list.
        MapPointsRelaseMemory()
        MapPointInitMesh(NumberOfPoints_Normal, NumberOfPoints_Oposite)
        TransferToDll()
        ' The list now matches the file, so nothing is pending for Save.
        MapPointsChanged = False
    End Function

    ''' <summary>
    ''' Fixed width of five integer and five fraction digits, e.g. 12.345 gives "00012.34500" with
    ''' the culture's separator; ConvertNumber depends on this layout.
    ''' </summary>
    Private Function FN(ByVal n As Double) As String
        FN = Format(n, "00000.00000")
    End Function

    Sub Save(ByRef MapPointsFileName As String)

        Dim s As String
        Dim i As Double
        Dim delimiter As String
        ' Resolves the target name through GetLogFileName and hands it back through the ByRef
        ' parameter before asking the user.
        If MapPointsChanged = False Then Exit Sub 'no need to save ..
        MapPointsFileName = myDome.log.GetLogFileName(MapPointsFileName, "MapPoints.txt")

        'Ask dialog confirmation
        If MsgBox("Save mappoints list to file: " & MapPointsFileName & "?", vbOKCancel, "Save MapPoints") = vbOK Then
            ' The old file is deleted first because each line is then appended with WriteAllText
            ' in append mode; a line is index; telescope az; alt; dome az; alt; status; pier flag,
            ' the order Load reads.
            i = 0
            s = ""
            delimiter = "; "
            'Check if the file exists in MapPoint_Directory
            If My.Computer.FileSystem.FileExists(MapPointsFileName) = True Then
                'Delete this old file
                My.Computer.FileSystem.DeleteFile(MapPointsFileName)
            End If

            For Each p As DomeMapPoint_Org.Point In Me.MapPoints
                'Write this line to the file in file MapPoints directory
                s = FN(i) & delimiter & FN(p.T_az) & delimiter & FN(p.T_alt) & delimiter & _
                    FN(p.D_az) & delimiter & FN(p.D_alt) & delimiter & FN(p.status) & delimiter
                ' Pier side is stored as 1.0 or 0.0 so it passes through the same number format as
                ' the other fields.
                If p.PierFlip Then
                    s = s & FN(1.0)
                Else
                    s = s & FN(0.0)
                End If
                s = s & vbCrLf
                My.Computer.FileSystem.WriteAllText(MapPointsFileName, s, True, System.Text.Encoding.UTF8)
                i += 1
            Next
            ' Only a confirmed save clears the flag; Cancel leaves the changes pending.
            MapPointsChanged = False
        End If
    End Sub

    ''' <summary>
    ''' Sends every listed point to the mesh in list order; status is not passed. Load calls it
    ''' right after MapPointInitMesh.
    ''' </summary>
    Sub TransferToDll()
        For Each p In MapPoints
            DomeMapPointsDLL.addPoint(p.PierFlip, p.T_az, p.T_alt, p.D_az, p.D_alt)
        Next
    End Sub


    ''' <summary>
    ''' Fills the list with random points, one per cell of a 5-degree grid: 73 azimuth steps
    ''' (0..360) times 18 altitude steps (0..85) give 1314 points, each with dome coordinates equal
    ''' to telescope ones and pier flag False; returns that count. The mesh is not updated here.
    ''' </summary>
    Function GenerateDomeMapPoints_Random() As Integer
        Dim Max_x, Max_y As Double
        Dim x, y, n As Integer

        n = 0
        Me.MapPoints.Clear()
        Randomize()
        For x = 0 To 360 Step 5
            For y = 0 To 85 Step 5
                Max_x = 360 * Rnd()
                Max_y = 90 * Rnd()
                Me.add(False, Max_x, Max_y, Max_x, Max_y, DomeMapPoint_Org.TPointStatus.st_Genrated)
                n += 1
            Next
        Next
        GenerateDomeMapPoints_Random = n
        MapPointsChanged = True
    End Function

    ''' <summary>
    ''' Builds a regular grid whose dome coordinates equal the telescope ones; GridAz 10 and GridAlt
    ''' 10 give 37 × 10 = 370 points. Azimuths above 180 are marked as pier flipped.
    ''' </summary>
    Function GenerateDomeMapPoints_Flat(ByVal GridAz As Integer, ByVal GridAlt As Integer) As Integer
        Dim Max_x, Max_y As Double
        Dim x, y, n As Integer
        Dim PierFlip As Boolean

        n = 0
        Me.MapPoints.Clear()

        For x = 0 To 360 Step GridAz
            For y = 0 To 90 Step GridAlt
                Max_x = x
                Max_y = y
                PierFlip = If(Max_x > 180, True, False)
                Me.add(PierFlip, Max_x, Max_y, Max_x, Max_y, DomeMapPoint_Org.TPointStatus.st_Genrated)
                n += 1
            Next
        Next
        GenerateDomeMapPoints_Flat = n
        MapPointsChanged = True
    End Function


    ''' <summary>
    ''' For each telescope grid position, converts alt/az to RA/Dec and asks
    ''' myDome.TelescopeToDomePosition for the dome azimuth; dome altitude is copied from the
    ''' telescope altitude. Without a telescope the list stays empty and 0 is returned.
    ''' </summary>
    Function GenerateDomeMapPoints_Dome(ByVal GridAz As Double, ByVal GridAlt As Double) As Integer
        Dim n As Integer
        Dim PierFlip As Boolean
        Dim TelAz As Double
        Dim TelAlt As Double
        Dim tmp_az As Double
        Dim tmp_alt As Double
        Dim TelLatitude As Double

        Dim SavedUseMapPoint As Boolean
        Dim PosDomeAz As Double
        Dim SideOfPier As ASCOM.DeviceInterface.PierSide
        Dim PartOfTheSky As Object
        Dim Global_TelescopeRightAscension As Double
        Dim Global_TelescopeDeclination As Double
        Dim SiderealTime As Double

        n = 0
        Me.MapPoints.Clear()

        ' The UseMapPoint setting is switched off for the whole generation and restored to its
        ' saved value afterwards.
        SavedUseMapPoint = My.Settings.Def_MapPoint_UseMapPoint
        My.Settings.Def_MapPoint_UseMapPoint = False

        'Get the pointing dome positions from the pointing telescope positions for dome point 0..360 & 0..90, by reverse transform
        If Not myDome.Global_Telescope Is Nothing Then
            TelLatitude = myDome.Global_Telescope.Site_Latitude
            For TelAz = 0 To 360 Step GridAz 'Telescope Azimuth 0..360, dome azimuth is different than this becouse of telescope mount pointing
                For TelAlt = 0 To 90 Step GridAlt 'TelAlt 0..90 (over horizon) this has more impact on dome Alt/Az.
                    tmp_az = TelAz
                    tmp_alt = TelAlt
                    ' Pier side and sky part are read from the telescope as it currently stands,
                    ' not derived from the grid position.
                    SideOfPier = myDome.Global_Telescope.SideOfPier
                    PartOfTheSky = myDome.Global_Telescope.PartOfTheSky
                    Astro32.aa_AltAz_To_RaDec(Astro32.degrad(myDome.Global_Telescope.Site_Latitude), Astro32.degrad(myDome.Global_Telescope.Site_Longitude), myDome.Global_Telescope.Site_Elevation, Astro32.degrad(tmp_alt), Astro32.degrad(tmp_az), Global_TelescopeRightAscension, Global_TelescopeDeclination, SiderealTime)
                    PosDomeAz = Astro32.raddeg(myDome.TelescopeToDomePosition(tmp_alt, tmp_az, Global_TelescopeRightAscension, Global_TelescopeDeclination, SideOfPier, PartOfTheSky))
                    ' Wraps a negative azimuth into 0..360, e.g. -30 becomes 330.
                    If PosDomeAz < 0 Then PosDomeAz = 360.0 + PosDomeAz
                    PierFlip = If(tmp_az > 180, True, False)
                    Me.add(PierFlip, tmp_az, tmp_alt, PosDomeAz, tmp_alt, DomeMapPoint_Org.TPointStatus.st_StandardProcMaping)
                    n += 1
                Next
            Next
        End If

        GenerateDomeMapPoints_Dome = n
        My.Settings.Def_MapPoint_UseMapPoint = SavedUseMapPoint
        MapPointsChanged = True

    End Function


    ''' <summary>
    ''' Returns the mesh's interpolated point and copies its dome az/alt into D_az and D_Alt. A D_az
    ''' of -1 means no result: a failed flipped-side lookup is retried once on the normal side, and
    ''' a raised error also sets D_az to -1 while the function returns its default value.
    ''' </summary>
    Function CalculatePosition(ScopePierFlip As Boolean, T_az As Double, T_alt As Double, accuracy As Double, radius As Double, ByRef D_az As Double, ByRef D_Alt As Double) As DomeMapPoint_Org.Point
        On Error GoTo ErrHandler

        Dim Pd As DomeMapPoint_Org.Point


        'Try the equal pierflip dome mapping (that it means exact match face to face)
        Pd = DomeMapPointsDLL.calculate(ScopePierFlip, T_az, T_alt, accuracy, radius)

        'If not found good points, try the opposite pier side
        If Pd.D_az = -1 And ScopePierFlip Then Pd = DomeMapPointsDLL.calculate(False, T_az, T_alt, accuracy, radius)
        D_Alt = Pd.D_alt
        D_az = Pd.D_az
        'Used for Map Points Popup Dialog
        'Update the triangle anchors for MapPointsDialog (it is used only op MapPoints popup wnd)
        T1 = DomeMapPointsDLL.get_T1()
        T2 = DomeMapPointsDLL.get_T2()
        T3 = DomeMapPointsDLL.get_T3()
        CalculatePosition = Pd
        Exit Function
ErrHandler:
        D_az = -1
        Exit Function
    End Function

End Class
