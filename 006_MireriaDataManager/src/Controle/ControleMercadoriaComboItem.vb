Imports Mireria.DataManager.Modelo

Namespace Controle
Public Class ControleMercadoriaComboItem
    Inherits ControleBase(Of MercadoriaComboItem)

    Private Const NOME_TABELA As String = "A_CAIXA_MERCADORIAS_COMBOS_ITENS"

    Public Sub New(ByVal stringConexao As String)
        MyBase.New(stringConexao, NOME_TABELA)
    End Sub

End Class
End Namespace
