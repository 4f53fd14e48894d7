Imports Mireria.DataManager.Modelo

Namespace Controle
Public Class ControleClienteDeletado
    Inherits ControleBase(Of ClienteDeletado)

    Private Const NOME_TABELA As String = "A_CAIXA_CLIENTE_DELETADO"

    Public Sub New(ByVal stringConexao As String)
        MyBase.New(stringConexao, NOME_TABELA)
    End Sub

End Class
End Namespace
