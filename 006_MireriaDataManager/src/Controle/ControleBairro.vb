Imports Mireria.DataManager.Modelo

Namespace Controle
Public Class ControleBairro
    Inherits ControleBase(Of Bairro)

    Private Const NOME_TABELA As String = "A_CAIXA_BAIRROS"

    Public Sub New(ByVal stringConexao As String)
        MyBase.New(stringConexao, NOME_TABELA)
    End Sub

End Class
End Namespace
