Option Strict On
Option Explicit On

Namespace My

    'My.Settings: the user settings that the program reads and writes, and the servers it asks.
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()> _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings), MySettings)

        Private Shared addedHandler As Boolean

        Private Shared addedHandlerLockObject As New Object

        'The settings are saved when the application shuts down (SaveMySettingsOnExit).
        Private Shared Sub AutoSaveSettings(ByVal sender As Global.System.Object, ByVal e As Global.System.EventArgs)
            If My.Application.SaveMySettingsOnExit Then
                My.Settings.Save()
            End If
        End Sub

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                If Not addedHandler Then
                    SyncLock addedHandlerLockObject
                        If Not addedHandler Then
                            AddHandler My.Application.Shutdown, AddressOf AutoSaveSettings
                            addedHandler = True
                        End If
                    End SyncLock
                End If
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("000")> _
        Public Property CheckValue() As String
            Get
                Return CType(Me("CheckValue"), String)
            End Get
            Set(ByVal value As String)
                Me("CheckValue") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("True")> _
        Public Property UpdateRequired() As Boolean
            Get
                Return CType(Me("UpdateRequired"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("UpdateRequired") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property UpdateDisplay() As Integer
            Get
                Return CType(Me("UpdateDisplay"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("UpdateDisplay") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property ExercisesVersion() As Integer
            Get
                Return CType(Me("ExercisesVersion"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("ExercisesVersion") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property WebMessage() As String
            Get
                Return CType(Me("WebMessage"), String)
            End Get
            Set(ByVal value As String)
                Me("WebMessage") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property Vol1STDLicense() As String
            Get
                Return CType(Me("Vol1STDLicense"), String)
            End Get
            Set(ByVal value As String)
                Me("Vol1STDLicense") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property Vol1PROLicense() As String
            Get
                Return CType(Me("Vol1PROLicense"), String)
            End Get
            Set(ByVal value As String)
                Me("Vol1PROLicense") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property Vol1EXLicense() As String
            Get
                Return CType(Me("Vol1EXLicense"), String)
            End Get
            Set(ByVal value As String)
                Me("Vol1EXLicense") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property Vol2STDLicense() As String
            Get
                Return CType(Me("Vol2STDLicense"), String)
            End Get
            Set(ByVal value As String)
                Me("Vol2STDLicense") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property Vol2PROLicense() As String
            Get
                Return CType(Me("Vol2PROLicense"), String)
            End Get
            Set(ByVal value As String)
                Me("Vol2PROLicense") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property Vol2EXLicense() As String
            Get
                Return CType(Me("Vol2EXLicense"), String)
            End Get
            Set(ByVal value As String)
                Me("Vol2EXLicense") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property CEL01License() As String
            Get
                Return CType(Me("CEL01License"), String)
            End Get
            Set(ByVal value As String)
                Me("CEL01License") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property CEL02License() As String
            Get
                Return CType(Me("CEL02License"), String)
            End Get
            Set(ByVal value As String)
                Me("CEL02License") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property Vol1STDEntry() As String
            Get
                Return CType(Me("Vol1STDEntry"), String)
            End Get
            Set(ByVal value As String)
                Me("Vol1STDEntry") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property Vol1PROEntry() As String
            Get
                Return CType(Me("Vol1PROEntry"), String)
            End Get
            Set(ByVal value As String)
                Me("Vol1PROEntry") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property Vol1EXEntry() As String
            Get
                Return CType(Me("Vol1EXEntry"), String)
            End Get
            Set(ByVal value As String)
                Me("Vol1EXEntry") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property Vol2STDEntry() As String
            Get
                Return CType(Me("Vol2STDEntry"), String)
            End Get
            Set(ByVal value As String)
                Me("Vol2STDEntry") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property Vol2PROEntry() As String
            Get
                Return CType(Me("Vol2PROEntry"), String)
            End Get
            Set(ByVal value As String)
                Me("Vol2PROEntry") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property Vol2EXEntry() As String
            Get
                Return CType(Me("Vol2EXEntry"), String)
            End Get
            Set(ByVal value As String)
                Me("Vol2EXEntry") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property CEL01Entry() As String
            Get
                Return CType(Me("CEL01Entry"), String)
            End Get
            Set(ByVal value As String)
                Me("CEL01Entry") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property CEL02Entry() As String
            Get
                Return CType(Me("CEL02Entry"), String)
            End Get
            Set(ByVal value As String)
                Me("CEL02Entry") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property Vol1PROLiDate() As String
            Get
                Return CType(Me("Vol1PROLiDate"), String)
            End Get
            Set(ByVal value As String)
                Me("Vol1PROLiDate") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property Vol1EXLiDate() As String
            Get
                Return CType(Me("Vol1EXLiDate"), String)
            End Get
            Set(ByVal value As String)
                Me("Vol1EXLiDate") = value
            End Set
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("http://127.0.0.1:8080")> _
        Public ReadOnly Property htpFol() As String
            Get
                Return CType(Me("htpFol"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("ftp://127.0.0.1:2121")> _
        Public ReadOnly Property ftpFol() As String
            Get
                Return CType(Me("ftpFol"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("dth2")> _
        Public ReadOnly Property wID() As String
            Get
                Return CType(Me("wID"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("harmony")> _
        Public ReadOnly Property wPassword() As String
            Get
                Return CType(Me("wPassword"), String)
            End Get
        End Property
    End Class
End Namespace

Namespace My

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module MySettingsProperty

        Friend ReadOnly Property Settings() As Global.DeskTopHarmony2._00.My.MySettings
            Get
                Return Global.DeskTopHarmony2._00.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
