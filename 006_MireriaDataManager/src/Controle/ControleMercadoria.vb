Imports Mireria.DataManager.Modelo

Namespace Controle
Public Class ControleMercadoria
    Inherits ControleBase(Of Mercadoria)

    Private Const NOME_TABELA As String = "A_CAIXA_MERCADORIAS"

    Public Sub New(ByVal stringConexao As String)
        MyBase.New(stringConexao, NOME_TABELA)
    End Sub

End Class
End Namespace
