Namespace My

    Partial Friend NotInheritable Class MySettings

        ' Mono writes a setting that was never assigned as an empty value, and a String then comes
        ' back as "" instead of its default: assigning each its own value has every value written.
        Private Sub MySettings_SettingsSaving(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.SettingsSaving
            For Each setting As System.Configuration.SettingsProperty In Me.Properties
                Me(setting.Name) = Me(setting.Name)
            Next
        End Sub
    End Class
End Namespace
