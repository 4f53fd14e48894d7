' Builds connection strings for the application's databases, choosing first by where the data
' lives (local cache, temporary cache, remote server or the table server) and then by server type.
' GetStringConexao routes on location to the private builders, and the GetDefault wrappers call
' the same builders with a server type read from MireriaConfig. Every value comes from
' MireriaConfig settings or from the Informacoes.PastaExecutavel folder. The shared Database
' property is state common to all callers: when set, it overrides the configured catalog or file
' in the remote builders.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Imports Mireria.Configuracao
Imports Mireria.Configuracao.Enuns
Imports System.IO

Namespace Util
    Public Class StringConexaoFactory
        ''' <summary>
        ''' When not Nothing, this replaces the configured database name (or the Jet file path) in
        ''' every remote builder. An empty string still counts as set, because only Nothing is
        ''' tested.
        ''' </summary>
        Public Shared Property Database As String

        ''' <summary>
        ''' Routes by location to the matching builder, and any other TipoLocal value raises
        ''' ArgumentException. The remote path uses that builder's default timeout argument of 1.
        ''' </summary>
        Public Overloads Shared Function GetStringConexao(tipoDriver As TipoServidor, tipoLocal As TipoLocal) As String
            Select Case tipoLocal
                Case TipoLocal.Loca
                    Return GetStringConexaoLocal(tipoDriver)
                Case TipoLocal.Remota
                    Return GetStringConexaoRemota(tipoDriver)
                Case TipoLocal.Mesas
                    Return GetStringConexaoMesas(tipoDriver)
                Case Else
                    Throw New ArgumentException("Opção inválida", "tipoDriver")
            End Select
        End Function

        ''' <summary>
        ''' Chooses the provider by server type. SQAZure gets a hand-built .sdf string, and ACCESS
        ''' gets the Jet cache.mdb only when Modulos_ForcarCacheAccess is on. MySql points at the
        ''' configured mobility server, and every other type gets the dados.sdf path.
        ''' </summary>
        Private Shared Function GetStringConexaoLocal(tipoDriver As TipoServidor) As String
            If tipoDriver = TipoServidor.SQAZure Then
                ' The file is cache\dados.sdf beside the executable, with Max Database Size fixed
                ' at 4091.
                Return String.Format("Data Source={0};Max Database Size=4091;Persist Security Info=False;", Path.Combine(Informacoes.PastaExecutavel, "cache\dados.sdf"))
            ElseIf tipoDriver = TipoServidor.ACCESS Then
                If MireriaConfig.Modulos_ForcarCacheAccess Then
                    Dim builder As New OleDbConnectionStringBuilder() With {
                        .Provider = "Microsoft.Jet.OLEDB.4.0",
                        .DataSource = Informacoes.PastaExecutavel() + "\Cache\cache.mdb"
                    }
                    ' The Jet password is set through the indexer because
                    ' OleDbConnectionStringBuilder has no typed property for this
                    ' provider-specific key.
                    builder.Item("Jet OLEDB:Database Password") = "JET_PASSWORD_PLACEHOLDER"
                    Return builder.ToString()
                Else
                    Return New SqlConnectionStringBuilder() With {
                        .DataSource = Path.Combine(Informacoes.PastaExecutavel, "cache\dados.sdf"),
                        .PersistSecurityInfo = False
                    }.ToString()
                End If
            ElseIf tipoDriver = TipoServidor.MySql Then
                ' AllowZeroDateTime lets zero dates be read back as MySqlDateTime values instead
                ' of failing, and the pool is capped at 100 connections.
                Dim sb As New MySqlConnectionStringBuilder With
                {
                    .Server = MireriaConfig.Mobilidade_Servidor,
                    .Database = MireriaConfig.Mobilidade_ServidorDatabase,
                    .UserID = MireriaConfig.Mobilidade_ServidorUsuario,
                    .Password = MireriaConfig.Mobilidade_ServidorSenha,
                    .AllowZeroDateTime = True,
                    .MaximumPoolSize = 100
                }

                Return sb.ToString
            Else
                Return New SqlConnectionStringBuilder() With {
                    .DataSource = Path.Combine(Informacoes.PastaExecutavel, "cache\dados.sdf"),
                    .PersistSecurityInfo = False
                }.ToString()
            End If
        End Function

        ''' <summary>
        ''' Mirrors GetStringConexaoLocal, but the files are dados_tmp.sdf and cache_tmp.mdb, placed
        ''' directly in the executable folder rather than under cache. MySql still points at the
        ''' same mobility server.
        ''' </summary>
        Private Shared Function GetStringConexaoCacheTemporario(tipoDriver As TipoServidor) As String
            If tipoDriver = TipoServidor.SQAZure Then
                Return New SqlConnectionStringBuilder() With {
                    .DataSource = Path.Combine(Informacoes.PastaExecutavel, "dados_tmp.sdf"),
                    .PersistSecurityInfo = False
                }.ToString()
            ElseIf tipoDriver = TipoServidor.ACCESS Then
                If MireriaConfig.Modulos_ForcarCacheAccess Then
                    Dim builder As New OleDbConnectionStringBuilder() With {
                        .Provider = "Microsoft.Jet.OLEDB.4.0",
                        .DataSource = Informacoes.PastaExecutavel + "\cache_tmp.mdb"
                    }
                    builder.Item("Jet OLEDB:Database Password") = "JET_PASSWORD_PLACEHOLDER"
                    Return builder.ToString()
                Else
                    Return New SqlConnectionStringBuilder() With {
                    .DataSource = Path.Combine(Informacoes.PastaExecutavel, "dados_tmp.sdf"),
                    .PersistSecurityInfo = False
                }.ToString()
                End If
            ElseIf tipoDriver = TipoServidor.MySql Then
                Dim sb As New MySqlConnectionStringBuilder With
                {
                    .Server = MireriaConfig.Mobilidade_Servidor,
                    .Database = MireriaConfig.Mobilidade_ServidorDatabase,
                    .UserID = MireriaConfig.Mobilidade_ServidorUsuario,
                    .Password = MireriaConfig.Mobilidade_ServidorSenha,
                    .AllowZeroDateTime = True,
                    .MaximumPoolSize = 100
                }

                Return sb.ToString
            Else
                Return New SqlConnectionStringBuilder() With {
                    .DataSource = Path.Combine(Informacoes.PastaExecutavel, "dados_tmp.sdf"),
                    .PersistSecurityInfo = False
                }.ToString()
            End If
        End Function

        ''' <summary>
        ''' Builds the same Jet string as the forced-ACCESS branch of GetStringConexaoLocal
        ''' (Cache\cache.mdb) without consulting Modulos_ForcarCacheAccess.
        ''' </summary>
        Private Shared Function GetStringConexaoCacheLegado(tipoDriver As TipoServidor) As String
            Dim builder As New OleDbConnectionStringBuilder() With {
                   .Provider = "Microsoft.Jet.OLEDB.4.0",
                   .DataSource = Informacoes.PastaExecutavel + "\Cache\cache.mdb"
               }
            builder.Item("Jet OLEDB:Database Password") = "JET_PASSWORD_PLACEHOLDER"
            Return builder.ToString()
        End Function

        ''' <summary>
        ''' SQAZure yields a SQL Server string. SqlCe and MySql reuse the local string, and every
        ''' other type gets a Jet string.
        ''' </summary>
        Private Overloads Shared Function GetStringConexaoRemota(tipoDriver As TipoServidor, Optional ByVal timeout As Integer = 1) As String
            Dim str As String
            If tipoDriver = TipoServidor.SQAZure Then
                ' Authentication type 0 selects integrated security, and any other value sends the
                ' configured user and password.
                If MireriaConfig.ServidorTipoAutenticacao = 0 Then
                    str = New SqlConnectionStringBuilder() With
       {
           .DataSource = MireriaConfig.ServidorEndereco,
           .InitialCatalog = IIf(Database Is Nothing, MireriaConfig.ServidorBancoDados, Database),
           .IntegratedSecurity = True
       }.ToString()
                Else
                    ' The port is appended after a comma. For example, ServidorEndereco "srv" with
                    ' ServidorPorta "1433" gives Server=srv,1433, while an empty port leaves
                    ' Server=srv. The timeout comes from ServidorTimeout, not from the timeout
                    ' parameter.
                    str = String.Format("Server={0};Database={1};User Id={2};Password={3};Connection Timeout={4}", MireriaConfig.ServidorEndereco & IIf(String.IsNullOrEmpty(MireriaConfig.ServidorPorta), String.Empty, "," & MireriaConfig.ServidorPorta), IIf(Database Is Nothing, MireriaConfig.ServidorBancoDados, Database), MireriaConfig.ServidorUsuario, MireriaConfig.ServidorSenha, MireriaConfig.ServidorTimeout)
                End If
                Return str
            End If

            If tipoDriver = TipoServidor.SqlCe Then Return GetStringConexaoLocal(tipoDriver)
            ' MySQL is a server already: the local string names the one database.
            If tipoDriver = TipoServidor.MySql Then Return GetStringConexaoLocal(tipoDriver)
            ' In the Jet fallback, ServidorEndereco serves as the .mdb file path unless Database
            ' is set, and ServidorSenha becomes the database password.
            Return String.Format("Provider=Microsoft.Jet.OLEDB.4.0;Persist Security Info=False;Data Source={0};Jet OLEDB:Database Password={1};", IIf(Database Is Nothing, MireriaConfig.ServidorEndereco, Database), MireriaConfig.ServidorSenha)
        End Function

        ''' <summary>
        ''' Only MySql and ACCESS are handled here, and other types throw NotSupportedException.
        ''' </summary>
        Private Shared Function GetStringConexaoMesas(tipoDriver As TipoServidor) As String
            If tipoDriver = TipoServidor.MySql Then
                Dim sb As New MySqlConnectionStringBuilder()
                Dim servidor, porta As String
                With sb
                    ' Mobilidade_Servidor may carry "host:port". For example, "host:3307" gives
                    ' server "host" and port 3307, while "host" alone leaves Port at the builder
                    ' default.
                    servidor = Split(MireriaConfig.Mobilidade_Servidor, ":")(0)
                    porta = If(Split(MireriaConfig.Mobilidade_Servidor, ":").Count > 1, Split(MireriaConfig.Mobilidade_Servidor, ":")(1), "")

                    If Not String.IsNullOrEmpty(porta) Then
                        .Port = porta
                    End If

                    .Server = servidor
                    .Database = MireriaConfig.Mobilidade_ServidorDatabase
                    .UserID = MireriaConfig.Mobilidade_ServidorUsuario
                    .Password = MireriaConfig.Mobilidade_ServidorSenha
                    .MaximumPoolSize = 100
                    ' Unlike the local MySql string, zero dates are not kept raw;
                    ' ConvertZeroDateTime turns them into DateTime.MinValue.
                    .AllowZeroDateTime = False
                    .ConvertZeroDateTime = True
                End With

                Return sb.ToString
            End If

            If tipoDriver = TipoServidor.ACCESS Then
                ' The Jet file path for the table server comes from ServidorMesas.
                Return String.Format("Provider=Microsoft.Jet.OLEDB.4.0;Data Source={0};Jet OLEDB:Database Password={1};", MireriaConfig.ServidorMesas, "jet_password_placeholder")
            End If

            Throw New NotSupportedException()
        End Function

        Public Shared Function GetDefaultStringConnectionLocal() As String
            ' Each of these wrappers passes MireriaConfig.ServidorTipo, so the configured server
            ' type decides the provider.
            Return StringConexaoFactory.GetStringConexaoLocal(MireriaConfig.ServidorTipo)
        End Function

        Public Shared Function GetDefaultStringConnectionCacheTemporario() As String
            Return StringConexaoFactory.GetStringConexaoCacheTemporario(MireriaConfig.ServidorTipo)
        End Function

        Public Shared Function GetDefaultStringConnectionCacheLegado() As String
            Return StringConexaoFactory.GetStringConexaoCacheLegado(MireriaConfig.ServidorTipo)
        End Function

        Public Shared Function GetDefaultStringConnectionRemoto() As String
            ' The timeout of 1 is passed explicitly, matching the dispatcher's default.
            Return StringConexaoFactory.GetStringConexaoRemota(MireriaConfig.ServidorTipo, 1)
        End Function

        Public Shared Function GetDefaultStringConnectionMySql() As String
            ' Always builds the table-server MySql string, whatever server type is configured.
            Return StringConexaoFactory.GetStringConexaoMesas(TipoServidor.MySql)
        End Function

        Public Shared Function GetDefaultStringConnectionMesas() As String
            ' BAR_TipoBanco chooses between the MySql and Jet table-server strings.
            Return StringConexaoFactory.GetStringConexaoMesas(MireriaConfig.BAR_TipoBanco)
        End Function

        ''' <summary>
        ''' Takes every setting as an argument instead of reading MireriaConfig, but the shared
        ''' Database still overrides BancoDados when it is set.
        ''' </summary>
        Public Overloads Shared Function GetStringConexaoRemota(tipoDriver As Integer, ServidorEndereco As String, ServidorTipoAutenticacao As String, BancoDados As String, ServidorUsuario As String, ServidorSenha As String, ServidorPorta As String, ServidorTimeout As String) As String
            Dim str As String
            ' This overload tests SqlServer, whereas the configuration-based overload tests
            ' SQAZure.
            If tipoDriver = TipoServidor.SqlServer Then
                If ServidorTipoAutenticacao = 0 Then
                    str = $"Data Source={ServidorEndereco};Initial Catalog={IIf(Database Is Nothing, BancoDados, Database)};Integrated Security=true"
                Else
                    ' Placeholder {5} puts ",port" right after the address, so "srv" with "1433"
                    ' gives Server=srv,1433.
                    str = String.Format("Server={0}{5};Database={1};User Id={2};Password={3};Connection Timeout={4}", ServidorEndereco, IIf(Database Is Nothing, BancoDados, Database), ServidorUsuario, ServidorSenha, ServidorTimeout, IIf(String.IsNullOrEmpty(ServidorPorta), String.Empty, "," & ServidorPorta))
                End If
            Else
                ' For MySql the port goes in its own Port key rather than after a comma, and the
                ' string is returned at once with the pool capped at 100.
                If tipoDriver = TipoServidor.MySql Then Return String.Format("Server={0};Port={5};Database={1};Uid={2};Pwd={3};maximumpoolsize=100", ServidorEndereco, IIf(Database Is Nothing, BancoDados, Database), ServidorUsuario, ServidorSenha, ServidorTimeout, IIf(String.IsNullOrEmpty(ServidorPorta), String.Empty, ServidorPorta))
                ' Any other type gets a Jet string, where ServidorEndereco acts as the .mdb path
                ' unless Database is set.
                str = String.Format("Provider=Microsoft.Jet.OLEDB.4.0;Persist Security Info=False;Data Source={0};Jet OLEDB:Database Password={1};", IIf(Database Is Nothing, ServidorEndereco, Database), ServidorSenha)
            End If
            Return str
        End Function
    End Class
End Namespace
