Imports Mireria.DataManager.Modelo

Namespace Controle
Public Class ControleIntegrarLojasMFePOS
    Inherits ControleBase(Of IntegrarLojasMFePOS)

    Private Const NOME_TABELA As String = "A_CAIXA_INTEGRAR_LOJAS_MFE_POS"

    Public Sub New(ByVal stringConexao As String)
        MyBase.New(stringConexao, NOME_TABELA)
    End Sub

End Class
End Namespace
