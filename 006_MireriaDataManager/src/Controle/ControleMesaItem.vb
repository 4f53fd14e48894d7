Imports Mireria.DataManager.Modelo

Namespace Controle
Public Class ControleMesaItem
    Inherits ControleBase(Of MesaItem)

    Private Const NOME_TABELA As String = "mesaitem"

    Public Sub New(ByVal stringConexao As String)
        MyBase.New(stringConexao, NOME_TABELA)
    End Sub

End Class
End Namespace
