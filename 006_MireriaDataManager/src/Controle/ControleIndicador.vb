Imports Mireria.DataManager.Modelo

Namespace Controle
Public Class ControleIndicador
    Inherits ControleBase(Of Indicador)

    Private Const NOME_TABELA As String = "A_CAIXA_INDICADORES"

    Public Sub New(ByVal stringConexao As String)
        MyBase.New(stringConexao, NOME_TABELA)
    End Sub

End Class
End Namespace
