Imports Mireria.DataManager.Modelo

Namespace Controle
Public Class ControleConfiguracaoGeral
    Inherits ControleBase(Of ConfiguracaoGeral)

    Private Const NOME_TABELA As String = "A_CAIXA_CONFIGURACAO_GERAL"

    Public Sub New(ByVal stringConexao As String)
        MyBase.New(stringConexao, NOME_TABELA)
    End Sub

End Class
End Namespace
