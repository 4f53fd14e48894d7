' Declares two contracts for a fiscal printing device: IECF holds the operations (port, coupon,
' items, closing, payments, reports, readings and tax rates), and IECF_INFORMACOES holds read-only
' counters, dates and identification values. Both interfaces declare only signatures, so call
' order and error handling are left to each implementation. The sale-related members are connected
' through their parameters: IniciarFechamento takes the coupon-level discount and surcharge,
' EfetuarPagamento takes a payment form name with its value, and TerminarFechamento takes message
' lines and an optional Cliente. Report members share TipoRelatorio, so one implementation can
' route gerencial, vinculado and conferencia output through the same calls.
Imports CalraRio.Mireria.Fiscal.Tipos
Imports CalraRio.Mireria.Modelos.PAF.Docs

Namespace Fiscal.Interface
Public Interface IECF

    Sub AbrirCupomFiscal()

    ''' <summary>
    ''' Overload that takes a Cliente from Global.Mireria.DataManager.Modelo, next to the
    ''' parameterless overload above.
    ''' </summary>
    Sub AbrirCupomFiscal(cliente As Global.Mireria.DataManager.Modelo.Cliente)

    Sub AbrirPorta()

    Sub AbrirGerencial()

    ''' <summary>
    ''' An index selects the gerencial report as a Short, while the overload below selects it by a
    ''' Gerenciais member.
    ''' </summary>
    Sub AbrirGerencial(indice As Short)

    Sub AbrirGerencial(tipoGerencial As Gerenciais)

    ''' <summary>
    ''' The coupon number is passed as a String, like the counters in IECF_INFORMACOES, not as a
    ''' number.
    ''' </summary>
    Sub AbrirVinculado(formaPagamento As String, valorFormaPagamento As Decimal, numeroCupom As String)

    Sub AbrirGaveta()

    Sub AcionarGilhotina()

    ''' <summary>
    ''' When omitted, numeroItem is 1.
    ''' </summary>
    Sub AcrescentarUmCentavo(Optional numeroItem As Long = 1)

    Sub AcrescentarValorItem(valor As Decimal)

    ''' <summary>
    ''' tipoDoc defaults to Gerencial, so a caller feeding paper during a vinculado or conferencia
    ''' report must pass it explicitly.
    ''' </summary>
    Sub AvancarPapel(linhas As Integer, Optional tipoDoc As TipoRelatorio = TipoRelatorio.Gerencial)

    Sub CancelarCupom(Optional vendaNaoSalva As Boolean = False)

    ''' <summary>
    ''' CancelarItem has two overloads: this one takes an item number, and the parameterless one
    ''' below takes none.
    ''' </summary>
    Sub CancelarItem(numeroItem As Integer)

    Sub CancelarItem()

    Sub ConfigurarRelatorios()

    Sub EfetuarPagamento(forma As String, valor As Decimal)

    Sub EmitirLeituraX()

    ''' <summary>
    ''' Returns the reading as a String, while EmitirLeituraX is a Sub with no result.
    ''' </summary>
    Function ReceberLeituraX() As String

    Sub EmitirMemoriaFiscal(dataInicial As Date, dataFinal As Date, simples As Boolean, modo As ImpressaoMF)

    ''' <summary>
    ''' Has the same shape as the Date overload above, with an Integer range instead, so VB picks
    ''' between them by argument type alone.
    ''' </summary>
    Sub EmitirMemoriaFiscal(crzInicial As Integer, crzFinal As Integer, simples As Boolean, modo As ImpressaoMF)

    Sub EmitirMemoriaFiscalAutomatica()

    Sub EmitirEspelhoMFD(dataInicial As Date, dataFinal As Date)

    Sub EmitirEspelhoMFD(cooInicial As Integer, cooFinal As Integer)

    Sub EmitirArquivoMFD(dataInicial As Date, dataFinal As Date)

    Sub EmitirArquivoMFD(cooInicial As Integer, cooFinal As Integer)

    Sub EmitirMeiosPagto(dataInicial As Date, dataFinal As Date)

    ''' <summary>
    ''' EmitirArquivoMFD has four overloads: a Date or Integer range, each with or without an
    ''' Integer tipoDownload.
    ''' </summary>
    Sub EmitirArquivoMFD(dataInicial As Date, dataFinal As Date, tipoDownload As Integer)

    Sub EmitirArquivoMFD(cooInicial As Integer, cooFinal As Integer, tipoDownload As Integer)

    Sub EmitirIdentificacaoPAFECF()

    Sub EmitirReducaoZ()

    Sub EmitirSangria(valor As Decimal, mensagem As String)

    ''' <summary>
    ''' registro defaults to 0, and convenio defaults to the String "1" rather than a number.
    ''' </summary>
    Sub EmitirSintegra(dataInicial As Date, dataFinal As Date, Optional registro As Short = 0, Optional convenio As String = "1")

    Sub EmitirSuprimento(valor As Decimal, mensagem As String)

    ''' <summary>
    ''' An untyped ArrayList, so the contract fixes neither the element type nor the element order.
    ''' </summary>
    Sub EmitirDAVGerencial(dados As ArrayList)

    Sub FecharRelatorio(tipoRelatorio As TipoRelatorio)

    Sub FecharPorta()

    ''' <summary>
    ''' Defaults are parteTexto True, tipoDoc Gerencial and tipoFonteECF Padrao.
    ''' </summary>
    Sub ImprimirLinhaRelatorio(texto As String, Optional parteTexto As Boolean = True, Optional tipoDoc As TipoRelatorio = TipoRelatorio.Gerencial, Optional tipoFonteECF As FonteECF.TipoFonte = FonteECF.TipoFonte.Padrao)

    ''' <summary>
    '''     Imprime recebimento nao fiscal.
    ''' </summary>
    ''' <param name="totalizador">Totalizador</param>
    ''' <param name="valor">Valor</param>
    ''' <param name="forma">Forma de Pagamento</param>
    ''' <param name="textoLivre">Texto Livre</param>
    Sub ImprimirRecebimentoNaoFiscal(totalizador As String, valor As Decimal, forma As String, textoLivre As String)


    ''' <summary>
    ''' itensDescontoAcrescimo defaults to Nothing, so implementations have to accept a call with no
    ''' item list.
    ''' </summary>
    Sub IniciarFechamento(desconto As Decimal, acrescimo As Decimal, Optional ByVal itensDescontoAcrescimo As List(Of Global.Mireria.DataManager.Modelo.PedidoItem) = Nothing)

    Sub TerminarFechamento(msg As ArrayList, Optional cliente As Global.Mireria.DataManager.Modelo.Cliente = Nothing)

    ''' <summary>
    ''' mercadoria is ByRef, so an implementation may replace the caller's PedidoItem reference.
    ''' </summary>
    Sub VenderItem(ByRef mercadoria As Global.Mireria.DataManager.Modelo.PedidoItem, quebraDecimal As Boolean)

    Sub VerificarEstado()

    Function VerificarStatusFiscal() As SituacaoFiscal

    ''' <summary>
    '''     Verifica se o cupom fiscal esta aberto no estado Fiscal_Emitindo
    ''' </summary>
    ''' <returns>Retorna Verdadeiro se estiver no estado Fiscal_Emitindo ou Falso em outro estado.</returns>
    Function VerificarStatusCupomFiscalAberto() As Boolean

    ''' <summary>
    '''     Efetua o desconto o acrescimo no item no estado Fiscal_Emitindo
    ''' </summary>
    Sub EfetuarDescontoAcrescimoItem(item As String, ad As ItemTipoOperacao, vp As ItemFormaOperacao, valor As Decimal)

    ''' <summary>
    '''     Cadastra uma aliquota não existente no hardware. Adiciona uma nova aliquota e valor de ISS/ICMS
    ''' </summary>
    ''' <param name="icmsIss">Define como sendo "Issqn" ou "Icms"</param>
    ''' <param name="valor">Valor da aliquota a ser cadastrada</param>
    Sub CadastrarAliquota(icmsIss As String, valor As Decimal)
End Interface

''' <summary>
''' Only read-only properties, so consumers cannot change device values through this contract.
''' </summary>
Public Interface IECF_INFORMACOES

    ReadOnly Property CCF As String

    ReadOnly Property CDC As String

    ReadOnly Property CRO As String

    ReadOnly Property CRZ As String

    ReadOnly Property CNPJUsuario As String

    ReadOnly Property DataInstalacaoSB As Date

    ''' <summary>
    ''' Returns a whole ReducaoZ object rather than a single value.
    ''' </summary>
    ReadOnly Property DadosReducaoZ As ReducaoZ

    ReadOnly Property DataEmissaoZ As Date

    ReadOnly Property DataEmissaoRodape As Date

    ReadOnly Property DataHoraAtual As Date

    ReadOnly Property DataMovimento As Date

    ReadOnly Property DataMovimentoRZ As Date

    ReadOnly Property GNF As String

    ReadOnly Property GRG As String

    ReadOnly Property GrandeTotal As Decimal

    ''' <summary>
    ''' A single Char, unlike the String counters.
    ''' </summary>
    ReadOnly Property IAT As Char

    ReadOnly Property InscricaoEstadualUsuario As String

    ReadOnly Property InscricaoMunicipal As String

    ''' <summary>
    ''' Dates and times are exposed as separate Date properties, for example DataEmissaoRodape here
    ''' and DataEmissaoZ with HoraEmissaoZ.
    ''' </summary>
    ReadOnly Property HoraEmissaoRodape As Date

    ReadOnly Property HoraInstalacaoSB As Date

    ReadOnly Property HoraEmissaoZ As Date

    ReadOnly Property MFAdicional As String

    ReadOnly Property MarcaECF As String

    ReadOnly Property ModeloECF As String

    ReadOnly Property NumeroFabricacao As String

    ''' <summary>
    ''' NumeroSequencial and NumeroUsuario are Integer, while the counters such as CCF and CRZ are
    ''' String.
    ''' </summary>
    ReadOnly Property NumeroSequencial As Integer

    ReadOnly Property NumeroUsuario As Integer

    ReadOnly Property NumeroCupom As String

    ReadOnly Property NumeroCupomFiscal As String

    ReadOnly Property NumeroCupomReducao As String

    ReadOnly Property SubTotalCupomFiscal As Decimal

    ReadOnly Property TipoECF As String

    ReadOnly Property VendaBrutaDiariaAnterior As Decimal

    ReadOnly Property VendaBrutaDiariaAtual As Decimal

    ReadOnly Property VersaoSB As String

End Interface
End Namespace
