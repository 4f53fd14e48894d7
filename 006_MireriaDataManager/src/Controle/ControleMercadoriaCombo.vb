Imports Mireria.DataManager.Modelo

Namespace Controle
Public Class ControleMercadoriaCombo
    Inherits ControleBase(Of MercadoriaCombo)

    Private Const NOME_TABELA As String = "A_CAIXA_MERCADORIAS_COMBOS"

    Public Sub New(ByVal stringConexao As String)
        MyBase.New(stringConexao, NOME_TABELA)
    End Sub

End Class
End Namespace
