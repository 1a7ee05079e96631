Namespace My

    Partial Friend NotInheritable Class MySettings

        ' Under Mono a user setting still at its default is saved as an empty value and read back
        ' as "" (paibanpai, paibanci, yingshe ...). Setting each to its own value first makes Save
        ' write every user setting as it is.
        Private Sub MySettings_SettingsSaving(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.SettingsSaving
            For Each p As System.Configuration.SettingsProperty In Me.Properties
                If p.Attributes.ContainsKey(GetType(System.Configuration.UserScopedSettingAttribute)) Then Me(p.Name) = Me(p.Name)
            Next
        End Sub
    End Class
End Namespace
