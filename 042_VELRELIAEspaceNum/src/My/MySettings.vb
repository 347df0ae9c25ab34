' Paramètres de VELRELIA.EspaceNum : l'adresse du service de l'espace numérique (lue par
' ServiceClient.PaiementService). Le fichier .config de l'application peut la remplacer.
Namespace My

    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),
         Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("http://localhost/ws/PaiementService.svc")>
        Public ReadOnly Property EspaceNumClient_localhost_PaiementService() As String
            Get
                Return CType(Me("EspaceNumClient_localhost_PaiementService"), String)
            End Get
        End Property

    End Class
End Namespace
