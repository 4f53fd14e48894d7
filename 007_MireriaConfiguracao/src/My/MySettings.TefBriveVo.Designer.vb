Option Strict On
Option Explicit On


Namespace My
    
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property TEF_SITEF_VendaValorDiferenteHabilitada() As Boolean
            Get
                Return CType(Me("TEF_SITEF_VendaValorDiferenteHabilitada"),Boolean)
            End Get
            Set
                Me("TEF_SITEF_VendaValorDiferenteHabilitada") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("3323;3746;3047;29;60;61;62;63;64;3800;3801;3802;3803;3804;3805;3806;3807;380"& _ 
            "8;3809;3810;3811;3020")>  _
        Public Property TEF_SITEF_TransacoesAdicionaisHabilitadas() As String
            Get
                Return CType(Me("TEF_SITEF_TransacoesAdicionaisHabilitadas"),String)
            End Get
            Set
                Me("TEF_SITEF_TransacoesAdicionaisHabilitadas") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property TEF_SITEF_HabilitarTricard() As Boolean
            Get
                Return CType(Me("TEF_SITEF_HabilitarTricard"),Boolean)
            End Get
            Set
                Me("TEF_SITEF_HabilitarTricard") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property TEF_SITEF_HabilitarVendaDigitada() As Boolean
            Get
                Return CType(Me("TEF_SITEF_HabilitarVendaDigitada"),Boolean)
            End Get
            Set
                Me("TEF_SITEF_HabilitarVendaDigitada") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property TEF_SITEF_HabilitarRecarga() As Boolean
            Get
                Return CType(Me("TEF_SITEF_HabilitarRecarga"),Boolean)
            End Get
            Set
                Me("TEF_SITEF_HabilitarRecarga") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property TEF_SITEF_HabilitarCartaoCombustivel() As Boolean
            Get
                Return CType(Me("TEF_SITEF_HabilitarCartaoCombustivel"),Boolean)
            End Get
            Set
                Me("TEF_SITEF_HabilitarCartaoCombustivel") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property TEF_HabilitarPix() As Boolean
            Get
                Return CType(Me("TEF_HabilitarPix"),Boolean)
            End Get
            Set
                Me("TEF_HabilitarPix") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property NFCe_AtivarNeverstop() As Boolean
            Get
                Return CType(Me("NFCe_AtivarNeverstop"),Boolean)
            End Get
            Set
                Me("NFCe_AtivarNeverstop") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("5")>  _
        Public Property BAR_GerenciadorImpressaoIntervalo() As Integer
            Get
                Return CType(Me("BAR_GerenciadorImpressaoIntervalo"),Integer)
            End Get
            Set
                Me("BAR_GerenciadorImpressaoIntervalo") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property TEF_PaygoPdc() As String
            Get
                Return CType(Me("TEF_PaygoPdc"),String)
            End Get
            Set
                Me("TEF_PaygoPdc") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property TEF_PaygoIpDestino() As String
            Get
                Return CType(Me("TEF_PaygoIpDestino"),String)
            End Get
            Set
                Me("TEF_PaygoIpDestino") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property TEF_HABILITAR() As Boolean
            Get
                Return CType(Me("TEF_HABILITAR"),Boolean)
            End Get
            Set
                Me("TEF_HABILITAR") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property PGWifi_TipoDispositivo() As Integer
            Get
                Return CType(Me("PGWifi_TipoDispositivo"),Integer)
            End Get
            Set
                Me("PGWifi_TipoDispositivo") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property PGWifi_CapacidadesDaAutomacao() As Integer
            Get
                Return CType(Me("PGWifi_CapacidadesDaAutomacao"),Integer)
            End Get
            Set
                Me("PGWifi_CapacidadesDaAutomacao") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Registro_VersaoSqlServer() As String
            Get
                Return CType(Me("Registro_VersaoSqlServer"),String)
            End Get
            Set
                Me("Registro_VersaoSqlServer") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property NFCe_UploadXml() As Boolean
            Get
                Return CType(Me("NFCe_UploadXml"),Boolean)
            End Get
            Set
                Me("NFCe_UploadXml") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property NFCe_UploadXMLPeriodo() As String
            Get
                Return CType(Me("NFCe_UploadXMLPeriodo"),String)
            End Get
            Set
                Me("NFCe_UploadXMLPeriodo") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property NFCe_DanfeReduzido() As Boolean
            Get
                Return CType(Me("NFCe_DanfeReduzido"),Boolean)
            End Get
            Set
                Me("NFCe_DanfeReduzido") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property VENDAS_AgruparFormasPagamento() As Boolean
            Get
                Return CType(Me("VENDAS_AgruparFormasPagamento"),Boolean)
            End Get
            Set
                Me("VENDAS_AgruparFormasPagamento") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property VENDAS_Tabela_Preco_Item() As Boolean
            Get
                Return CType(Me("VENDAS_Tabela_Preco_Item"),Boolean)
            End Get
            Set
                Me("VENDAS_Tabela_Preco_Item") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property MODULOS_HabilitarCacheAccess() As Boolean
            Get
                Return CType(Me("MODULOS_HabilitarCacheAccess"),Boolean)
            End Get
            Set
                Me("MODULOS_HabilitarCacheAccess") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property MODULOS_QuantidadeTentativasMigracao() As Integer
            Get
                Return CType(Me("MODULOS_QuantidadeTentativasMigracao"),Integer)
            End Get
            Set
                Me("MODULOS_QuantidadeTentativasMigracao") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property MODULOS_MigracaoEmErro() As Boolean
            Get
                Return CType(Me("MODULOS_MigracaoEmErro"),Boolean)
            End Get
            Set
                Me("MODULOS_MigracaoEmErro") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property BRIVEVO_Config() As String
            Get
                Return CType(Me("BRIVEVO_Config"),String)
            End Get
            Set
                Me("BRIVEVO_Config") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property VENDAS_PesquisaRapida() As Boolean
            Get
                Return CType(Me("VENDAS_PesquisaRapida"),Boolean)
            End Get
            Set
                Me("VENDAS_PesquisaRapida") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1433")>  _
        Public Property SERVIDOR_PORTA() As String
            Get
                Return CType(Me("SERVIDOR_PORTA"),String)
            End Get
            Set
                Me("SERVIDOR_PORTA") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property BRIVEVO_MercadoriasTimeStamp() As String
            Get
                Return CType(Me("BRIVEVO_MercadoriasTimeStamp"),String)
            End Get
            Set
                Me("BRIVEVO_MercadoriasTimeStamp") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property BRIVEVO_ClientesTimeStamp() As String
            Get
                Return CType(Me("BRIVEVO_ClientesTimeStamp"),String)
            End Get
            Set
                Me("BRIVEVO_ClientesTimeStamp") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property BRIVEVO_FuncionariosTimeStamp() As String
            Get
                Return CType(Me("BRIVEVO_FuncionariosTimeStamp"),String)
            End Get
            Set
                Me("BRIVEVO_FuncionariosTimeStamp") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property NFCe_MFE_CE_Ativada() As Boolean
            Get
                Return CType(Me("NFCe_MFE_CE_Ativada"),Boolean)
            End Get
            Set
                Me("NFCe_MFE_CE_Ativada") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property MODULOS_IntervaloSincronizacaoEstoque() As Integer
            Get
                Return CType(Me("MODULOS_IntervaloSincronizacaoEstoque"),Integer)
            End Get
            Set
                Me("MODULOS_IntervaloSincronizacaoEstoque") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("5")>  _
        Public Property MODULOS_IntervaloSincronizacaoPedidosLog() As Integer
            Get
                Return CType(Me("MODULOS_IntervaloSincronizacaoPedidosLog"),Integer)
            End Get
            Set
                Me("MODULOS_IntervaloSincronizacaoPedidosLog") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0800 000 0000")>  _
        Public Property TelefoneContatoAlrarel() As String
            Get
                Return CType(Me("TelefoneContatoAlrarel"),String)
            End Get
            Set
                Me("TelefoneContatoAlrarel") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("EMPRESA EXEMPLO - 0800 000 0000")>  _
        Public Property MensagemPromocional() As String
            Get
                Return CType(Me("MensagemPromocional"),String)
            End Get
            Set
                Me("MensagemPromocional") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property MODULOS_CaixaParcialImprimir() As Boolean
            Get
                Return CType(Me("MODULOS_CaixaParcialImprimir"),Boolean)
            End Get
            Set
                Me("MODULOS_CaixaParcialImprimir") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property MODULOS_CaixaParcialSenhaSupervisor() As Boolean
            Get
                Return CType(Me("MODULOS_CaixaParcialSenhaSupervisor"),Boolean)
            End Get
            Set
                Me("MODULOS_CaixaParcialSenhaSupervisor") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property MODULOS_LimiteCreditoSolicitarSupervisor() As Boolean
            Get
                Return CType(Me("MODULOS_LimiteCreditoSolicitarSupervisor"),Boolean)
            End Get
            Set
                Me("MODULOS_LimiteCreditoSolicitarSupervisor") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property SELFHOST_Config() As String
            Get
                Return CType(Me("SELFHOST_Config"),String)
            End Get
            Set
                Me("SELFHOST_Config") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property MODULOS_SolicitarSupervisorSangriaSuprimento() As Boolean
            Get
                Return CType(Me("MODULOS_SolicitarSupervisorSangriaSuprimento"),Boolean)
            End Get
            Set
                Me("MODULOS_SolicitarSupervisorSangriaSuprimento") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property MODULOS_AtivarAlertaSangria() As Boolean
            Get
                Return CType(Me("MODULOS_AtivarAlertaSangria"),Boolean)
            End Get
            Set
                Me("MODULOS_AtivarAlertaSangria") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property MODULOS_ValorAlertaSangria() As Double
            Get
                Return CType(Me("MODULOS_ValorAlertaSangria"),Double)
            End Get
            Set
                Me("MODULOS_ValorAlertaSangria") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property NFCe_Imprimir_Bobina_58mm() As Boolean
            Get
                Return CType(Me("NFCe_Imprimir_Bobina_58mm"),Boolean)
            End Get
            Set
                Me("NFCe_Imprimir_Bobina_58mm") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("3")>  _
        Public Property Impressoes_ComprovanteVendaTipoGeracao() As Integer
            Get
                Return CType(Me("Impressoes_ComprovanteVendaTipoGeracao"),Integer)
            End Get
            Set
                Me("Impressoes_ComprovanteVendaTipoGeracao") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property NFCe_GerarICMSDesonerado() As Boolean
            Get
                Return CType(Me("NFCe_GerarICMSDesonerado"),Boolean)
            End Get
            Set
                Me("NFCe_GerarICMSDesonerado") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("30")>  _
        Public Property NFCe_CertificadoDiasParaExpirar() As Integer
            Get
                Return CType(Me("NFCe_CertificadoDiasParaExpirar"),Integer)
            End Get
            Set
                Me("NFCe_CertificadoDiasParaExpirar") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property CNPJ_Autorizados() As String
            Get
                Return CType(Me("CNPJ_Autorizados"),String)
            End Get
            Set
                Me("CNPJ_Autorizados") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property TipoCalculoItem() As Integer
            Get
                Return CType(Me("TipoCalculoItem"),Integer)
            End Get
            Set
                Me("TipoCalculoItem") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property BAR_DeliverySelfhost() As Boolean
            Get
                Return CType(Me("BAR_DeliverySelfhost"),Boolean)
            End Get
            Set
                Me("BAR_DeliverySelfhost") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("10")>  _
        Public Property BAR_DeliveryTamanhoFonte() As Integer
            Get
                Return CType(Me("BAR_DeliveryTamanhoFonte"),Integer)
            End Get
            Set
                Me("BAR_DeliveryTamanhoFonte") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("10")>  _
        Public Property BAR_ConferenciaMesaTamanhoFonte() As Integer
            Get
                Return CType(Me("BAR_ConferenciaMesaTamanhoFonte"),Integer)
            End Get
            Set
                Me("BAR_ConferenciaMesaTamanhoFonte") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("30")>  _
        Public Property BRIVEVO_Timeout() As Integer
            Get
                Return CType(Me("BRIVEVO_Timeout"),Integer)
            End Get
            Set
                Me("BRIVEVO_Timeout") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("5000")>  _
        Public Property BRIVEVO_PerPageProdutos() As Integer
            Get
                Return CType(Me("BRIVEVO_PerPageProdutos"),Integer)
            End Get
            Set
                Me("BRIVEVO_PerPageProdutos") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("5000")>  _
        Public Property BRIVEVO_PerPagePedidos() As Integer
            Get
                Return CType(Me("BRIVEVO_PerPagePedidos"),Integer)
            End Get
            Set
                Me("BRIVEVO_PerPagePedidos") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property BRIVEVO_ApiVendas_V2() As Boolean
            Get
                Return CType(Me("BRIVEVO_ApiVendas_V2"),Boolean)
            End Get
            Set
                Me("BRIVEVO_ApiVendas_V2") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property BRIVEVO_GravarLogs() As Boolean
            Get
                Return CType(Me("BRIVEVO_GravarLogs"),Boolean)
            End Get
            Set
                Me("BRIVEVO_GravarLogs") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property MEI_Ativado() As Boolean
            Get
                Return CType(Me("MEI_Ativado"),Boolean)
            End Get
            Set
                Me("MEI_Ativado") = value
            End Set
        End Property
    End Class
End Namespace
