Imports System.ComponentModel
Imports Newtonsoft.Json
Imports Mireria.Configuracao.Enuns
Imports Mireria.Configuracao.Enuns.IdentificadorChamadas.Tipos
Imports Mireria.Configuracao.Fiscal.Modelos
Imports Mireria.Configuracao.Fiscal.Posto.Modelos
Imports Mireria.Configuracao.Fiscal.Tipos.TEF
Imports Mireria.Configuracao.Modelos.Tipos
Imports System.Security.Cryptography.X509Certificates

Namespace Enuns

    ''' <summary>
    ''' PADRAO starts at 1, so a zero or unset value of this type matches no named member.
    ''' </summary>
    Public Enum TipoAtualizacaoCadastro
        PADRAO = 1
        ' Names that other parts of the program use for these members, and members they add.
        BaseCopia = 2
    End Enum

    Public Enum BalancaModelo
        BP6 = 0
        T8217 = 1
        CS15 = 2
        T9094 = 3
        SA110615 = 4
        UDC30SE = 5
        POPZ_G = 6
        POPZ_F = 7
        FILIZOLA_MF = 8
        DP3005 = 9
        UPX_WIND_D3 = 10
    End Enum

    Public Enum FichaConsumo
        ''' <summary>
        ''' Code that reads DescriptionAttribute gets these texts, not the member names.
        ''' </summary>
        <Description("Desabilitado")>
        NONE = 0
        <Description("Habilitado, Impressão Manual")>
        MANUAL = 1
        <Description("Habilitado, Impressão Automática")>
        AUTOMATICA = 2
    End Enum

    Public Enum Impressoes_ComprovanteVendaTipoGeracao
        <Description("Nenhuma ação")>
        NONE = 0
        <Description("Imprimir Venda")>
        IMPRIMIR = 1
        <Description("Perguntar")>
        PERGUNTAR = 2
        ''' <summary>
        ''' NOTSELECTED carries no Description, unlike the other members.
        ''' </summary>
        NOTSELECTED = 3
        ' Names the program also uses for the members above: NAO_IMPRIMIR does nothing,
        ' VISUALIZAR asks, and ATENDIMENTO_AUTOMATICO (the default 3) is resolved on read.
        <Description("Nenhuma ação")>
        NAO_IMPRIMIR = NONE
        <Description("Perguntar")>
        VISUALIZAR = PERGUNTAR
        ATENDIMENTO_AUTOMATICO = NOTSELECTED
        <Description("Nenhuma ação")>
        GerenciadorTEF = NONE
        TransacoesCartaoCredito = 4
    End Enum

    Public Enum KDS_TipoHabilitado
        <Description("Desabilitado")>
        NONE = 0
        <Description("Habilitado")>
        HABILITADO = 1
    End Enum

    Public Enum NFCe_TipoEmissaoDANFE
        NONE = 0
        IMPRIMIR = 1
        EMAIL = 2
        IMPRIMIR_EMAIL = 3
        SELECIONAR = 4
        PERGUNTAR = 5
        ' Names the program also uses: the DANFE goes by e-mail and is not printed, or the
        ' user is asked.
        ENVIAR_EMAIL = EMAIL
        SEM_IMPRESSAO = EMAIL
        NFCe_TipoEmissao_VESTIBULAR = EMAIL
        QUESTIONA = PERGUNTAR
        NFCe_TipoEmissao_MfeCe = PERGUNTAR
    End Enum

    Public Enum Origem_Pedido
        <Description("vazio")>
        NONE = 0
        <Description("ta_no_menu")>
        TA_NO_MENU = 1
        <Description("comanda")>
        COMANDA = 2
        ' Names that other parts of the program use for these members, and members they add.
        <Description("ta_no_menu")>
        Itens_Pendentes = TA_NO_MENU
        <Description("ta_no_menu")>
        LivreAtendimento_Restaurante = TA_NO_MENU
        <Description("ta_no_menu")>
        MIRERIA_LITE = TA_NO_MENU
    End Enum

    Public Enum PMDLLFabricante
        DARUMA = 0
        BEMATECH = 1
        EPSON = 2
        GENERICA = 3
        ELGIN = 4
        SWEDA = 5
        ELGIN_HPRTP = 6
    End Enum

    Public Enum PrecoCusto
        PreçoCompra = 0
        PontoEquilibrio = 1
    End Enum

    Public Enum Status_Mesa
        <Description("")>
        NONE = 0
        <Description("Consumo")>
        CONSUMO = 1
        <Description("Ociosa")>
        OCIOSA = 2
        ''' <summary>
        ''' BLOQUEADA's description reads "Conta Solicitada", not a blocked state.
        ''' </summary>
        <Description("Conta Solicitada")>
        BLOQUEADA = 3
        <Description("Possui Notificação")>
        NOTIFICACAO = 4
        ' Names that other parts of the program use for these members, and members they add.
        <Description("Consumo")>
        Livre = CONSUMO
        <Description("Conta Solicitada")>
        Lacrada = BLOQUEADA
        <Description("Possui Notificação")>
        Incomum = NOTIFICACAO
    End Enum

    Public Enum TEF_POSWIFI_TIPO
        BLUETOOTH = 0
        WIFI = 1
    End Enum

    Public Enum TipoAutenticacao
        SENHA = 0
        CARTAO = 1
    End Enum

    Public Enum TipoDesconto
        NONE = 0
        PERCENTAGE = 1
        VALUE = 2
    End Enum

    Public Enum TipoFuncoesCaixa
        ''' <summary>
        ''' Numbering starts at 1, so a zero or unset value matches no named member.
        ''' </summary>
        CEGO = 1
        SISTEMA = 2
        COMPOSTO = 3
        ' Names that other parts of the program use for these members, and members they add.
        Pedido = 4
        Apontamento = 5
        CaixaUnico = 6
        CaixaDuploLanchonete = 7
    End Enum

    Public Enum TipoLocal
        Remoto = 0
        Local = 1
        LocalMesa = 2
        ' Names that other parts of the program use for these members, and members they add.
        Loca = Local
        Remota = Remoto
        Mesas = LocalMesa
        Vendas = Local
        Retaguarda = Remoto
        Cloud = Remoto
        Nuvem = Remoto
        Bar = LocalMesa
        LocalBAR = LocalMesa
        LocalServidor = LocalMesa
        PDV = LocalMesa
        Restaurante = LocalMesa
        TipoLocal_Bar = LocalMesa
        Transacao = LocalMesa
        ' The SQL CE cache, which SQLCreator tells apart from the local database by its string.
        Cache = 3
        ' The database each caller reads: table screens the tables' database, sales screens and
        ' prints the local one, the cache updater's and stock's server side the remote one.
        Cliente = Local
        Desenvolvimento = Local
        Desktop = Local
        ECF = Local
        Empresa = LocalMesa
        Filial = Local
        LocalDAT = Local
        LocalNoServidor = Local
        Loja = LocalMesa
        Online = Remoto
        Principal = LocalMesa
        Server = Remoto
        Servidor = LocalMesa
        Web = Local
    End Enum

    Public Enum TipoNumeroChamada
        <Description("Aleatório")>
        ALEATORIO = 0
        <Description("Sequencial")>
        SEQUENCIAL = 1
    End Enum

    Public Enum TipoServidor
        ACCESS = 0
        SQLSERVER = 1
        SQLSERVERCOMPACT = 2
        MYSQL = 3
        ''' <summary>
        ''' A zero or unset TipoServidor is ACCESS, not NONE. NONE is 4.
        ''' </summary>
        NONE = 4
        ALRAREL_SHOP = 5
        ' Names that other parts of the program use for these members, and members they add.
        SQAZure = SQLSERVER
        MSSQL = SQLSERVER
        SqlCe = SQLSERVERCOMPACT
        SQLExpress = 6
        SqlCe_Reduzido = 7
        Alrarel_ONLINE = 8
        APP = 9
        ApiFiscal = 10
        BDDistribuido = 11
        BriveVo = 12
        BriveVoBR = 13
        Cliente = 14
        MED = 15
        MireriaWebServer = 16
        Nuvem = 17
        Online = 18
        Prevenda = 19
        Restaurante = 20
        SHOPINTEGRATION = 21
        ServidorWeb = 22
        sqlite = 23
        TEF = 24
        WEB_API = 25
        WebServer = 26
        WebService = 27
    End Enum

