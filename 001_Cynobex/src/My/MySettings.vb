Namespace My

    Partial Friend NotInheritable Class MySettings

        ''' <summary>
        ''' Mono saves a setting that was not changed since it was loaded as an empty text (after
        ''' Upgrade even its default no longer counts as such), so the defaults (EUR, DEU, 2.4, 1905)
        ''' would be lost at the next start: each unchanged value is set again before saving.
        ''' </summary>
        Private Sub MySettings_SettingsSaving(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.SettingsSaving
            For Each wert As System.Configuration.SettingsPropertyValue In PropertyValues
                If Not wert.IsDirty Then Me(wert.Name) = wert.PropertyValue
            Next
        End Sub
    End Class
End Namespace
