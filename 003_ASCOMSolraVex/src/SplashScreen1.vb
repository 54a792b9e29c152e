''' <summary>
''' Splash form that shows "ver. " plus the dome version number when it loads.
''' </summary>
Public NotInheritable Class SplashScreen1

    Private Sub SplashScreen1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Version.Text = "ver. " & myDome.getVersionNumber()

    End Sub

End Class
