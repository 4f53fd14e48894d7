Imports Mireria.DataManager.Modelo

Namespace Controle
Public Class ControleCartaoAdministradora
    Inherits ControleBase(Of CartaoAdministradora)

    Private Const NOME_TABELA As String = "A_CAIXA_CARTAO_ADMINISTRADORAS"

    Public Sub New(ByVal stringConexao As String)
        MyBase.New(stringConexao, NOME_TABELA)
    End Sub

End Class
End Namespace
