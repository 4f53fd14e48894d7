Imports Newtonsoft.Json

Partial Public Class MireriaConfig


#Region "Servidor Banco de Dados"


#Region "Declaracao de variaveis"

    ''' <summary>
    ''' Define se irá juntar os setores de impressão
    ''' </summary>
    <JsonProperty>
    Public Shared Property BAR_SetoresImpressaoJuntar As Boolean
        Get
            Return My.Settings.BAR_SetoresImpressaoJuntar
        End Get
        Set(value As Boolean)
            ' Like every setter in this class, this only changes the in-memory My.Settings.
            ' Nothing reaches disk until My.Settings.Save runs, for example through
            ' DoNotRaisePropertyChanged.
            My.Settings.BAR_SetoresImpressaoJuntar = value
        End Set
    End Property

    ''' <summary>
    ''' Define se irá exibir as duas colunas de código no combo de setores
    ''' </summary>
    <JsonProperty>
    Public Shared Property BAR_SetoresExibirCodigo As Boolean
        Get
            Return My.Settings.BAR_SetoresExibirCodigo
        End Get
        Set(value As Boolean)
            My.Settings.BAR_SetoresExibirCodigo = value
        End Set
    End Property

    ''' <summary>
    ''' Define se irá exibir o número de serviço opcional
    ''' </summary>
    <JsonProperty>
    Public Shared Property BAR_ExibirServicoOpcional As Boolean
        Get
            Return My.Settings.BAR_ExibirServicoOpcional
        End Get
        Set(value As Boolean)
            My.Settings.BAR_ExibirServicoOpcional = value
        End Set
    End Property

    ''' <summary>
    ''' Indica se o Delivery estará funcionando em modo Selfhost
    ''' </summary>
    <JsonProperty>
    Public Shared Property BAR_DeliverySelfhost As Boolean
        Get
            Return My.Settings.BAR_DeliverySelfhost
        End Get
        Set(value As Boolean)
            My.Settings.BAR_DeliverySelfhost = value
        End Set
    End Property

    ''' <summary>
    ''' Define o tamanho da fonte da impressão do Delivery
    ''' </summary>
    <JsonProperty>
    Public Shared Property BAR_DeliveryTamanhoFonte As Integer
        Get
            ' Stored and returned with no range check, so zero or a negative size reaches the
            ' printing code as it is.
            Return My.Settings.BAR_DeliveryTamanhoFonte
        End Get
        Set(value As Integer)
            My.Settings.BAR_DeliveryTamanhoFonte = value
        End Set
    End Property

    ''' <summary>
    ''' Define o tamanho da fonte da impressão da Conferência da Mesa
    ''' </summary>
    <JsonProperty>
    Public Shared Property BAR_ConferenciaMesaTamanhoFonte As Integer
        Get
            Return My.Settings.BAR_ConferenciaMesaTamanhoFonte
        End Get
        Set(value As Integer)
            My.Settings.BAR_ConferenciaMesaTamanhoFonte = value
        End Set
    End Property

    ''' <summary>
    ''' Define o tipo de autenticação utilizado para o acesso seguro pelo Garçom
    ''' </summary>
    <JsonProperty>
    Public Shared Property BAR_TipoAutenticacaoGarcom As Integer
        Get
            ' Plain integer code with no enum or range check. The meaning of each number is
            ' decided where it is read.
            Return My.Settings.BAR_TipoAutenticacaoGarcom
        End Get
        Set(value As Integer)
            My.Settings.BAR_TipoAutenticacaoGarcom = value
        End Set
    End Property

    ''' <summary>
    ''' Habilita os campos da TA no menu principal
    ''' </summary>
    <JsonProperty>
    Public Shared Property BAR_HabilitarTaNoMenu As Boolean
        Get
            Return My.Settings.BAR_HabilitarTaNoMenu
        End Get
        Set(value As Boolean)
            My.Settings.BAR_HabilitarTaNoMenu = value
        End Set
    End Property

  
    ''' <summary>
    ''' Habilita se o sistema deve solicitar senha ou não para cancelar um pedido no delivery
    ''' </summary>
    <JsonProperty>
    Public Shared Property Delivery_SolicitarSenhaCancelamento As Boolean
        Get
            Return My.Settings.DELIVERY_SolicitarSenhaCancelamento
        End Get
        Set(value As Boolean)
            My.Settings.DELIVERY_SolicitarSenhaCancelamento = value
        End Set
    End Property

    ''' <summary>
    ''' Habilita se o sistema deve aceitar automaticamente o pedido, em vez de aguardar a confirmação manual pela tela do atendente no delivery
    ''' </summary>
    <JsonProperty>
    Public Shared Property Delivery_AceiteAutomaticoPedidos As Boolean
        Get
            Return My.Settings.DELIVERY_AceiteAutomaticoPedidos
        End Get
        Set(value As Boolean)
            My.Settings.DELIVERY_AceiteAutomaticoPedidos = value
        End Set
    End Property


    ''' <summary>
    ''' Intervalo em milissegundos para o ciclo de atualização do banco cache
    ''' </summary>
    <JsonProperty>
    Public Shared Property Avancado_IntervaloCache As Short
        Get
            ' CShort narrows the stored value. Anything outside -32768 to 32767 throws
            ' OverflowException on read, so the longest interval that can be read is 32767 ms,
            ' about 32.7 s.
            Return CShort(My.Settings.Avancado_IntervaloCache)
        End Get
        Set(value As Short)
            ' The Short is widened into the setting, so any Short written here can always be
            ' read back.
            My.Settings.Avancado_IntervaloCache = value
        End Set
    End Property

    ''' <summary>
    ''' Modelo da balança utilizada - deve ser tratado com Converter
    ''' </summary>
    <JsonProperty>
    Public Shared Property Balanca_Modelo As Enuns.BalancaModelo
        Get
            ' CType does not check the number against the enum. An integer with no matching
            ' member is returned as that number, not rejected.
            Return CType(My.Settings.BALANCA_Modelo, Enuns.BalancaModelo)
        End Get
        Set(value As Enuns.BalancaModelo)
            ' Stored as its underlying integer, so renumbering enum members changes the
            ' meaning of values already saved.
            My.Settings.BALANCA_Modelo = CType(value, Integer)
        End Set
    End Property

    ''' <summary>
    ''' BaudRate utilizado na comunicação serial com a balança
    ''' </summary>
    <JsonProperty>
    Public Shared Property Balanca_BaudRate As Short
        Get
            ' The same Short range applies as for the cache interval. A stored rate above
            ' 32767 throws OverflowException when read, and this setter cannot write one.
            Return CShort(My.Settings.Balanca_BaudRate)
        End Get
        Set(value As Short)
            My.Settings.Balanca_BaudRate = value
        End Set
    End Property

    ''' <summary>
    ''' Porta de comunicação (serial) da balança
    ''' </summary>
    <JsonProperty>
    Public Shared Property Balanca_Porta As String
        Get
            Return My.Settings.BALANCA_Porta
        End Get
        Set(value As String)
            My.Settings.BALANCA_Porta = value
        End Set
    End Property

    ''' <summary>
    ''' String de conexão com o Banco de Dados
    ''' </summary>
    <JsonProperty>
    Public Shared ReadOnly Property ConnectionString As String
        Get
            ' For ACCESS, ServidorEndereco is used as the database file path and
            ' ServidorBancoDados, ServidorUsuario and ServidorPorta are not used.
            If ServidorTipo = Enuns.TipoServidor.ACCESS Then
                ' Values are inserted as they are, with no quoting. A value containing ';'
                ' splits into another key of the connection string.
                Return String.Format("Provider=Microsoft.Jet.OLEDB.4.0;Data Source={0};Jet OLEDB:Database Password={1};", ServidorEndereco, ServidorSenha)
            Else
                ' The port is placeholder {4}, placed after a comma in Server, which is the
                ' SQL Server host,port form. For example, address "srv" and port 1433 give
                ' "Server=srv,1433;".
                Return String.Format("Server={0},{4};Database={1};User Id={2};Password={3};", ServidorEndereco, ServidorBancoDados, ServidorUsuario, ServidorSenha, ServidorPorta)
            End If
        End Get
    End Property

    ''' <summary>
    ''' String de conexão com o Banco de Dados (Cache)
    ''' </summary>
    <JsonProperty>
    Public Shared ReadOnly Property ConnectionStringCache As String
        Get
            ' The file constants begin with a backslash, so the folder from PastaExecutavel is
            ' joined with no separator added. For example, folder "C:\App" gives
            ' "C:\App\Cache\cache.mdb".
            Return String.Format("Provider=Microsoft.Jet.OLEDB.4.0;Data Source={0}{1};Jet OLEDB:Database Password={2};", Informacoes.PastaExecutavel(), ARQUIVO_BD_CACHE, SENHA_BD_CACHE)
        End Get
    End Property

    ''' <summary>
    ''' String de conexão com o Banco de Dados (Cache Base)
    ''' </summary>
    <JsonProperty>
    Public Shared ReadOnly Property ConnectionStringCacheBase As String
        Get
            ' Same layout as ConnectionStringCache, but the file is under Cache\Base. Both
            ' cache files use the one password constant.
            Return String.Format("Provider=Microsoft.Jet.OLEDB.4.0;Data Source={0}{1};Jet OLEDB:Database Password={2};", Informacoes.PastaExecutavel(), ARQUIVO_BD_CACHE_BASE, SENHA_BD_CACHE)
        End Get
    End Property

    ''' <summary>
    ''' String de conexão com o Banco de Dados (Mesas)
    ''' </summary>
    <JsonProperty>
    Public Shared ReadOnly Property ConnectionStringMesas As String
        Get
            ' The {0} slot gets String.Empty, so ServidorMesas alone must be the full path of
            ' the tables database file.
            Return String.Format("Provider=Microsoft.Jet.OLEDB.4.0;Data Source={0}{1};Jet OLEDB:Database Password={2};", String.Empty, ServidorMesas, SENHA_BD_MESAS)
        End Get
    End Property

