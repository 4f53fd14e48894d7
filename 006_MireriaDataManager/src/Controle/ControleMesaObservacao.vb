Imports Mireria.DataManager.Modelo

Namespace Controle
Public Class ControleMesaObservacao
    Inherits ControleBase(Of MesaObservacao)

    Private Const NOME_TABELA As String = "mesaobservacao"

    Public Sub New(ByVal stringConexao As String)
        MyBase.New(stringConexao, NOME_TABELA)
    End Sub

End Class
End Namespace
