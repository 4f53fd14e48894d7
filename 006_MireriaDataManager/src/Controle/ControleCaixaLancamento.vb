Imports Mireria.DataManager.Modelo

Namespace Controle
Public Class ControleCaixaLancamento
    Inherits ControleBase(Of CaixaLancamento)

    Private Const NOME_TABELA As String = "A_CAIXA_LANCAMENTOS"

    Public Sub New(ByVal stringConexao As String)
        MyBase.New(stringConexao, NOME_TABELA)
    End Sub

End Class
End Namespace