#End Region

#End Region

#Region "Registro de versao"

    ''' <summary>
    ''' Versao do SqlServer utilizado
    ''' </summary>
    <JsonProperty>
    Public Shared Property Registro_VersaoSqlServer As String
        Get
            Return My.Settings.Registro_VersaoSqlServer
        End Get
        Set(ByVal value As String)
            My.Settings.Registro_VersaoSqlServer = value
        End Set
    End Property

#End Region

#Region "Propriedades Gerais"

    ''' <summary>
    ''' Tipo de calculo do item
    ''' </summary>
    <JsonProperty>
    Public Shared Property TipoCalculoItem As Integer
        Get
            Return My.Settings.TipoCalculoItem
        End Get
        Set(ByVal value As Integer)
            My.Settings.TipoCalculoItem = value
        End Set
    End Property

#End Region

#Region "Email"

    ''' <summary>
    ''' email para enviar copia dos LD, MLF e envio de mesas
    ''' </summary>
    <JsonProperty>
    Public Shared Property EmailContabilidade As String
        Get
            Return My.Settings.EmailContabilidade
        End Get
        Set(ByVal value As String)
            My.Settings.EmailContabilidade = value
        End Set
    End Property

#End Region

#Region "RFID"

    ''' <summary>
    ''' Define se irá utilizar um leitor de RFID
    ''' </summary>
    <JsonProperty>
    Public Shared Property RFID_Ativar As Boolean
        Get
            Return My.Settings.RFID_Ativar
        End Get
        Set(ByVal value As Boolean)
            My.Settings.RFID_Ativar = value
        End Set
    End Property

    ''' <summary>
    ''' Porta de conexão do leitor de RFID
    ''' </summary>
    <JsonProperty>
    Public Shared Property RFID_Porta As Integer
        Get
            ' The port is kept as text. CInt throws InvalidCastException when the stored text
            ' is empty or not numeric, for example "COM1".
            Return CInt(My.Settings.RFID_Porta)
        End Get
        Set(ByVal value As Integer)
            ' Written back as decimal text, so a value set here always reads back through
            ' CInt.
            My.Settings.RFID_Porta = CStr(value)
        End Set
    End Property

    ''' <summary>
    ''' Endereco do leitor de RFID
    ''' </summary>
    <JsonProperty>
    Public Shared Property RFID_Endereco As String
        Get
            Return My.Settings.RFID_Endereco
        End Get
        Set(ByVal value As String)
            My.Settings.RFID_Endereco = value
        End Set
    End Property

    ''' <summary>
    ''' Tempo de delay para a busca no leitor de RFID
    ''' </summary>
    <JsonProperty>
    Public Shared Property RFID_DelayBusca As Integer
        Get
            Return My.Settings.RFID_DelayBusca
        End Get
        Set(ByVal value As Integer)
            My.Settings.RFID_DelayBusca = value
        End Set
    End Property

#End Region

#Region "Identificacao do PAF ECF"

    ''' <summary>
    ''' Definicao do IDENT_PAF_ECF
    ''' </summary>
