''' <summary>
''' Binds the generic base controller to the A_CAIXA_VENDA_ULTIMO_PRE_VENDA_NUMERO table for
''' PedidoUltimoPreVendaNumero records.
''' </summary>
Public Class ControlePedidoUltimoPrevendaNumero
    Inherits Controle.ControleBase(Of PedidoUltimoPreVendaNumero)

    Private Const NOME_TABELA As String = "A_CAIXA_VENDA_ULTIMO_PRE_VENDA_NUMERO"

    Public Sub New(ByVal stringConexao As String)
        MyBase.New(stringConexao, NOME_TABELA)


    End Sub


End Class
