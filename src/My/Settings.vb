Namespace My
    Partial Friend NotInheritable Class MySettings
        ''' <summary>
        ''' Sets every setting to its own value before a save: Mono writes a setting that was not set in this
        ''' run with an empty value, and the next start would read that instead of its value or default.
        ''' </summary>
        Private Sub MySettings_SettingsSaving(sender As Object, e As ComponentModel.CancelEventArgs) Handles Me.SettingsSaving
            For Each setting As Configuration.SettingsProperty In Properties
                Me(setting.Name) = Me(setting.Name)
            Next
        End Sub
    End Class
End Namespace
