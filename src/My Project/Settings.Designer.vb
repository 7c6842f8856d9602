Namespace My

    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()> _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        '开奖数据文件 talrania.mdb(SQLite),位于程序目录。
        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.ConnectionString), _
         Global.System.Configuration.DefaultSettingValueAttribute("Data Source=|DataDirectory|/talrania.mdb;FailIfMissing=True")> _
        Public ReadOnly Property talraniaConnectionString() As String
            Get
                Return CType(Me("talraniaConnectionString"), String)
            End Get
        End Property

        '更新服务器地址:sfvsion.htm(最新版本号)与 regblack.htm(黑名单)所在目录。
        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("http://127.0.0.1:8011/softupdate/")> _
        Public ReadOnly Property UpdateUrl() As String
            Get
                Return CType(Me("UpdateUrl"), String)
            End Get
        End Property
    End Class
End Namespace

Namespace My

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module MySettingsProperty

        Friend ReadOnly Property Settings() As Global.talrania.My.MySettings
            Get
                Return Global.talrania.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
