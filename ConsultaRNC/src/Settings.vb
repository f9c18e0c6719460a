Namespace My

    'Esta clase permite controlar eventos específicos en la clase de configuración.
    Partial Friend NotInheritable Class MySettings

        ' Mono's Save writes a setting that was not set in this run as an empty value, which later
        ' reads get instead of its default; setting each one to itself first makes Save write its value.
        Private Sub MySettings_SettingsSaving(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.SettingsSaving
            For Each Propiedad As System.Configuration.SettingsProperty In Me.Properties
                Me(Propiedad.Name) = Me(Propiedad.Name)
            Next
        End Sub
    End Class
End Namespace
