' Works out combo-promotion discounts on order items and writes them onto those items. A unit
' count is first capped by the promotion's per-order limit. It is then spread over the selected
' items, in the order given, as ItemKit pairs. A discount total is shared out over the items, and
' any rounding remainder goes to the item with the largest share, so the parts add up to the
' total. Helper routines then mark discounted items with the promotion id and club name, or clear
' those marks and discounts, changing the PedidoItem objects passed in directly.
Imports Mireria.DataManager.Modelo

Namespace Utils.Promocao.PromocaoCombo.PromocaoComboCalculo
    Public Class PromocaoComboCalculoBase


        ''' <summary>
        ''' True when the quantity reaches or passes the per-order limit counted in kits; a limit of
        ''' 0 means no limit and gives False. Example: 7 units with criterion 2 is 3.5 kits, so a
        ''' limit of 3 gives True.
        ''' </summary>
        Friend Function ChecarLimitePromocao(quatidadeMercadoriasKits As Integer, ByVal promocao As MercadoriaPromocao) As Boolean
            If promocao.LimitePromocoesPorPedido = 0 Then
                Return False
            End If

            ' The / operator gives a fractional result here, so part kits count: 5 units with
            ' criterion 2 gives 2.5, not 2.
            Dim kitsDeCombos As Double = quatidadeMercadoriasKits / promocao.QuantidadeCriterio
            If kitsDeCombos >= promocao.LimitePromocoesPorPedido Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Pairs an order item with the part of its quantity used for kits, which can be less than
        ''' the item's own quantity for the last item reached.
        ''' </summary>
        Friend Structure ItemKit
            Dim Item As PedidoItem
            Dim Quantidade As Decimal
        End Structure

        ''' <summary>
        ''' Fills each item in turn before moving to the next. Example: 7 units with criterion 2 and
        ''' limit 3 are capped to 6; items of quantity 4 and 5 then give kits of 4 and 2, and later
        ''' items get none.
        ''' </summary>
        Friend Function DistribuirMercadoriasKits(mercadoriasPromocaoSelecionada As IOrderedEnumerable(Of PedidoItem), quatidadeMercadoriasKits As Long, cadastroPromocao As MercadoriaPromocao) As List(Of ItemKit)
            Dim seusItens As New List(Of ItemKit)

            If ChecarLimitePromocao(quatidadeMercadoriasKits, cadastroPromocao) Then
                quatidadeMercadoriasKits = GetLimitePromocaoPermitido(quatidadeMercadoriasKits, cadastroPromocao)
            End If

            For Each item As PedidoItem In mercadoriasPromocaoSelecionada
                If quatidadeMercadoriasKits = 0 Then Exit For
                Dim kit As New ItemKit
                kit.Item = item
                If quatidadeMercadoriasKits >= item.Quantidade Then
                    quatidadeMercadoriasKits -= item.Quantidade
                    kit.Quantidade = item.Quantidade
                Else
                    kit.Quantidade = CDec(quatidadeMercadoriasKits)
                    quatidadeMercadoriasKits = 0
                End If
                seusItens.Add(kit)
            Next

            Return seusItens
        End Function

        ''' <summary>
        ''' Turns the kit limit back into units: above the limit it returns limit times criterion,
        ''' otherwise the count is returned as it came in.
        ''' </summary>
        Private Function GetLimitePromocaoPermitido(quatidadeMercadoriasKits As Long, cadastroPromocao As MercadoriaPromocao) As Long
            If cadastroPromocao.LimitePromocoesPorPedido = 0 Then
                Return 0
            End If

            Dim kitsDeCombos As Double = quatidadeMercadoriasKits / cadastroPromocao.QuantidadeCriterio
            If kitsDeCombos > cadastroPromocao.LimitePromocoesPorPedido Then
                Return cadastroPromocao.LimitePromocoesPorPedido * cadastroPromocao.QuantidadeCriterio
            End If
            Return quatidadeMercadoriasKits
        End Function

        ''' <summary>
        ''' Each item's discount is whatever DescontoValor gives while the percentage is briefly set
        ''' as a fraction (10 becomes 0.10). The percentage is then set back to 0, so only
        ''' DescontoPromocaoValor carries the discount. The value returned is the sum after the
        ''' rounding correction.
        ''' </summary>
        Friend Shared Function DistribuirTotalizarDescontoItens(mercadoriasPromocaoSelecionada As IOrderedEnumerable(Of PedidoItem), percentualDesconto As Decimal, valorTotalDesconto As Decimal) _
            As Decimal
            Dim valorTotal As New Decimal
            For Each item As PedidoItem In mercadoriasPromocaoSelecionada
                item.DescontoPercentual = percentualDesconto / 100
                item.DescontoPromocaoValor = item.DescontoValor
                valorTotal += item.DescontoPromocaoValor
                item.DescontoPercentual = 0
            Next

            DistribuirDiferencaDesconto(mercadoriasPromocaoSelecionada.ToList, valorTotalDesconto)
            valorTotal = mercadoriasPromocaoSelecionada.Sum(Function(e) e.DescontoPromocaoValor)
            Return valorTotal
        End Function

        ''' <summary>
        ''' Gives every kit unit the same rounded discount; an empty list returns 0.
        ''' </summary>
        Friend Shared Function DistribuirTotalizarDescontoItens(mercadoriasPromocaoSelecionada As List(Of ItemKit), percentualDesconto As Decimal, valorTotalDesconto As Decimal) As Decimal
            Dim valorTotal As New Decimal
            If mercadoriasPromocaoSelecionada.Count = 0 Then Return Nothing

            ' Example: 10.00 over 3 units gives 3.33 each, 9.99 in all, and the correction below
            ' adds 0.01 to one item. Math.Round with two digits uses banker's rounding by default.
            Dim descontoUnitario As Decimal = Math.Round(valorTotalDesconto / mercadoriasPromocaoSelecionada.Sum(Function(e) e.Quantidade), 2)
            For Each item As ItemKit In mercadoriasPromocaoSelecionada
                ' ItemKit is a structure, but Item refers to the PedidoItem object, so this write
                ' reaches the order item itself.
                item.Item.DescontoPromocaoValor = descontoUnitario * item.Quantidade
                valorTotal += item.Item.DescontoPromocaoValor
                item.Item.DescontoPercentual = 0
            Next

            DistribuirDiferencaDesconto(mercadoriasPromocaoSelecionada.Select(Function(e) e.Item).ToList, valorTotalDesconto)
            valorTotal = mercadoriasPromocaoSelecionada.Sum(Function(e) e.Item.DescontoPromocaoValor)
            Return valorTotal
        End Function

        ''' <summary>
        ''' Makes the item discounts add up exactly to valorTotalDesconto by taking the whole
        ''' difference off the item with the largest discount (the first such item on ties). A
        ''' negative difference raises that item instead. A target of 0 skips the correction.
        ''' </summary>
        Private Shared Sub DistribuirDiferencaDesconto(mercadoriasPromocaoSelecionada As List(Of PedidoItem), valorTotalDesconto As Decimal)
            If valorTotalDesconto = 0 Then Return
            Dim valorTotalDesconPorItem As Decimal = mercadoriasPromocaoSelecionada.Sum(Function(e) e.DescontoPromocaoValor)
            Dim deducao As Decimal = valorTotalDesconPorItem - valorTotalDesconto
            If deducao = 0 Then Return
            Dim ultimoItem = mercadoriasPromocaoSelecionada.OrderByDescending(Function(e) e.DescontoPromocaoValor).FirstOrDefault
            ultimoItem.DescontoPromocaoValor -= deducao
        End Sub
        ''' <summary>
        ''' Stamps the promotion's club name on every item given; the two overloads differ only in
        ''' the collection type.
        ''' </summary>
        Friend Shared Sub DefinirTipoClubePromocao(mercadoriasPromocaoSelecionada As IOrderedEnumerable(Of PedidoItem), mercadoriaPromocao As MercadoriaPromocao)
            For Each item As PedidoItem In mercadoriasPromocaoSelecionada
                item.ClubePromocao = mercadoriaPromocao.ClubeNome
            Next
        End Sub
        Friend Shared Sub DefinirTipoClubePromocao(mercadoriasPromocaoSelecionada As List(Of PedidoItem), mercadoriaPromocao As MercadoriaPromocao)
            For Each item As PedidoItem In mercadoriasPromocaoSelecionada
                item.ClubePromocao = mercadoriaPromocao.ClubeNome
            Next
        End Sub

        ''' <summary>
        ''' For each promotion item, clears its discount and also the discount of every
        ''' non-cancelled gift item of its promotion found in the full order list.
        ''' </summary>
        Friend Shared Sub ZerarDescontoPromocao(mercadoriasEmPromocao As List(Of PedidoItem), pedidoItens As List(Of PedidoItem))
            For Each item As PedidoItem In mercadoriasEmPromocao
                item.DescontoPromocaoValor = 0
                Dim mercadoriasPresente = GetMercadoriasParaBonificar(item.Mercadoria.MercadoriaPromocao, pedidoItens)
                For Each mercadoria As PedidoItem In mercadoriasPresente
                    mercadoria.DescontoPromocaoValor = 0
                Next
            Next
        End Sub
        ''' <summary>
        ''' Returns a new list that is empty when no non-cancelled item of the gift product is in
        ''' the order.
        ''' </summary>
        Friend Shared Function GetMercadoriasParaBonificar(ByVal cadastroPromocao As MercadoriaPromocao, itens As List(Of PedidoItem)) As List(Of PedidoItem)
            Dim listRetorno As New List(Of PedidoItem)
            Dim mercadoriasPresente = itens.Where(Function(e) e.MercadoriaID = cadastroPromocao.IDMercadoriaBrinde And Not e.Cancelado)
            If mercadoriasPresente.Count > 0 Then
                listRetorno.AddRange(mercadoriasPresente.ToList)
            End If
            mercadoriasPresente = Nothing
            Return listRetorno
        End Function

        Private Shared Function GetTipoClubePromocao() As String
            Return "Scanntech"
        End Function

        ''' <summary>
        ''' Caps a kit count at the per-order limit; 0 means no limit. Example: 5 kits with limit 3
        ''' gives 3.
        ''' </summary>
        Friend Function ChecarLimiteKitsPorPromocao(ByVal quantidadeKits As Long, ByVal cadastroPromocao As MercadoriaPromocao) As Long
            Dim retorno As Long = quantidadeKits

            If cadastroPromocao.LimitePromocoesPorPedido = 0 Then Return quantidadeKits

            If quantidadeKits > cadastroPromocao.LimitePromocoesPorPedido Then
                retorno = cadastroPromocao.LimitePromocoesPorPedido
            End If
            Return retorno
        End Function

        ''' <summary>
        ''' The null-conditional access gives Nothing for items without a product or promotion, and
        ''' Where treats that as no match. Returns Nothing when no item carries this promotion id.
        ''' </summary>
        Friend Function GetPromocao(ByVal pedido As Pedido, ByVal promo As Integer) As MercadoriaPromocao
            Return pedido.Itens.Where(Function(item) item.Mercadoria?.MercadoriaPromocao?.IDPromocao = promo).Select(Function(item) item.Mercadoria.MercadoriaPromocao).FirstOrDefault
        End Function


        ''' <summary>
        ''' Among items of product codigo, clears the mark on all of them first. It then sets the
        ''' mark and the promotion id only on those with a positive promotion discount, so items
        ''' whose discount fell to zero lose the mark.
        ''' </summary>
        Friend Shared Sub SetTemPromocao(codigo As Integer, ByRef mercadorias As List(Of PedidoItem), cadastroPromocao As MercadoriaPromocao)
            Dim mercadoriasPresente = mercadorias.Where(Function(f) f.MercadoriaID = codigo).ToList
            mercadoriasPresente.ForEach(Sub(item)
                                            item.TemPromocao = False
                                        End Sub)
            mercadorias.Where(Function(f) f.MercadoriaID = codigo And f.DescontoPromocaoValor > 0).ToList.
                               ForEach(Sub(itemPromocao)
                                           itemPromocao.TemPromocao = True
                                           itemPromocao.PromocaoID = cadastroPromocao.IDPromocao
                                       End Sub)
        End Sub

        ''' <summary>
        ''' Same clear-then-mark steps as the overload above, over every item given.
        ''' </summary>
        Friend Shared Sub SetTemPromocao(ByRef mercadorias As IOrderedEnumerable(Of PedidoItem), cadastroPromocao As MercadoriaPromocao)

            For Each item As PedidoItem In mercadorias
                item.TemPromocao = False
            Next

            For Each itemPromocao As PedidoItem In mercadorias.Where(Function(e) e.DescontoPromocaoValor > 0).ToList
                itemPromocao.TemPromocao = True
                itemPromocao.PromocaoID = cadastroPromocao.IDPromocao
            Next
        End Sub

        ''' <summary>
        ''' List form of the same clear-then-mark steps; PromocaoID is written only on items with a
        ''' positive discount.
        ''' </summary>
        Friend Shared Sub SetTemPromocao(ByRef mercadorias As List(Of PedidoItem), cadastroPromocao As MercadoriaPromocao)

            For Each item As PedidoItem In mercadorias
                item.TemPromocao = False
            Next


            For Each itemPromocao As PedidoItem In mercadorias.Where(Function(e) e.DescontoPromocaoValor > 0).ToList
                itemPromocao.TemPromocao = True
                itemPromocao.PromocaoID = cadastroPromocao.IDPromocao
            Next
        End Sub

        ''' <summary>
        ''' Clears the promotion mark on every item given, leaving PromocaoID and discounts as they
        ''' are.
        ''' </summary>
        Friend Shared Sub ZerarTemPromocao(ByRef mercadorias As IOrderedEnumerable(Of PedidoItem))
            For Each item As PedidoItem In mercadorias
                item.TemPromocao = False
            Next
        End Sub
        Friend Shared Sub ZerarTemPromocao(ByRef mercadorias As List(Of PedidoItem))
            ' Runs over a copy of the list; the items are the same objects, so the change reaches
            ' the caller's items.
            Dim mercadoriasPresente = mercadorias.ToList
            mercadoriasPresente.ForEach(Sub(item)
                                            item.TemPromocao = False
                                        End Sub)
        End Sub

    End Class
End Namespace
