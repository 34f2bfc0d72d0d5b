Partial Friend NotInheritable Class MySettings

    ''' <summary>
    ''' Mono saves a setting that still holds its default as an empty value, which Check7, kept as text,
    ''' no longer reads back as a Boolean. Assigning each value to itself before the save has every
    ''' setting saved as it stands.
    ''' </summary>
    Private Sub MySettings_SettingsSaving(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.SettingsSaving
        For Each valor As System.Configuration.SettingsPropertyValue In Me.PropertyValues
            valor.PropertyValue = valor.PropertyValue
        Next
    End Sub

End Class
