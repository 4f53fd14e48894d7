Imports Mireria.Configuracao
Imports Mireria.Configuracao.Enuns
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util

Namespace Servicos
Partial Public Class SalvarVendaTask

    ''' <summary>
    ''' Saves the sale with its items in the database local names: the row with the same Chave is
    ''' updated (its items replaced), else the sale is inserted and takes that database's ID. A
    ''' sale already sent through the API (enviadoPelaApi) is on the server already. Its payments go
    ''' with it, replacing those of the row updated.
    ''' </summary>
    Public Sub SalvarVendaBancoDados(pedido As Pedido, local As TipoLocal, enviadoPelaApi As Boolean)
        If enviadoPelaApi Then Return
        Finalizando = True
        Try
            Dim conexao = StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, local)
            Dim controle As New ControlePedido(conexao) With {.Servidor = MireriaConfig.ServidorTipo, .Local = local}
            Dim controleItens As New ControlePedidoItem(conexao) With {.Servidor = MireriaConfig.ServidorTipo, .Local = local}
            Dim controlePagamentos As New ControlePedidoPagamento(conexao) With {.Servidor = MireriaConfig.ServidorTipo, .Local = local}
            Dim controleReceber As New ControleContasReceber(conexao) With {.Servidor = MireriaConfig.ServidorTipo, .Local = local}

            Dim existente As Pedido = Nothing
            If Not String.IsNullOrEmpty(pedido.Chave) Then
                existente = controle.BuscarAlternativo("Chave = @chave", New Dictionary(Of String, Object) From {{"@chave", pedido.Chave}}).FirstOrDefault()
            End If
            If existente IsNot Nothing Then
                pedido.ID = existente.ID
                controle.Atualizar(pedido)
                For Each antigo In controleItens.BuscarAlternativo("PedidoID = @pedido", New Dictionary(Of String, Object) From {{"@pedido", pedido.ID}})
                    controleItens.Deletar(String.Format("ID={0}", antigo.ID))
                Next
                For Each antigo In controlePagamentos.BuscarAlternativo("PedidoID = @pedido", New Dictionary(Of String, Object) From {{"@pedido", pedido.ID}})
                    controlePagamentos.Deletar(String.Format("ID={0}", antigo.ID))
                Next
            Else
                pedido.ID = controle.Inserir(pedido)
            End If

            For Each item In pedido.Itens
                item.PedidoID = pedido.ID
                item.ID = controleItens.Inserir(item)
            Next
            If pedido.Pagamentos IsNot Nothing Then
                For Each pagamento In pedido.Pagamentos
                    pagamento.PedidoID = pedido.ID
                    pagamento.ID = controlePagamentos.Inserir(pagamento)
                    ' A cheque payment's cheques are the sale's receivables (004 sends them as its payments).
                    For Each cheque In If(pagamento.Cheques, New List(Of Cheque))
                        controleReceber.Inserir(New ContasReceber With {.PedidoID = pedido.ID, .DataVenda = pedido.DataVenda, .Vencimento = cheque.Vencimento, .FormaPagamento = pagamento.Descricao, .ValorParcela = CDec(cheque.Valor),
                            .ChequeBanco = cheque.NumeroBanco, .ChequeAgencia = cheque.NumeroAgencia, .ChequeConta = cheque.NumeroConta, .ChequeNumero = cheque.NumeroCheque, .ChequeEmitente = cheque.Emitente})
                    Next
                Next
            End If
        Finally
            Finalizando = False
        End Try
    End Sub

End Class
End Namespace
