Imports Mireria.DataManager.Modelo

Namespace Controle
Public Class ControleClientePreco
    Inherits ControleBase(Of ClientePreco)

    Private Const NOME_TABELA As String = "A_CAIXA_CLIENTE_PRECO"

    Public Sub New(ByVal stringConexao As String)
        MyBase.New(stringConexao, NOME_TABELA)
    End Sub

End Class
End Namespace