#Region "Geral"

    ''' <summary>
    ''' From here on, each ECF_RG_ID_* property is a plain integer with no range or duplicate
    ''' check between the IDs.
    ''' </summary>
    <JsonProperty>
    Public Shared Property ECF_RG_ID_Geral As Integer
        Get
            Return My.Settings.ECF_RG_ID_Geral
        End Get
        Set(ByVal value As Integer)
            My.Settings.ECF_RG_ID_Geral = value
        End Set
    End Property

#End Region

#Region "Meios de Pagto"

    <JsonProperty>
    Public Shared Property ECF_RG_ID_MeiosPagto As Integer
        Get
            Return My.Settings.ECF_RG_ID_MeiosPagto
        End Get
        Set(ByVal value As Integer)
            My.Settings.ECF_RG_ID_MeiosPagto = value
        End Set
    End Property

#End Region

#Region "Identificacao do Paf do ECF"

    <JsonProperty>
    Public Shared Property ECF_RG_ID_IdentPafEcf As Integer
        Get
            Return My.Settings.ECF_RG_ID_IdentPafEcf
        End Get
        Set(ByVal value As Integer)
            My.Settings.ECF_RG_ID_IdentPafEcf = value
        End Set
    End Property

#End Region

#Region "DAVs Emitidos"

    <JsonProperty>
    Public Shared Property ECF_RG_ID_DavEmitidos As Integer
        Get
            Return My.Settings.ECF_RG_ID_DavEmitidos
        End Get
        Set(ByVal value As Integer)
            My.Settings.ECF_RG_ID_DavEmitidos = value
        End Set
    End Property

#End Region

#Region "Conferencia Mesa"

    <JsonProperty>
    Public Shared Property ECF_RG_ID_ConferenciaMesa As Integer
        Get
            Return My.Settings.ECF_RG_ID_ConferenciaMesa
        End Get
        Set(ByVal value As Integer)
            My.Settings.ECF_RG_ID_ConferenciaMesa = value
        End Set
    End Property

