Namespace My

    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property MOBILIDADE_Servidor() As String
            Get
                Return CType(Me("MOBILIDADE_Servidor"),String)
            End Get
            Set
                Me("MOBILIDADE_Servidor") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("alrarel")>  _
        Public Property MOBILIDADE_ServidorUsuario() As String
            Get
                Return CType(Me("MOBILIDADE_ServidorUsuario"),String)
            End Get
            Set
                Me("MOBILIDADE_ServidorUsuario") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("<password>")>  _
        Public Property MOBILIDADE_ServidorSenha() As String
            Get
                Return CType(Me("MOBILIDADE_ServidorSenha"),String)
            End Get
            Set
                Me("MOBILIDADE_ServidorSenha") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property MODULOS_WSBDSYNC() As Boolean
            Get
                Return CType(Me("MODULOS_WSBDSYNC"),Boolean)
            End Get
            Set
                Me("MODULOS_WSBDSYNC") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("30")>  _
        Public Property MODULOS_MesaOciosa() As Long
            Get
                Return CType(Me("MODULOS_MesaOciosa"),Long)
            End Get
            Set
                Me("MODULOS_MesaOciosa") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property MODULOS_AlertarMesas() As Boolean
            Get
                Return CType(Me("MODULOS_AlertarMesas"),Boolean)
            End Get
            Set
                Me("MODULOS_AlertarMesas") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property MODULOS_AlertarMesasTempo() As Long
            Get
                Return CType(Me("MODULOS_AlertarMesasTempo"),Long)
            End Get
            Set
                Me("MODULOS_AlertarMesasTempo") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("C:\ALRAREL\NFE")>  _
        Public Property MODULOS_NFE_TXT_DIRETORIO() As String
            Get
                Return CType(Me("MODULOS_NFE_TXT_DIRETORIO"),String)
            End Get
            Set
                Me("MODULOS_NFE_TXT_DIRETORIO") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("C:\ALRAREL\NFE")>  _
        Public Property MODULOS_NFE_EMISSOR_DIRETORIO() As String
            Get
                Return CType(Me("MODULOS_NFE_EMISSOR_DIRETORIO"),String)
            End Get
            Set
                Me("MODULOS_NFE_EMISSOR_DIRETORIO") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property MODULOS_ViaCozinhanaVenda() As Boolean
            Get
                Return CType(Me("MODULOS_ViaCozinhanaVenda"),Boolean)
            End Get
            Set
                Me("MODULOS_ViaCozinhanaVenda") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property MODULOS_ImpressaoTeleEntrega() As Boolean
            Get
                Return CType(Me("MODULOS_ImpressaoTeleEntrega"),Boolean)
            End Get
            Set
                Me("MODULOS_ImpressaoTeleEntrega") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property MODULOS_PainelEletronico() As Boolean
            Get
                Return CType(Me("MODULOS_PainelEletronico"),Boolean)
            End Get
            Set
                Me("MODULOS_PainelEletronico") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property MODULOS_SolicitarObsViaCozinha() As Boolean
            Get
                Return CType(Me("MODULOS_SolicitarObsViaCozinha"),Boolean)
            End Get
            Set
                Me("MODULOS_SolicitarObsViaCozinha") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property MODULOS_CartaoPresente() As Boolean
            Get
                Return CType(Me("MODULOS_CartaoPresente"),Boolean)
            End Get
            Set
                Me("MODULOS_CartaoPresente") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property VENDAS_FiltrarPorPerfil() As Boolean
            Get
                Return CType(Me("VENDAS_FiltrarPorPerfil"),Boolean)
            End Get
            Set
                Me("VENDAS_FiltrarPorPerfil") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property VENDAS_BloquearVendedorNaVenda() As Boolean
            Get
                Return CType(Me("VENDAS_BloquearVendedorNaVenda"),Boolean)
            End Get
            Set
                Me("VENDAS_BloquearVendedorNaVenda") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property BAR_Pedidos() As String
            Get
                Return CType(Me("BAR_Pedidos"),String)
            End Get
            Set
                Me("BAR_Pedidos") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property BAR_Mercadorias() As String
            Get
                Return CType(Me("BAR_Mercadorias"),String)
            End Get
            Set
                Me("BAR_Mercadorias") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property BAR_Usuarios() As String
            Get
                Return CType(Me("BAR_Usuarios"),String)
            End Get
            Set
                Me("BAR_Usuarios") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property BAR_Cache() As String
            Get
                Return CType(Me("BAR_Cache"),String)
            End Get
            Set
                Me("BAR_Cache") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property BAR_Mesas_Livres() As String
            Get
                Return CType(Me("BAR_Mesas_Livres"),String)
            End Get
            Set
                Me("BAR_Mesas_Livres") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property VENDAS_CarregarTabelaCartoes() As Boolean
            Get
                Return CType(Me("VENDAS_CarregarTabelaCartoes"),Boolean)
            End Get
            Set
                Me("VENDAS_CarregarTabelaCartoes") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property MODULOS_CartaoPresenteBloquearRecarga() As Boolean
            Get
                Return CType(Me("MODULOS_CartaoPresenteBloquearRecarga"),Boolean)
            End Get
            Set
                Me("MODULOS_CartaoPresenteBloquearRecarga") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Bar_ImprimirPorItem() As Boolean
            Get
                Return CType(Me("Bar_ImprimirPorItem"),Boolean)
            End Get
            Set
                Me("Bar_ImprimirPorItem") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Fonte_ODBC() As String
            Get
                Return CType(Me("Fonte_ODBC"),String)
            End Get
            Set
                Me("Fonte_ODBC") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property Tipo_Banco() As Short
            Get
                Return CType(Me("Tipo_Banco"),Short)
            End Get
            Set
                Me("Tipo_Banco") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property BAR_AtendentePorItem() As Boolean
            Get
                Return CType(Me("BAR_AtendentePorItem"),Boolean)
            End Get
            Set
                Me("BAR_AtendentePorItem") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property PAF_ECF_SolicitarSenhaRZ() As Boolean
            Get
                Return CType(Me("PAF_ECF_SolicitarSenhaRZ"),Boolean)
            End Get
            Set
                Me("PAF_ECF_SolicitarSenhaRZ") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property Balanca_BaudRate() As Integer
            Get
                Return CType(Me("Balanca_BaudRate"),Integer)
            End Get
            Set
                Me("Balanca_BaudRate") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("127.0.0.1:4096")>  _
        Public Property SITEF_Endereco() As String
            Get
                Return CType(Me("SITEF_Endereco"),String)
            End Get
            Set
                Me("SITEF_Endereco") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property SITEF_Terminal() As String
            Get
                Return CType(Me("SITEF_Terminal"),String)
            End Get
            Set
                Me("SITEF_Terminal") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property SITEF_Loja() As String
            Get
                Return CType(Me("SITEF_Loja"),String)
            End Get
            Set
                Me("SITEF_Loja") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property SITEF_Senha() As String
            Get
                Return CType(Me("SITEF_Senha"),String)
            End Get
            Set
                Me("SITEF_Senha") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property SITEF_PortaPinpad() As String
            Get
                Return CType(Me("SITEF_PortaPinpad"),String)
            End Get
            Set
                Me("SITEF_PortaPinpad") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property SITEF_Ativado() As Boolean
            Get
                Return CType(Me("SITEF_Ativado"),Boolean)
            End Get
            Set
                Me("SITEF_Ativado") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property SCOPE_CodigoEmpresa() As String
            Get
                Return CType(Me("SCOPE_CodigoEmpresa"),String)
            End Get
            Set
                Me("SCOPE_CodigoEmpresa") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property SCOPE_CodigoLoja() As String
            Get
                Return CType(Me("SCOPE_CodigoLoja"),String)
            End Get
            Set
                Me("SCOPE_CodigoLoja") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property SCOPE_CodigoTerminal() As String
            Get
                Return CType(Me("SCOPE_CodigoTerminal"),String)
            End Get
            Set
                Me("SCOPE_CodigoTerminal") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("127.0.0.1")>  _
        Public Property SCOPE_Servidor() As String
            Get
                Return CType(Me("SCOPE_Servidor"),String)
            End Get
            Set
                Me("SCOPE_Servidor") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("2050")>  _
        Public Property SCOPE_ServidorPorta() As String
            Get
                Return CType(Me("SCOPE_ServidorPorta"),String)
            End Get
            Set
                Me("SCOPE_ServidorPorta") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property SCOPE_GerarLog() As Boolean
            Get
                Return CType(Me("SCOPE_GerarLog"),Boolean)
            End Get
            Set
                Me("SCOPE_GerarLog") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("HOMOLOG")>  _
        Public Property SCOPE_Ambiente() As String
            Get
                Return CType(Me("SCOPE_Ambiente"),String)
            End Get
            Set
                Me("SCOPE_Ambiente") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property SERVIDOR_BancoDados() As String
            Get
                Return CType(Me("SERVIDOR_BancoDados"),String)
            End Get
            Set
                Me("SERVIDOR_BancoDados") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property SERVIDOR_TipoAutententicacao() As Integer
            Get
                Return CType(Me("SERVIDOR_TipoAutententicacao"),Integer)
            End Get
            Set
                Me("SERVIDOR_TipoAutententicacao") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property VENDAS_FormaPesquisa() As Integer
            Get
                Return CType(Me("VENDAS_FormaPesquisa"),Integer)
            End Get
            Set
                Me("VENDAS_FormaPesquisa") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("2")>  _
        Public Property VENDAS_DuplicataVias() As Integer
            Get
                Return CType(Me("VENDAS_DuplicataVias"),Integer)
            End Get
            Set
                Me("VENDAS_DuplicataVias") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property BAR_UsarSomenteComanda() As Boolean
            Get
                Return CType(Me("BAR_UsarSomenteComanda"),Boolean)
            End Get
            Set
                Me("BAR_UsarSomenteComanda") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property TEF_TipoVia() As Integer
            Get
                Return CType(Me("TEF_TipoVia"),Integer)
            End Get
            Set
                Me("TEF_TipoVia") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property BAR_FechamentoMesaNaoFiscal() As Boolean
            Get
                Return CType(Me("BAR_FechamentoMesaNaoFiscal"),Boolean)
            End Get
            Set
                Me("BAR_FechamentoMesaNaoFiscal") = value
            End Set
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Usuário ou senha inválido")>  _
        Public ReadOnly Property MSG_UsuarioIncorreto() As String
            Get
                Return CType(Me("MSG_UsuarioIncorreto"),String)
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Aviso")>  _
        Public Property MSG_TituloAviso() As String
            Get
                Return CType(Me("MSG_TituloAviso"),String)
            End Get
            Set
                Me("MSG_TituloAviso") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("""Há pedidos pendentes. Use o comando 'Verificar Conexão' no menu (F11)Funções pa"& _ 
            "ra resolver."" & vbCrLf & "" A atualização dos cadastros só poderá ser realizada após o"& _ 
            " envio dos pedidos pendentes.""")>  _
        Public Property MSG_PedidoPendentes() As String
            Get
                Return CType(Me("MSG_PedidoPendentes"),String)
            End Get
            Set
                Me("MSG_PedidoPendentes") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Número de série do ECF atual não liberado para uso com este aplicativo.")>  _
        Public Property MSG_EcfNaoLiberado() As String
            Get
                Return CType(Me("MSG_EcfNaoLiberado"),String)
            End Get
            Set
                Me("MSG_EcfNaoLiberado") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("O valor do totalizador geral(GT) do ECF não confere com o registrado pelo aplicativo"& _ 
            ".")>  _
        Public Property MSG_ValorGtNaoConfere() As String
            Get
                Return CType(Me("MSG_ValorGtNaoConfere"),String)
            End Get
            Set
                Me("MSG_ValorGtNaoConfere") = value
            End Set
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("6")>  _
        Public ReadOnly Property Codigo_App() As String
            Get
                Return CType(Me("Codigo_App"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.ConnectionString),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=C:\Alrarel\Mireria.mdb")>  _
        Public ReadOnly Property MireriaConnectionString() As String
            Get
                Return CType(Me("MireriaConnectionString"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.ConnectionString),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=|DataDirectory|\bin\Debug\Mesas\Mesas"& _ 
            ".mdb")>  _
        Public ReadOnly Property MesasConnectionString() As String
            Get
                Return CType(Me("MesasConnectionString"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(ProvedorConfiguracao)),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.ConnectionString),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=|DataDirectory|\bin\Debug\Cache\cache.m"& _ 
            "db;Persist Security Info=True;Jet OLEDB:Database Password=<password>")>  _
        Public ReadOnly Property cacheConnectionString() As String
            Get
                Return CType(Me("cacheConnectionString"),String)
            End Get
        End Property
    End Class
End Namespace
