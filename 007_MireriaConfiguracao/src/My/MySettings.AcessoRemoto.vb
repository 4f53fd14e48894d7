Namespace My

    Partial Friend NotInheritable Class MySettings

        ' Address of the remote-access program that 033's Util.AcessoRemoto downloads (the address the
        ' code gave by default); a stand-in (stubs/AcessoRemotoServer) serves it on this machine.
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://downloads.example/downloads/remoto.exe")>  _
        Public Property AcessoRemoto_UrlDownload() As String
            Get
                Return CType(Me("AcessoRemoto_UrlDownload"),String)
            End Get
            Set
                Me("AcessoRemoto_UrlDownload") = value
            End Set
        End Property

    End Class
End Namespace
