Imports Mireria.DataManager.Modelo

Namespace Controle
Public Class ControlePostoAbastecimento
    Inherits ControleBase(Of PostoAbastecimento)

    Private Const NOME_TABELA As String = "A_CAIXA_POSTO_ABASTECIMENTOS"

    Public Sub New(ByVal stringConexao As String)
        MyBase.New(stringConexao, NOME_TABELA)
    End Sub

End Class
End Namespace
