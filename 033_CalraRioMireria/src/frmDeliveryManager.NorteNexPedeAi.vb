Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports Mireria.DataManager.Modelo
Imports DeliveryModelo = Mireria.DataManager.Modelo.Delivery

''' <summary>
''' The manager's NorteNex (015) and Pede.ai (020) orders: each client built when its *_Ativado
''' setting is on, their new and cancelled orders polled and stored as deliveries, the card's
''' accept / ready / dispatch and the manager's cancel sent back; Pede.ai's catalogue (F4).
''' </summary>
Partial Public Class frmDeliveryManager

    Private Const MOTIVO_CANCELAMENTO_RESTAURANTE As String = "Cancelado pelo restaurante"

    Private Sub IniciarNorteNexPedeAi()
        If MireriaConfig.NorteNex_Ativado Then
            norteNexConfig = New NorteNex.Integracao.API.Models.ApiConfig With {
                .Username = MireriaConfig.NorteNex_Username, .Password = MireriaConfig.NorteNex_Password,
                .Environment = If(MireriaConfig.NorteNex_AmbienteTeste, NorteNex.Integracao.API.Models.Enums.Environment.Homologation, NorteNex.Integracao.API.Models.Enums.Environment.Release)}
            norteNexController = New NorteNex.Integracao.API.Controllers.ApiController(norteNexConfig)
        End If
        If MireriaConfig.Pedeai_Ativado Then
            mPedeaiConfigModel = New PedeAi.Api.Models.ConfigModel With {.MerchantId = MireriaConfig.Pedeai_MerchantId, .AmbienteHomologacao = MireriaConfig.Pedeai_AmbienteTeste}
            mPedeaiController = New PedeAi.Api.Controller.ServiceController(mPedeaiConfigModel)
        End If
    End Sub

    Private Function BuscarPedidosNorteNexPedeAi() As Boolean
        Dim mudou = False
        If norteNexController IsNot Nothing Then mudou = BuscarPedidosNorteNex()
        If mPedeaiController IsNot Nothing Then mudou = BuscarPedidosPedeai() Or mudou
        Return mudou
    End Function

    ''' <summary>NorteNex's events: a placed order is stored (and reported integrated), a cancelled one marked; each event acknowledged.</summary>
    Private Function BuscarPedidosNorteNex() As Boolean
        Dim eventos = VerificarNorteNex(norteNexController.GetOrdersEvents(Of JArray)())
        If eventos Is Nothing Then Return False
        For Each evento In eventos
            Dim orderId = CStr(evento("orderId"))
            Dim pedido = PedidoIntegracao(DeliveryModelo.OrigemEnum.NORTENEX, orderId)
            Select Case CStr(evento("code"))
                Case NorteNex.Integracao.API.Models.Enums.OrderStatus.PLACED.ToString()
                    If pedido Is Nothing Then
                        SalvarPedidoIntegracao(MapearNorteNex(VerificarNorteNex(norteNexController.GetOrder(Of NorteNex.Integracao.API.Models.Order)(orderId))))
                        VerificarNorteNex(norteNexController.SetOrderStatus(Of Object)(orderId, NorteNex.Integracao.API.Models.Enums.OrderStatus.INTEGRATED))
                    End If
                Case NorteNex.Integracao.API.Models.Enums.OrderStatus.CANCELED.ToString()
                    If pedido IsNot Nothing AndAlso Not pedido.Cancelado Then
                        Dim cancelamento = VerificarNorteNex(norteNexController.GetOrder(Of NorteNex.Integracao.API.Models.Order)(orderId))?.Cancellation
                        MarcarCancelado(pedido, DeliveryModelo.CancelamentoOrigemEnum.NORTENEX, cancelamento?.Reason)
                    End If
            End Select
            VerificarNorteNex(norteNexController.SetOrderEventReceived(Of Object)(CStr(evento("id"))))
        Next
        Return eventos.Count > 0
    End Function

    ''' <summary>NorteNex's answer's data; throws its message when the call failed.</summary>
    Private Shared Function VerificarNorteNex(Of T)(resultado As NorteNex.Integracao.API.Models.ApiReturn(Of T)) As T
        If Not resultado.Sucess Then Throw New Exception($"NorteNex: {resultado.Message}")
        Return resultado.Data
    End Function

    Private Function MapearNorteNex(pedido As NorteNex.Integracao.API.Models.Order) As DeliveryModelo
        Dim retirada = pedido.Delivery Is Nothing OrElse pedido.Delivery.Method = "pick-up"
        Dim delivery As New DeliveryModelo() With {
            .OrigemChoice = DeliveryModelo.OrigemEnum.NORTENEX, .StatusChoice = DeliveryModelo.StatusEnum.PENDENTE,
            .ReferenciaId = pedido.Id, .IntegracaoId = pedido.ShortId, .DataHora = pedido.CreatedAt.DateTime, .TempoPreparo = pedido.PreparationTime,
            .ClienteNome = pedido.Customer?.Name, .ClienteCpf = pedido.Customer?.Cpf, .ClienteTelefone = pedido.Customer?.PhoneDdd & pedido.Customer?.PhoneNumber,
            .Observacao = pedido.Observation,
            .EntregaTipoChoice = If(retirada, DeliveryModelo.EntregaTipoEnum.RETIRADA, DeliveryModelo.EntregaTipoEnum.DELIVERY),
            .EntregadorOrigemChoice = If(retirada, DeliveryModelo.EntregadorOrigemEnum.NENHUM, DeliveryModelo.EntregadorOrigemEnum.RESTAURANTE)}
        Dim endereco = pedido.Delivery?.Address
        If endereco IsNot Nothing Then
            delivery.EntregaEndereco = endereco.Street : delivery.EntregaNumero = endereco.StreetNumber
            delivery.EntregaBairro = endereco.Neighborhood : delivery.EntregaCidade = endereco.City
            delivery.EntregaUf = endereco.State : delivery.EntregaCep = endereco.PostalCode
            delivery.EntregaComplemento = endereco.Complement : delivery.EntregaPontoReferencia = endereco.Reference
        End If
        Dim ordem = 0
        For Each item In pedido.Items
            ordem += 1
            delivery.Itens.Add(NovoItemIntegracao(item.Code, item.Name, item.Quantity, item.UnitPrice, item.Total, item.Observation, ordem))
        Next
        delivery.EntregaTaxa = pedido.DeliveryFee
        delivery.TaxaExtra = pedido.Addition
        delivery.Desconto = pedido.Discount
        delivery.SetTotal()
        For Each pagamento In If(pedido.Payments, New List(Of NorteNex.Integracao.API.Models.OrderPayment))
            delivery.Pagamentos.Add(New DeliveryPagamento With {
                .CodigoChoice = If(pagamento.Method = "CASH", DeliveryPagamento.CodigoEnum.DIN, DeliveryPagamento.CodigoEnum.NENHUM),
                .Descricao = pagamento.Method, .Valor = pagamento.Value, .PagoOnLine = pagamento.Prepaid,
                .TrocoPara = pagamento.ChangeFor, .Troco = If(pagamento.ChangeFor > 0, pagamento.ChangeFor - pagamento.Value, 0)})
        Next
        Return delivery
    End Function

    ''' <summary>
    ''' Pede.ai's events (never acknowledged: the feed repeats them): a created order not stored yet
    ''' is stored, a refused one marked cancelled.
    ''' </summary>
    Private Function BuscarPedidosPedeai() As Boolean
        Dim mudou = False
        mPedeaiResult = mPedeaiController.GetNewOrders()
        Verificar(mPedeaiResult)
        For Each evento In If(JsonConvert.DeserializeObject(Of PedeAi.Api.Models.PedeAiModels.Events.NewOrderModel)(mPedeaiResult.Data)?.events,
                              New List(Of PedeAi.Api.Models.PedeAiModels.Events.EventModel))
            Dim pedido = PedidoIntegracao(DeliveryModelo.OrigemEnum.PEDEAI, evento.order_id)
            If pedido Is Nothing AndAlso evento.[event] = "order_created" Then
                Dim detalhes = mPedeaiController.GetOrderDetails(evento.order_id)
                Verificar(detalhes)
                pedido = MapearPedeai(JsonConvert.DeserializeObject(Of PedeAi.Api.Models.PedeAiModels.Orders.OrderRootModel)(detalhes.Data).order)
                SalvarPedidoIntegracao(pedido)
                mudou = True
            End If
            If pedido IsNot Nothing AndAlso Not pedido.Cancelado AndAlso evento.order_status = "refused" Then
                MarcarCancelado(pedido, DeliveryModelo.CancelamentoOrigemEnum.RESTAURANTE, "")
                mudou = True
            End If
        Next
        Return mudou
    End Function

    Private Function MapearPedeai(pedido As PedeAi.Api.Models.PedeAiModels.Orders.OrderModel) As DeliveryModelo
        Dim retirada = pedido.trans_type <> "delivery"
        Dim dataHora As DateTime
        If Not DateTime.TryParseExact(pedido.order_date & " " & pedido.order_time, "yyyy-MM-dd HH:mm", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, dataHora) Then dataHora = DateTime.Now
        Dim delivery As New DeliveryModelo() With {
            .OrigemChoice = DeliveryModelo.OrigemEnum.PEDEAI, .StatusChoice = DeliveryModelo.StatusEnum.PENDENTE,
            .ReferenciaId = CStr(pedido.id), .IntegracaoId = CStr(pedido.id), .DataHora = dataHora,
            .ClienteNome = pedido.client_name, .ClienteTelefone = pedido.contact_phone, .Observacao = pedido.observations,
            .PedeaiLeveAi = pedido.leveai_enabled, .EmbalagemTaxa = CDec(pedido.packaging_tax),
            .EntregaTipoChoice = If(retirada, DeliveryModelo.EntregaTipoEnum.RETIRADA, DeliveryModelo.EntregaTipoEnum.DELIVERY),
            .EntregadorOrigemChoice = If(retirada, DeliveryModelo.EntregadorOrigemEnum.NENHUM,
                                         If(pedido.leveai_enabled, DeliveryModelo.EntregadorOrigemEnum.PEDEAI, DeliveryModelo.EntregadorOrigemEnum.RESTAURANTE))}
        Dim endereco = pedido.order_address
        If endereco IsNot Nothing AndAlso Not retirada Then
            delivery.EntregaEndereco = endereco.street : delivery.EntregaBairro = endereco.area_name
            delivery.EntregaCidade = endereco.city : delivery.EntregaUf = endereco.state
            delivery.EntregaCep = endereco.zipcode : delivery.EntregaPontoReferencia = pedido.delivery_instruction
        End If
        Dim ordem = 0
        For Each item In pedido.items
            ordem += 1
            ' The chosen add-ons (flat or by category) go with the item's note.
            Dim adicionais = If(item.addons, New List(Of PedeAi.Api.Models.PedeAiModels.Orders.AddonModel)).Concat(
                If(item.addon_categories, New List(Of PedeAi.Api.Models.PedeAiModels.Orders.AddonCategoryModel)).SelectMany(Function(c) If(c.addons, New List(Of List(Of PedeAi.Api.Models.PedeAiModels.Orders.AddonModel))).SelectMany(Function(a) a)))
            Dim observacao = String.Join(" + ", {item.order_notes}.Concat(adicionais.Select(Function(a) a.name)).Where(Function(t) Not String.IsNullOrEmpty(t)))
            delivery.Itens.Add(NovoItemIntegracao(item.pdv_external_id, item.name, item.qtd, item.price, item.price * item.qtd - item.discount, observacao, ordem))
        Next
        delivery.EntregaTaxa = pedido.delivery_charge
        delivery.SetTotal()
        Select Case pedido.voucher_type
            Case VOUCHER_TYPE_FIXED : delivery.Desconto = pedido.voucher_amount
            Case VOUCHER_TYPE_PERCENTAGE : delivery.Desconto = Math.Round(delivery.Subtotal * pedido.voucher_amount / 100, 2)
        End Select
        delivery.SetTotal()
        Dim dinheiro = pedido.payment_method = "cod"
        delivery.Pagamentos.Add(New DeliveryPagamento With {
            .CodigoChoice = If(dinheiro, DeliveryPagamento.CodigoEnum.DIN, DeliveryPagamento.CodigoEnum.NENHUM),
            .Descricao = pedido.payment_provider_name, .Valor = pedido.total,
            .TrocoPara = If(dinheiro, pedido.order_change, 0), .Troco = If(dinheiro AndAlso pedido.order_change > 0, pedido.order_change - pedido.total, 0)})
        Return delivery
    End Function

    ''' <summary>
    ''' The card's action at NorteNex (confirmed, ready, dispatched) or Pede.ai (each one advances the
    ''' order; Leve Aí's driver called on dispatch); the order printed on accept or dispatch as each one's settings ask.
    ''' </summary>
    Private Sub AvancarNorteNexPedeAi(pedido As DeliveryModelo, aceitar As Boolean, pronto As Boolean)
        Dim imprimir = False
        If pedido.OrigemChoice = DeliveryModelo.OrigemEnum.NORTENEX AndAlso norteNexController IsNot Nothing Then
            VerificarNorteNex(norteNexController.SetOrderStatus(Of Object)(pedido.ReferenciaId, If(aceitar, NorteNex.Integracao.API.Models.Enums.OrderStatus.CONFIRMED,
                If(pronto, NorteNex.Integracao.API.Models.Enums.OrderStatus.READY, NorteNex.Integracao.API.Models.Enums.OrderStatus.DISPATCHED))))
            imprimir = If(aceitar, MireriaConfig.NorteNex_ImprimirDeliveryAoAceitar, Not pronto AndAlso MireriaConfig.NorteNex_ImprimirDeliveryAoDespachar)
        ElseIf pedido.OrigemChoice = DeliveryModelo.OrigemEnum.PEDEAI AndAlso mPedeaiController IsNot Nothing Then
            Verificar(mPedeaiController.SetOrderStatus(pedido.ReferenciaId, PedeAi.Api.Enums.StatusStartPedido.UPDATE, "", Not aceitar AndAlso Not pronto AndAlso pedido.PedeaiLeveAi))
            imprimir = If(aceitar, MireriaConfig.Pedeai_ImprimirAoAceitar, Not pronto AndAlso MireriaConfig.Pedeai_ImprimirAoDespachar)
        End If
        If Not imprimir Then Return
        Try
            If pedido.Itens.Count = 0 Then
                pedido.Itens = context.DeliveryItens.BuscarAlternativo("DeliveryUuid = @uuid ORDER BY Ordem", New Dictionary(Of String, Object) From {{"@uuid", pedido.Uuid}})
                pedido.Pagamentos = context.DeliveryPagamentos.BuscarAlternativo("DeliveryUuid = @uuid", New Dictionary(Of String, Object) From {{"@uuid", pedido.Uuid}})
            End If
            Call New Impressao.ComprovanteDelivery().Imprimir(pedido)
        Catch ex As Exception
            DeliveryUtils.ShowErro(ex, "")
        End Try
    End Sub

    ''' <summary>The manager's cancel at NorteNex (cancelled by the merchant) or Pede.ai (refused).</summary>
    Private Sub CancelarNorteNexPedeAi(pedido As DeliveryModelo)
        If pedido.OrigemChoice = DeliveryModelo.OrigemEnum.NORTENEX AndAlso norteNexController IsNot Nothing Then
            VerificarNorteNex(norteNexController.SetOrderStatus(Of Object)(pedido.ReferenciaId, NorteNex.Integracao.API.Models.Enums.OrderStatus.CANCELED, MOTIVO_CANCELAMENTO_RESTAURANTE))
        ElseIf pedido.OrigemChoice = DeliveryModelo.OrigemEnum.PEDEAI AndAlso mPedeaiController IsNot Nothing Then
            Verificar(mPedeaiController.SetOrderStatus(pedido.ReferenciaId, PedeAi.Api.Enums.StatusStartPedido.REFUSE, MOTIVO_CANCELAMENTO_RESTAURANTE))
        End If
    End Sub

    ''' <summary>F4: Pede.ai's menu, each item with its price and availability; a click on the action column turns it on or off there.</summary>
    Private Sub btnCardapioPedeai_Click(sender As Object, e As EventArgs) Handles btnCardapioPedeai.Click
        If mPedeaiController Is Nothing Then Return
        Try
            mPedeaiResult = mPedeaiController.GetMenus()
            Verificar(mPedeaiResult)
            Dim codigos As New Dictionary(Of Delivery.PedeAi.DeliveryCardapioPedeaiGridRow, String)
            For Each item In JsonConvert.DeserializeObject(Of PedeAi.Api.Models.PedeAiModels.Menu.ItemRootModel)(mPedeaiResult.Data).items
                Dim detalhe = mPedeaiController.GetProductDetail(item.pdv_external_id)
                Verificar(detalhe)
                Dim modelo As New Delivery.PedeAi.DeliveryPedeaiItemModel(JsonConvert.DeserializeObject(Of PedeAi.Api.Models.PedeAiModels.Menu.ItemDetailRootModel)(detalhe.Data).item) With {.ItemAtivado = item.available}
                codigos.Add(New Delivery.PedeAi.DeliveryCardapioPedeaiGridRow(modelo), item.pdv_external_id)
            Next
            Using frm As New Form With {.Text = "Cardápio Pede.ai", .StartPosition = FormStartPosition.CenterParent, .Size = New Size(640, 420), .MinimizeBox = False, .MaximizeBox = False}
                Dim grid As New DataGridView With {.Name = "gridCardapio", .Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, .RowHeadersVisible = False,
                                                   .SelectionMode = DataGridViewSelectionMode.FullRowSelect}
                frm.Controls.Add(grid)
                AddHandler frm.Shown, Sub() DeliveryUtils.DataGridPopulate(grid, codigos.Keys.ToList())
                AoClicarAcoes(Of Delivery.PedeAi.DeliveryCardapioPedeaiGridRow)(grid,
                    Sub(linha)
                        Dim resultado = mPedeaiController.SetProductStatus(If(linha.ProdutoBase.ItemAtivado, PedeAi.Api.Enums.StatusDisponibilidade.UNAVAILABLE,
                                                                              PedeAi.Api.Enums.StatusDisponibilidade.AVAILABLE), codigos(linha))
                        Verificar(resultado)
                        linha.ProdutoBase.ItemAtivado = Not linha.ProdutoBase.ItemAtivado
                    End Sub)
                frm.ShowDialog(Me)
            End Using
        Catch ex As Exception
            DeliveryUtils.ShowErro(ex, "")
        End Try
    End Sub

End Class
