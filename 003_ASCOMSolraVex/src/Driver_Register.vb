''' <summary>
''' Driver Registration window (Help menu): shows the registration information kept in the file that
''' myDome.def_RegFileName names.
''' </summary>
Public Class Driver_Register
    Inherits Form

    Friend ReadOnly TextBox_Info As New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Vertical, .Dock = DockStyle.Fill}

    Public Sub New()
        Text = "Driver Registration"
        ClientSize = New Size(420, 220)
        Controls.Add(TextBox_Info)
        If My.Computer.FileSystem.FileExists(myDome.def_RegFileName) Then
            TextBox_Info.Text = My.Computer.FileSystem.ReadAllText(myDome.def_RegFileName)
        Else
            TextBox_Info.Text = "No registration information (" & myDome.def_RegFileName & ")."
        End If
    End Sub
End Class
