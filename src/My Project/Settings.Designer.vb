Namespace My

    ' The program's settings; the shipped App.config holds their values.
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.ConnectionString),
         Global.System.Configuration.DefaultSettingValueAttribute("Data Source=127.0.0.1,14330;Initial Catalog=TORTEVAN;User ID=sa;Password=stand-in;Pooling=false")>
        Public ReadOnly Property TORTEVANConnectionString() As String
            Get
                Return CType(Me("TORTEVANConnectionString"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("127.0.0.1")>
        Public ReadOnly Property SmtpHost() As String
            Get
                Return CType(Me("SmtpHost"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("4650")>
        Public ReadOnly Property SmtpPort() As Integer
            Get
                Return CType(Me("SmtpPort"), Integer)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("order@company.example")>
        Public ReadOnly Property SmtpUser() As String
            Get
                Return CType(Me("SmtpUser"), String)
            End Get
        End Property

        ' The password has no default here: it is read from the App.config beside the program.
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public ReadOnly Property SmtpPassword() As String
            Get
                Return CType(Me("SmtpPassword"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("UseDevelopmentStorage=true")>
        Public ReadOnly Property AzureStorageConnectionString() As String
            Get
                Return CType(Me("AzureStorageConnectionString"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("telrotro")>
        Public ReadOnly Property AzureContainerName() As String
            Get
                Return CType(Me("AzureContainerName"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("http://127.0.0.1:5081/API")>
        Public ReadOnly Property InventoryApiUrl() As String
            Get
                Return CType(Me("InventoryApiUrl"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("http://127.0.0.1:5082")>
        Public ReadOnly Property SyncLoginUrl() As String
            Get
                Return CType(Me("SyncLoginUrl"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("http://127.0.0.1:5082")>
        Public ReadOnly Property SyncManagementUrl() As String
            Get
                Return CType(Me("SyncManagementUrl"), String)
            End Get
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module MySettingsProperty
        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>
        Friend ReadOnly Property Settings() As Global.TelroTro.My.MySettings
            Get
                Return Global.TelroTro.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
