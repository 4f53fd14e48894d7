' A Windows Forms screen that lists delivery orders from the local database, shows one order's
' details, and moves it through accept, ready, dispatch, finish and cancel, both locally and at
' the marketplace it came from. On load it builds a client for each enabled marketplace, loads the
' orders and, when at least one client exists, starts a 30-second timer that polls for new and
' cancelled orders, maps them into Delivery records and inserts them. Every change is written
' through context and then followed by CarregarPedidos, which re-queries, re-applies the text and
' status filters, and refreshes the details panel from _pedidoSelecionado. Load has to run before
' anything else, because context and pedidos stay Nothing until it does.
Imports System.ComponentModel
Imports System.Threading
Imports ApiFiscal.Enuns
Imports DataManager
Imports Newtonsoft.Json
Imports RestSharp
Imports SAT.Impressao
Imports Alrarel.BarraDeTitulo
Imports Alrarel.ComprovanteMultichannel
Imports Alrarel.VideoAjuda.API
Imports Alrarel.VideoAjuda.API.Enums
Imports Mireria.Controles
Imports Mireria.DataManager.Modelo
Imports Mireria.TEF

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmDeliveryManager
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each platform keeps its own result, configuration and controller fields. All of them are
    ''' Nothing until they are assigned, so every use needs an instance to have been created first.
    ''' </summary>
    Dim mAiqFomeResult As AiqFome.Api.Models.ResultModel
    Dim mAiqFomeConfigModel As AiqFome.Api.Models.ConfigModel
    ''' <summary>
    ''' Assigned in IniciarIntegracoes only when AiqFome_Ativado is set, so polling and advancing
    ''' check it for Nothing. mAiqFomeResult is overwritten by both the new-orders call and the
    ''' cancelled-orders call in one poll.
    ''' </summary>
    Dim mAiqFomeController As AiqFome.Api.Controller.ServiceController

    Dim mQueroDeliveryResult As QueroDelivery.Api.Models.ResultModel
    Dim mQueroDeliveryConfigModel As QueroDelivery.Api.Models.ConfigModel
    Dim mQueroDeliveryController As QueroDelivery.Api.Controllers.QueroController

    Private _softDeliveryClientConfig As alrarel.delivery.integration.Client.Configuration
    Private _softDeliveryPedido As alrarel.delivery.integration.Model.Delivery
    Private _softDeliveryApi As alrarel.delivery.integration.Api.DeliveriesApi
    ''' <summary>
    ''' System.Timers.Timer raises Elapsed on a thread-pool thread unless SynchronizingObject is
    ''' set, so any handler that touches controls on this form has to marshal back to the UI thread.
    ''' Because the field is declared WithEvents, assigning a new timer moves the Handles bindings
    ''' to it, and setting it to Nothing detaches them.
    ''' </summary>
    Friend WithEvents _softDeliveryTimer As System.Timers.Timer

    ''' <summary>
    ''' These four status values are plain string literals, so a status only matches when its text
    ''' is exactly equal to one of them.
    ''' </summary>
    Private Const SOFTDELIVERY_STATUS_CANCELLED As String = "CANCELLED"
    Private Const SOFTDELIVERY_STATUS_FINISHED As String = "FINISHED"
    Private Const SOFTDELIVERY_STATUS_PENDENTE As String = "PENDING"
    Private Const SOFTDELIVERY_ARRIVED_AT_STORE As String = "ARRIVED_AT_STORE"

    Dim mQuadeRixResult As QuadeRix.Api.Models.ResultModel
    Dim mQuadeRixConfigModel As QuadeRix.Api.Models.ConfigModel
    Dim mQuadeRixController As QuadeRix.Api.Controller.UaiController

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnCardapioQueroDelivery As Button
    Friend WithEvents lbTaxaPedidoPequeno As Label
    Friend WithEvents lbTaxaPedidoPequenoValor As Label
    Friend WithEvents btnCardapioPedeai As Button
    Friend WithEvents lbPedidoUsuario As Label
    Friend WithEvents lbTaxaExtra As Label
    Friend WithEvents lbTaxaExtraValor As Label
    Friend WithEvents lblTroco As Label
    Friend WithEvents lblTrocoValor As Label
    Friend WithEvents tblLayoutStatusEntrega As TableLayoutPanel
    Friend WithEvents lblStatusEntrega As Label
    Friend WithEvents lblStatusEntregaValue As Label
    Friend WithEvents imgStatusEntrega As PictureBox
    Friend WithEvents cmsAcoesItemDelivery As ContextMenuStrip
    Friend WithEvents tsmDetalhesItem As ToolStripMenuItem
    Friend WithEvents imgStatusProblema As PictureBox
    Friend WithEvents cbFiltroStatusEntrega As ComboBox
    Friend WithEvents lblStatusEntregaFiltro As Label
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents btnPesquisaStatusEntrega As Button
    Friend WithEvents btnPesquisa As Button
    ''' <summary>
    ''' Declared WithEvents, so replacing or clearing this control also moves or drops the event
    ''' handlers bound to it through Handles.
    ''' </summary>
    Friend WithEvents DeliveryListControl1 As DeliveryListControl
    Friend WithEvents lbCodigoColeta As Label
    Friend WithEvents lbNumeroCodigoColeta As Label
    Friend WithEvents btnCardapioQuadeRix As Button
    Friend WithEvents tsmReimprimirVia As ToolStripMenuItem
    Friend WithEvents TableLayoutDetalhesTopoStatusOrigem As TableLayoutPanel
    Friend WithEvents iconOrigem As PictureBox
    Friend WithEvents TableLayoutDetalhesTopoStatus As TableLayoutPanel
    Friend WithEvents Label19 As Label
    Friend WithEvents lblStatus As Label
    Friend WithEvents lblPrevisto As Label
    Friend WithEvents lblHora As Label
    Friend WithEvents Label18 As Label
    Friend WithEvents lblClienteDica As Label

    ''' <summary>
    ''' Nothing unless IFOOD_Ativado is set. The null-conditional calls in cancel and advance then
    ''' yield Nothing, Verificar returns at once, and only the local status changes.
    ''' </summary>
    Dim ifoodApi As IFood.API.Controllers.ServiceController
    Dim ifoodConfig As IFood.API.Models.ConfigModel
    ''' <summary>
    ''' Filled only by CarregarPedidos. Filtrar narrows this in-memory list without querying again,
    ''' so typing in the filter never touches the database.
    ''' </summary>
    Dim pedidos As List(Of Global.Mireria.DataManager.Modelo.Delivery)
    ''' <summary>
    ''' The order shown in the details panel. Details and actions for the current order read from
    ''' this field rather than from the list.
    ''' </summary>
    Private _pedidoSelecionado As Global.Mireria.DataManager.Modelo.Delivery
    ''' <summary>
    ''' Created in Load. Every read and write on this screen goes through this one instance, and
    ''' CarregarPedidos refreshes it before each query.
    ''' </summary>
    Private context As DeliveryContextDB
    ''' <summary>
    ''' A Boolean field starts as False until it is set.
    ''' </summary>
    Dim serviceAudioNotify As Boolean
    Const DuracaoSom As Short = 5

    'NorteNex
    Dim norteNexConfig As NorteNex.Integracao.API.Models.ApiConfig
    Dim norteNexController As NorteNex.Integracao.API.Controllers.ApiController

    Dim mUberEatsController As UberEats.Api.Controller.ServiceController

    Dim mNomeUsuarioCancelamento As String
    Dim mSupervisor As Vendedor

    ''' <summary>
    ''' This is an ordinary field and is not tied to the form's Visible property. It only changes
    ''' where it is assigned explicitly.
    ''' </summary>
    Private IsVisible As Boolean
    ''' <summary>
    ''' Shared, so a single value is held for every instance of this form. Loading it from one
    ''' window replaces what all other open windows see.
    ''' </summary>
    Private Shared _configuracaoGeral As ConfiguracaoGeral

    Dim mPedeaiResult As PedeAi.Api.Models.ResultModel
    Dim mPedeaiConfigModel As PedeAi.Api.Models.ConfigModel
    Dim mPedeaiController As PedeAi.Api.Controller.ServiceController
    ''' <summary>
    ''' These voucher kinds are exact lowercase literals. Any other spelling matches neither
    ''' constant.
    ''' </summary>
    Private Const VOUCHER_TYPE_FIXED As String = "fixed"
    Private Const VOUCHER_TYPE_PERCENTAGE As String = "percentage"