#End Region

#Region "Mesas Abertas"

    <JsonProperty>
    Public Shared Property ECF_RG_ID_MesasAbertas As Integer
        Get
            Return My.Settings.ECF_RG_ID_MesasAbertas
        End Get
        Set(ByVal value As Integer)
            My.Settings.ECF_RG_ID_MesasAbertas = value
        End Set
    End Property

#End Region

#Region "Transferencia Mesa"

    <JsonProperty>
    Public Shared Property ECF_RG_ID_TransferenciaMesa As Integer
        Get
            Return My.Settings.ECF_RG_ID_TransferenciaMesa
        End Get
        Set(ByVal value As Integer)
            My.Settings.ECF_RG_ID_TransferenciaMesa = value
        End Set
    End Property

#End Region

#Region "Abastecimento Pendente"

    <JsonProperty>
    Public Shared Property ECF_RG_ID_AbastecimentoPendente As Integer
        Get
            Return My.Settings.ECF_RG_ID_AbastecimentoPendente
        End Get
        Set(ByVal value As Integer)
            My.Settings.ECF_RG_ID_AbastecimentoPendente = value
        End Set
    End Property

#End Region

#Region "Encerrantes"

    <JsonProperty>
    Public Shared Property ECF_RG_ID_Encerrantes As Integer
        Get
            Return My.Settings.ECF_RG_ID_Encerrantes
        End Get
        Set(ByVal value As Integer)
            My.Settings.ECF_RG_ID_Encerrantes = value
        End Set
    End Property

#End Region

#Region "Configuração"

    <JsonProperty>
    Public Shared Property ECF_RG_ID_Configuracao As Integer
        Get
            Return My.Settings.ECF_RG_ID_Configuracao
        End Get
        Set(ByVal value As Integer)
            My.Settings.ECF_RG_ID_Configuracao = value
        End Set
    End Property

#End Region

#Region "Cartao Presente"

    <JsonProperty>
    Public Shared Property ECF_RG_ID_CartaoPresente As Integer
        Get
            Return My.Settings.ECF_RG_ID_CartaoPresente
        End Get
        Set(ByVal value As Integer)
            My.Settings.ECF_RG_ID_CartaoPresente = value
        End Set
    End Property

#End Region


    ''' <summary>
    ''' Definicao dos nomes dos Identificacao
    ''' </summary>
#Region "Geral"

    ''' <summary>
    ''' The ECF_RG_Nome_* properties are free text with no checks, read and written as they are.
    ''' </summary>
    <JsonProperty>
    Public Shared Property ECF_RG_Nome_Geral As String
        Get
            Return My.Settings.ECF_RG_Nome_Geral
        End Get
        Set(ByVal value As String)
            My.Settings.ECF_RG_Nome_Geral = value
        End Set
    End Property

#End Region

#Region "Meios de Pagto"

    <JsonProperty>
    Public Shared Property ECF_RG_Nome_MeiosPagto As String
        Get
            Return My.Settings.ECF_RG_Nome_MeiosPagto
        End Get
        Set(ByVal value As String)
            My.Settings.ECF_RG_Nome_MeiosPagto = value
        End Set
    End Property

#End Region

#Region "Identificacao do Paf do ECF"

    <JsonProperty>
    Public Shared Property ECF_RG_Nome_IdentPafEcf As String
        Get
            Return My.Settings.ECF_RG_Nome_IdentPafEcf
        End Get
        Set(ByVal value As String)
            My.Settings.ECF_RG_Nome_IdentPafEcf = value
        End Set
    End Property

#End Region

#Region "DAVs Emitidos"

    <JsonProperty>
    Public Shared Property ECF_RG_Nome_DavEmitidos As String
        Get
            Return My.Settings.ECF_RG_Nome_DavEmitidos
        End Get
        Set(ByVal value As String)
            My.Settings.ECF_RG_Nome_DavEmitidos = value
        End Set
    End Property

#End Region

#Region "Conferencia Mesa"

    <JsonProperty>
    Public Shared Property ECF_RG_Nome_ConferenciaMesa As String
        Get
            Return My.Settings.ECF_RG_Nome_ConferenciaMesa
        End Get
        Set(ByVal value As String)
            My.Settings.ECF_RG_Nome_ConferenciaMesa = value
        End Set
    End Property

#End Region

#Region "Mesas Abertas"

    <JsonProperty>
    Public Shared Property ECF_RG_Nome_MesasAbertas As String
        Get
            Return My.Settings.ECF_RG_Nome_MesasAbertas
        End Get
        Set(ByVal value As String)
            My.Settings.ECF_RG_Nome_MesasAbertas = value
        End Set
    End Property

#End Region

#Region "Transferencia Mesa"

    <JsonProperty>
    Public Shared Property ECF_RG_Nome_TransferenciaMesa As String
        Get
            Return My.Settings.ECF_RG_Nome_TransferenciaMesa
        End Get
        Set(ByVal value As String)
            My.Settings.ECF_RG_Nome_TransferenciaMesa = value
        End Set
    End Property

