Namespace My

    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase


        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property QueroDelivery_PlaceId() As String
            Get
                Return CType(Me("QueroDelivery_PlaceId"),String)
            End Get
            Set
                Me("QueroDelivery_PlaceId") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property QueroDelivery_Token() As String
            Get
                Return CType(Me("QueroDelivery_Token"),String)
            End Get
            Set
                Me("QueroDelivery_Token") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property QueroDelivery_AmbienteTeste() As Boolean
            Get
                Return CType(Me("QueroDelivery_AmbienteTeste"),Boolean)
            End Get
            Set
                Me("QueroDelivery_AmbienteTeste") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property QueroDelivery_TocarAvisoSonoro() As Boolean
            Get
                Return CType(Me("QueroDelivery_TocarAvisoSonoro"),Boolean)
            End Get
            Set
                Me("QueroDelivery_TocarAvisoSonoro") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property QueroDelivery_ImprimirAoDespachar() As Boolean
            Get
                Return CType(Me("QueroDelivery_ImprimirAoDespachar"),Boolean)
            End Get
            Set
                Me("QueroDelivery_ImprimirAoDespachar") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property QueroDelivery_ImprimirAoAceitar() As Boolean
            Get
                Return CType(Me("QueroDelivery_ImprimirAoAceitar"),Boolean)
            End Get
            Set
                Me("QueroDelivery_ImprimirAoAceitar") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Pix_Ativado() As Boolean
            Get
                Return CType(Me("Pix_Ativado"),Boolean)
            End Get
            Set
                Me("Pix_Ativado") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Pix_SolicitarSenhaExtrato() As Boolean
            Get
                Return CType(Me("Pix_SolicitarSenhaExtrato"),Boolean)
            End Get
            Set
                Me("Pix_SolicitarSenhaExtrato") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Pix_ExibirTelaPagamento() As Boolean
            Get
                Return CType(Me("Pix_ExibirTelaPagamento"),Boolean)
            End Get
            Set
                Me("Pix_ExibirTelaPagamento") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Pix_SolicitarSenhaTransferencia() As Boolean
            Get
                Return CType(Me("Pix_SolicitarSenhaTransferencia"),Boolean)
            End Get
            Set
                Me("Pix_SolicitarSenhaTransferencia") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Pix_SolicitarSenhaTelaEstorno() As Boolean
            Get
                Return CType(Me("Pix_SolicitarSenhaTelaEstorno"),Boolean)
            End Get
            Set
                Me("Pix_SolicitarSenhaTelaEstorno") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Pix_AmbienteTestes() As Boolean
            Get
                Return CType(Me("Pix_AmbienteTestes"),Boolean)
            End Get
            Set
                Me("Pix_AmbienteTestes") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property Pix_ImprimirPagamento() As Boolean
            Get
                Return CType(Me("Pix_ImprimirPagamento"),Boolean)
            End Get
            Set
                Me("Pix_ImprimirPagamento") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property Pix_ImprimirEstorno() As Boolean
            Get
                Return CType(Me("Pix_ImprimirEstorno"),Boolean)
            End Get
            Set
                Me("Pix_ImprimirEstorno") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property Pix_ImprimirTransferencia() As Boolean
            Get
                Return CType(Me("Pix_ImprimirTransferencia"),Boolean)
            End Get
            Set
                Me("Pix_ImprimirTransferencia") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Pix_ClientId() As String
            Get
                Return CType(Me("Pix_ClientId"),String)
            End Get
            Set
                Me("Pix_ClientId") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("DESABILITADO")>  _
        Public Property Pix_PortaPinpad() As String
            Get
                Return CType(Me("Pix_PortaPinpad"),String)
            End Get
            Set
                Me("Pix_PortaPinpad") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Pix_ClientSecret() As String
            Get
                Return CType(Me("Pix_ClientSecret"),String)
            End Get
            Set
                Me("Pix_ClientSecret") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Pix_ContaPrincipalId() As String
            Get
                Return CType(Me("Pix_ContaPrincipalId"),String)
            End Get
            Set
                Me("Pix_ContaPrincipalId") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Pix_ContaPrincipalBankName() As String
            Get
                Return CType(Me("Pix_ContaPrincipalBankName"),String)
            End Get
            Set
                Me("Pix_ContaPrincipalBankName") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Pix_ContaPrincipalInstitutionName() As String
            Get
                Return CType(Me("Pix_ContaPrincipalInstitutionName"),String)
            End Get
            Set
                Me("Pix_ContaPrincipalInstitutionName") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0.60")>  _
        Public Property Pix_ValorMinimo() As Double
            Get
                Return CType(Me("Pix_ValorMinimo"),Double)
            End Get
            Set
                Me("Pix_ValorMinimo") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Pix_ContasBancarias() As String
            Get
                Return CType(Me("Pix_ContasBancarias"),String)
            End Get
            Set
                Me("Pix_ContasBancarias") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property QueroBonus_Ativado() As Boolean
            Get
                Return CType(Me("QueroBonus_Ativado"),Boolean)
            End Get
            Set
                Me("QueroBonus_Ativado") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property QueroBonus_AmbienteTeste() As Boolean
            Get
                Return CType(Me("QueroBonus_AmbienteTeste"),Boolean)
            End Get
            Set
                Me("QueroBonus_AmbienteTeste") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property QueroBonus_ClientId() As String
            Get
                Return CType(Me("QueroBonus_ClientId"),String)
            End Get
            Set
                Me("QueroBonus_ClientId") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property QueroBonus_ClientSecret() As String
            Get
                Return CType(Me("QueroBonus_ClientSecret"),String)
            End Get
            Set
                Me("QueroBonus_ClientSecret") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property QueroBonus_ExibirEmPagamentos() As Boolean
            Get
                Return CType(Me("QueroBonus_ExibirEmPagamentos"),Boolean)
            End Get
            Set
                Me("QueroBonus_ExibirEmPagamentos") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property QueroBonus_TesteRealizado() As Boolean
            Get
                Return CType(Me("QueroBonus_TesteRealizado"),Boolean)
            End Get
            Set
                Me("QueroBonus_TesteRealizado") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Mireria.Configuracao.ProvedorConfiguracao))>  _
        Public Property QueroBonus_DataTesteRealizado() As Date
            Get
                Return CType(Me("QueroBonus_DataTesteRealizado"),Date)
            End Get
            Set
                Me("QueroBonus_DataTesteRealizado") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property QueroBonus_VerificationCodeActive() As Boolean
            Get
                Return CType(Me("QueroBonus_VerificationCodeActive"),Boolean)
            End Get
            Set
                Me("QueroBonus_VerificationCodeActive") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property CupomDescontoVendaMais_Ativado() As Boolean
            Get
                Return CType(Me("CupomDescontoVendaMais_Ativado"),Boolean)
            End Get
            Set
                Me("CupomDescontoVendaMais_Ativado") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property vendamais_company_id() As String
            Get
                Return CType(Me("vendamais_company_id"),String)
            End Get
            Set
                Me("vendamais_company_id") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property CupomDescontoVendaMais_AmbienteTeste() As Boolean
            Get
                Return CType(Me("CupomDescontoVendaMais_AmbienteTeste"),Boolean)
            End Get
            Set
                Me("CupomDescontoVendaMais_AmbienteTeste") = value
            End Set
        End Property

        ' Address of the VendaMais coupon service that 033's VendasMaisUtil calls; it points at
        ' this machine (stubs/VendaMais).
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://127.0.0.1:8152/")>  _
        Public Property CupomDescontoVendaMais_Url() As String
            Get
                Return CType(Me("CupomDescontoVendaMais_Url"),String)
            End Get
            Set
                Me("CupomDescontoVendaMais_Url") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property SoftDelivery_HabilitarIntegracao() As Boolean
            Get
                Return CType(Me("SoftDelivery_HabilitarIntegracao"),Boolean)
            End Get
            Set
                Me("SoftDelivery_HabilitarIntegracao") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property SoftDelivery_AmbienteDeTestes() As Boolean
            Get
                Return CType(Me("SoftDelivery_AmbienteDeTestes"),Boolean)
            End Get
            Set
                Me("SoftDelivery_AmbienteDeTestes") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property SoftDelivery_ClientId() As String
            Get
                Return CType(Me("SoftDelivery_ClientId"),String)
            End Get
            Set
                Me("SoftDelivery_ClientId") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property SoftDelivery_ClientSecret() As String
            Get
                Return CType(Me("SoftDelivery_ClientSecret"),String)
            End Get
            Set
                Me("SoftDelivery_ClientSecret") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property SoftDelivery_AddressGuid() As String
            Get
                Return CType(Me("SoftDelivery_AddressGuid"),String)
            End Get
            Set
                Me("SoftDelivery_AddressGuid") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property SoftDelivery_AddressJson() As String
            Get
                Return CType(Me("SoftDelivery_AddressJson"),String)
            End Get
            Set
                Me("SoftDelivery_AddressJson") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Softconnect_HabilitarIntegracao() As Boolean
            Get
                Return CType(Me("SoftConnect_HabilitarIntegracao"),Boolean)
            End Get
            Set
                Me("SoftConnect_HabilitarIntegracao") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Softconnect_AmbienteDeTestes() As Boolean
            Get
                Return CType(Me("SoftConnect_AmbienteDeTestes"),Boolean)
            End Get
            Set
                Me("SoftConnect_AmbienteDeTestes") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Softconnect_ClientId() As String
            Get
                Return CType(Me("SoftConnect_ClientId"),String)
            End Get
            Set
                Me("SoftConnect_ClientId") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Softconnect_ClientSecret() As String
            Get
                Return CType(Me("SoftConnect_ClientSecret"),String)
            End Get
            Set
                Me("SoftConnect_ClientSecret") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Softconnect_DeviceId() As String
            Get
                Return CType(Me("SoftConnect_DeviceId"),String)
            End Get
            Set
                Me("SoftConnect_DeviceId") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Softconnect_CompanyId() As String
            Get
                Return CType(Me("Softconnect_CompanyId"),String)
            End Get
            Set
                Me("Softconnect_CompanyId") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Softconnect_DeviceLastSincronization() As Global.System.Nullable(Of Date)
            Get
                Return CType(Me("SoftConnect_DeviceLastSincronization"),Global.System.Nullable(Of Date))
            End Get
            Set
                Me("SoftConnect_DeviceLastSincronization") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Softconnect_DeviceNumber() As String
            Get
                Return CType(Me("SoftConnect_DeviceNumber"),String)
            End Get
            Set
                Me("SoftConnect_DeviceNumber") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ConferenciaPreVenda_Ativar() As Boolean
            Get
                Return CType(Me("ConferenciaPreVenda_Ativar"),Boolean)
            End Get
            Set
                Me("ConferenciaPreVenda_Ativar") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ConferenciaPreVenda_ObrigarConferirTodosItens() As Boolean
            Get
                Return CType(Me("ConferenciaPreVenda_ObrigarConferirTodosItens"),Boolean)
            End Get
            Set
                Me("ConferenciaPreVenda_ObrigarConferirTodosItens") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property KDS_Habilitado() As Mireria.Configuracao.Enuns.KDS_TipoHabilitado
            Get
                Return CType(Me("KDS_Habilitado"),Mireria.Configuracao.Enuns.KDS_TipoHabilitado)
            End Get
            Set
                Me("KDS_Habilitado") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("[]")>  _
        Public Property KDS_PainelKDS() As String
            Get
                Return CType(Me("KDS_PainelKDS"),String)
            End Get
            Set
                Me("KDS_PainelKDS") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("30")>  _
        Public Property KDS_SegundosParaAtualizacaoDoPainel() As Integer
            Get
                Return CType(Me("KDS_SegundosParaAtualizacaoDoPainel"),Integer)
            End Get
            Set
                Me("KDS_SegundosParaAtualizacaoDoPainel") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property KDS_AtualizacaoAutomaticaDoPainel() As Boolean
            Get
                Return CType(Me("KDS_AtualizacaoAutomaticaDoPainel"),Boolean)
            End Get
            Set
                Me("KDS_AtualizacaoAutomaticaDoPainel") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("8")>  _
        Public Property KDS_QuantidadeDePedidosPorPagina() As Integer
            Get
                Return CType(Me("KDS_QuantidadeDePedidosPorPagina"),Integer)
            End Get
            Set
                Me("KDS_QuantidadeDePedidosPorPagina") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property KDS_ExibirOrigemPedido() As Boolean
            Get
                Return CType(Me("KDS_ExibirOrigemPedido"),Boolean)
            End Get
            Set
                Me("KDS_ExibirOrigemPedido") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property KDS_ExibirNomeCliente() As Boolean
            Get
                Return CType(Me("KDS_ExibirNomeCliente"),Boolean)
            End Get
            Set
                Me("KDS_ExibirNomeCliente") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property KDS_HabilitarBipeParaNovosPedidos() As Boolean
            Get
                Return CType(Me("KDS_HabilitarBipeParaNovosPedidos"),Boolean)
            End Get
            Set
                Me("KDS_HabilitarBipeParaNovosPedidos") = value
            End Set
        End Property
    End Class
End Namespace
