Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util

Namespace Dados.Persistencia

    ''' <summary>
    ''' The receivables (ContasReceber) of card payments taken apart from a sale, as a table's advance
    ''' paid by card: one row per installment, due month after month.
    ''' </summary>
    Public NotInheritable Class ContasReceberTasks

        Public Shared Sub SalvarDoAdiantamento(pagamentos As List(Of Pagamento), pedido As Pedido)
            Dim controle = ControleFactory(Of ContasReceber).GetLocal
            For Each pagamento In pagamentos
                Dim parcelas = Math.Max(1, pagamento.NumeroParcelas)
                For parcela = 1 To parcelas
                    controle.Inserir(New ContasReceber With {.PedidoID = If(pedido Is Nothing, 0, pedido.ID), .DataVenda = pagamento.DataVenda,
                        .Vencimento = pagamento.DataVenda.AddMonths(parcela), .Parcela = $"{parcela}/{parcelas}", .FormaPagamento = pagamento.Descricao,
                        .Bandeira = pagamento.NomeCartao, .ValorParcela = pagamento.ValorPago / parcelas})
                Next
            Next
        End Sub

    End Class

End Namespace
