Namespace My
    
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("15"),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao))>  _
        Public Property NFCe_TimeoutProcessamento() As Integer
            Get
                Return CType(Me("NFCe_TimeoutProcessamento"),Integer)
            End Get
            Set
                Me("NFCe_TimeoutProcessamento") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False"),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao))>  _
        Public Property NFCe_SP() As Boolean
            Get
                Return CType(Me("NFCe_SP"),Boolean)
            End Get
            Set
                Me("NFCe_SP") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute(""),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao))>  _
        Public Property Email_EnderecoServidor() As String
            Get
                Return CType(Me("Email_EnderecoServidor"),String)
            End Get
            Set
                Me("Email_EnderecoServidor") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute(""),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao))>  _
        Public Property Email_SMTP() As String
            Get
                Return CType(Me("Email_SMTP"),String)
            End Get
            Set
                Me("Email_SMTP") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute(""),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao))>  _
        Public Property Email_Usuario() As String
            Get
                Return CType(Me("Email_Usuario"),String)
            End Get
            Set
                Me("Email_Usuario") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0"),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao))>  _
        Public Property Email_Porta() As String
            Get
                Return CType(Me("Email_Porta"),String)
            End Get
            Set
                Me("Email_Porta") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False"),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao))>  _
        Public Property Email_SSL() As Boolean
            Get
                Return CType(Me("Email_SSL"),Boolean)
            End Get
            Set
                Me("Email_SSL") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute(""),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao))>  _
        Public Property Email_Senha() As String
            Get
                Return CType(Me("Email_Senha"),String)
            End Get
            Set
                Me("Email_Senha") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute(""),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao))>  _
        Public Property Email_Assunto() As String
            Get
                Return CType(Me("Email_Assunto"),String)
            End Get
            Set
                Me("Email_Assunto") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Este email refere-se à Nota Fiscal Eletrônica para Consumidor Final de série @nfceserie"& _ 
            " e número @nfcenumero, emitida em @nfcedataemissao por:"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"Razão Social: @nfcerazaos"& _ 
            "ocial"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"CNPJ: @nfcecnpj"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"Para ver"& _ 
            "ificar a autorização da SEFAZ referente à nota acima mencionada, acesse a página "& _ 
            "@nfceqrcode"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"Chave de acesso: @nfcechaveacesso"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"Protocolo: @nfceprotocolo"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"Obs.: Este e-mail "& _ 
            "foi enviado automaticamente pelo sistema de Nota Fiscal Eletrônica para Consumido"& _ 
            "r Final (NFC-e) da EMPRESA EXEMPLO S/A. 0800 000 0000"),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao))>  _
        Public Property Email_Mensagem() As String
            Get
                Return CType(Me("Email_Mensagem"),String)
            End Get
            Set
                Me("Email_Mensagem") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute(""),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao))>  _
        Public Property NFCe_PastaBackup() As String
            Get
                Return CType(Me("NFCe_PastaBackup"),String)
            End Get
            Set
                Me("NFCe_PastaBackup") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False"),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao))>  _
        Public Property BAR_IdentificarMesaNaComanda() As Boolean
            Get
                Return CType(Me("BAR_IdentificarMesaNaComanda"),Boolean)
            End Get
            Set
                Me("BAR_IdentificarMesaNaComanda") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0"),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao))>  _
        Public Property NFCe_DiferencaHora() As Integer
            Get
                Return CType(Me("NFCe_DiferencaHora"),Integer)
            End Get
            Set
                Me("NFCe_DiferencaHora") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1"),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao))>  _
        Public Property PM_TipoImpressao() As Integer
            Get
                Return CType(Me("PM_TipoImpressao"),Integer)
            End Get
            Set
                Me("PM_TipoImpressao") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0"),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao))>  _
        Public Property PM_DLL_Fabricante() As Integer
            Get
                Return CType(Me("PM_DLL_Fabricante"),Integer)
            End Get
            Set
                Me("PM_DLL_Fabricante") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1"),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao))>  _
        Public Property NFCe_TipoEmissaoDANFE() As Integer
            Get
                Return CType(Me("NFCe_TipoEmissaoDANFE"),Integer)
            End Get
            Set
                Me("NFCe_TipoEmissaoDANFE") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute(""),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao))>  _
        Public Property PM_Porta() As String
            Get
                Return CType(Me("PM_Porta"),String)
            End Get
            Set
                Me("PM_Porta") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("9600"),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao))>  _
        Public Property PM_Velocidade() As String
            Get
                Return CType(Me("PM_Velocidade"),String)
            End Get
            Set
                Me("PM_Velocidade") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute(""),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao))>  _
        Public Property PM_DLL_Modelo() As String
            Get
                Return CType(Me("PM_DLL_Modelo"),String)
            End Get
            Set
                Me("PM_DLL_Modelo") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute(""),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao))>  _
        Public Property NFCe_CNPJ() As String
            Get
                Return CType(Me("NFCe_CNPJ"),String)
            End Get
            Set
                Me("NFCe_CNPJ") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("7"),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao))>  _
        Public Property SERVIDOR_Timeout() As Integer
            Get
                Return CType(Me("SERVIDOR_Timeout"),Integer)
            End Get
            Set
                Me("SERVIDOR_Timeout") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True"),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao))>  _
        Public Property BAR_ViaCozinhaAgruparItens() As Boolean
            Get
                Return CType(Me("BAR_ViaCozinhaAgruparItens"),Boolean)
            End Get
            Set
                Me("BAR_ViaCozinhaAgruparItens") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True"),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao))>  _
        Public Property BAR_ViaBarAgruparItens() As Boolean
            Get
                Return CType(Me("BAR_ViaBarAgruparItens"),Boolean)
            End Get
            Set
                Me("BAR_ViaBarAgruparItens") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False"),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao))>  _
        Public Property BAR_ViaCozinhaImprimirCodigoBarras() As Boolean
            Get
                Return CType(Me("BAR_ViaCozinhaImprimirCodigoBarras"),Boolean)
            End Get
            Set
                Me("BAR_ViaCozinhaImprimirCodigoBarras") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False"),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao))>  _
        Public Property BAR_ViaBarImprimirCodigoBarras() As Boolean
            Get
                Return CType(Me("BAR_ViaBarImprimirCodigoBarras"),Boolean)
            End Get
            Set
                Me("BAR_ViaBarImprimirCodigoBarras") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("12"),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao))>  _
        Public Property BAR_IntervaloLiberacaoNRChamado() As Integer
            Get
                Return CType(Me("BAR_IntervaloLiberacaoNRChamado"),Integer)
            End Get
            Set
                Me("BAR_IntervaloLiberacaoNRChamado") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute(""),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao))>  _
        Public Property NFCe_UF() As String
            Get
                Return CType(Me("NFCe_UF"),String)
            End Get
            Set
                Me("NFCe_UF") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True"),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao))>  _
        Public Property NFCe_ContingenciaAutomatica() As Boolean
            Get
                Return CType(Me("NFCe_ContingenciaAutomatica"),Boolean)
            End Get
            Set
                Me("NFCe_ContingenciaAutomatica") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False"),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao))>  _
        Public Property BAR_ImpressoraPorUsuario() As Boolean
            Get
                Return CType(Me("BAR_ImpressoraPorUsuario"),Boolean)
            End Get
            Set
                Me("BAR_ImpressoraPorUsuario") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False"),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao))>  _
        Public Property MODULOS_Delivery() As Boolean
            Get
                Return CType(Me("MODULOS_Delivery"),Boolean)
            End Get
            Set
                Me("MODULOS_Delivery") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True"),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao))>  _
        Public Property MODULOS_DeliveryNovo() As Boolean
            Get
                Return CType(Me("MODULOS_DeliveryNovo"),Boolean)
            End Get
            Set
                Me("MODULOS_DeliveryNovo") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False"),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao))>  _
        Public Property MODULOS_DeliveryNovo_TelaRestrita() As Boolean
            Get
                Return CType(Me("MODULOS_DeliveryNovo_TelaRestrita"),Boolean)
            End Get
            Set
                Me("MODULOS_DeliveryNovo_TelaRestrita") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False"),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao))>  _
        Public Property BAR_BloquearMesaAposConferencia() As Boolean
            Get
                Return CType(Me("BAR_BloquearMesaAposConferencia"),Boolean)
            End Get
            Set
                Me("BAR_BloquearMesaAposConferencia") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False"),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao))>  _
        Public Property Modulos_SelecionarIndicador() As Boolean
            Get
                Return CType(Me("Modulos_SelecionarIndicador"),Boolean)
            End Get
            Set
                Me("Modulos_SelecionarIndicador") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False"),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao))>  _
        Public Property BAR_SolicitarSenhaTransferencia() As Boolean
            Get
                Return CType(Me("BAR_SolicitarSenhaTransferencia"),Boolean)
            End Get
            Set
                Me("BAR_SolicitarSenhaTransferencia") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False"),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao))>  _
        Public Property BAR_SolicitarSenhaJuntarMesa() As Boolean
            Get
                Return CType(Me("BAR_SolicitarSenhaJuntarMesa"),Boolean)
            End Get
            Set
                Me("BAR_SolicitarSenhaJuntarMesa") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True"),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao))>  _
        Public Property BAR_SolicitarSenhaRemoverTaxaServico() As Boolean
            Get
                Return CType(Me("BAR_SolicitarSenhaRemoverTaxaServico"),Boolean)
            End Get
            Set
                Me("BAR_SolicitarSenhaRemoverTaxaServico") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False"),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao))>  _
        Public Property BAR_HabilitarObservacao() As Boolean
            Get
                Return CType(Me("BAR_HabilitarObservacao"),Boolean)
            End Get
            Set
                Me("BAR_HabilitarObservacao") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1"),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao))>  _
        Public Property MODULOS_IdentificadorChamadas_TipoRetono() As Integer
            Get
                Return CType(Me("MODULOS_IdentificadorChamadas_TipoRetono"),Integer)
            End Get
            Set
                Me("MODULOS_IdentificadorChamadas_TipoRetono") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False"),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao))>  _
        Public Property MODULOS_IdentificadorChamadasHabilitar() As Boolean
            Get
                Return CType(Me("MODULOS_IdentificadorChamadasHabilitar"),Boolean)
            End Get
            Set
                Me("MODULOS_IdentificadorChamadasHabilitar") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("COM1"),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao))>  _
        Public Property MODULOS_IdentificadorChamadasPorta() As String
            Get
                Return CType(Me("MODULOS_IdentificadorChamadasPorta"),String)
            End Get
            Set
                Me("MODULOS_IdentificadorChamadasPorta") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute(""),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao))>  _
        Public Property MODULOS_IdentificadorChamadasVersao() As String
            Get
                Return CType(Me("MODULOS_IdentificadorChamadasVersao"),String)
            End Get
            Set
                Me("MODULOS_IdentificadorChamadasVersao") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1"),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao))>  _
        Public Property BAR_DeliveryQuantidadeVias() As Integer
            Get
                Return CType(Me("BAR_DeliveryQuantidadeVias"),Integer)
            End Get
            Set
                Me("BAR_DeliveryQuantidadeVias") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1"),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao))>  _
        Public Property BAR_CozinhaQuantidadeVias() As Integer
            Get
                Return CType(Me("BAR_CozinhaQuantidadeVias"),Integer)
            End Get
            Set
                Me("BAR_CozinhaQuantidadeVias") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0"),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao))>  _
        Public Property BAR_TipoAberturaRestaurante() As Integer
            Get
                Return CType(Me("BAR_TipoAberturaRestaurante"),Integer)
            End Get
            Set
                Me("BAR_TipoAberturaRestaurante") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1"),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao))>  _
        Public Property BAR_ViaBarTipoImpressora() As Integer
            Get
                Return CType(Me("BAR_ViaBarTipoImpressora"),Integer)
            End Get
            Set
                Me("BAR_ViaBarTipoImpressora") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1"),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao))>  _
        Public Property BAR_ViaCozinhaTipoImpressora() As Integer
            Get
                Return CType(Me("BAR_ViaCozinhaTipoImpressora"),Integer)
            End Get
            Set
                Me("BAR_ViaCozinhaTipoImpressora") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False"),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao))>  _
        Public Property VENDAS_BloquearVendaFracionada() As Boolean
            Get
                Return CType(Me("VENDAS_BloquearVendaFracionada"),Boolean)
            End Get
            Set
                Me("VENDAS_BloquearVendaFracionada") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False"),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao))>  _
        Public Property VENDAS_ObrigarInformarPeso() As Boolean
            Get
                Return CType(Me("VENDAS_ObrigarInformarPeso"),Boolean)
            End Get
            Set
                Me("VENDAS_ObrigarInformarPeso") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0"),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao))>  _
        Public Property VENDAS_CancelamentoTipoAutenticacao() As Integer
            Get
                Return CType(Me("VENDAS_CancelamentoTipoAutenticacao"),Integer)
            End Get
            Set
                Me("VENDAS_CancelamentoTipoAutenticacao") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1"),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao))>  _
        Public Property MODULOS_AtualizacaoCadastros() As Integer
            Get
                Return CType(Me("MODULOS_AtualizacaoCadastros"),Integer)
            End Get
            Set
                Me("MODULOS_AtualizacaoCadastros") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1"),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao))>  _
        Public Property MODULOS_FuncoesCaixaTipo() As Integer
            Get
                Return CType(Me("MODULOS_FuncoesCaixaTipo"),Integer)
            End Get
            Set
                Me("MODULOS_FuncoesCaixaTipo") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute(""),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao))>  _
        Public Property TEF_Endereco1() As String
            Get
                Return CType(Me("TEF_Endereco1"),String)
            End Get
            Set
                Me("TEF_Endereco1") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute(""),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao))>  _
        Public Property TEF_Endereco2() As String
            Get
                Return CType(Me("TEF_Endereco2"),String)
            End Get
            Set
                Me("TEF_Endereco2") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute(""),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao))>  _
        Public Property TEF_Porta1() As String
            Get
                Return CType(Me("TEF_Porta1"),String)
            End Get
            Set
                Me("TEF_Porta1") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute(""),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao))>  _
        Public Property TEF_Porta2() As String
            Get
                Return CType(Me("TEF_Porta2"),String)
            End Get
            Set
                Me("TEF_Porta2") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute(""),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao))>  _
        Public Property TEF_Estabelecimento() As String
            Get
                Return CType(Me("TEF_Estabelecimento"),String)
            End Get
            Set
                Me("TEF_Estabelecimento") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute(""),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao))>  _
        Public Property TEF_Loja() As String
            Get
                Return CType(Me("TEF_Loja"),String)
            End Get
            Set
                Me("TEF_Loja") = value
            End Set
        End Property
    End Class
End Namespace
