Imports Mireria.DataManager.Modelo

Namespace Controle
Public Class ControleDadosCupom
    Inherits ControleBase(Of DadosCupom)

    Private Const NOME_TABELA As String = "A_CAIXA_DADOS_CUPOM"

    Public Sub New(ByVal stringConexao As String)
        MyBase.New(stringConexao, NOME_TABELA)
    End Sub

End Class
End Namespace
