Namespace My
    ' The Licensor part's application settings; the program's .exe.config may override them.
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        ''' <summary>
        ''' Synchronized wraps the single shared instance, so calls from several threads do not
        ''' overlap.
        ''' </summary>
        Public Shared ReadOnly Property [Default]() As MySettings = CType(Synchronized(New MySettings()), MySettings)

        ''' <summary>
        ''' The value is application-scoped and read-only through this property, but it can still be
        ''' set at run time through the indexer, as the wizard tests do.
        ''' </summary>
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),
         Global.System.Configuration.DefaultSettingValueAttribute("http://www2.garvavio.com/LicenseIssuer.asmx")>
        Public ReadOnly Property Licensor_com_garvavio_www2_LicenseIssuer() As String
            Get
                ' This returns whatever the indexer currently holds: the config value, the
                ' default, or a value set at run time.
                Return CType(Me("Licensor_com_garvavio_www2_LicenseIssuer"), String)
            End Get
        End Property
    End Class
End Namespace
