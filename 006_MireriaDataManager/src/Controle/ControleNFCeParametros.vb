Imports Mireria.DataManager.Modelo

Namespace Controle
Public Class ControleNFCeParametros
    Inherits ControleBase(Of NFCeParametros)

    Private Const NOME_TABELA As String = "A_CAIXA_NFCE_PARAMETROS"

    Public Sub New(ByVal stringConexao As String)
        MyBase.New(stringConexao, NOME_TABELA)
    End Sub

End Class
End Namespace
