' Computes the combo discount for order items whose product promotion type is "DESCUENTO_VARIABLE"
' and returns the total discount granted. Earlier promotion discounts are cleared and cancelled
' items are dropped. The remaining items are grouped by promotion ID, and the number of complete
' kits their quantity allows is worked out and capped by ChecarLimiteKitsPorPromocao. Only the
' units placed in those kits get the promotion's percentage. Option Compare Text makes the
' promotion type comparison below case-insensitive.
Option Compare Text

Imports Mireria.DataManager.Modelo

Namespace Utils.Promocao.PromocaoCombo.PromocaoComboCalculo

  <PromocaoComboTipo("DESCUENTO_VARIABLE")>
  Public Class PromocaoComboCalculoDescontoVariavel
    Inherits PromocaoComboCalculoBase
    Implements IPromocaoComboCalculo

    Public Function Aplicar(ByRef pedido As Pedido) As Decimal Implements IPromocaoComboCalculo.Aplicar
      Dim TotalDescontoPromocao As Decimal = 0
      Dim PromocoesCombos = pedido.Itens.Where(Function(i) i.Mercadoria?.MercadoriaPromocao?.TipoPromocao = "DESCUENTO_VARIABLE").ToList()
      ' This runs before cancelled items are filtered out, so cancelled items are passed to it as
      ' well.
      ZerarDescontoPromocao(PromocoesCombos, pedido.Itens)
      PromocoesCombos = PromocoesCombos.Where(Function(i) Not i.Cancelado).ToList()
      Dim count As Integer = 0
      For Each IDPromocao In PromocoesCombos.Select(Function(merc) merc.Mercadoria.MercadoriaPromocao.IDPromocao).Distinct()
        Dim Promocao = GetPromocao(pedido, IDPromocao)
        Dim EntriesPromocao = PromocoesCombos.Where(Function(e) e.Mercadoria.MercadoriaPromocao.IDPromocao = Promocao.IDPromocao).OrderBy(Function(i) i.Preco)
        DefinirTipoClubePromocao(EntriesPromocao, Promocao)
        ZerarTemPromocao(EntriesPromocao)
        Dim QuantidadeItensNaPromocao = EntriesPromocao.Sum(Function(e) e.Quantidade)
        ' Integer division keeps only complete kits, e.g. 7 units with QuantidadeCriterio 3 give 2
        ' kits, so 6 units go into kits.
        Dim QuantidadeKCombos = Convert.ToInt64(QuantidadeItensNaPromocao) \ Promocao.QuantidadeCriterio
        QuantidadeKCombos = ChecarLimiteKitsPorPromocao(QuantidadeKCombos, Promocao)
        Dim QuantidadeCombosFinal = QuantidadeKCombos * Promocao.QuantidadeCriterio
        Dim ItensKits = DistribuirMercadoriasKits(EntriesPromocao, QuantidadeCombosFinal, Promocao)
        Dim PrecoTotalKits = ItensKits.Sum(Function(e) e.Quantidade * e.Item.PrecoBruto)
        Dim TotalPromocao = EntriesPromocao.Sum(Function(e) e.Quantidade * e.PrecoBruto)
        Dim TotalRestanteSemPromocao = TotalPromocao - PrecoTotalKits
        ' Units outside the kits keep full price and the kit units are reduced by DescontoValor
        ' percent, e.g. total 150 with kits worth 100 at 20 gives 20 + 80 + 50 = 130.
        Dim TotalComDesconto = TotalRestanteSemPromocao + (PrecoTotalKits * (1 - (Promocao.DescontoValor / 100)))
        Dim ValorDesconto = TotalPromocao - TotalComDesconto
        Dim ValorDescontoPromocao = TotalPromocao - ValorDesconto
        ' Turns the money discount into a percentage of the whole promotion total, e.g. 130 / 150
        ' = 86.67, so the result is 13.33.
        Dim PercentualDescontoPromocao = Math.Abs(((ValorDescontoPromocao / TotalPromocao) * 100) - 100)
        ' The check comes after ZerarTemPromocao, so a promotion with too few units keeps its
        ' items' flags cleared and adds nothing to the total.
        If QuantidadeItensNaPromocao < Promocao.QuantidadeCriterio Then
          Continue For
        End If
        TotalDescontoPromocao += DistribuirTotalizarDescontoItens(ItensKits, PercentualDescontoPromocao, ValorDesconto)
        SetTemPromocao(EntriesPromocao, Promocao)
      Next
      Return TotalDescontoPromocao
    End Function

  End Class

End Namespace
