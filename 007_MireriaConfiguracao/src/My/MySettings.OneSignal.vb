Namespace My

    Partial Friend NotInheritable Class MySettings

        ' Base address of the push-notification REST service (onesignal.com's v1 API) that 033's
        ' OneSignalController calls; a stand-in (stubs/OneSignal) serves it on this machine.
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://onesignal.com/api/v1")>  _
        Public Property OneSignal_UrlApi() As String
            Get
                Return CType(Me("OneSignal_UrlApi"),String)
            End Get
            Set
                Me("OneSignal_UrlApi") = value
            End Set
        End Property

    End Class
End Namespace
