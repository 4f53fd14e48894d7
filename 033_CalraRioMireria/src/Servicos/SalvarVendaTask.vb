Namespace Servicos
''' <summary>
''' The one task that saves sales to the database. Finalizando is True while a sale is being
''' saved; the program's shutdown (My.MyApplication) waits until it turns False.
''' </summary>
Public Class SalvarVendaTask

    Private Shared mInstancia As SalvarVendaTask

    Public Shared Function GetInstance() As SalvarVendaTask
        If mInstancia Is Nothing Then mInstancia = New SalvarVendaTask()
        Return mInstancia
    End Function

    Public Property Finalizando As Boolean

    ''' <summary>
    ''' Saves a closed sale in the database local names: the sale (updated when it has an ID, as a
    ''' pre-sale reopened), then its items and payments under its ID, and takes its items off the
    ''' stock. enviadoApi: the sale already went to the back office's API (BriveVo server), so
    ''' only the stock is taken off.
    ''' </summary>
    Public Sub SalvarVendaBancoDados(venda As Global.Mireria.DataManager.Modelo.Pedido, local As Global.Mireria.Configuracao.Enuns.TipoLocal, enviadoApi As Boolean)
        Finalizando = True
        Try
            If Not enviadoApi Then
                Dim conexao = Global.Mireria.DataManager.Util.StringConexaoFactory.GetStringConexao(Global.Mireria.Configuracao.MireriaConfig.ServidorTipo, local)
                Dim servidor = Global.Mireria.Configuracao.MireriaConfig.ServidorTipo
                Dim pedidos As New Global.Mireria.DataManager.Controle.ControlePedido(conexao) With {.Servidor = servidor, .Local = local}
                If venda.ID > 0 AndAlso pedidos.BuscarById(venda.ID) IsNot Nothing Then
                    pedidos.Atualizar(venda)
                Else
                    venda.ID = pedidos.Inserir(venda)
                End If
                Dim itens As New Global.Mireria.DataManager.Controle.ControlePedidoItem(conexao) With {.Servidor = servidor, .Local = local}
                For Each item In venda.Itens
                    item.PedidoID = venda.ID
                    item.ID = itens.Inserir(item)
                Next
                Dim pagamentos As New Global.Mireria.DataManager.Controle.ControlePedidoPagamento(conexao) With {.Servidor = servidor, .Local = local}
                For Each pagamento In venda.Pagamentos
                    pagamento.PedidoID = venda.ID
                    pagamento.ID = pagamentos.Inserir(pagamento)
                Next
            End If
            BaixarEstoque(local, venda.Itens)
        Finally
            Finalizando = False
        End Try
    End Sub

End Class
End Namespace
