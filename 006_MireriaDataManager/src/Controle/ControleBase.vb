Imports Mireria.Configuracao
Imports Mireria.Configuracao.Enuns
Imports Mireria.DataManager.Driver
Imports Mireria.DataManager.Util

Namespace Controle
    ''' <summary>
    ''' CRUD of one table (NomeTabelaBase) on one connection, built on SQLCreator: CriarSelectSql
    ''' and Mapear for reads, GetComandoParaInserir / GetComandoParaAtualizar for writes.
    ''' </summary>
    Public Class ControleBase(Of T As Class)
        Implements IControleBase(Of T)

        Protected mStringConexao As String
        Private mDriver As GenericDriver

        Public Sub New(stringConexao As String, nomeTabela As String)
            mStringConexao = stringConexao
            NomeTabelaBase = nomeTabela
        End Sub

        Public ReadOnly Property NomeTabelaBase As String
        Public Property Servidor As TipoServidor
        Public Property Local As TipoLocal

        Public Function GetDriver() As GenericDriver
            If mDriver Is Nothing Then mDriver = GenericDriver.Criar(mStringConexao)
            Return mDriver
        End Function

        Public Property ManterConexaoAberta As Boolean
            Get
                Return GetDriver().ManterConexaoAberta
            End Get
            Set(value As Boolean)
                GetDriver().ManterConexaoAberta = value
            End Set
        End Property

        Private Function GetSelect() As Text.StringBuilder
            Return SQLCreator.CriarSelectSql(NomeTabelaBase, Activator.CreateInstance(GetType(T)), mStringConexao)
        End Function

        Protected Function Mapear(dados As DataTable) As List(Of T)
            Dim lista As New List(Of T)
            SQLCreator.Mapear(lista, dados, GetType(T))
            Return lista
        End Function

        Public Function BuscarTodos() As List(Of T) Implements IControleBase(Of T).BuscarTodos
            Return Mapear(GetDriver().GetDataTable(GetSelect().ToString))
        End Function

        Public Function BuscarById(id As Integer) As T Implements IControleBase(Of T).BuscarById
            Return BuscarByField("ID", id).FirstOrDefault()
        End Function

        Public Function BuscarByField(field As String, filter As Object) As List(Of T) Implements IControleBase(Of T).BuscarByField
            Return BuscarAlternativo(field & " = @valor", New Dictionary(Of String, Object) From {{"@valor", filter}})
        End Function

        Public Function BuscarByWhere(where As String) As List(Of T) Implements IControleBase(Of T).BuscarByWhere
            Return Mapear(BuscarByWhereDataTable(where))
        End Function

        Public Function BuscarByWhereDataTable(where As String) As DataTable
            Dim sql = GetSelect()
            If Not String.IsNullOrEmpty(where) Then sql.Append(" WHERE " & where)
            Return GetDriver().GetDataTable(sql.ToString)
        End Function

        ''' <summary>
        ''' Values travel as parameters: params maps each name used in where (e.g. "@id") to its value.
        ''' </summary>
        Public Function BuscarAlternativo(where As String, params As Dictionary(Of String, Object)) As List(Of T) Implements IControleBase(Of T).BuscarAlternativo
            Dim sql = GetSelect()
            If Not String.IsNullOrEmpty(where) Then sql.Append(" WHERE " & where)
            Dim cmd = GetDriver().CreateCommand()
            Dim parametros As New List(Of IDbDataParameter)
            If params IsNot Nothing Then
                For Each par In params
                    Dim p = cmd.CreateParameter()
                    p.ParameterName = par.Key
                    p.Value = par.Value
                    parametros.Add(p)
                Next
            End If
            Return Mapear(GetDriver().GetDataTableOtimizado(sql.ToString, NomeTabelaBase, parametros.ToArray).Tables(NomeTabelaBase))
        End Function

        ''' <summary>
        ''' Returns the new row's id; model.ID is left to the caller.
        ''' </summary>
        Public Function Inserir(model As T, Optional preservarValoresPK As Boolean = False) As Integer Implements IControleBase(Of T).Inserir
            Dim cmd = GetDriver().CreateCommand()
            SQLCreator.GetComandoParaInserir(model, cmd, NomeTabelaBase, preservarValoresPK)
            Return GetDriver().ExecuteNoQueryID(cmd)
        End Function

        Public Function Atualizar(model As T) As Integer Implements IControleBase(Of T).Atualizar
            Dim cmd = GetDriver().CreateCommand()
            SQLCreator.GetComandoParaAtualizar(model, cmd, NomeTabelaBase)
            Return GetDriver().ExecuteNoQuery(cmd)
        End Function

        ''' <summary>
        ''' An empty where deletes every row.
        ''' </summary>
        Public Function Deletar(where As String) As Integer Implements IControleBase(Of T).Deletar
            Return GetDriver().ExecuteNoQuery("DELETE FROM " & NomeTabelaBase & If(String.IsNullOrEmpty(where), "", " WHERE " & where))
        End Function

        ''' <summary>
        ''' Deletes every row, as Deletar(String.Empty).
        ''' </summary>
        Public Function Deletar() As Integer
            Return Deletar(String.Empty)
        End Function

        Public Function ExecutarComando(comandosql As String) As Integer Implements IControleBase(Of T).ExecutarComando
            Return GetDriver().ExecuteNoQuery(comandosql)
        End Function

        ''' <summary>
        ''' Copies the rows read here (all, or those matching where) into the same table behind
        ''' destino, and returns them.
        ''' </summary>
        Private Function CopiarPara(destino As String, where As String) As DataTable
            Dim dados = BuscarByWhereDataTable(where)
            dados.TableName = NomeTabelaBase
            GetDriver().Copiar(dados, destino)
            Return dados
        End Function

        Public Function Copiar(destino As String) As Boolean
            CopiarPara(destino, String.Empty)
            Return True
        End Function

        Public Function CopiarToLocal() As Boolean Implements IControleBase(Of T).CopiarToLocal
            Return CopiarToLocal(String.Empty)
        End Function

        Public Function CopiarToLocal(where As String) As Boolean Implements IControleBase(Of T).CopiarToLocal
            CopiarPara(StringConexaoFactory.GetDefaultStringConnectionLocal(), where)
            Return True
        End Function

        Public Function CopiarToLocalDataTable() As DataTable Implements IControleBase(Of T).CopiarToLocalDataTable
            Return CopiarToLocalDataTable(String.Empty)
        End Function

        Public Function CopiarToLocalDataTable(where As String) As DataTable Implements IControleBase(Of T).CopiarToLocalDataTable
            Return CopiarPara(StringConexaoFactory.GetDefaultStringConnectionLocal(), where)
        End Function

        Public Function CopiarTo(tipo As TipoLocal) As Boolean Implements IControleBase(Of T).CopiarTo
            CopiarPara(StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, tipo), String.Empty)
            Return True
        End Function

        Public Function CopiarToCacheTemporario() As Boolean Implements IControleBase(Of T).CopiarToCacheTemporario
            CopiarPara(StringConexaoFactory.GetDefaultStringConnectionCacheTemporario(), String.Empty)
            Return True
        End Function
    End Class
End Namespace
