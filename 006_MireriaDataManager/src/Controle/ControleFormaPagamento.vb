Imports Mireria.DataManager.Modelo

Namespace Controle
Public Class ControleFormaPagamento
    Inherits ControleBase(Of FormaPagamento)

    Private Const NOME_TABELA As String = "A_CAIXA_FORMAS_PAGAMENTO"

    Public Sub New(ByVal stringConexao As String)
        MyBase.New(stringConexao, NOME_TABELA)
    End Sub

End Class
End Namespace
