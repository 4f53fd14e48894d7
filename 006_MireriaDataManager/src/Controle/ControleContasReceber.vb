Imports Mireria.DataManager.Modelo

Namespace Controle
Public Class ControleContasReceber
    Inherits ControleBase(Of ContasReceber)

    Private Const NOME_TABELA As String = "A_CAIXA_CONTAS_RECEBER"

    Public Sub New(ByVal stringConexao As String)
        MyBase.New(stringConexao, NOME_TABELA)
    End Sub

End Class
End Namespace