End Namespace

Namespace Enuns.IdentificadorChamadas.Tipos

    ''' <summary>
    ''' Members without explicit values number from 0 in order, so reordering them changes their
    ''' numbers.
    ''' </summary>
    Public Enum RetornoTelefone
        telefoneCompleto
        telefone
        ddd
    End Enum

End Namespace

Namespace Modelos.Tipos

    Public Enum FormaPesquisa
        Aleatoria
        Exata
        ' Names that other parts of the program use for these members, and members they add.
        CONTEM = Aleatoria
    End Enum

    Public Enum CancelarPor
        Item
        TipoPesquisa
    End Enum

    Public Enum TipoMovimento
        Entrada
        Saida
    End Enum

    Public Enum TipoEtiquetaBalanca
        Preco
        Quantidade
        ' Names that other parts of the program use for these members, and members they add.
        VALOR = Preco
        KG = Quantidade
        Peso = Quantidade
    End Enum

    Public Enum TipoCodigo
        Numerico
        Alfanumerico
        ' Names that other parts of the program use for these members, and members they add.
        DescricaoAlfaNumerico = Alfanumerico
    End Enum

    Public Enum ModelosCatracaEletronica
        NONE
        ACESSO
    End Enum
    ''' <summary>
    ''' Define o tipo de preço
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum Preco
        ''' <summary>
        ''' PrecoVenda's description is "PADRAO". The other members use their letter alone.
        ''' </summary>
        <Description("PADRAO")>
        PrecoVenda
        <Description("A")>
        PrecoA
        <Description("B")>
        PrecoB
        <Description("C")>
        PrecoC
        <Description("D")>
        PrecoD
        <Description("E")>
        PrecoE
        ' Names that other parts of the program use for these members, and members they add.
        <Description("PADRAO")>
        Normal = PrecoVenda
        <Description("PADRAO")>
        Padrão = PrecoVenda
        <Description("PADRAO")>
        Padrao = PrecoVenda
        <Description("A")>
        A = PrecoA
        <Description("B")>
        B = PrecoB
        <Description("C")>
        C = PrecoC
        <Description("D")>
        D = PrecoD
        <Description("E")>
        E = PrecoE
    End Enum

    Public Enum TipoPesquisa
        Codigo
        Referencia
        EAN
        ' Names that other parts of the program use for these members, and members they add.
        Interno = Codigo
        CodigoBarra = EAN
        CodigoBarras = EAN
    End Enum

    Public Enum TipoAberturaRestaurante
        PainelMesas
        TelaApoio
        PainelCozinha
        PainelChamada
        PainelKDS
    End Enum

    Public Enum FocoInicial
        Codigo
        CodigoBarras
        Referencia
        Descricao
        ' Names that other parts of the program use for these members, and members they add.
        CODIGO_MERCADORIA = Codigo
        PRODUTO = Descricao
    End Enum

End Namespace

Namespace Enuns

    Public Enum TipoImpressao
        DLL
        Spooler
        PADRAO
        ' Names that other parts of the program use for these members, and members they add.
        APIDLLv2 = 3
        Bar = 4
        Bobina = 5
        Escpos = 6
        Grafico = 7
        Matricial = 8
        NENHUM = 9
        NFCe = 10
        Nao_Fiscal = 11
        NotaVenda = 12
        Texto = 13
        Ticket = 14
        nfcesat = 15
    End Enum

    ''' <summary>
    ''' Implicit values are NFCE_3_10 = 0 and NFCE_4_00 = 1, so 0 is the older version.
    ''' </summary>
    Public Enum NFCe_Versao
        'QRCode versão 100
        NFCE_3_10 'Antiga
        'QRCode versão 200 - 2019
        NFCE_4_00 'Atual
    End Enum

