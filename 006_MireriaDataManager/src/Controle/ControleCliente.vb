Imports Mireria.DataManager.Modelo

Namespace Controle
Public Class ControleCliente
    Inherits ControleBase(Of Cliente)

    Private Const NOME_TABELA As String = "A_CAIXA_CLIENTE"

    Public Sub New(ByVal stringConexao As String)
        MyBase.New(stringConexao, NOME_TABELA)
    End Sub

    ''' <summary>
    ''' The rows of the query strSQL (its columns named as the model's), as models.
    ''' </summary>
    Public Function BuscarByQuery(ByVal strSQL As String) As List(Of Cliente)
        Return Mapear(GetDriver.GetDataTable(strSQL))
    End Function

End Class
End Namespace
