Namespace My

    Partial Friend NotInheritable Class MySettings

        ''' <summary>
        ''' Mono saves a user setting that still holds its default and was never assigned as an
        ''' empty value, so it reads back as "" or Color.Empty on the next run. Assigning each user
        ''' setting to itself before the save makes Mono write the real value.
        ''' </summary>
        Private Sub MySettings_SettingsSaving(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.SettingsSaving
            For Each p As System.Configuration.SettingsProperty In Me.Properties
                If p.Attributes(GetType(System.Configuration.UserScopedSettingAttribute)) IsNot Nothing Then
                    Me(p.Name) = Me(p.Name)
                End If
            Next
        End Sub

    End Class

End Namespace
