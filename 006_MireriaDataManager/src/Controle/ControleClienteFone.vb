Imports Mireria.DataManager.Modelo

Namespace Controle
Public Class ControleClienteFone
    Inherits ControleBase(Of ClienteFone)

    Private Const NOME_TABELA As String = "A_CAIXA_CLIENTE_FONES"

    Public Sub New(ByVal stringConexao As String)
        MyBase.New(stringConexao, NOME_TABELA)
    End Sub

End Class
End Namespace
