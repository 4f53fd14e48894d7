Imports Mireria.DataManager.Modelo

Namespace Controle
Public Class ControleGerenciadorImpressao
    Inherits ControleBase(Of GerenciadorImpressao)

    Private Const NOME_TABELA As String = "gerenciadorimpressao"

    Public Sub New(ByVal stringConexao As String)
        MyBase.New(stringConexao, NOME_TABELA)
    End Sub

End Class
End Namespace
