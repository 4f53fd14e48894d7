' Binds the generic base controller to the A_CAIXA_RESTAURANTE_OBSERVACOES table for
' RestauranteObservacao records and adds no behavior.
Imports Mireria.DataManager.Modelo

Namespace Controle
Public Class ControleRestauranteObservacao
    Inherits ControleBase(Of RestauranteObservacao)

    Private Const NOME_TABELA As String = "A_CAIXA_RESTAURANTE_OBSERVACOES"

    Public Sub New(ByVal stringConexao As String)
        MyBase.New(stringConexao, NOME_TABELA)


    End Sub


End Class
End Namespace
