Namespace My

    Partial Friend NotInheritable Class MySettings

        ' Mono's provider writes a setting still at its default as empty; once assigned, it writes the value.
        Private Sub MySettings_SettingsSaving(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.SettingsSaving
            For Each value As System.Configuration.SettingsPropertyValue In PropertyValues
                value.PropertyValue = value.PropertyValue
            Next
        End Sub

    End Class

End Namespace
