' Reads VendedorViewLogin records from the [cadastro de vendedores] table, whose brackets let the
' name hold spaces, and replaces the base BuscarByField with a query built here.
Imports Mireria.DataManager.Modelo
Imports System.Text

Namespace Controle
<IgnorarControleCache>
Public Class ControleVendedorViewLogin
    Inherits ControleBase(Of VendedorViewLogin)

    Private Const NOME_TABELA As String = "[cadastro de vendedores]"

    Public Sub New(ByVal stringConexao As String)
        MyBase.New(stringConexao, NOME_TABELA)
    End Sub

    ''' <summary>
    ''' The field name enters the SQL exactly as given, and only the filter passes through
    ''' GetCampoFormatado. The resulting DataTable is then mapped into a new list.
    ''' </summary>
    Public Shadows Function BuscarByField(ByVal field As String, ByVal filter As Object) As List(Of VendedorViewLogin)
        Dim strSQL As StringBuilder = SQLCreator.CriarSelectSql(NomeTabelaBase, New VendedorViewLogin, mStringConexao, False)
        strSQL.AppendFormat(" where {0} = {1}", field, SQLCreator.GetCampoFormatado(filter))
        Dim DataTable = GetDriver().GetDataTable(strSQL.ToString)
        Dim lista As New List(Of VendedorViewLogin)
        SQLCreator.Mapear(lista, DataTable, GetType(VendedorViewLogin), True)
        Return lista
    End Function

End Class
End Namespace
