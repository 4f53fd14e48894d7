Imports Mireria.DataManager.Modelo

Namespace Controle
Public Class ControleMercadoriaConversaoPromocao
    Inherits ControleBase(Of MercadoriaConversaoPromocao)

    Private Const NOME_TABELA As String = "A_CAIXA_MERCADORIAS"

    Public Sub New(ByVal stringConexao As String)
        MyBase.New(stringConexao, NOME_TABELA)
    End Sub

End Class
End Namespace
