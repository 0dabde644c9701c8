''' <summary>
''' Mono writes a setting that still holds its default value as an empty value, so the next start
''' reads "" instead of the default. Setting every value to itself before saving writes the real
''' values (on .NET this changes nothing).
''' </summary>
Partial Friend NotInheritable Class Settings

    Private Sub Settings_SettingsSaving(sender As Object, e As ComponentModel.CancelEventArgs) Handles Me.SettingsSaving
        For Each setting As Configuration.SettingsProperty In Properties
            Me(setting.Name) = Me(setting.Name)
        Next
    End Sub

End Class
