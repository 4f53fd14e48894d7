' Maps settings for the Mobilidade, PAF-ECF, POSTO and Bar areas, plus database and application
' version values, onto Shared properties of the partial MireriaConfig class. A read goes to
' My.Settings and a write assigns it there. Some properties convert on the way: enums are stored
' as integers or names, dates as text, folder paths fall back to their declared defaults, and one
' database version is capped on read. A few properties are aliases that reach a setting through
' another member, so two names can show one value. Most carry JsonProperty so they can take part
' in JSON handling through Newtonsoft.Json.
Imports System.IO
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Serialization
Imports System.ComponentModel
Imports Mireria.Configuracao.Fiscal
Imports Mireria.Configuracao.Modelos
Imports System.Reflection

Partial Public Class MireriaConfig

#Region "Mobilidade"

    ''' <summary>
    ''' Every property here is Shared, and most pass straight through to My.Settings. A change is
    ''' seen at once by every caller in the process, and there is no per-instance copy.
    ''' </summary>
    <JsonProperty>
    Public Shared Property Mobilidade_IntervaloReinicio As Integer
        Get
            ' The setters in this file change only the in-memory My.Settings value, and none of
            ' them calls My.Settings.Save. Whether a change outlives the process therefore depends
            ' on when the settings are saved.
            Return My.Settings.MOBILIDADE_IntervaloReinicio
        End Get
        Set(value As Integer)
            ' There is no range check, so 0 or a negative interval is stored as given and readers
            ' of the setting must cope with it. Every other Integer interval setter in this file
            ' behaves the same way.
            My.Settings.MOBILIDADE_IntervaloReinicio = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property Mobilidade_IntegracaoTerceiros As Boolean
        Get
            Return My.Settings.MOBILIDADE_IntegracaoTerceiros
        End Get
        Set(value As Boolean)
            My.Settings.MOBILIDADE_IntegracaoTerceiros = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property Mobilidade_Servidor As String
        Get
            Return My.Settings.MOBILIDADE_Servidor
        End Get
        Set(value As String)
            ' Server, user, password and database are four independent settings. Changing one does
            ' not clear or check the others, so switching to another server means setting all
            ' four. Nothing and "" are stored as given.
            My.Settings.MOBILIDADE_Servidor = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property Mobilidade_ServidorUsuario As String
        Get
            Return My.Settings.MOBILIDADE_ServidorUsuario
        End Get
        Set(value As String)
            My.Settings.MOBILIDADE_ServidorUsuario = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property Mobilidade_ServidorSenha As String
        Get
            Return My.Settings.MOBILIDADE_ServidorSenha
        End Get
        Set(value As String)
            My.Settings.MOBILIDADE_ServidorSenha = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property Mobilidade_ServidorDatabase As String
        Get
            Return My.Settings.MOBILIDADE_ServidorDatabase
        End Get
        Set(value As String)
            My.Settings.MOBILIDADE_ServidorDatabase = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property Mobilidade_IntervaloAsyncMercadoria As Integer
        Get
            ' Each of the four IntervaloAsync properties has its own setting and none falls back
            ' to another. Changing this one leaves the rest untouched, even when it is 0.
            Return My.Settings.MOBILIDADE_IntervaloAsyncMercadoria
        End Get
        Set(value As Integer)
            My.Settings.MOBILIDADE_IntervaloAsyncMercadoria = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property Mobilidade_IntervaloAsyncVendedor As Integer
        Get
            Return My.Settings.MOBILIDADE_IntervaloAsyncVendedor
        End Get
        Set(value As Integer)
            My.Settings.MOBILIDADE_IntervaloAsyncVendedor = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property Mobilidade_IntervaloAsyncObservacao As Integer
        Get
            ' The backing setting is named MOBILIDADE_IntervaloAsyncObervacao, not after this
            ' property. Settings are looked up by name, so renaming it would stop existing saved
            ' values from being read.
            Return My.Settings.MOBILIDADE_IntervaloAsyncObervacao
        End Get
        Set(value As Integer)
            My.Settings.MOBILIDADE_IntervaloAsyncObervacao = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property Mobilidade_IntervaloAsyncPedido As Integer
        Get
            Return My.Settings.MOBILIDADE_IntervaloAsyncPedido
        End Get
        Set(value As Integer)
            My.Settings.MOBILIDADE_IntervaloAsyncPedido = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property Mobilidade_ImpressoraCozinha As String
        Get
            ' The printer name is passed through as text and is not checked against installed
            ' printers here, so Nothing or an unknown name is stored as given.
            Return My.Settings.MOBILIDADE_ImpressoraCozinha
        End Get
        Set(value As String)
            My.Settings.MOBILIDADE_ImpressoraCozinha = value
        End Set
    End Property

    ''' <summary>
    ''' Sits in this region but reads and writes the MODULOS_ setting of the same name.
    ''' </summary>
    <JsonProperty>
    Public Shared Property Modulos_SolicitarSenhaGerenciamentoNFCe As Boolean
        Get
            Return My.Settings.MODULOS_SolicitarSenhaGerenciamentoNFCe
        End Get
        Set(value As Boolean)
            My.Settings.MODULOS_SolicitarSenhaGerenciamentoNFCe = value
        End Set
    End Property

#End Region

#Region "PAF-ECF"

    ''' <summary>
    ''' HabilitarPAFECF reads and writes this same setting. If a JSON object gives both names
    ''' different values, the result is whichever setter ran last.
    ''' </summary>
    <JsonProperty>
    Public Shared Property PAF_Habilita As Boolean
        Get
            Return My.Settings.PAF_Habilita
        End Get
        Set(value As Boolean)
            My.Settings.PAF_Habilita = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property PAF_PastaEspelhoMFD As String
        Get
            Return My.Settings.PAF_PastaEspelhoMFD
        End Get
        Set(value As String)
            ' Nothing or an empty string restores the default declared for this setting, so an
            ' empty folder path is never stored. The other PAF folder setters below follow the
            ' same rule.
            If String.IsNullOrEmpty(value) Then value = CType(My.Settings.PropertyValues("PAF_PastaEspelhoMFD").Property.DefaultValue, String)
            My.Settings.PAF_PastaEspelhoMFD = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property PAF_PastaArquivoMFD As String
        Get
            Return My.Settings.PAF_PastaArquivoMFD
        End Get
        Set(value As String)
            ' Only Nothing and "" trigger the default. A path made of spaces, such as " ", is not
            ' empty and is stored as it is.
            If String.IsNullOrEmpty(value) Then value = CType(My.Settings.PropertyValues("PAF_PastaArquivoMFD").Property.DefaultValue, String)
            My.Settings.PAF_PastaArquivoMFD = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property PAF_PastaMemoriaFiscal As String
        Get
            Return My.Settings.PAF_PastaMemoriaFiscal
        End Get
        Set(value As String)
            If String.IsNullOrEmpty(value) Then value = CType(My.Settings.PropertyValues("PAF_PastaMemoriaFiscal").Property.DefaultValue, String)
            My.Settings.PAF_PastaMemoriaFiscal = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property PAF_PastaSintegra As String
        Get
            Return My.Settings.PAF_PastaSintegra
        End Get
        Set(value As String)
            If String.IsNullOrEmpty(value) Then value = CType(My.Settings.PropertyValues("PAF_PastaSintegra").Property.DefaultValue, String)
            My.Settings.PAF_PastaSintegra = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property PAF_PastaDemaisArquivos As String
        Get
            Return My.Settings.PAF_PastaDemaisArquivos
        End Get
        Set(value As String)
            If String.IsNullOrEmpty(value) Then value = CType(My.Settings.PropertyValues("PAF_PastaDemaisArquivos").Property.DefaultValue, String)
            My.Settings.PAF_PastaDemaisArquivos = value
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes the same setting as PAF_Habilita, so writing either property changes both.
    ''' </summary>
    <JsonProperty>
    Public Shared Property HabilitarPAFECF As Boolean
        Get
            Return My.Settings.PAF_Habilita
        End Get
        Set(value As Boolean)
            My.Settings.PAF_Habilita = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property PAF_NumeroLaudo As String
        Get
            Return "POL1212016"
        End Get
        Set(value As String)
            My.Settings.PAF_NumeroLaudo = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property PAF_ECF_Codigo() As String
        Get
            ' The property name drops Nacional, but the backing setting is PAF_ECF_CodigoNacional.
            ' Search by that name when tracing where the value is stored.
            Return My.Settings.PAF_ECF_CodigoNacional
        End Get
        Set(value As String)
            My.Settings.PAF_ECF_CodigoNacional = value
        End Set
    End Property

    ''' <summary>
    ''' Alias of PAF_ECF_NumeroFabricacao. Reading or writing this property goes through that one to
    ''' My.Settings.PAF_ECF_NumeroFabricacao.
    ''' </summary>
    <JsonProperty>
    Public Shared Property PAF_ECF_NumeroSerie() As String
        Get
            Return PAF_ECF_NumeroFabricacao
        End Get
        Set(value As String)
            PAF_ECF_NumeroFabricacao = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property PAF_ECF_MFAdicional() As String
        Get
            ' A stored empty string is returned as a single space, and so is Nothing, because VB
            ' treats it as equal to "". Callers therefore never get an empty value. The setter
            ' still stores whatever it is given, including "".
            Return CStr(IIf(My.Settings.PAF_ECF_MFAdicional = "", " ", My.Settings.PAF_ECF_MFAdicional))
        End Get
        Set(value As String)
            My.Settings.PAF_ECF_MFAdicional = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property PAF_ECF_Modelo() As String
        Get
            Return My.Settings.PAF_ECF_Modelo
        End Get
        Set(value As String)
            My.Settings.PAF_ECF_Modelo = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property PAF_ECF_Marca() As String
        Get
            Return My.Settings.PAF_ECF_Marca
        End Get
        Set(value As String)
            My.Settings.PAF_ECF_Marca = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property PAF_ECF_Tipo() As String
        Get
            ' The type is kept as free text rather than an enum, so any string is accepted and
            ' nothing maps it to a fixed set here.
            Return My.Settings.PAF_ECF_Tipo
        End Get
        Set(value As String)
            My.Settings.PAF_ECF_Tipo = value
        End Set
    End Property

    ''' <summary>
    ''' PAF_ECF_NumeroSerie reads and writes through this property, so any check or conversion added
    ''' here also applies to that alias.
    ''' </summary>
    <JsonProperty>
    Public Shared Property PAF_ECF_NumeroFabricacao() As String
        Get
            Return My.Settings.PAF_ECF_NumeroFabricacao
        End Get
        Set(value As String)
            My.Settings.PAF_ECF_NumeroFabricacao = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property PAF_ECF_NumeroSequencial() As Integer
        Get
            ' The number is stored as an Integer setting, and nothing here increments it. A caller
            ' that advances the sequence has to read it, add to it and write it back.
            Return My.Settings.PAF_ECF_NumeroSequencial
        End Get
        Set(value As Integer)
            My.Settings.PAF_ECF_NumeroSequencial = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property PAF_ECF_NumeroUsuario() As String
        Get
            ' The value is kept as text, so leading zeros in the stored value survive a read and
            ' write, which would not happen if it were held as a number.
            Return My.Settings.PAF_ECF_NumeroUsuario
        End Get
        Set(value As String)
            My.Settings.PAF_ECF_NumeroUsuario = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property PAF_ECF_SW_Data() As Date
        Get
            ' CDate parses the stored text with the current culture. It throws
            ' InvalidCastException when the text is empty or not a date, so this getter fails
            ' until a value has been set. The setter writes with CStr, which also depends on
            ' culture, so text saved under one culture may not read back under another.
            Return CDate(My.Settings.PAF_ECF_SWData)
        End Get
        Set(value As Date)
            ' CStr of a Date whose time is exactly midnight writes only the date part. Any other
            ' time of day is written into the text as well, and CDate reads both forms back.
            My.Settings.PAF_ECF_SWData = CStr(value)
        End Set
    End Property

    <JsonProperty>
    Public Shared Property PAF_ECF_SW_Hora() As Date
        Get
            ' Same conversion rules as PAF_ECF_SW_Data. The getter throws on empty or unparseable
            ' text, and both directions use the current culture.
            Return CDate(My.Settings.PAF_ECF_SWHora)
        End Get
        Set(value As Date)
            ' CStr of a Date whose date part is the default Date value writes only the time. CDate
            ' reads such text back onto that same default date, so a time-only value round-trips.
            My.Settings.PAF_ECF_SWHora = CStr(value)
        End Set
    End Property

    <JsonProperty>
    Public Shared Property PAF_ECF_SW_Versao() As String
        Get
            Return My.Settings.PAF_ECF_SWVersao
        End Get
        Set(value As String)
            My.Settings.PAF_ECF_SWVersao = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property PAF_ECF_FatorCancelamentoDaruma() As Integer
        Get
            ' The Integer factor is stored as given, with no check on its sign or range.
            Return My.Settings.PAF_ECF_FatorCancelamentoDaruma
        End Get
        Set(value As Integer)
            My.Settings.PAF_ECF_FatorCancelamentoDaruma = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property PAF_ECF_Solicitar() As Boolean
        Get
            ' Backed by the setting PAF_ECF_SolicitarSenhaRZ.
            Return My.Settings.PAF_ECF_SolicitarSenhaRZ
        End Get
        Set(value As Boolean)
            My.Settings.PAF_ECF_SolicitarSenhaRZ = value
        End Set
    End Property

