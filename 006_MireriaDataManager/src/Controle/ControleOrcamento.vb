Imports Mireria.DataManager.Modelo

Namespace Controle
Public Class ControleOrcamento
    Inherits ControleBase(Of Orcamento)

    Private Const NOME_TABELA As String = "A_CAIXA_ORCAMENTO"

    Public Sub New(ByVal stringConexao As String)
        MyBase.New(stringConexao, NOME_TABELA)
    End Sub

End Class
End Namespace
