Namespace My

    ''' <summary>The addresses of the cost services; both point at this machine.</summary>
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
         Global.System.Configuration.DefaultSettingValueAttribute("http://localhost:8731/cost/Service.asmx")>
        Public ReadOnly Property SEInt_com_branevik_cost_Service() As String
            Get
                Return CType(Me("SEInt_com_branevik_cost_Service"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),
         Global.System.Configuration.DefaultSettingValueAttribute("http://localhost:8731/MarshallAndSwift/V1/Service.asmx")>
        Public ReadOnly Property SEInt_WebService_Service() As String
            Get
                Return CType(Me("SEInt_WebService_Service"), String)
            End Get
        End Property

    End Class

End Namespace
