Namespace My

    'Ereignisse der Einstellungen (My.Settings).
    Partial Friend NotInheritable Class MySettings

        ' Under Mono, Save writes settings that were not read in this run as empty values. Reading
        ' each one into itself before saving keeps its current value (or its default).
        Private Sub MySettings_SettingsSaving(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.SettingsSaving
            For Each vEinstellung As System.Configuration.SettingsProperty In Me.Properties
                Me(vEinstellung.Name) = Me(vEinstellung.Name)
            Next
        End Sub

    End Class

End Namespace
