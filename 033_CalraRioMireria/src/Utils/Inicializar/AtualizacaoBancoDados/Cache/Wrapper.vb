Imports Mireria.Configuracao
Imports Mireria.DataManager
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Util
Imports Mireria.DataManager.Modelo

Namespace Utils.Inicializar.AtualizacaoBancoDados.Cache
''' <summary>
''' Brings the local cache database (the data layer's local connection) up to the models of the
''' data layer: each controller not marked IgnorarControleCache gets its table created or its
''' missing columns added, the login's view made and the kinds of payment loaded. The splash (frmSplashWorker) follows the run through the events.
''' </summary>
Public Class Wrapper

    Public Shared Event IniciadaAtualizacaoCache()
    Public Shared Event ProgressAtualizacaoCache(atual As Integer, total As Integer, modelo As String)
    Public Shared Event FinalizadaAtualizacaoCache(atualizado As Boolean)

    ''' <summary>
    ''' True when every cache table was brought up to date.
    ''' </summary>
    Public Shared Function AtualizarBanco() As Boolean
        Dim stringConexao As String = StringConexaoFactory.GetDefaultStringConnectionLocal
        Dim controles = GetType(VendedorViewLogin).Assembly.GetTypes().Where(Function(t) EhControleCache(t)).ToList
        Dim atualizado As Boolean = True

        RaiseEvent IniciadaAtualizacaoCache()
        Try
            Dim motor = Driver.GenericDriver.Criar(stringConexao)
            For i As Integer = 0 To controles.Count - 1
                Dim modelo As Type = GetModelo(controles(i))
                RaiseEvent ProgressAtualizacaoCache(i + 1, controles.Count, modelo.Name)
                Try
                    Dim controle = Activator.CreateInstance(controles(i), stringConexao)
                    Dim tabela As String = CallByName(controle, "NomeTabelaBase", CallType.Get)
                    atualizado = motor.CreateOrUpdateTableFromModel(tabela, modelo, MireriaConfig.VersaoBanco, 0) And atualizado
                Catch ex As Exception
                    LogException.Main(ex, "", True)
                    atualizado = False
                End Try
            Next
            ' The login's view (ControleVendedorViewLogin, out of the loop) over the users' table, as mireria.sql makes it.
            Try
                motor.ExecuteNoQuery($"CREATE VIEW IF NOT EXISTS {New ControleVendedorViewLogin(stringConexao).NomeTabelaBase} AS SELECT ID, Nome, Senha FROM {New ControleVendedor(stringConexao).NomeTabelaBase}")
            Catch ex As Exception
                LogException.Main(ex, "", True)
                atualizado = False
            End Try
            ' The kinds of payment that IntegracaoBriveVoWorker makes the back office's payment forms into
            ' local ones by (ID 1: the combined CARTÃO), shipped as TiposPagamento.json, into an empty table.
            Try
                Dim tipos As New ControleBriveVoTipoPagamento(stringConexao)
                If Not tipos.BuscarTodos().Any() Then
                    Using leitor As New IO.StreamReader(GetType(Wrapper).Assembly.GetManifestResourceStream("CalraRio.Mireria.TiposPagamento.json"))
                        Newtonsoft.Json.JsonConvert.DeserializeObject(Of List(Of BriveVoTipoPagamento))(leitor.ReadToEnd()).ForEach(Sub(tipo) tipos.Inserir(tipo, True))
                    End Using
                End If
            Catch ex As Exception
                LogException.Main(ex, "", True)
                atualizado = False
            End Try
        Finally
            RaiseEvent FinalizadaAtualizacaoCache(atualizado)
        End Try
        Return atualizado
    End Function

    Private Shared Function EhControleCache(tipo As Type) As Boolean
        If tipo.IsAbstract OrElse tipo.IsGenericTypeDefinition OrElse GetModelo(tipo) Is Nothing Then Return False
        If tipo.GetCustomAttributes(GetType(IgnorarControleCache), True).Length > 0 Then Return False
        Return tipo.GetConstructor({GetType(String)}) IsNot Nothing
    End Function

    Private Shared Function GetModelo(tipo As Type) As Type
        Dim base As Type = tipo.BaseType
        Do While base IsNot Nothing
            If base.IsGenericType AndAlso base.GetGenericTypeDefinition() Is GetType(ControleBase(Of )) Then Return base.GetGenericArguments()(0)
            base = base.BaseType
        Loop
        Return Nothing
    End Function

End Class
End Namespace