#End Region

#Region "Abastecimento Pendente"

    <JsonProperty>
    Public Shared Property ECF_RG_Nome_AbastecimentoPendente As String
        Get
            Return My.Settings.ECF_RG_Nome_AbastecimentoPendente
        End Get
        Set(ByVal value As String)
            My.Settings.ECF_RG_Nome_AbastecimentoPendente = value
        End Set
    End Property

#End Region

#Region "Encerrantes"

    <JsonProperty>
    Public Shared Property ECF_RG_Nome_Encerrantes As String
        Get
            Return My.Settings.ECF_RG_Nome_Encerrantes
        End Get
        Set(ByVal value As String)
            My.Settings.ECF_RG_Nome_Encerrantes = value
        End Set
    End Property

#End Region

#Region "Configuração"

    <JsonProperty>
    Public Shared Property ECF_RG_Nome_Configuracao As String
        Get
            Return My.Settings.ECF_RG_Nome_Configuracao
        End Get
        Set(ByVal value As String)
            My.Settings.ECF_RG_Nome_Configuracao = value
        End Set
    End Property

#End Region

#Region "Cartao Presente"

    <JsonProperty>
    Public Shared Property ECF_RG_Nome_CartaoPresente As String
        Get
            Return My.Settings.ECF_RG_Nome_CartaoPresente
        End Get
        Set(ByVal value As String)
            My.Settings.ECF_RG_Nome_CartaoPresente = value
        End Set
    End Property


#End Region

#End Region

#Region "Impressora"

