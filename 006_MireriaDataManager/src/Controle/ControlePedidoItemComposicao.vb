Imports Mireria.DataManager.Modelo

Namespace Controle
Public Class ControlePedidoItemComposicao
    Inherits ControleBase(Of PedidoItemComposicao)

    Private Const NOME_TABELA As String = "A_CAIXA_VENDA_ITEM_COMPOSICAO"

    Public Sub New(ByVal stringConexao As String)
        MyBase.New(stringConexao, NOME_TABELA)
    End Sub

End Class
End Namespace
