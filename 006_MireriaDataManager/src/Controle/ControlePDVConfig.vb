Imports Mireria.DataManager.Modelo

Namespace Controle
Public Class ControlePDVConfig
    Inherits ControleBase(Of PDVConfig)

    Private Const NOME_TABELA As String = "A_CAIXA_PDV_CONFIG"

    Public Sub New(ByVal stringConexao As String)
        MyBase.New(stringConexao, NOME_TABELA)
    End Sub

End Class
End Namespace