#Region "Conferencia da Mesa"

    ''' <summary>
    ''' Tipo de impressão da Conferencia da Mesa
    ''' </summary>
    ''' <remarks>
    ''' OBSERVAÇÃO: é preciso fazer o tratamento de convert, pois nas configurações
    ''' esta como inteiro (para as novas confs) e quando o sistema salva, converte para
    ''' string e grava no XML
    ''' </remarks>
    <JsonProperty>
    Public Shared Property PMConferencia_TipoImpressao As Enuns.TipoImpressao
        Get
            ' The setting may hold the number as text, as the remarks above say. CType
            ' converts it, and text that is not a number throws InvalidCastException.
            Return CType(My.Settings.PMConferencia_TipoImpressao, Enuns.TipoImpressao)
        End Get
        Set(ByVal value As Enuns.TipoImpressao)
            ' Saved as its underlying integer, so the stored number must stay in step with the
            ' members of Enuns.TipoImpressao.
            My.Settings.PMConferencia_TipoImpressao = CType(value, Integer)
        End Set
    End Property

    ''' <summary>
    ''' DLL escolhida para o uso da impressão de conferencia da mesa
    ''' </summary>
    <JsonProperty>
    Public Shared Property PMConferencia_DLL_Fabricante As Enuns.PMDLLFabricante
        Get
            ' Same conversion rule as the print type: no range check against
            ' Enuns.PMDLLFabricante.
            Return CType(My.Settings.PMConferencia_DLL_Fabricante, Enuns.PMDLLFabricante)
        End Get
        Set(ByVal value As Enuns.PMDLLFabricante)
            My.Settings.PMConferencia_DLL_Fabricante = CType(value, Integer)
        End Set
    End Property

    ''' <summary>
    ''' Tipo da impressora para a impressao de conferencia 
    ''' </summary>
    <JsonProperty>
    Public Shared Property PMConferencia_DLL_Modelo As String
        Get
            Return My.Settings.PMConferencia_DLL_Modelo
        End Get
        Set(ByVal value As String)
            My.Settings.PMConferencia_DLL_Modelo = value
        End Set
    End Property

    ''' <summary>
    ''' Define a porta de impressão de conferencia ao qual a impressora esta conectada
    ''' </summary>
    <JsonProperty>
    Public Shared Property PMConferencia_Porta As String
        Get
            Return My.Settings.PMConferencia_Porta
        End Get
        Set(ByVal value As String)
            My.Settings.PMConferencia_Porta = value
        End Set
    End Property

    ''' <summary>
    ''' Velocidade da porta de impressão de conferencia
    ''' </summary>
    <JsonProperty>
    Public Shared Property PMConferencia_Velocidade As String
        Get
            ' Speed is kept as text. It is not checked or converted here, so any string set is
            ' read back unchanged.
            Return My.Settings.PMConferencia_Velocidade
        End Get
        Set(ByVal value As String)
            My.Settings.PMConferencia_Velocidade = value
        End Set
    End Property

    ''' <summary>
    ''' Conf de impressora padrao para saida de impressao de Conferencia
    ''' </summary>
    <JsonProperty>
    Public Shared Property Conferencia_Impressora As String
        Get
            Return My.Settings.Conferencia_Impressora
        End Get
        Set(ByVal value As String)
            My.Settings.Conferencia_Impressora = value
        End Set
    End Property

#End Region

#Region "Propriedades Gerais"

    ''' <summary>
    ''' Tipo de impressão do produto
    ''' </summary>
    ''' <remarks>
    ''' OBSERVAÇÃO: é preciso fazer o tratamento de convert, pois nas configurações
    ''' esta como inteiro (para as novas confs) e quando o sistema salva, converte para
    ''' string e grava no XML
    ''' </remarks>
    <JsonProperty>
    Public Shared Property PMTipoImpressao As Enuns.TipoImpressao
        Get
            ' Same conversion as PMConferencia_TipoImpressao, applied to the general print
            ' setting.
            Return CType(My.Settings.PM_TipoImpressao, Enuns.TipoImpressao)
        End Get
        Set(ByVal value As Enuns.TipoImpressao)
            My.Settings.PM_TipoImpressao = CType(value, Integer)
        End Set
    End Property

    ''' <summary>
    ''' DLL escolhida para o uso da impressão
    ''' </summary>
    <JsonProperty>
    Public Shared Property PMDLL_Fabricante As Enuns.PMDLLFabricante
        Get
            ' An integer with no matching member of Enuns.PMDLLFabricante is returned as it
            ' is.
            Return CType(My.Settings.PM_DLL_Fabricante, Enuns.PMDLLFabricante)
        End Get
        Set(ByVal value As Enuns.PMDLLFabricante)
            My.Settings.PM_DLL_Fabricante = CType(value, Integer)
        End Set
    End Property

    ''' <summary>
    ''' Tipo da impressora para a impressao
    ''' </summary>
    <JsonProperty>
    Public Shared Property PMDLL_Modelo As String
        Get
            Return My.Settings.PM_DLL_Modelo
        End Get
        Set(ByVal value As String)
            My.Settings.PM_DLL_Modelo = value
        End Set
    End Property

    ''' <summary>
    ''' Define a porta de impressão ao qual a impressora esta conectada
    ''' </summary>
    <JsonProperty>
    Public Shared Property PMPorta As String
        Get
            Return My.Settings.PM_Porta
        End Get
        Set(ByVal value As String)
            My.Settings.PM_Porta = value
        End Set
    End Property

    ''' <summary>
    ''' Define se irá forçar o corte de página mesmo não estando configurado
    ''' </summary>
    <JsonProperty>
    Public Shared Property PMForcarCortePagina As Boolean
        Get
            Return My.Settings.PM_ForcarCortePagina
        End Get
        Set(value As Boolean)
            My.Settings.PM_ForcarCortePagina = value
        End Set
    End Property

    ''' <summary>
    ''' Velocidade da porta de impressão
    ''' </summary>
    <JsonProperty>
    Public Shared Property PMVelocidade As String
        Get
            ' Kept as text with no checking, like the conference printer speed.
            Return My.Settings.PM_Velocidade
        End Get
        Set(ByVal value As String)
            My.Settings.PM_Velocidade = value
        End Set
    End Property

    ''' <summary>
    ''' Define o texto que será impresso no cabeçalho
    ''' </summary>
    Public Shared Property PMLogo As String
        Get
            Return My.Settings.PM_Logo
        End Get
        Set(ByVal value As String)
            My.Settings.PM_Logo = value
        End Set
    End Property

    ''' <summary>
    ''' Define se imprimirá o cabeçalho de cada página
    ''' </summary>
    <JsonProperty>
    Public Shared Property PMImprimirCabecalho As Boolean
        Get
            Return My.Settings.PM_ImprimirCabecalho
        End Get
        Set(ByVal value As Boolean)
            My.Settings.PM_ImprimirCabecalho = value
        End Set
    End Property

#End Region

#End Region

#Region "Restaurar Valores Padrões"

    ''' <summary>
    ''' Restaura os valores padrão das configurações
    ''' </summary>
    Public Shared Sub RestaurarPadrao()
        ' Resets every setting kept by My.Settings, not only those exposed here. All
        ' properties in this class return the defaults right away.
        My.Settings.Reset()
    End Sub

#End Region

#Region "Clonar Objeto"

    ''' <summary>
    ''' Deep copy by binary round trip. Only instance state is copied. The Shared properties in
    ''' this class read and write the one My.Settings object, so a clone and the original always
    ''' see the same settings.
    ''' </summary>
    Public Function Clone() As Object

        Using memoryStream As New System.IO.MemoryStream()
            ' BinaryFormatter throws a SerializationException if this type or any instance
            ' field it holds is not marked serializable.
            Dim binaryFormatter As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter

            binaryFormatter.Serialize(memoryStream, Me)

            ' The stream is left at its end after Serialize; Deserialize must start reading
            ' from the first byte.
            memoryStream.Position = 0

            ' The cast cannot fail for a stream written from this same instance. The result is
            ' returned as Object, so callers cast again.
            Return DirectCast(binaryFormatter.Deserialize(memoryStream), MireriaConfig)
        End Using

    End Function

#End Region

