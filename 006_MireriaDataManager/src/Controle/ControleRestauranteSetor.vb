Imports Mireria.DataManager.Modelo

Namespace Controle
Public Class ControleRestauranteSetor
    Inherits ControleBase(Of RestauranteSetor)

    Private Const NOME_TABELA As String = "A_CAIXA_RESTAURANTE_SETORES"

    Public Sub New(ByVal stringConexao As String)
        MyBase.New(stringConexao, NOME_TABELA)
    End Sub

End Class
End Namespace
