Imports Mireria.DataManager.Modelo

Namespace Controle
Public Class ControleDeliveryPagamento
    Inherits ControleBase(Of DeliveryPagamento)

    Private Const NOME_TABELA As String = "A_CAIXA_DELIVERY_PAGAMENTOS"

    Public Sub New(ByVal stringConexao As String)
        MyBase.New(stringConexao, NOME_TABELA)
    End Sub

End Class
End Namespace
