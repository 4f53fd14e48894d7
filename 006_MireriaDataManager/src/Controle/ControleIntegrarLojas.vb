Imports Mireria.DataManager.Modelo

Namespace Controle
Public Class ControleIntegrarLojas
    Inherits ControleBase(Of IntegrarLojas)

    Private Const NOME_TABELA As String = "A_CAIXA_INTEGRAR_LOJAS"

    Public Sub New(ByVal stringConexao As String)
        MyBase.New(stringConexao, NOME_TABELA)
    End Sub

End Class
End Namespace
