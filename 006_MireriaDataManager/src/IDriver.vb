' Declares the operations a database driver exposes: running SQL into a DataTable or DataSet,
' executing non-query commands from text or an IDbCommand, copying rows into another connection or
' from a list, inspecting and creating tables from a model Type, and opening, testing and closing
' connections.
Imports System.Data
Imports System.Collections.Generic
Imports Mireria.Configuracao.Enuns

Public Interface IDriver
    Function GetDataTable(sql As String) As DataTable
    Function GetDateTime() As DateTime
    ''' <summary>
    ''' Unlike GetDataTable, it also takes a table name and an optional parameter array that
    ''' defaults to Nothing, and it returns a DataSet.
    ''' </summary>
    Function GetDataTableOtimizado(sql As String, nomeTabela As String, Optional paramCollection() As IDbDataParameter = Nothing) As DataSet
    Function ExecuteNoQuery(commandText As String) As Integer
    Function ExecuteNoQuery(command As IDbCommand) As Integer
    Function ExecuteNoQueryID(command As IDbCommand) As Integer
    Function ExecuteNoQueryID(commandText As String) As Integer
    Property ManterConexaoAberta As Boolean
    Function GetListDatabase() As Queue(Of String)
    Function Copiar(dataTable As DataTable, stringConexao As String) As Boolean
    Function Copiar(strWhere As String, mNomeTabela As String, stringConexao As String) As Boolean
    Function Copiar(lista As IEnumerable, mNomeTabela As String) As Boolean
    Property ModeloBase As Object
    Function GetTables() As DataTable
    Function CheckIfTableExists(tableName As String) As Boolean
    Function CreateOrUpdateTableFromModel(tableName As String, modelBase As Type, versaoBanco As Integer, versaoCache As Integer) As Boolean
    Sub CloseAllConections()
    Function TestConection() As Boolean
End Interface
