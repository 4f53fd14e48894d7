' Runs queries, commands, bulk copies and schema changes against either SQL Server or SQL Server
' Compact. It picks the engine on every call from the connection text through GetTipoSql, and each
' public override forwards to a Server or Compact private method that does the work. The execute
' methods get their connection from GetConnection. That method either keeps one shared connection
' in cnxUnica open across calls when ManterConexaoAberta is True, or opens a new one per call that
' the execute methods close afterwards. Data reads and bulk copies open their own connections from
' the connection text instead. The table-building methods set ManterConexaoAberta to True and
' issue Compact commands only.
Imports System.Net.Security
Imports System.Runtime.Remoting.Messaging
Imports Newtonsoft
Imports Mireria.DataManager.SQLCreator
Imports System.Data.SqlClient
Imports System.Data.SqlServerCe
Imports Mireria.Config
Imports System.Runtime.CompilerServices
Imports System.Collections.Generic
Imports System.Linq
Imports System.Text


Namespace Driver.Core
    ''' <summary>
    ''' The engine is not stored; every call derives it again from the connection text, so the same
    ''' instance serves either engine.
    ''' </summary>
    Public Class SqlServer
        Inherits GenericDriver

        ''' <summary>
        ''' The two engines GetTipoSql can report; CE selects the SqlCe provider classes, Server the
        ''' SqlClient ones.
        ''' </summary>
        Private Enum TipoSqlServer
            Server
            CE
        End Enum

        Public Sub New(stringConexao As String)
            MyBase.New(stringConexao)
        End Sub


        'Conexão do Sql Server
        Private cnxUnica
        ''' <summary>
        ''' Returns an open connection. With ManterConexaoAberta True, the one in cnxUnica is reused
        ''' and only replaced when it is missing or not Open, so successive commands share one
        ''' session. With it False, any open connection left in cnxUnica is closed and disposed, and
        ''' a fresh one is opened on every call. cnxUnica is declared without a type, so member
        ''' calls on it are late-bound.
        ''' </summary>
        Private Function GetConnection() As IDbConnection

            If ManterConexaoAberta = True Then
                If cnxUnica Is Nothing OrElse cnxUnica.State <> ConnectionState.Open Then
                    cnxUnica = CreateConnection()
                    cnxUnica.Open()
                End If

            Else
                If cnxUnica IsNot Nothing AndAlso cnxUnica.State = ConnectionState.Open Then
                    cnxUnica.Close()
                    cnxUnica.Dispose()
                End If

                cnxUnica = CreateConnection()
                cnxUnica.Open()
            End If

            Return cnxUnica
        End Function

        'cria uma nova conexão
        Private Function CreateConnection() As IDbConnection

            ' The provider class is chosen with the same rule GetTipoSql applies; the caller opens
            ' the connection.
            If GetTipoSql() = TipoSqlServer.CE Then
                Return New SqlCeConnection(StringConexao)
            End If

            Return New SqlConnection(StringConexao)
        End Function


        ''' <summary>
        ''' Judges the instance's connection text unless strConnexao is given, which lets Copiar
        ''' judge a destination string instead.
        ''' </summary>
        Private Function GetTipoSql(Optional strConnexao As String = Nothing) As TipoSqlServer
            Dim tipo As TipoSqlServer
            Dim tmpString = StringConexao
            If Not strConnexao Is Nothing Then tmpString = strConnexao
            ' Engine rule: text naming an .sdf file counts as SQL Server Compact, and anything
            ' else counts as SQL Server. "Data Source=app.sdf" gives CE, and both
            ' "Data Source=srv;Integrated Security=True" and "Data Source=srv;User ID=u;Password=p"
            ' give Server. Contains is case-sensitive, so ".SDF" in upper case counts as Server.
            If tmpString.Contains(".sdf") Then
                tipo = TipoSqlServer.CE
            Else
                tipo = TipoSqlServer.Server
            End If

            Return tipo

        End Function
        ''' <summary>
        ''' Forwards to the Compact or Server reader; both fill a new DataTable and return it.
        ''' </summary>
        Public Overrides Function GetDataTable(sql As String) As DataTable

            If GetTipoSql() = TipoSqlServer.CE Then
                Return GetAdapterCompact(sql)
            ElseIf GetTipoSql() = TipoSqlServer.Server Then
                Return GetAdapterServer(sql)
            End If

            Throw New ArgumentException("Opção para Sql inválido", "Tipo")
        End Function
        ''' <summary>
        ''' Fills one table named nomeTabela inside a new DataSet. EnforceConstraints is turned off
        ''' so constraint checks do not run while the rows load.
        ''' </summary>
        Public Overrides Function GetDataTableOtimizado(sql As String, ByVal nomeTabela As String, Optional paramCollection As IDbDataParameter() = Nothing) As DataSet
            Dim ds = New DataSet()
            ds.EnforceConstraints = False
            Try
                ' SQL Server Compact by the same rule as the other methods (its parameters come from its own commands).
                If GetTipoSql() = TipoSqlServer.CE Then
                    Using cnx As New SqlCeConnection(StringConexao), cmd As New SqlCeCommand(sql, cnx)
                        If paramCollection IsNot Nothing Then cmd.Parameters.AddRange(paramCollection)
                        cnx.Open()
                        ' DataTable.Load reads every row of the reader into the new table; the
                        ' Using block closes the connection afterwards.
                        ds.Tables.Add(nomeTabela).Load(cmd.ExecuteReader())
                    End Using
                    Return ds
                End If
                ' On the Server path the parameters must be SqlParameter objects, because AddRange
                ' on a SqlParameterCollection rejects other types.
                Using sqlCnx = New SqlClient.SqlConnection(StringConexao)
                    Using sqlCmd As New SqlCommand(sql, sqlCnx)
                        If paramCollection IsNot Nothing Then
                            sqlCmd.Parameters.AddRange(paramCollection)
                        End If
                        Using da = New SqlDataAdapter(sqlCmd)

                            ' Reuses the Timeout value of the connection text as the command
                            ' timeout. For "Server=s;Connect Timeout=30;Database=d", indexIn
                            ' points just after "Timeout=", indexOut points at the next ";", and
                            ' valor becomes "30". When Timeout is the last key there is no ";", so
                            ' the end of the text is used. The match is on the exact text
                            ' "Timeout=", so "Timeout = 30" is not found.
                            Dim indexIn = StringConexao.IndexOf("Timeout=") + "Timeout=".Length

                            Dim indexOut = StringConexao.IndexOf(";", indexIn)

                            If indexOut = -1 Then
                                indexOut = StringConexao.Length
                            End If

                            ' With no "Timeout=" in the text, valor is empty and the timeout falls
                            ' to 120 seconds; a non-numeric value makes Integer.Parse throw.
                            Dim valor = If(StringConexao.IndexOf("Timeout=") = -1, String.Empty, StringConexao.Substring(indexIn, indexOut - indexIn))
                            sqlCmd.CommandTimeout = If(String.IsNullOrEmpty(valor), 120, Integer.Parse(valor))

                            ' BeginLoadData suspends notifications, index upkeep and constraints
                            ' while Fill adds rows, and EndLoadData turns them back on. Fill opens
                            ' and closes sqlCnx itself.
                            ds.Tables.Add(nomeTabela)
                            ds.Tables.Item(nomeTabela).BeginLoadData()
                            da.Fill(ds.Tables.Item(nomeTabela))
                            ds.Tables.Item(nomeTabela).EndLoadData()

                        End Using
                    End Using

                End Using

            Catch ex As Exception
                Throw ex
            End Try

            Return ds
        End Function

        'executa a query passada por parametro
        Public Overrides Function ExecuteNoQuery(commandText As String) As Integer
            ' Each ExecuteNoQuery and ExecuteNoQueryID overload forwards to the matching Compact
            ' or Server method. The text overloads build their own command, while the IDbCommand
            ' overloads run the caller's.
            If GetTipoSql() = TipoSqlServer.CE Then
                Return ExecuteNoQueryCompact(commandText)
            ElseIf GetTipoSql() = TipoSqlServer.Server Then
                Return ExecuteNoQueryServer(commandText)
            End If
            Return 0
        End Function

        Public Overrides Function ExecuteNoQuery(command As IDbCommand) As Integer
            If GetTipoSql() = TipoSqlServer.CE Then
                Return ExecuteNoQueryCompact(command)
            ElseIf GetTipoSql() = TipoSqlServer.Server Then
                Return ExecuteNoQueryServer(command)
            End If
            Return 0
        End Function

        Public Overrides Function ExecuteNoQueryID(commandText As String) As Integer
            If GetTipoSql() = TipoSqlServer.CE Then
                Return ExecuteNoQueryIDCompact(commandText)
            ElseIf GetTipoSql() = TipoSqlServer.Server Then
                Return ExecuteNoQueryIDServer(commandText)
            End If
            Return 0
        End Function

        Public Overrides Function ExecuteNoQueryID(command As IDbCommand) As Integer
            If GetTipoSql() = TipoSqlServer.CE Then
                Return ExecuteNoQueryIDCompact(command)
            ElseIf GetTipoSql() = TipoSqlServer.Server Then
                Return ExecuteNoQueryIDServer(command)
            End If
            Return 0
        End Function
        ''' <summary>
        ''' The engine is judged from the destination connection text passed in, not from this
        ''' instance's text.
        ''' </summary>
        Public Overrides Function Copiar(dataTable As DataTable, stringConexao As String) As Boolean
            If GetTipoSql(stringConexao) = TipoSqlServer.CE Then
                Return CopiarCompact(dataTable, stringConexao)
            ElseIf GetTipoSql(stringConexao) = TipoSqlServer.Server Then
                Return CopiarServer(dataTable, stringConexao)
            End If
            Return False
        End Function
        ''' <summary>
        ''' The list overload copies into a table in this instance's own database.
        ''' </summary>
        Public Overrides Function Copiar(lista As IEnumerable, nomeTabela As String) As Boolean
            If GetTipoSql(StringConexao) = TipoSqlServer.CE Then
                Return CopiarCompact(lista, nomeTabela, StringConexao)
            ElseIf GetTipoSql() = TipoSqlServer.Server Then
                Return CopiarServer(lista, nomeTabela, StringConexao)
            End If
            Return False
        End Function
        Public Overrides Function Copiar(strWhere As String, NomeTabela As String, stringConexaoDestino As String) As Boolean
            If GetTipoSql(StringConexao) = TipoSqlServer.CE Then
                Return CopiarCompact(strWhere, NomeTabela, StringConexao)
            ElseIf GetTipoSql() = TipoSqlServer.Server Then
                Return CopiarServer(strWhere, NomeTabela, StringConexao)
            End If
            Return False
        End Function

        Private Function GetAdapterServer(sql As String) As DataTable

            Dim tabela As DataTable = New DataTable()

            ' "Current language=Brazilian" is appended as a connection keyword so the session runs
            ' under that SQL Server language, which sets the day-month order used to read date
            ' strings and the language of messages. Fill opens and closes the connection on its
            ' own.
            Using da As New SqlDataAdapter(sql, StringConexao & "; Current language=Brazilian")
                da.Fill(tabela)

            End Using

            Return tabela
        End Function


        Private Function ExecuteNoQueryIDServer(command As IDbCommand) As Integer

            Dim cnx As SqlConnection = Nothing

            Try

                cnx = GetConnection()


                Dim cmd As SqlClient.SqlCommand = command

                cmd.Connection = cnx
                ' All four Server execute methods use this 8-second command timeout, unlike the
                ' 120-second fallback in GetDataTableOtimizado.
                cmd.CommandTimeout = 8

                cmd.ExecuteNonQuery()

                cmd.CommandText = "SELECT @@IDENTITY"
                Return cmd.ExecuteScalar()
            Catch ex As Exception
                Throw ex
            Finally
                ' In keep-open mode the shared connection is left open for the next call;
                ' otherwise it is closed here.
                If cnx IsNot Nothing AndAlso cnx.State = ConnectionState.Open AndAlso ManterConexaoAberta = False Then
                    cnx.Close()
                End If


            End Try

        End Function
        ''' <summary>
        ''' The id is the first column of the first row that commandText returns, so the caller's
        ''' SQL must end by selecting it. For example, "INSERT INTO T (a) VALUES (1); SELECT
        ''' SCOPE_IDENTITY()" yields the new key. lastInsertId is untyped and is converted to
        ''' Integer on return.
        ''' </summary>
        Private Function ExecuteNoQueryIDServer(commandText As String) As Integer

            Dim lastInsertId
            Dim cnx As SqlConnection = Nothing

            Try

                cnx = GetConnection()
                Dim cmd = New SqlClient.SqlCommand(commandText, cnx)
                cmd.CommandTimeout = 8

                lastInsertId = cmd.ExecuteScalar()

            Catch ex As Exception
                Throw ex
            Finally
                If cnx IsNot Nothing AndAlso cnx.State = ConnectionState.Open AndAlso ManterConexaoAberta = False Then
                    cnx.Close()
                End If
            End Try
            Return lastInsertId

        End Function

        ''' <summary>
        ''' Returns the row count that ExecuteNonQuery reports as affected, held in lastInsertId; an
        ''' INSERT of one row returns 1.
        ''' </summary>
        Private Function ExecuteNoQueryServer(commandText As String) As Integer
            Dim lastInsertId = 0
            Dim cnx As SqlConnection = Nothing

            Try

                cnx = GetConnection()
                Dim cmd = New SqlClient.SqlCommand(commandText, cnx)
                cmd.CommandTimeout = 8

                lastInsertId = cmd.ExecuteNonQuery()

            Catch ex As Exception
                Throw ex
            Finally
                If cnx IsNot Nothing AndAlso cnx.State = ConnectionState.Open AndAlso ManterConexaoAberta = False Then
                    cnx.Close()
                End If
            End Try


            Return lastInsertId

        End Function

        ''' <summary>
        ''' Same as the text overload, but for a command built by the caller, which must be a
        ''' SqlCommand. Its Connection and timeout are replaced before it runs.
        ''' </summary>
        Private Function ExecuteNoQueryServer(command As IDbCommand) As Integer
            Dim lastInsertId = 0
            Dim cnx As SqlConnection = Nothing

            Try
                cnx = GetConnection()

                Dim cmd As SqlClient.SqlCommand = command

                cmd.Connection = cnx
                cmd.CommandTimeout = 8


                lastInsertId = cmd.ExecuteNonQuery()

            Catch ex As Exception
                Throw ex
            Finally
                If cnx IsNot Nothing AndAlso cnx.State = ConnectionState.Open AndAlso ManterConexaoAberta = False Then
                    cnx.Close()
                End If

            End Try


            Return lastInsertId

        End Function

        Private Function CopiarServer(strWhere As String, NomeTabela As String, stringConexao As String) As Boolean
            Try
                Throw New NotImplementedException()

            Catch ex As Exception
                Throw ex
            End Try

        End Function
        ''' <summary>
        ''' SqlBulkCopy opens its own connection from the given text and writes into the table named
        ''' by dataTable.TableName, so that table must already exist there. With no column mappings
        ''' set, columns are matched by position.
        ''' </summary>
        Private Function CopiarServer(dataTable As DataTable, stringConexao As String) As Boolean
            Try
                Dim bulkCopy = New SqlBulkCopy(stringConexao)
                bulkCopy.DestinationTableName = dataTable.TableName
                bulkCopy.WriteToServer(dataTable)
                Return True
            Catch ex As Exception
                Throw ex
            End Try

        End Function

        Private Function CopiarServer(lista As IEnumerable, nomeTabela As String, stringConexao As String) As Boolean
            Throw New NotImplementedException()

        End Function
