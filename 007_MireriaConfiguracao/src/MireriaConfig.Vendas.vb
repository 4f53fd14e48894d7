' Exposes the e-mail, TEF, server and sales options of the partial MireriaConfig class as shared
' properties, and each one reads or writes an entry in My.Settings. No property caches, validates
' or clamps a value, so whatever is assigned is exactly what the next read returns. Only the
' pin-pad port setter does more, passing the port to Kernel.Profile.Escrever for cliSiTef.ini. The
' accountant message is the only member built at read time instead of being stored. The setters do
' not call My.Settings.Save, so a change lives only in the in-memory settings object until the
' settings are saved.
Imports System.IO
Imports Microsoft.Win32
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.Xml.Serialization
Imports Mireria.Configuracao.Modelos
Imports Mireria.Configuracao.Modelos.Configuracao
Imports Mireria.Configuracao.Modelos.Tipos
Imports Mireria.Configuracao.Enuns

Partial Public Class MireriaConfig

#Region "Geral"

#End Region

#Region "SoftE-mail"

    ''' <summary>
    ''' Like the properties that follow, the getter returns the current My.Settings entry and the
    ''' setter overwrites it unchecked, so an empty string is stored and returned just as given. The
    ''' JsonProperty attribute marks the member for Newtonsoft.Json serialization.
    ''' </summary>
    <JsonProperty>
    Public Shared Property Email_SMTP As String
        Get
            Return My.Settings.Email_SMTP
        End Get
        Set(value As String)
            My.Settings.Email_SMTP = value
        End Set
    End Property

    ''' <summary>
    ''' Stored under its own key with no link to Email_De, so changing one never updates the other.
    ''' </summary>
    <JsonProperty>
    Public Shared Property Email_Usuario As String
        Get
            Return My.Settings.Email_Usuario
        End Get
        Set(value As String)
            My.Settings.Email_Usuario = value
        End Set
    End Property

    ''' <summary>
    ''' The public name says ServidorPorta but the backing key is Email_Porta, so keep both names in
    ''' mind when renaming or searching the settings. Any Integer is accepted, including zero and
    ''' negative numbers.
    ''' </summary>
    <JsonProperty>
    Public Shared Property Email_ServidorPorta As Integer
        Get
            Return My.Settings.Email_Porta
        End Get
        Set(value As Integer)
            My.Settings.Email_Porta = value
        End Set
    End Property

    ''' <summary>
    ''' Held as a plain flag, and nothing in this class changes the port or any other e-mail value
    ''' when it is toggled.
    ''' </summary>
    <JsonProperty>
    Public Shared Property Email_SSL As Boolean

        Get
            Return My.Settings.Email_SSL
        End Get
        Set(value As Boolean)
            My.Settings.Email_SSL = value
        End Set
    End Property

    ''' <summary>
    ''' The password passes through as the exact string held in My.Settings, with no encoding
    ''' applied in either direction. Because it carries JsonProperty like its neighbours, it is
    ''' included among the serialized members.
    ''' </summary>
    <JsonProperty>
    Public Shared Property Email_Senha As String
        Get
            Return My.Settings.Email_Senha
        End Get
        Set(value As String)
            My.Settings.Email_Senha = value
        End Set
    End Property

    ''' <summary>
    ''' Subject and body are free text stored unchanged. Email_Mensagem is independent of
    ''' Email_MensagemContador below, which is not read from settings at all.
    ''' </summary>
    <JsonProperty>
    Public Shared Property Email_Assunto As String
        Get
            Return My.Settings.Email_Assunto
        End Get
        Set(value As String)
            My.Settings.Email_Assunto = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property Email_Mensagem As String
        Get
            Return My.Settings.Email_Mensagem
        End Get
        Set(value As String)
            My.Settings.Email_Mensagem = value
        End Set
    End Property

    'Filtro para poder colocar formatação e link
    Public Shared ReadOnly Property Email_MensagemContador As String
        Get
            ' Rebuilt on every read by String.Format, where {0} and {1} are replaced by the two
            ' trailing strings, each placed unquoted inside an href attribute. The
            ' @nfcerazaosocial and @nfcecnpj tokens are not format placeholders and come back
            ' literally. A literal brace added to the text must be doubled, or String.Format
            ' throws. The multiline literal keeps its line breaks and source indentation, which
            ' HTML rendering collapses into spaces.
            Return String.Format("Prezado(a) contador(a),
                     <br><br>
                     Segue em anexo os XMLs de Notas Fiscais Eletrônicas (NFC-e) da empresa <b>@nfcerazaosocial</b>, CNPJ: <b>@nfcecnpj</b>.<br>
                     Tenha acesso de forma mais prática e direta aos XMLs dos seus clientes através da <b><a href={0}>ÁREA DO CONTADOR</a></b>.<br>
                     Caso você não possua seus dados de acesso, <a href={1}>clique aqui</a> para solicitar.
                     <br><br>
                     <i>Obs.: Enviado através do sistema de Nota Fiscal Eletrônica para Consumidor Final (NFC-e) da EMPRESA EXEMPLO S.A.</i>",
                         "http://contador.example",
                         "https://chat.blip.ai/?appKey=YOUR_APP_KEY")
        End Get
    End Property

    ''' <summary>
    ''' Kept separately from Email_Usuario, and nothing here derives one from the other.
    ''' </summary>
    <JsonProperty>
    Public Shared Property Email_De As String
        Get
            Return My.Settings.Email_De
        End Get
        Set(value As String)
            My.Settings.Email_De = value
        End Set
    End Property

#End Region

#Region "Tef"

    ''' <summary>
    ''' The public name TEF_Interativo_Ativado maps to the key SITEF_Ativado. Nothing ties this flag
    ''' to TEF_InterativoTipo, so the two can be set in either order.
    ''' </summary>
    <JsonProperty>
    Public Shared Property TEF_Interativo_Ativado As Boolean
        Get
            Return My.Settings.SITEF_Ativado
        End Get
        Set(value As Boolean)
            My.Settings.SITEF_Ativado = value
        End Set
    End Property

    ''' <summary>
    ''' Address and store are opaque strings, and this class never parses or trims them.
    ''' </summary>
    <JsonProperty>
    Public Shared Property TEF_SITEF_Endereco As String
        Get
            Return My.Settings.SITEF_Endereco
        End Get
        Set(value As String)
            My.Settings.SITEF_Endereco = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property TEF_SITEF_Loja As String
        Get
            Return My.Settings.SITEF_Loja
        End Get
        Set(value As String)
            My.Settings.SITEF_Loja = value
        End Set
    End Property

    ''' <summary>
    ''' Backed by the SITEF_Senha key despite the Supervisor name. The string is stored and returned
    ''' unchanged, like the other secrets here.
    ''' </summary>
    <JsonProperty>
    Public Shared Property TEF_SITEF_Supervisor As String
        Get
            Return My.Settings.SITEF_Senha
        End Get
        Set(value As String)
            My.Settings.SITEF_Senha = value
        End Set
    End Property

    ''' <summary>
    ''' Restrictions, like ParamAdicionais and BandeirasPersonalizadas further on, is kept as an
    ''' unparsed string, so its format is whatever the caller writes.
    ''' </summary>
    <JsonProperty>
    Public Shared Property TEF_SITEF_Restricoes As String
        Get
            Return My.Settings.SITEF_Restricoes
        End Get
        Set(value As String)
            My.Settings.SITEF_Restricoes = value
        End Set
    End Property

    ''' <summary>
    ''' Unlike the neighbouring SITEF_ keys, this key keeps the full TEF_SITEF_ prefix of the
    ''' property name.
    ''' </summary>
    <JsonProperty>
    Public Shared Property TEF_SITEF_GerarLog As Boolean
        Get
            Return My.Settings.TEF_SITEF_GerarLog
        End Get
        Set(value As Boolean)
            My.Settings.TEF_SITEF_GerarLog = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property TEF_SITEF_ParamAdicionais As String
        Get
            Return My.Settings.SITEF_ParamAdicionais
        End Get
        Set(value As String)
            My.Settings.SITEF_ParamAdicionais = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property TEF_SITEF_PortaPinpad As String
        Get
            Return My.Settings.SITEF_PortaPinpad
        End Get
        Set(value As String)
            My.Settings.SITEF_PortaPinpad = value
            ' The same port is passed to Kernel.Profile.Escrever together with the
            ' PinPadCompartilhado and Porta strings and the path of cliSiTef.ini under
            ' Informacoes.PastaExecutavel. The settings entry is assigned first, so if this call
            ' throws, My.Settings is already changed. The getter reads only My.Settings and never
            ' that file.
            Kernel.Profile.Escrever("PinPadCompartilhado", "Porta", value, Path.Combine(Informacoes.PastaExecutavel, "cliSiTef.ini"))
        End Set
    End Property

    ''' <summary>
    ''' Terminal is a string and is stored as given, so leading zeros or letters survive unchanged.
    ''' </summary>
    <JsonProperty>
    Public Shared Property TEF_SITEF_Terminal As String
        Get
            Return My.Settings.SITEF_Terminal
        End Get
        Set(value As String)
            My.Settings.SITEF_Terminal = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property TEF_SITEF_BandeirasPersonalizadas As String
        Get
            Return My.Settings.SITEF_BandeirasPersonalizadas
        End Get
        Set(value As String)
            My.Settings.SITEF_BandeirasPersonalizadas = value

        End Set
    End Property

    ''' <summary>
    ''' Stored as free text rather than an enum, so no set of allowed values is enforced here.
    ''' </summary>
    <JsonProperty>
    Public Shared Property TEF_InterativoTipo As String
        Get
            Return My.Settings.TEF_InterativoTipo
        End Get
        Set(value As String)
            My.Settings.TEF_InterativoTipo = value
        End Set
    End Property


