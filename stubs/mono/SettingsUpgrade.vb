' Stand-in for one member of Mono's System.Configuration: ApplicationSettingsBase.Upgrade.
' frmBase_Load calls My.Settings.Upgrade once per new version to carry settings over from an
' earlier installed version. With no earlier version's settings, Mono's Upgrade empties every
' user setting (CheckValue, ExercisesVersion...) and the next Save writes them so; Windows
' leaves them as they are. No earlier version of this program is installed here, so the
' settings are kept as they stand.
Namespace My
    Partial Friend NotInheritable Class MySettings
        Public Shadows Sub Upgrade()
        End Sub
    End Class
End Namespace
