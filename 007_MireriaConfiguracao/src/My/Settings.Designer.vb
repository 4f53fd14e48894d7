Option Strict On
Option Explicit On


Namespace My

    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Outros_UltimoIdOneSignal() As String
            Get
                Return CType(Me("Outros_UltimoIdOneSignal"),String)
            End Get
            Set
                Me("Outros_UltimoIdOneSignal") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Outros_UltimoIdLidoOneSignal() As String
            Get
                Return CType(Me("Outros_UltimoIdLidoOneSignal"),String)
            End Get
            Set
                Me("Outros_UltimoIdLidoOneSignal") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Outros_MsgLidaOneSignal() As Boolean
            Get
                Return CType(Me("Outros_MsgLidaOneSignal"),Boolean)
            End Get
            Set
                Me("Outros_MsgLidaOneSignal") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Outros_MsgLidaSangria() As Boolean
            Get
                Return CType(Me("Outros_MsgLidaSangria"),Boolean)
            End Get
            Set
                Me("Outros_MsgLidaSangria") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property MODULOS_SolicitarSenhaFechamentoCaixa() As Boolean
            Get
                Return CType(Me("MODULOS_SolicitarSenhaFechamentoCaixa"),Boolean)
            End Get
            Set
                Me("MODULOS_SolicitarSenhaFechamentoCaixa") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property EmailContabilidade() As String
            Get
                Return CType(Me("EmailContabilidade"),String)
            End Get
            Set
                Me("EmailContabilidade") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property NT2020006_Ativada() As Boolean
            Get
                Return CType(Me("NT2020006_Ativada"),Boolean)
            End Get
            Set
                Me("NT2020006_Ativada") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property MODULOS_Gerar_Numero_Chamada() As Boolean
            Get
                Return CType(Me("MODULOS_Gerar_Numero_Chamada"),Boolean)
            End Get
            Set
                Me("MODULOS_Gerar_Numero_Chamada") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property Promocoes_IntervaloSincronizacao() As Integer
            Get
                Return CType(Me("Promocoes_IntervaloSincronizacao"),Integer)
            End Get
            Set
                Me("Promocoes_IntervaloSincronizacao") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao))>  _
        Public Property Promocoes_DataHoraUltimaAtualizacao() As Date
            Get
                Return CType(Me("Promocoes_DataHoraUltimaAtualizacao"),Date)
            End Get
            Set
                Me("Promocoes_DataHoraUltimaAtualizacao") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao))>  _
        Public Property Mireria_MercadoriaDataHoraUltimaAtualizacao() As Date
            Get
                Return CType(Me("Mireria_MercadoriaDataHoraUltimaAtualizacao"),Date)
            End Get
            Set
                Me("Mireria_MercadoriaDataHoraUltimaAtualizacao") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao))>  _
        Public Property PreVendaNumero() As Integer
            Get
                Return CType(Me("PreVendaNumero"),Integer)
            End Get
            Set
                Me("PreVendaNumero") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property VendaRecuperar_UltimoNumeroPreVenda() As Integer
            Get
                Return CType(Me("VendaRecuperar_UltimoNumeroPreVenda"),Integer)
            End Get
            Set
                Me("VendaRecuperar_UltimoNumeroPreVenda") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property DesejaInformarCPF() As Boolean
            Get
                Return CType(Me("DesejaInformarCPF"),Boolean)
            End Get
            Set
                Me("DesejaInformarCPF") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property ExibirItemCancelado_Delivery() As Boolean
            Get
                Return CType(Me("ExibirItemCancelado_Delivery"),Boolean)
            End Get
            Set
                Me("ExibirItemCancelado_Delivery") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property TipoNumero_Chamada() As Global.Mireria.Configuracao.Enuns.TipoNumeroChamada
            Get
                Return CType(Me("TipoNumero_Chamada"),Global.Mireria.Configuracao.Enuns.TipoNumeroChamada)
            End Get
            Set
                Me("TipoNumero_Chamada") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Auditoria_Habilitar() As Boolean
            Get
                Return CType(Me("Auditoria_Habilitar"),Boolean)
            End Get
            Set
                Me("Auditoria_Habilitar") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Auditoria_ImprimirFechamentoCaixa() As Boolean
            Get
                Return CType(Me("Auditoria_ImprimirFechamentoCaixa"),Boolean)
            End Get
            Set
                Me("Auditoria_ImprimirFechamentoCaixa") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("60")>  _
        Public Property Auditoria_IntervaloVerificarNovamenteEmSegundos() As Integer
            Get
                Return CType(Me("Auditoria_IntervaloVerificarNovamenteEmSegundos"),Integer)
            End Get
            Set
                Me("Auditoria_IntervaloVerificarNovamenteEmSegundos") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("7")>  _
        Public Property Auditoria_DiasParaDeletarAntigas() As Integer
            Get
                Return CType(Me("Auditoria_DiasParaDeletarAntigas"),Integer)
            End Get
            Set
                Me("Auditoria_DiasParaDeletarAntigas") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property ExibirItensCombo() As Boolean
            Get
                Return CType(Me("ExibirItensCombo"),Boolean)
            End Get
            Set
                Me("ExibirItensCombo") = value
            End Set
        End Property

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()),MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property AiqFome_AmbienteTeste() As Boolean
            Get
                Return CType(Me("AiqFome_AmbienteTeste"),Boolean)
            End Get
            Set
                Me("AiqFome_AmbienteTeste") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property AiqFome_Ativado() As Boolean
            Get
                Return CType(Me("AiqFome_Ativado"),Boolean)
            End Get
            Set
                Me("AiqFome_Ativado") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property AiqFome_ImprimirAoAceitar() As Boolean
            Get
                Return CType(Me("AiqFome_ImprimirAoAceitar"),Boolean)
            End Get
            Set
                Me("AiqFome_ImprimirAoAceitar") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property AiqFome_ImprimirAoDespachar() As Boolean
            Get
                Return CType(Me("AiqFome_ImprimirAoDespachar"),Boolean)
            End Get
            Set
                Me("AiqFome_ImprimirAoDespachar") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property AiqFome_Password() As String
            Get
                Return CType(Me("AiqFome_Password"),String)
            End Get
            Set
                Me("AiqFome_Password") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property AiqFome_StoreId() As Integer
            Get
                Return CType(Me("AiqFome_StoreId"),Integer)
            End Get
            Set
                Me("AiqFome_StoreId") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property AiqFome_Stores() As String
            Get
                Return CType(Me("AiqFome_Stores"),String)
            End Get
            Set
                Me("AiqFome_Stores") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property AiqFome_TocarAvisoSonoro() As Boolean
            Get
                Return CType(Me("AiqFome_TocarAvisoSonoro"),Boolean)
            End Get
            Set
                Me("AiqFome_TocarAvisoSonoro") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property AiqFome_UserName() As String
            Get
                Return CType(Me("AiqFome_UserName"),String)
            End Get
            Set
                Me("AiqFome_UserName") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property Avancado_IntervaloCache() As Integer
            Get
                Return CType(Me("Avancado_IntervaloCache"),Integer)
            End Get
            Set
                Me("Avancado_IntervaloCache") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property BALANCA_Modelo() As Integer
            Get
                Return CType(Me("BALANCA_Modelo"),Integer)
            End Get
            Set
                Me("BALANCA_Modelo") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property BALANCA_Porta() As String
            Get
                Return CType(Me("BALANCA_Porta"),String)
            End Get
            Set
                Me("BALANCA_Porta") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property IFOOD_ApiVersionCardapio() As String
            Get
                Return CType(Me("IFOOD_ApiVersionCardapio"),String)
            End Get
            Set
                Me("IFOOD_ApiVersionCardapio") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property IFOOD_Ativado() As Boolean
            Get
                Return CType(Me("IFOOD_Ativado"),Boolean)
            End Get
            Set
                Me("IFOOD_Ativado") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property IFOOD_AtivationCode() As String
            Get
                Return CType(Me("IFOOD_AtivationCode"),String)
            End Get
            Set
                Me("IFOOD_AtivationCode") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property IFOOD_AutrizationCodeVerifier() As String
            Get
                Return CType(Me("IFOOD_AutrizationCodeVerifier"),String)
            End Get
            Set
                Me("IFOOD_AutrizationCodeVerifier") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property IFOOD_AvisoSonoro() As Boolean
            Get
                Return CType(Me("IFOOD_AvisoSonoro"),Boolean)
            End Get
            Set
                Me("IFOOD_AvisoSonoro") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property IFOOD_ClientId() As String
            Get
                Return CType(Me("IFOOD_ClientId"),String)
            End Get
            Set
                Me("IFOOD_ClientId") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property IFOOD_ClientSecret() As String
            Get
                Return CType(Me("IFOOD_ClientSecret"),String)
            End Get
            Set
                Me("IFOOD_ClientSecret") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property IFOOD_EditarPedido() As Boolean
            Get
                Return CType(Me("IFOOD_EditarPedido"),Boolean)
            End Get
            Set
                Me("IFOOD_EditarPedido") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property IFOOD_FaturarDeliveryDespachar() As Boolean
            Get
                Return CType(Me("IFOOD_FaturarDeliveryDespachar"),Boolean)
            End Get
            Set
                Me("IFOOD_FaturarDeliveryDespachar") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property IFOOD_Homologacao() As Boolean
            Get
                Return CType(Me("IFOOD_Homologacao"),Boolean)
            End Get
            Set
                Me("IFOOD_Homologacao") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property IFOOD_ImprimirDeliveryAceitar() As Boolean
            Get
                Return CType(Me("IFOOD_ImprimirDeliveryAceitar"),Boolean)
            End Get
            Set
                Me("IFOOD_ImprimirDeliveryAceitar") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property IFOOD_ImprimirDeliveryDespachar() As Boolean
            Get
                Return CType(Me("IFOOD_ImprimirDeliveryDespachar"),Boolean)
            End Get
            Set
                Me("IFOOD_ImprimirDeliveryDespachar") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property IFOOD_MerchanteId() As String
            Get
                Return CType(Me("IFOOD_MerchanteId"),String)
            End Get
            Set
                Me("IFOOD_MerchanteId") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property IFOOD_MerchantePassword() As String
            Get
                Return CType(Me("IFOOD_MerchantePassword"),String)
            End Get
            Set
                Me("IFOOD_MerchantePassword") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property IFOOD_MerchanteUsername() As String
            Get
                Return CType(Me("IFOOD_MerchanteUsername"),String)
            End Get
            Set
                Me("IFOOD_MerchanteUsername") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property IFOOD_QrcodeViaEntregador() As Boolean
            Get
                Return CType(Me("IFOOD_QrcodeViaEntregador"),Boolean)
            End Get
            Set
                Me("IFOOD_QrcodeViaEntregador") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property IFOOD_Token() As String
            Get
                Return CType(Me("IFOOD_Token"),String)
            End Get
            Set
                Me("IFOOD_Token") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property IFOOD_UserCode() As String
            Get
                Return CType(Me("IFOOD_UserCode"),String)
            End Get
            Set
                Me("IFOOD_UserCode") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property IFOOD_UserCodeUrl() As String
            Get
                Return CType(Me("IFOOD_UserCodeUrl"),String)
            End Get
            Set
                Me("IFOOD_UserCodeUrl") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property MEI_AcaoPosVenda() As String
            Get
                Return CType(Me("MEI_AcaoPosVenda"),String)
            End Get
            Set
                Me("MEI_AcaoPosVenda") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property MOBILIDADE_AtivarServico() As Boolean
            Get
                Return CType(Me("MOBILIDADE_AtivarServico"),Boolean)
            End Get
            Set
                Me("MOBILIDADE_AtivarServico") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property MOBILIDADE_IntegracaoTerceiros() As Boolean
            Get
                Return CType(Me("MOBILIDADE_IntegracaoTerceiros"),Boolean)
            End Get
            Set
                Me("MOBILIDADE_IntegracaoTerceiros") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property MOBILIDADE_IntervaloReinicio() As Integer
            Get
                Return CType(Me("MOBILIDADE_IntervaloReinicio"),Integer)
            End Get
            Set
                Me("MOBILIDADE_IntervaloReinicio") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property MOBILIDADE_PortaEnvio() As Integer
            Get
                Return CType(Me("MOBILIDADE_PortaEnvio"),Integer)
            End Get
            Set
                Me("MOBILIDADE_PortaEnvio") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property MOBILIDADE_PortaRecebimento() As Integer
            Get
                Return CType(Me("MOBILIDADE_PortaRecebimento"),Integer)
            End Get
            Set
                Me("MOBILIDADE_PortaRecebimento") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property MODULOS_AtivarModoPosto() As Boolean
            Get
                Return CType(Me("MODULOS_AtivarModoPosto"),Boolean)
            End Get
            Set
                Me("MODULOS_AtivarModoPosto") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property MODULOS_FiltrarLojaOrigem() As Boolean
            Get
                Return CType(Me("MODULOS_FiltrarLojaOrigem"),Boolean)
            End Get
            Set
                Me("MODULOS_FiltrarLojaOrigem") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property MODULOS_HabiltarRecebimento() As Boolean
            Get
                Return CType(Me("MODULOS_HabiltarRecebimento"),Boolean)
            End Get
            Set
                Me("MODULOS_HabiltarRecebimento") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property MODULOS_ImprimirDuplicata() As Boolean
            Get
                Return CType(Me("MODULOS_ImprimirDuplicata"),Boolean)
            End Get
            Set
                Me("MODULOS_ImprimirDuplicata") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property MODULOS_ModoApoio() As Boolean
            Get
                Return CType(Me("MODULOS_ModoApoio"),Boolean)
            End Get
            Set
                Me("MODULOS_ModoApoio") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property MODULOS_ModoPostoManual() As Boolean
            Get
                Return CType(Me("MODULOS_ModoPostoManual"),Boolean)
            End Get
            Set
                Me("MODULOS_ModoPostoManual") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property MODULOS_PermitirVisualizarPreVenda() As Boolean
            Get
                Return CType(Me("MODULOS_PermitirVisualizarPreVenda"),Boolean)
            End Get
            Set
                Me("MODULOS_PermitirVisualizarPreVenda") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property MODULOS_PesquisaNaGrade() As Boolean
            Get
                Return CType(Me("MODULOS_PesquisaNaGrade"),Boolean)
            End Get
            Set
                Me("MODULOS_PesquisaNaGrade") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property MODULOS_PrecoPorGrade() As Boolean
            Get
                Return CType(Me("MODULOS_PrecoPorGrade"),Boolean)
            End Get
            Set
                Me("MODULOS_PrecoPorGrade") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property MODULOS_SelecionarPerfil() As Boolean
            Get
                Return CType(Me("MODULOS_SelecionarPerfil"),Boolean)
            End Get
            Set
                Me("MODULOS_SelecionarPerfil") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property MODULOS_SelecionarTurno() As Boolean
            Get
                Return CType(Me("MODULOS_SelecionarTurno"),Boolean)
            End Get
            Set
                Me("MODULOS_SelecionarTurno") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property MODULOS_SelecionarVendas() As Boolean
            Get
                Return CType(Me("MODULOS_SelecionarVendas"),Boolean)
            End Get
            Set
                Me("MODULOS_SelecionarVendas") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property MODULOS_SenhaGaveta() As Boolean
            Get
                Return CType(Me("MODULOS_SenhaGaveta"),Boolean)
            End Get
            Set
                Me("MODULOS_SenhaGaveta") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property MODULOS_SolicitarComandaItem() As Boolean
            Get
                Return CType(Me("MODULOS_SolicitarComandaItem"),Boolean)
            End Get
            Set
                Me("MODULOS_SolicitarComandaItem") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property MODULOS_SolicitarSenhaTroca() As Boolean
            Get
                Return CType(Me("MODULOS_SolicitarSenhaTroca"),Boolean)
            End Get
            Set
                Me("MODULOS_SolicitarSenhaTroca") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property MODULOS_TefRemoto() As Boolean
            Get
                Return CType(Me("MODULOS_TefRemoto"),Boolean)
            End Get
            Set
                Me("MODULOS_TefRemoto") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property MODULOS_TefRemotoPasta() As String
            Get
                Return CType(Me("MODULOS_TefRemotoPasta"),String)
            End Get
            Set
                Me("MODULOS_TefRemotoPasta") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property MODULOS_UsarBar() As Boolean
            Get
                Return CType(Me("MODULOS_UsarBar"),Boolean)
            End Get
            Set
                Me("MODULOS_UsarBar") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property MODULOS_UsarBar10PorCento() As Boolean
            Get
                Return CType(Me("MODULOS_UsarBar10PorCento"),Boolean)
            End Get
            Set
                Me("MODULOS_UsarBar10PorCento") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property MODULOS_UsarPreVenda() As Boolean
            Get
                Return CType(Me("MODULOS_UsarPreVenda"),Boolean)
            End Get
            Set
                Me("MODULOS_UsarPreVenda") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property MODULOS_VerificarLimiteCredito() As Boolean
            Get
                Return CType(Me("MODULOS_VerificarLimiteCredito"),Boolean)
            End Get
            Set
                Me("MODULOS_VerificarLimiteCredito") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property MODULOS_VerificarLimiteNoInicioDaVenda() As Boolean
            Get
                Return CType(Me("MODULOS_VerificarLimiteNoInicioDaVenda"),Boolean)
            End Get
            Set
                Me("MODULOS_VerificarLimiteNoInicioDaVenda") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property NorteNex_AmbienteTeste() As Boolean
            Get
                Return CType(Me("NorteNex_AmbienteTeste"),Boolean)
            End Get
            Set
                Me("NorteNex_AmbienteTeste") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property NorteNex_Ativado() As Boolean
            Get
                Return CType(Me("NorteNex_Ativado"),Boolean)
            End Get
            Set
                Me("NorteNex_Ativado") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property NorteNex_AvisoSonoro() As Boolean
            Get
                Return CType(Me("NorteNex_AvisoSonoro"),Boolean)
            End Get
            Set
                Me("NorteNex_AvisoSonoro") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property NorteNex_ImprimirDeliveryAoAceitar() As Boolean
            Get
                Return CType(Me("NorteNex_ImprimirDeliveryAoAceitar"),Boolean)
            End Get
            Set
                Me("NorteNex_ImprimirDeliveryAoAceitar") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property NorteNex_ImprimirDeliveryAoDespachar() As Boolean
            Get
                Return CType(Me("NorteNex_ImprimirDeliveryAoDespachar"),Boolean)
            End Get
            Set
                Me("NorteNex_ImprimirDeliveryAoDespachar") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property NorteNex_Password() As String
            Get
                Return CType(Me("NorteNex_Password"),String)
            End Get
            Set
                Me("NorteNex_Password") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property NorteNex_RetiradaTefOff() As Boolean
            Get
                Return CType(Me("NorteNex_RetiradaTefOff"),Boolean)
            End Get
            Set
                Me("NorteNex_RetiradaTefOff") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property NorteNex_Username() As String
            Get
                Return CType(Me("NorteNex_Username"),String)
            End Get
            Set
                Me("NorteNex_Username") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property PAF_ECF_CodigoNacional() As String
            Get
                Return CType(Me("PAF_ECF_CodigoNacional"),String)
            End Get
            Set
                Me("PAF_ECF_CodigoNacional") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property PAF_ECF_FatorCancelamentoDaruma() As Integer
            Get
                Return CType(Me("PAF_ECF_FatorCancelamentoDaruma"),Integer)
            End Get
            Set
                Me("PAF_ECF_FatorCancelamentoDaruma") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property PAF_ECF_MFAdicional() As String
            Get
                Return CType(Me("PAF_ECF_MFAdicional"),String)
            End Get
            Set
                Me("PAF_ECF_MFAdicional") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property PAF_ECF_Marca() As String
            Get
                Return CType(Me("PAF_ECF_Marca"),String)
            End Get
            Set
                Me("PAF_ECF_Marca") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property PAF_ECF_Modelo() As String
            Get
                Return CType(Me("PAF_ECF_Modelo"),String)
            End Get
            Set
                Me("PAF_ECF_Modelo") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property PAF_ECF_NumeroFabricacao() As String
            Get
                Return CType(Me("PAF_ECF_NumeroFabricacao"),String)
            End Get
            Set
                Me("PAF_ECF_NumeroFabricacao") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property PAF_ECF_NumeroSequencial() As Integer
            Get
                Return CType(Me("PAF_ECF_NumeroSequencial"),Integer)
            End Get
            Set
                Me("PAF_ECF_NumeroSequencial") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property PAF_ECF_NumeroUsuario() As String
            Get
                Return CType(Me("PAF_ECF_NumeroUsuario"),String)
            End Get
            Set
                Me("PAF_ECF_NumeroUsuario") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property PAF_ECF_SWData() As String
            Get
                Return CType(Me("PAF_ECF_SWData"),String)
            End Get
            Set
                Me("PAF_ECF_SWData") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property PAF_ECF_SWHora() As String
            Get
                Return CType(Me("PAF_ECF_SWHora"),String)
            End Get
            Set
                Me("PAF_ECF_SWHora") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property PAF_ECF_SWVersao() As String
            Get
                Return CType(Me("PAF_ECF_SWVersao"),String)
            End Get
            Set
                Me("PAF_ECF_SWVersao") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property PAF_ECF_Tipo() As String
            Get
                Return CType(Me("PAF_ECF_Tipo"),String)
            End Get
            Set
                Me("PAF_ECF_Tipo") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property PAF_Habilita() As Boolean
            Get
                Return CType(Me("PAF_Habilita"),Boolean)
            End Get
            Set
                Me("PAF_Habilita") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("POL1212016")>  _
        Public Property PAF_NumeroLaudo() As String
            Get
                Return CType(Me("PAF_NumeroLaudo"),String)
            End Get
            Set
                Me("PAF_NumeroLaudo") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("C:\ALRAREL\PAF\ArquivoMFD")>  _
        Public Property PAF_PastaArquivoMFD() As String
            Get
                Return CType(Me("PAF_PastaArquivoMFD"),String)
            End Get
            Set
                Me("PAF_PastaArquivoMFD") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("C:\ALRAREL\PAF\DemaisArquivos")>  _
        Public Property PAF_PastaDemaisArquivos() As String
            Get
                Return CType(Me("PAF_PastaDemaisArquivos"),String)
            End Get
            Set
                Me("PAF_PastaDemaisArquivos") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("C:\ALRAREL\PAF\EspelhoMFD")>  _
        Public Property PAF_PastaEspelhoMFD() As String
            Get
                Return CType(Me("PAF_PastaEspelhoMFD"),String)
            End Get
            Set
                Me("PAF_PastaEspelhoMFD") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("C:\ALRAREL\PAF\MemoriaFiscal")>  _
        Public Property PAF_PastaMemoriaFiscal() As String
            Get
                Return CType(Me("PAF_PastaMemoriaFiscal"),String)
            End Get
            Set
                Me("PAF_PastaMemoriaFiscal") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("C:\ALRAREL\PAF\Sintegra")>  _
        Public Property PAF_PastaSintegra() As String
            Get
                Return CType(Me("PAF_PastaSintegra"),String)
            End Get
            Set
                Me("PAF_PastaSintegra") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("VWTECH")>  _
        Public Property POSTO_Concentrador() As String
            Get
                Return CType(Me("POSTO_Concentrador"),String)
            End Get
            Set
                Me("POSTO_Concentrador") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("127.0.0.1")>  _
        Public Property POSTO_HostIP() As String
            Get
                Return CType(Me("POSTO_HostIP"),String)
            End Get
            Set
                Me("POSTO_HostIP") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property POSTO_Porta() As Integer
            Get
                Return CType(Me("POSTO_Porta"),Integer)
            End Get
            Set
                Me("POSTO_Porta") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Pedeai_AmbienteTeste() As Boolean
            Get
                Return CType(Me("Pedeai_AmbienteTeste"),Boolean)
            End Get
            Set
                Me("Pedeai_AmbienteTeste") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Pedeai_Ativado() As Boolean
            Get
                Return CType(Me("Pedeai_Ativado"),Boolean)
            End Get
            Set
                Me("Pedeai_Ativado") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Pedeai_ImprimirAoAceitar() As Boolean
            Get
                Return CType(Me("Pedeai_ImprimirAoAceitar"),Boolean)
            End Get
            Set
                Me("Pedeai_ImprimirAoAceitar") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Pedeai_ImprimirAoDespachar() As Boolean
            Get
                Return CType(Me("Pedeai_ImprimirAoDespachar"),Boolean)
            End Get
            Set
                Me("Pedeai_ImprimirAoDespachar") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Pedeai_MerchantId() As String
            Get
                Return CType(Me("Pedeai_MerchantId"),String)
            End Get
            Set
                Me("Pedeai_MerchantId") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Pedeai_TocarAvisoSonoro() As Boolean
            Get
                Return CType(Me("Pedeai_TocarAvisoSonoro"),Boolean)
            End Get
            Set
                Me("Pedeai_TocarAvisoSonoro") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property QuadeRix_AmbienteTeste() As Boolean
            Get
                Return CType(Me("QuadeRix_AmbienteTeste"),Boolean)
            End Get
            Set
                Me("QuadeRix_AmbienteTeste") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property QuadeRix_Ativado() As Boolean
            Get
                Return CType(Me("QuadeRix_Ativado"),Boolean)
            End Get
            Set
                Me("QuadeRix_Ativado") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property QuadeRix_IdEstabelecimento() As String
            Get
                Return CType(Me("QuadeRix_IdEstabelecimento"),String)
            End Get
            Set
                Me("QuadeRix_IdEstabelecimento") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property QuadeRix_ImprimirAoAceitar() As Boolean
            Get
                Return CType(Me("QuadeRix_ImprimirAoAceitar"),Boolean)
            End Get
            Set
                Me("QuadeRix_ImprimirAoAceitar") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property QuadeRix_ImprimirAoDespachar() As Boolean
            Get
                Return CType(Me("QuadeRix_ImprimirAoDespachar"),Boolean)
            End Get
            Set
                Me("QuadeRix_ImprimirAoDespachar") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property QuadeRix_TocarAvisoSonoro() As Boolean
            Get
                Return CType(Me("QuadeRix_TocarAvisoSonoro"),Boolean)
            End Get
            Set
                Me("QuadeRix_TocarAvisoSonoro") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property QuadeRix_TokenEstabelecimento() As String
            Get
                Return CType(Me("QuadeRix_TokenEstabelecimento"),String)
            End Get
            Set
                Me("QuadeRix_TokenEstabelecimento") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property QueroDelivery_Ativado() As Boolean
            Get
                Return CType(Me("QueroDelivery_Ativado"),Boolean)
            End Get
            Set
                Me("QueroDelivery_Ativado") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("127.0.0.1")>  _
        Public Property SERVIDOR() As String
            Get
                Return CType(Me("SERVIDOR"),String)
            End Get
            Set
                Me("SERVIDOR") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property SERVIDOR_MESAS() As String
            Get
                Return CType(Me("SERVIDOR_MESAS"),String)
            End Get
            Set
                Me("SERVIDOR_MESAS") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property SERVIDOR_SENHA() As String
            Get
                Return CType(Me("SERVIDOR_SENHA"),String)
            End Get
            Set
                Me("SERVIDOR_SENHA") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property SERVIDOR_TIPO() As Integer
            Get
                Return CType(Me("SERVIDOR_TIPO"),Integer)
            End Get
            Set
                Me("SERVIDOR_TIPO") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property SERVIDOR_USUARIO() As String
            Get
                Return CType(Me("SERVIDOR_USUARIO"),String)
            End Get
            Set
                Me("SERVIDOR_USUARIO") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property TEF_FormaVinculadaCartao() As String
            Get
                Return CType(Me("TEF_FormaVinculadaCartao"),String)
            End Get
            Set
                Me("TEF_FormaVinculadaCartao") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property TEF_FormaVinculadaDuplicata() As String
            Get
                Return CType(Me("TEF_FormaVinculadaDuplicata"),String)
            End Get
            Set
                Me("TEF_FormaVinculadaDuplicata") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property TEF_FormaVinculadaOutros() As String
            Get
                Return CType(Me("TEF_FormaVinculadaOutros"),String)
            End Get
            Set
                Me("TEF_FormaVinculadaOutros") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property TEF_FormaVinculadaTEFOFF() As String
            Get
                Return CType(Me("TEF_FormaVinculadaTEFOFF"),String)
            End Get
            Set
                Me("TEF_FormaVinculadaTEFOFF") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property TEF_HABILITAR_POS2() As Boolean
            Get
                Return CType(Me("TEF_HABILITAR_POS2"),Boolean)
            End Get
            Set
                Me("TEF_HABILITAR_POS2") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property TEF_HTReq() As String
            Get
                Return CType(Me("TEF_HTReq"),String)
            End Get
            Set
                Me("TEF_HTReq") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property TEF_HTResp() As String
            Get
                Return CType(Me("TEF_HTResp"),String)
            End Get
            Set
                Me("TEF_HTResp") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property TEF_ModeloImpressora() As Integer
            Get
                Return CType(Me("TEF_ModeloImpressora"),Integer)
            End Get
            Set
                Me("TEF_ModeloImpressora") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property TEF_PermitirTroco() As Boolean
            Get
                Return CType(Me("TEF_PermitirTroco"),Boolean)
            End Get
            Set
                Me("TEF_PermitirTroco") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property TEF_PortaImpressora() As String
            Get
                Return CType(Me("TEF_PortaImpressora"),String)
            End Get
            Set
                Me("TEF_PortaImpressora") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("9600")>  _
        Public Property TEF_PortaVelocidade() As Integer
            Get
                Return CType(Me("TEF_PortaVelocidade"),Integer)
            End Get
            Set
                Me("TEF_PortaVelocidade") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("2")>  _
        Public Property TEF_QTD_VIAS() As Short
            Get
                Return CType(Me("TEF_QTD_VIAS"),Short)
            End Get
            Set
                Me("TEF_QTD_VIAS") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property TEF_TDReq() As String
            Get
                Return CType(Me("TEF_TDReq"),String)
            End Get
            Set
                Me("TEF_TDReq") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property TEF_TDResp() As String
            Get
                Return CType(Me("TEF_TDResp"),String)
            End Get
            Set
                Me("TEF_TDResp") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property TEF_VariosCartoes() As Boolean
            Get
                Return CType(Me("TEF_VariosCartoes"),Boolean)
            End Get
            Set
                Me("TEF_VariosCartoes") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property UberEats_Ativado() As Boolean
            Get
                Return CType(Me("UberEats_Ativado"),Boolean)
            End Get
            Set
                Me("UberEats_Ativado") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property UberEats_ClientId() As String
            Get
                Return CType(Me("UberEats_ClientId"),String)
            End Get
            Set
                Me("UberEats_ClientId") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property UberEats_ClientSecret() As String
            Get
                Return CType(Me("UberEats_ClientSecret"),String)
            End Get
            Set
                Me("UberEats_ClientSecret") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property UberEats_Homologacao() As Boolean
            Get
                Return CType(Me("UberEats_Homologacao"),Boolean)
            End Get
            Set
                Me("UberEats_Homologacao") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property UberEats_ImprimirAoAceitar() As Boolean
            Get
                Return CType(Me("UberEats_ImprimirAoAceitar"),Boolean)
            End Get
            Set
                Me("UberEats_ImprimirAoAceitar") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property UberEats_ImprimirAoDespachar() As Boolean
            Get
                Return CType(Me("UberEats_ImprimirAoDespachar"),Boolean)
            End Get
            Set
                Me("UberEats_ImprimirAoDespachar") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property UberEats_StoreId() As String
            Get
                Return CType(Me("UberEats_StoreId"),String)
            End Get
            Set
                Me("UberEats_StoreId") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property UberEats_TocarAvisoSonoro() As Boolean
            Get
                Return CType(Me("UberEats_TocarAvisoSonoro"),Boolean)
            End Get
            Set
                Me("UberEats_TocarAvisoSonoro") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property VENDAS_AbreGaveta() As Boolean
            Get
                Return CType(Me("VENDAS_AbreGaveta"),Boolean)
            End Get
            Set
                Me("VENDAS_AbreGaveta") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property VENDAS_AlteraPreco() As Boolean
            Get
                Return CType(Me("VENDAS_AlteraPreco"),Boolean)
            End Get
            Set
                Me("VENDAS_AlteraPreco") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property VENDAS_BloquearEstoque() As Boolean
            Get
                Return CType(Me("VENDAS_BloquearEstoque"),Boolean)
            End Get
            Set
                Me("VENDAS_BloquearEstoque") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property VENDAS_CancelarItemPor() As Integer
            Get
                Return CType(Me("VENDAS_CancelarItemPor"),Integer)
            End Get
            Set
                Me("VENDAS_CancelarItemPor") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property VENDAS_ClassificacaoListagem() As String
            Get
                Return CType(Me("VENDAS_ClassificacaoListagem"),String)
            End Get
            Set
                Me("VENDAS_ClassificacaoListagem") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property VENDAS_ConfirmarCancelamento() As Boolean
            Get
                Return CType(Me("VENDAS_ConfirmarCancelamento"),Boolean)
            End Get
            Set
                Me("VENDAS_ConfirmarCancelamento") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property VENDAS_FocoInicialPesquisa() As Integer
            Get
                Return CType(Me("VENDAS_FocoInicialPesquisa"),Integer)
            End Get
            Set
                Me("VENDAS_FocoInicialPesquisa") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property VENDAS_GerarLogEmCache() As Boolean
            Get
                Return CType(Me("VENDAS_GerarLogEmCache"),Boolean)
            End Get
            Set
                Me("VENDAS_GerarLogEmCache") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property VENDAS_HabilitarDesconto() As Boolean
            Get
                Return CType(Me("VENDAS_HabilitarDesconto"),Boolean)
            End Get
            Set
                Me("VENDAS_HabilitarDesconto") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property VENDAS_HabilitarDuplicata() As Boolean
            Get
                Return CType(Me("VENDAS_HabilitarDuplicata"),Boolean)
            End Get
            Set
                Me("VENDAS_HabilitarDuplicata") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property VENDAS_ImprimirCodigoBarra() As Boolean
            Get
                Return CType(Me("VENDAS_ImprimirCodigoBarra"),Boolean)
            End Get
            Set
                Me("VENDAS_ImprimirCodigoBarra") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property VENDAS_ImprimirConferenciaPedido() As Boolean
            Get
                Return CType(Me("VENDAS_ImprimirConferenciaPedido"),Boolean)
            End Get
            Set
                Me("VENDAS_ImprimirConferenciaPedido") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property VENDAS_ImprimirConferenciaPedidoVias() As Integer
            Get
                Return CType(Me("VENDAS_ImprimirConferenciaPedidoVias"),Integer)
            End Get
            Set
                Me("VENDAS_ImprimirConferenciaPedidoVias") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property VENDAS_ImprimirRazaoSocial() As Boolean
            Get
                Return CType(Me("VENDAS_ImprimirRazaoSocial"),Boolean)
            End Get
            Set
                Me("VENDAS_ImprimirRazaoSocial") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property VENDAS_ImprimirReferencia() As Boolean
            Get
                Return CType(Me("VENDAS_ImprimirReferencia"),Boolean)
            End Get
            Set
                Me("VENDAS_ImprimirReferencia") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property VENDAS_IniciarComCliente() As Boolean
            Get
                Return CType(Me("VENDAS_IniciarComCliente"),Boolean)
            End Get
            Set
                Me("VENDAS_IniciarComCliente") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property VENDAS_PesquisarPorComanda() As Boolean
            Get
                Return CType(Me("VENDAS_PesquisarPorComanda"),Boolean)
            End Get
            Set
                Me("VENDAS_PesquisarPorComanda") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property VENDAS_PrecoPorConvenio() As Boolean
            Get
                Return CType(Me("VENDAS_PrecoPorConvenio"),Boolean)
            End Get
            Set
                Me("VENDAS_PrecoPorConvenio") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property VENDAS_SolicitarSenhaCancelarVenda() As Boolean
            Get
                Return CType(Me("VENDAS_SolicitarSenhaCancelarVenda"),Boolean)
            End Get
            Set
                Me("VENDAS_SolicitarSenhaCancelarVenda") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property VENDAS_SolicitarSenhaCancelarVendaItem() As Boolean
            Get
                Return CType(Me("VENDAS_SolicitarSenhaCancelarVendaItem"),Boolean)
            End Get
            Set
                Me("VENDAS_SolicitarSenhaCancelarVendaItem") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property VENDAS_SolicitarSenhaDesconto() As Boolean
            Get
                Return CType(Me("VENDAS_SolicitarSenhaDesconto"),Boolean)
            End Get
            Set
                Me("VENDAS_SolicitarSenhaDesconto") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property VENDAS_SolicitarSerial() As Boolean
            Get
                Return CType(Me("VENDAS_SolicitarSerial"),Boolean)
            End Get
            Set
                Me("VENDAS_SolicitarSerial") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("4")>  _
        Public Property VENDAS_TamanhoCodigoBalanca() As Integer
            Get
                Return CType(Me("VENDAS_TamanhoCodigoBalanca"),Integer)
            End Get
            Set
                Me("VENDAS_TamanhoCodigoBalanca") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property VENDAS_TipoCodigo() As Integer
            Get
                Return CType(Me("VENDAS_TipoCodigo"),Integer)
            End Get
            Set
                Me("VENDAS_TipoCodigo") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property VENDAS_TipoEtiquetaBalanca() As Integer
            Get
                Return CType(Me("VENDAS_TipoEtiquetaBalanca"),Integer)
            End Get
            Set
                Me("VENDAS_TipoEtiquetaBalanca") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property VENDAS_TipoPesquisa() As Integer
            Get
                Return CType(Me("VENDAS_TipoPesquisa"),Integer)
            End Get
            Set
                Me("VENDAS_TipoPesquisa") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property VENDAS_TruncarTotal() As Boolean
            Get
                Return CType(Me("VENDAS_TruncarTotal"),Boolean)
            End Get
            Set
                Me("VENDAS_TruncarTotal") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property VENDAS_UsarBalanca() As Boolean
            Get
                Return CType(Me("VENDAS_UsarBalanca"),Boolean)
            End Get
            Set
                Me("VENDAS_UsarBalanca") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property VENDAS_UsarCodigo14Digitos() As Boolean
            Get
                Return CType(Me("VENDAS_UsarCodigo14Digitos"),Boolean)
            End Get
            Set
                Me("VENDAS_UsarCodigo14Digitos") = value
            End Set
        End Property

        Public Property DoNotRaisePropertyChanged As Boolean

        Protected Overrides Sub OnPropertyChanged(sender As Object, e As Global.System.ComponentModel.PropertyChangedEventArgs)
            MyBase.OnPropertyChanged(sender, e)
            If DoNotRaisePropertyChanged Then Return
            Save()
        End Sub

    End Class
End Namespace

Namespace My

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Friend Module MySettingsProperty

        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>  _
        Friend ReadOnly Property Settings() As My.MySettings
            Get
                Return My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
