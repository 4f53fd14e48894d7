Option Compare Text

Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util
Imports CalraRio.Mireria.Utils.Promocao.PromocaoCombo

Namespace Utils.Promocao

    ''' <summary>
    ''' The sale's promotions: the quantity promotions each product carries (PromocaoQuantidadeTipo,
    ''' QuantidadeMultiplos, PromocaoQuantidadeBonificada, PromocaoQuantidadePreco, as CacheUtil sets
    ''' them from the promotion), and the combo promotions of A_CAIXA_MERCADORIAS_PROMOCAO, which
    ''' PromocaoComboService prices.
    ''' </summary>
    Public Class PromocaoUtils

        Private Const A_PARTIR_DE As String = "A PARTIR DE"
        Private Const MULTIPLOS_DE As String = "MULTIPLOS DE"
        Private Const LEVE_MAIS_PAGUE_MENOS As String = "LEVE MAIS PAGUE MENOS"

        ''' <summary>The local promotions in force, read once until InvalideListaPromocoesAtivas.</summary>
        Private Shared mPromocoesAtivas As List(Of MercadoriaPromocao)

        Public Shared Sub InvalideListaPromocoesAtivas()
            mPromocoesAtivas = Nothing
        End Sub

        ''' <summary>
        ''' The promotions whose period holds today (an unset start or end leaves that side open),
        ''' active or not: the callers look at Ativa themselves. Without a list, those of the local
        ''' database.
        ''' </summary>
        Public Shared Function GetPromocoesAtivas(Optional promocoes As List(Of MercadoriaPromocao) = Nothing) As List(Of MercadoriaPromocao)
            If promocoes IsNot Nothing Then Return FiltrarPeriodo(promocoes)
            If mPromocoesAtivas Is Nothing Then
                mPromocoesAtivas = FiltrarPeriodo(ControleFactory(Of MercadoriaPromocao).GetLocal().BuscarTodos())
            End If
            Return mPromocoesAtivas
        End Function

        Private Shared Function FiltrarPeriodo(promocoes As List(Of MercadoriaPromocao)) As List(Of MercadoriaPromocao)
            Dim hoje = Date.Today
            Return promocoes.Where(Function(p) (p.PromocaoDataInicio = Nothing OrElse p.PromocaoDataInicio.Date <= hoje) AndAlso
                                               (p.PromocaoDataFim = Nothing OrElse p.PromocaoDataFim.Date >= hoje)).ToList()
        End Function

        ''' <summary>
        ''' Prices the quantity promotions of the sale's items and answers the total discount. The
        ''' quantity counts over all uncancelled lines of a product. A PARTIR DE: from
        ''' QuantidadeMultiplos units on, every unit costs PromocaoQuantidadePreco. MULTIPLOS DE: each
        ''' full multiple of QuantidadeMultiplos costs PromocaoQuantidadePreco a unit, the rest the
        ''' line's price. LEVE MAIS PAGUE MENOS: each full QuantidadeMultiplos gives
        ''' PromocaoQuantidadeBonificada units of PromocaoQuantidadePreco off. The discount lands on
        ''' the lines in order (DescontoPromocaoValor, TipoPromocao, TemPromocao).
        ''' </summary>
        Public Shared Function PromocaoQuantidade(itens As List(Of PedidoItem)) As Decimal
            Dim emPromocao = itens.Where(Function(i) i.Mercadoria IsNot Nothing AndAlso
                                             {A_PARTIR_DE, MULTIPLOS_DE, LEVE_MAIS_PAGUE_MENOS}.Contains(i.Mercadoria.PromocaoQuantidadeTipo)).ToList()
            For Each item In emPromocao
                item.DescontoPromocaoValor = 0
                item.TemPromocao = False
            Next

            Dim total As Decimal = 0
            For Each grupo In emPromocao.Where(Function(i) Not i.Cancelado AndAlso i.Mercadoria.EmPromocao()).GroupBy(Function(i) i.MercadoriaID)
                Dim mercadoria = grupo.First().Mercadoria
                Dim quantidade = grupo.Sum(Function(i) i.Quantidade)
                Dim multiplos As Decimal = mercadoria.QuantidadeMultiplos
                Dim unidades As Decimal = 0
                Select Case mercadoria.PromocaoQuantidadeTipo
                    Case A_PARTIR_DE
                        If quantidade >= multiplos Then unidades = quantidade
                    Case MULTIPLOS_DE
                        If multiplos > 0 Then unidades = Math.Floor(quantidade / multiplos) * multiplos
                    Case LEVE_MAIS_PAGUE_MENOS
                        If multiplos > 0 Then unidades = Math.Floor(quantidade / multiplos) * mercadoria.PromocaoQuantidadeBonificada
                End Select

                For Each item In grupo
                    If unidades <= 0 Then Exit For
                    Dim naLinha = Math.Min(unidades, item.Quantidade)
                    Dim descontoUnitario = If(mercadoria.PromocaoQuantidadeTipo = LEVE_MAIS_PAGUE_MENOS,
                                              mercadoria.PromocaoQuantidadePreco,
                                              item.Preco - mercadoria.PromocaoQuantidadePreco)
                    If descontoUnitario <= 0 Then Continue For
                    item.DescontoPromocaoValor = Math.Round(naLinha * descontoUnitario, 2)
                    item.TipoPromocao = mercadoria.PromocaoQuantidadeTipo
                    item.TemPromocao = True
                    total += item.DescontoPromocaoValor
                    unidades -= naLinha
                Next
            Next
            Return total
        End Function

        ''' <summary>
        ''' Gives each item the active combo promotion of its product (from GetPromocoesAtivas) and
        ''' runs PromocaoComboService for each promotion type among them; answers the total discount.
        ''' </summary>
        Public Shared Function AplicarPromocaoCombo(itens As List(Of PedidoItem)) As Decimal
            Dim combos = GetPromocoesAtivas().Where(Function(p) p.PromocaoCombo AndAlso p.Ativa).ToList()
            For Each item In itens.Where(Function(i) i.Mercadoria IsNot Nothing)
                Dim promocao = combos.FirstOrDefault(Function(p) p.MercadoriaID = item.MercadoriaID)
                If promocao IsNot Nothing Then item.Mercadoria.MercadoriaPromocao = promocao
            Next

            Dim pedido As New Pedido With {.Itens = itens}
            Dim total As Decimal = 0
            For Each tipo In itens.Where(Function(i) i.Mercadoria?.MercadoriaPromocao IsNot Nothing).Select(Function(i) i.Mercadoria.MercadoriaPromocao.TipoPromocao).Distinct().ToList()
                total += PromocaoComboService.GetInstance.Aplicar(tipo, pedido)
            Next
            Return total
        End Function

        ''' <summary>The quantity promotion as the search screen shows it, e.g. "LEVE 3 PAGUE 2".</summary>
        Public Shared Function GetDescricaoPromocaoTipo(produto As Mercadoria) As String
            Select Case produto.PromocaoQuantidadeTipo
                Case A_PARTIR_DE, MULTIPLOS_DE
                    Return $"{produto.PromocaoQuantidadeTipo.ToUpper()} {produto.QuantidadeMultiplos} UN. R$ {produto.PromocaoQuantidadePreco:0.00} CADA"
                Case LEVE_MAIS_PAGUE_MENOS
                    Return $"LEVE {produto.QuantidadeMultiplos} PAGUE {produto.QuantidadeMultiplos - produto.PromocaoQuantidadeBonificada}"
                Case Else
                    Return produto.PromocaoQuantidadeTipo
            End Select
        End Function

    End Class

End Namespace
