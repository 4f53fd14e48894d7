Namespace My

    Partial Friend NotInheritable Class MySettings

        ' Base address of the QuadeRix API (037) for 033's delivery manager; empty keeps the
        ' client's own addresses, a stand-in's (stubs/QuadeRixServer) points it at this machine.
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property QuadeRix_UrlApi() As String
            Get
                Return CType(Me("QuadeRix_UrlApi"),String)
            End Get
            Set
                Me("QuadeRix_UrlApi") = value
            End Set
        End Property

    End Class
End Namespace
