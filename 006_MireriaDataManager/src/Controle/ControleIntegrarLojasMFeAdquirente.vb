Imports Mireria.DataManager.Modelo

Namespace Controle
Public Class ControleIntegrarLojasMFeAdquirente
    Inherits ControleBase(Of IntegrarLojasMFeAdquirente)

    Private Const NOME_TABELA As String = "A_CAIXA_INTEGRAR_LOJAS_MFE_ADQUIRENTE"

    Public Sub New(ByVal stringConexao As String)
        MyBase.New(stringConexao, NOME_TABELA)
    End Sub

End Class
End Namespace
