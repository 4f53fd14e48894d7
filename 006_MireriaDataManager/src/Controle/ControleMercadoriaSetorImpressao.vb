Imports Mireria.DataManager.Modelo

Namespace Controle
Public Class ControleMercadoriaSetorImpressao
    Inherits ControleBase(Of MercadoriaSetorImpressao)

    Private Const NOME_TABELA As String = "A_CAIXA_MERCADORIAS_SETOR_IMPRESSAO"

    Public Sub New(ByVal stringConexao As String)
        MyBase.New(stringConexao, NOME_TABELA)
    End Sub

End Class
End Namespace
