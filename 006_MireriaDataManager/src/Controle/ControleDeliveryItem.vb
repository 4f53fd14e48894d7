Imports Mireria.DataManager.Modelo

Namespace Controle
Public Class ControleDeliveryItem
    Inherits ControleBase(Of DeliveryItem)

    Private Const NOME_TABELA As String = "A_CAIXA_DELIVERY_ITENS"

    Public Sub New(ByVal stringConexao As String)
        MyBase.New(stringConexao, NOME_TABELA)
    End Sub

End Class
End Namespace