#End Region

#Region "Servidor"

    ''' <summary>
    ''' ServidorEndereco uses the key SERVIDOR, and ServidorMesas uses SERVIDOR_MESAS. The two
    ''' addresses are independent entries.
    ''' </summary>
    <JsonProperty>
    Public Shared Property ServidorEndereco As String
        Get
            Return My.Settings.SERVIDOR
        End Get
        Set(value As String)
            My.Settings.SERVIDOR = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property ServidorMesas As String
        Get
            Return My.Settings.SERVIDOR_MESAS
        End Get
        Set(value As String)
            My.Settings.SERVIDOR_MESAS = value
        End Set
    End Property

    ''' <summary>
    ''' The enum goes in and out of settings with no check that it is a defined TipoServidor member,
    ''' so an undefined numeric value is kept as is.
    ''' </summary>
    <JsonProperty>
    Public Shared Property ServidorTipo As TipoServidor
        Get
            Return My.Settings.SERVIDOR_TIPO
        End Get
        Set(value As TipoServidor)
            My.Settings.SERVIDOR_TIPO = value
        End Set
    End Property

    ''' <summary>
    ''' The port is a String, not a number, so text such as an empty value is stored without parsing
    ''' or a range check.
    ''' </summary>
    <JsonProperty>
    Public Shared Property ServidorPorta As String
        Get
            Return My.Settings.SERVIDOR_PORTA
        End Get
        Set(value As String)
            My.Settings.SERVIDOR_PORTA = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property ServidorUsuario As String
        Get
            Return My.Settings.SERVIDOR_USUARIO
        End Get
        Set(value As String)
            My.Settings.SERVIDOR_USUARIO = value
        End Set
    End Property

    ''' <summary>
    ''' User name and password pass through unchanged, and the password is serialized along with the
    ''' other JsonProperty members.
    ''' </summary>
    <JsonProperty>
    Public Shared Property ServidorSenha As String
        Get
            Return My.Settings.SERVIDOR_SENHA
        End Get
        Set(value As String)
            My.Settings.SERVIDOR_SENHA = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property ServidorBancoDados As String
        Get
            Return My.Settings.SERVIDOR_BancoDados

        End Get
        Set(value As String)
            My.Settings.SERVIDOR_BancoDados = value
        End Set
    End Property

    ''' <summary>
    ''' The key is spelled SERVIDOR_TipoAutententicacao, and any code that reads the settings entry
    ''' directly must use that exact spelling. The property is typed Integer rather than an enum, so
    ''' any number is accepted.
    ''' </summary>
    <JsonProperty>
    Public Shared Property ServidorTipoAutenticacao As Integer
        Get
            Return My.Settings.SERVIDOR_TipoAutententicacao
        End Get
        Set(value As Integer)
            My.Settings.SERVIDOR_TipoAutententicacao = value
        End Set
    End Property

    ''' <summary>
    ''' Any Integer is stored, including zero or negative values. No unit or limit is applied in
    ''' this class.
    ''' </summary>
    <JsonProperty>
    Public Shared Property ServidorTimeout As Integer
        Get
            Return My.Settings.SERVIDOR_Timeout
        End Get
        Set(value As Integer)
            My.Settings.SERVIDOR_Timeout = value
        End Set
    End Property

#End Region

#Region "Vendas"
    ''' <summary>
    ''' Each sales option below is a direct read or write of a VENDAS_ entry unless noted, and no
    ''' option checks or updates any other option.
    ''' </summary>
    <JsonProperty>
    Public Shared Property Vendas_AbreGaveta As Boolean
        Get
            Return My.Settings.VENDAS_AbreGaveta
        End Get
        Set(value As Boolean)
            My.Settings.VENDAS_AbreGaveta = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property Vendas_AlteraPreco As Boolean

        Get
            Return My.Settings.VENDAS_AlteraPreco
        End Get
        Set(value As Boolean)
            My.Settings.VENDAS_AlteraPreco = value
        End Set
    End Property

    ''' <summary>
    ''' This enum option, like TipoPesquisa, TipoAutenticacao, FormaPesquisa, TipoCodigo and
    ''' FocoInicial below, is stored and returned without checking that the value is a defined
    ''' member.
    ''' </summary>
    <JsonProperty>
    Public Shared Property Vendas_CancelarItemPor As CancelarPor
        Get
            Return My.Settings.VENDAS_CancelarItemPor
        End Get
        Set(value As CancelarPor)
            My.Settings.VENDAS_CancelarItemPor = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property Vendas_ConfirmarCancelamento As Boolean
        Get
            Return My.Settings.VENDAS_ConfirmarCancelamento
        End Get
        Set(value As Boolean)
            My.Settings.VENDAS_ConfirmarCancelamento = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property Vendas_HabilitarDesconto As Boolean
        Get
            Return My.Settings.VENDAS_HabilitarDesconto
        End Get
        Set(value As Boolean)
            My.Settings.VENDAS_HabilitarDesconto = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property Vendas_HabilitarDuplicata As Boolean
        Get
            Return My.Settings.VENDAS_HabilitarDuplicata
        End Get
        Set(value As Boolean)
            My.Settings.VENDAS_HabilitarDuplicata = value
        End Set
    End Property

    ''' <summary>
    ''' The copy count is any Integer and is not tied to Vendas_HabilitarDuplicata, so a count can
    ''' be stored while that flag is off, and zero or negative values are kept.
    ''' </summary>
    <JsonProperty>
    Public Shared Property Vendas_DuplicataVias As Integer
        Get
            Return My.Settings.VENDAS_DuplicataVias
        End Get
        Set(value As Integer)
            My.Settings.VENDAS_DuplicataVias = value
        End Set
    End Property

    ''' <summary>
    ''' The three SolicitarSenha flags for discount, sale cancellation and item cancellation are
    ''' independent keys, so turning one on leaves the others unchanged.
    ''' </summary>
    <JsonProperty>
    Public Shared Property Vendas_SolicitarSenhaDesconto As Boolean
        Get
            Return My.Settings.VENDAS_SolicitarSenhaDesconto
        End Get
        Set(value As Boolean)
            My.Settings.VENDAS_SolicitarSenhaDesconto = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property Vendas_TipoPesquisa As TipoPesquisa
        Get
            Return My.Settings.VENDAS_TipoPesquisa
        End Get
        Set(value As TipoPesquisa)
            My.Settings.VENDAS_TipoPesquisa = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property Vendas_CancelamentoTipoAutenticacao As TipoAutenticacao
        Get
            Return My.Settings.VENDAS_CancelamentoTipoAutenticacao
        End Get
        Set(value As TipoAutenticacao)
            My.Settings.VENDAS_CancelamentoTipoAutenticacao = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property Vendas_FormaPesquisa As FormaPesquisa
        Get
            Return My.Settings.VENDAS_FormaPesquisa
        End Get
        Set(value As FormaPesquisa)
            My.Settings.VENDAS_FormaPesquisa = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property Vendas_TipoCodigo As TipoCodigo
        Get
            Return My.Settings.VENDAS_TipoCodigo
        End Get
        Set(value As TipoCodigo)
            My.Settings.VENDAS_TipoCodigo = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property Vendas_SolicitarSenhaCancelarVenda As Boolean
        Get
            Return My.Settings.VENDAS_SolicitarSenhaCancelarVenda
        End Get
        Set(value As Boolean)
            My.Settings.VENDAS_SolicitarSenhaCancelarVenda = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property Vendas_SolicitarSenhaCancelarVendaItem As Boolean
        Get
            Return My.Settings.VENDAS_SolicitarSenhaCancelarVendaItem
        End Get
        Set(value As Boolean)
            My.Settings.VENDAS_SolicitarSenhaCancelarVendaItem = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property Vendas_BloquearEstoque As Boolean
        Get
            Return My.Settings.VENDAS_BloquearEstoque
        End Get
        Set(value As Boolean)
            My.Settings.VENDAS_BloquearEstoque = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property Vendas_IniciarComCliente As Boolean
        Get
            Return My.Settings.VENDAS_IniciarComCliente
        End Get
        Set(value As Boolean)
            My.Settings.VENDAS_IniciarComCliente = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property Vendas_FocoInicialPesquisa As FocoInicial
        Get
            Return My.Settings.VENDAS_FocoInicialPesquisa
        End Get
        Set(value As FocoInicial)
            My.Settings.VENDAS_FocoInicialPesquisa = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property Vendas_SolicitarSerial As Boolean
        Get
            Return My.Settings.VENDAS_SolicitarSerial
        End Get
        Set(value As Boolean)
            My.Settings.VENDAS_SolicitarSerial = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property Vendas_ImprimirRazaoSocial As Boolean
        Get
            Return My.Settings.VENDAS_ImprimirRazaoSocial
        End Get
        Set(value As Boolean)
            My.Settings.VENDAS_ImprimirRazaoSocial = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property Vendas_PesquisarPorComanda As Boolean
        Get
            Return My.Settings.VENDAS_PesquisarPorComanda
        End Get
        Set(value As Boolean)
            My.Settings.VENDAS_PesquisarPorComanda = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property Vendas_ImprimirReferencia As Boolean
        Get
            Return My.Settings.VENDAS_ImprimirReferencia
        End Get
        Set(value As Boolean)
            My.Settings.VENDAS_ImprimirReferencia = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property Vendas_ImprimirCodigoBarra As Boolean
        Get
            Return My.Settings.VENDAS_ImprimirCodigoBarra
        End Get
        Set(value As Boolean)
            My.Settings.VENDAS_ImprimirCodigoBarra = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property Vendas_PrecoPorConvenio As Boolean
        Get
            Return My.Settings.VENDAS_PrecoPorConvenio
        End Get
        Set(value As Boolean)
            My.Settings.VENDAS_PrecoPorConvenio = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property Vendas_BloquearVendaFracionada As Boolean
        Get
            Return My.Settings.VENDAS_BloquearVendaFracionada
        End Get
        Set(value As Boolean)
            My.Settings.VENDAS_BloquearVendaFracionada = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property Vendas_TruncarTotal As Boolean
        Get
            Return My.Settings.VENDAS_TruncarTotal
        End Get
        Set(value As Boolean)
            My.Settings.VENDAS_TruncarTotal = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property Vendas_UsarCodigo14Digitos As Boolean
        Get
            Return My.Settings.VENDAS_UsarCodigo14Digitos
        End Get
        Set(value As Boolean)
            My.Settings.VENDAS_UsarCodigo14Digitos = value
        End Set
    End Property

    ''' <summary>
    ''' An opaque string that this class never interprets, so an empty value is stored as given.
    ''' </summary>
    <JsonProperty>
    Public Shared Property Vendas_ClassificacaoListagem As String
        Get
            Return My.Settings.VENDAS_ClassificacaoListagem
        End Get
        Set(value As String)
            My.Settings.VENDAS_ClassificacaoListagem = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property Vendas_ImprimirConferenciaPedido As Boolean
        Get
            Return My.Settings.VENDAS_ImprimirConferenciaPedido
        End Get
        Set(value As Boolean)
            My.Settings.VENDAS_ImprimirConferenciaPedido = value
        End Set
    End Property

    ''' <summary>
    ''' Like Vendas_DuplicataVias, this count is an unchecked Integer that can be stored while
    ''' Vendas_ImprimirConferenciaPedido is off.
    ''' </summary>
    <JsonProperty>
    Public Shared Property Vendas_ImprimirConferenciaPedidoVias As Integer
        Get
            Return My.Settings.VENDAS_ImprimirConferenciaPedidoVias
        End Get
        Set(value As Integer)
            My.Settings.VENDAS_ImprimirConferenciaPedidoVias = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property Vendas_FiltrarPorPerfil As Boolean
        Get
            Return My.Settings.VENDAS_FiltrarPorPerfil
        End Get
        Set(value As Boolean)
            My.Settings.VENDAS_FiltrarPorPerfil = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property Vendas_BloquearVendedorNaVenda As Boolean
        Get
            Return My.Settings.VENDAS_BloquearVendedorNaVenda
        End Get
        Set(value As Boolean)
            My.Settings.VENDAS_BloquearVendedorNaVenda = value
        End Set
    End Property

    ''' <summary>
    ''' Decimal value with no rounding or sign check, so a negative amount is stored exactly as
    ''' assigned.
    ''' </summary>
    <JsonProperty>
    Public Shared Property Vendas_ValorEspecieAcumulado As Decimal
        Get
            Return My.Settings.VENDAS_ValorEspecieAcumulado
        End Get
        Set(value As Decimal)
            My.Settings.VENDAS_ValorEspecieAcumulado = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property Vendas_IniciarAutomaticamenteDetectarItem As Boolean
        Get
            Return My.Settings.VENDAS_IniciarAutomaticamenteDetectarItem
        End Get
        Set(value As Boolean)
            My.Settings.VENDAS_IniciarAutomaticamenteDetectarItem = value
        End Set
    End Property

    ''' <summary>
    ''' These two keys use the mixed-case prefix Vendas_ instead of VENDAS_, so searches for the
    ''' settings entry must match that casing.
    ''' </summary>
    <JsonProperty>
    Public Shared Property Vendas_PesquisaAutoCompletar As Boolean
        Get
            Return My.Settings.Vendas_PesquisaAutoCompletar
        End Get
        Set(value As Boolean)
            My.Settings.Vendas_PesquisaAutoCompletar = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property Vendas_AbrirAposFinalizar As String
        Get
            Return My.Settings.Vendas_AbrirAposFinalizar
        End Get
        Set(value As String)
            My.Settings.Vendas_AbrirAposFinalizar = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property Modulos_Destacar_DescontoAcrecimo_Prevenda As Boolean
        Get
            Return My.Settings.MODULOS_Destacar_DescontoAcrecimo_Prevenda
        End Get
        Set
            ' The Set block has no parameter list, so VB supplies an implicit Value of the
            ' property type. It behaves the same as the explicit setters above. This key carries
            ' the MODULOS_ prefix even though it sits among the sales options.
            My.Settings.MODULOS_Destacar_DescontoAcrecimo_Prevenda = Value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property Vendas_DescricaoEstendidaItem As Boolean
        Get
            ' The property name drops the No that the key VENDAS_DescricaoEstendidaNoItem
            ' contains.
            Return My.Settings.VENDAS_DescricaoEstendidaNoItem
        End Get
        Set
            My.Settings.VENDAS_DescricaoEstendidaNoItem = Value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property Vendas_TipoTabelaPreco As Tipos.Preco
        Get
            ' Unlike the other enum options, the read goes through CType to Preco. The write
            ' assigns Value back with no explicit conversion, so the settings entry and the
            ' property type only need to be convertible, not identical.
            Return CType(My.Settings.VENDAS_PrecoTipoTabela, Preco)
        End Get
        Set
            My.Settings.VENDAS_PrecoTipoTabela = Value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property Vendas_SelecionarVendedorComCodigo As Boolean
        Get
            Return My.Settings.VENDAS_SelecionarVendedorComCodigo
        End Get
        Set
            My.Settings.VENDAS_SelecionarVendedorComCodigo = Value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property Vendas_TeladePesquisaEstatica As Boolean
        Get
            Return My.Settings.VENDAS_TeladePesquisaEstatica
        End Get
        Set
            My.Settings.VENDAS_TeladePesquisaEstatica = Value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property Vendas_QuantidadeViasPresente As Boolean
        Get
            ' Despite the Quantidade in its name, this option is typed Boolean, so it holds an
            ' on/off flag rather than a count like the Integer Vias options above.
            Return My.Settings.VENDAS_QuantidadeViasPresente
        End Get
        Set
            My.Settings.VENDAS_QuantidadeViasPresente = Value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property Vendas_PermissaoVendaFaturada As Boolean
        Get
            Return My.Settings.VENDAS_PermissaoVendaFaturada
        End Get
        Set
            My.Settings.VENDAS_PermissaoVendaFaturada = Value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property Vendas_PesquisaRapida As Boolean
        Get
            Return My.Settings.VENDAS_PesquisaRapida
        End Get
        Set
            My.Settings.VENDAS_PesquisaRapida = Value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property Vendas_GerarLogEmCache As Boolean
        Get
            ' A plain flag that is stored and returned unchanged, and nothing in this class acts
            ' on it.
            Return My.Settings.VENDAS_GerarLogEmCache
        End Get
        Set
            My.Settings.VENDAS_GerarLogEmCache = Value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property Vendas_AgruparFormasPagamento As Boolean
        Get
            Return My.Settings.VENDAS_AgruparFormasPagamento
        End Get
        Set
            My.Settings.VENDAS_AgruparFormasPagamento = Value
        End Set
    End Property


#End Region

    ''' <summary>
    ''' Gerar Número de Chamada
    ''' </summary>
    <JsonProperty>
    Public Shared Property Modulos_GerarNumeroChamada() As Boolean
        Get
            ' Sits outside every region, and its key spells the name with underscores as
            ' MODULOS_Gerar_Numero_Chamada.
            Return My.Settings.MODULOS_Gerar_Numero_Chamada
        End Get
        Set(ByVal value As Boolean)
            My.Settings.MODULOS_Gerar_Numero_Chamada = value
        End Set
    End Property

