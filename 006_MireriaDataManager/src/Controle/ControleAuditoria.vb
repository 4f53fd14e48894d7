Imports Mireria.DataManager.Modelo

Namespace Controle
Public Class ControleAuditoria
    Inherits ControleBase(Of Auditoria)

    Private Const NOME_TABELA As String = "A_CAIXA_AUDITORIA"

    Public Sub New(ByVal stringConexao As String)
        MyBase.New(stringConexao, NOME_TABELA)
    End Sub

End Class
End Namespace
