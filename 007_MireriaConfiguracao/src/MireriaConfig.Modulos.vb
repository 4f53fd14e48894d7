' Exposes a long list of application options as shared properties of MireriaConfig, so any code
' can read or change one process-wide configuration without creating an instance. Nearly every
' property is a thin pass-through to a matching My.Settings entry; two are backed by shared fields
' instead. Most carry Newtonsoft's JsonProperty attribute, which marks them for Json.NET, while a
' few, including every derived value, are left unmarked. Two read-only properties compute their
' answer from other members: Modulos_ForcarCacheAccess combines the migration attempt count, the
' migration error flag and the cache flag, and Cache_ACCESSLegado adds a check of ServidorTipo on
' top of that. No call order is needed, because each getter reads the current value every time it
' runs.
Partial Class MireriaConfig

    ''' <summary>
    ''' The enum value is handed to and from My.Settings unchanged, with no check that it names a
    ''' defined member of TipoEtiquetaBalanca, so any underlying number a caller casts in is stored
    ''' as is.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty> Public Shared Property Vendas_TipoEtiquetaBalanca As Modelos.Tipos.TipoEtiquetaBalanca
        Get
            ' Every getter in this class reads My.Settings on each call rather than caching, so a
            ' change made through a setter, or directly on My.Settings, is seen on the very next
            ' read.
            Return My.Settings.VENDAS_TipoEtiquetaBalanca
        End Get
        Set(value As Modelos.Tipos.TipoEtiquetaBalanca)
            ' Setters only change the in-memory My.Settings value; this class never calls
            ' My.Settings.Save, so whether a change outlives the process depends on how settings
            ' are saved elsewhere in the application.
            My.Settings.VENDAS_TipoEtiquetaBalanca = value
        End Set
    End Property
    ''' <summary>
    ''' The backing key is MODULOS_HabiltarRecebimento, spelled exactly as written, so searching the
    ''' settings designer for the property name will not find it; both names must be kept in step if
    ''' either is renamed.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty> Public Shared Property Modulos_HabilitarRecebimento() As Boolean
        Get
            Return My.Settings.MODULOS_HabiltarRecebimento
        End Get
        Set(value As Boolean)
            My.Settings.MODULOS_HabiltarRecebimento = value
        End Set
    End Property
    ''' <summary>
    ''' From here on, the JsonProperty attribute is written with empty parentheses; it is the same
    ''' attribute as on the two properties above and marks each property for Json.NET in the same
    ''' way.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty()>
    Public Shared Property Modulos_UsarPreVenda() As Boolean
        Get
            Return My.Settings.MODULOS_UsarPreVenda
        End Get
        Set(value As Boolean)
            My.Settings.MODULOS_UsarPreVenda = value
        End Set
    End Property
    <Newtonsoft.Json.JsonProperty()>
    Public Shared Property Modulos_PesquisaNaGrade() As Boolean
        Get
            Return My.Settings.MODULOS_PesquisaNaGrade
        End Get
        Set(value As Boolean)
            My.Settings.MODULOS_PesquisaNaGrade = value
        End Set
    End Property
    <Newtonsoft.Json.JsonProperty()>
    Public Shared Property Modulos_ImprimirDuplicata() As Boolean
        Get
            Return My.Settings.MODULOS_ImprimirDuplicata
        End Get
        Set(value As Boolean)
            My.Settings.MODULOS_ImprimirDuplicata = value
        End Set
    End Property
    <Newtonsoft.Json.JsonProperty()>
    Public Shared Property Modulos_SelecionarVendas() As Boolean
        Get
            Return My.Settings.MODULOS_SelecionarVendas
        End Get
        Set(value As Boolean)
            My.Settings.MODULOS_SelecionarVendas = value
        End Set
    End Property
    <Newtonsoft.Json.JsonProperty()>
    Public Shared Property Modulos_SelecionarTurno() As Boolean
        Get
            Return My.Settings.MODULOS_SelecionarTurno
        End Get
        Set(value As Boolean)
            My.Settings.MODULOS_SelecionarTurno = value
        End Set
    End Property
    <Newtonsoft.Json.JsonProperty()>
    Public Shared Property Modulos_SelecionarPerfil() As Boolean
        Get
            Return My.Settings.MODULOS_SelecionarPerfil
        End Get
        Set(value As Boolean)
            My.Settings.MODULOS_SelecionarPerfil = value
        End Set
    End Property
    ''' <summary>
    ''' The public name says HabilitarBar, but the value is stored under the key MODULOS_UsarBar, so
    ''' anything that reads the settings file directly must use the key name, not the property name.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty()>
    Public Shared Property Modulos_HabilitarBar() As Boolean
        Get
            Return My.Settings.MODULOS_UsarBar
        End Get
        Set(value As Boolean)
            My.Settings.MODULOS_UsarBar = value
        End Set
    End Property
    ''' <summary>
    ''' Like the property above, this one is stored under a Usar-based key,
    ''' MODULOS_UsarBar10PorCento, rather than a key named after the property.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty()>
    Public Shared Property Modulos_HabilitarBar10PorCento() As Boolean
        Get
            Return My.Settings.MODULOS_UsarBar10PorCento
        End Get
        Set(value As Boolean)
            My.Settings.MODULOS_UsarBar10PorCento = value
        End Set
    End Property
    <Newtonsoft.Json.JsonProperty()>
    Public Shared Property Modulos_AtivarModoPosto() As Boolean
        Get
            Return My.Settings.MODULOS_AtivarModoPosto
        End Get
        Set(value As Boolean)
            My.Settings.MODULOS_AtivarModoPosto = value
        End Set
    End Property
    <Newtonsoft.Json.JsonProperty()>
    Public Shared Property Modulos_ModoPostoManual() As Boolean
        Get
            Return My.Settings.MODULOS_ModoPostoManual
        End Get
        Set(value As Boolean)
            My.Settings.MODULOS_ModoPostoManual = value
        End Set
    End Property
    <Newtonsoft.Json.JsonProperty()>
    Public Shared Property Modulos_VerificarLimiteCredito() As Boolean
        Get
            Return My.Settings.MODULOS_VerificarLimiteCredito
        End Get
        Set(value As Boolean)
            My.Settings.MODULOS_VerificarLimiteCredito = value
        End Set
    End Property
    ''' <summary>
    ''' This is a separate flag from Modulos_VerificarLimiteCredito; neither setter reads or changes
    ''' the other, so any dependency between the two has to be handled by callers.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty()>
    Public Shared Property Modulos_VerificarLimiteNoInicioDaVenda() As Boolean
        Get
            Return My.Settings.MODULOS_VerificarLimiteNoInicioDaVenda
        End Get
        Set(value As Boolean)
            My.Settings.MODULOS_VerificarLimiteNoInicioDaVenda = value
        End Set
    End Property

    <Newtonsoft.Json.JsonProperty()>
    Public Shared Property Modulos_PermitirVisualizarPreVenda() As Boolean
        Get
            Return My.Settings.MODULOS_PermitirVisualizarPreVenda
        End Get
        Set(value As Boolean)
            My.Settings.MODULOS_PermitirVisualizarPreVenda = value
        End Set
    End Property
    <Newtonsoft.Json.JsonProperty()>
    Public Shared Property Modulos_TefRemoto() As Boolean
        Get
            Return My.Settings.MODULOS_TefRemoto
        End Get
        Set(value As Boolean)
            My.Settings.MODULOS_TefRemoto = value
        End Set
    End Property
    ''' <summary>
    ''' The string is stored exactly as given: nothing here trims it, checks it against the file
    ''' system or rejects Nothing.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty()>
    Public Shared Property Modulos_TefRemotoPasta() As String
        Get
            Return My.Settings.MODULOS_TefRemotoPasta
        End Get
        Set(value As String)
            My.Settings.MODULOS_TefRemotoPasta = value
        End Set
    End Property
    <Newtonsoft.Json.JsonProperty()>
    Public Shared Property Modulos_SenhaGaveta() As Boolean
        Get
            Return My.Settings.MODULOS_SenhaGaveta
        End Get
        Set(value As Boolean)
            My.Settings.MODULOS_SenhaGaveta = value
        End Set
    End Property
    <Newtonsoft.Json.JsonProperty()>
    Public Shared Property Modulos_PrecoPorGrade() As Boolean
        Get
            Return My.Settings.MODULOS_PrecoPorGrade
        End Get
        Set(value As Boolean)
            My.Settings.MODULOS_PrecoPorGrade = value
        End Set
    End Property
    <Newtonsoft.Json.JsonProperty()>
    Public Shared Property Modulos_ModoApoio() As Boolean
        Get
            Return My.Settings.MODULOS_ModoApoio
        End Get
        Set(value As Boolean)
            My.Settings.MODULOS_ModoApoio = value
        End Set
    End Property
    <Newtonsoft.Json.JsonProperty()>
    Public Shared Property Modulos_SolicitarSenhaTroca() As Boolean
        Get
            Return My.Settings.MODULOS_SolicitarSenhaTroca
        End Get
        Set(value As Boolean)
            My.Settings.MODULOS_SolicitarSenhaTroca = value
        End Set
    End Property
    ''' <summary>
    ''' The enum value passes straight through to My.Settings without a range check; the property
    ''' name keeps the key's spelling TipoRetono, so the two still match.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty()>
    Public Shared Property Modulos_IdentificadorChamadas_TipoRetono() As Enuns.IdentificadorChamadas.Tipos.RetornoTelefone
        Get
            Return My.Settings.MODULOS_IdentificadorChamadas_TipoRetono
        End Get
        Set(value As Enuns.IdentificadorChamadas.Tipos.RetornoTelefone)
            My.Settings.MODULOS_IdentificadorChamadas_TipoRetono = value
        End Set
    End Property
    <Newtonsoft.Json.JsonProperty()>
    Public Shared Property Modulos_IdentificadorChamadasHabilitar() As Boolean
        Get
            Return My.Settings.MODULOS_IdentificadorChamadasHabilitar
        End Get
        Set(value As Boolean)
            My.Settings.MODULOS_IdentificadorChamadasHabilitar = value
        End Set
    End Property
    ''' <summary>
    ''' Stored as a plain string; no format check is applied, so an empty or malformed value is
    ''' accepted and saved unchanged.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty()>
    Public Shared Property Modulos_IdentificadorChamadasPorta() As String
        Get
            Return My.Settings.MODULOS_IdentificadorChamadasPorta
        End Get
        Set(value As String)
            My.Settings.MODULOS_IdentificadorChamadasPorta = value
        End Set
    End Property
    <Newtonsoft.Json.JsonProperty()>
    Public Shared Property Modulos_IdentificadorChamadasVersao() As String
        Get
            Return My.Settings.MODULOS_IdentificadorChamadasVersao
        End Get
        Set(value As String)
            My.Settings.MODULOS_IdentificadorChamadasVersao = value
        End Set
    End Property

    <Newtonsoft.Json.JsonProperty()>
    Public Shared Property Modulos_SolicitarComandaItem() As Boolean
        Get
            Return My.Settings.MODULOS_SolicitarComandaItem
        End Get
        Set(value As Boolean)
            My.Settings.MODULOS_SolicitarComandaItem = value
        End Set
    End Property
    <Newtonsoft.Json.JsonProperty()>
    Public Shared Property Modulos_FiltrarLojaOrigem() As Boolean
        Get
            Return My.Settings.MODULOS_FiltrarLojaOrigem
        End Get
        Set(value As Boolean)
            My.Settings.MODULOS_FiltrarLojaOrigem = value
        End Set
    End Property
    <Newtonsoft.Json.JsonProperty()>
    Public Shared Property Modulos_Delivery() As Boolean
        Get
            Return My.Settings.MODULOS_Delivery
        End Get
        Set(value As Boolean)
            My.Settings.MODULOS_Delivery = value
        End Set
    End Property
    ''' <summary>
    ''' Modulos_Delivery and Modulos_DeliveryNovo are separate settings, and setting one never
    ''' touches the other, so it is possible for both to be True at the same time.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty()>
    Public Shared Property Modulos_DeliveryNovo() As Boolean
        Get
            Return My.Settings.MODULOS_DeliveryNovo
        End Get
        Set(value As Boolean)
            My.Settings.MODULOS_DeliveryNovo = value
        End Set
    End Property
    ''' <summary>
    ''' Unlike its neighbours, this property has no JsonProperty attribute, so it is not marked for
    ''' Json.NET even though it is kept in My.Settings like the others.
    ''' </summary>
    Public Shared Property Modulos_DeliveryNovo_TelaRestrita() As Boolean
        Get
            Return My.Settings.MODULOS_DeliveryNovo_TelaRestrita
        End Get
        Set(value As Boolean)
            My.Settings.MODULOS_DeliveryNovo_TelaRestrita = value
        End Set
    End Property
    ''' <summary>
    ''' Backed by the shared field mNaoCarregarCache instead of My.Settings, so a value assigned
    ''' here lives in process memory and does not pass through the settings store at all.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty()>
    Public Shared Property Modulos_NaoCarregarCache() As Boolean
        Get
            Return mNaoCarregarCache
        End Get
        Set(value As Boolean)
            mNaoCarregarCache = value
        End Set
    End Property
    <Newtonsoft.Json.JsonProperty()>
    Public Shared Property Modulos_SolicitarSupervisorSangriaSuprimento() As Boolean
        Get
            Return My.Settings.MODULOS_SolicitarSupervisorSangriaSuprimento
        End Get
        Set(value As Boolean)
            My.Settings.MODULOS_SolicitarSupervisorSangriaSuprimento = value
        End Set
    End Property
    <Newtonsoft.Json.JsonProperty()>
    Public Shared Property Modulos_AtivarAlertaSangria() As Boolean
        Get
            Return My.Settings.MODULOS_AtivarAlertaSangria
        End Get
        Set(value As Boolean)
            My.Settings.MODULOS_AtivarAlertaSangria = value
        End Set
    End Property
    ''' <summary>
    ''' A Double threshold that is stored without validation; zero or negative values are accepted,
    ''' and this class does not compare it against anything.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty()>
    Public Shared Property Modulos_ValorAlertaSangria() As Double
        Get
            Return My.Settings.MODULOS_ValorAlertaSangria
        End Get
        Set(value As Double)
            My.Settings.MODULOS_ValorAlertaSangria = value
        End Set
    End Property
    ''' <summary>
    ''' Unlike most members here, both the property and its key lack the Modulos_ prefix; the
    ''' property still maps one to one onto My.Settings.MensagemPromocional.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty()>
    Public Shared Property MensagemPromocional() As String
        Get
            Return My.Settings.MensagemPromocional
        End Get
        Set(value As String)
            My.Settings.MensagemPromocional = value
        End Set
    End Property
    ''' <summary>
    ''' No JsonProperty attribute is applied, so this string is not marked for Json.NET; the name is
    ''' used exactly as it appears in the settings key.
    ''' </summary>
    Public Shared Property TelefoneContatoAlrarel() As String
        Get
            Return My.Settings.TelefoneContatoAlrarel
        End Get
        Set(value As String)
            My.Settings.TelefoneContatoAlrarel = value
        End Set
    End Property
    ''' <summary>
    ''' Backed by the shared field mMensagemPadraoSistema rather than My.Settings, so assignments
    ''' stay in process memory while the property is still marked for Json.NET.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty()>
    Public Shared Property Modulos_MensagemPadraoSistema As String
        Get
            Return mMensagemPadraoSistema
        End Get
        Set(value As String)
            mMensagemPadraoSistema = value
        End Set
    End Property
    <Newtonsoft.Json.JsonProperty()>
    Public Shared Property Modulos_AtualizacaoCadastros As Enuns.TipoAtualizacaoCadastro
        Get
            Return My.Settings.MODULOS_AtualizacaoCadastros
        End Get
        Set(value As Enuns.TipoAtualizacaoCadastro)
            My.Settings.MODULOS_AtualizacaoCadastros = value
        End Set
    End Property
    ''' <summary>
    ''' The property is named WSSYNC, but the value is kept under the key MODULOS_WSBDSYNC.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty()>
    Public Shared Property Modulos_WSSYNC() As Boolean
        Get
            Return My.Settings.MODULOS_WSBDSYNC
        End Get
        Set(value As Boolean)
            My.Settings.MODULOS_WSBDSYNC = value
        End Set
    End Property
    ''' <summary>
    ''' A Long value with no unit or range enforced here; any Long, including zero or a negative
    ''' number, is stored as given.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty()>
    Public Shared Property Modulos_MesaOciosa() As Long
        Get
            Return My.Settings.MODULOS_MesaOciosa
        End Get
        Set(value As Long)
            My.Settings.MODULOS_MesaOciosa = value
        End Set
    End Property
    <Newtonsoft.Json.JsonProperty()>
    Public Shared Property Modulos_AlertarMesas() As Boolean
        Get
            Return My.Settings.MODULOS_AlertarMesas
        End Get
        Set(value As Boolean)
            My.Settings.MODULOS_AlertarMesas = value
        End Set
    End Property
    ''' <summary>
    ''' Paired with Modulos_AlertarMesas but independent of it: a time can be stored while the alert
    ''' flag is False, and this class does not link the two.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty()>
    Public Shared Property Modulos_AlertarMesasTempo() As Long
        Get
            Return My.Settings.MODULOS_AlertarMesasTempo
        End Get
        Set(value As Long)
            My.Settings.MODULOS_AlertarMesasTempo = value
        End Set
    End Property
    ''' <summary>
    ''' Directory paths are stored as raw strings; nothing here checks that the folder exists or
    ''' adds a trailing separator.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty()>
    Public Shared Property Modulos_Nfe_Txt_Diretorio() As String
        Get
            Return My.Settings.MODULOS_NFE_TXT_DIRETORIO
        End Get
        Set(value As String)
            My.Settings.MODULOS_NFE_TXT_DIRETORIO = value
        End Set
    End Property
    <Newtonsoft.Json.JsonProperty()>
    Public Shared Property Modulos_Nfe_Emissor_Diretorio() As String
        Get
            Return My.Settings.MODULOS_NFE_EMISSOR_DIRETORIO
        End Get
        Set(value As String)
            My.Settings.MODULOS_NFE_EMISSOR_DIRETORIO = value
        End Set
    End Property
    <Newtonsoft.Json.JsonProperty()>
    Public Shared Property Modulos_ViaCozinhanaVenda As Boolean
        Get
            Return My.Settings.MODULOS_ViaCozinhanaVenda
        End Get
        Set(value As Boolean)
            My.Settings.MODULOS_ViaCozinhanaVenda = value
        End Set
    End Property
    <Newtonsoft.Json.JsonProperty()>
    Public Shared Property Modulos_ImpressaoTeleEntrega As Boolean
        Get
            Return My.Settings.MODULOS_ImpressaoTeleEntrega
        End Get
        Set(value As Boolean)
            My.Settings.MODULOS_ImpressaoTeleEntrega = value
        End Set
    End Property
    <Newtonsoft.Json.JsonProperty()>
    Public Shared Property Modulos_PainelEletronico As Boolean
        Get
            Return My.Settings.MODULOS_PainelEletronico
        End Get
        Set(value As Boolean)
            My.Settings.MODULOS_PainelEletronico = value
        End Set
    End Property
    <Newtonsoft.Json.JsonProperty()>
    Public Shared Property Modulos_SolicitarObsViaCozinha As Boolean
        Get
            Return My.Settings.MODULOS_SolicitarObsViaCozinha
        End Get
        Set(value As Boolean)
            My.Settings.MODULOS_SolicitarObsViaCozinha = value
        End Set
    End Property
    <Newtonsoft.Json.JsonProperty()>
    Public Shared Property Modulos_CartaoPresente As Boolean
        Get
            Return My.Settings.MODULOS_CartaoPresente
        End Get
        Set(value As Boolean)
            My.Settings.MODULOS_CartaoPresente = value
        End Set
    End Property
    <Newtonsoft.Json.JsonProperty()>
    Public Shared Property Modulos_CartaoPresenteBloquearRecarga As Boolean
        Get
            Return My.Settings.MODULOS_CartaoPresenteBloquearRecarga
        End Get
        Set(value As Boolean)
            My.Settings.MODULOS_CartaoPresenteBloquearRecarga = value
        End Set
    End Property
    ''' <summary>
    ''' The property is typed Long, but the setter narrows with CInt before storing. With VB's
    ''' default overflow checking, a value above 2,147,483,647, such as 3,000,000,000, raises
    ''' OverflowException and nothing is stored; a value of 300 is stored as 300 and comes back
    ''' widened to Long.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty()>
    Public Shared Property Modulos_IntervaloFechamentoCaixa As Long
        Get
            Return My.Settings.MODULOS_IntervaloFechamentoCaixa
        End Get
        Set(value As Long)
            My.Settings.MODULOS_IntervaloFechamentoCaixa = CInt(value)
        End Set
    End Property
    ''' <summary>
    ''' An enum setting passed through unchanged; as with the other enum properties, values outside
    ''' the defined members are not rejected here.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty()>
    Public Shared Property Modulos_FuncoesCaixaTipo As Enuns.TipoFuncoesCaixa
        Get
            Return My.Settings.MODULOS_FuncoesCaixaTipo
        End Get
        Set(value As Enuns.TipoFuncoesCaixa)
            My.Settings.MODULOS_FuncoesCaixaTipo = value
        End Set
    End Property
    <Newtonsoft.Json.JsonProperty()>
    Public Shared Property Modulos_FucoesCaixa_BloqueioMesa As Boolean
        Get
            Return My.Settings.MODULOS_FucoesCaixa_BloqueioMesa
        End Get
        Set(value As Boolean)
            My.Settings.MODULOS_FucoesCaixa_BloqueioMesa = value
        End Set
    End Property
    <Newtonsoft.Json.JsonProperty()>
    Public Shared Property Modulos_TrocaImprimirComprovante As Boolean
        Get
            Return My.Settings.MODULOS_TrocaImprimirComprovante
        End Get
        Set(value As Boolean)
            My.Settings.MODULOS_TrocaImprimirComprovante = value
        End Set
    End Property
    ''' <summary>
    ''' The property drops the underscore the key has: the value lives under
    ''' MODULOS_CatracaEletronica_CaminhoXML.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty()>
    Public Shared Property Modulos_CatracaEletronicaCaminhoXML As String
        Get
            Return My.Settings.MODULOS_CatracaEletronica_CaminhoXML
        End Get
        Set(value As String)
            My.Settings.MODULOS_CatracaEletronica_CaminhoXML = value
        End Set
    End Property
    <Newtonsoft.Json.JsonProperty()>
    Public Shared Property Modulos_CatracaEletronica As Boolean
        Get
            Return My.Settings.MODULOS_CatracaEletronica
        End Get
        Set(value As Boolean)
            My.Settings.MODULOS_CatracaEletronica = value
        End Set
    End Property
    <Newtonsoft.Json.JsonProperty()>
    Public Shared Property Modulos_CatracaEletronica_Modelo As Modelos.Tipos.ModelosCatracaEletronica
        Get
            Return My.Settings.MODULOS_CatracaEletronica_Modelo
        End Get
        Set(value As Modelos.Tipos.ModelosCatracaEletronica)
            My.Settings.MODULOS_CatracaEletronica_Modelo = value
        End Set
    End Property
    <Newtonsoft.Json.JsonProperty()>
    Public Shared Property Modulos_CatracaLiberarAoCancelarMesa As Boolean
        Get
            Return My.Settings.MODULOS_CatracaLiberarAoCancelarMesa
        End Get
        Set(value As Boolean)
            My.Settings.MODULOS_CatracaLiberarAoCancelarMesa = value
        End Set
    End Property
    ''' <summary>
    ''' The backing keys for this property and the next one use mixed-case Modulos_ rather than the
    ''' upper-case MODULOS_ used by most other keys.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty()>
    Public Shared Property Modulos_CatracaEletronicaPrefixo As String
        Get
            Return My.Settings.Modulos_CatracaEletronicaPrefixo
        End Get
        Set(value As String)
            My.Settings.Modulos_CatracaEletronicaPrefixo = value
        End Set
    End Property
    ''' <summary>
    ''' An Integer stored unchecked, so zero or a negative digit count is accepted; this class does
    ''' not enforce any bounds on it.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty()>
    Public Shared Property Modulos_CatracaComandaQuantidadeDigitos As Integer
        Get
            Return My.Settings.Modulos_CatracaComandaQuantidadeDigitos
        End Get
        Set(value As Integer)
            My.Settings.Modulos_CatracaComandaQuantidadeDigitos = value
        End Set
    End Property
    ''' <summary>
    ''' The key puts the words in the opposite order to the property name:
    ''' MODULOS_QuantidadeViasComprovantes.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty()>
    Public Shared Property Modulos_ComprovantesQuantidadeVias As Integer
        Get
            Return My.Settings.MODULOS_QuantidadeViasComprovantes
        End Get
        Set(value As Integer)
            My.Settings.MODULOS_QuantidadeViasComprovantes = value
        End Set
    End Property
    <Newtonsoft.Json.JsonProperty()>
    Public Shared Property Modulos_TouchScreen As Boolean
        Get
            Return My.Settings.MODULOS_TouchScreen
        End Get
        Set(value As Boolean)
            My.Settings.MODULOS_TouchScreen = value
        End Set
    End Property
    <Newtonsoft.Json.JsonProperty()>
    Public Shared Property Modulos_SMSFechamentoCaixa As Boolean
        Get
            Return My.Settings.MODULOS_SMSFechamentoCaixa
        End Get
        Set(value As Boolean)
            My.Settings.MODULOS_SMSFechamentoCaixa = value
        End Set
    End Property
    <Newtonsoft.Json.JsonProperty()>
    Public Shared Property Modulos_SMSUsuario As String
        Get
            Return My.Settings.MODULOS_SMSUsuario
        End Get
        Set(value As String)
            My.Settings.MODULOS_SMSUsuario = value
        End Set
    End Property
    ''' <summary>
    ''' Stored as a plain string in My.Settings and marked for Json.NET like the other string
    ''' options in this class.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty()>
    Public Shared Property Modulos_SMSCredencial As String
        Get
            Return My.Settings.MODULOS_SMSCredencial
        End Get
        Set(value As String)
            My.Settings.MODULOS_SMSCredencial = value
        End Set
    End Property
    <Newtonsoft.Json.JsonProperty()>
    Public Shared Property Modulos_ImprimirGrupoFamilias As Boolean
        Get
            Return My.Settings.MODULOS_ImprimirGrupoFamilias
        End Get
        Set(value As Boolean)
            My.Settings.MODULOS_ImprimirGrupoFamilias = value
        End Set
    End Property
    <Newtonsoft.Json.JsonProperty()>
    Public Shared Property Modulos_TEFApi As Boolean
        Get
            Return My.Settings.MODULOS_TEFAPI
        End Get
        Set(value As Boolean)
            My.Settings.MODULOS_TEFAPI = value
        End Set
    End Property
    ''' <summary>
    ''' This flag is only one of three inputs to Modulos_ForcarCacheAccess, so setting it to False
    ''' does not by itself turn forcing off.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty()>
    Public Shared Property Modulos_HabilitarCacheAccess As Boolean
        Get
            Return My.Settings.MODULOS_HabilitarCacheAccess
        End Get
        Set(value As Boolean)
            My.Settings.MODULOS_HabilitarCacheAccess = value
        End Set
    End Property
    ''' <summary>
    ''' Read by Modulos_ForcarCacheAccess: once this count reaches 4, forcing turns on no matter
    ''' what the other two inputs say. Nothing here increments or resets the count; it changes only
    ''' when a caller assigns it.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty()>
    Public Shared Property Modulos_QuantidadeTentativasMigracao As Integer
        Get
            Return My.Settings.MODULOS_QuantidadeTentativasMigracao
        End Get
        Set(value As Integer)
            My.Settings.MODULOS_QuantidadeTentativasMigracao = value
        End Set
    End Property
    ''' <summary>
    ''' A derived, read-only value that is True when any one of three conditions holds. Examples:
    ''' attempts 4 gives True; attempts 2, no migration error and the cache flag True gives True;
    ''' attempts 3 with both flags False gives False.
    ''' </summary>
    Public Shared ReadOnly Property Modulos_ForcarCacheAccess As Boolean
        Get
            ' Checked first, so when it holds, neither Modulos_MigracaoEmErro nor
            ' Modulos_HabilitarCacheAccess is read. A negative count fails this test and falls
            ' through to the next one.
            If Modulos_QuantidadeTentativasMigracao >= 4 Then
                Return True
            ElseIf Modulos_MigracaoEmErro Then
                Return True
            ElseIf Modulos_HabilitarCacheAccess Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property
    ''' <summary>
    ''' Not marked with JsonProperty, so this interval is left out of what the attribute marks for
    ''' Json.NET; it is still read from and written to My.Settings.
    ''' </summary>
    Public Shared Property Modulos_IntervaloSincronizacaoEstoque As Integer
        Get
            Return My.Settings.MODULOS_IntervaloSincronizacaoEstoque
        End Get
        Set(value As Integer)
            My.Settings.MODULOS_IntervaloSincronizacaoEstoque = value
        End Set
    End Property
    ''' <summary>
    ''' Same pattern as the stock interval above: an unmarked Integer setting that is passed
    ''' straight through with no range check.
    ''' </summary>
    Public Shared Property Modulos_IntervaloSincronizacaoPedidosLog As Integer
        Get
            Return My.Settings.MODULOS_IntervaloSincronizacaoPedidosLog
        End Get
        Set(value As Integer)
            My.Settings.MODULOS_IntervaloSincronizacaoPedidosLog = value
        End Set
    End Property

    ''' <summary>
    ''' Not JSON-marked; read by Modulos_ForcarCacheAccess, where a True value forces the cache
    ''' regardless of the stored attempt count.
    ''' </summary>
    Public Shared Property Modulos_MigracaoEmErro As Boolean
        Get
            Return My.Settings.MODULOS_MigracaoEmErro
        End Get
        Set(value As Boolean)
            My.Settings.MODULOS_MigracaoEmErro = value
        End Set
    End Property

    ''' <summary>
    ''' True only when forcing is active and the configured server type is ACCESS. For example, with
    ''' 5 migration attempts but a different ServidorTipo, the result is False; with the cache flag
    ''' True and ServidorTipo ACCESS, the result is True.
    ''' </summary>
    Public Shared ReadOnly Property Cache_ACCESSLegado As Boolean
        Get
            ' Because this uses And rather than AndAlso, MireriaConfig.ServidorTipo is read even
            ' when Modulos_ForcarCacheAccess is False. Both operands are Boolean, so the result is
            ' still a logical and.
            If Modulos_ForcarCacheAccess And MireriaConfig.ServidorTipo = Enuns.TipoServidor.ACCESS Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <Newtonsoft.Json.JsonProperty()>
    Public Shared Property Modulos_CaixaParcialImprimir As Boolean
        Get
            Return My.Settings.MODULOS_CaixaParcialImprimir
        End Get
        Set(value As Boolean)
            My.Settings.MODULOS_CaixaParcialImprimir = value
        End Set
    End Property
    <Newtonsoft.Json.JsonProperty()>
    Public Shared Property Modulos_CaixaParcialSenhaSupervisor As Boolean
        Get
            Return My.Settings.MODULOS_CaixaParcialSenhaSupervisor
        End Get
        Set(value As Boolean)
            My.Settings.MODULOS_CaixaParcialSenhaSupervisor = value
        End Set
    End Property
    <Newtonsoft.Json.JsonProperty()>
    Public Shared Property Modulos_LimiteCreditoSolicitarSupervisor As Boolean
        Get
            Return My.Settings.MODULOS_LimiteCreditoSolicitarSupervisor
        End Get
        Set(value As Boolean)
            My.Settings.MODULOS_LimiteCreditoSolicitarSupervisor = value
        End Set
    End Property
    ''' <summary>
    ''' Stored separately from Modulos_CaixaParcialSenhaSupervisor; each flag is read and written on
    ''' its own, and neither setter changes the other.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty()>
    Public Shared Property Modulos_SolicitarSenhaFechamentoCaixa() As Boolean
        Get
            Return My.Settings.MODULOS_SolicitarSenhaFechamentoCaixa
        End Get
        Set(value As Boolean)
            My.Settings.MODULOS_SolicitarSenhaFechamentoCaixa = value
        End Set
    End Property
    ''' <summary>
    ''' Starts a group of settings under the Mobilidade prefix, which map onto MOBILIDADE_ keys
    ''' instead of the MODULOS_ keys used above.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty()>
    Public Shared Property Mobilidade_AtivarServico() As Boolean
        Get
            Return My.Settings.MOBILIDADE_AtivarServico
        End Get
        Set(value As Boolean)
            My.Settings.MOBILIDADE_AtivarServico = value
        End Set
    End Property

    ''' <summary>
    ''' Port numbers are plain Integers and are stored unchecked, so values outside 0 to 65535 are
    ''' accepted here; this class also does not check that this port differs from
    ''' Mobilidade_PortaEnvio.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty()>
    Public Shared Property Mobilidade_PortaRecebimento() As Integer
        Get
            Return My.Settings.MOBILIDADE_PortaRecebimento
        End Get
        Set(value As Integer)
            My.Settings.MOBILIDADE_PortaRecebimento = value
        End Set
    End Property

    ''' <summary>
    ''' Independent of Mobilidade_PortaRecebimento; storing the same number in both is not prevented
    ''' by this class.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty()>
    Public Shared Property Mobilidade_PortaEnvio() As Integer
        Get
            Return My.Settings.MOBILIDADE_PortaEnvio
        End Get
        Set(value As Integer)
            My.Settings.MOBILIDADE_PortaEnvio = value
        End Set
    End Property

End Class
