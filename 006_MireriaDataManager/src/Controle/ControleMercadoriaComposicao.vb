Imports Mireria.DataManager.Modelo

Namespace Controle
Public Class ControleMercadoriaComposicao
    Inherits ControleBase(Of MercadoriaComposicao)

    Private Const NOME_TABELA As String = "A_CAIXA_MERCADORIAS_COMPOSICAO"

    Public Sub New(ByVal stringConexao As String)
        MyBase.New(stringConexao, NOME_TABELA)
    End Sub

End Class
End Namespace
