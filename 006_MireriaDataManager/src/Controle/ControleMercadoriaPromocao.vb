Imports Mireria.DataManager.Modelo

Namespace Controle
Public Class ControleMercadoriaPromocao
    Inherits ControleBase(Of MercadoriaPromocao)

    Private Const NOME_TABELA As String = "A_CAIXA_MERCADORIAS_PROMOCAO"

    Public Sub New(ByVal stringConexao As String)
        MyBase.New(stringConexao, NOME_TABELA)
    End Sub

End Class
End Namespace
