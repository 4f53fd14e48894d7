Imports Mireria.DataManager.Modelo

Namespace Controle
Public Class ControleNFeCidade
    Inherits ControleBase(Of NFeCidade)

    Private Const NOME_TABELA As String = "A_CAIXA_NFE_CIDADES"

    Public Sub New(ByVal stringConexao As String)
        MyBase.New(stringConexao, NOME_TABELA)
    End Sub

End Class
End Namespace
