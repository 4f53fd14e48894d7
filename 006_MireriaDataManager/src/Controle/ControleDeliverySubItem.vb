Imports Mireria.DataManager.Modelo

Namespace Controle
Public Class ControleDeliverySubItem
    Inherits ControleBase(Of DeliverySubItem)

    Private Const NOME_TABELA As String = "A_CAIXA_DELIVERY_SUBITENS"

    Public Sub New(ByVal stringConexao As String)
        MyBase.New(stringConexao, NOME_TABELA)
    End Sub

End Class
End Namespace