#End Region

    <JsonProperty>
    Public Shared ReadOnly Property VersaoBuild As String
        Get
            ' This is fixed text, not read from the assembly. It changes only when this literal is
            ' edited and can differ from VersaoAplicativo.
            Return "(2025.05)"
        End Get
    End Property

    <JsonProperty>
    Public Shared ReadOnly Property VersaoAplicativo As String
        Get
            ' Reports the version of the process's entry executable, not necessarily of this
            ' assembly. GetEntryAssembly returns Nothing when the process has no managed entry
            ' point, and this getter then throws NullReferenceException.
            Return System.Reflection.Assembly.GetEntryAssembly().GetName().Version.ToString
        End Get
    End Property

    ''' <summary>
    ''' VersaoBancoDefault, VersaoBanco, VersaoBancoRetaguarda, VersaoBancoMesas and
    ''' VersaoMemoriaFiscal carry no JsonProperty attribute, unlike the properties around them.
    ''' </summary>
    Public Shared ReadOnly Property VersaoBancoDefault As Integer
        Get
            ' This is the upper bound that VersaoBanco applies. Raising it lets higher
            ' VersaoBancoRetaguarda values through unchanged.
            Return 83
        End Get
    End Property

    ''' <summary>
    ''' This value is derived and read-only. It has no lower bound, so a stored 0 or negative
    ''' VersaoBancoRetaguarda comes through unchanged.
    ''' </summary>
    Public Shared ReadOnly Property VersaoBanco As Integer
        Get
            ' Caps the version at VersaoBancoDefault, so a higher back-office value is never
            ' passed on. For example, a VersaoBancoRetaguarda of 90 gives 83, and 70 gives 70.
            If VersaoBancoRetaguarda > VersaoBancoDefault Then Return VersaoBancoDefault
            ' Equal values pass through unchanged. A stored 83 gives 83, because the check above
            ' uses > rather than >=.
            Return VersaoBancoRetaguarda
        End Get
    End Property

    ''' <summary>
    ''' This is the raw stored value. Read VersaoBanco to get the capped value.
    ''' </summary>
    Public Shared Property VersaoBancoRetaguarda As Integer
        Get
            Return My.Settings.VersaoBancoRetaguarda
        End Get
        Set(value As Integer)
            ' Any integer is accepted here. Writing 90 stores 90 and reads back as 90 from this
            ' property, and only VersaoBanco applies the cap.
            My.Settings.VersaoBancoRetaguarda = value
        End Set
    End Property

    ''' <summary>
    ''' This getter returns a literal on every read and the property has no setter. Changing the
    ''' value means editing this line.
    ''' </summary>
    Public Shared ReadOnly Property VersaoBancoMesas As Integer
        Get
            Return 32
        End Get
    End Property

    Public Shared Property VersaoMemoriaFiscal As Integer
        Get
            ' This is a plain pass-through to My.Settings.VersaoMemoriaFiscal. Unlike VersaoBanco,
            ' no cap or bound is applied on read.
            Return My.Settings.VersaoMemoriaFiscal
        End Get
        Set(value As Integer)
            My.Settings.VersaoMemoriaFiscal = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property PAF_Perfil As String
        Get
            ' Backed by the setting PAF_PERFIL. The text is stored as given, with no check against
            ' a fixed list of profiles.
            Return My.Settings.PAF_PERFIL
        End Get

        Set(value As String)
            My.Settings.PAF_PERFIL = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property Modulos_RecebimentoObrigarValorCorrigido As Boolean
        Get
            ' This property sits outside every region and writes the MODULOS_ setting of the same
            ' name.
            Return My.Settings.MODULOS_RecebimentoObrigarValorCorrigido
        End Get
        Set(value As Boolean)
            My.Settings.MODULOS_RecebimentoObrigarValorCorrigido = value
        End Set
    End Property

#Region "POSTO"

    ''' <summary>
    ''' Sits in this region but reads and writes PAF_ReducoesRestantes.
    ''' </summary>
    <JsonProperty>
    Public Shared Property PAF_ReducoesRestantes As Integer
        Get
            ' Any integer is stored here, including 0 and negatives. Nothing in this property
            ' counts the value down.
            Return My.Settings.PAF_ReducoesRestantes
        End Get
        Set(value As Integer)
            My.Settings.PAF_ReducoesRestantes = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property POSTO_HOSTIP As String
        Get
            ' Host and port are separate settings. The host text is stored as given and is not
            ' parsed as an address here, so an IP, a host name or Nothing is accepted alike.
            Return My.Settings.POSTO_HostIP
        End Get
        Set(value As String)
            My.Settings.POSTO_HostIP = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property POSTO_PORTA As Integer
        Get
            ' Any Integer is stored, including values outside the 0 to 65535 port range. Nothing
            ' checks it here.
            Return My.Settings.POSTO_Porta
        End Get
        Set(value As Integer)
            My.Settings.POSTO_Porta = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property POSTO_Concentrador As Posto.Modelos.Concentradores
        Get
            ' The setting holds the enum member's name, as written by ToString below, not its
            ' numeric value. Renaming a Concentradores member changes the text written from then
            ' on.
            Return Posto.Modelos.Conversao.TryParse(My.Settings.POSTO_Concentrador)
        End Get
        Set(value As Posto.Modelos.Concentradores)
            ' For a value with no named Concentradores member, ToString writes the number as text,
            ' for example "7". What a later read returns then depends on how Conversao.TryParse
            ' treats that text.
            My.Settings.POSTO_Concentrador = value.ToString
        End Set
    End Property

