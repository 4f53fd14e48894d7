Imports Mireria.DataManager.Modelo

Namespace Controle
Public Class ControleGrupoAdicional
    Inherits ControleBase(Of GrupoAdicional)

    Private Const NOME_TABELA As String = "A_CAIXA_GRUPOS_ADICIONAIS"

    Public Sub New(ByVal stringConexao As String)
        MyBase.New(stringConexao, NOME_TABELA)
    End Sub

End Class
End Namespace
