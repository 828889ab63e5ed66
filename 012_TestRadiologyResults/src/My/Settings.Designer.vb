Namespace My

    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("https://hub.example/radiology/result/service"),
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl)>
        Public ReadOnly Property TestRadiologyResults_RadiologyResultSubmitService_RadiologyResultService() As String
            Get
                Return CType(Me("TestRadiologyResults_RadiologyResultSubmitService_RadiologyResultService"), String)
            End Get
        End Property
    End Class
End Namespace
