Namespace My
    'ユーザー設定。satIniPass は INIファイルのパスの変更で選んだ SatData.ini のパス。
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property satIniPass() As String
            Get
                Return CType(Me("satIniPass"), String)
            End Get
            Set(ByVal value As String)
                Me("satIniPass") = value
            End Set
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module MySettingsProperty
        Friend ReadOnly Property Settings() As Global.TALNETIA.My.MySettings
            Get
                Return Global.TALNETIA.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
