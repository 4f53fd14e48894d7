' Loads an order into the payment and closing form's state, ready for the sale to be settled. The
' private constructor builds the controls and reads the fiscal printer's coupon counters, and both
' public constructors chain to it first. One public constructor serves direct and table sales and
' rebuilds the service fee. The other serves pre-sales and can lock the discount fields and the
' payments grid. Both fill the shared item list, the totals and the payment list that
' AtualizarGrid shows; controls such as txtDescValor exist only after InitializeComponent has run.
Imports System.ComponentModel
Imports SAT.Api.Models
Imports Mireria.ApiManager.Entities.Integracao
Imports Mireria.Configuracao
Imports Mireria.Configuracao.Modelos.Tipos
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Modelo.ControleVendas
Imports Mireria.DataManager.Util
Imports Mireria.Lib
Imports Mireria.Visao.Clientes
Imports Mireria.Visao.Moedas
Imports Mireria.Visao.Nota.NFCe.Controle
Imports Mireria.Visao.Senha
Imports VB = Microsoft.VisualBasic

Partial Public Class frmVendasCaixaFechamento
    Inherits System.Windows.Forms.Form

    Private WithEvents painelAguarde As Panel
    Private WithEvents picLoading As PictureBox

#Region "Propriedades"

    Dim mDescontoPermitido As Decimal = 0D
    Dim pararTabulacao As Boolean = False

    Public Property PreventEscape As Boolean
        Get
            Return mPreventEscape
        End Get
        Set(ByVal value As Boolean)
            mPreventEscape = value
        End Set
    End Property

    Dim naoAbrirSenhaDesconto As Boolean = False
    Private mMercadorias As New List(Of PedidoItem)
    Private mPagamentoPrevendaInformado As Boolean = False
    Private atalhos As Dictionary(Of Integer, Control) = New Dictionary(Of Integer, Control)
    Private mModoPresenteSelecionadoQuantidadeVias As Integer = 0
    Dim VendaDireta As Boolean = False
    Private mListaTransacaoMFE As List(Of SATRespPrePagamentoCartao) = New List(Of SATRespPrePagamentoCartao)
    Private creditoSaldo As Decimal = 0
    Private bgwClienteSaldo_canCancel As Boolean = True
    Private mPedidoDeMesa As Boolean = False
    Public DescPercentual_CancelEvent As Boolean = False
    Public DescValor_CancelEvent As Boolean = False

    Dim ficarNoControlePagamento As Boolean = False
    Public DescValor_CancelExit As Boolean = False

    Public Property PreventClose As Boolean
        Get
            Return mPreventClose
        End Get
        Set(ByVal value As Boolean)
            If Not value Then Console.Write(value)
            mPreventClose = value
        End Set
    End Property

    Private Property ObsClienteAvulso As String
        Get
            ' Never returns Nothing, so callers can concatenate or compare the value without a
            ' null check.
            If mObsClienteAvulso Is Nothing Then Return String.Empty
            Return mObsClienteAvulso
        End Get
        Set(ByVal value As String)
            mObsClienteAvulso = value
        End Set
    End Property
    Public Property PreVendaOrigemID As Integer
    Private Property SupressEnter As Boolean

    ''' <summary>
    ''' Both constructors may replace this list with a new BindingList that wraps the order's own
    ''' payment list, so the grid then edits the order's payment objects.
    ''' </summary>
    Dim mListaPagamento As BindingList(Of Pagamento) = New BindingList(Of Pagamento)

