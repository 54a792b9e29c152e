''' <summary>
''' Map point window: the current telescope position and the dome position that the map of points
''' gives for it, with the triangle of map points it was interpolated from; the map file is loaded,
''' generated from the dome geometry and saved from here. Closing it only hides it, so the main window
''' can show it again.
''' </summary>
Public Class DomeMap
    Inherits Form

    Private ScopeAz As Double
    Private ScopeAlt As Double
    Friend ReadOnly Label_Scope As New Label With {.Location = New Point(12, 12), .AutoSize = True}
    Friend ReadOnly Label_Dome As New Label With {.Location = New Point(12, 36), .AutoSize = True}
    Friend ReadOnly Label_Triangle As New Label With {.Location = New Point(12, 60), .AutoSize = True}
    Friend WithEvents Button_Load As New Button With {.Location = New Point(12, 84), .Text = "Load"}
    Friend WithEvents Button_Generate As New Button With {.Location = New Point(92, 84), .Text = "Generate"}
    Friend WithEvents Button_Save As New Button With {.Location = New Point(172, 84), .Text = "Save"}

    Public Sub New()
        Text = "Map Point"
        ClientSize = New Size(340, 118)
        FormBorderStyle = FormBorderStyle.FixedToolWindow
        Controls.AddRange(New Control() {Label_Scope, Label_Dome, Label_Triangle, Button_Load, Button_Generate, Button_Save})
    End Sub

    ''' <summary>Shows the window for the telescope position of now.</summary>
    Public Shadows Sub Show()
        Get_Current_Scope_Position()
        Calculate_Dome_Position()
        MyBase.Show()
    End Sub

    Public Sub Get_Current_Scope_Position()
        If myDome.Global_Telescope Is Nothing Then
            Label_Scope.Text = "Telescope: not connected"
            Exit Sub
        End If
        ScopeAz = myDome.Global_Telescope.Az
        ScopeAlt = myDome.Global_Telescope.Alt
        Label_Scope.Text = "Telescope  Az: " & FmtSexa(ScopeAz, False) & "   Alt: " & FmtSexa(ScopeAlt, False)
    End Sub

    ''' <summary>
    ''' The dome position from the map for the last telescope position, found as the driver finds
    ''' it when map points are in use.
    ''' </summary>
    Public Sub Calculate_Dome_Position()
        Dim dome_az As Double = -1
        Dim dome_alt As Double = -1
        If myDome.Points IsNot Nothing And myDome.Global_Telescope IsNot Nothing Then
            myDome.Points.CalculatePosition(CInt(myDome.Global_Telescope.SideOfPier), ScopeAz, ScopeAlt, My.Settings.Def_MapPoint_Accuracy, My.Settings.Def_MapPoint_Radius, dome_az, dome_alt)
        End If
        If dome_az = -1 Then
            Label_Dome.Text = "Dome: no map point for this position"
            Label_Triangle.Text = ""
        Else
            Label_Dome.Text = "Dome  Az: " & FmtSexa(dome_az, False) & "   Alt: " & FmtSexa(dome_alt, False)
            With myDome.Points
                Label_Triangle.Text = String.Format("Map points  Az/Alt: {0:0.#}/{1:0.#}  {2:0.#}/{3:0.#}  {4:0.#}/{5:0.#}", .T1.T_az, .T1.T_alt, .T2.T_az, .T2.T_alt, .T3.T_az, .T3.T_alt)
            End With
        End If
    End Sub

    ''' <summary>Reads the map file named in the settings, as the driver does at its start.</summary>
    Private Sub Button_Load_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button_Load.Click
        myDome.Map_Point_LoadPoints()
        Get_Current_Scope_Position()
        Calculate_Dome_Position()
    End Sub

    ''' <summary>
    ''' Builds the map from the dome geometry for the connected telescope on a 5 degree grid and hands
    ''' it to the map calculation.
    ''' </summary>
    Private Sub Button_Generate_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button_Generate.Click
        With myDome.Points
            .GenerateDomeMapPoints_Dome(5, 5)
            .MapPointsRelaseMemory()
            .MapPointInitMesh(.NumberOfPoints_Normal, .NumberOfPoints_Oposite)
            .TransferToDll()
        End With
        Get_Current_Scope_Position()
        Calculate_Dome_Position()
    End Sub

    Private Sub Button_Save_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button_Save.Click
        Dim filename As String = My.Settings.Def_MapPoint_FileName
        myDome.Points.Save(filename)
    End Sub

    Protected Overrides Sub OnFormClosing(ByVal e As FormClosingEventArgs)
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Hide()
        End If
        MyBase.OnFormClosing(e)
    End Sub
End Class
