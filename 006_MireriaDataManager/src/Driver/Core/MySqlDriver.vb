Imports System.Text
Imports System.Text.RegularExpressions
Imports MySql.Data.MySqlClient

Namespace Driver.Core
    ''' <summary>
    ''' Driver for MySQL / MariaDB through MySql.Data. With ManterConexaoAberta on, one open
    ''' connection is reused, as in SqlServer.
    ''' </summary>
    Public Class MySqlDriver
        Inherits GenericDriver

        Private cnxUnica As MySqlConnection

        Public Sub New(stringConexao As String)
            MyBase.New(stringConexao)
        End Sub

        Protected Overrides Function CriarConexao() As IDbConnection
            Return New MySqlConnection(StringConexao)
        End Function

        Private Function GetConnection() As MySqlConnection
            If ManterConexaoAberta Then
                If cnxUnica Is Nothing OrElse cnxUnica.State <> ConnectionState.Open Then
                    cnxUnica = New MySqlConnection(StringConexao)
                    cnxUnica.Open()
                End If
                Return cnxUnica
            End If
            Dim cnx = New MySqlConnection(StringConexao)
            cnx.Open()
            Return cnx
        End Function

        Private Sub Liberar(cnx As MySqlConnection)
            If Not ManterConexaoAberta Then cnx.Dispose()
        End Sub

        Public Overrides Function GetDataTable(sql As String) As DataTable
            Dim tabela As New DataTable()
            Dim cnx = GetConnection()
            Try
                Using da As New MySqlDataAdapter(CitarIdentificadores(sql), cnx)
                    da.Fill(tabela)
                End Using
            Finally
                Liberar(cnx)
            End Try
            Return tabela
        End Function

        ''' <summary>
        ''' SQL written for SQL Server/Access names tables and columns in brackets ("[cadastro de
        ''' vendedores]"); MySQL quotes them with backticks. Brackets inside quoted text stay.
        ''' Access's date literals (#12/31/2026 23:59:59#, month first) become MySQL's quoted
        ''' '2026-12-31 23:59:59' (to MySQL a # starts a comment). Access's join of columns as text
        ''' ([A] &amp; [B]) becomes CONCAT_WS('', [A], [B]), which takes NULL as empty as Access does (to
        ''' MySQL &amp; is a bitwise AND, whose text operands fail inside a function's argument).
        ''' </summary>
        Private Shared Function CitarIdentificadores(sql As String) As String
            sql = Regex.Replace(sql, "#(\d{1,2}/\d{1,2}/\d{4}(?: \d{1,2}:\d{2}(?::\d{2})?)?)#", Function(m) Date.Parse(m.Groups(1).Value, Globalization.CultureInfo.InvariantCulture).ToString("\'yyyy-MM-dd HH:mm:ss\'"))
            sql = Regex.Replace(sql, "\[\w+\](?:\s*&\s*\[\w+\])+", Function(m) "CONCAT_WS(''," & String.Join(",", Regex.Split(m.Value, "\s*&\s*")) & ")")
            Dim resultado As New StringBuilder(sql.Length)
            Dim emTexto As Boolean = False
            For Each c As Char In sql
                If c = "'"c Then emTexto = Not emTexto
                If Not emTexto AndAlso (c = "["c OrElse c = "]"c) Then
                    resultado.Append("`"c)
                Else
                    resultado.Append(c)
                End If
            Next
            Return resultado.ToString()
        End Function

        Public Overrides Function GetDataTableOtimizado(sql As String, nomeTabela As String, Optional paramCollection() As IDbDataParameter = Nothing) As DataSet
            Dim ds As New DataSet()
            ds.EnforceConstraints = False
            Dim cnx = GetConnection()
            Try
                Using cmd As New MySqlCommand(CitarIdentificadores(sql), cnx)
                    If paramCollection IsNot Nothing Then
                        For Each p In paramCollection
                            cmd.Parameters.Add(p)
                        Next
                    End If
                    Using da As New MySqlDataAdapter(cmd)
                        ds.Tables.Add(nomeTabela)
                        da.Fill(ds.Tables(nomeTabela))
                    End Using
                End Using
            Finally
                Liberar(cnx)
            End Try
            Return ds
        End Function

        Public Overrides Function ExecuteNoQuery(commandText As String) As Integer
            Using cmd As New MySqlCommand(CitarIdentificadores(commandText))
                Return ExecuteNoQuery(cmd)
            End Using
        End Function

        Public Overrides Function ExecuteNoQuery(command As IDbCommand) As Integer
            Dim cnx = GetConnection()
            Try
                command.Connection = cnx
                Return command.ExecuteNonQuery()
            Finally
                Liberar(cnx)
            End Try
        End Function

        ''' <summary>
        ''' Runs the command and returns the id the server generated for it.
        ''' </summary>
        Public Overrides Function ExecuteNoQueryID(command As IDbCommand) As Integer
            Dim cnx = GetConnection()
            Try
                Dim cmd As MySqlCommand = command
                cmd.Connection = cnx
                cmd.ExecuteNonQuery()
                Return CInt(cmd.LastInsertedId)
            Finally
                Liberar(cnx)
            End Try
        End Function

        Public Overrides Function ExecuteNoQueryID(commandText As String) As Integer
            Using cmd As New MySqlCommand(commandText)
                Return ExecuteNoQueryID(cmd)
            End Using
        End Function

        Public Overrides Function GetListDatabase() As Queue(Of String)
            Dim fila As New Queue(Of String)
            For Each row As DataRow In GetDataTable("SHOW DATABASES").Rows
                fila.Enqueue(row(0).ToString)
            Next
            Return fila
        End Function

        ''' <summary>
        ''' Inserts every row of dataTable into the table of the same name behind stringConexao.
        ''' </summary>
        Public Overrides Function Copiar(dataTable As DataTable, stringConexao As String) As Boolean
            Dim destino = Criar(stringConexao)
            For Each linha As DataRow In dataTable.Rows
                Dim cmd = destino.CreateCommand()
                SQLCreator.GetComandoParaInserir(dataTable.Columns, linha, cmd)
                destino.ExecuteNoQuery(cmd)
            Next
            Return True
        End Function

        Public Overrides Function Copiar(strWhere As String, mNomeTabela As String, stringConexao As String) As Boolean
            Dim dados = GetDataTable("SELECT * FROM " & mNomeTabela & If(String.IsNullOrEmpty(strWhere), "", " WHERE " & strWhere))
            dados.TableName = mNomeTabela
            Return Copiar(dados, stringConexao)
        End Function

        Public Overrides Function Copiar(lista As IEnumerable, mNomeTabela As String) As Boolean
            If lista Is Nothing Then Return True
            For Each item In lista
                Dim cmd = CreateCommand()
                SQLCreator.GetComandoParaInserir(item, cmd, mNomeTabela, True)
                ExecuteNoQuery(cmd)
            Next
            Return True
        End Function

        Public Overrides Function GetTables() As DataTable
            Dim cnx = GetConnection()
            Try
                Return cnx.GetSchema("Tables", {Nothing, cnx.Database})
            Finally
                Liberar(cnx)
            End Try
        End Function

        Public Overrides Function CheckIfTableExists(tableName As String) As Boolean
            For Each row As DataRow In GetTables().Rows
                ' The third column of the "Tables" schema row is TABLE_NAME.
                If String.Equals(row(2).ToString, tableName, StringComparison.OrdinalIgnoreCase) Then Return True
            Next
            Return False
        End Function

        Private Function CheckIfTableFieldExists(tableName As String, fieldName As String) As Boolean
            Using cmd As New MySqlCommand("SELECT 1 FROM INFORMATION_SCHEMA.COLUMNS WHERE TABLE_SCHEMA = DATABASE() AND TABLE_NAME = @tableName AND COLUMN_NAME = @columnName")
                cmd.Parameters.AddWithValue("@tableName", tableName)
                cmd.Parameters.AddWithValue("@columnName", fieldName)
                Dim cnx = GetConnection()
                Try
                    cmd.Connection = cnx
                    Return cmd.ExecuteScalar() IsNot Nothing
                Finally
                    Liberar(cnx)
                End Try
            End Using
        End Function

        ''' <summary>
        ''' Creates the table with the model's columns valid at versaoBanco, or adds the ones it
        ''' lacks. The IdTabela column (else ID) becomes the auto-increment key. Any failure gives
        ''' False, as in SqlServer.
        ''' </summary>
        Public Overrides Function CreateOrUpdateTableFromModel(tableName As String, modelBase As Type, versaoBanco As Integer, versaoCache As Integer) As Boolean
            Try
                Dim campos = SQLCreator.GetCamposValidos(tableName, modelBase, versaoBanco)
                Dim chave = campos.FirstOrDefault(Function(c) c.IsID).NomeCampo
                If chave Is Nothing Then chave = campos.FirstOrDefault(Function(c) c.NomeCampo.Equals("ID", StringComparison.OrdinalIgnoreCase)).NomeCampo

                If Not CheckIfTableExists(tableName) Then
                    Dim colunas = campos.Select(Function(c) DefinicaoCampo(c, chave))
                    ExecuteNoQuery($"CREATE TABLE {tableName} ({String.Join(", ", colunas)})")
                Else
                    For Each campo In campos
                        If Not CheckIfTableFieldExists(tableName, campo.NomeCampo) Then
                            ExecuteNoQuery($"ALTER TABLE {tableName} ADD COLUMN {DefinicaoCampo(campo, chave)}")
                        End If
                    Next
                End If
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        Private Shared Function DefinicaoCampo(campo As SQLCreator.CampoValido, chave As String) As String
            If campo.NomeCampo = chave Then Return $"{campo.NomeCampo} INT NOT NULL AUTO_INCREMENT PRIMARY KEY"
            Return $"{campo.NomeCampo} {GetTipoCampo(campo.Propriedade)}"
        End Function

        Private Shared Function GetTipoCampo(propriedade As Reflection.PropertyInfo) As String
            Dim tipo = If(Nullable.GetUnderlyingType(propriedade.PropertyType), propriedade.PropertyType)
            If tipo.IsEnum Then Return "INT"
            Select Case tipo
                Case GetType(Double), GetType(Decimal), GetType(Single)
                    Return "DOUBLE"
                Case GetType(Integer), GetType(Short), GetType(Byte)
                    Return "INT"
                Case GetType(Long)
                    Return "BIGINT"
                Case GetType(Boolean)
                    Return "TINYINT(1)"
                Case GetType(Date)
                    Return "DATETIME"
                Case Else
                    If Attribute.IsDefined(propriedade, GetType(MemoPropriedade)) Then Return "TEXT"
                    Return "VARCHAR(255)"
            End Select
        End Function

        Public Overrides Sub CloseAllConections()
            If cnxUnica IsNot Nothing Then cnxUnica.Close()
        End Sub

        Public Overrides Function GetDateTime() As Date
            Return CDate(GetDataTable("SELECT NOW()").Rows(0)(0))
        End Function
    End Class
End Namespace
