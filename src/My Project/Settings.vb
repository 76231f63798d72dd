Namespace My

    Partial Friend NotInheritable Class MySettings

        ' Under Mono a setting still at its default is saved empty: assigning each one before
        ' saving stores its value.
        Private Sub MySettings_SettingsSaving(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.SettingsSaving
            Setting_Language = Setting_Language
            SettingPermissFolder = SettingPermissFolder
            Last_Session_Zoom = Last_Session_Zoom
            Last_Session_Maptype = Last_Session_Maptype
            SettingImportStep = SettingImportStep
        End Sub
    End Class
End Namespace
