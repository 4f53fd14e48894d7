' Computes the combo discount for order items whose promotion type is "PRECIO_FIJO", where each
' complete kit costs the promotion's PrecoFixo. It follows the same per-promotion flow as the
' variable-discount calculator: clear old discounts, drop cancelled items, count kits, allocate
' units to kits and spread the discount over them. This calculator does not call ZerarTemPromocao
' and does not skip promotions that fall short of QuantidadeCriterio.
Option Compare Text

Imports Mireria.DataManager.Modelo

Namespace Utils.Promocao.PromocaoCombo.PromocaoComboCalculo

  <PromocaoComboTipo("PRECIO_FIJO")>
  Public Class PromocaoComboCalculoPrecoFixo
    Inherits PromocaoComboCalculoBase
    Implements IPromocaoComboCalculo

    Public Function Aplicar(ByRef pedido As Pedido) As Decimal Implements IPromocaoComboCalculo.Aplicar
      Dim TotalDescontoPromocao As Decimal = 0
      Dim PromocoesCombos = pedido.Itens.Where(Function(i) i.Mercadoria?.MercadoriaPromocao?.TipoPromocao = "PRECIO_FIJO").ToList()
      ZerarDescontoPromocao(PromocoesCombos, pedido.Itens)
      PromocoesCombos = PromocoesCombos.Where(Function(i) Not i.Cancelado).ToList()
      Dim count As Integer = 0
      For Each IDPromocao In PromocoesCombos.Select(Function(merc) merc.Mercadoria.MercadoriaPromocao.IDPromocao).Distinct()
        Dim Promocao = GetPromocao(pedido, IDPromocao)
        Dim EntriesPromocao = PromocoesCombos.Where(Function(e) e.Mercadoria.MercadoriaPromocao.IDPromocao = Promocao.IDPromocao).OrderBy(Function(i) i.Preco)
        DefinirTipoClubePromocao(EntriesPromocao, Promocao)
        Dim QuantidadeItensNaPromocao = EntriesPromocao.Sum(Function(e) e.Quantidade)
        ' Integer division counts complete kits only, e.g. 7 units with criterion 3 give 2 kits,
        ' and the limit check may lower that.
        Dim QuantidadeKCombos = Convert.ToInt64(QuantidadeItensNaPromocao) \ Promocao.QuantidadeCriterio
        QuantidadeKCombos = ChecarLimiteKitsPorPromocao(QuantidadeKCombos, Promocao)
        Dim QuantidadeCombosFinal = QuantidadeKCombos * Promocao.QuantidadeCriterio
        Dim ItensKits = DistribuirMercadoriasKits(EntriesPromocao, QuantidadeCombosFinal, Promocao)
        Dim PrecoTotalKits = ItensKits.Sum(Function(e) e.Quantidade * e.Item.PrecoBruto)
        Dim TotalPromocao = EntriesPromocao.Sum(Function(e) e.Quantidade * e.PrecoBruto)
        Dim TotalRestanteSemPromocao = TotalPromocao - PrecoTotalKits
        ' Each kit is charged PrecoFixo instead of its items' gross price, e.g. kits worth 130 at
        ' 2 × 50 plus 20 outside the kits gives 120 against a total of 150.
        Dim TotalComDesconto = TotalRestanteSemPromocao + (QuantidadeKCombos * Promocao.PrecoFixo)
        Dim ValorDesconto = TotalPromocao - TotalComDesconto
        Dim ValorDescontoPromocao = TotalPromocao - ValorDesconto
        ' With the figures above, 120 / 150 = 80%, so the percentage passed on is 20.
        Dim PercentualDescontoPromocao = Math.Abs(((ValorDescontoPromocao / TotalPromocao) * 100) - 100)
        TotalDescontoPromocao += DistribuirTotalizarDescontoItens(ItensKits, PercentualDescontoPromocao, ValorDesconto)
        SetTemPromocao(EntriesPromocao, Promocao)
      Next
      Return TotalDescontoPromocao
    End Function

  End Class

End Namespace
