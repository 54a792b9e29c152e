Namespace My

    'Under Mono, ApplicationSettingsBase.Save writes a setting that still holds its default value as an
    'empty value, and Reload sets every setting back to its default instead of reading the saved ones.
    'These two make Save and Reload keep the values, as on .NET.
    Partial Friend NotInheritable Class MySettings

        Public Overrides Sub Save()
            For Each value As Global.System.Configuration.SettingsPropertyValue In PropertyValues
                value.PropertyValue = value.PropertyValue
            Next
            MyBase.Save()
        End Sub

        Public Shadows Sub Reload()
            PropertyValues.Clear()
        End Sub
    End Class
End Namespace
