Namespace My

    Partial Friend NotInheritable Class MySettings

        ''' <summary>
        ''' Mono's settings provider writes every value still at its default as an empty value, which
        ''' then reads back as "" (ProxyHost, ProxyPort, SmtpHost...). Setting each value to itself
        ''' before saving writes the defaults out.
        ''' </summary>
        Private Sub MySettings_SettingsSaving(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.SettingsSaving
            For Each propiedad As System.Configuration.SettingsProperty In Properties
                Me(propiedad.Name) = Me(propiedad.Name)
            Next
        End Sub

    End Class

End Namespace
