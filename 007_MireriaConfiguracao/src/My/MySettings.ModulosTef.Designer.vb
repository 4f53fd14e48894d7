Option Strict On
Option Explicit On

Namespace My

    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property TEF_PDV() As String
            Get
                Return CType(Me("TEF_PDV"),String)
            End Get
            Set
                Me("TEF_PDV") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property TEF_Parametros() As String
            Get
                Return CType(Me("TEF_Parametros"),String)
            End Get
            Set
                Me("TEF_Parametros") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property TEF_UsarCriptografia() As Boolean
            Get
                Return CType(Me("TEF_UsarCriptografia"),Boolean)
            End Get
            Set
                Me("TEF_UsarCriptografia") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property TEF_GerarLog() As Boolean
            Get
                Return CType(Me("TEF_GerarLog"),Boolean)
            End Get
            Set
                Me("TEF_GerarLog") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Email_De() As String
            Get
                Return CType(Me("Email_De"),String)
            End Get
            Set
                Me("Email_De") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("12")>  _
        Public Property BAR_ViasTamanhoFonte() As Integer
            Get
                Return CType(Me("BAR_ViasTamanhoFonte"),Integer)
            End Get
            Set
                Me("BAR_ViasTamanhoFonte") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("40")>  _
        Public Property BAR_IntervaloAtualizacaoPainelMesas() As Integer
            Get
                Return CType(Me("BAR_IntervaloAtualizacaoPainelMesas"),Integer)
            End Get
            Set
                Me("BAR_IntervaloAtualizacaoPainelMesas") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property BAR_TipoAutenticacaoGarcom() As Integer
            Get
                Return CType(Me("BAR_TipoAutenticacaoGarcom"),Integer)
            End Get
            Set
                Me("BAR_TipoAutenticacaoGarcom") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property BAR_HabilitarTaNoMenu() As Boolean
            Get
                Return CType(Me("BAR_HabilitarTaNoMenu"),Boolean)
            End Get
            Set
                Me("BAR_HabilitarTaNoMenu") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property BAR_TaNoMenuAceiteAutomatico() As Boolean
            Get
                Return CType(Me("BAR_TaNoMenuAceiteAutomatico"),Boolean)
            End Get
            Set
                Me("BAR_TaNoMenuAceiteAutomatico") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property PMConferencia_DLL_Fabricante() As Integer
            Get
                Return CType(Me("PMConferencia_DLL_Fabricante"),Integer)
            End Get
            Set
                Me("PMConferencia_DLL_Fabricante") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property PMConferencia_DLL_Modelo() As String
            Get
                Return CType(Me("PMConferencia_DLL_Modelo"),String)
            End Get
            Set
                Me("PMConferencia_DLL_Modelo") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property PMConferencia_Porta() As String
            Get
                Return CType(Me("PMConferencia_Porta"),String)
            End Get
            Set
                Me("PMConferencia_Porta") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property PMConferencia_TipoImpressao() As Integer
            Get
                Return CType(Me("PMConferencia_TipoImpressao"),Integer)
            End Get
            Set
                Me("PMConferencia_TipoImpressao") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property PMConferencia_Velocidade() As String
            Get
                Return CType(Me("PMConferencia_Velocidade"),String)
            End Get
            Set
                Me("PMConferencia_Velocidade") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Conferencia_Impressora() As String
            Get
                Return CType(Me("Conferencia_Impressora"),String)
            End Get
            Set
                Me("Conferencia_Impressora") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property BAR_ViaCancelamentoItem() As Boolean
            Get
                Return CType(Me("BAR_ViaCancelamentoItem"),Boolean)
            End Get
            Set
                Me("BAR_ViaCancelamentoItem") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property DELIVERY_SolicitarSenhaCancelamento() As Boolean
            Get
                Return CType(Me("DELIVERY_SolicitarSenhaCancelamento"),Boolean)
            End Get
            Set
                Me("DELIVERY_SolicitarSenhaCancelamento") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property DELIVERY_AceiteAutomaticoPedidos() As Boolean
            Get
                Return CType(Me("DELIVERY_AceiteAutomaticoPedidos"),Boolean)
            End Get
            Set
                Me("DELIVERY_AceiteAutomaticoPedidos") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property PM_Logo() As String
            Get
                Return CType(Me("PM_Logo"),String)
            End Get
            Set
                Me("PM_Logo") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property PM_ImprimirCabecalho() As Boolean
            Get
                Return CType(Me("PM_ImprimirCabecalho"),Boolean)
            End Get
            Set
                Me("PM_ImprimirCabecalho") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property TEF_NovaTela() As Boolean
            Get
                Return CType(Me("TEF_NovaTela"),Boolean)
            End Get
            Set
                Me("TEF_NovaTela") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property MODULOS_TrocaImprimirComprovante() As Boolean
            Get
                Return CType(Me("MODULOS_TrocaImprimirComprovante"),Boolean)
            End Get
            Set
                Me("MODULOS_TrocaImprimirComprovante") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property MODULOS_CatracaEletronica_CaminhoXML() As String
            Get
                Return CType(Me("MODULOS_CatracaEletronica_CaminhoXML"),String)
            End Get
            Set
                Me("MODULOS_CatracaEletronica_CaminhoXML") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property TEF_CredenciadoraNome() As String
            Get
                Return CType(Me("TEF_CredenciadoraNome"),String)
            End Get
            Set
                Me("TEF_CredenciadoraNome") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property TEF_CredenciadoraCNPJ() As String
            Get
                Return CType(Me("TEF_CredenciadoraCNPJ"),String)
            End Get
            Set
                Me("TEF_CredenciadoraCNPJ") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property POS_CredenciadoraNome() As String
            Get
                Return CType(Me("POS_CredenciadoraNome"),String)
            End Get
            Set
                Me("POS_CredenciadoraNome") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property POS_CredenciadoraCNPJ() As String
            Get
                Return CType(Me("POS_CredenciadoraCNPJ"),String)
            End Get
            Set
                Me("POS_CredenciadoraCNPJ") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property MODULOS_TouchScreen() As Boolean
            Get
                Return CType(Me("MODULOS_TouchScreen"),Boolean)
            End Get
            Set
                Me("MODULOS_TouchScreen") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property PAF_ReducoesRestantes() As Integer
            Get
                Return CType(Me("PAF_ReducoesRestantes"),Integer)
            End Get
            Set
                Me("PAF_ReducoesRestantes") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property SAT_CodigoAtivacao() As String
            Get
                Return CType(Me("SAT_CodigoAtivacao"),String)
            End Get
            Set
                Me("SAT_CodigoAtivacao") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property MODULOS_QuantidadeViasComprovantes() As Integer
            Get
                Return CType(Me("MODULOS_QuantidadeViasComprovantes"),Integer)
            End Get
            Set
                Me("MODULOS_QuantidadeViasComprovantes") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property VENDAS_ValorEspecieAcumulado() As Decimal
            Get
                Return CType(Me("VENDAS_ValorEspecieAcumulado"),Decimal)
            End Get
            Set
                Me("VENDAS_ValorEspecieAcumulado") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property VENDAS_IniciarAutomaticamenteDetectarItem() As Boolean
            Get
                Return CType(Me("VENDAS_IniciarAutomaticamenteDetectarItem"),Boolean)
            End Get
            Set
                Me("VENDAS_IniciarAutomaticamenteDetectarItem") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property Vendas_PesquisaAutoCompletar() As Boolean
            Get
                Return CType(Me("Vendas_PesquisaAutoCompletar"),Boolean)
            End Get
            Set
                Me("Vendas_PesquisaAutoCompletar") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("VENDA DIRETA")>  _
        Public Property Vendas_AbrirAposFinalizar() As String
            Get
                Return CType(Me("Vendas_AbrirAposFinalizar"),String)
            End Get
            Set
                Me("Vendas_AbrirAposFinalizar") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property SAT_NumeroSerie() As String
            Get
                Return CType(Me("SAT_NumeroSerie"),String)
            End Get
            Set
                Me("SAT_NumeroSerie") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property MODULOS_CatracaEletronica_Modelo() As Integer
            Get
                Return CType(Me("MODULOS_CatracaEletronica_Modelo"),Integer)
            End Get
            Set
                Me("MODULOS_CatracaEletronica_Modelo") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property MODULOS_CatracaEletronica() As Boolean
            Get
                Return CType(Me("MODULOS_CatracaEletronica"),Boolean)
            End Get
            Set
                Me("MODULOS_CatracaEletronica") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property MODULOS_CatracaLiberarAoCancelarMesa() As Boolean
            Get
                Return CType(Me("MODULOS_CatracaLiberarAoCancelarMesa"),Boolean)
            End Get
            Set
                Me("MODULOS_CatracaLiberarAoCancelarMesa") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Modulos_CatracaEletronicaPrefixo() As String
            Get
                Return CType(Me("Modulos_CatracaEletronicaPrefixo"),String)
            End Get
            Set
                Me("Modulos_CatracaEletronicaPrefixo") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property Modulos_CatracaComandaQuantidadeDigitos() As Integer
            Get
                Return CType(Me("Modulos_CatracaComandaQuantidadeDigitos"),Integer)
            End Get
            Set
                Me("Modulos_CatracaComandaQuantidadeDigitos") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("release")>  _
        Public Property AutoUpdate_Ambiente() As String
            Get
                Return CType(Me("AutoUpdate_Ambiente"),String)
            End Get
            Set
                Me("AutoUpdate_Ambiente") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property NCM_QtdConversoes() As Integer
            Get
                Return CType(Me("NCM_QtdConversoes"),Integer)
            End Get
            Set
                Me("NCM_QtdConversoes") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property CEST_QtdConversoes() As String
            Get
                Return CType(Me("CEST_QtdConversoes"),String)
            End Get
            Set
                Me("CEST_QtdConversoes") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property MODULOS_SMSFechamentoCaixa() As Boolean
            Get
                Return CType(Me("MODULOS_SMSFechamentoCaixa"),Boolean)
            End Get
            Set
                Me("MODULOS_SMSFechamentoCaixa") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property MODULOS_SMSUsuario() As String
            Get
                Return CType(Me("MODULOS_SMSUsuario"),String)
            End Get
            Set
                Me("MODULOS_SMSUsuario") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property MODULOS_SMSCredencial() As String
            Get
                Return CType(Me("MODULOS_SMSCredencial"),String)
            End Get
            Set
                Me("MODULOS_SMSCredencial") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property MODULOS_ImprimirGrupoFamilias() As Boolean
            Get
                Return CType(Me("MODULOS_ImprimirGrupoFamilias"),Boolean)
            End Get
            Set
                Me("MODULOS_ImprimirGrupoFamilias") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property BAR_BloquearEstoque() As Boolean
            Get
                Return CType(Me("BAR_BloquearEstoque"),Boolean)
            End Get
            Set
                Me("BAR_BloquearEstoque") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property MODULOS_RecebimentoObrigarValorCorrigido() As Boolean
            Get
                Return CType(Me("MODULOS_RecebimentoObrigarValorCorrigido"),Boolean)
            End Get
            Set
                Me("MODULOS_RecebimentoObrigarValorCorrigido") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property NFCe_TestarConexaoInternet() As Boolean
            Get
                Return CType(Me("NFCe_TestarConexaoInternet"),Boolean)
            End Get
            Set
                Me("NFCe_TestarConexaoInternet") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property HabilitarApiNFCe() As Boolean
            Get
                Return CType(Me("HabilitarApiNFCe"),Boolean)
            End Get
            Set
                Me("HabilitarApiNFCe") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property BAR_ComandaEletronicaBloquearContaParcial() As Boolean
            Get
                Return CType(Me("BAR_ComandaEletronicaBloquearContaParcial"),Boolean)
            End Get
            Set
                Me("BAR_ComandaEletronicaBloquearContaParcial") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property NFCe_DanfeSimplificado() As Boolean
            Get
                Return CType(Me("NFCe_DanfeSimplificado"),Boolean)
            End Get
            Set
                Me("NFCe_DanfeSimplificado") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property VersaoBancoRetaguarda() As Integer
            Get
                Return CType(Me("VersaoBancoRetaguarda"),Integer)
            End Get
            Set
                Me("VersaoBancoRetaguarda") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property VersaoMemoriaFiscal() As Integer
            Get
                Return CType(Me("VersaoMemoriaFiscal"),Integer)
            End Get
            Set
                Me("VersaoMemoriaFiscal") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property MODULOS_Destacar_DescontoAcrecimo_Prevenda() As Boolean
            Get
                Return CType(Me("MODULOS_Destacar_DescontoAcrecimo_Prevenda"),Boolean)
            End Get
            Set
                Me("MODULOS_Destacar_DescontoAcrecimo_Prevenda") = value
            End Set
        End Property
    End Class
End Namespace
