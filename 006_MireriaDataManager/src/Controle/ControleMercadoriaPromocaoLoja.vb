Imports Mireria.DataManager.Modelo

Namespace Controle
Public Class ControleMercadoriaPromocaoLoja
    Inherits ControleBase(Of MercadoriaPromocaoLoja)

    Private Const NOME_TABELA As String = "A_CAIXA_MERCADORIAS_PROMOCAO_LOJAS"

    Public Sub New(ByVal stringConexao As String)
        MyBase.New(stringConexao, NOME_TABELA)
    End Sub

End Class
End Namespace
