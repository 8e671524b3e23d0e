Namespace My

    Partial Friend NotInheritable Class MySettings

        ''' <summary>
        ''' Mono saves a setting that still holds its default as an empty text, so the defaults
        ''' (EUR, DEU, 2.4, 1905) would be lost at the next start: each is set again before saving.
        ''' </summary>
        Private Sub MySettings_SettingsSaving(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.SettingsSaving
            For Each wert As System.Configuration.SettingsPropertyValue In PropertyValues
                If wert.UsingDefaultValue Then Me(wert.Name) = wert.PropertyValue
            Next
        End Sub
    End Class
End Namespace
