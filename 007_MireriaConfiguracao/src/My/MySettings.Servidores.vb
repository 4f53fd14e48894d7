Namespace My

    Partial Friend NotInheritable Class MySettings

        ' The outside servers' addresses (MireriaConfig.Servidores.vb); empty keeps the client's own.

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property IFOOD_UrlApi() As String
            Get
                Return CType(Me("IFOOD_UrlApi"),String)
            End Get
            Set
                Me("IFOOD_UrlApi") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property AiqFome_UrlApi() As String
            Get
                Return CType(Me("AiqFome_UrlApi"),String)
            End Get
            Set
                Me("AiqFome_UrlApi") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property NorteNex_UrlApi() As String
            Get
                Return CType(Me("NorteNex_UrlApi"),String)
            End Get
            Set
                Me("NorteNex_UrlApi") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Pedeai_UrlApi() As String
            Get
                Return CType(Me("Pedeai_UrlApi"),String)
            End Get
            Set
                Me("Pedeai_UrlApi") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property UberEats_UrlApi() As String
            Get
                Return CType(Me("UberEats_UrlApi"),String)
            End Get
            Set
                Me("UberEats_UrlApi") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property UberEats_UrlLogin() As String
            Get
                Return CType(Me("UberEats_UrlLogin"),String)
            End Get
            Set
                Me("UberEats_UrlLogin") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property UberEats_UrlGooglePlace() As String
            Get
                Return CType(Me("UberEats_UrlGooglePlace"),String)
            End Get
            Set
                Me("UberEats_UrlGooglePlace") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property NFCe_UrlSefazTeste() As String
            Get
                Return CType(Me("NFCe_UrlSefazTeste"),String)
            End Get
            Set
                Me("NFCe_UrlSefazTeste") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property NFCe_UrlConsultaUrlNfce() As String
            Get
                Return CType(Me("NFCe_UrlConsultaUrlNfce"),String)
            End Get
            Set
                Me("NFCe_UrlConsultaUrlNfce") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property XmlBackup_UrlApi() As String
            Get
                Return CType(Me("XmlBackup_UrlApi"),String)
            End Get
            Set
                Me("XmlBackup_UrlApi") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property BRIVEVO_UrlMonitor() As String
            Get
                Return CType(Me("BRIVEVO_UrlMonitor"),String)
            End Get
            Set
                Me("BRIVEVO_UrlMonitor") = value
            End Set
        End Property

    End Class
End Namespace