End Namespace

Public Class ProjectSettings

    ''' <summary>
    ''' My.Settings is returned typed as Object, so member names used through it are resolved
    ''' only at run time. A misspelled name fails when it is used, not when it is compiled.
    ''' </summary>
    Public Shared ReadOnly Property Config As Object
        Get
            Return My.Settings
        End Get
    End Property
End Class

Namespace Fiscal.Modelos
    ''' <summary>
    ''' Modelo de impressora
    ''' </summary>
    Public Enum Modelo
        ''' <summary>
        ''' DARUMA is 0 and BEMATECH 1, then EPSON is fixed at 3. The rest follow from 4 (SWEDA) to
        ''' 13 (NFCeImpressora), and no member has the value 2.
        ''' </summary>
        DARUMA

        BEMATECH

        EPSON = 3

        SWEDA

        ELGIN

        URANO

        FISCNET

        DARUMAFS600

        RESTAURANTE_BEMATECH

        RESTAURANTE_DARUMA

        RESTAURANTE_ELGINNIX

        RESTAURANTE_GENERICA

        NFCeImpressora
        ' Names that other parts of the program use for these members, and members they add.
        MODELO_ECF_BEMATECH = BEMATECH
        MODELO_ECF_PATY = 14
        DarumaMFD_A02_RS232 = 15
        DarumaMFD_A02_USB = 16

    End Enum

End Namespace

Namespace Fiscal.Posto.Modelos

    Public Enum Concentradores
        VWTECH
        COMPANYTEC
    End Enum

End Namespace

Namespace Fiscal.Tipos.TEF

    Public Enum TipoViaTEF
        ''' <summary>
        ''' Completa is 2, Diferenciada 1 and FornecidaTEF (the receipts as the TEF host gives them, TEF/Util.vb) 3. No member has 0, the value of an unset field.
        ''' </summary>
        Completa = 2
        Diferenciada = 1
        FornecidaTEF = 3
    End Enum

