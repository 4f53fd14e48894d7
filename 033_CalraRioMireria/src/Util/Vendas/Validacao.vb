' Blocks sales whose items are all services when NFC-e is enabled, warning the user and returning
' False. The list and table overloads build a Pedido from their input and delegate to the order
' check.
Imports Mireria.Configuracao
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util

Namespace Util.Vendas
Public Class Validacao

    Public Shared Function ValidarServicoNoPedido(pedido As Pedido, Optional campoAlias As String = "Pedido") As Boolean
        ' An order with no item list passes without any count or message.
        If pedido.Itens Is Nothing Then Return True
        ' Cancelled products are left out but cancelled services are counted, so an order whose
        ' only products are cancelled still fails.
        Dim produtosCount = pedido.Itens.Where(Function(p) Not p.Mercadoria.IsServico And Not p.Cancelado).Count
        Dim servicosCount = pedido.Itens.Where(Function(p) p.Mercadoria.IsServico).Count

        If MireriaConfig.NFCe_Ativado Then
            If produtosCount = 0D AndAlso servicosCount > 0D Then
                ' The campoAlias text names the sale in the warning, so callers can say what is
                ' being checked.
                MessageBox.Show(String.Format("O {0} possui apenas itens de serviço e nenhum produto, desse modo ocorrerá rejeição ao enviar a NFC-e para a SEFAZ.", campoAlias), "Aviso",
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
        End If

        Return True
    End Function

    Public Shared Function ValidarServicoNoPedido(listaItens As List(Of PedidoItem)) As Boolean
        Dim pedido As New Pedido With {.Itens = listaItens}
        Return ValidarServicoNoPedido(pedido)
    End Function

    Public Shared Function ValidarServicoNaMesa(mesa As Mesa) As Boolean
        Dim pedido = Conversao.MesaToPedido(mesa, Sessao.EmpresaLogada, Nothing, True, True, 0)
        Return ValidarServicoNoPedido(pedido)
    End Function

End Class
End Namespace
