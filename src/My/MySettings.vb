Namespace My

    Partial Friend NotInheritable Class MySettings

        ''' <summary>
        ''' Mono writes every setting that was not assigned during the run as an empty value. Each
        ''' user-scoped setting is assigned its own value first, so all of them are written as they are.
        ''' </summary>
        Protected Overrides Sub OnSettingsSaving(sender As Object, e As System.ComponentModel.CancelEventArgs)
            For Each p As System.Configuration.SettingsProperty In Me.Properties
                If p.Attributes.Contains(GetType(System.Configuration.UserScopedSettingAttribute)) Then
                    Me(p.Name) = Me(p.Name)
                End If
            Next
            MyBase.OnSettingsSaving(sender, e)
        End Sub

    End Class

End Namespace