#Region "Salvar / Recarregar"

    ''' <summary>
    ''' Write-only switch on the shared settings object. It is not per instance, even though it
    ''' is set through an instance.
    ''' </summary>
    Public WriteOnly Property DoNotRaisePropertyChanged As Boolean
        Set(ByVal value As Boolean)

            ' The check reads the flag before it is overwritten. Pending settings are saved
            ' only when the flag was already on, so turning it off (or setting it again while
            ' on) saves the changes collected while it was on. Swapping the two steps would
            ' decide on the new value instead.
            If My.Settings.DoNotRaisePropertyChanged Then
                My.Settings.Save()
            End If

            ' Stored after the optional save, so the new value itself is part of any later
            ' save, not this one.
            My.Settings.DoNotRaisePropertyChanged = value

        End Set
    End Property

    Public Sub Reload()

        ' Rereads stored values and discards any change made through the setters since the
        ' last save.
        My.Settings.Reload()

    End Sub

#End Region

    <JsonProperty>
    Public Shared ReadOnly Property AutoUpdate_Ambiente As AutoUpdateAmbiente.Tipo
        Get
            ' Declared without a value, so it holds the default of AutoUpdateAmbiente.Tipo
            ' until TryParse assigns it.
            Dim ret As AutoUpdateAmbiente.Tipo
            ' The Boolean result is ignored. Whatever ret holds after the call is returned,
            ' and no exception reaches the caller.
            AutoUpdateAmbiente.TryParse(My.Settings.AutoUpdate_Ambiente, ret)
            Return ret
        End Get
    End Property

