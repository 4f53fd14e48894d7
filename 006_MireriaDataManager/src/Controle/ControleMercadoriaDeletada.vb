Imports Mireria.DataManager.Modelo

Namespace Controle
Public Class ControleMercadoriaDeletada
    Inherits ControleBase(Of MercadoriaDeletada)

    Private Const NOME_TABELA As String = "A_CAIXA_MERCADORIAS_DELETADAS"

    Public Sub New(ByVal stringConexao As String)
        MyBase.New(stringConexao, NOME_TABELA)
    End Sub

End Class
End Namespace
