Namespace My

    Partial Friend NotInheritable Class MySettings

        ''' <summary>
        ''' Mono saves a setting that was not changed since it was loaded as an empty text, so the
        ''' terminal's default address would be lost after the first payment: each unchanged value
        ''' is set again before saving.
        ''' </summary>
        Private Sub MySettings_SettingsSaving(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.SettingsSaving
            For Each wert As System.Configuration.SettingsPropertyValue In PropertyValues
                If Not wert.IsDirty Then Me(wert.Name) = wert.PropertyValue
            Next
        End Sub
    End Class
End Namespace
