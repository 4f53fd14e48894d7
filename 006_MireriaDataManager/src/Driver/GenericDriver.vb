Imports System.Data.SqlClient
Imports System.Data.SqlServerCe
Imports MySql.Data.MySqlClient
Imports Mireria.Configuracao.Enuns

Namespace Driver
    ''' <summary>
    ''' Base of the database drivers. Criar picks the driver from the connection text: MySQL
    ''' strings (the ones StringConexaoFactory builds with a maximum pool size) go to
    ''' Core.MySqlDriver, everything else to Core.SqlServer (SQL Server or SQL Server Compact).
    ''' </summary>
    Public MustInherit Class GenericDriver
        Implements IDriver

        Public Sub New(stringConexao As String)
            Me.StringConexao = stringConexao
        End Sub

        Public Property StringConexao As String
        Public Property ManterConexaoAberta As Boolean Implements IDriver.ManterConexaoAberta
        Public Property ModeloBase As Object Implements IDriver.ModeloBase

        Public Shared Function Criar(stringConexao As String) As GenericDriver
            If EhMySql(stringConexao) Then Return New Core.MySqlDriver(stringConexao)
            Return New Core.SqlServer(stringConexao)
        End Function

        Friend Shared Function EhMySql(stringConexao As String) As Boolean
            Dim texto = stringConexao.ToLower
            Return texto.Contains("maxpoolsize") OrElse texto.Contains("maximumpoolsize") OrElse texto.Contains("maximum pool size")
        End Function

        ''' <summary>
        ''' A new, closed connection of the driver's engine (the same rule as SqlServer.GetTipoSql
        ''' for SQL Server and Compact).
        ''' </summary>
        Protected Overridable Function CriarConexao() As IDbConnection
            If StringConexao.Contains(".sdf") Then
                Return New SqlCeConnection(StringConexao)
            End If
            Return New SqlConnection(StringConexao)
        End Function

        ''' <summary>
        ''' A command bound to a new connection of this driver, as SQLCreator's builders need.
        ''' </summary>
        Public Overridable Function CreateCommand(Optional tipo As TipoLocal = TipoLocal.Local) As IDbCommand
            Return CriarConexao().CreateCommand()
        End Function

        Public MustOverride Function GetDataTable(sql As String) As DataTable Implements IDriver.GetDataTable
        Public MustOverride Function GetDateTime() As Date Implements IDriver.GetDateTime
        Public MustOverride Function GetDataTableOtimizado(sql As String, nomeTabela As String, Optional paramCollection() As IDbDataParameter = Nothing) As DataSet Implements IDriver.GetDataTableOtimizado
        Public MustOverride Function ExecuteNoQuery(commandText As String) As Integer Implements IDriver.ExecuteNoQuery
        Public MustOverride Function ExecuteNoQuery(command As IDbCommand) As Integer Implements IDriver.ExecuteNoQuery
        Public MustOverride Function ExecuteNoQueryID(command As IDbCommand) As Integer Implements IDriver.ExecuteNoQueryID
        Public MustOverride Function ExecuteNoQueryID(commandText As String) As Integer Implements IDriver.ExecuteNoQueryID
        Public MustOverride Function Copiar(dataTable As DataTable, stringConexao As String) As Boolean Implements IDriver.Copiar
        Public MustOverride Function Copiar(strWhere As String, mNomeTabela As String, stringConexao As String) As Boolean Implements IDriver.Copiar
        Public MustOverride Function Copiar(lista As IEnumerable, mNomeTabela As String) As Boolean Implements IDriver.Copiar
        Public MustOverride Function GetTables() As DataTable Implements IDriver.GetTables
        Public MustOverride Function CheckIfTableExists(tableName As String) As Boolean Implements IDriver.CheckIfTableExists
        Public MustOverride Function CreateOrUpdateTableFromModel(tableName As String, modelBase As Type, versaoBanco As Integer, versaoCache As Integer) As Boolean Implements IDriver.CreateOrUpdateTableFromModel
        Public MustOverride Sub CloseAllConections() Implements IDriver.CloseAllConections

        Public Overridable Function GetListDatabase() As Queue(Of String) Implements IDriver.GetListDatabase
            Throw New NotSupportedException()
        End Function

        Public Overridable Function TestConection() As Boolean Implements IDriver.TestConection
            Try
                Using cnx = CriarConexao()
                    cnx.Open()
                End Using
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function
    End Class
End Namespace
