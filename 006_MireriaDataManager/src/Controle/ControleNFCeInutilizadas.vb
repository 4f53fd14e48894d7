Imports Mireria.DataManager.Modelo

Namespace Controle
Public Class ControleNFCeInutilizadas
    Inherits ControleBase(Of NFCeInutilizadas)

    Private Const NOME_TABELA As String = "A_CAIXA_NFCE_INUTILIZADAS"

    Public Sub New(ByVal stringConexao As String)
        MyBase.New(stringConexao, NOME_TABELA)
    End Sub

End Class
End Namespace
