Imports Mireria.DataManager.Modelo

Namespace Controle
Public Class ControleRestauranteGrupoFamilia
    Inherits ControleBase(Of RestauranteGrupoFamilia)

    Private Const NOME_TABELA As String = "A_CAIXA_RESTAURANTE_GRUPO_FAMILIA"

    Public Sub New(ByVal stringConexao As String)
        MyBase.New(stringConexao, NOME_TABELA)
    End Sub

End Class
End Namespace