#End Region

    Private Sub New()
        InitializeComponent()
        mNumeroCupomFiscal = Fiscal.ECF.GetInstancia().NumeroCupom
        mDataHoraAtualECF = Fiscal.ECF.GetInstancia().DataHoraAtual
        mCCF = Fiscal.ECF.GetInstancia().CCF
        mDataHoraMovimentolECF = Fiscal.ECF.GetInstancia().DataMovimento
        TabelaPrecoConversor.TryParse(MireriaConfig.Vendas_TipoTabelaPreco, mTipoTabelaPreco)
        barraTitulo.Titulo = "Pagamento | F7 - Detalhar Descontos" & If(MireriaConfig.Pix_Ativado, " | ALT+I - Contas AlrarelPay", "")
    End Sub

    Public Sub New(ByVal pedidoParam As Pedido, ByVal VendaDireta As Boolean, ByVal taxaPercentual As Decimal)
        Me.New()
        Me.VendaDireta = VendaDireta
        mIndicador = pedidoParam.CodigoIndicador
        mTeleEntrega = pedidoParam.TeleEntrega
        mCodigoVendedor = pedidoParam.VendedorID
        mEntregadorCodigo = pedidoParam.EntregadorCodigo
        mBarRestaurante = pedidoParam.Bar
        mMesaQtdComandas = pedidoParam.QtdComandas
        mMesaQtdPessoas = pedidoParam.QtdPessoas
        mComissaoIndicador = pedidoParam.ComissaoIndicador
        mBarNomeCliente = pedidoParam.BarNomeCliente
        integracaoDelivery = pedidoParam.IntegracaoDelivery
        mTipoTabelaPreco = pedidoParam.TipoPrecoVenda
        mObservacaoPedido = pedidoParam.Observacao
        mPossuiPromocao = pedidoParam.PossuiPromocao
        ' With comanda identification on, the auxiliary table number comes from the comanda
        ' number. Otherwise the main and auxiliary table numbers are both the order's Mesa.
        If MireriaConfig.BAR_IdentificarMesaNaComanda Then
            mNumeroMesaAuxiliarVendaDireta = CInt(pedidoParam.NumeroComanda)
            mNumeroMesaVendaDireta = pedidoParam.Mesa
        Else
            mNumeroMesaVendaDireta = pedidoParam.Mesa
            mNumeroMesaAuxiliarVendaDireta = pedidoParam.Mesa
        End If
        Util.Sessao.MsgCupomFiscal = pedidoParam.Mensagem
        Dim valorOutros As Decimal
        ' Table orders that are not direct sales have their item prices rounded to three decimals
        ' through a format round trip; for example, 12.34567 becomes 12.346. This runs on the
        ' order's own items before they are cloned, so the clones carry the rounded prices.
        If Not VendaDireta And pedidoParam.Mesa > 0 Then
            For Each item As PedidoItem In pedidoParam.Itens
                item.Preco = CDec(item.Preco.ToString("0.000"))
            Next
        End If
        mValorTotal = CDec(Formatacao.Formatar(CDbl(pedidoParam.ValorTotal), 2))
        mValorSubTotal = CDec(Formatacao.Formatar(CDbl(pedidoParam.ValorSubTotal), 2))
        ' When a table order has a fee percentage or any item surcharge, both totals are rebuilt
        ' as products plus item surcharges, each rounded to two decimals first. For example,
        ' 100.004 + 10.005 gives 100.00 + 10.01 = 110.01, ignoring the order's stored total.
        If pedidoParam.Mesa > 0 And (taxaPercentual > 0 Or pedidoParam.Itens.Sum(Function(m) m.ValorOutros) > 0) Then
            mValorTotal = Decimal.Parse(pedidoParam.ValorProd.ToString("0.00")) + Decimal.Parse(pedidoParam.ValorAcrescimoItens.ToString("0.00"))
            mValorSubTotal = Decimal.Parse(pedidoParam.ValorProd.ToString("0.00")) + Decimal.Parse(pedidoParam.ValorAcrescimoItens.ToString("0.00"))
        End If
        mValorAcrescimo = CDec(Formatacao.Formatar(CDbl(pedidoParam.ValorAcrescimoItens), 2))
        mCliente = pedidoParam.Cliente
        mValorDesconto = pedidoParam.DescontoValor
        ' The item differences are zeroed before the percentage is derived from the value
        ' discount. List.ForEach takes an Action, so the lambda's True result is discarded.
        If mValorDesconto > 0 Then
            txtDescValor.Text = Formatacao.Formatar(CDbl(mValorDesconto), 2)
            pedidoParam.Itens.ForEach(Function(f)
                                          f.DescontoValorDiferenca = 0
                                          Return True
                                      End Function)
            CalcularDescontoPercentual()
        End If
        ' Each payment is prepared before the BindingList wraps the list. Their ValorPago sum is
        ' kept as the advance already paid on the table.
        If pedidoParam.Pagamentos IsNot Nothing Then
            If pedidoParam.Pagamentos.Count > 0 Then
                mPagamentoPrevendaInformado = True
                pedidoParam.Pagamentos.ForEach(Sub(pagamento) PrepararPagamentoPedido(pedidoParam, pagamento))
                mListaPagamento = New BindingList(Of Pagamento)(pedidoParam.Pagamentos)
                mMesaValorAdiantamento = mListaPagamento.Sum(Function(p) p.ValorPago)
                AtualizarGrid()
            End If
        End If
        ' mMercadorias holds the results of ClonadorItem, not the order's own Itens list.
        mMercadorias = pedidoParam.Itens.ConvertAll(Function(item) CType(ClonadorItem(item), PedidoItem))
        BloquearCamposDesconto(pedidoParam.BloquearDecontoPedido)
        mPedidoDeMesa = pedidoParam.VendaGeradaPelaMesa
        If MireriaConfig.Vendas_PesquisarPorComanda AndAlso mPedidoDeMesa Then barraTitulo.Titulo = "Pagamento | F7 - Detalhar Descontos | F8 - Lançar Comandas" & If(MireriaConfig.Pix_Ativado, " | ALT+I - Contas AlrarelPay", "")
        valorOutros = mMercadorias.Sum(Function(m) m.ValorOutros)
        ' Rebuilds the service fee for table orders. The base is the total of the items that carry
        ' a surcharge, minus the current surcharge, rounded to two decimals. The fee is that base
        ' times the percentage; if that gives 0, the summed surcharges are used. A positive fixed
        ' fee from Rotinas overrides both and sets the percentage from the base. Example: items
        ' 110, surcharge 10 gives base 100; at 10% the fee is 10, and a fixed 12 gives 12%.
        If pedidoParam.Mesa > 0 And (taxaPercentual <> 0 Or Visao.Vendas.Rotinas.FechamentoTaxaServicoValorReal <> 0 Or valorOutros > 0) Then
            Dim itensComTaxa As List(Of PedidoItem) = mMercadorias.Where(Function(x) x.ValorOutros > 0).ToList()
            Dim valorBase As Decimal
            valorBase = 0
            If itensComTaxa.Any() Then
                valorBase = CDec((itensComTaxa.Sum(Function(x) x.Total) - mValorAcrescimo).ToString("0.00"))
            End If
            mTaxaPercentual = taxaPercentual
            mTaxaValor = valorBase * taxaPercentual / 100
            If mTaxaValor = 0 Then mTaxaValor = valorOutros
            If Visao.Vendas.Rotinas.FechamentoTaxaServicoValorReal > 0 Then
                mTaxaValor = Visao.Vendas.Rotinas.FechamentoTaxaServicoValorReal
                ' A zero base yields 0% instead of dividing by zero.
                mTaxaPercentual = If(valorBase <> 0, mTaxaValor / valorBase * 100, 0D)
            End If
            RecalcularAcrescimoItens(mTaxaPercentual, mTaxaValor)
            ' The old surcharge is taken out of both totals and the new fee is added. Example: 110
            ' - 10 + 10 = 110.
            mValorTotal -= pedidoParam.ValorAcrescimoItens
            mValorSubTotal -= pedidoParam.ValorAcrescimoItens
            mValorTotal += mTaxaValor
            mValorSubTotal += mTaxaValor
        End If
        ' Runs only when a service-fee discount is already positive at this point.
        If mValorDescontoTaxaServico > 0 Then DescontarTaxaServico()
    End Sub

    ''' <summary>
    ''' Pre-sale constructor. It sets PreVenda and stamps the order's SerieECF with the configured
    ''' printer number, which overwrites the order's own value.
    ''' </summary>
    Public Sub New(ByVal venda As Pedido)
        Me.New()
        vendaConstrutor = venda
        mIndicador = vendaConstrutor.CodigoIndicador
        mComissaoIndicador = vendaConstrutor.ComissaoIndicador
        PreVenda = True
        vendaConstrutor.SerieECF = MireriaConfig.PAF_ECF_NumeroFabricacao
        mCliente = vendaConstrutor.Cliente
        mNumeroMesaVendaDireta = venda.Mesa
        mNumeroMesaAuxiliarVendaDireta = venda.Mesa
        mTipoTabelaPreco = vendaConstrutor.TipoPrecoVenda
        Util.Sessao.MsgCupomFiscal = vendaConstrutor.Mensagem
        mValorSubTotal = CDec(Formatacao.Formatar(CDbl(vendaConstrutor.ValorSubTotal), 2))
        mValorTotal = CDec(Formatacao.Formatar(CDbl(vendaConstrutor.ValorTotal), 2))
        mValorAcrescimo = CDec(Formatacao.Formatar(CDbl(vendaConstrutor.ValorAcrescimoItens), 2))
        mValorTroca = vendaConstrutor.ValorTroca
        mCodigoVendedor = vendaConstrutor.VendedorID
        mMercadorias = vendaConstrutor.Itens.ConvertAll(Function(item) CType(ClonadorItem(item), PedidoItem))
        mObservacaoPedido = vendaConstrutor.Observacao
        ' The discount text is formatted before the first calculation. CalcularValores runs again
        ' after the percentage is derived, so the totals reflect that percentage.
        txtDescValor.Text = CStr(vendaConstrutor.DescontoValor)
        FormatarValorNumerico(txtDescValor)
        CalcularValores()
        CalcularDescontoPercentual()
        CalcularValores()
        If vendaConstrutor.Pagamentos IsNot Nothing Then
            ' Locking happens only if at least one payment has a positive amount; payments of zero
            ' do not count. Discount fields are disabled and preVendaBloquearPagamento is set. The
            ' grid is made read-only only when the server is not cloud.
            If vendaConstrutor.Pagamentos.Where(Function(f) f.ValorPago > 0).Count() > 0 Then
                txtDescPercentual.Enabled = False
                txtDescValor.Enabled = False
                mPagamentoPrevendaInformado = True
                If Not (MireriaConfig.ServidorTipo = Enuns.TipoServidor.Nuvem) Then
                    dgvPagamento.ReadOnly = True
                    dgvPagamento.AllowUserToDeleteRows = False
                    dgvPagamento.AllowUserToResizeColumns = False
                    dgvPagamento.AllowUserToResizeRows = False
                End If
                preVendaBloquearPagamento = True
                ' Fills a missing due date. With a term, it is that many days after the sale date,
                ' or after today if the sale date is also unset; for example, a 30-day term on a
                ' recorded sale falls 30 days after that sale. Without a term, it is today.
                vendaConstrutor.Pagamentos.ForEach(Function(f)
                                                       If f.Vencimento = Date.MinValue Then
                                                           If f.Prazo > 0 Then
                                                               If f.DataVenda = Date.MinValue Then
                                                                   f.Vencimento = DateAdd(DateInterval.Day, f.Prazo, Date.Today)
                                                               Else
                                                                   f.Vencimento = DateAdd(DateInterval.Day, f.Prazo, f.DataVenda)
                                                               End If
                                                           Else
                                                               f.Vencimento = Date.Today
                                                           End If
                                                       End If
                                                       Return True
                                                   End Function)
                mListaPagamento = New BindingList(Of Pagamento)(vendaConstrutor.Pagamentos)
                AtualizarGrid()
                ' Runs after AtualizarGrid, because it locks the rows that the grid holds at that
                ' moment.
                PagamentoBloquearFormasPrevenda()
            End If
        End If
        ' The exchange routine runs only for exchanged sales. The discount lock from the order is
        ' applied last, after the payment checks.
        If venda.VendaTrocada Then RotinaTroca()
        BloquearCamposDesconto(venda.BloquearDecontoPedido)
    End Sub

    Private Sub PagamentoBloquearFormasPrevenda()
        'Segue a mesma ordem das colunas do DataGridView,
        '[0]FORMA DE PAGAMENTO, [1]VALOR PAGO E ASSIM POR DIANTE SE TIVER
        For Each row As DataGridViewRow In dgvPagamento.Rows
            ' Both the row and each of its cells are set read-only. Frozen keeps the rows from
            ' scrolling.
            row.ReadOnly = True
            For Each celula As DataGridViewCell In row.Cells
                celula.ReadOnly = True
            Next
            row.Frozen = True
        Next
    End Sub


#Region "Função que cria atualiza Controle"

    ''' <summary>
    ''' Created on first use with the branch connection and cached in the field, so later calls
    ''' reuse the same instance and its server settings.
    ''' </summary>
    Private Function GetControleIndicador() As ControleIndicador
        If mControleIndicador Is Nothing Then
            mControleIndicador = New ControleIndicador(StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, Enuns.TipoLocal.Filial))
            mControleIndicador.Local = Enuns.TipoLocal.Filial
            mControleIndicador.Servidor = MireriaConfig.ServidorTipo
        End If
        Return mControleIndicador
    End Function

    ''' <summary>
    ''' Same lazy pattern as GetControleIndicador: one branch-connected ControleCliente per form,
    ''' created on the first call.
    ''' </summary>
    Private Function GetControleCliente() As ControleCliente
        If mControleCliente Is Nothing Then
            mControleCliente = New ControleCliente(StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, Enuns.TipoLocal.Filial))
            mControleCliente.Local = Enuns.TipoLocal.Filial
            mControleCliente.Servidor = MireriaConfig.ServidorTipo
        End If
        Return mControleCliente
    End Function

#End Region

End Class
