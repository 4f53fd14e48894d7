Imports Mireria.DataManager.Modelo

Namespace Controle
Public Class ControleMesaMercadoria
    Inherits ControleBase(Of MesaMercadoria)

    Private Const NOME_TABELA As String = "mesamercadoria"

    Public Sub New(ByVal stringConexao As String)
        MyBase.New(stringConexao, NOME_TABELA)
    End Sub

End Class
End Namespace
