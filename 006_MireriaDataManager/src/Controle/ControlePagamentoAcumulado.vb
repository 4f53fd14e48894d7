Imports Mireria.DataManager.Modelo

Namespace Controle
Public Class ControlePagamentoAcumulado
    Inherits ControleBase(Of PagamentoAcumulado)

    Private Const NOME_TABELA As String = "A_CAIXA_PAGAMENTO_ACUMULADO"

    Public Sub New(ByVal stringConexao As String)
        MyBase.New(stringConexao, NOME_TABELA)
    End Sub

End Class
End Namespace
