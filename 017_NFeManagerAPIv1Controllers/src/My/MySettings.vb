Namespace My

    ''' <summary>
    ''' Configurações do 017 (seção NFeManager.API.v1.Controllers.My.MySettings do .config).
    ''' SefazUrlBase vazia mantém os endereços da SEFAZ; preenchida (ex.: http://127.0.0.1:8080)
    ''' troca esquema, host e porta de todos os clientes SOAP, mantendo o caminho do serviço.
    ''' </summary>
    Public NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Public Shared ReadOnly Property [Default] As MySettings = CType(Synchronized(New MySettings()), MySettings)

        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("")>
        Public Property SefazUrlBase As String
            Get
                Return CType(Me("SefazUrlBase"), String)
            End Get
            Set(value As String)
                Me("SefazUrlBase") = value
            End Set
        End Property
    End Class

    Friend Module MySettingsProperty
        Friend ReadOnly Property Settings As MySettings
            Get
                Return MySettings.Default
            End Get
        End Property
    End Module

End Namespace
