Imports Mireria.DataManager.Modelo

Namespace Controle
Public Class ControleMesa
    Inherits ControleBase(Of Mesa)

    Private Const NOME_TABELA As String = "mesa"

    Public Sub New(ByVal stringConexao As String)
        MyBase.New(stringConexao, NOME_TABELA)
    End Sub

End Class
End Namespace