#Region "IMPLEMENTAÇÕES PRIVADAS"

        ''' <summary>
        ''' Opens its own SqlCeConnection. Any error in opening or querying is swallowed, so a
        ''' failed query returns the same empty DataTable as a query with no rows.
        ''' </summary>
        Private Function GetAdapterCompact(sql As String) As DataTable

            Dim tabela As DataTable = New DataTable()

            Try

                Using cnx As SqlCeConnection = New SqlCeConnection(StringConexao)
                    Using sdaADAPTADOR As SqlCeDataAdapter = New SqlCeDataAdapter(sql, cnx)
                        sdaADAPTADOR.Fill(tabela)
                    End Using
                End Using

            Catch ex As Exception
            End Try

            Return tabela
        End Function
        ''' <summary>
        ''' Runs commandText on the connection from GetConnection and returns the affected-row
        ''' count. The connection is narrowed to SqlCeConnection, so this works only when the
        ''' instance is on Compact.
        ''' </summary>
        Private Function ExecuteNoQueryCompact(commandText As String) As Integer
            Dim lastInsertId = 0
            Dim cnx As SqlCeConnection = Nothing

            Try

                cnx = GetConnection()

                Using cmd = New SqlCeCommand(commandText, cnx)

                    lastInsertId = cmd.ExecuteNonQuery
                End Using


                ' On success the connection is closed here when not kept open. The Finally then
                ' finds it closed and skips Dispose, so Dispose runs only when an exception left
                ' the connection open.
                If cnx.State = ConnectionState.Open AndAlso ManterConexaoAberta = False Then
                    cnx.Close()
                End If

            Catch ex As Exception
                Throw ex
            Finally
                If cnx IsNot Nothing AndAlso cnx.State = ConnectionState.Open AndAlso ManterConexaoAberta = False Then cnx.Dispose()
            End Try

            Return lastInsertId

        End Function

        Private Function ExecuteNoQueryIDCompact(commandText As String) As Integer
            Dim cnx As SqlCeConnection = Nothing
            Dim lastInsert As Integer = 0
            Try

                cnx = GetConnection()

                Using cmd = New SqlCeCommand(commandText, cnx)


                    cmd.ExecuteNonQuery()

                    cmd.CommandText = "SELECT @@IDENTITY"
                    lastInsert = Convert.ToInt32(cmd.ExecuteScalar())
                End Using

                If cnx.State = ConnectionState.Open AndAlso ManterConexaoAberta = False Then
                    cnx.Close()
                End If

            Catch ex As Exception
                Throw ex
            Finally
                If cnx IsNot Nothing AndAlso cnx.State = ConnectionState.Open AndAlso ManterConexaoAberta = False Then cnx.Dispose()
            End Try

            Return lastInsert

        End Function
        Private Function ExecuteNoQueryIDCompact(command As IDbCommand) As Integer

            Dim lastInsertId As Integer = 0
            Dim cnx As SqlCeConnection = Nothing

            Try

                cnx = GetConnection()
                command.Connection = cnx

                command.ExecuteNonQuery()

                Using scannerCommand = New SqlCeCommand("SELECT @@IDENTITY", cnx)

                    Dim idValue = scannerCommand.ExecuteScalar()

                    If idValue IsNot Nothing AndAlso idValue IsNot DBNull.Value Then
                        lastInsertId = Convert.ToInt32(idValue)
                    End If
                End Using

            Catch ex As Exception
                Throw ex
            Finally
                ' Unlike the text overloads, this one closes and disposes the connection only here
                ' in Finally.
                If cnx IsNot Nothing AndAlso cnx.State = ConnectionState.Open AndAlso ManterConexaoAberta = False Then
                    cnx.Close()
                    cnx.Dispose()
                End If

            End Try
            Return lastInsertId

        End Function

        ''' <summary>
        ''' Puts the caller's command on the Compact connection and returns the affected-row count.
        ''' When the connection is not kept open, it is closed and disposed afterwards.
        ''' </summary>
        Private Function ExecuteNoQueryCompact(command As IDbCommand) As Integer

            Dim lastInsertId As Integer = 0
            Dim cnx As SqlCeConnection = Nothing

            Try

                cnx = GetConnection()
                command.Connection = cnx
                lastInsertId = command.ExecuteNonQuery()

            Catch ex As Exception
                Throw ex
            Finally
                If cnx IsNot Nothing AndAlso cnx.State = ConnectionState.Open AndAlso ManterConexaoAberta = False Then
                    cnx.Close()
                    cnx.Dispose()
                End If

            End Try


            Return lastInsertId

        End Function

        ''' <summary>
        ''' SqlCeBulkCopy writes the rows into the table named by dataTable.TableName in the Compact
        ''' database of the given connection text. The Using block disposes the copier even though
        ''' True is returned from inside it.
        ''' </summary>
        Private Function CopiarCompact(dataTable As DataTable, stringConexao As String) As Boolean

            Try
                Using bulkCopy = New ErikEJ.SqlCe.SqlCeBulkCopy(stringConexao)
                    bulkCopy.DestinationTableName = dataTable.TableName
                    bulkCopy.WriteToServer(dataTable)
                    Return True
                End Using

            Catch ex As Exception
                Throw ex
            End Try

        End Function

        ''' <summary>
        ''' A Nothing list counts as success and writes nothing. The element type passed to
        ''' WriteToServer is the first generic argument of the list's runtime type, so a List(Of
        ''' Cliente) passes Cliente. An array or other non-generic collection has no generic
        ''' argument, so the indexing throws.
        ''' </summary>
        Private Function CopiarCompact(lista As IEnumerable, nomeTabela As String, stringConexao As String) As Boolean
            Try
                If IsNothing(lista) Then
                    Return True
                End If

                Using bulkCopy = New ErikEJ.SqlCe.SqlCeBulkCopy(stringConexao)
                    bulkCopy.DestinationTableName = nomeTabela
                    bulkCopy.WriteToServer(lista, lista.GetType().GetGenericArguments()(0))
                End Using

                Return True
            Catch ex As Exception
                Throw ex

            End Try

        End Function

        Private Function CopiarCompact(strWhere As String, NomeTabela As String, stringConexao As String) As Boolean
            Try
                Throw New NotImplementedException()
            Catch ex As Exception
                Throw ex
            End Try


        End Function


