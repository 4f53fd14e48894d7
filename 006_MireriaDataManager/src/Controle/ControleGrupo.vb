Imports Mireria.DataManager.Modelo

Namespace Controle
Public Class ControleGrupo
    Inherits ControleBase(Of Grupo)

    Private Const NOME_TABELA As String = "A_CAIXA_GRUPOS"

    Public Sub New(ByVal stringConexao As String)
        MyBase.New(stringConexao, NOME_TABELA)
    End Sub

End Class
End Namespace