End Namespace

Partial Public Class MireriaConfig
#Region "TEF"

    ''' <summary>
    ''' Cadastro da operadora
    ''' </summary>
    <JsonProperty()>
    Public Shared Property TEF_CredenciadoraNome As String
        Get
            ' These Shared properties pass straight through to My.Settings and cache nothing
            ' here. None of the setters in this class calls Save.
            Return My.Settings.TEF_CredenciadoraNome
        End Get
        Set(value As String)
            My.Settings.TEF_CredenciadoraNome = value
        End Set
    End Property

    ''' <summary>
    ''' CNPJ da operadora
    ''' </summary>
    <JsonProperty()>
    Public Shared Property TEF_CredenciadoraCNPJ As String
        Get
            Return My.Settings.TEF_CredenciadoraCNPJ
        End Get
        Set(value As String)
            My.Settings.TEF_CredenciadoraCNPJ = value
        End Set
    End Property
    <JsonProperty()>
    Public Shared Property POS_CredenciadoraNome As String
        Get
            Return My.Settings.POS_CredenciadoraNome
        End Get
        Set(value As String)
            My.Settings.POS_CredenciadoraNome = value
        End Set
    End Property

    ''' <summary>
    ''' CNPJ da operadora POS WIFI
    ''' </summary>
    <JsonProperty()>
    Public Shared Property POS_CredenciadoraCNPJ As String
        Get
            Return My.Settings.POS_CredenciadoraCNPJ
        End Get
        Set(value As String)
            My.Settings.POS_CredenciadoraCNPJ = value
        End Set
    End Property

    ''' <summary>
    ''' SITEF: Iformar se vai utilizar cartão Tricard
    ''' </summary>
    <JsonProperty()>
    Public Shared Property TEF_SITEF_HabilidarTricard As Boolean
        Get
            Return My.Settings.TEF_SITEF_HabilitarTricard
        End Get
        Set(value As Boolean)
            My.Settings.TEF_SITEF_HabilitarTricard = value
        End Set
    End Property

    ''' <summary>
    ''' SITEF: Informar se vai habilitar venda digitada
    ''' </summary>
    <JsonProperty()>
    Public Shared Property TEF_SITEF_HabilitarVendaDigitada As Boolean
        Get
            Return My.Settings.TEF_SITEF_HabilitarVendaDigitada
        End Get
        Set(value As Boolean)
            My.Settings.TEF_SITEF_HabilitarVendaDigitada = value
        End Set
    End Property


    ''' <summary>
    ''' SITEF: Status ao habilitar recarga
    ''' </summary>
    <JsonProperty()>
    Public Shared Property TEF_SITEF_HabilitarRecarga As Boolean
        Get
            Return My.Settings.TEF_SITEF_HabilitarRecarga
        End Get
        Set(value As Boolean)
            My.Settings.TEF_SITEF_HabilitarRecarga = value
        End Set
    End Property

    ''' <summary>
    ''' SITEF: Status ao habilitar cartão combustível
    ''' </summary>
    <JsonProperty()>
    Public Shared Property TEF_SITEF_HabilitarCartaoCombustivel As Boolean
        Get
            Return My.Settings.TEF_SITEF_HabilitarCartaoCombustivel
        End Get
        Set(value As Boolean)
            My.Settings.TEF_SITEF_HabilitarCartaoCombustivel = value
        End Set
    End Property

    '[HabilitaRedeTricard]
    '0=Desabilitado
    '1=Habilitado
    <JsonProperty()>
    Public Shared Property TEF_SITEF_HabilitaRedeTricard As Boolean
        Get
            Return My.Settings.TEF_SITEF_HabilitaRedeTricard
        End Get
        Set(value As Boolean)
            My.Settings.TEF_SITEF_HabilitaRedeTricard = value

            ' The ini file takes 1 or 0 rather than True/False. My.Settings changes before the
            ' file is written, so if the write throws, the two disagree. The getter reads only
            ' My.Settings, so an edit made directly in cliSiTef.ini is not seen here.
            Dim xValue As Integer = CInt(IIf(value, 1, 0))
            Kernel.Profile.Escrever("Redes", "HabilitaRedeTricard", CStr(xValue), IO.Path.Combine(Informacoes.PastaExecutavel(), "cliSiTef.ini"))
        End Set
    End Property

    '[CorrespondenteBancario]
    <JsonProperty()>
    Public Shared Property TEF_SITEF_IncluiMenuAdministrativo As Boolean
        Get
            Return My.Settings.TEF_SITEF_IncluiMenuAdministrativo
        End Get
        Set(value As Boolean)
            My.Settings.TEF_SITEF_IncluiMenuAdministrativo = value

            Dim xValue As Integer = CInt(IIf(value, 1, 0))
            ' This is mirrored into section CorrespondenteBancario of cliSiTef.ini as 1/0, in
            ' the same order as the Tricard setting.
            Kernel.Profile.Escrever("CorrespondenteBancario", "IncluiMenuAdministrativo", CStr(xValue), IO.Path.Combine(Informacoes.PastaExecutavel(), "cliSiTef.ini"))
        End Set
    End Property

    '[CartaoCombustivel]
    <JsonProperty()>
    Public Shared Property TEF_SITEF_ColetaDadosProdutoSeparadamente As Boolean
        Get
            Return My.Settings.TEF_SITEF_ColetaDadosProdutoSeparadamente
        End Get
        Set(value As Boolean)
            My.Settings.TEF_SITEF_ColetaDadosProdutoSeparadamente = value

            Dim xValue As Integer = CInt(IIf(value, 1, 0))
            ' This is mirrored into section CartaoCombustivel as 1/0. The setting is changed
            ' first, then the file.
            Kernel.Profile.Escrever("CartaoCombustivel", "ColetaDadosProdutoSeparadamente", CStr(xValue), IO.Path.Combine(Informacoes.PastaExecutavel(), "cliSiTef.ini"))
        End Set
    End Property

    <JsonProperty()>
    Public Shared Property TEF_SITEF_VendaValorDiferenteHabilitada As Boolean
        Get
            Return My.Settings.TEF_SITEF_VendaValorDiferenteHabilitada
        End Get
        Set(value As Boolean)
            My.Settings.TEF_SITEF_VendaValorDiferenteHabilitada = value

            Dim xValue As Integer = CInt(IIf(value, 1, 0))
            ' This shares section CartaoCombustivel with ColetaDadosProdutoSeparadamente. The
            ' value is written as 1/0.
            Kernel.Profile.Escrever("CartaoCombustivel", "VendaValorDiferenteHabilitada", CStr(xValue), IO.Path.Combine(Informacoes.PastaExecutavel(), "cliSiTef.ini"))
        End Set
    End Property

    <JsonProperty()>
    Public Shared Property TEF_SITEF_TransacoesAdicionaisHabilitadas As String
        Get
            Return My.Settings.TEF_SITEF_TransacoesAdicionaisHabilitadas
        End Get
        Set(value As String)
            My.Settings.TEF_SITEF_TransacoesAdicionaisHabilitadas = value
            ' The string goes into section Geral of the ini unchanged, with no 1/0 mapping.
            Kernel.Profile.Escrever("Geral", "TransacoesAdicionaisHabilitadas", value, IO.Path.Combine(Informacoes.PastaExecutavel(), "cliSiTef.ini"))
        End Set
    End Property

    <JsonProperty()>
    Public Shared Property TEF_HabilitarPix As Boolean
        Get
            Return My.Settings.TEF_HabilitarPix
        End Get
        Set(value As Boolean)
            My.Settings.TEF_HabilitarPix = value
        End Set
    End Property

#End Region

#Region "Scope"
    <JsonProperty()>
    Public Shared Property SCOPE_CodigoEmpresa As String
        Get
            Return My.Settings.SCOPE_CodigoEmpresa
        End Get
        Set(value As String)
            My.Settings.SCOPE_CodigoEmpresa = value
        End Set
    End Property

    <JsonProperty()>
    Public Shared Property SCOPE_CodigoLoja As String
        Get
            Return My.Settings.SCOPE_CodigoLoja
        End Get
        Set(value As String)
            My.Settings.SCOPE_CodigoLoja = value
        End Set
    End Property

    <JsonProperty()>
    Public Shared Property SCOPE_CodigoTerminal As String
        Get
            Return My.Settings.SCOPE_CodigoTerminal
        End Get
        Set(value As String)
            My.Settings.SCOPE_CodigoTerminal = value
        End Set
    End Property

    <JsonProperty()>
    Public Shared Property SCOPE_Servidor As String
        Get
            Return My.Settings.SCOPE_Servidor
        End Get
        Set(value As String)
            My.Settings.SCOPE_Servidor = value
        End Set
    End Property

    <JsonProperty()>
    Public Shared Property SCOPE_ServidorPorta As String
        Get
            Return My.Settings.SCOPE_ServidorPorta
        End Get
        Set(value As String)
            My.Settings.SCOPE_ServidorPorta = value
        End Set
    End Property

    <JsonProperty()>
    Public Shared Property SCOPE_GerarLog As Boolean
        Get
            Return My.Settings.SCOPE_GerarLog
        End Get
        Set(value As Boolean)
            My.Settings.SCOPE_GerarLog = value
        End Set
    End Property

    <JsonProperty()>
    Public Shared Property SCOPE_Ambiente As String
        Get
            Return My.Settings.SCOPE_Ambiente
        End Get
        Set(value As String)
            My.Settings.SCOPE_Ambiente = value
        End Set
    End Property

#End Region

#Region "Paygo"
    ''' <summary>
    ''' ID único do Ponto de captura (TEF_PaygoPdc)
    ''' </summary>
    <JsonProperty()>
    Public Shared Property TEF_PaygoPdc As String
        Get
            Return My.Settings.TEF_PaygoPdc
        End Get
        Set(value As String)
            My.Settings.TEF_PaygoPdc = value
        End Set
    End Property

    ''' <summary>
    ''' Endereço IP do servidor Payment Gateway.(TEF_PaygoIpDestino)
    ''' </summary>
    <JsonProperty()>
    Public Shared Property TEF_PaygoIpDestino As String
        Get
            Return My.Settings.TEF_PaygoIpDestino
        End Get
        Set(value As String)
            My.Settings.TEF_PaygoIpDestino = value
        End Set
    End Property
#End Region

#Region "NFC-e"

    <JsonProperty()>
    Public Shared Property TEF_HABILITAR As Boolean
        Get
            Return My.Settings.TEF_HABILITAR
        End Get
        Set(value As Boolean)
            My.Settings.TEF_HABILITAR = value
        End Set
    End Property

#End Region

End Class

Public Module X509Certificate2Extensions

    ''' <summary>
    ''' Mostrar o certificado tipo A3
    ''' </summary>
    ''' <param name="x509cert"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function IsA3(ByVal x509cert As X509Certificate2) As Boolean

        ' Nothing returns False before the private key is touched.
        If x509cert Is Nothing Then
            Return False
        End If

        Dim result = False

        Try
            ' The cast throws when the private key is not an RSACryptoServiceProvider. That
            ' error, and any error reading PrivateKey, is caught below and gives False.
            Dim key = CType(x509cert.PrivateKey, System.Security.Cryptography.RSACryptoServiceProvider)

            ' A certificate without a private key gives False.
            If key IsNot Nothing Then
                ' The certificate counts as A3 only when its key container is both removable
                ' and on a hardware device. And evaluates both sides.
                If key.CspKeyContainerInfo.Removable And key.CspKeyContainerInfo.HardwareDevice Then
                    'certificado A3
                    Return True
                Else
                    'certificado A1
                End If
            End If
        Catch ex As Exception
            result = False
        End Try

        Return result

    End Function

    Public Function GetCertificateTypeString(ByVal x509cert As X509Certificate2) As String

        If x509cert Is Nothing Then
            Return String.Empty
        End If

        Dim result = False

        Try
            ' Any exception here, including a failed cast, returns an empty string rather than
            ' a type name.
            Dim key = CType(x509cert.PrivateKey, System.Security.Cryptography.RSACryptoServiceProvider)

            ' A certificate without a private key falls through and is reported as "A1".
            If key IsNot Nothing Then
                If key.CspKeyContainerInfo.Removable And key.CspKeyContainerInfo.HardwareDevice Then
                    'certificado A3
                    Return "A3"
                Else
                    'certificado A1
                End If
            End If
        Catch ex As Exception
            Return String.Empty
        End Try

        Return "A1"

    End Function

    ''' <summary>
    ''' Responsável por retornar um certificados digital base64 ou o certificado cadastrado na
    ''' configuração.
    ''' </summary>
    ''' <returns>X509Certificate2 / Nothing</returns>
    ''' <remarks>Data de criação: 13/06/2017</remarks>
    Public Function GetCertificateCurrent(ByVal fileBase64 As String, ByVal certificatePassword As String) As X509Certificate2

        'verifica se existe caminho de arquivo ou codigo em base64
        If String.IsNullOrEmpty(fileBase64) Or
                String.IsNullOrEmpty(certificatePassword) Then

            'monta certificado padrão
            Dim certificadoPadrao As X509Certificate2 = Mireria.Configuracao.MireriaConfig.NFCe_X509Certificado

            ' Reaching here means one of the two arguments was empty. The configured
            ' NFCe_X509Certificado is used and the other argument is ignored. If that
            ' configured certificate is Nothing, the result is Nothing.
            If Not IsNothing(certificadoPadrao) Then
                Return certificadoPadrao
            Else
                Return Nothing
            End If

        End If

        ' An existing file path is read and re-encoded as base64, so both kinds of input share
        ' the decode below. Any other text is taken to be base64 itself.
        If System.IO.File.Exists(fileBase64) Then
            'recupera array de byte do arquivo
            Dim Buffer As Byte() = System.IO.File.ReadAllBytes(fileBase64)
            fileBase64 = Convert.ToBase64String(Buffer)
        End If

        ' Text that is neither an existing path nor valid base64 throws FormatException. This
        ' function catches nothing, so the exception reaches the caller.
        Dim bytesCertificate As Byte() = Convert.FromBase64String(fileBase64)
        ' A wrong password or unreadable certificate data throws CryptographicException to the
        ' caller.
        Return New X509Certificate2(bytesCertificate, certificatePassword)

    End Function

End Module