#End Region

        ''' <summary>
        ''' Each engine's reader casts the connection from GetConnection to its own type, so calling
        ''' GetTablesServer on a Compact instance, or the reverse, throws InvalidCastException.
        ''' </summary>
        Public Overrides Function GetTables() As DataTable

            If GetTipoSql() = TipoSqlServer.CE Then
                Return GetTablesCompact()
            ElseIf GetTipoSql() = TipoSqlServer.Server Then
                Return GetTablesServer()
            End If

            Return Nothing

        End Function

        Public Function GetTablesServer() As DataTable
            Return CType(GetConnection(), SqlConnection).GetSchema("Tables")
        End Function

        Public Function GetTablesCompact() As DataTable
            Return CType(GetConnection(), SqlCeConnection).GetSchema("Tables")
        End Function

        ''' <summary>
        ''' Scans the rows from GetTables and compares column 2, which in the SqlClient "Tables"
        ''' schema holds TABLE_NAME after TABLE_CATALOG and TABLE_SCHEMA. The first match returns
        ''' True.
        ''' </summary>
        Public Overrides Function CheckIfTableExists(tableName As String) As Boolean

            For Each row As DataRow In GetTables().Rows
                If row(2) = tableName Then
                    Return True
                End If
            Next row

            Return False
        End Function

        ''' <summary>
        ''' Gets the connection through GetConnection and closes it. In keep-open mode that is the
        ''' shared cnxUnica, opened first if it was missing; otherwise it is a freshly opened one.
        ''' Any error is ignored.
        ''' </summary>
        Public Overrides Sub CloseAllConections()
            Try
                GetConnection().Close()
            Catch ex As Exception

            End Try

        End Sub

        ''' <summary>
        ''' Looks up the table and column pair in INFORMATION_SCHEMA.COLUMNS with parameters, so the
        ''' names are not pasted into the SQL. ExecuteScalar returns Nothing when no row matches, so
        ''' any row means the column exists. The cast makes this Compact-only.
        ''' </summary>
        Private Function CheckIfTableFieldExists(tableName As String, fieldname As String) As Boolean

            Dim strQuerySelect = "SELECT 1 " & "FROM INFORMATION_SCHEMA.COLUMNS " & "WHERE TABLE_NAME = @tableName AND COLUMN_NAME = @columnName"

            Dim compactCmd = CType(GetConnection().CreateCommand(), SqlCeCommand)
            compactCmd.CommandText = strQuerySelect


            Dim prmTableName = New SqlCeParameter("@tableName", SqlDbType.NVarChar, 128)
            prmTableName.Value = tableName
            compactCmd.Parameters.Add(prmTableName)

            Dim prmColumnName = New SqlCeParameter("@columnName", SqlDbType.NVarChar, 128)
            prmColumnName.Value = fieldname
            compactCmd.Parameters.Add(prmColumnName)

            Return compactCmd.ExecuteScalar() IsNot Nothing

        End Function

        ''' <summary>
        ''' Builds one CREATE TABLE or ALTER TABLE ... ADD COLUMN statement for the model's fields
        ''' and runs it. ManterConexaoAberta is set to True so the existence checks and the final
        ''' command share one connection, and it stays True after return. For a new table Cliente
        ''' with an ID field Id and a String field Nome, the text becomes "CREATE TABLE Cliente ( Id
        ''' BIGINT NOT NULL IDENTITY (1,1),Nome NVARCHAR(255))".
        ''' </summary>
        Public Function CreateOrUpdateTableFromModel1(tableName As String, modelBase As Type, versaoBanco As Integer) As Boolean

            Me.ManterConexaoAberta = True

            Dim strCommand = New StringBuilder()
            Dim tableAlreadyExist = False

            If Not CheckIfTableExists(tableName) Then
                'Cria a tabela
                strCommand.Append($"CREATE TABLE {tableName} (")
                tableAlreadyExist = False
            Else

                'A tabela existe, vamos ver se tem campos que não existem nela
                strCommand.Append($"ALTER TABLE {tableName} ADD COLUMN")
                tableAlreadyExist = True

            End If

            'aqui vamos criar os campos que ainda não existem
            Dim sbCriarAlterarTabela = New StringBuilder()

            For Each campoValido In GetCamposValidos(tableName, modelBase, versaoBanco)

                ' On an existing table, columns already present are skipped, so only new model
                ' fields reach the ALTER statement.
                If tableAlreadyExist AndAlso CheckIfTableFieldExists(tableName, campoValido.NomeCampo) Then
                    Continue For
                End If

                ' A comma goes before every field except the first, judged by whether the builder
                ' is still empty.
                sbCriarAlterarTabela.Append(IIf(String.IsNullOrEmpty(sbCriarAlterarTabela.ToString), String.Empty, ","))
                If campoValido.IsID Then
                    sbCriarAlterarTabela.Append($"{campoValido.NomeCampo} BIGINT NOT NULL IDENTITY (1,1)")

                Else
                    sbCriarAlterarTabela.Append($"{campoValido.NomeCampo} ")
                    sbCriarAlterarTabela.Append(GetTipoCampoCompact(campoValido.Propriedade.PropertyType))
                End If

            Next

            ' With no fields to add there is nothing to run, and True is returned without touching
            ' the database.
            If String.IsNullOrEmpty(sbCriarAlterarTabela.ToString) Then
                Return True
            End If

            Dim compactCmd = CType(GetConnection().CreateCommand(), SqlCeCommand)

            ' The closing parenthesis is added only for CREATE TABLE; the ALTER form has none.
            compactCmd.CommandText = $"{strCommand.ToString} {sbCriarAlterarTabela.ToString}{IIf(tableAlreadyExist, String.Empty, ")")}"

            Try
                ExecuteNoQuery(compactCmd)
                Return True

            Catch e As Exception
                ' Any failure of the statement is reported as False rather than thrown.
                Return False

            End Try

        End Function


        ''' <summary>
        ''' Creates the table if needed with a placeholder column teste, adds every model field not
        ''' yet present in one ALTER TABLE ... ADD COLUMN statement, then drops teste.
        ''' ManterConexaoAberta is set to True and left so, which lets all the checks and commands
        ''' reuse one connection. Any exception, including one from CriarTabela, makes the method
        ''' return False.
        ''' </summary>
        Public Overrides Function CreateOrUpdateTableFromModel(tableName As String, modelBase As Type, versaoBanco As Integer, versaoCache As Integer) As Boolean
            Try
                Me.ManterConexaoAberta = True
                Dim strCommand = New StringBuilder()
                Dim camposAdicionar As New List(Of SQLCreator.CampoValido)

                ' CriarTabela returns True in every case where it does not throw, so the field
                ' loop always runs.
                If CriarTabela(tableName) Then


                    For Each campoValido In GetCamposValidos(tableName, modelBase, versaoBanco)

                        If Not CheckIfTableFieldExists(tableName, campoValido.NomeCampo) Then
                            ' Each field's own SQLCampo builder collects its definition. A comma
                            ' goes in first only if that builder already holds text, and the
                            ' fields are joined with commas further down. When SQLCampo starts
                            ' empty, Id yields " Id BIGINT NOT NULL IDENTITY (1,1)".
                            campoValido.SQLCampo.Append(IIf(String.IsNullOrEmpty(campoValido.SQLCampo.ToString), String.Empty, ","))

                            If campoValido.IsID Then
                                campoValido.SQLCampo.Append($" {campoValido.NomeCampo} BIGINT NOT NULL IDENTITY (1,1)")
                            Else
                                campoValido.SQLCampo.Append($" {campoValido.NomeCampo} ")
                                campoValido.SQLCampo.Append(GetTipoCampoCompact(campoValido.Propriedade.PropertyType))
                            End If

                            camposAdicionar.Add(campoValido)

                        End If



                    Next
                End If

                ' When every model field already exists, the method returns before DropTempField
                ' runs.
                If camposAdicionar.Count = 0 Then
                    Return True
                End If

                Dim strComando = New StringBuilder

                Dim contador = 0
                For Each campo In camposAdicionar

                    strComando.Append($"{campo.SQLCampo.ToString}")

                    contador += 1
                    ' contador counts the appended fields, so a comma follows each one except the
                    ' last; with three fields, commas go after the first and the second.
                    If contador <= camposAdicionar.Count - 1 Then strComando.Append(",")
                Next

                Dim compactCmd = CType(GetConnection().CreateCommand(), SqlCeCommand)
                compactCmd.CommandText = $"ALTER TABLE {tableName} ADD COLUMN {strComando.ToString}"

                ExecuteNoQuery(compactCmd)

                ' Removes the placeholder column added by CriarTabela. On a table that has no
                ' teste column, the drop fails inside DropTempField, and its False result is not
                ' checked here.
                DropTempField(tableName)
                Return True

            Catch ex As Exception
                Return False
            End Try

        End Function

        ''' <summary>
        ''' Drops column teste; any error, such as the column not existing, returns False instead of
        ''' throwing.
        ''' </summary>
        Private Function DropTempField(tableName As String) As Boolean
            Try
                Dim compactCmd = CType(GetConnection().CreateCommand(), SqlCeCommand)
                compactCmd.CommandText = $"ALTER TABLE {tableName}  DROP COLUMN teste"
                ExecuteNoQuery(compactCmd)

            Catch ex As Exception
                Return False
            End Try
            Return True
        End Function

        ''' <summary>
        ''' Creates the table with a single int column named teste, and only when CheckIfTableExists
        ''' finds no table. A CREATE TABLE needs at least one column before the model's columns can
        ''' be added by ALTER TABLE. Returns True in every case where ExecuteNoQuery does not throw.
        ''' </summary>
        Private Function CriarTabela(tableName As String) As Boolean 'cria tabela
            Dim strCommand = New StringBuilder()
            If Not CheckIfTableExists(tableName) Then
                'Cria a tabela
                strCommand.Append($"CREATE TABLE {tableName} (teste int)")
                Dim compactCmd = CType(GetConnection().CreateCommand(), SqlCeCommand)
                compactCmd.CommandText = strCommand.ToString
                ExecuteNoQuery(compactCmd)
            End If
            Return True
        End Function

        ''' <summary>
        ''' Maps a property type to a Compact column type by exact Type equality. Double and Decimal
        ''' both become DECIMAL(18,0), which keeps no digits after the decimal point, and Int32
        ''' widens to BIGINT. Any type not listed, including Int64 and Nullable(Of Integer), becomes
        ''' NVARCHAR(255), the same as String.
        ''' </summary>
        Private Function GetTipoCampoCompact(mTipo As Type) As String

            Select Case mTipo

                Case GetType(Double)
                    Return "DECIMAL(18,0)"
                Case GetType(Decimal)
                    Return "DECIMAL(18,0)"
                Case GetType(Int32)
                    Return "BIGINT"
                Case GetType(Boolean)
                    Return "BIT"
                Case GetType(DateTime)
                    Return "DATETIME"
                Case GetType(String)
                    Return "NVARCHAR(255)"
                Case Else
                    Return "NVARCHAR(255)"

            End Select

        End Function

        ''' <summary>
        ''' Asks the database for its current time with SELECT GETDATE() through GetDataTable. Any
        ''' error falls back to the local machine clock. On Compact, a failed query comes back as an
        ''' empty table, so Rows(0) throws and the local time is used as well.
        ''' </summary>
        Public Overrides Function GetDateTime() As DateTime
            Dim myDatetime As DateTime

            Try
                myDatetime = CType(GetDataTable("SELECT GETDATE()").Rows(0).ItemArray(0), DateTime)

            Catch ex As Exception
                myDatetime = DateTime.Now
            End Try

            Return myDatetime
        End Function
    End Class
End Namespace
