' Searches earlier pre-sales from the last 30 days and lets the user inspect one and hand it back,
' with its item prices reset, to the open frmVendasCaixa form. The back-office check on
' frmListaPreVendasPDV picks the source: the pedidos API when it is true, otherwise a SQL filter
' run on the server database. btnBuscar_Click runs BuscarPreVendas, which fills mListaPedidos and
' passes it to CarregarPrevendas to build the orders grid. Selecting a row goes through
' dtgPedidos_SelectionChanged and SelecionarLinhaCorreta to CarregarPrevendasItens, which fills
' the items grid and the totals. Confirming, by button or F3, works on mPedidoSelecionado, and
' Option Compare Text makes the file's string comparisons case-insensitive.
Option Compare Text

Imports Mireria
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util
Imports CalraRio.Mireria.Util
Imports CalraRio.Mireria.Utils.Promocao
Imports Dep.Uteis

Public Class frmVendaRecuperar
    ''' <summary>
    ''' Orders from the last search. In back-office mode CarregarPrevendas rebuilds it, and
    ''' selection, item loading and reprint all look orders up here by ID.
    ''' </summary>
    Private mListaPedidos As List(Of Pedido)
    ''' <summary>
    ''' BuscarPreVendas resets this to a new Pedido, so an ID of 0 means no row has been picked
    ''' since the last search.
    ''' </summary>
    Private mPedidoSelecionado As Pedido
    ''' <summary>
    ''' True while BuscarPreVendas is filling the grid, so that SelecionarLinhaCorreta ignores the
    ''' selection changes that happen when a search returns several orders.
    ''' </summary>
    Private mLoading As Boolean
    ''' <summary>
    ''' Active promotions, refreshed on each search. Both the item grid and confirmation test each
    ''' MercadoriaID against this list.
    ''' </summary>
    Private mMercadoriasEmPromocao As List(Of MercadoriaPromocao) = New List(Of MercadoriaPromocao)
    ''' <summary>
    ''' When False, dtgPedidos_SelectionChanged swallows the next event and sets it back to True.
    ''' CarregarPrevendas sets it to True only when exactly one order comes back.
    ''' </summary>
    Private selecaoIniciada As Boolean = False
    Public Sub New()
        InitializeComponent()
        SetValoresPadroes()
        ' Right-clicking an order opens the menu that holds the reprint action.
        dtgPedidos.ContextMenuStrip = mnuPedidoSelecionado
    End Sub


    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        ' Closing with Cancel tells the caller that nothing was recovered.
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btnConfirmar_Click(sender As Object, e As EventArgs) Handles btnConfirmar.Click
        Try
            If (Not Information.IsNothing(mPedidoSelecionado)) Then
                ' An ID of 0 means the placeholder Pedido that BuscarPreVendas set is still in
                ' place, so no real order was chosen.
                If (mPedidoSelecionado.ID = 0) Then
                    MessageBox.Show("Selecione um pedido.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
                ' Renumbers the items 1, 2, 3 in their list order, so the sale screen gets a
                ' gap-free sequence even if some items were skipped or cancelled.
                Dim Indice As Integer = 1
                For Each itm As PedidoItem In mPedidoSelecionado.Itens
                    itm.Indice = Indice
                    Indice += 1
                Next
                Dim pedidoRecuperado = mPedidoSelecionado
                For Each itens As PedidoItem In pedidoRecuperado.Itens
                    ' Items leave this form without their stored IDs.
                    itens.ID = Nothing
                    ' Fresh product data comes from the local database, and its current prices
                    ' replace the prices saved with the pre-sale.
                    Dim mercadoria = ControleFactory(Of Mercadoria).GetLocal.BuscarById(itens.MercadoriaID)
                    ' The promotion flag is recomputed from mMercadoriasEmPromocao as it stood at
                    ' the last search, not taken from the stored item.
                    itens.TemPromocao = False
                    If Not Information.IsNothing(mMercadoriasEmPromocao) Then
                        If (mMercadoriasEmPromocao.Any(Function(p) p.MercadoriaID = itens.MercadoriaID)) Then
                            itens.TemPromocao = True
                        End If

                    End If
                    ' For example, PrecoVendaOriginal 10.00 and PrecoVenda 8.00 give a difference
                    ' of 2.00, so Preco and PrecoBruto both become 8.00, the product's current
                    ' selling price.
                    Dim diferencaDesconto = mercadoria.PrecoVendaOriginal - mercadoria.PrecoVenda
                    itens.Preco = mercadoria.PrecoVendaOriginal - diferencaDesconto
                    itens.PrecoBruto = mercadoria.PrecoVendaOriginal - diferencaDesconto

                    ' All promotion and discount data from the old sale is cleared, so the sale
                    ' screen can apply promotions again from scratch.
                    itens.PromocaoID = Nothing
                    itens.TipoPromocao = ""
                    itens.ClubePromocao = ""

                    itens.DescontoPercentual = Nothing
                    itens.DescontoPromocaoValor = Nothing
                    itens.ValorDescontoPromocao = Nothing
                    itens.Mercadoria = mercadoria

                Next
                ' The whole item list goes into the queue as one element, which is the form that
                ' frmVendasCaixa.ItensParams receives.
                Dim filaItens As Queue(Of Object) = New Queue(Of Object)
                filaItens.Enqueue(pedidoRecuperado.Itens)

                ' Finds the already open sale screen by its form name. The recovered order's ID is
                ' passed as the source pre-sale together with the items.
                Dim frmVendasCaixa = DirectCast(Application.OpenForms("frmVendasCaixa"), frmVendasCaixa)
                frmVendasCaixa.PreVendaOrigemID = pedidoRecuperado.ID
                frmVendasCaixa.ItensParams = filaItens
                DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            End If
            ' This only happens when no search has run yet, because every search sets
            ' mPedidoSelecionado.
            If (Information.IsNothing(mPedidoSelecionado)) Then
                MessageBox.Show("Selecione um pedido.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            ' Any failure while preparing the items is logged and shown, and the dialog stays
            ' open.
            LogException.Main(ex, "", True)
            MessageBox.Show(String.Format("Não foi possível realizar a operação de confirmar o pedido. Motivo: {0}", ex.Message), "Erro", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnBuscar_Click(sender As Object, e As EventArgs) Handles btnBuscar.Click
        ' Promotions are reloaded before the search, because the item grid that the search can
        ' trigger already uses them to mark and price items.
        mMercadoriasEmPromocao = PromocaoUtils.GetPromocoesAtivas().Where(Function(p) p.Ativa).ToList()
        If (Information.IsNothing(mMercadoriasEmPromocao)) Then
            mMercadoriasEmPromocao = New List(Of MercadoriaPromocao)
        End If
        BuscarPreVendas()
        ' The selection and the totals are cleared after loading, so the labels don't show figures
        ' from an earlier order.
        Me.dtgPedidos.ClearSelection()
        ZerarTotais()
    End Sub

    Private Sub ZerarTotais()
        ' Both labels are reset to zero, with the total in the current culture's currency format.
        Me.lblTotalQuantidadeItens.Text = String.Format("Itens: {0}", 0.ToString())
        Me.lblValorTotalItens.Text = String.Format("Total: {0}", 0.ToString("C"))
    End Sub


    Private Sub SelecionarLinhaCorreta(ByVal row As DataGridViewRow)
        ' During a search that returned more than one order, selection events are ignored, so
        ' items are only loaded for a row the user picks afterwards.
        If (mLoading And mListaPedidos.Count > 1) Then Exit Sub
        row.Selected = True
        If (mLoading And mListaPedidos.Count > 1) Then
            row.Selected = False
        End If
        If (row.Selected) Then
            ' The row's Tag holds the order ID; cell 0, the Pedido column, shows the comanda
            ' number instead when comanda search is on.
            Dim idSelecionado = row.Tag
            ' The comparison goes through the Object held in the Tag. The items are then loaded
            ' for that same ID.
            mPedidoSelecionado = mListaPedidos.FirstOrDefault(Function(p) p.ID = idSelecionado)
            CarregarPrevendasItens(idSelecionado)
        End If

    End Sub

    Private Sub frmVendaRecuperar_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        CarregarAutoCompleteClientes()
    End Sub

    ''' <summary>
    ''' Each controller is created on first use, with a connection string for the local database and
    ''' the configured server type, and then reused for the life of the form.
    ''' </summary>
    Public ReadOnly Property ControlePedido As ControlePedido
        Get
            If (Information.IsNothing(mControlePedido)) Then
                Dim strconn = StringConexaoFactory.GetStringConexao(Configuracao.MireriaConfig.ServidorTipo, Configuracao.Enuns.TipoLocal.Local)
                mControlePedido = New ControlePedido(strconn)
                mControlePedido.Servidor = Configuracao.MireriaConfig.ServidorTipo
                mControlePedido.Local = Configuracao.Enuns.TipoLocal.Local
            End If
            Return mControlePedido
        End Get
    End Property

    Public ReadOnly Property ControlePedidoItem As ControlePedidoItem
        Get
            If (Information.IsNothing(mControlePedidoItem)) Then
                Dim strconn = StringConexaoFactory.GetStringConexao(Configuracao.MireriaConfig.ServidorTipo, Configuracao.Enuns.TipoLocal.Local)
                mControlePedidoItem = New ControlePedidoItem(strconn)
                mControlePedidoItem.Servidor = Configuracao.MireriaConfig.ServidorTipo
                mControlePedidoItem.Local = Configuracao.Enuns.TipoLocal.Local
            End If
            Return mControlePedidoItem
        End Get
    End Property
    Public ReadOnly Property ControleCliente As ControleCliente
        Get
            If Information.IsNothing(mControleCliente) Then
                Dim strconn = StringConexaoFactory.GetStringConexao(Configuracao.MireriaConfig.ServidorTipo, Configuracao.Enuns.TipoLocal.Local)
                mControleCliente = New ControleCliente(strconn)
                mControleCliente.Servidor = Configuracao.MireriaConfig.ServidorTipo
                mControleCliente.Local = Configuracao.Enuns.TipoLocal.Local
            End If
            Return mControleCliente
        End Get
    End Property
    ''' <summary>
    ''' Backing fields for the lazily created controllers above. They stay Nothing until their
    ''' property is first read.
    ''' </summary>
    Private mControlePedido As ControlePedido
    Private mControleCliente As ControleCliente
    Private mControlePedidoItem As ControlePedidoItem

    Private Sub BuscarPreVendas()
        ' The selection is reset before validating, so even a search rejected by the date checks
        ' leaves no order selected.
        mPedidoSelecionado = New Pedido
        Dim selecionados As List(Of Pedido)
        ' The start date can't be earlier than 31 days before now. The message gives today minus
        ' 30 days as the earliest date to use.
        If (Me.dtpFiltroDataInicial.Value < DateAndTime.Now.AddDays(-31)) Then
            MessageBox.Show(String.Format("A data inicial deve ser maior ou igual a {0}.", DateAndTime.Now.AddDays(-30).Date.ToString("dd/MM/yyyy")), "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        ' The range is counted in whole days, so the 1st to the 31st (30 days) passes and the 1st
        ' to the 1st of the next 31-day month (31 days) is refused.
        If DateAndTime.DateDiff(DateInterval.Day, Me.dtpFiltroDataInicial.Value, Me.dtpFiltroDataFinal.Value) > 30 Then
            MessageBox.Show("Não é permitido filtrar um período maior que 30 dias.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        selecionados = New List(Of Pedido)

        mLoading = True
        Try
            If frmListaPreVendasPDV.PreVendasDoBackOffice() Then
                If Not String.IsNullOrEmpty(txtFiltroNumeroDocumento.Text) Then
                    ' A document-number search asks the API for that number and the cashier/series
                    ' text, with no date range.
                    Dim pedidosApi = BriveVo.Requests.ApiPedidos.GetPreVendas(Nothing, Nothing, Me.txtFiltroNumeroCaixa.Text, Nothing, True, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Me.txtFiltroNumeroDocumento.Text, Nothing)

                    ' mListaPedidos is replaced only when the API returned at least one order.
                    If pedidosApi.Count > 0 Then
                        mListaPedidos = New List(Of Pedido)
                        mListaPedidos.AddRange(pedidosApi)
                    End If

                Else
                    mListaPedidos = BriveVo.Requests.ApiPedidos.GetPreVendas(Me.dtpFiltroDataInicial.Value, Me.dtpFiltroDataFinal.Value, Nothing, Nothing, True, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)

                End If

                If (Not String.IsNullOrEmpty(Me.txtFiltroClientes.Text)) Then
                    ' The client box holds an autocomplete entry, and its text after the last '|'
                    ' is the client ID. For example, "NAME |42" keeps only orders with ClienteID
                    ' 42.
                    Dim clienteID = CapturarUltimoDado(Me.txtFiltroClientes.Text)
                    mListaPedidos = mListaPedidos.Where(Function(p) p.ClienteID = clienteID).ToList()
                End If
            End If
            If Not frmListaPreVendasPDV.PreVendasDoBackOffice() Then

                Dim Filtro As String = ""
                ' SqlCe gets quoted short-date strings, and other server types get #MM/dd/yyyy#
                ' literals. Either way the range runs from 00:00:00 on the first day to 23:59:59
                ' on the last.
                If (Configuracao.MireriaConfig.ServidorTipo = Configuracao.Enuns.TipoServidor.SqlCe) Then
                    Filtro = String.Format("Cancelado<>0 AND [DataVenda] BETWEEN '{0} 00:00:00' AND '{1} 23:59:59'", Me.dtpFiltroDataInicial.Value.Date.ToShortDateString(), Me.dtpFiltroDataFinal.Value.Date.ToShortDateString())
                Else
                    Filtro = String.Format("Cancelado<>0 AND [DataVenda] BETWEEN #{0} 00:00:00# AND #{1} 23:59:59#", Me.dtpFiltroDataInicial.Value.Date.ToString("MM/dd/yyyy"), Me.dtpFiltroDataFinal.Value.Date.ToString("MM/dd/yyyy"))
                End If

                If (Not String.IsNullOrEmpty(Me.txtFiltroNumeroDocumento.Text)) Then
                    Dim numeroDocumento As Long
                    ' Only a value that parses as a Long goes into the SQL. Any other text adds "1
                    ' = 0", so the query returns no rows and the raw text never reaches the
                    ' filter.
                    If Long.TryParse(Me.txtFiltroNumeroDocumento.Text.Trim(), numeroDocumento) Then
                        Filtro &= String.Format(" AND [prevenda_numero] = {0}", numeroDocumento)
                    Else
                        Filtro &= " AND 1 = 0"
                    End If
                Else
                    ' Without a document number, only rows with a positive pre-sale number are
                    ' queried.
                    Filtro &= " AND [prevenda_numero] > 0"
                End If
                If (Not String.IsNullOrEmpty(Me.txtFiltroClientes.Text)) Then
                    ' The client ID from the autocomplete text is parsed the same way, with "1 =
                    ' 0" when it isn't numeric.
                    Dim clienteID = CapturarUltimoDado(Me.txtFiltroClientes.Text)
                    Dim clienteIDNumero As Long
                    If Long.TryParse(clienteID, clienteIDNumero) Then
                        Filtro &= String.Format(" AND [ClienteID] = {0}", clienteIDNumero)
                    Else
                        Filtro &= " AND 1 = 0"
                    End If
                End If
                selecionados = ControleFactory(Of Pedido).GetServer.BuscarByWhere(Filtro)
                ' The result is filtered again in memory, keeping only orders whose PreVendaNumero
                ' is set and above zero.
                selecionados = selecionados.Where(Function(p) (Not Information.IsNothing(p.PreVendaNumero) And p.PreVendaNumero > 0)).ToList()

                mListaPedidos = New List(Of Pedido)
                ' Items are loaded from the server for each order that came back without them, and
                ' orders with no items are left out of the list.
                For Each pv As Pedido In selecionados
                    If Information.IsNothing(pv.Itens) Then
                        pv.Itens = ControleFactory(Of PedidoItem).GetServer.BuscarByField("PedidoId", pv.ID)
                    End If
                    If pv.Itens.Count > 0 Then
                        mListaPedidos.Add(pv)
                    End If
                Next
            End If

            CarregarPrevendas(mListaPedidos)
        Catch ex As Exception
            LogException.Main(ex, "", True)
            MessageBox.Show(String.Format("Não foi possível buscar as vendas. Motivo: {0}", ex.Message), "Erro", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        ' Sits after the Try block, so the loading flag is cleared whether or not the search
        ' failed.
        mLoading = False
    End Sub

    Private Sub CarregarPrevendas(ByVal lista As List(Of Pedido))
        Dim idPedido As String
        Dim ecf As ECFConfig
        Dim cx As Integer
        Dim emissao As String

        dtgPedidos.Rows.Clear()
        dtgPedidoItens.Rows.Clear()
        ' In back-office mode the list is rebuilt here from the search result, so mListaPedidos
        ' only holds orders this method kept.
        Dim isApi = frmListaPreVendasPDV.PreVendasDoBackOffice()

        If (isApi) Then
            mListaPedidos = New List(Of Pedido)
        End If
        If Information.IsNothing(lista) Then Exit Sub
        Dim listaRows As List(Of DataGridViewRow) = New List(Of DataGridViewRow)
        ' Orders are sorted by HoraVenda descending, the newest time of day first.
        For Each p In lista.OrderByDescending(Function(x) x.HoraVenda)
            idPedido = p.ID
            If isApi Then
                Dim pedidoCarregado = New Pedido
                ' When several orders came back, the summary from the search is kept. A single
                ' order is replaced by the full sale from GetVendaCompleta, and an order that
                ' returns Nothing is left out of mListaPedidos.
                If lista.Count > 1 Then
                    pedidoCarregado = p
                Else
                    pedidoCarregado = BriveVo.Requests.ApiPedidos.GetVendaCompleta(p.ID, False)
                End If

                If Not Information.IsNothing(pedidoCarregado) Then
                    mListaPedidos.Add(pedidoCarregado)
                End If

            End If
            ' With a single result the first selection event must be handled, because it is the
            ' one that loads that order's items.
            selecaoIniciada = lista.Count = 1
            If (Information.IsNothing(p.Cliente)) Then
                p.Cliente = ControleFactory(Of Cliente).GetServer.BuscarById(p.ClienteID)
            End If

            ecf = New ECFConfig
            If Not Information.IsNothing(p.SerieECF) Then
                ' Finds the fiscal printer setup by the order's ECF serial. The result can be
                ' Nothing, which the next check allows for.
                ecf = ControleFactory(Of ECFConfig).GetServer.BuscarByField("ECF_FAB", p.SerieECF).FirstOrDefault
            End If

            ' With comanda search on, the first column shows the comanda number instead of the
            ' order ID. The row Tag still holds the ID.
            If (Configuracao.MireriaConfig.Vendas_PesquisarPorComanda And p.NumeroComanda > 0) Then
                idPedido = p.NumeroComanda
            End If
            cx = 0
            If Not Information.IsNothing(ecf) Then
                cx = ecf.ECF_CX
            End If
            ' In back-office mode, or when no printer cashier number was found, the second column
            ' shows the NFC-e series.
            If (isApi Or cx = 0) Then
                'Serie
                cx = p.NFCe_Serie
            End If

            If (lista.Count = 1) Then
                If (Information.IsNothing(p.Itens)) Then
                    p.Itens = ControleFactory(Of PedidoItem).GetServer.BuscarByField("PedidoId", p.ID)
                End If

            End If
            ' The date comes from DataVenda and the time from HoraVenda, because each field
            ' supplies only one half of the timestamp.
            emissao = String.Format("{0}", New Date(p.DataVenda.Year, p.DataVenda.Month, p.DataVenda.Day, p.HoraVenda.Hour, p.HoraVenda.Minute, p.HoraVenda.Second))

            ' The grid shows only rows whose cashier/series text and pre-sale number match the
            ' filter boxes exactly, or whose box is empty. For example, a filter of "3" keeps cx =
            ' 3.
            If ((String.IsNullOrEmpty(txtFiltroNumeroCaixa.Text) Or txtFiltroNumeroCaixa.Text = cx.ToString) And (String.IsNullOrEmpty(txtFiltroNumeroDocumento.Text) Or txtFiltroNumeroDocumento.Text = p.PreVendaNumero.ToString)) Then
                ' The Tag stores the real order ID, which selection and reprint use to find the
                ' order in mListaPedidos.
                Dim row As New DataGridViewRow With {.Tag = p.ID}

                row.Cells.Add(New DataGridViewTextBoxCell With {.Value = idPedido})
                row.Cells.Add(New DataGridViewTextBoxCell With {.Value = cx})
                row.Cells.Add(New DataGridViewTextBoxCell With {.Value = p.PreVendaNumero})
                row.Cells.Add(New DataGridViewTextBoxCell With {.Value = emissao})
                row.Cells.Add(New DataGridViewTextBoxCell With {.Value = p.Cliente?.NomeFantasia})
                ' The value column is the subtotal minus the order discount, written with two
                ' decimals.
                row.Cells.Add(New DataGridViewTextBoxCell With {.Value = (p.ValorSubTotal - p.DescontoValor).ToString("0.00")})

                listaRows.Add(row)
            End If


        Next
        ' All rows are added in one call after the loop.
        dtgPedidos.Rows.AddRange(listaRows.ToArray())

        dtgPedidos.Columns(5).Width = 80
        ' A single result is selected automatically. Because selecaoIniciada is True in that case,
        ' the selection event loads its items right away.
        If (dtgPedidos.Rows.Count = 1) Then
            dtgPedidos.Rows(0).Selected = True
        End If
    End Sub

    Private Sub CarregarPrevendasItens(ByVal pedidoId As Integer)
        ' The order must be in mListaPedidos, which the current search filled.
        Dim itens = mListaPedidos.FirstOrDefault(Function(p) p.ID = pedidoId).Itens
        Me.dtgPedidoItens.Rows.Clear()

        Dim Indice As Integer = 0
        ZerarTotais()

        ' Items that are missing, or whose first item has MercadoriaID 0, are treated as a
        ' summary. They are fetched again from the source for the current mode until the first
        ' item has a product, and stored back on the order.
        If Information.IsNothing(itens) OrElse itens.FirstOrDefault().MercadoriaID = 0 Then
            Do
                If frmListaPreVendasPDV.PreVendasDoBackOffice() Then
                    Dim pedidoCompleto = BriveVo.Requests.ApiPedidos.GetVendaCompleta(pedidoId, False)
                    itens = pedidoCompleto.Itens
                End If
                If Not frmListaPreVendasPDV.PreVendasDoBackOffice() Then
                    itens = ControleFactory(Of PedidoItem).GetServer.BuscarByField("PedidoId", pedidoId)
                End If
                mListaPedidos.FirstOrDefault(Function(p) p.ID = pedidoId).Itens = itens
            Loop While itens.FirstOrDefault().MercadoriaID = 0
        End If

        Dim codigo As String
        Dim produto As String
        Dim valorDesconto As Decimal
        Dim valorTotal As Decimal
        Dim totalItens As Double = 0

        For Each itm In itens
            ' Indice is increased before the skip check, so the item count label also counts items
            ' without a product.
            Indice += 1
            If ((Information.IsNothing(itm.Mercadoria)) And itm.MercadoriaID = 0) Then
                Continue For
            End If


            codigo = itm.ID

            ' Product data is loaded from the server only when the item doesn't already have it,
            ' because unit and original price are read from it below.
            If (Information.IsNothing(itm.Mercadoria)) Then
                itm.Mercadoria = ControleFactory(Of Mercadoria).GetServer.BuscarById(itm.MercadoriaID)
            End If
            produto = itm.DescricaoItem

            If (itm.Cancelado) Then
                produto &= " ** CANCELADO **"
            End If
            Dim temPromocao = mMercadoriasEmPromocao.Any(Function(p) p.MercadoriaID = itm.MercadoriaID)
            valorDesconto = itm.DescontoValor
            valorTotal = itm.Preco * itm.Quantidade
            ' Without a promotion, the discount shown is PrecoBruto minus Preco, and the total is
            ' not reduced because Preco is already net. For example, PrecoBruto 6, Preco 5 and
            ' quantity 2 show a discount of 1 and a total of 10.
            If (Not temPromocao) Then
                valorDesconto = itm.PrecoBruto - itm.Preco
            End If

            ' A stored item discount replaces that figure and is subtracted from the line total.
            ' For example, Preco 5, quantity 2 and DescontoValor 1 give a total of 9.
            If (itm.DescontoValor > 0 And Not temPromocao) Then
                valorDesconto = itm.DescontoValor
                valorTotal -= valorDesconto
            End If
            ' For promoted items the promotion discount is shown. When it is 0, the difference
            ' from the original price is shown instead but not subtracted. When it is above 0, it
            ' is subtracted from the line total.
            If (temPromocao) Then
                valorDesconto = itm.DescontoPromocaoValor

                If (itm.DescontoPromocaoValor = 0) Then
                    valorDesconto = itm.Mercadoria.PrecoVendaOriginal - itm.Preco
                End If

                If (itm.DescontoPromocaoValor > 0) Then
                    valorTotal -= valorDesconto
                End If
            End If
            ' The cells follow the items grid's column order: code, index, product ID,
            ' description, unit, quantity, original price, discount and line total.
            Dim row As Object() = New Object() {codigo, Indice, itm.MercadoriaID, produto, itm.Mercadoria.Unidade, itm.Quantidade, itm.Mercadoria.PrecoVendaOriginal.ToString("0.00"), valorDesconto.ToString("0.00"), valorTotal.ToString("0.00")}
            Me.dtgPedidoItens.Rows.Add(row)

            totalItens += valorTotal
            dtgPedidoItens.Rows(dtgPedidoItens.Rows.Count - 1).DefaultCellStyle = dtgPedidos.Rows(0).DefaultCellStyle

            Dim styleCancelado = New DataGridViewCellStyle
            ' Cancelled items are shown in red and struck through. Promoted items are shown in
            ' green, and because that style is assigned later, it wins when an item is both.
            If (itm.Cancelado) Then
                styleCancelado = New DataGridViewCellStyle
                styleCancelado.ForeColor = Color.Red
                styleCancelado.SelectionBackColor = Color.Red
                styleCancelado.SelectionForeColor = Color.White
                styleCancelado.Font = New Font(dtgPedidoItens.Font, FontStyle.Strikeout)
            End If

            If (temPromocao) Then
                styleCancelado = New DataGridViewCellStyle
                styleCancelado.ForeColor = Color.Green
                styleCancelado.SelectionBackColor = Color.LightGreen
                styleCancelado.SelectionForeColor = Color.Black
            End If
            dtgPedidoItens.Rows(dtgPedidoItens.Rows.Count - 1).DefaultCellStyle = styleCancelado
        Next
        ' Sorts by the index column, so items appear in their list order whatever the fetch order
        ' was.
        Me.dtgPedidoItens.Sort(Me.dtgPedidoItens.Columns(1), System.ComponentModel.ListSortDirection.Ascending)

        Me.lblTotalQuantidadeItens.Text = String.Format("Itens: {0}", Indice.ToString())
        ' The total adds up the line totals after discounts, cancelled items included, in currency
        ' format.
        Me.lblValorTotalItens.Text = String.Format("Total: {0}", totalItens.ToString("C"))
    End Sub

    Private Sub SetValoresPadroes()
        ' The search opens on the last three days up to now, well inside the 30-day limit that
        ' BuscarPreVendas enforces.
        dtpFiltroDataInicial.Value = DateTime.Now.AddDays(-3)
        dtpFiltroDataFinal.Value = DateTime.Now

        ' In back-office mode without MEI, the cashier filter becomes a series filter that
        ' defaults to the configured NFC-e series. Otherwise it defaults to the PAF-ECF sequential
        ' number.
        If (frmListaPreVendasPDV.PreVendasDoBackOffice() And Not Configuracao.MireriaConfig.MEI_Ativado) Then
            Me.lblFiltroNumeroCaixa.Text = "Série"
            dtgPedidos.Columns(1).HeaderText = "Série"
            txtFiltroNumeroCaixa.Text = Configuracao.MireriaConfig.NFCe_Serie
        Else
            txtFiltroNumeroCaixa.Text = Configuracao.MireriaConfig.PAF_ECF_NumeroSequencial
        End If

        ' Full-row selection makes SelectedRows hold the clicked row, which the selection and
        ' reprint handlers read.
        dtgPedidos.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        dtgPedidoItens.SelectionMode = DataGridViewSelectionMode.FullRowSelect
    End Sub

    Private Sub CarregarAutoCompleteClientes()
        Try
            ' The session's cached lists are used only when the cached client IDs exist and aren't
            ' empty. Otherwise the suggestions are built from the local database.
            If (Not Util.Sessao.BaseAutocompletes.ClientesID Is Nothing) Then
                If (Util.Sessao.BaseAutocompletes.ClientesID.Count > 0) Then
                    Me.txtFiltroClientes.AutoCompleteCustomSource.AddRange(CalraRio.Mireria.Util.Sessao.BaseAutocompletes.ClientesTelefone.ToArray())
                    Me.txtFiltroClientes.AutoCompleteCustomSource.AddRange(CalraRio.Mireria.Util.Sessao.BaseAutocompletes.ClientesCPF_CNPJ.ToArray())
                    Me.txtFiltroClientes.AutoCompleteCustomSource.AddRange(CalraRio.Mireria.Util.Sessao.BaseAutocompletes.ClientesID.ToArray())
                    Me.txtFiltroClientes.AutoCompleteCustomSource.AddRange(CalraRio.Mireria.Util.Sessao.BaseAutocompletes.ClientesNome.ToArray())
                Else
                    CarragarAutoCompleteManual()
                End If
            Else
                CarragarAutoCompleteManual()
            End If
        Catch ex As Exception
            LogException.Main(ex, "", True)
            MessageBox.Show(String.Format("Não foi possível carregar os clientes. Motivo: {0}", ex.Message), "Erro", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub CarragarAutoCompleteManual()
        Dim controle As ControleBase(Of Cliente) = ControleFactory(Of Cliente).GetLocal
        Dim clientes As List(Of Cliente)
        Dim nome As String
        Dim cpf As String
        Dim fone As String
        Dim sugestoesClientes As AutoCompleteStringCollection

        ' The store value has its single quotes doubled before it goes into the filter. Only
        ' enabled clients with a name, in the vendor's store or in no store, are loaded.
        clientes = controle.BuscarByWhere(String.Format("{0} = 0 AND NomeFantasia is not null AND (Loja is null or Loja='{1}') AND Desativado='0'", "[desativado]", (Util.Sessao.VendedorLogado.Loja & "").Replace("'", "''")))
        sugestoesClientes = New AutoCompleteStringCollection

        For i As Integer = 0 To clientes.Count - 1
            nome = clientes(i).NomeFantasia
            ' Backslash, slash and pipe are removed from the name, phone and CPF/CNPJ, so the only
            ' '|' in a suggestion is the separator. The CPF/CNPJ also loses its dots and dashes.
            nome = nome.Replace("\", String.Empty).Replace("/", String.Empty).Replace("|", String.Empty)
            fone = nz(clientes(i).Fone, String.Empty)
            fone = fone.Replace("\", String.Empty).Replace("/", String.Empty).Replace("|", String.Empty)
            cpf = nz(clientes(i).CNPJ, String.Empty)
            cpf = cpf.Replace("\", String.Empty).Replace("/", String.Empty).Replace("|", String.Empty).Replace(".", String.Empty).Replace("-", String.Empty)

            ' Each client gets four suggestions, searchable by name, ID, phone or document. All of
            ' them end in "|ID", for example "5550000 |NAME |42", so CapturarUltimoDado always
            ' finds the ID.
            sugestoesClientes.Add(nome & " |" & CStr(clientes(i).ID))
            sugestoesClientes.Add(CStr(clientes(i).ID) & "|" & nome & " |" & CStr(clientes(i).ID))
            sugestoesClientes.Add(fone & " |" & nome & " |" & CStr(clientes(i).ID))
            sugestoesClientes.Add(cpf & " |" & nome & " |" & CStr(clientes(i).ID))
        Next

        ' The built collection replaces any suggestions the text box already had.
        Me.txtFiltroClientes.AutoCompleteCustomSource = sugestoesClientes
    End Sub

    Private Function CapturarUltimoDado(ByVal input As String) As String
        ' Returns the trimmed text after the last '|'. For example, "123 |NAME |42" gives "42".
        ' Input without a '|' comes back whole and trimmed.
        Dim itens = input.Split("|"c)
        Return itens(itens.Length - 1).Trim()
    End Function

    Private Sub frmVendaRecuperar_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        If (e.KeyCode = Keys.F3) Then
            ' F3 runs the same confirmation as the button, with all of its checks.
            btnConfirmar_Click(Nothing, Nothing)

        End If
    End Sub

    Private Sub dtgPedidos_SelectionChanged(sender As Object, e As EventArgs) Handles dtgPedidos.SelectionChanged
        Try
            ' The first event after a multi-result search is swallowed, so nothing loads until the
            ' user actually picks a row.
            If Not selecaoIniciada Then
                selecaoIniciada = True
                Exit Sub
            End If
            If (dtgPedidos.SelectedRows.Count > 0) Then
                ' With full-row selection, the first selected row is the order whose items are
                ' loaded.
                Dim row = dtgPedidos.SelectedRows.Item(0)
                SelecionarLinhaCorreta(row)
            End If
        Catch ex As Exception
            LogException.Main(ex, "", True)
            MessageBox.Show(String.Format("Não foi possivel realizar a seleção do pedido. Motivo: {0}", ex.Message), "Erro", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub ReimprimirToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ReimprimirToolStripMenuItem.Click
        If (dtgPedidos.SelectedRows.Count = 0) Then
            MessageBox.Show("Selecione um pedido para poder Reimprimir", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        Dim selecionado = dtgPedidos.SelectedRows(0)
        Dim idSelecionado = selecionado.Tag
        ' The order is found by the row's Tag ID in the current search result, and the pre-sale
        ' receipt is printed from it.
        Dim pedidoReimpressao = mListaPedidos.FirstOrDefault(Function(p) p.ID = idSelecionado)

        VendaRecuperarService.ImprimirComprovantePreVenda(pedidoReimpressao)
    End Sub

End Class
