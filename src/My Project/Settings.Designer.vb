Namespace My

    ''' <summary>The plug-in's application settings.</summary>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        ''' <summary>The GCF remote access web service used when no other address is given.</summary>
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),
         Global.System.Configuration.DefaultSettingValueAttribute("http://localhost:8080/GCFRemoteAccess.asmx")>
        Public ReadOnly Property GCFConfiguration_GcfSharePointService_GCFRemoteAccess() As String
            Get
                Return CType(Me("GCFConfiguration_GcfSharePointService_GCFRemoteAccess"), String)
            End Get
        End Property
    End Class

End Namespace