#End Region

#Region "Bar"

    <JsonProperty>
    Public Shared Property BAR_ImprimirPorVia As Boolean
        Get
            ' Backed by the setting Bar_ImprimirPorItem, not by one named after this property.
            Return My.Settings.Bar_ImprimirPorItem
        End Get
        Set(value As Boolean)
            My.Settings.Bar_ImprimirPorItem = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property BAR_AtendentePorItem As Boolean
        Get
            Return My.Settings.BAR_AtendentePorItem
        End Get
        Set(value As Boolean)
            My.Settings.BAR_AtendentePorItem = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property BAR_UsarSomenteComanda As Boolean
        Get
            Return My.Settings.BAR_UsarSomenteComanda
        End Get
        Set(value As Boolean)
            My.Settings.BAR_UsarSomenteComanda = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property BAR_FechamentoMesaNaoFiscal As Boolean
        Get
            Return My.Settings.BAR_FechamentoMesaNaoFiscal
        End Get
        Set(value As Boolean)
            My.Settings.BAR_FechamentoMesaNaoFiscal = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property BAR_ConferenciaMesaIngles As Boolean
        Get
            Return My.Settings.BAR_ConferenciaMesaIngles
        End Get
        Set(value As Boolean)
            My.Settings.BAR_ConferenciaMesaIngles = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property BAR_TipoBanco As Enuns.TipoServidor
        Get
            Dim l_caminho = Mireria.Configuracao.ProvedorConfiguracao.PATH
            ' CType to an enum does not check the value. A stored integer with no matching
            ' TipoServidor member comes back as an undefined enum value instead of failing. The
            ' setter stores the underlying integer.
            Return CType(My.Settings.BAR_TipoBanco, Enuns.TipoServidor)
        End Get
        Set(value As Enuns.TipoServidor)
            ' The enum is widened to its underlying Integer for the setting. Changing the numeric
            ' values of TipoServidor members therefore changes what already-stored numbers mean.
            My.Settings.BAR_TipoBanco = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property BAR_IdentificarMesaNaComanda As Boolean
        Get
            Return My.Settings.BAR_IdentificarMesaNaComanda
        End Get
        Set(value As Boolean)
            My.Settings.BAR_IdentificarMesaNaComanda = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property BAR_IntervaloLiberacaoNRChamado As Integer
        Get
            ' The interval is stored as given, and 0 or a negative value is not rejected here.
            Return My.Settings.BAR_IntervaloLiberacaoNRChamado
        End Get
        Set(value As Integer)
            My.Settings.BAR_IntervaloLiberacaoNRChamado = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property BAR_ImpressoraPorUsuario As Boolean
        Get
            Return My.Settings.BAR_ImpressoraPorUsuario
        End Get
        Set(value As Boolean)
            My.Settings.BAR_ImpressoraPorUsuario = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property BAR_BloquearMesaAposConferencia As Boolean
        Get
            Return My.Settings.BAR_BloquearMesaAposConferencia
        End Get
        Set(value As Boolean)
            My.Settings.BAR_BloquearMesaAposConferencia = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property BAR_SolicitarSenhaTransferencia As Boolean
        Get
            ' SolicitarSenhaTransferencia, SolicitarSenhaJuntarMesa and
            ' SolicitarSenhaRemoverTaxaServico are separate settings, so enabling one does not
            ' enable the others.
            Return My.Settings.BAR_SolicitarSenhaTransferencia
        End Get
        Set(value As Boolean)
            My.Settings.BAR_SolicitarSenhaTransferencia = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property BAR_SolicitarSenhaJuntarMesa As Boolean
        Get
            Return My.Settings.BAR_SolicitarSenhaJuntarMesa
        End Get
        Set(value As Boolean)
            My.Settings.BAR_SolicitarSenhaJuntarMesa = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property BAR_SolicitarSenhaRemoverTaxaServico As Boolean
        Get
            Return My.Settings.BAR_SolicitarSenhaRemoverTaxaServico
        End Get
        Set(value As Boolean)
            My.Settings.BAR_SolicitarSenhaRemoverTaxaServico = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property BAR_HabilitarObservacao As Boolean
        Get
            Return My.Settings.BAR_HabilitarObservacao
        End Get
        Set(value As Boolean)
            My.Settings.BAR_HabilitarObservacao = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property BAR_DeliveryQuantidadeVias As Integer
        Get
            ' The number of copies is stored as given, and 0 or a negative count is not rejected.
            ' BAR_CozinhaQuantidadeVias below follows the same rule.
            Return My.Settings.BAR_DeliveryQuantidadeVias
        End Get
        Set(value As Integer)
            My.Settings.BAR_DeliveryQuantidadeVias = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property BAR_CozinhaQuantidadeVias As Integer
        Get
            Return My.Settings.BAR_CozinhaQuantidadeVias
        End Get
        Set(value As Integer)
            My.Settings.BAR_CozinhaQuantidadeVias = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property BAR_ImpressaoASync As Boolean
        Get
            ' Unlike its neighbours, this property goes through the member ImpressaoASync rather
            ' than a My.Settings entry, so it is a second name for that value.
            Return ImpressaoASync
        End Get
        Set(value As Boolean)
            ImpressaoASync = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property BAR_VersaoBancoMesas As Integer
        Get
            ' The value is kept in mVersaoBancoMesas rather than in My.Settings. It is separate
            ' from the read-only VersaoBancoMesas, which keeps returning its literal whatever is
            ' set here.
            Return mVersaoBancoMesas
        End Get
        Set(value As Integer)
            mVersaoBancoMesas = value
        End Set
    End Property

