Imports Mireria.DataManager.Modelo

Namespace Controle
Public Class ControleOrcamentoItemProfissional
    Inherits ControleBase(Of OrcamentoItemProfissional)

    Private Const NOME_TABELA As String = "A_CAIXA_ORCAMENTO_ITEM_PROFISSIONAL"

    Public Sub New(ByVal stringConexao As String)
        MyBase.New(stringConexao, NOME_TABELA)
    End Sub

End Class
End Namespace