#Region "Tela"

    Private WithEvents _timerIntegracoes As System.Windows.Forms.Timer
    ''' <summary>
    ''' Compared by text with the status combo's selected item, where they sit first and last around
    ''' the status descriptions. An order's description therefore must not equal either literal, or
    ''' the filters would mix.
    ''' </summary>
    Private Const FILTRO_TODOS As String = "Todos"
    Private Const FILTRO_CANCELADOS As String = "Cancelados"

    ''' <summary>
    ''' The combo is filled before IniciarIntegracoes and CarregarPedidos. Setting SelectedIndex to
    ''' 0 raises SelectedIndexChanged while pedidos is still Nothing, which is why that handler
    ''' checks for it.
    ''' </summary>
    Private Sub frmDeliveryManager_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            context = New DeliveryContextDB()
            cbFiltroStatus.Items.Clear()
            cbFiltroStatus.Items.Add(FILTRO_TODOS)
            ' Every StatusEnum value gets its description from DeliveryListControl.Descricao.
            ' Filtrar later matches orders against these exact strings.
            For Each status As Global.Mireria.DataManager.Modelo.Delivery.StatusEnum In System.Enum.GetValues(GetType(Global.Mireria.DataManager.Modelo.Delivery.StatusEnum))
                cbFiltroStatus.Items.Add(DeliveryListControl.Descricao(status))
            Next
            cbFiltroStatus.Items.Add(FILTRO_CANCELADOS)
            cbFiltroStatus.SelectedIndex = 0
            btnStatusAberturaIfood.Visible = MireriaConfig.IFOOD_Ativado
            btnCardapio.Visible = MireriaConfig.IFOOD_Ativado
            btnCardapioPedeai.Visible = MireriaConfig.Pedeai_Ativado
            btnCardapioQuadeRix.Visible = MireriaConfig.QuadeRix_Ativado
            btnCardapioQueroDelivery.Visible = MireriaConfig.QueroDelivery_Ativado
            IniciarIntegracoes()
            CarregarPedidos()
            MostrarDetalhes(Nothing)
            ' The polling timer is created only if IniciarIntegracoes left at least one
            ' marketplace client set. Because the field is WithEvents, the assignment binds the
            ' Tick handler, and with no client the screen never polls.
            If ifoodApi IsNot Nothing OrElse mAiqFomeController IsNot Nothing OrElse mUberEatsController IsNot Nothing OrElse mQuadeRixController IsNot Nothing OrElse norteNexController IsNot Nothing OrElse mPedeaiController IsNot Nothing Then
                ' 30000 ms is 30 seconds between the end of one poll and the next tick, since the
                ' Tick handler stops the timer while it works.
                _timerIntegracoes = New System.Windows.Forms.Timer With {.Interval = 30000}
                _timerIntegracoes.Start()
            End If
        Catch ex As Exception
            DeliveryUtils.ShowErro(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Stops polling so that no tick fires against a closed form. The Tick handler also checks
    ''' IsDisposed before restarting.
    ''' </summary>
    Private Sub frmDeliveryManager_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        If _timerIntegracoes IsNot Nothing Then _timerIntegracoes.Stop()
    End Sub

    ''' <summary>
    ''' Each shortcut goes through PerformClick, so it follows the same path as the button.
    ''' Marketplace menu keys act only while their button is visible, which Load ties to the
    ''' *_Ativado settings.
    ''' </summary>
    Private Sub frmDeliveryManager_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F1 : btnNovoDelivery.PerformClick()
            Case Keys.F3 : btnFinalizar.PerformClick()
            Case Keys.F4 : If btnCardapioPedeai.Visible Then btnCardapioPedeai.PerformClick()
            Case Keys.F5 : If btnCardapio.Visible Then btnCardapio.PerformClick()
            Case Keys.F6 : btnCatalogo.PerformClick()
            Case Keys.F7 : btnCancelar.PerformClick()
            Case Keys.F8 : If btnCardapioQueroDelivery.Visible Then btnCardapioQueroDelivery.PerformClick()
            Case Keys.F9 : If btnCardapioQuadeRix.Visible Then btnCardapioQuadeRix.PerformClick()
            Case Keys.Escape : Close()
            ' Keys not listed return early and leave e.Handled False, so the focused control still
            ' receives them.
            Case Else : Return
        End Select
        e.Handled = True
    End Sub

    ''' <summary>Reads the store's orders still open and those of today, and shows them filtered.</summary>
    Private Sub CarregarPedidos()
        ' Refresh runs before the query so that rows written through other screens, such as the
        ' launch dialog, are seen.
        context.Refresh()
        Dim finalizado = CInt(Global.Mireria.DataManager.Modelo.Delivery.StatusEnum.FINALIZADO)
        ' Brings back orders that are neither finished nor cancelled, whatever their date, plus
        ' every order from midnight today onward. For example, yesterday's pending order is
        ' listed, yesterday's finished one is not, and today's cancelled one is.
        pedidos = context.Delivery.BuscarAlternativo("(Status <> @finalizado AND (Cancelado IS NULL OR Cancelado = 0)) OR DataHora >= @hoje ORDER BY DataHora",
                                                     New Dictionary(Of String, Object) From {{"@finalizado", finalizado}, {"@hoje", Date.Today}})
        Filtrar()
    End Sub

    Private Sub Filtrar()
        ' Trimmed and upper-cased so the ID, IntegracaoId and name tests ignore case and
        ' surrounding spaces. An empty text lets every order through.
        Dim texto = txtFiltro.Text.Trim().ToUpper()
        Dim status = CStr(If(cbFiltroStatus.SelectedItem, FILTRO_TODOS))
        Dim lista = pedidos.Where(Function(p) texto = "" OrElse CStr(p.ID) = texto OrElse (If(p.IntegracaoId, "")).ToUpper() = texto OrElse
                                      (If(p.ClienteNome, "")).ToUpper().Contains(texto) OrElse (If(p.ClienteCpf, "")).Contains(texto)) _
                           .Where(Function(p) status = FILTRO_TODOS OrElse (status = FILTRO_CANCELADOS AndAlso p.Cancelado) OrElse
                                      (Not p.Cancelado AndAlso DeliveryListControl.Descricao(p.StatusChoice) = status)).ToList()
        ' The list control shows the filtered copy, while pedidos keeps the full set for the next
        ' filter.
        DeliveryListControl1.DataSource = lista
        If _pedidoSelecionado IsNot Nothing Then
            ' The selection is found again by Uuid in the full list rather than the filtered one,
            ' so a hidden order stays in the panel with fresh data. It is cleared only when the
            ' reload no longer contains it.
            MostrarDetalhes(pedidos.FirstOrDefault(Function(p) p.Uuid = _pedidoSelecionado.Uuid))
        End If
    End Sub

    Private Sub txtFiltro_KeyUp(sender As Object, e As KeyEventArgs) Handles txtFiltro.KeyUp
        Filtrar()
    End Sub

    Private Sub cbFiltroStatus_KeyUp(sender As Object, e As KeyEventArgs) Handles cbFiltroStatus.KeyUp
        Filtrar()
    End Sub

    Private Sub cbFiltroStatus_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbFiltroStatus.SelectedIndexChanged
        ' Skips filtering during Load, when SelectedIndex is first set before pedidos exists.
        If pedidos IsNot Nothing Then Filtrar()
    End Sub

    ''' <summary>
    ''' Both search buttons re-query the database rather than only re-filtering.
    ''' </summary>
    Private Sub btnPesquisa_Click(sender As Object, e As EventArgs) Handles btnPesquisa.Click, btnPesquisaStatusEntrega.Click
        CarregarPedidos()
    End Sub

    Private Sub DeliveryListControl1_PedidoSelecionado(pedido As Global.Mireria.DataManager.Modelo.Delivery) Handles DeliveryListControl1.PedidoSelecionado
        MostrarDetalhes(pedido)
    End Sub

    Private Sub DeliveryListControl1_AvancarPedido(pedido As Global.Mireria.DataManager.Modelo.Delivery) Handles DeliveryListControl1.AvancarPedido
        Try
            AvancarPedido(pedido)
        Catch ex As Exception
            DeliveryUtils.ShowErro(ex, "")
        End Try
    End Sub

    ''' <summary>Shows the order in the details panel, with its items and payment.</summary>
    Private Sub MostrarDetalhes(pedido As Global.Mireria.DataManager.Modelo.Delivery)
        ' Stored first, so that PedidoAtual and the item handlers see Nothing when the panel is
        ' cleared.
        _pedidoSelecionado = pedido
        If pedido Is Nothing Then
            DataGridItens.DataSource = Nothing
            ' Only these labels are blanked. Others, such as the totals, keep the previous order's
            ' text until another order is shown.
            For Each lbl In {lblCodigo, lblCliente, lblCpf, lblTelefone, lblCep, lblEndereco, lblComplemento, lblPontoReferencia, lblStatus, lbObservacao, lblFormaPagamento, lblStatusEntregaValue}
                lbl.Text = ""
            Next
            Return
        End If
        ' Items and payments are loaded lazily, and only for saved orders (ID above 0) whose item
        ' list is still empty. An order with no items at all is therefore queried again on each
        ' display.
        If pedido.Itens.Count = 0 AndAlso pedido.ID > 0 Then
            pedido.Itens = context.DeliveryItens.BuscarAlternativo("DeliveryUuid = @uuid ORDER BY Ordem", New Dictionary(Of String, Object) From {{"@uuid", pedido.Uuid}})
            pedido.Pagamentos = context.DeliveryPagamentos.BuscarAlternativo("DeliveryUuid = @uuid", New Dictionary(Of String, Object) From {{"@uuid", pedido.Uuid}})
        End If
        ' Marketplace orders show the marketplace's own code. Local orders fall back to the
        ' database ID.
        lblCodigo.Text = If(String.IsNullOrEmpty(pedido.IntegracaoId), CStr(pedido.ID), pedido.IntegracaoId)
        lblCliente.Text = pedido.ClienteNome
        lblCpf.Text = pedido.ClienteCpf
        lblTelefone.Text = pedido.ClienteTelefone
        lblCep.Text = pedido.EntregaCep
        lblEndereco.Text = $"{pedido.EntregaEndereco}, {pedido.EntregaNumero} - {pedido.EntregaBairro}"
        lblComplemento.Text = pedido.EntregaComplemento
        lblPontoReferencia.Text = pedido.EntregaPontoReferencia
        ' A cancelled order shows "CANCELADO" in place of its stored status, which MarcarCancelado
        ' leaves as it was.
        lblStatus.Text = If(pedido.Cancelado, "CANCELADO", DeliveryListControl.Descricao(pedido.StatusChoice))
        lblHora.Text = pedido.DataHora.ToString("HH:mm")
        lbObservacao.Text = pedido.Observacao
        lblRetiradaCliente.Text = If(pedido.EntregaTipoChoice = Global.Mireria.DataManager.Modelo.Delivery.EntregaTipoEnum.RETIRADA, "Sim", "Não")
        lblNumeroLocalizador.Text = pedido.EntregadorLocalizador
        lblStatusEntregaValue.Text = pedido.SoftDeliveryStatusDescription
        btnNomeEntregador.Text = If(String.IsNullOrEmpty(pedido.EntregadorNome), "Nome do Entregador", pedido.EntregadorNome)
        lblFormaPagamento.Text = String.Join(", ", pedido.Pagamentos.Select(Function(p) p.Descricao))
        lblSubtotal.Text = pedido.Subtotal.ToString("N2")
        lblTaxaEntrega.Text = pedido.EntregaTaxa.ToString("N2")
        lblDescontoValor.Text = pedido.Desconto.ToString("N2")
        lblTotal.Text = pedido.Total.ToString("N2")
        ' The change shown is the sum over all payments. For example, a cash payment with Troco 12
        ' and a card payment with Troco 0 show 12,00.
        lblTrocoValor.Text = pedido.Pagamentos.Sum(Function(p) p.Troco).ToString("N2")
        ' The projection keeps the order of pedido.Itens, so grid row N is item N.
        ' tsmDetalhesItem_Click and the CellClick check rely on this.
        DataGridItens.DataSource = pedido.Itens.Select(Function(i) New With {.Codigo = i.CodigoMercadoria, .Descricao = i.Descricao,
                                                            .Quantidade = DeliveryUtils.FormatQuantidade(i.QuantidadeVendida), .Preco = i.PrecoVendido.ToString("N2"),
                                                            .Total = i.Total.ToString("N2")}).ToList()
    End Sub

    Private Function PedidoAtual() As Global.Mireria.DataManager.Modelo.Delivery
        ' Warns and still returns Nothing, so each caller has to check the result and stop.
        If _pedidoSelecionado Is Nothing Then DeliveryUtils.ShowInfo("Selecione um pedido.")
        Return _pedidoSelecionado
    End Function

    Private Sub btnNovoDelivery_Click(sender As Object, e As EventArgs) Handles btnNovoDelivery.Click
        Using frm As New frmDeliveryLancamento()
            ' The list is reloaded only when the launch dialog reports OK. Cancelling it leaves
            ' the screen as it is.
            If frm.ShowDialog(Me) = DialogResult.OK Then CarregarPedidos()
        End Using
    End Sub

    Private Sub btnEditar_Click(sender As Object, e As EventArgs) Handles btnEditar.Click
        Dim pedido = PedidoAtual()
        If pedido Is Nothing Then Return
        ' Finished or cancelled orders are locked, which matches the checks in finish and cancel.
        If pedido.Cancelado OrElse pedido.StatusChoice = Global.Mireria.DataManager.Modelo.Delivery.StatusEnum.FINALIZADO Then
            DeliveryUtils.ShowInfo("Pedido finalizado ou cancelado não pode ser editado.")
            Return
        End If
        Using frm As New frmDeliveryLancamento(pedido)
            If frm.ShowDialog(Me) = DialogResult.OK Then CarregarPedidos()
        End Using
    End Sub

    Private Sub btnLancamentoAntigo_Click(sender As Object, e As EventArgs) Handles btnLancamentoAntigo.Click
        Using frm As New frmBarDelivery(TipoFormularioLancamento.Delivery)
            frm.ShowDialog(Me)
        End Using
        ' Reloads whatever the old screen's result was, since it gives no result to test.
        CarregarPedidos()
    End Sub

    Private Sub btnReimprimir_Click(sender As Object, e As EventArgs) Handles btnReimprimir.Click, tsmReimprimirVia.Click
        Dim pedido = PedidoAtual()
        If pedido Is Nothing Then Return
        Try
            Call New Impressao.ComprovanteDelivery().Imprimir(pedido)
        Catch ex As Exception
            DeliveryUtils.ShowErro(ex, "")
        End Try
    End Sub

    Private Sub btnVerObservacao_Click(sender As Object, e As EventArgs) Handles btnVerObservacao.Click
        Dim pedido = PedidoAtual()
        If pedido Is Nothing Then Return
        MessageBox.Show(If(String.IsNullOrEmpty(pedido.Observacao), "Sem observação.", pedido.Observacao), "Observação", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub btnNomeEntregador_Click(sender As Object, e As EventArgs) Handles btnNomeEntregador.Click
        Dim pedido = PedidoAtual()
        If pedido Is Nothing Then Return
        ' InputBox returns an empty string on cancel, so cancelling and a blank entry both leave
        ' the stored name unchanged.
        Dim nome = InputBox("Nome do entregador:", "Entregador", pedido.EntregadorNome)
        If String.IsNullOrWhiteSpace(nome) Then Return
        pedido.EntregadorNome = nome.Trim()
        context.Delivery.Atualizar(pedido)
        MostrarDetalhes(pedido)
    End Sub

    Private Sub DataGridItens_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridItens.CellClick
        ' Ignores the header row (index -1) and any row past the selected order's items.
        If e.RowIndex < 0 OrElse _pedidoSelecionado Is Nothing OrElse e.RowIndex >= _pedidoSelecionado.Itens.Count Then Return
        DataGridItens.Rows(e.RowIndex).Selected = True
    End Sub

    Private Sub tsmDetalhesItem_Click(sender As Object, e As EventArgs) Handles tsmDetalhesItem.Click
        If _pedidoSelecionado Is Nothing OrElse DataGridItens.CurrentRow Is Nothing Then Return
        ' Uses the grid row index as the index into Itens, which holds because the grid was built
        ' from Itens in order.
        Using frm As New frmDeliveryItemDetalhes(_pedidoSelecionado.Itens(DataGridItens.CurrentRow.Index))
            frm.ShowDialog(Me)
        End Using
    End Sub

    Private Sub btnStatusAberturaIfood_Click(sender As Object, e As EventArgs) Handles btnStatusAberturaIfood.Click
        Using frm As New Delivery.IfoodSuperIntegradoras.frmSuperIntegradoraMenu()
            frm.ShowDialog(Me)
        End Using
    End Sub

    ''' <summary>F3: the order is paid through the sale's closing, and finished when it is.</summary>
    Private Sub btnFinalizar_Click(sender As Object, e As EventArgs) Handles btnFinalizar.Click
        Dim pedido = PedidoAtual()
        If pedido Is Nothing Then Return
        If pedido.Cancelado OrElse pedido.StatusChoice = Global.Mireria.DataManager.Modelo.Delivery.StatusEnum.FINALIZADO Then
            DeliveryUtils.ShowInfo("Pedido já finalizado ou cancelado.")
            Return
        End If
        Try
            Dim itens As New List(Of PedidoItem)
            For Each item In pedido.Itens.Where(Function(i) Not i.Cancelado)
                ' Each item needs a product in the PDV catalogue, or the whole closing is aborted
                ' before any sale is built.
                Dim mercadoria = context.Produtos.BuscarById(item.CodigoMercadoria)
                If mercadoria Is Nothing Then Throw New Exception($"Produto {item.CodigoMercadoria} não encontrado.")
                ' The unit price is derived from the item's total. For example, a total of 30 over
                ' a quantity of 2 gives 15. With quantity 0 the division is by 1, so the price
                ' equals the total and the line's subtotal is 0.
                Dim quantidade = CDec(item.QuantidadeVendida), preco = CDec(item.Total / If(item.QuantidadeVendida = 0, 1, item.QuantidadeVendida))
                itens.Add(New PedidoItem With {.MercadoriaID = mercadoria.ID, .DescricaoItem = mercadoria.Descricao, .Quantidade = quantidade, .QuantidadeTruncada = quantidade,
                    .Preco = preco, .PrecoBruto = preco, .PrecoCupomFiscal = preco, .SubTotal = quantidade * preco, .NFCe_ValorProd = quantidade * preco,
                    .CodigoBarras = mercadoria.CodigoBarra, .Tamanho = mercadoria.Tamanho, .Cor = mercadoria.Cor, .Mercadoria = mercadoria})
            Next
            ' The delivery fee is sold as the product marked as the delivery fee (Mercadoria.TaxaEntrega).
            If pedido.EntregaTaxa > 0 Then
                ' Only the first product flagged TaxaEntrega is used, and it is sold once at the
                ' order's fee.
                Dim taxa = context.Produtos.BuscarByField("TaxaEntrega", True).FirstOrDefault()
                If taxa Is Nothing Then Throw New Exception("Nenhuma mercadoria cadastrada como taxa de entrega.")
                Dim valorTaxa = CDec(pedido.EntregaTaxa)
                itens.Add(New PedidoItem With {.MercadoriaID = taxa.ID, .DescricaoItem = taxa.Descricao, .Quantidade = 1D, .QuantidadeTruncada = 1D,
                    .Preco = valorTaxa, .PrecoBruto = valorTaxa, .PrecoCupomFiscal = valorTaxa, .SubTotal = valorTaxa, .NFCe_ValorProd = valorTaxa,
                    .CodigoBarras = taxa.CodigoBarra, .Tamanho = taxa.Tamanho, .Cor = taxa.Cor, .Mercadoria = taxa})
            End If
            ' The sale's product, subtotal and total values are all this one sum of item
            ' subtotals, including the fee line.
            Dim subtotal = itens.Sum(Function(i) i.SubTotal)
            ' The closing takes the sale's client from Cliente (ClienteID alone is not read).
            Dim venda As New Pedido With {.Chave = Guid.NewGuid().ToString(), .ClienteID = pedido.ClienteId, .Cliente = If(pedido.ClienteId > 0, context.Clientes.BuscarById(pedido.ClienteId), Nothing), .VendedorID = pedido.AtendenteId, .DataVenda = Date.Today,
                .Mensagem = String.Empty, .ValorProd = subtotal, .ValorSubTotal = subtotal, .ValorTotal = subtotal, .TeleEntrega = True,
                .IntegracaoDelivery = DeliveryListControl.Descricao(pedido.OrigemChoice), .EntregadorCodigo = pedido.EntregadorId, .Observacao = pedido.Observacao, .Itens = itens}
            ' The ECF path runs only when none of NFC-e, SAT or MEI is active.
            If Not (MireriaConfig.NFCe_Ativado OrElse MireriaConfig.SAT_Ativado OrElse MireriaConfig.MEI_Ativado) Then
                ' On the ECF the coupon is opened and the items sold before the payment, as the sale screen does.
                Fiscal.ECF.GetInstancia().AbrirCupomFiscal()
                itens.ForEach(Sub(i) Fiscal.ECF.GetInstancia().VenderItem(i, False))
            End If
            Using fechamento As New frmVendasCaixaFechamento(venda, True, 0D)
                ' Leaving here when the closing is not confirmed keeps the order's status
                ' untouched. The Using block still disposes the dialog.
                If fechamento.ShowDialog(Me) <> DialogResult.OK Then Return
            End Using
            ' The order becomes FINALIZADO only after a confirmed closing, and the reload then
            ' drops it from the open list unless it is dated today.
            pedido.StatusChoice = Global.Mireria.DataManager.Modelo.Delivery.StatusEnum.FINALIZADO
            pedido.DataHoraFinalizado = DateTime.Now
            context.Delivery.Atualizar(pedido)
            CarregarPedidos()
        Catch ex As Exception
            DeliveryUtils.ShowErro(ex, "")
        End Try
    End Sub

    ''' <summary>F7: cancels the order, at its marketplace too.</summary>
    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Dim pedido = PedidoAtual()
        If pedido Is Nothing Then Return
        If pedido.Cancelado OrElse pedido.StatusChoice = Global.Mireria.DataManager.Modelo.Delivery.StatusEnum.FINALIZADO Then
            DeliveryUtils.ShowInfo("Pedido já finalizado ou cancelado.")
            Return
        End If
        ' The question shows lblCodigo's text, which is the marketplace code when the order has
        ' one.
        If Utils.MsgUtils.MsgPergunta("Cancelar o pedido " & lblCodigo.Text & "?", False) <> DialogResult.Yes Then Return
        Try
            ' The marketplace is told first. If that call throws, MarcarCancelado is never reached
            ' and the order stays open locally. Origins not listed here are cancelled only
            ' locally.
            Select Case pedido.OrigemChoice
                Case Global.Mireria.DataManager.Modelo.Delivery.OrigemEnum.NORTENEX, Global.Mireria.DataManager.Modelo.Delivery.OrigemEnum.PEDEAI
                    CancelarNorteNexPedeAi(pedido)
                Case Global.Mireria.DataManager.Modelo.Delivery.OrigemEnum.IFOOD
                    ' Sends iFood a cancellation request, and Verificar turns a failed answer into
                    ' an exception.
                    Verificar(ifoodApi?.SetOrderCancellation(pedido.ReferenciaId, IFood.API.Enums.StatusOrderCancellation.REQUEST_CANCELATION))
                Case Global.Mireria.DataManager.Modelo.Delivery.OrigemEnum.QUADERIX, Global.Mireria.DataManager.Modelo.Delivery.OrigemEnum.UBEREATS
                    CancelarUberEatsQuadeRix(pedido)
            End Select
            ' Records the restaurant as the origin of the cancellation, with an empty reason.
            MarcarCancelado(pedido, Global.Mireria.DataManager.Modelo.Delivery.CancelamentoOrigemEnum.RESTAURANTE, "")
            CarregarPedidos()
        Catch ex As Exception
            DeliveryUtils.ShowErro(ex, "")
        End Try
    End Sub

    Private Sub MarcarCancelado(pedido As Global.Mireria.DataManager.Modelo.Delivery, origem As Global.Mireria.DataManager.Modelo.Delivery.CancelamentoOrigemEnum, motivo As String)
        ' The status is saved before the flag is set, so the order keeps its pre-cancel status for
        ' display and later use.
        pedido.StatusAnteriorAoCancelamento = pedido.StatusChoice
        pedido.Cancelado = True
        pedido.CancelamentoOrigemChoice = origem
        pedido.CancelamentoMotivo = motivo
        ' The attendant is recorded only when someone is logged in. Otherwise those fields keep
        ' their earlier values.
        If Util.Sessao.VendedorLogado IsNot Nothing Then
            pedido.CancelamentoAtendenteId = Util.Sessao.VendedorLogado.ID
            pedido.CancelamentoAtendenteNome = Util.Sessao.VendedorLogado.Nome
        End If
        context.Delivery.Atualizar(pedido)
    End Sub

    ''' <summary>Throws the marketplace's error when its answer failed.</summary>
    Private Shared Sub Verificar(resultado As Object)
        ' Nothing means no call was made, as when a ?. call hits a Nothing controller, and is not
        ' treated as a failure.
        If resultado Is Nothing Then Return
        ' iFood's ResultModel says Sucess, AiqFome's Success.
        Dim sucesso = If(resultado.GetType().GetProperty("Sucess"), resultado.GetType().GetProperty("Success"))
        ' The members in the message are bound late, at run time, from whichever result type was
        ' passed.
        If Not CBool(sucesso.GetValue(resultado)) Then Throw New Exception($"{resultado.CodeHttp} {resultado.MessageHttp} {resultado.MessageException}")
    End Sub

    ''' <summary>Accept (pending orders), then ready (taken by the client) or dispatch; each sent to the order's marketplace.</summary>
    Private Sub AvancarPedido(pedido As Global.Mireria.DataManager.Modelo.Delivery)
        ' The list control's action text decides the step. An empty text means the order has no
        ' next step here, so nothing is sent or saved.
        Dim acao = DeliveryListControl.TextoAcao(pedido)
        If acao = "" Then Return
        ' "Aceitar" and "Pronto" pick the first two steps. Any other non-empty text is treated as
        ' dispatch.
        Dim aceitar = acao = "Aceitar", pronto = acao = "Pronto"
        Select Case pedido.OrigemChoice
            Case Global.Mireria.DataManager.Modelo.Delivery.OrigemEnum.NORTENEX, Global.Mireria.DataManager.Modelo.Delivery.OrigemEnum.PEDEAI
                AvancarNorteNexPedeAi(pedido, aceitar, pronto)
            Case Global.Mireria.DataManager.Modelo.Delivery.OrigemEnum.IFOOD
                ' Maps the step to iFood's status: accept to CONFIRM, ready to READY_TO_PICKUP,
                ' anything else to DISPATCH.
                Verificar(ifoodApi?.SetOrderStatus(pedido.ReferenciaId, If(aceitar, IFood.API.Enums.StatusOrderEdit.CONFIRM,
                                                   If(pronto, IFood.API.Enums.StatusOrderEdit.READY_TO_PICKUP, IFood.API.Enums.StatusOrderEdit.DISPATCH))))
            Case Global.Mireria.DataManager.Modelo.Delivery.OrigemEnum.AIQFOME
                If mAiqFomeController IsNot Nothing Then
                    ' AiqFome only has accept and ready here, so both ready and dispatch send
                    ' SetOrderReady.
                    Verificar(If(aceitar, mAiqFomeController.SetOrderAccept(pedido.ReferenciaId), mAiqFomeController.SetOrderReady(pedido.ReferenciaId)))
                End If
            Case Global.Mireria.DataManager.Modelo.Delivery.OrigemEnum.QUADERIX, Global.Mireria.DataManager.Modelo.Delivery.OrigemEnum.UBEREATS
                AvancarUberEatsQuadeRix(pedido, aceitar, pronto)
        End Select
        ' The local status changes only after the marketplace call returned without throwing.
        ' Accept goes to COZINHA with a preparation time, ready goes to RETIRADA, and dispatch
        ' goes to DESPACHADO with a delivery time.
        If aceitar Then
            pedido.StatusChoice = Global.Mireria.DataManager.Modelo.Delivery.StatusEnum.COZINHA
            pedido.DataHoraPreparo = DateTime.Now
        ElseIf pronto Then
            pedido.StatusChoice = Global.Mireria.DataManager.Modelo.Delivery.StatusEnum.RETIRADA
        Else
            pedido.StatusChoice = Global.Mireria.DataManager.Modelo.Delivery.StatusEnum.DESPACHADO
            pedido.DataHoraEntrega = DateTime.Now
        End If
        context.Delivery.Atualizar(pedido)
        CarregarPedidos()
    End Sub

#End Region

#Region "Integrações"

    ''' <summary>
    ''' The marketplaces' addresses from their settings (007's MireriaConfig.Servidores.vb); an empty
    ''' one keeps the client's own (QuadeRix_UrlApi goes on its ConfigModel, in IniciarUberEatsQuadeRix).
    ''' </summary>
    Private Shared Sub AplicarEnderecosMarketplaces()
        ' These assignments change static members, so they affect every client of that marketplace
        ' created afterwards in the process.
        If Not String.IsNullOrEmpty(MireriaConfig.IFOOD_UrlApi) Then IFood.API.Controllers.ServiceController.URL_BASE = MireriaConfig.IFOOD_UrlApi
        If Not String.IsNullOrEmpty(MireriaConfig.AiqFome_UrlApi) Then
            ' The same address is set for both the homologation and the production URL, so the
            ' environment flag no longer changes the host.
            AiqFome.Api.Controller.ServiceController.UrlHomologacao = MireriaConfig.AiqFome_UrlApi
            AiqFome.Api.Controller.ServiceController.UrlProducao = MireriaConfig.AiqFome_UrlApi
        End If
        If Not String.IsNullOrEmpty(MireriaConfig.NorteNex_UrlApi) Then
            NorteNex.Integracao.API.Controllers.ApiController.BaseUrlHomo = MireriaConfig.NorteNex_UrlApi
            NorteNex.Integracao.API.Controllers.ApiController.BaseUrlProd = MireriaConfig.NorteNex_UrlApi
        End If
        If Not String.IsNullOrEmpty(MireriaConfig.Pedeai_UrlApi) Then
            PedeAi.Api.Controller.ServiceController.UrlHomologacao = MireriaConfig.Pedeai_UrlApi
            PedeAi.Api.Controller.ServiceController.UrlProducao = MireriaConfig.Pedeai_UrlApi
        End If
        If Not String.IsNullOrEmpty(MireriaConfig.UberEats_UrlApi) Then UberEats.Api.Controller.ServiceController.UBER_URL = MireriaConfig.UberEats_UrlApi
        If Not String.IsNullOrEmpty(MireriaConfig.UberEats_UrlLogin) Then UberEats.Api.Controller.ServiceController.LOGIN_URL = MireriaConfig.UberEats_UrlLogin
        If Not String.IsNullOrEmpty(MireriaConfig.UberEats_UrlGooglePlace) Then UberEats.Api.Controller.GooglePlaceAPI.BaseUrl = MireriaConfig.UberEats_UrlGooglePlace
    End Sub

    ''' <summary>Builds the client of each marketplace its *_Ativado setting turns on.</summary>
    Private Sub IniciarIntegracoes()
        ' The addresses are applied before any client is built, so the new clients pick them up.
        AplicarEnderecosMarketplaces()
        IniciarNorteNexPedeAi()
        If MireriaConfig.IFOOD_Ativado Then
            ifoodConfig = New IFood.API.Models.ConfigModel With {
                .MerchantId = MireriaConfig.IFOOD_MerchanteId,
                .AmbienteHomologacao = MireriaConfig.IFOOD_Homologacao,
                .AutorizationCode = MireriaConfig.IFOOD_AtivationCode,
                .AutorizationCodeVerifier = MireriaConfig.IFOOD_AutrizationCodeVerifier}
            If Not String.IsNullOrEmpty(MireriaConfig.IFOOD_Token) Then
                ' The stored token is the JSON of the authentication model. A string that
                ' deserializes to Nothing leaves both tokens Nothing, and GetToken then runs
                ' below.
                Dim autenticacao = JsonConvert.DeserializeObject(Of IFood.API.IFoodModels.Authentication.AuthenticationAuthorizationModel)(MireriaConfig.IFOOD_Token)
                ifoodConfig.Token = autenticacao?.accessToken
                ifoodConfig.RefreshToken = autenticacao?.refreshToken
            End If
            ifoodApi = New IFood.API.Controllers.ServiceController(ifoodConfig)
            ' Every refreshed token is written back to the setting, so the next start can reuse it
            ' instead of asking for a new one.
            AddHandler ifoodApi.TokenRefreshedEvents, Sub(s, data) MireriaConfig.IFOOD_Token = data
            ' A new token is requested only when no stored access token was found.
            If String.IsNullOrEmpty(ifoodConfig.Token) Then ifoodApi.GetToken()
        End If
        If MireriaConfig.AiqFome_Ativado Then
            mAiqFomeConfigModel = New AiqFome.Api.Models.ConfigModel With {
                .AmbienteHomologacao = MireriaConfig.AiqFome_AmbienteTeste,
                .UserName = MireriaConfig.AiqFome_UserName,
                .Password = MireriaConfig.AiqFome_Password,
                .StoreId = MireriaConfig.AiqFome_StoreId}
            ' The controller only keeps its config here, and no login call is made at this point.
            mAiqFomeController = New AiqFome.Api.Controller.ServiceController(mAiqFomeConfigModel)
        End If
        IniciarUberEatsQuadeRix()
    End Sub

    Private Sub _timerIntegracoes_Tick(sender As Object, e As EventArgs) Handles _timerIntegracoes.Tick
        ' The timer is stopped while the poll runs. A modal dialog opened during the poll, such as
        ' the product-code prompt, pumps messages and could otherwise let a second tick start
        ' another poll.
        _timerIntegracoes.Stop()
        Try
            BuscarPedidosIntegracoes()
        Catch ex As Exception
            ' Errors are logged and not shown, so a failing marketplace does not put up a message
            ' box every 30 seconds.
            LogException.Main(ex, "", True)
        Finally
            ' The timer restarts after every poll, failed or not, unless the form has been
            ' disposed in the meantime.
            If Not IsDisposed Then _timerIntegracoes.Start()
        End Try
    End Sub

    ''' <summary>Polls each marketplace for new and cancelled orders and stores them.</summary>
    Private Sub BuscarPedidosIntegracoes()
        Dim mudou = BuscarPedidosNorteNexPedeAi()
        ' Or is used rather than OrElse, and the call sits on the left, so every marketplace is
        ' polled even after an earlier one reported a change.
        If ifoodApi IsNot Nothing Then mudou = BuscarPedidosIFood() Or mudou
        If mAiqFomeController IsNot Nothing Then mudou = BuscarPedidosAiqFome() Or mudou
        mudou = BuscarPedidosUberEatsQuadeRix() Or mudou
        ' The list is reloaded once per poll, and only when some marketplace reported a change.
        If mudou Then CarregarPedidos()
    End Sub

    Private Function BuscarPedidosIFood() As Boolean
        Dim r = ifoodApi.GetNewOrdersEvents()
        ' A failed call, a 404 or an empty body counts as no events, and no acknowledgement is
        ' sent.
        If Not r.Sucess OrElse r.CodeHttp = "404" OrElse String.IsNullOrEmpty(r.Data) Then Return False
        Dim eventos = JsonConvert.DeserializeObject(Of List(Of IFood.API.IFoodModels.Order.OrderEventModel))(r.Data)
        For Each evento In eventos
            ' Each event is matched to a stored order by origin plus the iFood order id kept in
            ' ReferenciaId.
            Dim pedido = PedidoIntegracao(Global.Mireria.DataManager.Modelo.Delivery.OrigemEnum.IFOOD, evento.orderId)
            Select Case evento.code
                Case IFood.API.Enums.StatusOrderEvent.PLC
                    ' A placed order is fetched and saved only if it is not stored yet, so a
                    ' repeated PLC event does not duplicate it.
                    If pedido Is Nothing Then
                        Dim detalhes = ifoodApi.GetOrderDetails(evento.orderId)
                        Verificar(detalhes)
                        SalvarPedidoIntegracao(MapearIFood(JsonConvert.DeserializeObject(Of IFood.API.IFoodModels.Order.OrderModel)(detalhes.Data)))
                    End If
                Case IFood.API.Enums.StatusOrderEvent.CAN
                    If pedido IsNot Nothing AndAlso Not pedido.Cancelado Then
                        MarcarCancelado(pedido, Global.Mireria.DataManager.Modelo.Delivery.CancelamentoOrigemEnum.IFOOD, evento.metadata?.Details)
                    End If
                ' A cancellation request only moves the order to CANCELANDO and saves the previous
                ' status. It does not set the Cancelado flag.
                Case IFood.API.Enums.StatusOrderEvent.CAR
                    If pedido IsNot Nothing AndAlso Not pedido.Cancelado Then
                        pedido.StatusAnteriorAoCancelamento = pedido.StatusChoice
                        pedido.StatusChoice = Global.Mireria.DataManager.Modelo.Delivery.StatusEnum.CANCELANDO
                        context.Delivery.Atualizar(pedido)
                    End If
            End Select
        Next
        ' Every event is acknowledged after the loop, including ones that changed nothing. An
        ' exception inside the loop skips this call.
        ifoodApi.SetOrdersEventsReceived(eventos.Select(Function(ev) ev.id).ToArray())
        ' Reports a change whenever any event arrived, even if none of them altered a stored
        ' order.
        Return eventos.Count > 0
    End Function

    Private Function BuscarPedidosAiqFome() As Boolean
        Dim mudou = False
        mAiqFomeResult = mAiqFomeController.GetNewOrders()
        Verificar(mAiqFomeResult)
        For Each simples In JsonConvert.DeserializeObject(Of AiqFome.Api.Models.ResultDataModel(Of List(Of AiqFome.Api.Models.AiqFomeModels.OrderManagement.OrderSimple)))(mAiqFomeResult.Data).data
            ' New orders already stored under AIQFOME with the same order_id are skipped, so a
            ' repeated poll does not insert them twice.
            If PedidoIntegracao(Global.Mireria.DataManager.Modelo.Delivery.OrigemEnum.AIQFOME, CStr(simples.order_id)) IsNot Nothing Then Continue For
            Dim detalhes = mAiqFomeController.GetOrderDetails(CStr(simples.order_id))
            Verificar(detalhes)
            SalvarPedidoIntegracao(MapearAiqFome(JsonConvert.DeserializeObject(Of AiqFome.Api.Models.ResultDataModel(Of AiqFome.Api.Models.AiqFomeModels.OrderManagement.Order))(detalhes.Data).data))
            mudou = True
        Next
        mAiqFomeResult = mAiqFomeController.GetOrdersCancelled()
        Verificar(mAiqFomeResult)
        For Each cancelado In JsonConvert.DeserializeObject(Of AiqFome.Api.Models.ResultDataModel(Of List(Of AiqFome.Api.Models.AiqFomeModels.OrderManagement.Canceled)))(mAiqFomeResult.Data).data
            Dim pedido = PedidoIntegracao(Global.Mireria.DataManager.Modelo.Delivery.OrigemEnum.AIQFOME, CStr(cancelado.order_id))
            If pedido Is Nothing OrElse pedido.Cancelado Then Continue For
            ' Only cancelled_by "user" counts as a customer cancellation. Any other value is
            ' recorded as the restaurant's.
            MarcarCancelado(pedido, If(cancelado.cancelled_by = "user", Global.Mireria.DataManager.Modelo.Delivery.CancelamentoOrigemEnum.CLIENTE,
                                       Global.Mireria.DataManager.Modelo.Delivery.CancelamentoOrigemEnum.RESTAURANTE), cancelado.reason)
            mudou = True
        Next
        Return mudou
    End Function

    ''' <summary>AiqFome's order as a Delivery (items by their sku as the PDV code; unknown codes asked for).</summary>
    Private Function MapearAiqFome(pedido As AiqFome.Api.Models.AiqFomeModels.OrderManagement.Order) As Global.Mireria.DataManager.Modelo.Delivery
        ' The name is first name and surname joined by a space and then trimmed, so a missing
        ' surname leaves no trailing space. The mobile phone is used when present, otherwise the
        ' landline.
        Dim delivery As New Global.Mireria.DataManager.Modelo.Delivery() With {
            .OrigemChoice = Global.Mireria.DataManager.Modelo.Delivery.OrigemEnum.AIQFOME,
            .StatusChoice = Global.Mireria.DataManager.Modelo.Delivery.StatusEnum.PENDENTE,
            .ReferenciaId = pedido.id, .IntegracaoId = pedido.id, .DataHora = pedido.created_at,
            .ClienteNome = Trim(pedido.user?.name & " " & pedido.user?.surname), .ClienteCpf = pedido.user?.document_receipt,
            .ClienteTelefone = If(pedido.user?.mobile_phone, pedido.user?.phone_number), .Observacao = pedido.order_observations,
            .EntregaTipoChoice = If(pedido.is_pickup, Global.Mireria.DataManager.Modelo.Delivery.EntregaTipoEnum.RETIRADA, Global.Mireria.DataManager.Modelo.Delivery.EntregaTipoEnum.DELIVERY),
            .EntregadorOrigemChoice = If(pedido.aiqentrega Is Nothing, Global.Mireria.DataManager.Modelo.Delivery.EntregadorOrigemEnum.RESTAURANTE, Global.Mireria.DataManager.Modelo.Delivery.EntregadorOrigemEnum.AIQFOME)}
        ' Without an address the delivery fields stay empty, which is also the case for pickup
        ' orders.
        Dim endereco = pedido.user?.address
        If endereco IsNot Nothing Then
            delivery.EntregaEndereco = endereco.street_name : delivery.EntregaNumero = endereco.number
            delivery.EntregaBairro = endereco.neighborhood_name : delivery.EntregaCidade = endereco.city_name
            delivery.EntregaUf = endereco.state_uf : delivery.EntregaComplemento = endereco.complement
            delivery.EntregaPontoReferencia = endereco.reference
        End If
        Dim ordem = 0
        For Each item In pedido.items
            ordem += 1
            ' The item's mandatory and additional choices are priced in it (the order's subtotal counts them).
            Dim preco = If(item.promotional_value, item.unit_value) + If(item.order_mandatory_items?.Sum(Function(m) m.value), 0D) + If(item.order_additional_items?.Sum(Function(a) a.value), 0D)
            delivery.Itens.Add(NovoItemIntegracao(item.sku, item.name, item.quantity, preco, preco * item.quantity, item.observations, ordem))
        Next
        If pedido.payment_method IsNot Nothing Then
            delivery.EntregaTaxa = pedido.payment_method.delivery_tax
            delivery.Desconto = pedido.payment_method.coupon_value
        End If
        ' SetTotal runs after the fee and discount are set, so it can take them into account.
        delivery.SetTotal()
        If pedido.payment_method IsNot Nothing Then
            Dim pagamento = pedido.payment_method
            ' The change is the amount to change for minus the total. For example, change for 50
            ' on a total of 38 gives 12, and 0 means no change. Only a payment with change is
            ' coded as cash (DIN).
            delivery.Pagamentos.Add(New DeliveryPagamento With {
                .CodigoChoice = If(pagamento.change > 0, DeliveryPagamento.CodigoEnum.DIN, DeliveryPagamento.CodigoEnum.NENHUM),
                .Descricao = pagamento.name, .Valor = pagamento.total, .PagoOnLine = pagamento.pre_paid,
                .TrocoPara = pagamento.change, .Troco = If(pagamento.change > 0, pagamento.change - pagamento.total, 0)})
        End If
        Return delivery
    End Function

    Private Function PedidoIntegracao(origem As Global.Mireria.DataManager.Modelo.Delivery.OrigemEnum, referencia As String) As Global.Mireria.DataManager.Modelo.Delivery
        ' Matches on origin and the marketplace's reference together, so the same reference from
        ' two marketplaces never collides.
        Return context.Delivery.BuscarAlternativo("Origem = @origem AND ReferenciaId = @referencia",
                                                  New Dictionary(Of String, Object) From {{"@origem", CInt(origem)}, {"@referencia", referencia}}).FirstOrDefault()
    End Function

    ''' <summary>iFood's order as a Delivery (items by their PDV code; unknown codes asked for).</summary>
    Private Function MapearIFood(pedido As IFood.API.IFoodModels.Order.OrderModel) As Global.Mireria.DataManager.Modelo.Delivery
        ' The displayId is what the screen shows, while the internal id goes in ReferenciaId for
        ' the API calls. When no creation time is given, the local current time is used.
        Dim delivery As New Global.Mireria.DataManager.Modelo.Delivery() With {
            .OrigemChoice = Global.Mireria.DataManager.Modelo.Delivery.OrigemEnum.IFOOD,
            .StatusChoice = Global.Mireria.DataManager.Modelo.Delivery.StatusEnum.PENDENTE,
            .ReferenciaId = pedido.id, .IntegracaoId = pedido.displayId,
            .DataHora = If(pedido.createdAt.HasValue, pedido.createdAt.Value.ToLocalTime(), DateTime.Now),
            .ClienteNome = pedido.customer?.name, .ClienteCpf = pedido.customer?.documentNumber,
            .ClienteTelefone = pedido.customer?.phone?.number, .EntregadorLocalizador = pedido.customer?.phone?.localizer,
            .Observacao = pedido.extraInfo}
        ' An order without delivery data is stored as a pickup (RETIRADA).
        If pedido.delivery IsNot Nothing Then
            Dim endereco = pedido.delivery.deliveryAddress
            delivery.EntregaTipoChoice = Global.Mireria.DataManager.Modelo.Delivery.EntregaTipoEnum.DELIVERY
            ' Only delivery by the merchant is the restaurant's courier. Any other value is
            ' recorded as iFood's.
            delivery.EntregadorOrigemChoice = If(pedido.delivery.deliveredBy = IFood.API.Enums.DeliveryMethodDeliveredBy.MERCHANT,
                Global.Mireria.DataManager.Modelo.Delivery.EntregadorOrigemEnum.RESTAURANTE, Global.Mireria.DataManager.Modelo.Delivery.EntregadorOrigemEnum.IFOOD)
            If endereco IsNot Nothing Then
                delivery.EntregaEndereco = endereco.Street : delivery.EntregaNumero = endereco.Number
                delivery.EntregaBairro = endereco.District : delivery.EntregaCidade = endereco.City
                delivery.EntregaUf = endereco.State : delivery.EntregaCep = endereco.PostalCode
                delivery.EntregaComplemento = endereco.complement : delivery.EntregaPontoReferencia = endereco.reference
            End If
        Else
            delivery.EntregaTipoChoice = Global.Mireria.DataManager.Modelo.Delivery.EntregaTipoEnum.RETIRADA
        End If
        Dim ordem = 0
        For Each item In pedido.items
            ordem += 1
            ' iFood gives both unit and total prices, so neither is derived here.
            delivery.Itens.Add(NovoItemIntegracao(item.externalCode, item.name, item.quantity, item.unitPrice, item.totalPrice, item.observations, ordem))
        Next
        If pedido.total IsNot Nothing Then
            delivery.EntregaTaxa = pedido.total.deliveryFee
            delivery.Desconto = pedido.total.benefits
        End If
        delivery.SetTotal()
        If pedido.payments?.methods IsNot Nothing Then
            For Each metodo In pedido.payments.methods
                Dim dinheiro = metodo.method = IFood.API.Enums.PaymentMethod.CASH
                ' A cash payment with change for 50 on a value of 38 stores a change of 12. No
                ' cash data gives 0 and no change.
                Dim trocoPara = If(metodo.cash Is Nothing, 0D, metodo.cash.changeFor)
                delivery.Pagamentos.Add(New DeliveryPagamento With {
                    .CodigoChoice = If(dinheiro, DeliveryPagamento.CodigoEnum.DIN, DeliveryPagamento.CodigoEnum.NENHUM),
                    .Descricao = metodo.method.ToString(), .Valor = metodo.value, .PagoOnLine = metodo.prepaid,
                    .TrocoPara = trocoPara, .Troco = If(trocoPara > 0, trocoPara - metodo.value, 0)})
            Next
        End If
        Return delivery
    End Function

    ''' <summary>A marketplace's item as a delivery item: its code is the PDV product's; an unknown one is asked for.</summary>
    Private Function NovoItemIntegracao(codigo As String, nome As String, quantidade As Double, preco As Double, total As Double, observacao As String, ordem As Integer) As DeliveryItem
        Dim id As Integer
        Dim produto As Mercadoria = Nothing
        ' A code that is not an integer, or an unknown product ID, falls through to the prompt
        ' below.
        If Integer.TryParse(codigo, id) Then produto = context.Produtos.BuscarById(id)
        ' The prompt repeats until a code that exists in the catalogue is entered, and the poll
        ' waits on it meanwhile.
        While produto Is Nothing
            Using frm As New FormDeliveryDefinirCodigoProduto()
                frm.Text = $"Produto {nome} ({codigo}) não encontrado: informe o código do PDV"
                ' Cancelling the prompt aborts the whole mapping, so the order is not saved. For
                ' iFood its events are then not acknowledged either.
                If frm.ShowDialog(Me) <> DialogResult.OK Then Throw New Exception($"Produto {nome} ({codigo}) não encontrado.")
                produto = context.Produtos.BuscarById(frm.Codigo)
            End Using
        End While
        ' The marketplace's item name is kept when given. Otherwise the product's own description
        ' is used.
        Return New DeliveryItem With {.CodigoMercadoria = produto.ID, .CodigoExibicao = CStr(produto.ID), .Descricao = If(nome, produto.Descricao),
            .QuantidadeVendida = quantidade, .PrecoVendido = preco, .Total = total, .Observacoes = observacao, .Ordem = ordem}
    End Function

    Private Sub SalvarPedidoIntegracao(pedido As Global.Mireria.DataManager.Modelo.Delivery)
        ' The order is inserted first, and its Uuid then links the items and payments, the same
        ' key MostrarDetalhes reloads them by.
        pedido.ID = context.Delivery.Inserir(pedido)
        For Each item In pedido.Itens
            item.DeliveryUuid = pedido.Uuid
            item.ID = context.DeliveryItens.Inserir(item)
        Next
        For Each pagamento In pedido.Pagamentos
            pagamento.DeliveryUuid = pedido.Uuid
            pagamento.ID = context.DeliveryPagamentos.Inserir(pagamento)
        Next
    End Sub

#End Region

End Class