#Region "Venda Modula"

    ''' <summary>
    ''' Selecionar Tabela de Preço
    ''' </summary>
    <JsonProperty>
    Public Shared Property Vendas_TabelaPrecoItem As Boolean
        Get
            ' This Boolean key is separate from the VENDAS_PrecoTipoTabela enum behind
            ' Vendas_TipoTabelaPreco, so setting one never changes the other.
            Return My.Settings.VENDAS_Tabela_Preco_Item
        End Get
        Set(ByVal value As Boolean)
            My.Settings.VENDAS_Tabela_Preco_Item = value
        End Set
    End Property

    ''' <summary>
    ''' Obrigar Peso
    ''' </summary>
    <JsonProperty>
    Public Shared Property Vendas_ObrigarInformarPeso() As Boolean
        Get
            ' Nothing here makes ObrigarInformarPeso depend on UsarBalanca, so either flag can be
            ' on while the other is off.
            Return My.Settings.VENDAS_ObrigarInformarPeso
        End Get
        Set(ByVal value As Boolean)
            My.Settings.VENDAS_ObrigarInformarPeso = value
        End Set
    End Property

    ''' <summary>
    ''' Usar Balança
    ''' </summary>
    <JsonProperty>
    Public Shared Property Vendas_UsarBalanca() As Boolean
        Get
            Return My.Settings.VENDAS_UsarBalanca
        End Get
        Set(ByVal value As Boolean)
            My.Settings.VENDAS_UsarBalanca = value
        End Set
    End Property
    ''' <summary>
    ''' Tamanho Codigo Balança
    ''' </summary>
    <JsonProperty>
    Public Shared Property Vendas_TamanhoCodigoBalanca() As Integer
        Get
            ' Any Integer is stored, including zero or negative values. The length is kept
            ' independent of Vendas_UsarBalanca and of Vendas_UsarCodigo14Digitos.
            Return My.Settings.VENDAS_TamanhoCodigoBalanca
        End Get
        Set(ByVal value As Integer)
            My.Settings.VENDAS_TamanhoCodigoBalanca = value
        End Set
    End Property

#End Region
End Class
