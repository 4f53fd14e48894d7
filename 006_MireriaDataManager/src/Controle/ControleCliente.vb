Imports Mireria.DataManager.Modelo

Namespace Controle
Public Class ControleCliente
    Inherits ControleBase(Of Cliente)

    Private Const NOME_TABELA As String = "A_CAIXA_CLIENTE"

    Public Sub New(ByVal stringConexao As String)
        MyBase.New(stringConexao, NOME_TABELA)
    End Sub

End Class
End Namespace
