Imports Mireria.DataManager.Modelo

Namespace Controle
Public Class ControleCaixaRegistro
    Inherits ControleBase(Of CaixaRegistro)

    Private Const NOME_TABELA As String = "A_CAIXA_REGISTRO"

    Public Sub New(ByVal stringConexao As String)
        MyBase.New(stringConexao, NOME_TABELA)
    End Sub

End Class
End Namespace
