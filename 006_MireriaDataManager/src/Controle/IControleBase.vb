Imports Mireria.Configuracao
Imports Mireria.Configuracao.Enuns
Imports Mireria.DataManager.Modelo

Namespace Controle
    ''' <summary>
    ''' Interface base para operações CRUD
    ''' </summary>
    Public Interface IControleBase(Of T As Class)
        ''' <summary>
        ''' Obtém todos os registros de que estão na tabela
        ''' </summary>
        Function BuscarTodos() As List(Of T)

        ''' <summary>
        ''' Buscar por Codigo
        ''' </summary>
        Function BuscarById(id As Integer) As T

        ''' <summary>
        ''' Buscar por Fields
        ''' </summary>
        Function BuscarByField(field As String, filter As Object) As List(Of T)

        ''' <summary>
        ''' Buscar por where custumizado
        ''' </summary>
        Function BuscarByWhere([where] As String) As List(Of T)

        ''' <summary>
        ''' Insere um objeto
        ''' </summary>
        ''' <param name="model">Objeto a ser inserir</param>
        Function Inserir(model As T, Optional preservarValoresPK As Boolean = False) As Integer

        ''' <summary>
        ''' Atualiza um objeto
        ''' </summary>
        ''' <param name="model">Um objeto do tipo</param>
        Function Atualizar(model As T) As Integer

        ''' <summary>
        ''' Deletar
        ''' </summary>
        ''' <param name="where">Condição de cada SQL</param>
        Function Deletar(where As String) As Integer

        ''' <summary>
        ''' The Boolean overloads report success. The DataTable overloads return the copied rows
        ''' instead. Overloads taking a where string narrow the rows copied.
        ''' </summary>
        Function CopiarToLocal() As Boolean
        Function CopiarToLocalDataTable() As DataTable
        ''' <summary>
        ''' The destination is chosen by the TipoLocal argument, not by the method name.
        ''' </summary>
        Function CopiarTo(tipo As TipoLocal) As Boolean
        Function CopiarToCacheTemporario() As Boolean
        Function CopiarToLocal([where] As String) As Boolean
        Function CopiarToLocalDataTable([where] As String) As DataTable

        ''' <summary>
        ''' Unlike BuscarByWhere, values can travel in the params dictionary instead of being
        ''' written into the where text.
        ''' </summary>
        Function BuscarAlternativo([where] As String, [params] As Dictionary(Of String, Object)) As List(Of T)

        ''' <summary>
        ''' Takes raw SQL text and returns an Integer count or result code as the driver reports it.
        ''' </summary>
        Function ExecutarComando(comandosql As String) As Integer
    End Interface

End Namespace
