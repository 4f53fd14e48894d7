Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports PedidoDelivery = Mireria.DataManager.Modelo.Delivery
Imports Mireria.DataManager.Modelo

''' <summary>
''' The manager's UberEats (038) and QuadeRix (037) side: their clients built from the settings,
''' their new and cancelled orders polled and stored as Delivery, accept / ready / cancel sent back;
''' the catalogue buttons (F5 iFood, F6 the online catalogue of AiqFome and UberEats, F9 QuadeRix);
''' the SoftDelivery courier status on _softDeliveryTimer.
''' </summary>
Partial Public Class frmDeliveryManager

    ''' <summary>Builds the UberEats and QuadeRix clients their *_Ativado settings turn on.</summary>
    Private Sub IniciarUberEatsQuadeRix()
        If MireriaConfig.UberEats_Ativado Then
            mUberEatsController = New UberEats.Api.Controller.ServiceController(New UberEats.Api.Models.ConfigModel With {
                .ClientId = MireriaConfig.UberEats_ClientId, .ClientSecret = MireriaConfig.UberEats_ClientSecret,
                .StoreId = MireriaConfig.UberEats_StoreId, .Homologacao = MireriaConfig.UberEats_Homologacao})
        End If
        If MireriaConfig.QuadeRix_Ativado Then
            mQuadeRixConfigModel = New QuadeRix.Api.Models.ConfigModel With {
                .AmbienteHomologacao = MireriaConfig.QuadeRix_AmbienteTeste,
                .IdEstabelecimento = CInt(Val(MireriaConfig.QuadeRix_IdEstabelecimento))}
            If Not String.IsNullOrEmpty(MireriaConfig.QuadeRix_UrlApi) Then
                mQuadeRixConfigModel.UrlHomologacao = MireriaConfig.QuadeRix_UrlApi
                mQuadeRixConfigModel.UrlProducao = MireriaConfig.QuadeRix_UrlApi
            End If
            mQuadeRixController = New QuadeRix.Api.Controller.UaiController(mQuadeRixConfigModel)
        End If
        IniciarSoftDelivery()
    End Sub

    ''' <summary>
    ''' Disposing the form (as a Using block does) raises no FormClosed, which alone stopped the
    ''' polling: its timers went on calling the marketplaces (with no time-out) from a disposed form.
    ''' </summary>
    Private Sub frmDeliveryManager_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        _timerIntegracoes?.Dispose()
        _softDeliveryTimer?.Dispose()
    End Sub

#Region "SoftDelivery"

    ''' <summary>The courier service's client and its status timer, when SoftDelivery_HabilitarIntegracao is on.</summary>
    Private Sub IniciarSoftDelivery()
        If Not MireriaConfig.SoftDelivery_HabilitarIntegracao Then Return
        _softDeliveryClientConfig = New alrarel.delivery.integration.Client.Configuration With {
            .ClientId = MireriaConfig.SoftDelivery_ClientId, .ClientSecret = MireriaConfig.SoftDelivery_ClientSecret,
            .AmbienteDeTestes = MireriaConfig.SoftDelivery_AmbienteDeTestes}
        _softDeliveryApi = New alrarel.delivery.integration.Api.DeliveriesApi(_softDeliveryClientConfig)
        ' Raised on this form's thread, once per interval (started again after each round).
        _softDeliveryTimer = New System.Timers.Timer(30000) With {.SynchronizingObject = Me, .AutoReset = False}
        _softDeliveryTimer.Start()
    End Sub

    Private Sub PararSoftDelivery(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        _softDeliveryTimer?.Stop()
    End Sub

    Private Sub _softDeliveryTimer_Elapsed(sender As Object, e As System.Timers.ElapsedEventArgs) Handles _softDeliveryTimer.Elapsed
        Try
            AtualizarStatusSoftDelivery()
        Catch ex As Exception
            LogException.Main(ex, "", True)
        Finally
            If Not IsDisposed Then _softDeliveryTimer?.Start()
        End Try
    End Sub

    ''' <summary>The courier status of each listed order sent to SoftDelivery and not yet finished or cancelled there.</summary>
    Private Sub AtualizarStatusSoftDelivery()
        Dim mudou = False
        For Each pedido In pedidos.Where(Function(p) Not String.IsNullOrEmpty(p.SoftDeliveryID) AndAlso
                                             p.SoftDeliveryStatus <> SOFTDELIVERY_STATUS_FINISHED AndAlso p.SoftDeliveryStatus <> SOFTDELIVERY_STATUS_CANCELLED).ToList()
            Try
                _softDeliveryPedido = _softDeliveryApi.GetDelivery(pedido.SoftDeliveryID)
            Catch ex As Exception
                ' One delivery the service does not answer for leaves the others' status to be read.
                LogException.Main(ex, "SoftDelivery " & pedido.SoftDeliveryID, True)
                Continue For
            End Try
            If _softDeliveryPedido.Status = pedido.SoftDeliveryStatus Then Continue For
            pedido.SoftDeliveryStatus = _softDeliveryPedido.Status
            pedido.SoftDeliveryStatusDescription = _softDeliveryPedido.StatusDescription
            context.Delivery.Atualizar(pedido)
            mudou = True
        Next
        If mudou Then CarregarPedidos()
    End Sub

#End Region

    Private Function BuscarPedidosUberEatsQuadeRix() As Boolean
        Dim mudou = False
        If mUberEatsController IsNot Nothing Then mudou = BuscarPedidosUberEats() Or mudou
        If mQuadeRixController IsNot Nothing Then mudou = BuscarPedidosQuadeRix() Or mudou
        Return mudou
    End Function

    Private Function BuscarPedidosUberEats() As Boolean
        Dim mudou = False
        Dim novos = mUberEatsController.GetNewOrders()
        Verificar(novos)
        For Each simples In JsonConvert.DeserializeObject(Of UberEats.Api.Models.UberEatsModel.Orders.NewOrdersModel)(novos.Data).orders
            If PedidoIntegracao(PedidoDelivery.OrigemEnum.UBEREATS, simples.id) IsNot Nothing Then Continue For
            Dim detalhes = mUberEatsController.GetOrderDetails(simples.id)
            Verificar(detalhes)
            SalvarPedidoIntegracao(MapearUberEats(JsonConvert.DeserializeObject(Of UberEats.Api.Models.UberEatsModel.Orders.OrderModel)(detalhes.Data)))
            mudou = True
        Next
        Dim cancelados = mUberEatsController.GetCanceledOrders()
        Verificar(cancelados)
        For Each simples In JsonConvert.DeserializeObject(Of UberEats.Api.Models.UberEatsModel.Orders.NewOrdersModel)(cancelados.Data).orders
            Dim pedido = PedidoIntegracao(PedidoDelivery.OrigemEnum.UBEREATS, simples.id)
            If pedido Is Nothing OrElse pedido.Cancelado Then Continue For
            MarcarCancelado(pedido, PedidoDelivery.CancelamentoOrigemEnum.CLIENTE, "")
            mudou = True
        Next
        Return mudou
    End Function

    Private Function BuscarPedidosQuadeRix() As Boolean
        Dim mudou = False
        mQuadeRixResult = mQuadeRixController.GetNewOrders(QuadeRix.Api.Enums.OrderStatus.PENDENTE)
        Verificar(mQuadeRixResult)
        For Each simples In JsonConvert.DeserializeObject(Of QuadeRix.Api.Models.ResultDataModel(Of List(Of JObject)))(mQuadeRixResult.Data).data
            Dim codigo = CStr(simples("cod_pedido"))
            If PedidoIntegracao(PedidoDelivery.OrigemEnum.QUADERIX, codigo) IsNot Nothing Then Continue For
            Dim detalhes = mQuadeRixController.GetOrderDetails(codigo)
            Verificar(detalhes)
            SalvarPedidoIntegracao(MapearQuadeRix(JsonConvert.DeserializeObject(Of QuadeRix.Api.Models.ResultDataModel(Of QuadeRix.Api.Models.QuadeRixModels.OrderManagement.OrderModel))(detalhes.Data).data))
            mudou = True
        Next
        mQuadeRixResult = mQuadeRixController.GetNewOrders(QuadeRix.Api.Enums.OrderStatus.CANCELADO)
        Verificar(mQuadeRixResult)
        For Each simples In JsonConvert.DeserializeObject(Of QuadeRix.Api.Models.ResultDataModel(Of List(Of JObject)))(mQuadeRixResult.Data).data
            Dim pedido = PedidoIntegracao(PedidoDelivery.OrigemEnum.QUADERIX, CStr(simples("cod_pedido")))
            If pedido Is Nothing OrElse pedido.Cancelado Then Continue For
            MarcarCancelado(pedido, PedidoDelivery.CancelamentoOrigemEnum.CLIENTE, "")
            mudou = True
        Next
        Return mudou
    End Function

    ''' <summary>UberEats' order as a Delivery (amounts in cents; items by their external_data as the PDV code).</summary>
    Private Function MapearUberEats(pedido As UberEats.Api.Models.UberEatsModel.Orders.OrderModel) As PedidoDelivery
        Dim centavos = Function(valor As UberEats.Api.Models.UberEatsModel.Orders.UnitPriceModel) If(valor Is Nothing, 0.0, valor.amount / 100.0)
        Dim retirada = pedido.type = UberEats.Api.Enums.OrderType.PICK_UP OrElse pedido.type = UberEats.Api.Enums.OrderType.DINE_IN
        Dim delivery As New PedidoDelivery() With {
            .OrigemChoice = PedidoDelivery.OrigemEnum.UBEREATS,
            .StatusChoice = PedidoDelivery.StatusEnum.PENDENTE,
            .ReferenciaId = pedido.id, .IntegracaoId = pedido.display_id, .DataHora = pedido.placed_at.ToLocalTime(),
            .ClienteNome = Trim(pedido.eater?.first_name & " " & pedido.eater?.last_name), .ClienteTelefone = pedido.eater?.phone,
            .EntregadorLocalizador = pedido.eater?.phone_code, .Observacao = pedido.cart?.special_instructions,
            .EntregaTipoChoice = If(retirada, PedidoDelivery.EntregaTipoEnum.RETIRADA, PedidoDelivery.EntregaTipoEnum.DELIVERY),
            .EntregadorOrigemChoice = If(pedido.type = UberEats.Api.Enums.OrderType.DELIVERY_BY_UBER, PedidoDelivery.EntregadorOrigemEnum.UBEREATS,
                                         If(retirada, PedidoDelivery.EntregadorOrigemEnum.NENHUM, PedidoDelivery.EntregadorOrigemEnum.RESTAURANTE))}
        Dim local = pedido.eater?.delivery?.location
        If local IsNot Nothing AndAlso Not retirada Then
            Dim lugar = local.place_address
            delivery.EntregaEndereco = If(lugar.street, local.street_address) : delivery.EntregaNumero = lugar.street_number
            delivery.EntregaBairro = lugar.neighborhood : delivery.EntregaCidade = lugar.city
            delivery.EntregaUf = lugar.state : delivery.EntregaCep = lugar.postal_code
            delivery.EntregaComplemento = local.unit_number : delivery.EntregaPontoReferencia = pedido.eater.delivery.notes
        End If
        Dim ordem = 0
        For Each item In pedido.cart.items
            ordem += 1
            Dim unitario = centavos(item.price?.unit_price)
            Dim total = If(item.price?.total_price Is Nothing, unitario * item.quantity, centavos(item.price.total_price))
            Dim observacao = item.special_instructions
            For Each opcao In If(item.selected_modifier_groups, New List(Of UberEats.Api.Models.UberEatsModel.Orders.ModifierGroupModel)).SelectMany(Function(g) If(g.selected_items, New List(Of UberEats.Api.Models.UberEatsModel.Orders.ItemModel)))
                total += If(opcao.price?.total_price Is Nothing, centavos(opcao.price?.unit_price) * opcao.quantity, centavos(opcao.price.total_price))
                observacao = Trim(observacao & " +" & opcao.quantity & " " & opcao.title)
            Next
            delivery.Itens.Add(NovoItemIntegracao(item.external_data, item.title, item.quantity, unitario, total, observacao, ordem))
        Next
        Dim cobrancas = pedido.payment?.charges
        If cobrancas IsNot Nothing Then delivery.EntregaTaxa = centavos(cobrancas.delivery_fee)
        delivery.SetTotal()
        If cobrancas?.total IsNot Nothing Then
            Dim dinheiro = cobrancas.cash_amount_due IsNot Nothing AndAlso cobrancas.cash_amount_due.amount > 0
            delivery.Pagamentos.Add(New DeliveryPagamento With {
                .CodigoChoice = If(dinheiro, DeliveryPagamento.CodigoEnum.DIN, DeliveryPagamento.CodigoEnum.NENHUM),
                .Descricao = "UberEats", .Valor = centavos(cobrancas.total), .PagoOnLine = Not dinheiro})
        End If
        Return delivery
    End Function

    ''' <summary>QuadeRix's order as a Delivery (items by their code as the PDV code, add-ons in the item's price).</summary>
    Private Function MapearQuadeRix(pedido As QuadeRix.Api.Models.QuadeRixModels.OrderManagement.OrderModel) As PedidoDelivery
        Dim retirada = pedido.GetDeliveryType() = QuadeRix.Api.Enums.OrderDeliveryType.PICKUP
        Dim data As DateTime
        If Not DateTime.TryParse(pedido.data, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, data) Then data = DateTime.Now
        Dim delivery As New PedidoDelivery() With {
            .OrigemChoice = PedidoDelivery.OrigemEnum.QUADERIX,
            .StatusChoice = PedidoDelivery.StatusEnum.PENDENTE,
            .ReferenciaId = pedido.cod_pedido, .IntegracaoId = pedido.cod_pedido, .DataHora = data,
            .ClienteNome = pedido.usuario?.nome, .ClienteCpf = pedido.usuario?.documento, .ClienteTelefone = pedido.usuario?.tel1,
            .Observacao = pedido.observacao,
            .EntregaTipoChoice = If(retirada, PedidoDelivery.EntregaTipoEnum.RETIRADA, PedidoDelivery.EntregaTipoEnum.DELIVERY),
            .EntregadorOrigemChoice = If(retirada, PedidoDelivery.EntregadorOrigemEnum.NENHUM, PedidoDelivery.EntregadorOrigemEnum.RESTAURANTE)}
        Dim endereco = TryCast(pedido.endereco, QuadeRix.Api.Models.QuadeRixModels.OrderManagement.Address.AddressModel)
        If endereco IsNot Nothing Then
            delivery.EntregaEndereco = endereco.rua : delivery.EntregaNumero = endereco.num
            delivery.EntregaBairro = endereco.bairro : delivery.EntregaCidade = endereco.cidade
            delivery.EntregaUf = endereco.uf : delivery.EntregaCep = endereco.cep
            delivery.EntregaComplemento = endereco.complemento : delivery.EntregaPontoReferencia = endereco.ponto_referencia
        End If
        Dim ordem = 0
        For Each item In pedido.produtos
            ordem += 1
            Dim adicionais = If(item.adicionais, New List(Of QuadeRix.Api.Models.QuadeRixModels.OrderManagement.Items.AdditionalItemModel))
            Dim preco = item.valor + adicionais.Sum(Function(a) a.valor * a.quantidade)
            Dim observacao = Trim(item.obs & " " & String.Join(" ", adicionais.Select(Function(a) "+" & a.quantidade & " " & a.nome)))
            delivery.Itens.Add(NovoItemIntegracao(item.codigo, If(item.opcao Is Nothing, item.produto, item.produto & " " & item.opcao),
                                                  item.quantidade, preco, preco * item.quantidade, observacao, ordem))
        Next
        delivery.EntregaTaxa = pedido.taxa_entrega
        delivery.Desconto = If(pedido.cupom Is Nothing, 0, pedido.cupom.desconto_valor)
        delivery.SetTotal()
        Dim dinheiro = pedido.troco > 0
        delivery.Pagamentos.Add(New DeliveryPagamento With {
            .CodigoChoice = If(dinheiro, DeliveryPagamento.CodigoEnum.DIN, DeliveryPagamento.CodigoEnum.NENHUM),
            .Descricao = pedido.forma_pagamento, .Valor = delivery.Total, .PagoOnLine = False,
            .TrocoPara = pedido.troco, .Troco = If(dinheiro, pedido.troco - delivery.Total, 0)})
        Return delivery
    End Function

    ''' <summary>Accept (UberEats and QuadeRix) and ready (QuadeRix notifies the client) sent to the order's marketplace.</summary>
    Private Sub AvancarUberEatsQuadeRix(pedido As PedidoDelivery, aceitar As Boolean, pronto As Boolean)
        If pedido.OrigemChoice = PedidoDelivery.OrigemEnum.UBEREATS Then
            If aceitar Then Verificar(mUberEatsController?.SetOrderStatus(pedido.ReferenciaId, UberEats.Api.Enums.StatusStartPedido.ACCEPTED_POS_SAVE))
        ElseIf aceitar Then
            Verificar(mQuadeRixController?.SetOrderAccept(pedido.ReferenciaId))
        Else
            Verificar(mQuadeRixController?.SetOrderNotify(pedido.ReferenciaId))
        End If
    End Sub

    Private Sub CancelarUberEatsQuadeRix(pedido As PedidoDelivery)
        If pedido.OrigemChoice = PedidoDelivery.OrigemEnum.UBEREATS Then
            Verificar(mUberEatsController?.SetOrderStatus(pedido.ReferenciaId, UberEats.Api.Enums.StatusStartPedido.CANCEL, "Cancelado pelo restaurante"))
        Else
            Verificar(mQuadeRixController?.SetOrderCancel(pedido.ReferenciaId, "Cancelado pelo restaurante"))
        End If
    End Sub

#Region "Cardápios"

    ''' <summary>F5: iFood's catalogue, the items of every category of its catalogues.</summary>
    Private Sub btnCardapio_Click(sender As Object, e As EventArgs) Handles btnCardapio.Click
        Try
            If ifoodApi Is Nothing Then Throw New Exception("Integração iFood não ativada.")
            Dim catalogos = ifoodApi.GetCatalogs()
            Verificar(catalogos)
            Dim categorias = JsonConvert.DeserializeObject(Of List(Of IFood.API.IFoodModels.CatalogModel))(catalogos.Data).SelectMany(
                Function(catalogo)
                    Dim r = ifoodApi.GetCategories(catalogo.catalogId)
                    Verificar(r)
                    Return JsonConvert.DeserializeObject(Of List(Of IFood.API.IFoodModels.CategoryModel))(r.Data)
                End Function).ToList()
            Dim linhas = categorias.SelectMany(Function(c) c.items.Select(Function(p) New With {.Codigo = p.externalCode, .Descricao = p.name, .Categoria = c.name,
                                                   .Preco = If(p.price Is Nothing, 0D, p.price.value).ToString("N2"), .Status = p.status.ToString()})).ToList()
            Using frm = JanelaCardapio("Cardápio iFood")
                AbaCardapio(frm, "iFood", linhas)
                frm.ShowDialog(Me)
            End Using
        Catch ex As Exception
            DeliveryUtils.ShowErro(ex, "")
        End Try
    End Sub

    ''' <summary>F6: the online catalogue of the marketplaces with no menu button of their own (AiqFome, UberEats), a tab each.</summary>
    Private Sub btnCatalogo_Click(sender As Object, e As EventArgs) Handles btnCatalogo.Click
        Try
            If mAiqFomeController Is Nothing AndAlso mUberEatsController Is Nothing Then Throw New Exception("Nenhuma integração com catálogo online ativada (Aiqfome, UberEats).")
            Using frm = JanelaCardapio("Catálogo Online")
                If mAiqFomeController IsNot Nothing Then
                    Dim categorias = mAiqFomeController.GetMenuCategories()
                    Verificar(categorias)
                    Dim linhas As New List(Of Delivery.ViewModel.DeliveryCardapioAiqFomeGridRow)
                    For Each categoria In JsonConvert.DeserializeObject(Of AiqFome.Api.Models.ResultDataModel(Of List(Of AiqFome.Api.Models.AiqFomeModels.MenuCategory.Category)))(categorias.Data).data
                        Dim itens = mAiqFomeController.GetMenuItemsByCategories(CStr(categoria.id))
                        Verificar(itens)
                        linhas.AddRange(JsonConvert.DeserializeObject(Of AiqFome.Api.Models.ResultDataModel(Of List(Of AiqFome.Api.Models.AiqFomeModels.ItemManagement.Item)))(itens.Data).data _
                                        .Select(Function(i) New Delivery.ViewModel.DeliveryCardapioAiqFomeGridRow(i)))
                    Next
                    Dim gradeAiqFome = AbaCardapio(frm, "Aiqfome", linhas)
                    ' A click on the action column turns the item on or off at AiqFome.
                    AoClicarAcoes(Of Delivery.ViewModel.DeliveryCardapioAiqFomeGridRow)(gradeAiqFome,
                        Sub(linha)
                            Verificar(mAiqFomeController.SetItemToggleStatus(linha.ProdutoBase.uuid))
                            linha.ProdutoBase.is_block = Not linha.ProdutoBase.is_block
                        End Sub)
                End If
                If mUberEatsController IsNot Nothing Then
                    Dim menus = mUberEatsController.GetMenus()
                    Verificar(menus)
                    Dim cardapio = JsonConvert.DeserializeObject(Of UberEats.Api.Models.UberEatsModel.Menus.MenusRootModel)(menus.Data)
                    Dim agora = DateTimeOffset.UtcNow.ToUnixTimeSeconds()
                    Dim gradeUberEats = AbaCardapio(frm, "UberEats", cardapio.items.Select(Function(i) New Delivery.ViewModel.DeliveryCatalogoUberEatsGridRow(New Delivery.ViewModel.DeliveryUberEatsItemModel(i) With {
                        .CategoriaItem = cardapio.categories?.Where(Function(c) c.entities IsNot Nothing AndAlso c.entities.Any(Function(en) en.id = i.id)).Select(Function(c) c.title?.translations?.en).FirstOrDefault(),
                        .ItemAtivado = If(i.suspension_info?.suspension?.suspend_until, 0L) <= agora})).ToList())
                    ' A click on the action column suspends the item at UberEats, or puts it back on line.
                    AoClicarAcoes(Of Delivery.ViewModel.DeliveryCatalogoUberEatsGridRow)(gradeUberEats,
                        Sub(linha)
                            Verificar(mUberEatsController.SetProductStatus(If(linha.ProdutoBase.ItemAtivado, UberEats.Api.Enums.StatusDisponibilidade.PAUSED,
                                                                             UberEats.Api.Enums.StatusDisponibilidade.ONLINE), linha.ProdutoBase.id))
                            linha.ProdutoBase.ItemAtivado = Not linha.ProdutoBase.ItemAtivado
                        End Sub)
                End If
                frm.ShowDialog(Me)
            End Using
        Catch ex As Exception
            DeliveryUtils.ShowErro(ex, "")
        End Try
    End Sub

    ''' <summary>F9: QuadeRix's menu, the products of each category.</summary>
    Private Sub btnCardapioQuadeRix_Click(sender As Object, e As EventArgs) Handles btnCardapioQuadeRix.Click
        Try
            If mQuadeRixController Is Nothing Then Throw New Exception("Integração QuadeRix não ativada.")
            mQuadeRixResult = mQuadeRixController.GetMenu()
            Verificar(mQuadeRixResult)
            Dim linhas = JObject.Parse(mQuadeRixResult.Data)("data").SelectMany(Function(c) c("produtos")) _
                .Select(Function(p) New Delivery.ViewModel.DeliveryCardapioQuadeRixGridRow(p.ToObject(Of QuadeRix.Api.Models.QuadeRixModels.ProductManagement.ProductModel)())).ToList()
            Using frm = JanelaCardapio("Cardápio QuadeRix")
                AbaCardapio(frm, "QuadeRix", linhas)
                frm.ShowDialog(Me)
            End Using
        Catch ex As Exception
            DeliveryUtils.ShowErro(ex, "")
        End Try
    End Sub

    ''' <summary>The catalogue window: a tab per marketplace (AbaCardapio), closed by ESC.</summary>
    Private Shared Function JanelaCardapio(titulo As String) As Form
        Dim frm As New Form With {.Text = titulo, .Name = "frmDeliveryCardapio", .Size = New Size(760, 480), .StartPosition = FormStartPosition.CenterParent, .KeyPreview = True}
        frm.Controls.Add(New TabControl With {.Name = "tabCardapios", .Dock = DockStyle.Fill})
        AddHandler frm.KeyDown, Sub(s, ev) If ev.KeyCode = Keys.Escape Then frm.Close()
        Return frm
    End Function

    ''' <summary>A tab of the catalogue window with its rows bound to a grid as DeliveryUtils binds grid rows; the grid is returned.</summary>
    Private Shared Function AbaCardapio(Of T As Class)(frm As Form, nome As String, linhas As List(Of T)) As DataGridView
        Dim grade As New DataGridView With {.Name = "grd" & nome, .Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False,
                                            .RowHeadersVisible = False, .SelectionMode = DataGridViewSelectionMode.FullRowSelect}
        Dim pagina As New TabPage(nome)
        pagina.Controls.Add(grade)
        CType(frm.Controls("tabCardapios"), TabControl).TabPages.Add(pagina)
        DeliveryUtils.DataGridPopulate(grade, linhas)
        Return grade
    End Function

    ''' <summary>
    ''' A catalogue's action column: a click runs alternar on the row's item (the marketplace's on/off
    ''' call and the row's flag), then redraws the row; an error is shown.
    ''' </summary>
    Private Shared Sub AoClicarAcoes(Of T)(grade As DataGridView, alternar As Action(Of T))
        AddHandler grade.CellClick,
            Sub(s, ev)
                If ev.RowIndex < 0 OrElse grade.Columns(ev.ColumnIndex).DataPropertyName <> "Acoes" Then Return
                Dim linha = CType(grade.Rows(ev.RowIndex).DataBoundItem, T)
                Try
                    alternar(linha)
                    grade.InvalidateRow(ev.RowIndex)
                Catch ex As Exception
                    DeliveryUtils.ShowErro(ex, "")
                End Try
            End Sub
    End Sub

#End Region

End Class
