Namespace My

    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("12")>  _
        Public Property MODULOS_IntervaloFechamentoCaixa() As Integer
            Get
                Return CType(Me("MODULOS_IntervaloFechamentoCaixa"),Integer)
            End Get
            Set
                Me("MODULOS_IntervaloFechamentoCaixa") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property BAR_ConferenciaMesaIngles() As Boolean
            Get
                Return CType(Me("BAR_ConferenciaMesaIngles"),Boolean)
            End Get
            Set
                Me("BAR_ConferenciaMesaIngles") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property RFID_Endereco() As String
            Get
                Return CType(Me("RFID_Endereco"),String)
            End Get
            Set
                Me("RFID_Endereco") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property RFID_Porta() As String
            Get
                Return CType(Me("RFID_Porta"),String)
            End Get
            Set
                Me("RFID_Porta") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property RFID_DelayBusca() As Integer
            Get
                Return CType(Me("RFID_DelayBusca"),Integer)
            End Get
            Set
                Me("RFID_DelayBusca") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property RFID_Ativar() As Boolean
            Get
                Return CType(Me("RFID_Ativar"),Boolean)
            End Get
            Set
                Me("RFID_Ativar") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property MOBILIDADE_ServidorDatabase() As String
            Get
                Return CType(Me("MOBILIDADE_ServidorDatabase"),String)
            End Get
            Set
                Me("MOBILIDADE_ServidorDatabase") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property MOBILIDADE_IntervaloAsyncMercadoria() As Integer
            Get
                Return CType(Me("MOBILIDADE_IntervaloAsyncMercadoria"),Integer)
            End Get
            Set
                Me("MOBILIDADE_IntervaloAsyncMercadoria") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property MOBILIDADE_IntervaloAsyncVendedor() As Integer
            Get
                Return CType(Me("MOBILIDADE_IntervaloAsyncVendedor"),Integer)
            End Get
            Set
                Me("MOBILIDADE_IntervaloAsyncVendedor") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property MOBILIDADE_IntervaloAsyncObervacao() As Integer
            Get
                Return CType(Me("MOBILIDADE_IntervaloAsyncObervacao"),Integer)
            End Get
            Set
                Me("MOBILIDADE_IntervaloAsyncObervacao") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property MOBILIDADE_ImpressoraCozinha() As String
            Get
                Return CType(Me("MOBILIDADE_ImpressoraCozinha"),String)
            End Get
            Set
                Me("MOBILIDADE_ImpressoraCozinha") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("5")>  _
        Public Property MOBILIDADE_IntervaloAsyncPedido() As Integer
            Get
                Return CType(Me("MOBILIDADE_IntervaloAsyncPedido"),Integer)
            End Get
            Set
                Me("MOBILIDADE_IntervaloAsyncPedido") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("999")>  _
        Public Property ECF_RG_ID_Geral() As Integer
            Get
                Return CType(Me("ECF_RG_ID_Geral"),Integer)
            End Get
            Set
                Me("ECF_RG_ID_Geral") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("999")>  _
        Public Property ECF_RG_ID_MeiosPagto() As Integer
            Get
                Return CType(Me("ECF_RG_ID_MeiosPagto"),Integer)
            End Get
            Set
                Me("ECF_RG_ID_MeiosPagto") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("999")>  _
        Public Property ECF_RG_ID_IdentPafEcf() As Integer
            Get
                Return CType(Me("ECF_RG_ID_IdentPafEcf"),Integer)
            End Get
            Set
                Me("ECF_RG_ID_IdentPafEcf") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("999")>  _
        Public Property ECF_RG_ID_DavEmitidos() As Integer
            Get
                Return CType(Me("ECF_RG_ID_DavEmitidos"),Integer)
            End Get
            Set
                Me("ECF_RG_ID_DavEmitidos") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("999")>  _
        Public Property ECF_RG_ID_ConferenciaMesa() As Integer
            Get
                Return CType(Me("ECF_RG_ID_ConferenciaMesa"),Integer)
            End Get
            Set
                Me("ECF_RG_ID_ConferenciaMesa") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("999")>  _
        Public Property ECF_RG_ID_MesasAbertas() As Integer
            Get
                Return CType(Me("ECF_RG_ID_MesasAbertas"),Integer)
            End Get
            Set
                Me("ECF_RG_ID_MesasAbertas") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("999")>  _
        Public Property ECF_RG_ID_TransferenciaMesa() As Integer
            Get
                Return CType(Me("ECF_RG_ID_TransferenciaMesa"),Integer)
            End Get
            Set
                Me("ECF_RG_ID_TransferenciaMesa") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("999")>  _
        Public Property ECF_RG_ID_AbastecimentoPendente() As Integer
            Get
                Return CType(Me("ECF_RG_ID_AbastecimentoPendente"),Integer)
            End Get
            Set
                Me("ECF_RG_ID_AbastecimentoPendente") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("999")>  _
        Public Property ECF_RG_ID_Encerrantes() As Integer
            Get
                Return CType(Me("ECF_RG_ID_Encerrantes"),Integer)
            End Get
            Set
                Me("ECF_RG_ID_Encerrantes") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("999")>  _
        Public Property ECF_RG_ID_Configuracao() As Integer
            Get
                Return CType(Me("ECF_RG_ID_Configuracao"),Integer)
            End Get
            Set
                Me("ECF_RG_ID_Configuracao") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("999")>  _
        Public Property ECF_RG_ID_CartaoPresente() As Integer
            Get
                Return CType(Me("ECF_RG_ID_CartaoPresente"),Integer)
            End Get
            Set
                Me("ECF_RG_ID_CartaoPresente") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property ECF_RG_Nome_Geral() As String
            Get
                Return CType(Me("ECF_RG_Nome_Geral"),String)
            End Get
            Set
                Me("ECF_RG_Nome_Geral") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property ECF_RG_Nome_MeiosPagto() As String
            Get
                Return CType(Me("ECF_RG_Nome_MeiosPagto"),String)
            End Get
            Set
                Me("ECF_RG_Nome_MeiosPagto") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property ECF_RG_Nome_IdentPafEcf() As String
            Get
                Return CType(Me("ECF_RG_Nome_IdentPafEcf"),String)
            End Get
            Set
                Me("ECF_RG_Nome_IdentPafEcf") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property ECF_RG_Nome_DavEmitidos() As String
            Get
                Return CType(Me("ECF_RG_Nome_DavEmitidos"),String)
            End Get
            Set
                Me("ECF_RG_Nome_DavEmitidos") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property ECF_RG_Nome_ConferenciaMesa() As String
            Get
                Return CType(Me("ECF_RG_Nome_ConferenciaMesa"),String)
            End Get
            Set
                Me("ECF_RG_Nome_ConferenciaMesa") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property ECF_RG_Nome_MesasAbertas() As String
            Get
                Return CType(Me("ECF_RG_Nome_MesasAbertas"),String)
            End Get
            Set
                Me("ECF_RG_Nome_MesasAbertas") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property ECF_RG_Nome_TransferenciaMesa() As String
            Get
                Return CType(Me("ECF_RG_Nome_TransferenciaMesa"),String)
            End Get
            Set
                Me("ECF_RG_Nome_TransferenciaMesa") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property ECF_RG_Nome_AbastecimentoPendente() As String
            Get
                Return CType(Me("ECF_RG_Nome_AbastecimentoPendente"),String)
            End Get
            Set
                Me("ECF_RG_Nome_AbastecimentoPendente") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property ECF_RG_Nome_Encerrantes() As String
            Get
                Return CType(Me("ECF_RG_Nome_Encerrantes"),String)
            End Get
            Set
                Me("ECF_RG_Nome_Encerrantes") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property ECF_RG_Nome_Configuracao() As String
            Get
                Return CType(Me("ECF_RG_Nome_Configuracao"),String)
            End Get
            Set
                Me("ECF_RG_Nome_Configuracao") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property ECF_RG_Nome_CartaoPresente() As String
            Get
                Return CType(Me("ECF_RG_Nome_CartaoPresente"),String)
            End Get
            Set
                Me("ECF_RG_Nome_CartaoPresente") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("W")>  _
        Public Property PAF_PERFIL() As String
            Get
                Return CType(Me("PAF_PERFIL"),String)
            End Get
            Set
                Me("PAF_PERFIL") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("3")>  _
        Public Property BAR_TipoBanco() As Integer
            Get
                Return CType(Me("BAR_TipoBanco"),Integer)
            End Get
            Set
                Me("BAR_TipoBanco") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property NFCe_Ativado() As Boolean
            Get
                Return CType(Me("NFCe_Ativado"),Boolean)
            End Get
            Set
                Me("NFCe_Ativado") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property NFCe_CSC() As String
            Get
                Return CType(Me("NFCe_CSC"),String)
            End Get
            Set
                Me("NFCe_CSC") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property NFCe_DataHoraContigencia() As String
            Get
                Return CType(Me("NFCe_DataHoraContigencia"),String)
            End Get
            Set
                Me("NFCe_DataHoraContigencia") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property NFCe_MotivoContigencia() As String
            Get
                Return CType(Me("NFCe_MotivoContigencia"),String)
            End Get
            Set
                Me("NFCe_MotivoContigencia") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property NFCe_OrdemCSC() As Integer
            Get
                Return CType(Me("NFCe_OrdemCSC"),Integer)
            End Get
            Set
                Me("NFCe_OrdemCSC") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property NFCe_PastaCNPJ() As String
            Get
                Return CType(Me("NFCe_PastaCNPJ"),String)
            End Get
            Set
                Me("NFCe_PastaCNPJ") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property NFCe_TipoEmissao() As String
            Get
                Return CType(Me("NFCe_TipoEmissao"),String)
            End Get
            Set
                Me("NFCe_TipoEmissao") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property NFCe_CertificadoArquivo() As String
            Get
                Return CType(Me("NFCe_CertificadoArquivo"),String)
            End Get
            Set
                Me("NFCe_CertificadoArquivo") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property NFCe_CertificadoSenha() As String
            Get
                Return CType(Me("NFCe_CertificadoSenha"),String)
            End Get
            Set
                Me("NFCe_CertificadoSenha") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property NFCe_TipoAmbiente() As Integer
            Get
                Return CType(Me("NFCe_TipoAmbiente"),Integer)
            End Get
            Set
                Me("NFCe_TipoAmbiente") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property NFCe_Impressora() As String
            Get
                Return CType(Me("NFCe_Impressora"),String)
            End Get
            Set
                Me("NFCe_Impressora") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Impressora_SegundaViaDelivery() As String
            Get
                Return CType(Me("Impressora_SegundaViaDelivery"),String)
            End Get
            Set
                Me("Impressora_SegundaViaDelivery") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property NFCe_Numero() As Integer
            Get
                Return CType(Me("NFCe_Numero"),Integer)
            End Get
            Set
                Me("NFCe_Numero") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property NFCe_Serie() As Integer
            Get
                Return CType(Me("NFCe_Serie"),Integer)
            End Get
            Set
                Me("NFCe_Serie") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property NFCe_Certificado() As String
            Get
                Return CType(Me("NFCe_Certificado"),String)
            End Get
            Set
                Me("NFCe_Certificado") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao))>  _
        Public Property NFCe_X509Certificado() As Global.System.Security.Cryptography.X509Certificates.X509Certificate2
            Get
                Return CType(Me("NFCe_X509Certificado"),Global.System.Security.Cryptography.X509Certificates.X509Certificate2)
            End Get
            Set
                Me("NFCe_X509Certificado") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property NFCe_CertificadoInstalado() As Boolean
            Get
                Return CType(Me("NFCe_CertificadoInstalado"),Boolean)
            End Get
            Set
                Me("NFCe_CertificadoInstalado") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao))>  _
        Public Property NFCe_X509CertificadoValidade() As Date
            Get
                Return CType(Me("NFCe_X509CertificadoValidade"),Date)
            End Get
            Set
                Me("NFCe_X509CertificadoValidade") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property NFCe_IsCertificateCloud() As Boolean
            Get
                Return CType(Me("NFCe_IsCertificateCloud"),Boolean)
            End Get
            Set
                Me("NFCe_IsCertificateCloud") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property NFCe_CertificateCloudClientId() As String
            Get
                Return CType(Me("NFCe_CertificateCloudClientId"),String)
            End Get
            Set
                Me("NFCe_CertificateCloudClientId") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property NFCe_CertificateCloudClientSecret() As String
            Get
                Return CType(Me("NFCe_CertificateCloudClientSecret"),String)
            End Get
            Set
                Me("NFCe_CertificateCloudClientSecret") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("25")>  _
        Public Property NFCe_TempoEnvioContingencias() As Integer
            Get
                Return CType(Me("NFCe_TempoEnvioContingencias"),Integer)
            End Get
            Set
                Me("NFCe_TempoEnvioContingencias") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Email_Endereco() As String
            Get
                Return CType(Me("Email_Endereco"),String)
            End Get
            Set
                Me("Email_Endereco") = value
            End Set
        End Property
    End Class
End Namespace
