Imports Mireria.DataManager.Modelo

Namespace Controle
Public Class ControleCaixaRegistroDigitacao
    Inherits ControleBase(Of CaixaRegistroDigitacao)

    Private Const NOME_TABELA As String = "A_CAIXA_REGISTRO_DIGITACAO"

    Public Sub New(ByVal stringConexao As String)
        MyBase.New(stringConexao, NOME_TABELA)
    End Sub

End Class
End Namespace
