Imports Mireria.DataManager.Modelo

Namespace Controle
Public Class ControlePedidoPagamento
    Inherits ControleBase(Of Pagamento)

    Private Const NOME_TABELA As String = "A_CAIXA_VENDA_PAGAMENTO"

    Public Sub New(ByVal stringConexao As String)
        MyBase.New(stringConexao, NOME_TABELA)
    End Sub

End Class
End Namespace
