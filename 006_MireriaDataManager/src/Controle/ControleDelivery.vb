Imports Mireria.DataManager.Modelo

Namespace Controle
Public Class ControleDelivery
    Inherits ControleBase(Of Delivery)

    Private Const NOME_TABELA As String = "A_CAIXA_DELIVERY"

    Public Sub New(ByVal stringConexao As String)
        MyBase.New(stringConexao, NOME_TABELA)
    End Sub

End Class
End Namespace
