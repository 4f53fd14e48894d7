Namespace My

    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Olá, a partir de 1º de novembro será obrigatório o código CSC na Nota Fiscal de"& _ 
            " Consumidor Eletrônica, percebi que você ainda não possui, solicite ao seu conta"& _ 
            "dor. A tela de configuração será aberta para você informar esses dados, caso você"& _ 
            " ainda não tenha essas informações, clique em cancelar.")>  _
        Public Property NFCe_MensagemCSC() As String
            Get
                Return CType(Me("NFCe_MensagemCSC"),String)
            End Get
            Set
                Me("NFCe_MensagemCSC") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property VENDAS_DescricaoEstendidaNoItem() As Boolean
            Get
                Return CType(Me("VENDAS_DescricaoEstendidaNoItem"),Boolean)
            End Get
            Set
                Me("VENDAS_DescricaoEstendidaNoItem") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property VENDAS_UtilizarApenasMensagemECF() As Boolean
            Get
                Return CType(Me("VENDAS_UtilizarApenasMensagemECF"),Boolean)
            End Get
            Set
                Me("VENDAS_UtilizarApenasMensagemECF") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("O CNPJ configurado neste PDV e o CNPJ da empresa do usuário não iguais, isso pode"& _ 
            " causar erros na emissão da NFC-e.")>  _
        Public Property NFCe_MensagemCNPJ() As String
            Get
                Return CType(Me("NFCe_MensagemCNPJ"),String)
            End Get
            Set
                Me("NFCe_MensagemCNPJ") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property MODULOS_TEFAPI() As Boolean
            Get
                Return CType(Me("MODULOS_TEFAPI"),Boolean)
            End Get
            Set
                Me("MODULOS_TEFAPI") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property PM_ForcarCortePagina() As Boolean
            Get
                Return CType(Me("PM_ForcarCortePagina"),Boolean)
            End Get
            Set
                Me("PM_ForcarCortePagina") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("{TipoTratamento=4}")>  _
        Public Property SITEF_Restricoes() As String
            Get
                Return CType(Me("SITEF_Restricoes"),String)
            End Get
            Set
                Me("SITEF_Restricoes") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property TEF_SITEF_GerarLog() As Boolean
            Get
                Return CType(Me("TEF_SITEF_GerarLog"),Boolean)
            End Get
            Set
                Me("TEF_SITEF_GerarLog") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("{VersaoAutomacaoCielo=YOUR_AUTOMATION_ID}")>  _
        Public Property SITEF_ParamAdicionais() As String
            Get
                Return CType(Me("SITEF_ParamAdicionais"),String)
            End Get
            Set
                Me("SITEF_ParamAdicionais") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property VENDAS_PrecoTipoTabela() As Integer
            Get
                Return CType(Me("VENDAS_PrecoTipoTabela"),Integer)
            End Get
            Set
                Me("VENDAS_PrecoTipoTabela") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property VENDAS_SelecionarVendedorComCodigo() As Boolean
            Get
                Return CType(Me("VENDAS_SelecionarVendedorComCodigo"),Boolean)
            End Get
            Set
                Me("VENDAS_SelecionarVendedorComCodigo") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property SITEF_BandeirasPersonalizadas() As String
            Get
                Return CType(Me("SITEF_BandeirasPersonalizadas"),String)
            End Get
            Set
                Me("SITEF_BandeirasPersonalizadas") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property NFCe_SolicitarCpfCnpj() As Boolean
            Get
                Return CType(Me("NFCe_SolicitarCpfCnpj"),Boolean)
            End Get
            Set
                Me("NFCe_SolicitarCpfCnpj") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("500")>  _
        Public Property NFCe_SolicitarCpfCnpjValor() As Decimal
            Get
                Return CType(Me("NFCe_SolicitarCpfCnpjValor"),Decimal)
            End Get
            Set
                Me("NFCe_SolicitarCpfCnpjValor") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("SITEF")>  _
        Public Property TEF_InterativoTipo() As String
            Get
                Return CType(Me("TEF_InterativoTipo"),String)
            End Get
            Set
                Me("TEF_InterativoTipo") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property VENDAS_TeladePesquisaEstatica() As Boolean
            Get
                Return CType(Me("VENDAS_TeladePesquisaEstatica"),Boolean)
            End Get
            Set
                Me("VENDAS_TeladePesquisaEstatica") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property BAR_HabilitarSolicitarFechamento() As Boolean
            Get
                Return CType(Me("BAR_HabilitarSolicitarFechamento"),Boolean)
            End Get
            Set
                Me("BAR_HabilitarSolicitarFechamento") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property MODULOS_FucoesCaixa_BloqueioMesa() As Boolean
            Get
                Return CType(Me("MODULOS_FucoesCaixa_BloqueioMesa"),Boolean)
            End Get
            Set
                Me("MODULOS_FucoesCaixa_BloqueioMesa") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property PGWifi_PastaLog() As String
            Get
                Return CType(Me("PGWifi_PastaLog"),String)
            End Get
            Set
                Me("PGWifi_PastaLog") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("9000")>  _
        Public Property PGWifi_PortaBase() As String
            Get
                Return CType(Me("PGWifi_PortaBase"),String)
            End Get
            Set
                Me("PGWifi_PortaBase") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property PGWifi_QuantidadeTerminais() As String
            Get
                Return CType(Me("PGWifi_QuantidadeTerminais"),String)
            End Get
            Set
                Me("PGWifi_QuantidadeTerminais") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property PGWifi_ImprimirFechamento() As Boolean
            Get
                Return CType(Me("PGWifi_ImprimirFechamento"),Boolean)
            End Get
            Set
                Me("PGWifi_ImprimirFechamento") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property PGWifi_ListaTerminaisAtivos() As String
            Get
                Return CType(Me("PGWifi_ListaTerminaisAtivos"),String)
            End Get
            Set
                Me("PGWifi_ListaTerminaisAtivos") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property BAR_GerenciadorImpressao() As Boolean
            Get
                Return CType(Me("BAR_GerenciadorImpressao"),Boolean)
            End Get
            Set
                Me("BAR_GerenciadorImpressao") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Bar_FiltrarMesaGarcon() As Boolean
            Get
                Return CType(Me("Bar_FiltrarMesaGarcon"),Boolean)
            End Get
            Set
                Me("Bar_FiltrarMesaGarcon") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Bar_ImprimirLogomarcaConferencia() As Boolean
            Get
                Return CType(Me("Bar_ImprimirLogomarcaConferencia"),Boolean)
            End Get
            Set
                Me("Bar_ImprimirLogomarcaConferencia") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property SAT_NumeroCaixa() As String
            Get
                Return CType(Me("SAT_NumeroCaixa"),String)
            End Get
            Set
                Me("SAT_NumeroCaixa") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property SAT_AssinaturaAplicativo() As String
            Get
                Return CType(Me("SAT_AssinaturaAplicativo"),String)
            End Get
            Set
                Me("SAT_AssinaturaAplicativo") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property SAT_CNPJ() As String
            Get
                Return CType(Me("SAT_CNPJ"),String)
            End Get
            Set
                Me("SAT_CNPJ") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property SAT_InscricaoEstadual() As String
            Get
                Return CType(Me("SAT_InscricaoEstadual"),String)
            End Get
            Set
                Me("SAT_InscricaoEstadual") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property SAT_InscricaoMunicipal() As String
            Get
                Return CType(Me("SAT_InscricaoMunicipal"),String)
            End Get
            Set
                Me("SAT_InscricaoMunicipal") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property SAT_Fabricante() As Integer
            Get
                Return CType(Me("SAT_Fabricante"),Integer)
            End Get
            Set
                Me("SAT_Fabricante") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property SAT_Ativado() As Boolean
            Get
                Return CType(Me("SAT_Ativado"),Boolean)
            End Get
            Set
                Me("SAT_Ativado") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property SAT_NumeroUltimaEmissao() As String
            Get
                Return CType(Me("SAT_NumeroUltimaEmissao"),String)
            End Get
            Set
                Me("SAT_NumeroUltimaEmissao") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property SAT_DiretorioSalvamentoArquivos() As String
            Get
                Return CType(Me("SAT_DiretorioSalvamentoArquivos"),String)
            End Get
            Set
                Me("SAT_DiretorioSalvamentoArquivos") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property BAR_SetoresImpressao() As String
            Get
                Return CType(Me("BAR_SetoresImpressao"),String)
            End Get
            Set
                Me("BAR_SetoresImpressao") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property BAR_ExibirSequenciaItem() As Boolean
            Get
                Return CType(Me("BAR_ExibirSequenciaItem"),Boolean)
            End Get
            Set
                Me("BAR_ExibirSequenciaItem") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property SAT_DiretorioSalvamentoArquivosOUTPUT() As String
            Get
                Return CType(Me("SAT_DiretorioSalvamentoArquivosOUTPUT"),String)
            End Get
            Set
                Me("SAT_DiretorioSalvamentoArquivosOUTPUT") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property SAT_DiretorioSalvamentoArquivosINPUT() As String
            Get
                Return CType(Me("SAT_DiretorioSalvamentoArquivosINPUT"),String)
            End Get
            Set
                Me("SAT_DiretorioSalvamentoArquivosINPUT") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property SAT_DesativarIntegrador() As Boolean
            Get
                Return CType(Me("SAT_DesativarIntegrador"),Boolean)
            End Get
            Set
                Me("SAT_DesativarIntegrador") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property VENDAS_QuantidadeViasPresente() As Boolean
            Get
                Return CType(Me("VENDAS_QuantidadeViasPresente"),Boolean)
            End Get
            Set
                Me("VENDAS_QuantidadeViasPresente") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property BAR_SetoresImpressaoJuntar() As Boolean
            Get
                Return CType(Me("BAR_SetoresImpressaoJuntar"),Boolean)
            End Get
            Set
                Me("BAR_SetoresImpressaoJuntar") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property BAR_SetoresExibirCodigo() As Boolean
            Get
                Return CType(Me("BAR_SetoresExibirCodigo"),Boolean)
            End Get
            Set
                Me("BAR_SetoresExibirCodigo") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property BAR_ExibirServicoOpcional() As Boolean
            Get
                Return CType(Me("BAR_ExibirServicoOpcional"),Boolean)
            End Get
            Set
                Me("BAR_ExibirServicoOpcional") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property BAR_ExibirItemCancelado() As Boolean
            Get
                Return CType(Me("BAR_ExibirItemCancelado"),Boolean)
            End Get
            Set
                Me("BAR_ExibirItemCancelado") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property HabilitarFichaConsumo() As Integer
            Get
                Return CType(Me("HabilitarFichaConsumo"),Integer)
            End Get
            Set
                Me("HabilitarFichaConsumo") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property VENDAS_PermissaoVendaFaturada() As Boolean
            Get
                Return CType(Me("VENDAS_PermissaoVendaFaturada"),Boolean)
            End Get
            Set
                Me("VENDAS_PermissaoVendaFaturada") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("500")>  _
        Public Property SAT_SolicitarCpfCnpjValor() As Decimal
            Get
                Return CType(Me("SAT_SolicitarCpfCnpjValor"),Decimal)
            End Get
            Set
                Me("SAT_SolicitarCpfCnpjValor") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property SAT_SolicitarCpfCnpj() As Boolean
            Get
                Return CType(Me("SAT_SolicitarCpfCnpj"),Boolean)
            End Get
            Set
                Me("SAT_SolicitarCpfCnpj") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property MODULOS_SolicitarSenhaGerenciamentoNFCe() As Boolean
            Get
                Return CType(Me("MODULOS_SolicitarSenhaGerenciamentoNFCe"),Boolean)
            End Get
            Set
                Me("MODULOS_SolicitarSenhaGerenciamentoNFCe") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property NFCe_Versao() As Integer
            Get
                Return CType(Me("NFCe_Versao"),Integer)
            End Get
            Set
                Me("NFCe_Versao") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property NFCe_ContingenciaQuantidadeViasImpressao() As Integer
            Get
                Return CType(Me("NFCe_ContingenciaQuantidadeViasImpressao"),Integer)
            End Get
            Set
                Me("NFCe_ContingenciaQuantidadeViasImpressao") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("3072")>  _
        Public Property NFCe_VersaoSSLTLS() As Integer
            Get
                Return CType(Me("NFCe_VersaoSSLTLS"),Integer)
            End Get
            Set
                Me("NFCe_VersaoSSLTLS") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property NFCe_VerificarSerieAberturaSistema() As Boolean
            Get
                Return CType(Me("NFCe_VerificarSerieAberturaSistema"),Boolean)
            End Get
            Set
                Me("NFCe_VerificarSerieAberturaSistema") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property TEF_SITEF_HabilitaRedeTricard() As Boolean
            Get
                Return CType(Me("TEF_SITEF_HabilitaRedeTricard"),Boolean)
            End Get
            Set
                Me("TEF_SITEF_HabilitaRedeTricard") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property TEF_SITEF_IncluiMenuAdministrativo() As Boolean
            Get
                Return CType(Me("TEF_SITEF_IncluiMenuAdministrativo"),Boolean)
            End Get
            Set
                Me("TEF_SITEF_IncluiMenuAdministrativo") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property TEF_SITEF_ColetaDadosProdutoSeparadamente() As Boolean
            Get
                Return CType(Me("TEF_SITEF_ColetaDadosProdutoSeparadamente"),Boolean)
            End Get
            Set
                Me("TEF_SITEF_ColetaDadosProdutoSeparadamente") = value
            End Set
        End Property
    End Class
End Namespace
