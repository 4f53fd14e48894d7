Namespace My

    Partial Friend NotInheritable Class MySettings

        ' Address of the licence-registration SOAP service (wsRegistro) that 033's
        ' Ativacao.Registro calls; it points at this machine (stubs/LicenseServer).
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://127.0.0.1:8140/wsRegistro.asmx")>  _
        Public Property Registro_UrlWebService() As String
            Get
                Return CType(Me("Registro_UrlWebService"),String)
            End Get
            Set
                Me("Registro_UrlWebService") = value
            End Set
        End Property

        ' Address of the help-message SOAP service (wsMsgAjuda) that MensagensAjuda.Tasks reads
        ' (033's Sessao.MensagemAjudaHelper); it points at this machine (stubs/MensagemAjudaSoap).
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://127.0.0.1:8094/wsMsgAjuda.asmx")>  _
        Public Property MensagemAjuda_UrlWebService() As String
            Get
                Return CType(Me("MensagemAjuda_UrlWebService"),String)
            End Get
            Set
                Me("MensagemAjuda_UrlWebService") = value
            End Set
        End Property

        ' Address of the error-report SOAP service (wsReportarErros' wsUpdateSoap) that 033's
        ' wsReportarErros.ReportarErro calls; it points at this machine (stubs/ReportarErros).
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://127.0.0.1:8147/wsUpdate.asmx")>  _
        Public Property ReportarErros_UrlWebService() As String
            Get
                Return CType(Me("ReportarErros_UrlWebService"),String)
            End Get
            Set
                Me("ReportarErros_UrlWebService") = value
            End Set
        End Property

        ' DSN of the error-tracking service (Sentry) that 033's start hands to SentrySdk.Init;
        ' empty leaves the reporting off.
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Sentry_Dsn() As String
            Get
                Return CType(Me("Sentry_Dsn"),String)
            End Get
            Set
                Me("Sentry_Dsn") = value
            End Set
        End Property

    End Class
End Namespace