#Region "Brivevo"

    ''' <summary>
    ''' Texto serializado das configurações da conexão.
    ''' </summary>
    <JsonProperty>
    Public Shared Property BRIVEVO_Config As String
        Get
            ' Kept as the serialized text. It is neither parsed nor checked here, so a
            ' malformed value only fails where it is deserialized.
            Return My.Settings.BRIVEVO_Config
        End Get
        Set(ByVal value As String)
            My.Settings.BRIVEVO_Config = value
        End Set
    End Property


    ''' <summary>
    ''' Tempo máximo de espera por uma mensagem do Brivevo
    ''' </summary>
    ''' <value>Integer</value>
    ''' <returns>Integer</returns>
    <JsonProperty>
    Public Shared Property BrivevoTimeout As Integer
        Get
            ' Plain integer with no lower bound applied. Zero or a negative value is passed
            ' through as set.
            Return My.Settings.BRIVEVO_Timeout
        End Get
        Set(ByVal value As Integer)
            My.Settings.BRIVEVO_Timeout = value
        End Set
    End Property


    ''' <summary>
    ''' Quantidade de produtos retornados por ciclo de integração com a API
    ''' </summary>
    <JsonProperty>
    Public Shared Property BRIVEVO_PerPageProdutos As Integer
        Get
            ' Page size is passed through without limits. Zero is stored and returned like any
            ' other number.
            Return My.Settings.BRIVEVO_PerPageProdutos
        End Get
        Set(ByVal value As Integer)
            My.Settings.BRIVEVO_PerPageProdutos = value
        End Set
    End Property

    ''' <summary>
    ''' Quantidade de pedidos retornados por ciclo de integração com a API
    ''' </summary>
    <JsonProperty>
    Public Shared Property BRIVEVO_PerPagePedidos As Integer
        Get
            Return My.Settings.BRIVEVO_PerPagePedidos
        End Get
        Set(ByVal value As Integer)
            My.Settings.BRIVEVO_PerPagePedidos = value
        End Set
    End Property

    ''' <summary>
    ''' Define se irá utilizar a API v2 da Brivevo
    ''' </summary>
    <JsonProperty>
    Public Shared Property BRIVEVO_ApiVendas_V2 As Boolean
        Get
            Return My.Settings.BRIVEVO_ApiVendas_V2
        End Get
        Set(ByVal value As Boolean)
            My.Settings.BRIVEVO_ApiVendas_V2 = value
        End Set
    End Property

    ''' <summary>
    ''' Define se os logs de integração com o Brivevo serão gravados ou não
    ''' </summary>
    <JsonProperty>
    Public Shared Property BRIVEVO_GravarLogs As Boolean
        Get
            Return My.Settings.BRIVEVO_GravarLogs
        End Get
        Set(ByVal value As Boolean)
            My.Settings.BRIVEVO_GravarLogs = value
        End Set
    End Property


    ''' <summary>
    ''' Texto serializado das configurações do Selfhost.
    ''' </summary>
    <JsonProperty>
    Public Shared Property SELFHOST_Config As String
        Get
            ' Serialized text, stored and returned without parsing, like BRIVEVO_Config.
            Return My.Settings.SELFHOST_Config
        End Get
        Set(ByVal value As String)
            My.Settings.SELFHOST_Config = value
        End Set
    End Property

    ''' <summary>
    ''' Data de referência das Mercadorias - Quando o meio realiza uma requisição com TimeStamp, 
    ''' são retornados apenas os registros posteriores à data informada
    ''' </summary>
    <JsonProperty>
    Public Shared Property BRIVEVO_MercadoriasTimeStamp As String
        Get
            ' Kept as a string with no date parsing. The format is whatever was last written,
            ' and an empty value is returned as empty.
            Return My.Settings.BRIVEVO_MercadoriasTimeStamp
        End Get
        Set(ByVal value As String)
            My.Settings.BRIVEVO_MercadoriasTimeStamp = value
        End Set
    End Property

    ''' <summary>
    ''' Data de referência dos Clientes - Quando o meio realiza uma requisição com TimeStamp, 
    ''' são retornados apenas os registros posteriores à data informada
    ''' </summary>
    <JsonProperty>
    Public Shared Property BRIVEVO_ClientesTimeStamp As String
        Get
            ' Same text-only handling as the goods timestamp, with no format check.
            Return My.Settings.BRIVEVO_ClientesTimeStamp
        End Get
        Set(ByVal value As String)
            My.Settings.BRIVEVO_ClientesTimeStamp = value
        End Set
    End Property

    ''' <summary>
    ''' Data de referência dos Funcionários - Quando o meio realiza uma requisição com TimeStamp, 
    ''' são retornados apenas os registros posteriores à data informada
    ''' </summary>
    Public Shared Property BRIVEVO_FuncionariosTimeStamp As String
        Get
            ' Same text-only handling as the other timestamps.
            Return My.Settings.BRIVEVO_FuncionariosTimeStamp
        End Get
        Set(ByVal value As String)
            My.Settings.BRIVEVO_FuncionariosTimeStamp = value
        End Set
    End Property

#End Region


#Region "MEI"

    ''' <summary>
    ''' Define se o Módulo MEI está ativado ou não
    ''' </summary>
    <JsonProperty>
    Public Shared Property MEI_Ativado As Boolean
        Get
            Return My.Settings.MEI_Ativado
        End Get
        Set(ByVal value As Boolean)
            My.Settings.MEI_Ativado = value
        End Set
    End Property

    ''' <summary>
    ''' Define qual ação o sistema deve realizar após finalizar uma venda no caixa, visando otimizar o processo da venda
    ''' </summary>
    <JsonProperty>
    Public Shared Property MEI_AcaoPosVenda As String
        Get
            ' Free text. Which actions are valid is decided where the value is read, not here.
            Return My.Settings.MEI_AcaoPosVenda
        End Get
        Set(ByVal value As String)
            My.Settings.MEI_AcaoPosVenda = value
        End Set
    End Property

#End Region

#Region "iFood"

    ''' <summary>
    ''' Define se a integração com o iFood está ativada ou não
    ''' </summary>
    <JsonProperty>
    Public Shared Property IFOOD_Ativado As Boolean
        Get
            Return My.Settings.IFOOD_Ativado
        End Get
        Set(ByVal value As Boolean)
            My.Settings.IFOOD_Ativado = value
        End Set
    End Property


    ''' <summary>
    ''' Define se a conectividade está totalmente configurada
    ''' </summary>
    <JsonProperty>
    Public Shared Property IFOOD_Homologacao As Boolean
        Get
            Return My.Settings.IFOOD_Homologacao
        End Get
        Set(ByVal value As Boolean)
            My.Settings.IFOOD_Homologacao = value
        End Set
    End Property

    ''' <summary>
    ''' Define se, quando o impresso acionar o botão para despachar o pedido o 
    ''' Faturar Delivery é realizado automaticamente
    ''' </summary>
    <JsonProperty>
    Public Shared Property IFOOD_FaturarDeliveryDespachar As Boolean
        Get
            Return My.Settings.IFOOD_FaturarDeliveryDespachar
        End Get
        Set(value As Boolean)
            My.Settings.IFOOD_FaturarDeliveryDespachar = value
        End Set
    End Property

    ''' <summary>
    ''' Define se, ao aceitar um pedido, o sistema imprimirá automaticamente o pedido
    ''' </summary>
    <JsonProperty>
    Public Shared Property IFOOD_ImprimirDeliveryAceitar As Boolean
        Get
            Return My.Settings.IFOOD_ImprimirDeliveryAceitar
        End Get
        Set(ByVal value As Boolean)
            My.Settings.IFOOD_ImprimirDeliveryAceitar = value
        End Set
    End Property

    ''' <summary>
    ''' Define se, ao despachar um pedido, o sistema imprimirá automaticamente o pedido
    ''' </summary>
    <JsonProperty>
    Public Shared Property IFOOD_ImprimirDeliveryDespachar As Boolean
        Get
            Return My.Settings.IFOOD_ImprimirDeliveryDespachar
        End Get
        Set(ByVal value As Boolean)
            My.Settings.IFOOD_ImprimirDeliveryDespachar = value
        End Set
    End Property

    ''' <summary>
    ''' Define se o alerta sonoro do iFood será utilizado
    ''' </summary>
    <JsonProperty>
    Public Shared Property IFOOD_AvisoSonoro As Boolean
        Get
            Return My.Settings.IFOOD_AvisoSonoro
        End Get
        Set(ByVal value As Boolean)
            My.Settings.IFOOD_AvisoSonoro = value
        End Set
    End Property

#End Region

End Class
