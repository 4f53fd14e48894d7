Imports Mireria.DataManager.Modelo

Namespace Controle
Public Class ControleMercadoriaLoja
    Inherits ControleBase(Of MercadoriaLoja)

    Private Const NOME_TABELA As String = "A_CAIXA_MERCADORIAS_LOJAS"

    Public Sub New(ByVal stringConexao As String)
        MyBase.New(stringConexao, NOME_TABELA)
    End Sub

End Class
End Namespace
