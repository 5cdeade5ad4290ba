Option Strict On
Option Explicit On

Namespace My

    '兩個 SOAP 用戶端的預設端點;呼叫端會再以登錄檔中的伺服器設定 Url。
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),
         Global.System.Configuration.DefaultSettingValueAttribute("http://203.0.113.55/NVOCI/services/BmsFuncServices")>
        Public ReadOnly Property CylaZa_BmsFuncServices_BmsFuncServicesService() As String
            Get
                Return CType(Me("CylaZa_BmsFuncServices_BmsFuncServicesService"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),
         Global.System.Configuration.DefaultSettingValueAttribute("http://203.0.113.55/NVOCI/services/NvociWebService")>
        Public ReadOnly Property CylaZa_LorradorWebService_LorradorWebServiceService() As String
            Get
                Return CType(Me("CylaZa_LorradorWebService_LorradorWebServiceService"), String)
            End Get
        End Property
    End Class
End Namespace
