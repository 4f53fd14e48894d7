' Records audit entries and sends them to a remote audit service. Lancar writes a simple record
' straight to the server database, while LancarAuditoriaCache stores a fuller record in the local
' database for later sending. IniciarAcaoDeEnviarAuditoriasParaAPI starts a background task that
' purges old sent rows, then repeatedly posts unsent rows through LancarAlrarelAudit and marks
' them sent, pausing between passes until PararAcaoDeEnviarAuditorias cancels the shared token.
' The two Obter methods query the same service for cancellation audits of one day and shift.
' Failures are logged and swallowed rather than thrown.
Option Compare Text

Imports CalraRio.ApiManager.Controller.Integracao.Auditoria
Imports CalraRio.ApiManager.Integracao.Auditoria.Model
Imports Mireria.Configuracao
Imports Mireria.Configuracao.Enuns
Imports Mireria.Controles
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util

Imports System.Threading
Namespace Util
''' <summary>
''' Holds only shared members, so the task and token fields are process-wide and a second start is
''' refused while the first loop is still running.
''' </summary>
Public Class Auditoria

     

#Region "Métodos Antigos"

    ''' <summary>
    ''' Writes a short record straight to the server database. Nothing is queued locally, so the
    ''' record is dropped when the system is offline. Errors are logged and not rethrown, so a
    ''' failed write never interrupts the caller.
    ''' </summary>
    Public Shared Sub Lancar(texto As String, Optional strUsuario As String = "")

        ' Servers of type SHOPINTEGRATION get no records from this method at all.
        If MireriaConfig.ServidorTipo = Enuns.TipoServidor.SHOPINTEGRATION Then Exit Sub

        Try
            If Not Informacoes.SistemaOFFLINE Then
                Dim registroAuditoria As Global.Mireria.DataManager.Modelo.Auditoria = New Global.Mireria.DataManager.Modelo.Auditoria()
                registroAuditoria.Acao = texto
                ' Datas holds day-month-year only, while Horas repeats the date and appends the
                ' time in 24-hour form.
                registroAuditoria.Datas = DateTime.Now.ToString("dd-MM-yyyy")
                registroAuditoria.Horas = DateTime.Now.ToString("dd-MM-yyyy HH:mm:ss")
                If strUsuario = String.Empty Then
                    ' A missing user name falls back to the name of the logged-in seller.
                    registroAuditoria.Usuario = Sessao.VendedorLogado.Nome
                Else
                    registroAuditoria.Usuario = strUsuario
                End If

                ControleFactory(Of Global.Mireria.DataManager.Modelo.Auditoria).
                    GetServer.Inserir(registroAuditoria, False)
            End If
        Catch ex As Exception
            LogException.Main(ex, "", True)
        End Try
    End Sub

#End Region

#Region "Métodos Novos"

    ''' <summary>
    ''' Shared by the starter, the loop and PararAcaoDeEnviarAuditorias: the loop polls this
    ''' source's token and the stop method cancels it. Each start replaces it with a new source.
    ''' </summary>
    Private Shared _cancellationTokenSource As CancellationTokenSource
    ''' <summary>
    ''' The running sender loop. It is checked before a start so that no second loop is created
    ''' while this one is incomplete, and it is waited on when stopping.
    ''' </summary>
    Private Shared _backgroundTask As Task

    ''' <summary>
    ''' Lança uma auditoria apenas no banco de dados interno do alrarel shop,
    ''' ela será enviada para o servidor pela função em 2º plano.
    ''' </summary>
    Public Shared Sub LancarAuditoriaCache(descricaoDaAcao As String,
                                          origemLancamento As String,
                                          origemLancamentoId As String,
                                          Optional usuarioId As Integer = 0,
                                          Optional justificativa As String = "",
                                          Optional nomeForm As String = "",
                                          Optional adicional As String = "",
                                          Optional usuarioAutorizacaoId As Integer = 0)
        ' Does nothing when auditing is disabled. The row goes only to the local database, and the
        ' background loop later posts it and marks it sent. Exceptions are logged, so the caller
        ' never sees a failure.
        If Not MireriaConfig.Auditoria_Habilitar Then Exit Sub

        Try
            Dim usuarioNome As String = Nothing
            Dim usuarioAutorizacaoNome As String = Nothing
            ' Fills both names and may replace both ids: a user id of 0 becomes the logged-in
            ' seller, and under SHOPINTEGRATION the ids are swapped for BriveVoUsuarioID.
            SetUsuarioAndUsuarioAutorizacaoByRef(usuarioId, usuarioAutorizacaoId, usuarioNome, usuarioAutorizacaoNome)

            ' operation_date uses the yyyy-MM-dd HH:mm:ss format. The sender later matches the row
            ' by this text plus the description, and the purge casts it to a date. shift is empty
            ' when no open cash register is found.
            Dim auditoria As New AlrarelAudits() With
                {
                    .action_description = descricaoDaAcao,
                    .additional = adicional,
                    .company_identification = Sessao.EmpresaLogada.CNPJ,
                    .justification = justificativa,
                    .operation_date = Date.Now.ToString("yyyy-MM-dd HH:mm:ss"),
                    .origin_launch = origemLancamento,
                    .origin_launch_id = origemLancamentoId,
                    .screen = nomeForm,
                    .shift = GetTurno(),
                    .source_application = "pdv", 'Corresponde a este próprio aplicativo.
                    .target_application = "brivevo",
                    .user_authorization_id = usuarioAutorizacaoId,
                    .user_authorization_name = usuarioAutorizacaoNome,
                    .user_id = usuarioId,
                    .user_name = usuarioNome
                }

            Dim cAudit As ControleBase(Of AlrarelAudits) = ControleFactory(Of AlrarelAudits).GetLocal
            cAudit.Inserir(auditoria, False)

        Catch ex As Exception
            LogException.Main(ex, $"Auditoria.LancarAuditoriaCache: {ex.Message}", True)
        End Try

    End Sub

    ''' <summary>
    ''' Cria e inicia uma tarefa para percorrer o banco de dados local e enviar as auditorias
    ''' ao servidor de auditoria.
    ''' </summary>
    Public Shared Sub IniciarAcaoDeEnviarAuditoriasParaAPI()
        If Not MireriaConfig.Auditoria_Habilitar Then
            Exit Sub
        End If

        'Valida se a thread passada já foi executada, para evitar que threads duplicadas sejam criadas.
        If _backgroundTask IsNot Nothing AndAlso Not _backgroundTask.IsCompleted Then
            Exit Sub
        End If

        'Inicia o token de cancelamento da operação.
        _cancellationTokenSource = New CancellationTokenSource()

        'Cria uma tarefa em pado com a auditoria.
        _backgroundTask = Task.Run(
            Sub()
                ' Created once per task and reused for every pass of the loop.
                Dim cAudit As ControleBase(Of AlrarelAudits) = ControleFactory(Of AlrarelAudits).GetLocal

                'deleta as auditorias antigas para não aumentar muito o banco de dados.
                DeletarAuditoriasAntigas(cAudit)

                'Verifica se a tarefa em background já foi cancelada.
                Do While Not _cancellationTokenSource.Token.IsCancellationRequested

                    Try
                        ' If this pass throws, the catch below logs it and the next pass starts at
                        ' once, because the delay after it is skipped.
                        PercorrerAuditoriasEnviandoParaServidor(cAudit)

                        'Aguarda o tempo pedido para enviar as próximas auditorias.
                        AnalisarSeIntervaloDeVerificacaoEstaCorreto()
                        ' Example: an interval setting of 45 gives a 45-second pause. An empty
                        ' value, or one below 1, was reset to 60 just above.
                        Dim tempoEmSegundosParaAguardar As TimeSpan =
                            TimeSpan.FromSeconds(MireriaConfig.Auditoria_IntervaloVerificarNovamenteEmSegundos)
                        ' Blocks this worker thread. Passing the token lets
                        ' PararAcaoDeEnviarAuditorias cut the wait short, which surfaces as
                        ' OperationCanceledException.
                        Task.Delay(tempoEmSegundosParaAguardar, _cancellationTokenSource.Token).GetAwaiter().GetResult()
                    Catch ex As OperationCanceledException
                        ' Cancellation during the wait ends the task, which lets the Wait in
                        ' PararAcaoDeEnviarAuditorias return.
                        Exit Sub
                    Catch ex As Exception
                        ' Any other error is logged and the loop keeps running until it is
                        ' cancelled.
                        LogException.Main(ex, "", True)
                    End Try
                Loop

            End Sub, _cancellationTokenSource.Token)

    End Sub

    ''' <summary>
    ''' Corrects the interval setting in place, so the fixed value stays in MireriaConfig for later
    ''' passes.
    ''' </summary>
    Private Shared Sub AnalisarSeIntervaloDeVerificacaoEstaCorreto()
        ' Both checks fall back to 60 seconds: one for an empty value, the other for anything
        ' below 1, such as 0 or -5.
        If String.IsNullOrEmpty(MireriaConfig.Auditoria_IntervaloVerificarNovamenteEmSegundos) Then
            MireriaConfig.Auditoria_IntervaloVerificarNovamenteEmSegundos = 60
        End If

        If MireriaConfig.Auditoria_IntervaloVerificarNovamenteEmSegundos < 1 Then
            MireriaConfig.Auditoria_IntervaloVerificarNovamenteEmSegundos = 60
        End If
    End Sub

    ''' <summary>
    ''' Percorre todos as auditorias com Enviado=0 procurando auditorias antigas para enviar.
    ''' </summary>
    Private Shared Sub PercorrerAuditoriasEnviandoParaServidor(cAudit As ControleBase(Of AlrarelAudits))
        ' Only rows still flagged Enviado = 0 are sent. Rows whose post fails stay at 0 and are
        ' picked up again on the next pass.
        Dim listaParaEnviar As List(Of AlrarelAudits) = cAudit.BuscarByField("Enviado", 0)

        For Each audiTemp As AlrarelAudits In listaParaEnviar
            ' Returns Nothing when auditing is off or the post throws, in which case the row is
            ' left untouched.
            Dim auditENviada As Audit = Util.Auditoria.LancarAlrarelAudit(audiTemp)
            If Not IsNothing(auditENviada) Then
                ' Single quotes are doubled so that values containing an apostrophe still fit
                ' inside the SQL string literals below.
                Dim dataOperacao As String = Replace(audiTemp.operation_date, "'", "''")
                Dim descricaoAcao As String = Replace(audiTemp.action_description, "'", "''")
                ' Stores the server's id, control_id and created_at together with the sent flag.
                ' Rows are matched by operation date and description rather than by a key, so
                ' local rows sharing both values are updated together.
                Dim sqlAtt As String = "UPDATE alrarel_audits SET Enviado = 1," &
                    $"ID = '{auditENviada.id}'," &
                    $"control_id = '{auditENviada.control_id}'," &
                    $"created_at = '{auditENviada.created_at}' " &
                    $"WHERE [operation_date] LIKE '{dataOperacao}' AND " &
                    $"[action_description] Like '{descricaoAcao}'"

                cAudit.ExecutarComando(sqlAtt)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Removes sent rows older than the configured number of days, defaulting to 7 when that
    ''' setting is empty or below 1. It runs once each time the sender task starts, not on every
    ''' pass.
    ''' </summary>
    Private Shared Sub DeletarAuditoriasAntigas(cAudit As ControleBase(Of AlrarelAudits))
        If String.IsNullOrEmpty(MireriaConfig.Auditoria_DiasParaDeletarAntigas) Then
            MireriaConfig.Auditoria_DiasParaDeletarAntigas = 7
        End If

        If MireriaConfig.Auditoria_DiasParaDeletarAntigas < 1 Then
            MireriaConfig.Auditoria_DiasParaDeletarAntigas = 7
        End If

        ' Example: with 7, a sent row whose operation_date is 8 days old is deleted, while unsent
        ' rows stay whatever their age. The condition uses CAST, DATEADD and GETDATE, so the
        ' stored date text must convert to DATETIME.
        cAudit.Deletar($"Enviado = 1 AND CAST([operation_date] AS DATETIME) <= DATEADD(DAY, -{MireriaConfig.Auditoria_DiasParaDeletarAntigas}, GETDATE())")

    End Sub

    ''' <summary>
    ''' Para a task de enviar auditorias.
    ''' </summary>
    Public Shared Sub PararAcaoDeEnviarAuditorias()

        ' There is nothing to stop if the sender was never started.
        If _cancellationTokenSource IsNot Nothing Then
            _cancellationTokenSource.Cancel()
            ' Blocks the caller until the loop exits. A pass that is already posting rows finishes
            ' before the cancellation is seen at the delay or at the loop check.
            _backgroundTask?.Wait()
        End If

    End Sub

    ''' <summary>
    ''' Recebe uma auditoria e envia para a API da alrarel.
    ''' </summary>
    Public Shared Function LancarAlrarelAudit(auditoria As AlrarelAudits) As Audit

        ' Returns Nothing when auditing is off, and the background sender treats that as not sent.
        If Not MireriaConfig.Auditoria_Habilitar Then Return Nothing

        Try
            ' The destination and company come from the stored record, so a cached row is posted
            ' under the company recorded when it was created. The environment is fixed to
            ' production.
            Dim configAudit As New ConfigAudits() With
                {
                    .AppDestino = auditoria.target_application,
                    .Cnpj = auditoria.company_identification,
                    .EnvironmentWS = EnvironmentServer.Prod
                }
            'Teste - Alterar aqui do ambiente se for testar.

            Dim audit As New Audit() With
                {
                    .action_description = auditoria.action_description,
                    .additional = auditoria.additional,
                    .company_identification = auditoria.company_identification,
                    .justification = auditoria.justification,
                    .operation_date = auditoria.operation_date,
                    .origin_launch = auditoria.origin_launch,
                    .origin_launch_id = IIf(IsNothing(auditoria.origin_launch_id), 0, auditoria.origin_launch_id),
                    .screen = auditoria.screen,
                    .shift = auditoria.shift,
                    .source_application = auditoria.source_application,
                    .target_application = auditoria.target_application,
                    .user_authorization_id = auditoria.user_authorization_id,
                    .user_authorization_name = auditoria.user_authorization_name,
                    .user_id = auditoria.user_id,
                    .user_name = auditoria.user_name
                }

            Dim auditController As New ControllerAudit(configAudit)
            ' The returned Audit carries the id, control_id and created_at that
            ' PercorrerAuditoriasEnviandoParaServidor writes back into the local row.
            Dim auditRetorno = auditController.PostAudit(audit)

            Return auditRetorno
        Catch ex As Exception
            ' Any failure, including a network error, is logged and reported as Nothing instead of
            ' being thrown.
            LogException.Main(ex, "", True)
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Faz uma pesquisa na API da Alrarel por todas as auditorias do tipo "cancelamento"
    ''' para a data e turno especificados.
    ''' </summary>
    ''' <returns></returns>
    Public Shared Function ObterAuditoriasCaixaCanceladas(dataAbertura As DateTime, turno As Integer) As List(Of Audit)
        ' Starts as an empty list, so disabled auditing and a failed request both give an empty
        ' result rather than Nothing.
        Dim resultado As New List(Of Audit)
        If Not MireriaConfig.Auditoria_Habilitar Then
            Return resultado
        End If
        Try
            ' Queries with the logged-in company's CNPJ, not a stored one, and always against
            ' production.
            Dim configAudit As New ConfigAudits() With
                {
                    .AppDestino = "brivevo",
                    .Cnpj = Sessao.EmpresaLogada.CNPJ,
                    .EnvironmentWS = EnvironmentServer.Prod
                }
            ' Teste - Alterar aqui se for testar.

            Dim auditoria As New AuditFilters() With
                {
                    .LancamentoOrigem = "cancelamento",
                    .DateStart = dataAbertura.ToString("yyyy-MM-dd"),
                    .DateEnd = dataAbertura.ToString("yyyy-MM-dd"),
                    .Shift = turno
                }

            Dim auditController As New ControllerAudit(configAudit)
            ' Start and end are both the opening day as yyyy-MM-dd, so the time part of
            ' dataAbertura is ignored and one whole day is searched for the given shift.
            Dim auditRetorno As List(Of Audit) = auditController.GetAudits(auditoria)

            resultado = auditRetorno
        Catch ex As Exception
            LogException.Main(ex, "", True)
        End Try

        Return resultado
    End Function

    ''' <summary>
    ''' faz uma pesquisa na api da alrarel por todas as auditorias que tiveram lançamento de item cancelado
    ''' para o dia do parametro e turno especificado
    ''' </summary>
    ''' <returns></returns>
    Public Shared Function ObterAuditoriasCaixaItensCancelados(dataAbertura As Date, turno As Integer) As List(Of Audit)
        ' Same shape as ObterAuditoriasCaixaCanceladas; only the origin filter differs.
        Dim resultado As New List(Of Audit)
        If Not MireriaConfig.Auditoria_Habilitar Then
            Return resultado
        End If
        Try
            Dim configAudit As New ConfigAudits() With
                {
                    .AppDestino = "brivevo",
                    .Cnpj = Sessao.EmpresaLogada.CNPJ,
                    .EnvironmentWS = EnvironmentServer.Prod
                }
            ' Teste - Alterar aqui se for testar.

            Dim auditoria As New AuditFilters() With
                {
                    .LancamentoOrigem = "cancelamento_item,cancelamento_item_venda",
                    .DateStart = dataAbertura.ToString("yyyy-MM-dd"),
                    .DateEnd = dataAbertura.ToString("yyyy-MM-dd"),
                    .Shift = turno
                }

            Dim auditController As New ControllerAudit(configAudit)
            ' The origin filter lists two origins separated by a comma, so one request covers both
            ' kinds of cancelled item.
            Dim auditRetorno As List(Of Audit) = auditController.GetAudits(auditoria)

            resultado = auditRetorno
        Catch ex As Exception
            LogException.Main(ex, "", True)
        End Try

        Return resultado
    End Function

    ''' <summary>
    ''' Resolves the user and the authorising user through ByRef parameters, so LancarAuditoriaCache
    ''' receives the adjusted ids together with the names.
    ''' </summary>
    Private Shared Sub SetUsuarioAndUsuarioAutorizacaoByRef(ByRef usuarioId As Integer,
                                                     ByRef usuarioAutorizacaoId As Integer,
                                                     ByRef usuarioNome As String,
                                                     ByRef usuarioAutorizacaoNome As String)
        ' Seta os campos de usuário e usuário de autorização.
        usuarioNome = ""
        ' Se não foi passado nenhum usuário, vamos colocar o usuário logado no campo.
        If String.IsNullOrEmpty(usuarioId) Or usuarioId = 0 Then
            ' An id of 0 means no user was given, so the logged-in seller is used. Example:
            ' usuarioId 0 with seller 12 logged in gives id 12 before the lookup below.
            usuarioId = Sessao.VendedorLogado.ID
            usuarioNome = Sessao.VendedorLogado.Nome
        End If
        ' When the local lookup finds the seller, its name and id replace whatever was set above.
        ' When it does not, the values from the caller or the session stay.
        Dim usuario As Vendedor = GetVendedorById(usuarioId)
        If Not IsNothing(usuario) Then
            usuarioNome = usuario.Nome
            usuarioId = usuario.ID
            ' Se estiver usando o servidor brivevo, o usuário levará o campo BriveVoUsuarioID, que é o ID
            ' vindo do servidor central brivevo.
            If MireriaConfig.ServidorTipo = TipoServidor.SHOPINTEGRATION Then
                usuarioId = usuario.BriveVoUsuarioID
            End If
        End If

        ' The authorising name stays empty if no seller matches usuarioAutorizacaoId, and in that
        ' case the id keeps the value passed in.
        usuarioAutorizacaoNome = ""
        If Not String.IsNullOrEmpty(usuarioAutorizacaoId) Or usuarioAutorizacaoId = 0 Then
            Dim usuarioAutorizacao As Vendedor = GetVendedorById(usuarioAutorizacaoId)
            If Not IsNothing(usuarioAutorizacao) Then
                usuarioAutorizacaoId = usuarioAutorizacao.ID
                usuarioAutorizacaoNome = usuarioAutorizacao.Nome
                ' Se estiver usando o servidor brivevo, o usuário levará o campo BriveVoUsuarioID, que é o ID
                ' vindo do servidor central brivevo.
                If MireriaConfig.ServidorTipo = TipoServidor.SHOPINTEGRATION Then
                    usuarioAutorizacaoId = usuarioAutorizacao.BriveVoUsuarioID
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Returns the shift of the logged-in seller's open cash register, or an empty string when none
    ''' is open.
    ''' </summary>
    Private Shared Function GetTurno() As String
        Dim cRegistro As ControleBase(Of CaixaRegistro) = ControleFactory(Of CaixaRegistro).GetLocal
        ' Points this controller at the SQLite store before querying.
        cRegistro.Servidor = TipoServidor.sqlite
        'Buscamos o registro aberto.
        Dim registro As CaixaRegistro = cRegistro.BuscarByWhere($"LojaOrigem='{Sessao.VendedorLogado.Loja}' AND OPERADOR={Sessao.VendedorLogado.ID} AND Fechado = 0").
                OrderByDescending(Function(x) x.DataAbertura).FirstOrDefault
        ' If several registers are open for this store and operator, the descending sort above
        ' makes the one with the latest DataAbertura win.
        If (Not IsNothing(registro)) Then
            Return registro.Turno
        End If
        Return ""
    End Function

    ''' <summary>
    ''' Looks the seller up through the local connection string and gives Nothing when no row
    ''' matches.
    ''' </summary>
    Private Shared Function GetVendedorById(id As Long) As Vendedor

        Dim controleVendedor As New ControleVendedor(Global.Mireria.DataManager.Util.
                                                     StringConexaoFactory.GetDefaultStringConnectionLocal)

        Dim usuario As Vendedor = controleVendedor.BuscarById(id)

        If Not IsNothing(usuario) Then
            Return usuario
        End If
        Return Nothing

    End Function

    ''' <summary>
    ''' Works out the movement date. With shift selection on, it is the open register's opening
    ''' date, or today at midnight when none is open. Otherwise it is the order date with the time
    ''' dropped.
    ''' </summary>
    Private Shared Function GetDataAtualDaMovimentacao(ByVal DataDoPedido As Date) As Date
        Dim datahora As Date
        Dim datahoraTemp As Date = DataDoPedido
        If MireriaConfig.Modulos_SelecionarTurno Then
            '' Buscamos o turno ativo e para qual o loja e operador estão alocados...
            Dim cRegistro As ControleBase(Of CaixaRegistro) = ControleFactory(Of CaixaRegistro).GetLocal
            cRegistro.Servidor = TipoServidor.sqlite
            'Buscamos o registro aberto.
            Dim registro As CaixaRegistro = cRegistro.BuscarByWhere($"LojaOrigem='{Sessao.VendedorLogado.Loja}' AND OPERADOR={Sessao.VendedorLogado.ID} AND Fechado = 0").
                OrderByDescending(Function(x) x.DataAbertura).FirstOrDefault
            If (Not IsNothing(registro)) Then
                datahora = registro.DataAbertura
            Else
                datahora = Date.Now.Date
            End If
        Else
            Try
                ' Nothing for a Date is its default value, so an unset order date is returned as
                ' is instead of being truncated.
                If DataDoPedido = Nothing Then
                    datahora = datahoraTemp
                Else
                    datahora = datahoraTemp.Date
                    ' Example: an order time of 15:42 becomes the same day at 00:00:00.
                    datahora = CDate(datahora.ToString("yyyy/MM/dd 00:00:00"))
                End If
            Catch ex As Exception
                ' A conversion failure falls back to the current date and time, not to midnight.
                datahora = Date.Now
            End Try
        End If
        Return datahora
    End Function

#End Region

End Class
End Namespace