#End Region

    <JsonProperty>
    Public Shared Property Modulos_SelecionarIndicador As Boolean
        Get
            ' This property sits after the Bar region but writes Modulos_SelecionarIndicador, a
            ' module setting rather than a BAR_ one.
            Return My.Settings.Modulos_SelecionarIndicador
        End Get
        Set(value As Boolean)
            My.Settings.Modulos_SelecionarIndicador = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property BAR_TipoAberturaRestaurante As Tipos.TipoAberturaRestaurante
        Get
            ' Same unchecked integer-to-enum conversion as BAR_TipoBanco. Out-of-range stored
            ' numbers are returned as they are.
            Return CType(My.Settings.BAR_TipoAberturaRestaurante, Tipos.TipoAberturaRestaurante)
        End Get
        Set(value As Tipos.TipoAberturaRestaurante)
            ' The enum is stored as its underlying Integer. Renumbering TipoAberturaRestaurante
            ' members therefore changes what saved values mean.
            My.Settings.BAR_TipoAberturaRestaurante = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property BAR_ViaBarTipoImpressora As Enuns.TipoImpressao
        Get
            ' Same unchecked integer-to-enum conversion as BAR_TipoBanco.
            Return CType(My.Settings.BAR_ViaBarTipoImpressora, Enuns.TipoImpressao)
        End Get
        Set(value As Enuns.TipoImpressao)
            ' BAR_ViaBarTipoImpressora and BAR_ViaCozinhaTipoImpressora are separate settings of
            ' the same enum type, so the bar via and the kitchen via can use different print
            ' types.
            My.Settings.BAR_ViaBarTipoImpressora = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property BAR_ViaCozinhaTipoImpressora As Enuns.TipoImpressao
        Get
            ' Same unchecked integer-to-enum conversion as BAR_TipoBanco.
            Return CType(My.Settings.BAR_ViaCozinhaTipoImpressora, Enuns.TipoImpressao)
        End Get
        Set(value As Enuns.TipoImpressao)
            My.Settings.BAR_ViaCozinhaTipoImpressora = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property BAR_ViasTamanhoFonte As Integer
        Get
            ' Any Integer is stored, and a 0 or negative font size is not rejected here.
            Return My.Settings.BAR_ViasTamanhoFonte
        End Get
        Set(value As Integer)
            My.Settings.BAR_ViasTamanhoFonte = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property BAR_IntervaloAtualizacaoPainelMesas As Integer
        Get
            ' The refresh interval follows the same rule as the other intervals, so 0 or a
            ' negative value is stored unchanged.
            Return My.Settings.BAR_IntervaloAtualizacaoPainelMesas
        End Get
        Set(value As Integer)
            My.Settings.BAR_IntervaloAtualizacaoPainelMesas = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property BAR_ViaCancelamentoItem As Boolean
        Get
            Return My.Settings.BAR_ViaCancelamentoItem
        End Get
        Set(value As Boolean)
            My.Settings.BAR_ViaCancelamentoItem = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property BAR_BloquearEstoque As Boolean
        Get
            Return My.Settings.BAR_BloquearEstoque
        End Get
        Set(value As Boolean)
            My.Settings.BAR_BloquearEstoque = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property BAR_ComandaEletronicaBloquearContaParcial As Boolean
        Get
            Return My.Settings.BAR_ComandaEletronicaBloquearContaParcial
        End Get
        Set(value As Boolean)
            My.Settings.BAR_ComandaEletronicaBloquearContaParcial = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property BAR_HabilitarSolicitarFechamento As Boolean
        Get
            Return My.Settings.BAR_HabilitarSolicitarFechamento
        End Get
        Set(value As Boolean)
            My.Settings.BAR_HabilitarSolicitarFechamento = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property BAR_GerenciadorImpressao As Boolean
        Get
            Return My.Settings.BAR_GerenciadorImpressao
        End Get
        Set(value As Boolean)
            My.Settings.BAR_GerenciadorImpressao = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property BAR_GerenciadorImpressaoIntervalo As Integer
        Get
            ' The interval is a separate setting from BAR_GerenciadorImpressao. Turning that flag
            ' off does not clear this value, so it is still there when the flag is turned back on.
            Return My.Settings.BAR_GerenciadorImpressaoIntervalo
        End Get
        Set(value As Integer)
            My.Settings.BAR_GerenciadorImpressaoIntervalo = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property Bar_FiltrarMesaGarcon As Boolean
        Get
            ' The setting is spelled Bar_FiltrarMesaGarcon. Keep that spelling, because settings
            ' are found by name and a renamed entry would not read existing saved values.
            Return My.Settings.Bar_FiltrarMesaGarcon
        End Get
        Set(value As Boolean)
            My.Settings.Bar_FiltrarMesaGarcon = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property Bar_ImprimirLogomarcaConferencia As Boolean
        Get
            Return My.Settings.Bar_ImprimirLogomarcaConferencia
        End Get
        Set(value As Boolean)
            My.Settings.Bar_ImprimirLogomarcaConferencia = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property BAR_SetoresImpressao As String
        Get
            ' The sectors are stored as one string, and any list format inside it is handled by
            ' whoever reads it, not here. Nothing and "" are accepted as they are.
            Return My.Settings.BAR_SetoresImpressao
        End Get
        Set(value As String)
            My.Settings.BAR_SetoresImpressao = value
        End Set
    End Property

    <JsonProperty>
    Public Shared Property BAR_ExibirSequenciaItem As Boolean
        Get
            Return My.Settings.BAR_ExibirSequenciaItem
        End Get
        Set(value As Boolean)
            My.Settings.BAR_ExibirSequenciaItem = value
        End Set
    End Property

End Class
