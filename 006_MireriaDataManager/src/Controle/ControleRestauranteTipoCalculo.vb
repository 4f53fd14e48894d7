Imports Mireria.DataManager.Modelo

Namespace Controle
Public Class ControleRestauranteTipoCalculo
    Inherits ControleBase(Of RestauranteTipoCalculo)

    Private Const NOME_TABELA As String = "A_CAIXA_RESTAURANTE_TIPO_CALCULO"

    Public Sub New(ByVal stringConexao As String)
        MyBase.New(stringConexao, NOME_TABELA)
    End Sub

End Class
End Namespace
