Imports Mireria.DataManager.Modelo

Namespace Controle
Public Class ControleBriveVoTipoPagamento
    Inherits ControleBase(Of BriveVoTipoPagamento)

    Private Const NOME_TABELA As String = "A_CAIXA_BRIVEVO_TIPOS_PAGAMENTO"

    Public Sub New(ByVal stringConexao As String)
        MyBase.New(stringConexao, NOME_TABELA)
    End Sub

End Class
End Namespace
