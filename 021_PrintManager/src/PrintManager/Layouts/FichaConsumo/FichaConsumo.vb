' Prints one consumption ticket on the bar printer for each whole unit of every item in an order.
' For each unit it builds a fresh Util_Impressoes with an optional reprint mark, a separator, the
' pre-sale or NFCe number with the current time, the product group, a voucher image and the item
' description. It then sends the lines to an Impressao of type Bar. After an item's units are
' printed, its print time is recorded on the order's item.
Imports Mireria.Configuracao
Imports Mireria.DataManager
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util

Namespace PrintManager.Layouts.FichaConsumo
    Public Class FichaConsumo

        Dim _pedido As Pedido
        Public Sub New(ByRef pedido As Pedido)
            _pedido = pedido
        End Sub

        Public Sub Imprimir()
            For Each item As PedidoItem In _pedido.Itens
                Dim quantidade As Decimal = item.Quantidade
                Dim contador As Decimal = 1
                ' The counter starts at 1 and rises by whole steps, so a quantity of 2.5 prints
                ' two tickets (3 > 2.5), and a quantity of zero or less prints none.
                Do While contador <= quantidade
                    Dim _Impressao As New Util.Util_Impressoes()
                    If item.Reimpresso Then
                        _Impressao.AdicionarLinha(_Impressao.AlinhaTexto("***Reimpressão***", Enums.TipoAlinhamento.CENTRALIZADO, _Impressao.GetQuantidadeDeColunas(10)), 10, Enums.TipoAlinhamento.PADRAO)
                    End If
                    ' The product is looked up for every ticket, inside the unit loop, because its
                    ' group heads each ticket.
                    Dim produto As Mercadoria = ControleFactory(Of Mercadoria).GetLocal().BuscarById(item.MercadoriaID)
                    ' A positive pre-sale number takes precedence over the NFCe number; IIf
                    ' evaluates both branches before choosing.
                    Dim numeroTitulo = IIf(_pedido.PreVendaNumero > 0, "Pré-venda", "NFCe")
                    Dim numeroCupom = IIf(_pedido.PreVendaNumero > 0, _pedido.PreVendaNumero, _pedido.NFCe_NRO)

                    _Impressao.AdicionarLinhaSeparador("|", 5, _Impressao.GetQuantidadeDeColunas(5))
                    _Impressao.AdicionarLinha(" ", 10, Enums.TipoAlinhamento.PADRAO)
                    _Impressao.AdicionarLinha(_Impressao.AlinhaTexto($"[{numeroTitulo}: {numeroCupom} | {DateTime.Now.ToString("dd/MM HH:mm")}]", Enums.TipoAlinhamento.CENTRALIZADO, _Impressao.GetQuantidadeDeColunas(10)), 10, Enums.TipoAlinhamento.PADRAO)
                    ' A group named "selecione" in any letter case is left off the ticket.
                    If Not produto.Grupo.Equals("selecione", StringComparison.OrdinalIgnoreCase) Then
                        _Impressao.AdicionarLinha(_Impressao.AlinhaTexto($"{produto.Grupo}", Enums.TipoAlinhamento.CENTRALIZADO, _Impressao.GetQuantidadeDeColunas(10)), 10, Enums.TipoAlinhamento.PADRAO)
                    End If
                    _Impressao.AdicionarImagem(IIf(MireriaConfig.NFCe_Imprimir_Bobina_58mm, My.Resources.ValeUm58mm, My.Resources.ValeUm80mm), 20)
                    _Impressao.AdicionarLinha($"{item.DescricaoItem.ToUpper}", 18, _Impressao.GetQuantidadeDeColunas(18), Enums.TipoAlinhamento.CENTRALIZADO, True)
                    _Impressao.AdicionarLinha(" ", 10, Enums.TipoAlinhamento.PADRAO)
                    Dim impressaoBar As New Impressao(Mireria.Configuracao.Enuns.TipoImpressao.Bar)
                    impressaoBar.Imprimir(_Impressao.ListaCorpo, Nothing, False, 54)
                    contador += 1
                Loop
                ' The time is set even when the quantity printed no tickets, and it is written on
                ' the item object reached through the order passed in.
                item.DataHoraImpressao = DateTime.Now
            Next
        End Sub

    End Class
End Namespace
