Option Strict On
Option Explicit On

Namespace My

    ''' <summary>
    ''' The add-in's application settings: the connection strings of the typed datasets' table
    ''' adapters and the address of the Microsoft translator web service.
    ''' </summary>
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()> _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.ConnectionString), _
         Global.System.Configuration.DefaultSettingValueAttribute("Data Source=|DataDirectory|\GlobalTranslations.sdf")> _
        Public ReadOnly Property GlobalTranslationsConnectionString1() As String
            Get
                Return CType(Me("GlobalTranslationsConnectionString1"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.ConnectionString), _
         Global.System.Configuration.DefaultSettingValueAttribute("Data Source=|DataDirectory|\ProjectTemplate.sdf")> _
        Public ReadOnly Property ProjectTemplateConnectionString1() As String
            Get
                Return CType(Me("ProjectTemplateConnectionString1"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl), _
         Global.System.Configuration.DefaultSettingValueAttribute("http://api.microsofttranslator.com/V2/soap.svc")> _
        Public ReadOnly Property MultiLang_com_microsofttranslator_apiv2_SoapService() As String
            Get
                Return CType(Me("MultiLang_com_microsofttranslator_apiv2_SoapService"), String)
            End Get
        End Property

        ''' <summary>
        ''' The online translators' addresses (OAuth token, SOAP service, Google API base), so that
        ''' a run can point them at another server.
        ''' </summary>
        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl), _
         Global.System.Configuration.DefaultSettingValueAttribute("https://datamarket.accesscontrol.windows.net/v2/OAuth2-13")> _
        Public ReadOnly Property MicrosoftTranslatorTokenUri() As String
            Get
                Return CType(Me("MicrosoftTranslatorTokenUri"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl), _
         Global.System.Configuration.DefaultSettingValueAttribute("https://api.microsofttranslator.com/V2/soap.svc")> _
        Public ReadOnly Property MicrosoftTranslatorSoapUri() As String
            Get
                Return CType(Me("MicrosoftTranslatorSoapUri"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl), _
         Global.System.Configuration.DefaultSettingValueAttribute("https://translation.googleapis.com/language/translate/")> _
        Public ReadOnly Property GoogleTranslateBaseUri() As String
            Get
                Return CType(Me("GoogleTranslateBaseUri"), String)
            End Get
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(), _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()> _
    Friend Module MySettingsProperty

        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")> _
        Friend ReadOnly Property Settings() As Global.MultiLang.My.MySettings
            Get
                Return Global.MultiLang.My.MySettings.Default
            End Get
        End Property
    End Module

End Namespace
