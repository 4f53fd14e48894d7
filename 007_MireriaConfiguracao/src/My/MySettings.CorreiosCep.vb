Namespace My

    Partial Friend NotInheritable Class MySettings

        ' Address of the postal-code lookup SOAP service (wsCorreios) that 033's
        ' Utils.CEP calls; it points at this machine (stubs/CorreiosCep).
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://127.0.0.1:8161/wsCorreios.asmx")>  _
        Public Property CorreiosCep_UrlWebService() As String
            Get
                Return CType(Me("CorreiosCep_UrlWebService"),String)
            End Get
            Set
                Me("CorreiosCep_UrlWebService") = value
            End Set
        End Property

    End Class
End Namespace
