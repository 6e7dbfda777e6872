' Stand-ins for two members of Mono's System.Configuration that the program's settings need.
' - ApplicationSettingsBase.Upgrade: frmBase_Load calls it once per new version to carry the
'   settings of an earlier installed version over. With none to carry, Mono empties every user
'   setting (CheckValue, ExercisesVersion...); Windows leaves them as they are. No earlier
'   version of this program is installed here, so the settings are kept as they stand.
' - ApplicationSettingsBase.Save: Mono writes every setting that still holds its default value
'   as empty, so the next start reads CheckValue as "" (DlgOption then fails) and
'   ExercisesVersion as nothing. Here each such value is set to itself first, so it is written.
Namespace My
    Partial Friend NotInheritable Class MySettings
        Public Shadows Sub Upgrade()
        End Sub

        Public Shadows Sub Save()
            For Each Value As Global.System.Configuration.SettingsPropertyValue In PropertyValues
                If Value.UsingDefaultValue Then Value.PropertyValue = Value.PropertyValue
            Next
            MyBase.Save()
        End Sub
    End Class
End Namespace
