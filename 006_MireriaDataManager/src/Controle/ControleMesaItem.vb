Imports Mireria.DataManager.Modelo

Namespace Controle
Public Class ControleMesaItem
    Inherits ControleBase(Of MesaItem)

    Private Const NOME_TABELA As String = "mesaitem"

    Public Sub New(ByVal stringConexao As String)
        MyBase.New(stringConexao, NOME_TABELA)
    End Sub

    ''' <summary>
    ''' The rows of the query strSQL (its columns named as the model's), as models.
    ''' </summary>
    Public Function BuscarByQuery(ByVal strSQL As String) As List(Of MesaItem)
        Return Mapear(GetDriver.GetDataTable(strSQL))
    End Function

End Class
End Namespace
