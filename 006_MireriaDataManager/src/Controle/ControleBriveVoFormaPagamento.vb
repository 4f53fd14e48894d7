Imports Mireria.DataManager.Modelo

Namespace Controle
Public Class ControleBriveVoFormaPagamento
    Inherits ControleBase(Of BriveVoFormaPagamento)

    Private Const NOME_TABELA As String = "A_CAIXA_BRIVEVO_FORMAS_PAGAMENTO"

    Public Sub New(ByVal stringConexao As String)
        MyBase.New(stringConexao, NOME_TABELA)
    End Sub

End Class
End Namespace
