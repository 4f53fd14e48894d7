Imports Mireria.DataManager.Modelo

Namespace Controle
Public Class ControleMercadoria
    Inherits ControleBase(Of Mercadoria)

    Private Const NOME_TABELA As String = "A_CAIXA_MERCADORIAS"

    Public Sub New(ByVal stringConexao As String)
        MyBase.New(stringConexao, NOME_TABELA)
    End Sub

    ''' <summary>
    ''' Rows of the query strSQL; with no query, the whole product table (what the autocomplete loads).
    ''' </summary>
    Public Function BuscarByQuery(ByVal strSQL As String) As DataTable
        If String.IsNullOrEmpty(strSQL) Then Return BuscarByWhereDataTable(String.Empty)
        Return GetDriver.GetDataTable(strSQL)
    End Function

End Class
End Namespace
