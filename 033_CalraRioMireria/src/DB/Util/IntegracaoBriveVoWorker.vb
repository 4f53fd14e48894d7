' Keeps the local sales database in step with the BriveVo back office and uploads pending sales to
' it. AtualizarTodos runs a fixed sequence of steps, each fetching one kind of record through
' ApiManagerController or the BriveVo provider and rewriting the matching local table; it counts
' failed steps and then refreshes the memory cache, and AtualizarTodosTask runs the same on a
' BackgroundWorker. EnviarPedidos and EnviarPedidosBriveVo push cash entries and local orders up
' and delete what the server accepted. Progress goes out through shared events, with
' SetIntervalStatusGeral and LancarEvento mapping each step onto a 0–100 overall bar. Option
' Compare Text makes every = on strings here case-insensitive, including inside LINQ queries,
' while String.Equals stays case-sensitive.
Option Compare Text

Imports System.ComponentModel
Imports ApiFiscalNFeManager
Imports CalraRio.ApiManager.Controller
Imports CalraRio.ApiManager.Model
Imports CalraRio.Mireria.Dados
Imports CalraRio.Mireria.Dados.Atualizacao
Imports CalraRio.Mireria.MetodosUteis
Imports CalraRio.Mireria.BriveVo.Requests
Imports CalraRio.Mireria.Utils
Imports CalraRio.Mireria.Utils.Inicializar.MemoryCache
Imports CalraRio.Mireria.Util
Imports Mireria.Configuracao
Imports Mireria.DataManager
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Controle.Interfaces
Imports Mireria.DataManager.Driver
Imports Mireria.DataManager.MemoryCaching
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util
Imports DorvoTia.Lib.Core
Imports DorvoTia.Lib.Core.ApiProviders

Namespace DB.Util
    ''' <summary>
    ''' Most Atualizar* members are Private implementations of IAtualizacao, so outside code reaches
    ''' them through the interface or through AtualizarTodos. One instance exists, obtained from
    ''' GetInstancia, and it carries state between steps: fetched groups, promotions, the message
    ''' buffer and the payment order counter.
    ''' </summary>
    Public Class IntegracaoBriveVoWorker
        Implements IAtualizacao

#Region "Ctor"

        ''' <summary>
        ''' Runs AtualizarTodos(True) for AtualizarTodosTask, so a sync started this way never
        ''' blocks the calling thread.
        ''' </summary>
        Friend WithEvents MyBackgroundWorkerCadastros As BackgroundWorker
        ''' <summary>
        ''' Runs EnviarPedidosBriveVo for EnviarPedidos; only one upload runs at a time because
        ''' EnviarPedidos checks both IsBusy and _enviandoPedidos first.
        ''' </summary>
        Friend WithEvents MyBackgroundWorkerEnviarPedidos As BackgroundWorker

        ''' <summary>
        ''' Shared events, so handlers attach to the class rather than to an instance.
        ''' StatusAtualizacaoCache carries a per-step message with a step-local count (atual of
        ''' total), while StatusProgressoGeral carries the overall position on a 0–100 scale.
        ''' </summary>
        Public Shared Event StatusAtualizacaoCache(acaoAtual As String, percentual As Double, total As Long, style As ProgressBarStyle)
        Public Shared Event StatusProgressoGeral(percentual As Double, total As Long)
        ''' <summary>
        ''' Can fire twice for one background run: once from AtualizarTodos' Finally or
        ''' EnviarPedidosBriveVo, and once from RunWorkerCompleted. It also fires after
        ''' AtualizacaoCacheCancelada. Handlers must tolerate repeats.
        ''' </summary>
        Public Shared Event AtualizacaoCacheFinalizada()
        ''' <summary>
        ''' Raised with a message when at least one step of AtualizarTodos fails or the run throws,
        ''' but only when notificarErroUsuario is False; with True a MessageBox is shown instead.
        ''' </summary>
        Public Shared Event AtualizacaoCacheCancelada(erro As String)

        ''' <summary>
        ''' Sole instance handed out by GetInstancia; New is Private, so no other instance can be
        ''' created.
        ''' </summary>
        Private Shared worker As IntegracaoBriveVoWorker

        'campos estáticos compartilhados por todas instâncias
        Private Shared mListaMercadorias As List(Of Mercadoria)
        ''' <summary>
        ''' Last group list from AtualizarGrupos. AtualizarEstoque passes it to GetMercadorias, so
        ''' groups must be fetched first; if that step failed it holds the previous run's list or
        ''' Nothing.
        ''' </summary>
        Private Shared mListaGrupos As List(Of Grupo)
        ''' <summary>
        ''' Last neighbourhood list from AtualizarBairros; only that method reads it here.
        ''' </summary>
        Private Shared mListaBairros As List(Of Bairro)
        Public Property LogAtualizacao As List(Of String) Implements IAtualizacao.LogAtualizacao

        ''' <summary>
        ''' Bounds, on the 0–100 overall scale, of the step currently running; set by
        ''' SetIntervalStatusGeral and read by LancarEvento and AtualizarBairros.
        ''' </summary>
        Private progressoGeralLimiteInferior As Long = 0
        Private progressoGeralLimiteSuperior As Long = 0
        ''' <summary>
        ''' Collects reasons a step returned False, appended by AtualizarOutrosCadastros and
        ''' AtualizarFormasDePagamento; cleared at the start of AtualizarTodos and appended to the
        ''' AtualizacaoCacheCancelada message.
        ''' </summary>
        Private mensagens As New System.Text.StringBuilder

        ''' <summary>
        ''' IAtualizacao members; ConverterPromocao is set True by AtualizarPromocoes after
        ''' promotions are written.
        ''' </summary>
        Public Property ListaPromocoesAnteriores As List(Of MercadoriaPromocao) = New List(Of MercadoriaPromocao) Implements IAtualizacao.ListaPromocoesAnteriores
        Public Property ConverterPromocao As Boolean Implements IAtualizacao.ConverterPromocao

        ''' <summary>
        ''' Both workers report progress and accept cancellation; their handlers are wired by the
        ''' Handles clauses below because the fields are declared WithEvents.
        ''' </summary>
        Private Sub New()
            MyBackgroundWorkerCadastros = New BackgroundWorker
            MyBackgroundWorkerCadastros.WorkerReportsProgress = True
            MyBackgroundWorkerCadastros.WorkerSupportsCancellation = True
            MyBackgroundWorkerEnviarPedidos = New BackgroundWorker
            MyBackgroundWorkerEnviarPedidos.WorkerReportsProgress = True
            MyBackgroundWorkerEnviarPedidos.WorkerSupportsCancellation = True
        End Sub

        ''' <summary>
        ''' Lazily creates the MySQL-side controller for mesa goods and sets Servidor and Local
        ''' once; later calls reuse the same object held in mControleMesaMercadoria.
        ''' </summary>
        Private Function GetControleMesaMercadoria() As ControleMesaMercadoria
            If mControleMesaMercadoria Is Nothing Then
                mControleMesaMercadoria = New ControleMesaMercadoria(StringConexaoFactory.GetDefaultStringConnectionMySql)
                mControleMesaMercadoria.Servidor = MireriaConfig.BAR_TipoBanco
                mControleMesaMercadoria.Local = Enuns.TipoLocal.Restaurante
            End If
            Return mControleMesaMercadoria
        End Function

        ''' <summary>
        ''' Callers must go through this method, so instance fields such as mensagens and
        ''' ordemPagamento persist across every sync and upload run.
        ''' </summary>
        Public Overloads Shared Function GetInstancia() As IntegracaoBriveVoWorker
            'Se a variável "worker" é "Nothing", então ela ainda 
            'não foi instanciada, isso garante que apenas uma instância
            'dela será criada. O "worker" é compartilhado entre 
            'todas as instâncias do objeto, então somente a primeira
            'tentativa de criar uma instância deste objeto irá ter 
            'sucesso.
            If worker Is Nothing Then worker = New IntegracaoBriveVoWorker

            'Enquanto não for Nothing "worker" irá conter uma referência
            'compartilhada do objeto
            Return worker
        End Function

#End Region

#Region "Atualização geral"

        ''' <summary>
        ''' Each step returns False on failure and adds one to retornoCargas; the sequence continues
        ''' regardless, so one failed step does not stop later ones. Steps without their own Try
        ''' (AtualizarPromocoes, AtualizarEstoqueComposicao, AtualizarIndicadores) end the whole run
        ''' in the Catch when they throw. Example: if only AtualizarBairros fails, retornoCargas is
        ''' 1, the cancel event or MessageBox fires, the memory cache still refreshes, and the
        ''' result is False.
        ''' </summary>
        Public Function AtualizarTodos(Optional notificarErroUsuario As Boolean = False) As Boolean
            RaiseEvent StatusAtualizacaoCache("Iniciando atualização dos cadastros", 0, 0, ProgressBarStyle.Continuous)
            Dim retornoCargas As Integer = 0
            Try
                ' Resets the overall bar base and the message buffer because the single instance
                ' keeps them from the previous run.
                progressoGeralLimiteInferior = 0
                mensagens.Clear()

                ' ===========================
                '           Eventos
                ' ===========================

                ' Isto só remove clientes/mercadorias excluidos do servidor para o local
                If Not Me.AtualizarDelecoes() Then
                    retornoCargas += 1
                End If


                ' ===========================
                '           Grupos
                ' ===========================     
                If Not AtualizarGrupos() Then
                    ' Groups go first: AtualizarEstoque passes mListaGrupos to GetMercadorias and
                    ' fills listaMercadoriaPromocao, which AtualizarPromocoes reads a few steps
                    ' later.
                    retornoCargas += 1
                End If

                ' ===========================
                '            Estoque
                '            Estoque Loja
                '            Estoque Composição
                ' ===========================
                If Not Me.AtualizarEstoque() Then retornoCargas += 1
                If Not Me.AtualizarEstoqueLojas() Then retornoCargas += 1
                If Not Me.AtualizarEstoqueComposicao() Then retornoCargas += 1

                ' ===========================
                '          Promoções
                ' ===========================
                If Not Me.AtualizarPromocoes() Then retornoCargas += 1

                ' ===========================
                '         Clientes
                '         Clientes Tipos
                '         clientes Bairro (Lookup)
                ' ===========================
                If Not AtualizarCliente() Then retornoCargas += 1
                ' AtualizarCliente writes client types and neighbourhoods derived from the
                ' clients; AtualizarOutrosCadastros and AtualizarBairros run later and can replace
                ' those tables from the API when it returns rows, so this order decides which
                ' source wins.
                If Not Me.AtualizarClienteFones() Then retornoCargas += 1

                ' ===========================
                '       Outros cadastros
                '         Formas de pagamento
                '         Crédito cartões lojas
                '         Tipos de clientes
                ' ===========================

                If Not AtualizarOutrosCadastros() Then retornoCargas += 1

                ' Indicators are fetched only when the module is enabled; otherwise the step is
                ' not counted at all.
                If MireriaConfig.Modulos_SelecionarIndicador Then
                    If Not AtualizarIndicadores() Then retornoCargas += 1
                End If

                ' ===========================
                '           Bairros
                ' ===========================
                If Not AtualizarBairros() Then retornoCargas += 1

                If Not AtualizarConfiguracaoGeral() Then retornoCargas += 1

                ' Copies the local RestauranteObservacao rows, rebuilt by AtualizarGrupos earlier
                ' in this run, to the MySQL side.
                If MireriaConfig.Modulos_HabilitarBar Then
                    If Not AtualizarRestauranteObsevacoes() Then retornoCargas += 1
                End If

                ' With notificarErroUsuario False the failure goes out as an event carrying the
                ' collected mensagens; with True the user sees a fixed MessageBox and mensagens is
                ' not shown.
                If retornoCargas > 0 Then
                    If Not notificarErroUsuario Then
                        RaiseEvent AtualizacaoCacheCancelada("Não foi possível fazer a atualização dos cadastros. " + mensagens.ToString)

                    Else
                        MessageBox.Show("Não foi possível fazer a atualização dos cadastros. Verifique a conexão com o servidor.",
                              "Aviso",
                              MessageBoxButtons.OK,
                              MessageBoxIcon.Warning)
                    End If
                End If
                ' Runs even when some steps failed, but not after an exception, which jumps
                ' straight to the Catch.
                AtualizarMemoryCaching()
                Return retornoCargas <= 0
            Catch ex As Exception
                ' Any exception escaping a step lands here, skipping the remaining steps and
                ' AtualizarMemoryCaching.
                LogException.Main(ex, "", True)
                If Not notificarErroUsuario Then
                    RaiseEvent AtualizacaoCacheCancelada("Não foi possível fazer a atualização dos cadastros. Erro: " + ex.Message)
                Else
                    MessageBox.Show("Não foi possível fazer a atualização dos cadastros. Erro: " + ex.Message,
                           "Aviso",
                           MessageBoxButtons.OK,
                           MessageBoxIcon.Warning)
                End If
                Return False
            Finally
                RaiseEvent AtualizacaoCacheFinalizada()
            End Try
        End Function

        Private Sub AtualizarMemoryCaching()
            ' Starts the memory cache reload only when it is not already running, so back-to-back
            ' syncs don't start it twice.
            If Not MemoryCacheBackgroundWorker.GetInstance().GetEmExecucao() Then MemoryCacheBackgroundWorker.GetInstance().Executar()
        End Sub

        ''' <summary>
        ''' Returns False without queuing anything when the worker is already running; True means a
        ''' run was started, not that it succeeded.
        ''' </summary>
        Public Function AtualizarTodosTask() As Boolean
            If MyBackgroundWorkerCadastros.IsBusy = False Then
                MyBackgroundWorkerCadastros.RunWorkerAsync()
                Return True
            End If
            Return False
        End Function

        Private Sub DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles MyBackgroundWorkerCadastros.DoWork
            ' Passes True, so failures surface as a MessageBox shown from the worker thread rather
            ' than as AtualizacaoCacheCancelada.
            AtualizarTodos(True)
        End Sub

        Private Sub RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles MyBackgroundWorkerCadastros.RunWorkerCompleted
            RaiseEvent AtualizacaoCacheFinalizada()
        End Sub

#End Region

#Region "Mercadoria"

        ''' <summary>
        ''' Fetches goods and promotions, rewrites the local goods table and refreshes the goods
        ''' autocomplete. On a first sync, or whenever ValidarCadastroMercadorias is False, both the
        ''' goods and goods-per-store tables are cleared; otherwise only rows whose IDs came back
        ''' are deleted before copying, so the copy acts as an update of those rows.
        ''' </summary>
        Private Function AtualizarEstoque() As Boolean Implements IAtualizacao.AtualizarEstoque
            Try
                If Not Informacoes.BriveVoOnLine Then Return False

                ' Removing before adding keeps exactly one LancarEvento subscription on the shared
                ' API event however many times this runs; without the RemoveHandler each run would
                ' add another and every API progress report would be raised once per run so far.
                RemoveHandler ApiManagerController.AtualizacaoStatusEvent, AddressOf LancarEvento
                AddHandler ApiManagerController.AtualizacaoStatusEvent, AddressOf LancarEvento
                RaiseEvent StatusAtualizacaoCache("Buscando Mercadorias e Vínculos", 0, 0, ProgressBarStyle.Continuous)

                ' Only the second interval, 20 to 40, is in force when progress from
                ' GetMercadorias arrives.
                SetIntervalStatusGeral(10, 20)
                SetIntervalStatusGeral(20, 40)
                Dim TimeStamp As String = MireriaConfig.BRIVEVO_MercadoriasTimeStamp

                mListaMercadorias = ApiManagerController.GetMercadorias(Sessao.EmpresaLogada.RegimeTributario, TimeStamp, mListaGrupos)
                ' Kept in listaMercadoriaPromocao for AtualizarPromocoes, which runs later in
                ' AtualizarTodos and returns False if this line was never reached.
                listaMercadoriaPromocao = ApiManagerController.GetMercadoriasPromocao()

                ' With no goods returned nothing is deleted or copied and the timestamp is not
                ' written back; the autocomplete and mesa steps below still run.
                If mListaMercadorias.Count > 0 Then
                    If Not ValidarCadastroMercadorias() Then
                        ControleFactory(Of Mercadoria).GetLocal.Deletar()
                        ControleFactory(Of MercadoriaLoja).GetLocal.Deletar()
                    Else
                        ' Deletes each incoming ID with its own statement, so a list of n goods
                        ' costs n deletes before the copy.
                        mListaMercadorias.ForEach(Sub(m As Mercadoria)
                                                      ControleFactory(Of Mercadoria).GetLocal.Deletar(String.Format("id={0}", m.ID))
                                                  End Sub)
                    End If

                    Dim DriverLocal As New Driver(Of Object)(StringConexaoFactory.GetDefaultStringConnectionLocal)
                    ' What gets stored is the result of CacheUtil.ConverterPromocao applied with
                    ' the promotions, not the raw API list, and mListaMercadorias is replaced by
                    ' that result.
                    mListaMercadorias = CacheUtil.ConverterPromocao(listaMercadoriaPromocao, mListaMercadorias)
                    DriverLocal.Copiar(mListaMercadorias, ControleFactory(Of Mercadoria).GetLocal.NomeTabelaBase)

                    ' Saved only after the copy completes; an exception before here keeps the old
                    ' timestamp, so the next run fetches from the same point.
                    MireriaConfig.BRIVEVO_MercadoriasTimeStamp = TimeStamp
                End If

                'atualizar o autocomplete pois foram inseridos novos itens
                Dim oMercadoria As ControleMercadoria = New ControleMercadoria(StringConexaoFactory.GetDefaultStringConnectionLocal)
                ' Reloads the autocomplete from the local table, so it reflects both newly copied
                ' and untouched rows.
                Sessao.BaseAutocompletes.Carregar(Sessao.BaseAutocompletes.Tipo.Mercadoria, oMercadoria.BuscarByQuery(""))

                ' With bar and mobility both enabled, the MySQL mesa goods table is emptied with
                ' an empty filter and then refilled by CopiarMesaMercadoria.
                If MireriaConfig.Modulos_HabilitarBar AndAlso MireriaConfig.Mobilidade_AtivarServico Then
                    GetControleMesaMercadoria().Deletar(String.Empty)
                    CopiarMesaMercadoria()
                End If
                Return True
            Catch ex As Exception
                LogException.Main(ex, "", True)
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Unlike goods, an empty list returns True and leaves the local table untouched. When the
        ''' local table already has rows, each incoming ID is deleted first so the copy replaces
        ''' those rows; when it is empty the list is copied directly.
        ''' </summary>
        Private Function AtualizarEstoqueLojas() As Boolean Implements IAtualizacao.AtualizarEstoqueLojas
            Try
                If Not Informacoes.BriveVoOnLine Then Return False

                RaiseEvent StatusAtualizacaoCache("Buscando Mercadorias Lojas", 0, 0, ProgressBarStyle.Continuous)
                SetIntervalStatusGeral(40, 60)
                ' Fetches only the rows for the logged seller's store.
                Dim mListaMercadoriasLojas As List(Of MercadoriaLoja) = ApiManagerController.GetMercadoriasLojas(Sessao.VendedorLogado.Loja)

                If mListaMercadoriasLojas.Count = 0 Then
                    Return True
                End If

                If ValidarCadastroMercadoriasLojas() Then
                    For Each itemLoja As MercadoriaLoja In mListaMercadoriasLojas
                        ControleFactory(Of MercadoriaLoja).GetLocal.Deletar(String.Format("id={0}", itemLoja.ID))
                    Next
                End If
                Dim DriverLocal As New Driver(Of Object)(StringConexaoFactory.GetDefaultStringConnectionLocal)
                DriverLocal.Copiar(mListaMercadoriasLojas, ControleFactory(Of MercadoriaLoja).GetLocal.NomeTabelaBase)
                Return True
            Catch ex As Exception
                LogException.Main(ex, "", True)
                Return False
            End Try
        End Function

        Private Sub CopiarMesaMercadoria()
            ' Writes through the MySQL connection string; the content comes from
            ' ControleMesaMercadoria.Copiar.
            GetControleMesaMercadoria().Copiar(StringConexaoFactory.GetDefaultStringConnectionMySql)
        End Sub

#End Region

#Region "Grupo"

        ''' <summary>
        ''' Rebuilds groups together with their observations and add-ons. An empty list from the API
        ''' returns False, so AtualizarTodos counts it as a failure and the existing tables stay as
        ''' they are. An exception after the deletes leaves the three tables partly filled.
        ''' </summary>
        Private Function AtualizarGrupos() As Boolean Implements IAtualizacao.AtualizarGrupos
            Try
                ' The overall range 0–10 is set before the online check, so even an offline run
                ' moves the bar base.
                SetIntervalStatusGeral(0, 10)
                RaiseEvent StatusAtualizacaoCache("Buscando Grupos", 0, 0, ProgressBarStyle.Continuous)
                If Not Informacoes.BriveVoOnLine Then Return False
                mListaGrupos = ApiManagerController.GetGrupos

                If mListaGrupos.Count > 0 Then
                    Dim listaObservacoes As New List(Of RestauranteObservacao)

                    RaiseEvent StatusAtualizacaoCache("Salvando Grupos", 0, 0, ProgressBarStyle.Continuous)
                    ' All three tables are cleared before any insert, so the observation and
                    ' add-on lookups below only find rows inserted earlier in this same loop.
                    ControleFactory(Of Grupo).GetLocal.Deletar()
                    ControleFactory(Of RestauranteObservacao).GetLocal.Deletar()
                    ControleFactory(Of GrupoAdicional).GetLocal.Deletar()

                    Dim contador As Double = 1
                    For Each grupoAtual As Grupo In mListaGrupos
                        ' Example: with 4 groups, the third call reports 3 of 4, which
                        ' LancarEvento maps to 0 + 10 × 0.75 = 7.5 on the overall bar.
                        LancarEvento("Salvando Grupos", contador, mListaGrupos.Count)
                        grupoAtual.Observacoes.ForEach(Sub(observacao As RestauranteObservacao)
                                                           ' Several groups can carry the same observation, so
                                                           ' the lookup by Grupo and escaped Observacao keeps
                                                           ' one row per pair; EscaparSql doubles quotes so a
                                                           ' text like D'AGUA does not break the WHERE.
                                                           Dim jaCadastrado As List(Of RestauranteObservacao) = ControleFactory(Of RestauranteObservacao).GetLocal.BuscarByWhere(String.Format("Grupo = '{0}' AND Observacao = '{1}'", observacao.Grupo, EscaparSql(observacao.Observacao)))

                                                           If jaCadastrado.Count = 0 Then
                                                               ControleFactory(Of RestauranteObservacao).GetLocal.Inserir(observacao, True)
                                                           End If
                                                       End Sub)

                        'Criar grupo adicional
                        grupoAtual.Adicionais.ForEach(Sub(adicional As GrupoAdicional)
                                                          ' Same de-duplication for add-ons, keyed on Tipo,
                                                          ' grupo_adicional_id and grupo_id.
                                                          Dim jaCadastrado As List(Of GrupoAdicional) = ControleFactory(Of GrupoAdicional).GetLocal.BuscarByWhere(String.Format("Tipo = '{0}' AND grupo_adicional_id = '{1}' and grupo_id = '{2}' ", adicional.Tipo, adicional.grupo_adicional_id, adicional.grupo_id))

                                                          If jaCadastrado.Count = 0 Then
                                                              ControleFactory(Of GrupoAdicional).GetLocal.Inserir(adicional, False)
                                                          End If
                                                      End Sub)

                        ' The group row is inserted after its observations and add-ons.
                        ControleFactory(Of Grupo).GetLocal.Inserir(grupoAtual, True)
                        contador += 1
                    Next

                    Return True
                Else
                    Return False
                End If
            Catch ex As Exception
                LogException.Main(ex, "", True)
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Rewrites the Grupo column of A_CAIXA_MERCADORIAS from each group's name to its ID, one
        ''' UPDATE per group in mListaGrupos, sent through BuscarByQuery. Nothing happens while no
        ''' group list has been loaded.
        ''' </summary>
        Private Function CarregarMercadoriasGrupos() As Boolean
            Try
                If mListaGrupos IsNot Nothing Then

                    Dim oControleMercadoria As New ControleMercadoria(StringConexaoFactory.GetDefaultStringConnectionLocal)

                    mListaGrupos.ForEach(Sub(grupoItem As Grupo)
                                             oControleMercadoria.BuscarByQuery(String.Format("UPDATE A_CAIXA_MERCADORIAS SET A_CAIXA_MERCADORIAS.Grupo = '{0}' WHERE (((A_CAIXA_MERCADORIAS.Grupo)='{1}'))", grupoItem.ID, EscaparSql(grupoItem.Grupo)))
                                         End Sub)

                End If
                Return True
            Catch ex As Exception
                LogException.Main(ex, "", True)
                Return False
            End Try
        End Function

#End Region

#Region "Promoção"

        ''' <summary>
        ''' Has no Try. An exception here goes to AtualizarTodos' Catch and skips every later step.
        ''' It returns False when listaMercadoriaPromocao is Nothing because AtualizarEstoque failed
        ''' before filling it.
        ''' </summary>
        Private Function AtualizarPromocoes() As Boolean Implements IAtualizacao.AtualizarPromocoes
            ' The overall range 60–70 is set before the checks, so it moves even when the step
            ' returns False.
            SetIntervalStatusGeral(60, 70)
            RaiseEvent StatusAtualizacaoCache("Buscando promoções", 0, 0, ProgressBarStyle.Continuous)
            If Not Informacoes.BriveVoOnLine Then Return False
            If listaMercadoriaPromocao Is Nothing Then Return False
            Dim listaMercadoriaPromocaoLoja As New List(Of MercadoriaPromocaoLoja)
            ' Builds one store row per promotion, each with the logged seller's store as
            ' LojaOrigem; two promotions give two rows.
            listaMercadoriaPromocao.ForEach(Sub(e)
                                                listaMercadoriaPromocaoLoja.Add(New MercadoriaPromocaoLoja With
                                                     {.IDPromocao = e.IDPromocao,
                                                      .LojaOrigem = Sessao.VendedorLogado.Loja}
                                                 )
                                            End Sub)

            ' Both tables are cleared and refilled from the lists, so local promotions mirror the
            ' last fetch.
            ControleFactory(Of MercadoriaPromocao).GetLocal.Deletar()
            ControleFactory(Of MercadoriaPromocaoLoja).GetLocal.Deletar()

            Dim DriverLocal As New Driver(Of Object)(StringConexaoFactory.GetDefaultStringConnectionLocal)
            DriverLocal.Copiar(listaMercadoriaPromocao, ControleFactory(Of MercadoriaPromocao).GetLocal.NomeTabelaBase)
            DriverLocal.Copiar(listaMercadoriaPromocaoLoja, ControleFactory(Of MercadoriaPromocaoLoja).GetLocal.NomeTabelaBase)

            ' Signals IAtualizacao users that promotions were refreshed in this run.
            Me.ConverterPromocao = True
            Return True
        End Function

#End Region

#Region "Combo"

        ''' <summary>
        ''' Rebuilds combos, their items and goods compositions. There is no Try: an exception goes
        ''' to AtualizarTodos' Catch and skips later steps. Empty lists are not a failure here; the
        ''' tables are cleared and left empty.
        ''' </summary>
        Private Function AtualizarEstoqueComposicao() As Boolean Implements IAtualizacao.AtualizarEstoqueComposicao
            SetIntervalStatusGeral(70, 80)
            RaiseEvent StatusAtualizacaoCache("Buscando combos", 0, 0, ProgressBarStyle.Continuous)
            If Not Informacoes.BriveVoOnLine Then Return False

            Dim mListaCombos As List(Of MercadoriaCombo) = ApiManagerController.GetCombos
            Dim todosOsItensDoCombo As New List(Of MercadoriaComboItem)
            ' Flattens every combo's itens into one list; a combo with 3 items and one with 2 give
            ' 5 item rows.
            mListaCombos.ForEach(Sub(e)
                                     todosOsItensDoCombo.AddRange(e.itens)
                                 End Sub)

            ControleFactory(Of MercadoriaCombo).GetLocal.Deletar()
            ControleFactory(Of MercadoriaComboItem).GetLocal.Deletar()

            Dim DriverLocal As New Driver(Of Object)(StringConexaoFactory.GetDefaultStringConnectionLocal)
            DriverLocal.Copiar(mListaCombos, ControleFactory(Of MercadoriaCombo).GetLocal.NomeTabelaBase)
            DriverLocal.Copiar(todosOsItensDoCombo, ControleFactory(Of MercadoriaComboItem).GetLocal.NomeTabelaBase)

            ' Compositions are fetched only after combos are written, so a failure here leaves
            ' combos updated and compositions unchanged.
            Dim mercadoriasComposicao As List(Of MercadoriaComposicao) = ApiManagerController.GetMercadoriasComposicao

            ControleFactory(Of MercadoriaComposicao).GetLocal.Deletar()

            DriverLocal.Copiar(mercadoriasComposicao, ControleFactory(Of MercadoriaComposicao).GetLocal.NomeTabelaBase)

            Return True
        End Function

#End Region

#Region "Cliente"

        ''' <summary>
        ''' Downloads clients and their contacts and rewrites the local tables. On a first sync
        ''' (empty BRIVEVO_ClientesTimeStamp) both tables are cleared and refilled; otherwise the
        ''' incoming client and contact IDs are deleted and re-copied. It then rebuilds client
        ''' types, neighbourhoods, the memory cache and the autocomplete from the resulting list.
        ''' </summary>
        Private Function AtualizarCliente() As Boolean Implements IAtualizacao.AtualizarCliente
            Try
                ' Read before the fetch and the write-back below, so the full-or-incremental
                ' choice reflects the state at the start of this run.
                Dim validarCadastroCliente As Boolean = String.IsNullOrEmpty(MireriaConfig.BRIVEVO_ClientesTimeStamp)
                Dim listaClientes As List(Of Cliente)
                SetIntervalStatusGeral(80, 90)
                RaiseEvent StatusAtualizacaoCache("Buscando Clientes", 0, 0, ProgressBarStyle.Continuous)
                If Not Informacoes.BriveVoOnLine Then Return False
                Dim oControleCliente As ControleBase(Of Cliente) = ControleFactory(Of Cliente).GetLocal
                Dim oControleClienteFone As ControleBase(Of ClienteFone) = ControleFactory(Of ClienteFone).GetLocal
                Dim listAllContacts As New List(Of ClienteFone)

                'Para realizar teste e não tem que baixar toda a base de clientes 
                If Program.DebugFast Then
                    ' Debug path: reuses the local clients instead of calling the API and leaves
                    ' the timestamp as it is.
                    listaClientes = oControleCliente.BuscarTodos()
                Else
                    Dim getFromTimeStamp As String = MireriaConfig.BRIVEVO_ClientesTimeStamp
                    ' 0 when the local clients table is empty, otherwise
                    ' MireriaConfig.BrivevoTimeout; passed as the second argument to UseProvider.
                    Dim totalRegistros As Integer = If(oControleCliente.BuscarTodos.Count = 0, 0, MireriaConfig.BrivevoTimeout)
                    Dim apiManage = DorvoTia.Lib.Core.ApiManager.Create()
                    Dim provider = apiManage.UseProvider(Of BriveVoProvider)(MireriaConfig.BRIVEVO_Config, totalRegistros)

                    ' Fetches from getFromTimeStamp with 10000 as the third argument and every
                    ' remaining filter Nothing.
                    listaClientes = provider.Customers.GetCustomers(getFromTimeStamp, Nothing, 10000, Nothing, Nothing, Nothing, Nothing, Nothing)
                    Dim clienteAtual As Cliente

                    If listaClientes.Count > 0 Then
                        ' All contacts are fetched once and matched in memory by CodigoCliente,
                        ' scanning the whole contact list per client. Clients get
                        ' TelefonesContatos only when some contacts came back; otherwise it stays
                        ' as the API left it.
                        listAllContacts = provider.CustomerContacts.GetCustomersContacts(Nothing, Nothing)
                        If listAllContacts.Count > 0 Then
                            For Each clienteAtual In listaClientes
                                'Salvando contatos na lista de clientes de forma temporária
                                clienteAtual.TelefonesContatos = listAllContacts.Where(Function(c) c.CodigoCliente = clienteAtual.ID).ToList()
                            Next
                        End If
                    End If

                    ' Written back even when no clients came back, unlike the goods timestamp.
                    MireriaConfig.BRIVEVO_ClientesTimeStamp = getFromTimeStamp
                End If

                'Testar cada vez que for acessar
                If listaClientes.Count > 0 Then
                    RaiseEvent StatusAtualizacaoCache("Salvando Clientes", 0, 0, ProgressBarStyle.Continuous)
                    ' First sync: clear both tables so the copy below loads them fresh.
                    If validarCadastroCliente Then
                        oControleCliente.Deletar()
                        oControleClienteFone.Deletar()
                    Else
                        ' IDs go into one IN list: clients 5, 9 and 12 give "id IN (5,9,12)".
                        Dim lstId = listaClientes.Select(Function(m) m.ID).ToArray()
                        If lstId.Length > 0 Then
                            oControleCliente.Deletar(String.Format("id IN ({0})", String.Join(",", lstId)))
                        End If

                        ' Only contacts attached above are deleted; contacts of clients whose
                        ' TelefonesContatos is Nothing stay in the table.
                        Dim lstIdContatos = listaClientes _
                            .Where(Function(m) m.TelefonesContatos IsNot Nothing) _
                            .SelectMany(Function(m) m.TelefonesContatos.Select(Function(t) t.ID)).ToArray()
                        'FONE
                        If lstIdContatos.Length > 0 Then
                            oControleClienteFone.Deletar(String.Format("id IN ({0})", String.Join(",", lstIdContatos)))
                        End If
                    End If

                    Dim DriverLocal As New Driver(Of Object)(StringConexaoFactory.GetDefaultStringConnectionLocal)
                    DriverLocal.Copiar(listaClientes, oControleCliente.NomeTabelaBase)

                    ' Flattens the attached contacts; clients with Nothing in TelefonesContatos
                    ' contribute none.
                    Dim listaPesquisaContatosCliente = listaClientes _
                        .Where(Function(item) item.TelefonesContatos IsNot Nothing) _
                        .SelectMany(Function(item) item.TelefonesContatos) _
                        .ToList()

                    Dim DriverFones As New Driver(Of ClienteFone)(StringConexaoFactory.GetDefaultStringConnectionLocal)
                    DriverFones.Copiar(listaPesquisaContatosCliente, oControleClienteFone.NomeTabelaBase)
                End If
                ' After an incremental update the whole local table is reloaded, so the tasks
                ' below see every client, not only the changed ones; after a full load the fetched
                ' list already matches the table.
                If Not validarCadastroCliente Then listaClientes = oControleCliente.BuscarTodos()

                ' The four tasks run concurrently over the same list, which they only read. If any
                ' of them throws, Parallel.Invoke throws an AggregateException once all have
                ' finished, and the Catch turns it into False.
                Parallel.Invoke(
                    Sub() AtualizarClientesTipos(listaClientes),
                     Sub() AtualizarClientesBairros(listaClientes),
                     Sub() AtualizarMemoryCacheClientes(listaClientes),
                     Sub() Sessao.BaseAutocompletes.Carregar(listaClientes)
                )

                Return True
            Catch ex As Exception
                LogException.Main(ex, "", True)
                Return False
            End Try
        End Function

        ''' <summary>
        ''' No credit balance is synced; always returns True.
        ''' </summary>
        Public Function AtualizarClienteCreditoSaldo() As Boolean Implements IAtualizacao.AtualizarClienteCreditoSaldo
            Return True
        End Function

        ''' <summary>
        ''' Merges the given clients into the cached list by ID: existing IDs are replaced, new ones
        ''' are added. With an empty or missing cache it does nothing, so this method never seeds
        ''' the cache. A duplicate ID already in the cached list makes ToDictionary throw.
        ''' </summary>
        Private Sub AtualizarMemoryCacheClientes(listaModelos As List(Of Cliente))
            Dim listaClientes As List(Of Cliente) = CachingProvider(Of Cliente).GetItem()

            If listaClientes Is Nothing OrElse listaClientes.Count = 0 Then Return

            Dim dicionarioClientes As Dictionary(Of Integer, Cliente) = listaClientes.ToDictionary(Function(c) c.ID)

            For Each clienteModelo In listaModelos
                If dicionarioClientes.ContainsKey(clienteModelo.ID) Then
                    dicionarioClientes(clienteModelo.ID) = clienteModelo
                Else
                    dicionarioClientes.Add(clienteModelo.ID, clienteModelo)
                End If
            Next

            ' Stores a new list built from the dictionary rather than the list read from the
            ' cache.
            CachingProvider(Of Cliente).AddItem(dicionarioClientes.Values.ToList())
        End Sub

        ''' <summary>
        ''' Removes the given clients from the cached list by ID and stores that list back; clients
        ''' not in the cache are ignored.
        ''' </summary>
        Private Sub RemoverMemoryCacheClientes(listaModelos As List(Of Cliente))
            Dim listaClientes As List(Of Cliente) = CachingProvider(Of Cliente).GetItem()

            If listaClientes Is Nothing Then Return
            If listaClientes.Count = 0 Then Return

            For Each clienteModelo In listaModelos
                ' Linear search per client, so removing k clients from a cache of n costs about k
                ' × n comparisons.
                Dim clienteMemory = listaClientes.Where(Function(e) e.ID = clienteModelo.ID).FirstOrDefault()
                If clienteMemory IsNot Nothing Then
                    listaClientes.Remove(clienteMemory)
                End If
            Next

            CachingProvider(Of Cliente).AddItem(listaClientes)
        End Sub

        Private Sub InserirContato(contato As ClienteFone)
            ControleFactory(Of ClienteFone).GetLocal.Inserir(contato, True)
        End Sub

#End Region

#Region "Clientes Tipos"

        ''' <summary>
        ''' Replaces the ClienteTipo table with the distinct pairs of type id and name found on the
        ''' clients. The anonymous type uses Key fields, so Distinct compares by both values: two
        ''' clients of type 3 named Varejo yield one row. An empty list leaves the table untouched;
        ''' a failed delete throws to the caller, a failed insert returns False.
        ''' </summary>
        Private Function AtualizarClientesTipos(lista As List(Of Cliente)) As Boolean
            Dim tiposClientes =
               lista.Select(Function(lst) New With {Key lst.BriveVo_tipo_cliente_id, Key lst.BriveVo_tipo_cliente_nome}).Distinct
            'deletar todos os tipos de clientes
            If tiposClientes.Any Then
                ControleFactory(Of Global.Mireria.DataManager.ClienteTipo).GetLocal.Deletar("")
                Try
                    For Each item In tiposClientes
                        ControleFactory(Of Global.Mireria.DataManager.ClienteTipo).GetLocal.Inserir(New Global.Mireria.DataManager.ClienteTipo With {
                            .GRP_DESCRI = item.BriveVo_tipo_cliente_nome,
                            .GRP_COD = item.BriveVo_tipo_cliente_id
                        }, False)
                    Next
                Catch ex As Exception
                    Return False
                End Try
            End If

            Return True
        End Function

        ''' <summary>
        ''' Returns True without changes when this machine's ServidorTipo is Cliente. Otherwise
        ''' replaces the Bairro table with the distinct, upper-cased, non-empty Bairro values of the
        ''' clients; sorting happens before ToUpper and Distinct keeps the first of each, so
        ''' "centro" and "Centro" become one CENTRO row.
        ''' </summary>
        Private Function AtualizarClientesBairros(lista As List(Of Cliente)) As Boolean
            If MireriaConfig.ServidorTipo = Enuns.TipoServidor.Cliente Then Return True
            'Nome do bairro
            Dim tiposBairros As IEnumerable(Of String) =
                lista.OrderBy(Function(lst) lst.Bairro).
                    Where(Function(lst) Not String.IsNullOrEmpty(lst.Bairro)).
                    Select(Function(lst) lst.Bairro.ToUpper).Distinct
            'se tiver algum bairro cadastrado sobre a coluna municipio do cliente
            If tiposBairros.Count > 0 Then
                'deletar todos os bairros escolhidos
                ControleFactory(Of Bairro).GetLocal.Deletar("")
                ' Only the inserts are inside the Try; a failed delete throws to AtualizarCliente.
                Try
                    For Each nomeBairro In tiposBairros
                        ControleFactory(Of Bairro).GetLocal.Inserir(New Bairro With {.Bairro = nomeBairro}, False)
                    Next
                Catch ex As Exception
                    Return False
                End Try

            End If

            Return True
        End Function

#End Region

#Region "Cliente Fone"

        Private Function AtualizarClienteFones() As Boolean Implements IAtualizacao.AtualizarClienteFones
            'Não configurado pois esta tela está em outro projeto. Criado apenas para manter o padrão de código.
            Return True
        End Function

#End Region

#Region "Outros Cadastros"

        ''' <summary>
        ''' Refreshes cards, client types, payment forms, SAT card data and print sectors, in that
        ''' order. An empty card list, an empty client-type list or a False from
        ''' AtualizarFormasDePagamento appends to mensagens and returns False at once, skipping
        ''' every later part. Empty SAT or print-sector lists just leave their tables as they were.
        ''' </summary>
        Private Function AtualizarOutrosCadastros() As Boolean Implements IAtualizacao.AtualizarOutrosCadastros
            Try
                Dim cartaoNuvem As List(Of Cartao)
                Dim clientesTipos As List(Of Global.Mireria.DataManager.ClienteTipo)
                Dim setoresImpressao As List(Of MercadoriaSetorImpressao)

                ' Overall range 90–100; only the card loop reports progress through LancarEvento.
                SetIntervalStatusGeral(90, 100)

                ' ===========================
                '           Cartões
                ' ===========================
                ' obter os códigos dos cartões do APP

                RaiseEvent StatusAtualizacaoCache("Buscando Cartões", 0, 0, ProgressBarStyle.Continuous)

                If Not Informacoes.BriveVoOnLine Then Return False
                cartaoNuvem = ApiManagerController.GetCartoes
                If cartaoNuvem.Count > 0 Then
                    RaiseEvent StatusAtualizacaoCache("Salvando Cartões", 0, 0, ProgressBarStyle.Continuous)
                    ControleFactory(Of Cartao).GetLocal.Deletar()
                    Dim total As Double = 1
                    cartaoNuvem.ForEach(Sub(item As Cartao)
                                            ' total starts at 1, so the first card reports 1 of
                                            ' Count and the last reports Count of Count, the top
                                            ' of the range.
                                            LancarEvento("Salvando Cartões", total, cartaoNuvem.Count)
                                            ' Every card is stamped with the logged seller's store
                                            ' before insertion.
                                            item.LojaOrigem = Sessao.VendedorLogado.Loja
                                            ControleFactory(Of Cartao).GetLocal.Inserir(item, True)
                                            total += 1
                                        End Sub)
                Else
                    mensagens.AppendLine("Não existem cartões de credito cadastrados no sistema")
                    Return False
                End If

                ' ===========================
                '           Tipos de Clientes
                ' ===========================
                clientesTipos = ApiManagerController.GetClientesTipos
                ' This list replaces the types AtualizarCliente derived from the clients earlier
                ' in the run.
                If clientesTipos.Count > 0 Then
                    RaiseEvent StatusAtualizacaoCache("Salvando Tipos de Cliente", 0, 0, ProgressBarStyle.Continuous)
                    ControleFactory(Of Global.Mireria.DataManager.ClienteTipo).GetLocal.Deletar()
                    clientesTipos.ForEach(Sub(item As Global.Mireria.DataManager.ClienteTipo)
                                              ControleFactory(Of Global.Mireria.DataManager.ClienteTipo).GetLocal.Inserir(item, True)
                                          End Sub)
                Else
                    mensagens.AppendLine("Não existem tipos de clientes cadastrados no sistema")
                    Return False
                End If

                ' ===========================
                '    Cadastro de Formas de pagamento
                ' ===========================
                If Not AtualizarFormasDePagamento() Then Return False

                ' SAT data is refreshed only when SAT is enabled.
                If MireriaConfig.SAT_Ativado Then
                    Dim credenciadoras = ApiManagerController.GetCredenciadoras
                    If credenciadoras IsNot Nothing AndAlso credenciadoras.Any Then
                        ControleFactory(Of CartaoAdministradora).GetLocal.Deletar()
                        credenciadoras.ForEach(Sub(item As CartaoAdministradora)
                                                   ControleFactory(Of CartaoAdministradora).GetLocal.Inserir(item, True)
                                               End Sub)
                    End If

                    ' GetMfeAdquirentes receives the credenciadoras list even when it is Nothing
                    ' or empty.
                    Dim mfeAdquirente = ApiManagerController.GetMfeAdquirentes(Sessao.EmpresaLogada, credenciadoras)
                    If mfeAdquirente IsNot Nothing AndAlso mfeAdquirente.Any Then
                        ControleFactory(Of IntegrarLojasMFeAdquirente).GetLocal.Deletar()
                        mfeAdquirente.ForEach(Sub(Item As IntegrarLojasMFeAdquirente)
                                                  ControleFactory(Of IntegrarLojasMFeAdquirente).GetLocal.Inserir(Item, False)
                                              End Sub)
                    End If

                    Dim poss = ApiManagerController.GetMfePoss
                    If poss IsNot Nothing AndAlso poss.Any Then
                        ControleFactory(Of IntegrarLojasMFePOS).GetLocal.Deletar()
                        poss.ForEach(Sub(Item As IntegrarLojasMFePOS)
                                         ControleFactory(Of IntegrarLojasMFePOS).GetLocal.Inserir(Item, True)
                                     End Sub)
                    End If
                End If

                ' ===========================
                '      Setores Impressão Mercadoria             
                ' =========================== 
                setoresImpressao = ApiManagerController.GetMercadoriaSetoresImpressao()
                ' An empty sector list is not counted as a failure.
                If setoresImpressao.Count > 0 Then
                    RaiseEvent StatusAtualizacaoCache("Salvando Setores Impressão das Mercadorias", 0, 0, ProgressBarStyle.Continuous)
                    ControleFactory(Of MercadoriaSetorImpressao).GetLocal.Deletar()
                    setoresImpressao.ForEach(Sub(item As MercadoriaSetorImpressao)
                                                 ControleFactory(Of MercadoriaSetorImpressao).GetLocal.Inserir(item, False)
                                             End Sub)
                End If

                Return True
            Catch ex As Exception
                LogException.Main(ex, "", True)
                Return False
            End Try
        End Function

        ''' <summary>
        ''' An empty list returns False and leaves the local tables untouched. Otherwise both
        ''' BriveVoFormaPagamento and the derived FormaPagamento table are rebuilt.
        ''' </summary>
        Public Function AtualizarFormasDePagamento() As Boolean
            ' The Boolean from CadastrarFormasPagamento does not change the return value: once
            ' forms were saved this returns True.
            Dim formas = ApiManagerController.GetBriveVoFormasPagamentos()
            If formas.Count > 0 Then
                RaiseEvent StatusAtualizacaoCache("Salvando Formas de Pagamento", 0, 0, ProgressBarStyle.Continuous)
                ControleFactory(Of BriveVoFormaPagamento).GetLocal.Deletar()
                formas.ForEach(Sub(item As BriveVoFormaPagamento)
                                   ControleFactory(Of BriveVoFormaPagamento).GetLocal.Inserir(item, True)
                               End Sub)

                'Migrar dados para a forma de pagamento
                CadastrarFormasPagamento(formas)
            Else
                mensagens.AppendLine("Não existem formas de pagamento cadastradas no sistema")
                Return False
            End If
            Return True
        End Function

        ''' <summary>
        ''' Rebuilds FormaPagamento from the back-office forms. Each form is inserted only when no
        ''' row with its Descricao exists and a local BriveVoTipoPagamento of its Tipo exists.
        ''' Because the table is cleared first, the Descricao check only catches repeats inside this
        ''' list, so two forms with the same Nome insert one row. Card forms never pass
        ''' GetFormaPagamentoPDV; all cards are represented by the single CARTÃO row added at the
        ''' end, followed by TROCA.
        ''' </summary>
        Private Function CadastrarFormasPagamento(mListaModelosFormasPagamento As List(Of BriveVoFormaPagamento)) As Boolean
            Dim atalho_numero As Integer = 0
            Try
                ControleFactory(Of FormaPagamento).GetLocal.Deletar("")
                Dim OrdemCartao As Integer = 3
                ' The = filter ignores case; OrdemCartao becomes the Ordem of the first CARTAO
                ' form in list order, not the largest one, and stays 3 when there is none.
                Dim listFP = mListaModelosFormasPagamento.Where(Function(e) e.Tipo = "CARTAO").ToList()
                'Tenta pegar a Ordem Máxima de Cartao
                If listFP.Count > 0 Then OrdemCartao = listFP.FirstOrDefault().Ordem
                listFP = Nothing
                For Each formaNuvem As BriveVoFormaPagamento In mListaModelosFormasPagamento
                    'Coleta os atributos da mercadoria que ficaram na forma de pagamento
                    'Como não verifica código, aproveita para colocar as que existem de forma intuitiva.
                    Dim formaPagamentoExiste = ControleFactory(Of FormaPagamento).GetLocal.BuscarByWhere(String.Format("Descricao='{0}'", EscaparSql(formaNuvem.Nome)))
                    If formaPagamentoExiste.Any() Then
                        Continue For
                    End If

                    ' The form is inserted only when a local BriveVoTipoPagamento of the same
                    ' Tipo exists. When several match, the one with the lowest ID supplies the
                    ' flags.
                    Dim c = From s In ControleFactory(Of BriveVoTipoPagamento).GetLocal.BuscarByWhere(String.Format("Tipo='{0}'", EscaparSql(formaNuvem.Tipo))) Order By s.ID
                    ' atalho_numero keeps the first non-zero shortcut among CARTAO forms that have
                    ' a matching type; String.Equals here is case-sensitive, unlike the filter
                    ' above.
                    If c.Any Then
                        'Pegas as informações do primeiro (ordem de código) será interno, e não vai dar porque não é coleta no servidor
                        If formaNuvem.Tipo.Equals("CARTAO") AndAlso atalho_numero = 0 Then
                            atalho_numero = formaNuvem.atalho_numero
                        End If
                        Dim primeiroTipo = c.FirstOrDefault
                        Dim newFormaPagamento As FormaPagamento = GetFormaPagamentoPDV(formaNuvem, primeiroTipo)

                        'Adiciona no banco
                        If newFormaPagamento IsNot Nothing Then
                            ' Equals is case-sensitive, so only the exact text PIX COBRANCA is
                            ' hidden from the PDV.
                            If newFormaPagamento.Descricao.Equals("PIX COBRANCA") Then
                                newFormaPagamento.PDV_Exibir = False
                            End If
                            ControleFactory(Of FormaPagamento).GetLocal.Inserir(newFormaPagamento, False)
                        End If
                    End If
                    c = Nothing
                Next
                ' Copies its flags from the BriveVoTipoPagamento with ID 1.
                AdicionarFormaPagamentoCartao(OrdemCartao, atalho_numero)
                ' If AdicionarFormaPagamentoCartao throws, the Catch skips this call and no TROCA
                ' row is added.
                AdicionarFormaPagamentoTroca(mListaModelosFormasPagamento)
            Catch ex As Exception
                LogException.Main(ex, "", True)
                Return False
            End Try
            Return True
        End Function

        ''' <summary>
        ''' Builds the exchange form from the first back-office form with CodigoNFCe 05 and the
        ''' first local TROCA type, then overrides its three text fields with TROCA. Nothing is
        ''' inserted when either is missing or when that form is a CARTAO type, because
        ''' GetFormaPagamentoPDV then returns Nothing.
        ''' </summary>
        Private Sub AdicionarFormaPagamentoTroca(mListaModelosFormasPagamento As List(Of BriveVoFormaPagamento))
            Dim spFormaPagamento = mListaModelosFormasPagamento.FirstOrDefault(Function(f) f.CodigoNFCe = "05")
            Dim stpTroca = ControleFactory(Of BriveVoTipoPagamento).GetLocal.BuscarByWhere(String.Format("Tipo='{0}'", "TROCA")).FirstOrDefault()

            Dim formaTroca = GetFormaPagamentoPDV(spFormaPagamento, stpTroca)
            If formaTroca Is Nothing Then Return

            formaTroca.Descricao = "TROCA"
            formaTroca.FormaECF = "TROCA"
            formaTroca.PDV_DescricaoPagamento = "TROCA"

            ControleFactory(Of FormaPagamento).GetLocal.Inserir(formaTroca, False)
        End Sub

        ''' <summary>
        ''' Builds the single CARTÃO form from BriveVoTipoPagamento ID 1, with Ordem and shortcut
        ''' supplied by CadastrarFormasPagamento. When ID 1 is not found, the first property read
        ''' throws and the caller's Catch handles it.
        ''' </summary>
        Private Sub AdicionarFormaPagamentoCartao(ordem As Integer, atalhoTeclado As Integer)
            Dim formaPagamentoNuvem = ControleFactory(Of BriveVoTipoPagamento).GetLocal.BuscarById(1)
            Dim formaPagamentoGeral = New FormaPagamento()
            formaPagamentoGeral.Descricao = "CARTÃO"
            formaPagamentoGeral.Avista = formaPagamentoNuvem.Avista
            formaPagamentoGeral.FormaECF = formaPagamentoNuvem.Tipo
            formaPagamentoGeral.GerarReceber = formaPagamentoNuvem.GerarReceber
            formaPagamentoGeral.PDV_GerarReceber = formaPagamentoNuvem.PDV_GerarReceber
            formaPagamentoGeral.NFCe_tPag = formaPagamentoNuvem.NFCe_tPag
            formaPagamentoGeral.Ordem = ordem
            formaPagamentoGeral.Parcelado = formaPagamentoNuvem.Parcelado
            formaPagamentoGeral.ParcelasLimite = formaPagamentoNuvem.ParcelasLimite
            formaPagamentoGeral.PDV_CadastrarCheque = formaPagamentoNuvem.PDV_CadastrarCheque
            formaPagamentoGeral.PDV_Exibir = formaPagamentoNuvem.PDV_Exibir
            formaPagamentoGeral.PDV_POS = formaPagamentoNuvem.PDV_POS
            formaPagamentoGeral.PDV_TEF = formaPagamentoNuvem.PDV_TEF
            formaPagamentoGeral.PDV_ValeGerar = formaPagamentoNuvem.PDV_ValeGerar
            formaPagamentoGeral.PDV_ValeUtilizar = formaPagamentoNuvem.PDV_ValeUtilizar
            formaPagamentoGeral.PDV_DescricaoPagamento = formaPagamentoNuvem.PDV_DescricaoPagamento
            formaPagamentoGeral.atalho_numero = atalhoTeclado
            ControleFactory(Of FormaPagamento).GetLocal.Inserir(formaPagamentoGeral, False)
        End Sub

        ''' <summary>
        ''' Successive calls return 1, 2, 5, 6, 7 and so on; neither 3 nor 4 is ever returned, and
        ''' the counter is not reset between syncs.
        ''' </summary>
        Private Function FormaPagamentoGetOrdem() As Integer
            ordemPagamento += 1

            'A ordem 3 fica reservada para CARTÃO
            If ordemPagamento = 3 Then ordemPagamento = 5
            Return ordemPagamento
        End Function

        ''' <summary>
        ''' Forces Ordem 3 on the first FormaPagamento named CARTÃO, when one exists.
        ''' </summary>
        Private Sub AtualizarOrdemPagamento()
            Dim formasCartao = ControleFactory(Of FormaPagamento).GetLocal.BuscarByWhere("[Descricao]='CARTÃO'")
            If formasCartao.Count > 0 Then
                Dim formaCartao = formasCartao.FirstOrDefault()
                formaCartao.Ordem = 3
                ControleFactory(Of FormaPagamento).GetLocal.Atualizar(formaCartao)
            End If
            formasCartao = Nothing
        End Sub

        ''' <summary>
        ''' Maps a back-office form and its local type to a PDV FormaPagamento: names, NFC-e code
        ''' and PDV options come from the form, behaviour flags from the type. Returns Nothing when
        ''' either input is missing or the form is a card; under Option Compare Text the = test
        ''' matches CARTAO in any case, so the ToLower call does not stop the match.
        ''' </summary>
        Private Function GetFormaPagamentoPDV(pagamentoNuvem As BriveVoFormaPagamento, tipoPagamento As BriveVoTipoPagamento) As FormaPagamento
            If pagamentoNuvem Is Nothing Then Return Nothing
            If tipoPagamento Is Nothing Then Return Nothing
            If pagamentoNuvem.Tipo.ToLower = "CARTAO" Then Return Nothing

            Dim novaForma = New FormaPagamento
            novaForma.Descricao = pagamentoNuvem.Nome
            novaForma.Avista = tipoPagamento.Avista
            novaForma.FormaECF = pagamentoNuvem.Nome
            novaForma.GerarReceber = tipoPagamento.GerarReceber
            novaForma.PDV_GerarReceber = tipoPagamento.PDV_GerarReceber
            novaForma.NFCe_tPag = pagamentoNuvem.CodigoNFCe
            ' The Ordem kept is pagamentoNuvem.Ordem, set further down; this call still advances
            ' the ordemPagamento counter.
            novaForma.Ordem = FormaPagamentoGetOrdem()

            novaForma.Parcelado = tipoPagamento.Parcelado
            novaForma.ParcelasLimite = tipoPagamento.ParcelasLimite
            novaForma.PDV_CadastrarCheque = tipoPagamento.PDV_CadastrarCheque
            novaForma.PDV_Exibir = tipoPagamento.PDV_Exibir
            novaForma.PDV_POS = tipoPagamento.PDV_POS
            novaForma.PDV_TEF = tipoPagamento.PDV_TEF
            novaForma.PDV_ValeGerar = tipoPagamento.PDV_ValeGerar
            novaForma.PDV_ValeUtilizar = tipoPagamento.PDV_ValeUtilizar
            novaForma.PDV_DescricaoPagamento = pagamentoNuvem.Nome
            ' The PDV row keeps the back-office form's ID.
            novaForma.ID = pagamentoNuvem.ID
            novaForma.Ordem = pagamentoNuvem.Ordem
            novaForma.PDV_CodigoTransacaoSitef = pagamentoNuvem.codigo_transacao_sitef
            ' The digital-wallet flag is copied only for non-cash types; for cash types it keeps
            ' its default.
            If Not tipoPagamento.Avista Then
                novaForma.PDV_CarteiraDigital = pagamentoNuvem.carteira_digital
            End If
            novaForma.PDV_PreVenda = pagamentoNuvem.pre_venda
            novaForma.atalho_numero = pagamentoNuvem.atalho_numero
            Return novaForma
        End Function

        ''' <summary>
        ''' Doubles single quotes for use inside SQL string literals: D'AGUA becomes D''AGUA.
        ''' Nothing stays Nothing, which String.Format writes as empty text.
        ''' </summary>
        Private Shared Function EscaparSql(valor As String) As String
            If valor Is Nothing Then Return Nothing
            Return valor.Replace("'", "''")
        End Function

#End Region

#Region "Bairros"

        ''' <summary>
        ''' Replaces the Bairro table with the API list when it is non-empty, overriding what
        ''' AtualizarClientesBairros wrote earlier in the run; an empty list keeps those rows and
        ''' still returns True.
        ''' </summary>
        Private Function AtualizarBairros() As Boolean Implements IAtualizacao.AtualizarBairros
            Try
                ' Reuses the 0–10 range, so the overall bar moves back to its start during this
                ' step.
                SetIntervalStatusGeral(0, 10)
                RaiseEvent StatusAtualizacaoCache("Buscando Bairros", 0, 0, ProgressBarStyle.Continuous)
                If Not Informacoes.BriveVoOnLine Then Return False
                mListaBairros = ApiManagerController.GetBairros

                If mListaBairros.Count > 0 Then
                    RaiseEvent StatusAtualizacaoCache("Salvando Bairros", 0, 0, ProgressBarStyle.Continuous)
                    Dim oControle As ControleBase(Of Bairro) = ControleFactory(Of Bairro).GetLocal
                    oControle.Deletar()
                    Dim DriverLocal As New Driver(Of Bairro)(StringConexaoFactory.GetDefaultStringConnectionLocal)
                    DriverLocal.Copiar(mListaBairros, oControle.NomeTabelaBase)
                    ' Reports the top of the current range, 10, as the overall position.
                    RaiseEvent StatusProgressoGeral(progressoGeralLimiteSuperior, 100)
                End If
                Return True
            Catch ex As Exception
                LogException.Main(ex, "", True)
                Return False
            End Try
        End Function

#End Region

#Region "Indicadores"

        ''' <summary>
        ''' No Try: an exception goes to AtualizarTodos' Catch. The table is cleared even when the
        ''' API returns no indicators.
        ''' </summary>
        Private Function AtualizarIndicadores() As Boolean Implements IAtualizacao.AtualizarIndicadores
            RaiseEvent StatusAtualizacaoCache("Buscando indicadores", 0, 0, ProgressBarStyle.Continuous)
            If Not Informacoes.BriveVoOnLine Then Return False
            Dim mListaIndicadores As List(Of Indicador) = ApiManagerController.GetIndicadores
            ControleFactory(Of Indicador).GetLocal.Deletar()
            Dim DriverLocal As New Driver(Of Object)(StringConexaoFactory.GetDefaultStringConnectionLocal)
            DriverLocal.Copiar(mListaIndicadores, ControleFactory(Of Indicador).GetLocal.NomeTabelaBase)
            Return True
        End Function

#End Region

#Region "Posto Bico"

        Private Function AtualizarPostoBicos() As Boolean Implements IAtualizacao.AtualizarPostoBicos
            'Não configurado pois esta tela está em outro projeto. Criado apenas para manter o padrão de código.
            Return True
        End Function

#End Region

#Region "outros"

#Region "Preco Clientes"

        Private Function AtualizarClientesPrecos() As Boolean Implements IAtualizacao.AtualizarClientesPrecos
            'Não configurado pois esta tela está em outro projeto. Criado apenas para manter o padrão de código.
            Return True
        End Function

#End Region

#Region "Usuários"

        Private Function AtualizarUsuarios() As Boolean Implements IAtualizacao.AtualizarUsuarios
            Return True
        End Function

#End Region

#Region "Configuração Geral"

        Private Function AtualizarConfiguracaoGeral() As Boolean Implements IAtualizacao.AtualizarConfiguracaoGeral
            Return True
        End Function

#End Region


#Region "Deleção"


        ''' <summary>
        ''' Applies server-side deletions since the last sync. Returns True at once while the goods
        ''' timestamp is empty, since a first sync reloads everything anyway. Deleted goods are
        ''' flagged Desativado rather than removed; deleted clients are removed with their phones
        ''' and dropped from the memory cache. The client part is skipped when the clients timestamp
        ''' is empty, after goods are done.
        ''' </summary>
        Private Function AtualizarDelecoes() As Boolean
            Try
                If Not Informacoes.BriveVoOnLine Then Return False
                If String.IsNullOrEmpty(MireriaConfig.BRIVEVO_MercadoriasTimeStamp) Then Return True

                RaiseEvent StatusAtualizacaoCache("Atualizando dados", 0, 0, ProgressBarStyle.Continuous)

                Dim listaMercadoriaDeletada As List(Of MercadoriaDeletada) = ApiManagerController.GetMercadoriasDeletadas(MireriaConfig.BRIVEVO_MercadoriasTimeStamp)
                If listaMercadoriaDeletada.Count > 0 Then
                    For Each deletada As MercadoriaDeletada In listaMercadoriaDeletada
                        ' produto_id is converted with CInt; IDs with no local row are ignored.
                        Dim mercadoriaLocal As Mercadoria = ControleFactory(Of Mercadoria).GetLocal.BuscarById(CInt(deletada.produto_id))
                        If mercadoriaLocal IsNot Nothing Then
                            mercadoriaLocal.Desativado = True
                            ControleFactory(Of Mercadoria).GetLocal.Atualizar(mercadoriaLocal)

                            'Os dados podem ser utilizados em lançamentos do caixa, assim impactando relatórios
                            'Não será excluido, apenas marcado como desativado, para não ser exibido na venda.
                        End If
                    Next
                End If

                If String.IsNullOrEmpty(MireriaConfig.BRIVEVO_ClientesTimeStamp) Then Return True

                RaiseEvent StatusAtualizacaoCache("Atualizando dados", 0, 0, ProgressBarStyle.Continuous)

                Dim listaCliente As List(Of ClienteDeletado) = ApiManagerController.GetClientesDeletadas(MireriaConfig.BRIVEVO_ClientesTimeStamp)

                If listaCliente.Count > 0 Then

                    For Each deletada As ClienteDeletado In listaCliente
                        Dim clienteLocal As Cliente = ControleFactory(Of Cliente).GetLocal.BuscarById(CInt(deletada.id))

                        If clienteLocal Is Nothing Then Continue For

                        ' Deletes the client by local ID and its phones by CodigoCliente, so every
                        ' phone of that client goes.
                        ControleFactory(Of Cliente).GetLocal.Deletar(String.Format("ID={0}", clienteLocal.ID))
                        ControleFactory(Of ClienteFone).GetLocal.Deletar(String.Format("CodigoCliente={0}", clienteLocal.ID))

                        Dim listaRemover = New List(Of Cliente)
                        listaRemover.Add(clienteLocal)
                        RemoverMemoryCacheClientes(listaRemover)
                    Next
                End If

                Return True
            Catch ex As Exception
                LogException.Main(ex, "", True)
                Return False
            End Try
        End Function


#End Region

#End Region

#Region "Restaurante"

#Region "Restaurante Observações"

        ''' <summary>
        ''' Shared. When the mobility service is on, copies every local RestauranteObservacao row to
        ''' the MySQL MesaObservacao table; returns True when the service is off. Errors are logged
        ''' and return False.
        ''' </summary>
        Public Shared Function AtualizarRestauranteObsevacoes() As Boolean
            Try
                If MireriaConfig.Mobilidade_AtivarServico Then
                    Dim lista As List(Of RestauranteObservacao) = New ControleRestauranteObservacao(StringConexaoFactory.GetDefaultStringConnectionLocal).BuscarTodos()
                    AtualizarMesaObsevacoes(lista)
                End If
                Return True
            Catch ex As Exception
                LogException.Main(ex, "", True)
            End Try
            Return False
        End Function

        ''' <summary>
        ''' Empties the MySQL table with an empty filter and inserts one MesaObservacao per row,
        ''' keeping ID, Grupo and Observacao. No Try; exceptions go to the caller's Catch.
        ''' </summary>
        Private Shared Function AtualizarMesaObsevacoes(lista As List(Of RestauranteObservacao)) As Boolean
            Dim oControleMesaObservacao As New ControleMesaObservacao(StringConexaoFactory.GetDefaultStringConnectionMySql)
            oControleMesaObservacao.Deletar(String.Empty)
            'Inserir no banco
            For Each item As RestauranteObservacao In lista
                Dim customer As MesaObservacao = New MesaObservacao()
                customer.ID = item.ID
                customer.Grupo = item.Grupo
                customer.Observacao = item.Observacao

                oControleMesaObservacao.Inserir(customer, False)
            Next
            Return True
        End Function
#End Region

#End Region

#Region "Lancar eventos"

        ''' <summary>
        ''' Raises the step event unchanged, then maps atual/total into the current overall range.
        ''' Example: range 20–40, atual 5, total 20 gives 20 + 20 × 0.25 = 25. total must be
        ''' non-zero: the Double quotient would be infinite or NaN, and converting it to Decimal
        ''' throws.
        ''' </summary>
        Private Sub LancarEvento(mensagem As String, atual As Double, total As Long)
            RaiseEvent StatusAtualizacaoCache(mensagem, atual, total, ProgressBarStyle.Continuous)

            Dim atualDecimal As Decimal = atual / total
            Dim diferencaLimiteDecimal As Decimal = progressoGeralLimiteSuperior - progressoGeralLimiteInferior
            RaiseEvent StatusProgressoGeral(progressoGeralLimiteInferior + (diferencaLimiteDecimal * atualDecimal), 100)
        End Sub

        ''' <summary>
        ''' Sets the range that later LancarEvento calls map into, until the next call.
        ''' </summary>
        Private Sub SetIntervalStatusGeral(de As Long, ate As Long)
            progressoGeralLimiteInferior = de
            progressoGeralLimiteSuperior = ate
        End Sub

#End Region

#Region "VALIDAÇÃO CADASTROS"

#Region "Validação do cadastro de mercadorias"

        ''' <summary>
        ''' False on a first sync (empty goods timestamp) whatever is stored locally; otherwise the
        ''' result of Uteis.ExistemMercadoriasCadastradas. False makes AtualizarEstoque clear the
        ''' goods tables.
        ''' </summary>
        Private Function ValidarCadastroMercadorias() As Boolean
            Return If(String.IsNullOrEmpty(MireriaConfig.BRIVEVO_MercadoriasTimeStamp), False, Uteis.ExistemMercadoriasCadastradas())
        End Function

        ''' <summary>
        ''' True when A_CAIXA_MERCADORIAS_LOJAS has at least one row. A query error counts as False,
        ''' which makes AtualizarEstoqueLojas skip the per-ID deletes.
        ''' </summary>
        Private Function ValidarCadastroMercadoriasLojas() As Boolean
            Try
                Dim oDriver As Driver(Of Object) = New Driver(Of Object)(StringConexaoFactory.GetDefaultStringConnectionLocal)
                Dim contRegistros As Integer = CInt(oDriver.GetDataTable("SELECT Count(A_CAIXA_MERCADORIAS_LOJAS.ID) AS ContRegistros FROM A_CAIXA_MERCADORIAS_LOJAS").Rows(0)(0))
                If contRegistros > 0 Then
                    Return True
                Else
                    Return False
                End If
            Catch ex As Exception
                Return False
            End Try

        End Function

        ''' <summary>
        ''' Reports whether at least one row exists in each of the goods, goods-per-store, groups
        ''' and clients tables; the first empty table returns False, and any error also returns
        ''' False.
        ''' </summary>
        Public Function ChecarSincronizacaoRealizada() As Boolean
            Dim oDriver As Driver(Of Object) = New Driver(Of Object)(StringConexaoFactory.GetDefaultStringConnectionLocal)
            Try

                Dim query As String = "SELECT Count(ID) AS rg FROM {0}"

                'o caixa zerou mercadorias e não carregou as mercadorias ainda
                If oDriver.GetDataTable(String.Format(query, "A_CAIXA_MERCADORIAS")).Rows(0).Item(0) = 0 Then
                    Return False
                End If

                If oDriver.GetDataTable(String.Format(query, "A_CAIXA_MERCADORIAS_LOJAS")).Rows(0).Item(0) = 0 Then
                    Return False
                End If

                If oDriver.GetDataTable(String.Format(query, "A_CAIXA_GRUPOS")).Rows(0).Item(0) = 0 Then
                    Return False
                End If

                If oDriver.GetDataTable(String.Format(query, "A_CAIXA_CLIENTE")).Rows(0).Item(0) = 0 Then
                    Return False
                End If

                Return True
            Catch
                Return False
            End Try
        End Function

#End Region

#End Region

#Region "ENVIAR PEDIDOS PARA O BANCO DE DADOS"


        ''' <summary>
        ''' Cached by GetControleMesaMercadoria.
        ''' </summary>
        Private mControleMesaMercadoria As ControleMesaMercadoria
        ''' <summary>
        ''' Handed from EnviarPedidos to the worker's DoWork, then reset to False after the upload.
        ''' </summary>
        Private mNotificarErroUsuario As Boolean
        ''' <summary>
        ''' Shared flag for the order upload. It is set by the worker and by direct calls to
        ''' EnviarPedidosBriveVo, and read by EnviarPedidosIsBusy.
        ''' </summary>
        Private Shared _enviandoPedidos As Boolean = False


        ''' <summary>
        ''' Stores the notify flag before checking, then starts the upload worker unless an upload
        ''' is already running through either path; returns True only when a run was started.
        ''' </summary>
        Public Function EnviarPedidos(Optional notificarErro As Boolean = False) As Boolean
            mNotificarErroUsuario = notificarErro
            If _enviandoPedidos Then Return False
            If MyBackgroundWorkerEnviarPedidos.IsBusy Then Return False
            If MyBackgroundWorkerEnviarPedidos.IsBusy = False Then
                MyBackgroundWorkerEnviarPedidos.RunWorkerAsync()
                Return True
            End If
            Return False
        End Function


        Private Sub DoWorkEnviarPedidos(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles MyBackgroundWorkerEnviarPedidos.DoWork
            ' Set here as well as inside EnviarPedidosBriveVo, so the flag is up from the moment
            ' the worker begins.
            _enviandoPedidos = True
            EnviarPedidosBriveVo(mNotificarErroUsuario)
            mNotificarErroUsuario = False
        End Sub


        Private Sub RunWorkerCompletedEnviarPedidos(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles MyBackgroundWorkerEnviarPedidos.RunWorkerCompleted
            ' Clears the flag even when EnviarPedidosBriveVo threw before clearing it.
            RaiseEvent AtualizacaoCacheFinalizada()
            _enviandoPedidos = False
        End Sub

        ''' <summary>
        ''' Uploads pending cash entries, then every local order not marked VendaLog. Orders
        ''' accepted by the API are deleted locally together with their exchange order; rejected
        ''' ones are saved back through AtualizarErro, unless the error says the sale is closed, in
        ''' which case they are deleted too. Each order has its own Try, so one failure does not
        ''' stop the rest. Callable directly or from the worker.
        ''' </summary>
        Public Sub EnviarPedidosBriveVo(Optional notificarErro As Boolean = False)
            _enviandoPedidos = True
            ' Cash entries go first, whether or not there are orders.
            EnviarRedundanciaDoCaixa()

            ' Payment forms are loaded once and passed to every EnviarPedido call.
            Dim listaFormasPagamento = ControleFactory(Of BriveVoFormaPagamento).GetLocal.BuscarTodos()
            Dim erroEnvio = False

            Dim mListaModelos As List(Of Pedido) = GetPedidosEnviar(False)
            If mListaModelos.Count > 0 Then
                ' Marquee style with 100 of 100: the step bar shows activity, not a count.
                RaiseEvent StatusAtualizacaoCache("Enviando pedidos para o sistema", 100, 100, ProgressBarStyle.Marquee)

                ' Orders marked VendaLog are left untouched by this loop.
                Dim mListaModelosCopy As List(Of Pedido) = mListaModelos.Where(Function(e) e.VendaLog = False).ToList()
                For Each modelo As Pedido In mListaModelosCopy
                    Try
                        ' An order with an NFC-e number is sent with PreVendaNumero 0.
                        If modelo.NFCe_NRO > 0 Then
                            modelo.PreVendaNumero = 0
                        End If
                        ' Orders without a client are sent as client 1, loaded from the local
                        ' table.
                        If modelo.ClienteID < 1 Then
                            modelo.ClienteID = 1
                            modelo.Cliente = ControleFactory(Of Cliente).GetLocal.BuscarById(modelo.ClienteID)
                        End If
                        ' Fetched before GetPedidoEnvio, so it is available both for the send and
                        ' for RemoverPedidos.
                        Dim modeloPedidoTroca As Pedido = GetPedidoTroca(modelo)
                        Dim pedidoEnvio As Pedido = GetPedidoEnvio(modelo)

                        ' An order whose items are still empty after GetPedidoEnvio is skipped:
                        ' not sent, not deleted, not saved.
                        If pedidoEnvio.Itens.Any Then
                            Dim mListaContasReceber As List(Of ContasReceber) = GetContasReceber(modelo)
                            Dim listaCartoes = GetCartoesCredito()
                            ' Returns every non-VendaLog composition line, not only this order's,
                            ' and is re-read for each order.
                            Dim listaPedidosItensComposicao As List(Of PedidoItemComposicao) = GetComposicoes()

                            If Not ApiPedidos.EnviarPedido(pedidoEnvio, mListaContasReceber, listaCartoes, Sessao.EmpresaLogada, listaFormasPagamento, modeloPedidoTroca, listaPedidosItensComposicao) Then


                                erroEnvio = True

                                ' Under Option Compare Text this match ignores case; such an order
                                ' is removed without its exchange order.
                                If modelo.CacheErro = "Venda finalizada e não disponível para alteração." Then
                                    RemoverPedidos(modelo, Nothing)
                                Else
                                    AtualizarErro(modelo)
                                End If

                            Else
                                RemoverPedidos(modelo, modeloPedidoTroca)
                            End If
                        End If
                    Catch ex As Exception
                        LogException.Main(ex, "", True)
                    End Try
                Next
                ' Raised only when there was at least one order.
                RaiseEvent AtualizacaoCacheFinalizada()
                If erroEnvio Then
                    ' The MessageBox appears only when the caller asked for it and at least one
                    ' order failed.
                    If notificarErro Then
                        NotificarErroNoEnvio()
                    End If
                End If

            End If
            mListaModelos = Nothing
            _enviandoPedidos = False

        End Sub

        ''' <summary>
        ''' Sends every local cash entry: a positive ValorSaida as a withdrawal (sangria), anything
        ''' else, 0 included, as a supply. Each row is deleted only after the API confirms it, so
        ''' rejected ones are sent again next time. An exception stops this loop but is logged, and
        ''' the order upload still runs.
        ''' </summary>
        Private Sub EnviarRedundanciaDoCaixa()
            'jogando lancamentos de saida hj para o servidor por segurança, em caso de falha ao jogar no servidor na epoca.
            Try
                Dim controlecaixalancamento As ControleBase(Of CaixaLancamento) = ControleFactory(Of CaixaLancamento).GetLocal()
                Dim listaCaixaLancamento = controlecaixalancamento.BuscarTodos()
                For Each lancamento As CaixaLancamento In listaCaixaLancamento

                    If lancamento.ValorSaida > 0 Then
                        If ApiManagerController.EnviarFinanceiroSangria(lancamento) Then
                            controlecaixalancamento.Deletar(String.Format("ID={0}", lancamento.ID))
                        End If
                    Else
                        If ApiManagerController.EnviarFinanceiroSuprimento(lancamento) Then
                            controlecaixalancamento.Deletar(String.Format("ID={0}", lancamento.ID))
                        End If
                    End If
                Next
            Catch ex As Exception
                LogException.Main(ex, "", True)
            End Try
        End Sub

        ''' <summary>
        ''' Every composition line with VendaLog = 0, whatever order it belongs to.
        ''' </summary>
        Private Function GetComposicoes() As List(Of PedidoItemComposicao)
            Dim controle As New ControlePedidoItemComposicao(StringConexaoFactory.GetDefaultStringConnectionLocal)
            Dim listaPedidosItensComposicao As List(Of PedidoItemComposicao) = New List(Of PedidoItemComposicao)
            listaPedidosItensComposicao.AddRange(controle.BuscarByWhere("VendaLog = 0"))
            Return listaPedidosItensComposicao
        End Function

        ''' <summary>
        ''' This order's receivables, matched by CacheID equal to its Chave and VendaLog = 0.
        ''' </summary>
        Private Function GetContasReceber(pedidoAtual As Pedido) As List(Of ContasReceber)
            Dim oControleContasReceber As New ControleContasReceber(StringConexaoFactory.GetDefaultStringConnectionLocal)
            Dim listaContasReceben As New List(Of ContasReceber)
            listaContasReceben.AddRange(oControleContasReceber.BuscarByWhere(String.Format("CacheID='{0}' And VendaLog = 0", pedidoAtual.Chave)))
            Return listaContasReceben
        End Function

        ''' <summary>
        ''' Returns the first order whose ChaveTroca is this order's Chave, with its items loaded by
        ''' its own Chave; Nothing when none exists or the lookup throws.
        ''' </summary>
        Private Function GetPedidoTroca(pedidoAtual As Pedido) As Pedido
            Try
                Dim oControlePedido As New ControlePedido(StringConexaoFactory.GetDefaultStringConnectionLocal)
                Dim oControlePedidoItem As New ControlePedidoItem(StringConexaoFactory.GetDefaultStringConnectionLocal)
                Dim listaPedidos As List(Of Pedido) = oControlePedido.BuscarByWhereComDependencias(String.Format("ChaveTroca = '{0}'", pedidoAtual.Chave), False)
                If listaPedidos.Count > 0 Then
                    Dim modeloPedido As Pedido = listaPedidos.FirstOrDefault()
                    modeloPedido.Itens = oControlePedidoItem.BuscarByWhereComDependencias(String.Format("CacheID='{0}'", modeloPedido.Chave))
                    Return modeloPedido
                Else
                    listaPedidos = Nothing
                End If
            Catch ex As Exception

                LogException.Main(ex, "", True)
            End Try

            Return Nothing
        End Function

        ''' <summary>
        ''' Every local card, re-read on each call.
        ''' </summary>
        Private Function GetCartoesCredito() As List(Of Cartao)
            Dim controle As New ControleCartao(StringConexaoFactory.GetDefaultStringConnectionLocal)
            Return controle.BuscarTodos()
        End Function

        ''' <summary>
        ''' Makes the instalments add up to the payment: all but the last are summed and the last
        ''' becomes ValorPago minus that sum. Example: instalments of 33.33, 33.33 and 33.33 on a
        ''' payment of 100 leave the last at 100 − 66.66 = 33.34. A list with one or no instalment
        ''' is left unchanged.
        ''' </summary>
        Private Sub GetContasReceberValidandoParcelas(ByRef listaContasReceber As List(Of ContasReceber), pagamentoAtual As Pagamento)
            If listaContasReceber.Count > 1 Then
                Dim mValor As Decimal = 0
                listaContasReceber.ForEach(Function(p) p.ValorParcela = p.ValorParcela.ToString("0.00"))


                listaContasReceber.GetRange(0, listaContasReceber.Count - 1).ForEach(Sub(e As ContasReceber)
                                                                                        mValor += e.ValorParcela
                                                                                    End Sub)
                listaContasReceber.Last.ValorParcela = pagamentoAtual.ValorPago - mValor

            End If
        End Sub

        Private Sub NotificarErroNoEnvio()
            MessageBox.Show("Houveram erros no envio dos pedidos, favor verificar e tentar novamente.",
                            "Aviso",
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Warning)
        End Sub

        ''' <summary>
        ''' Saves the order's current state back to the local table.
        ''' </summary>
        Private Sub AtualizarErro(pedidoAtual As Pedido)
            ControleFactory(Of Pedido).GetLocal.Atualizar(pedidoAtual)
        End Sub

        ''' <summary>
        ''' Reads the shared flag, so it reports uploads started by the worker or by a direct call.
        ''' </summary>
        Public Function EnviarPedidosIsBusy() As Boolean
            Return _enviandoPedidos
        End Function

        ''' <summary>
        ''' Empty filter: returns every local order with its dependencies; ignorarItens is passed
        ''' straight through.
        ''' </summary>
        Public Function GetPedidosEnviar(ignorarItens As Boolean) As List(Of Pedido)
            Dim oControlePedido As ControlePedido = ControleFactory(Of Pedido).GetLocal()
            Dim mListaModelos As List(Of Pedido) = oControlePedido.BuscarByWhereComDependencias(String.Empty, ignorarItens)

            Return mListaModelos
        End Function

        ''' <summary>
        ''' Fills in what the send needs and returns the same object, changed in place: seller,
        ''' launching user (the logged seller's when 0), and items and payments when not already
        ''' loaded. Each loaded payment is tagged with its FormaPagamento and, when it has a Rede,
        ''' with that network's CNPJ.
        ''' </summary>
        Private Function GetPedidoEnvio(pedidoAtual As Pedido) As Pedido
            pedidoAtual.Vendedor = ControleFactory(Of Vendedor).GetLocal.BuscarById(pedidoAtual.VendedorID)
            Dim oControlePedidoItem As New ControlePedidoItem(StringConexaoFactory.GetDefaultStringConnectionLocal)
            Dim oControlePedidoPagamento As New ControlePedidoPagamento(StringConexaoFactory.GetDefaultStringConnectionLocal)

            If pedidoAtual.BriveVoLancamentoUsuarioID = 0 Then
                pedidoAtual.BriveVoLancamentoUsuarioID = Sessao.VendedorLogado.BriveVoUsuarioID
            End If

            If pedidoAtual.Itens Is Nothing Then
                pedidoAtual.Itens = New List(Of PedidoItem)
            End If
            If pedidoAtual.Itens.Count = 0 Then
                pedidoAtual.Itens.AddRange(oControlePedidoItem.BuscarByWhereComDependencias(String.Format("CacheID='{0}' AND VendaLog = 0", pedidoAtual.Chave)))
            End If

            If pedidoAtual.Pagamentos Is Nothing Then
                pedidoAtual.Pagamentos = New List(Of Pagamento)
            End If
            If pedidoAtual.Pagamentos.Count = 0 Then
                For Each pagto As Pagamento In oControlePedidoPagamento.BuscarByWhere(String.Format("CacheID='{0}' AND VendaLog = 0", pedidoAtual.Chave))
                    pagto.Tag = GetTagPagamento(pagto.Descricao)
                    If Not String.IsNullOrEmpty(pagto.Rede) Then
                        pagto.CNPJRedeAutorizadoraCartao = Emissao.Core.GetCNPJRede(pagto.Rede)
                    End If
                    pedidoAtual.Pagamentos.Add(pagto)
                Next
            End If

            Return pedidoAtual

        End Function

        ''' <summary>
        ''' Deletes the sent order, then its lines and payments by their own IDs and its receivables
        ''' by Chave, then the exchange order and everything tied to its Chave. An error is logged
        ''' and the remaining deletes are skipped.
        ''' </summary>
        Private Sub RemoverPedidos(pedidoRemover As Pedido, pedidoTroca As Pedido)
            Try
                'deletar os pedidos
                ControleFactory(Of Pedido).GetLocal.Deletar(String.Format("Chave='{0}'", pedidoRemover.Chave))
                ' The lines and payments the send read back (by the sale's cache ID, which a next sale may be
                ' given again, and which the V2 send replaces with the back office's): each by its own ID.
                pedidoRemover.Itens.ForEach(Sub(item) ControleFactory(Of PedidoItem).GetLocal.Deletar(String.Format("ID={0}", item.ID)))
                ' Needs Itens and Pagamentos to be non-Nothing; GetPedidoEnvio ensures that for
                ' every order sent.
                pedidoRemover.Pagamentos.ForEach(Sub(pagto) ControleFactory(Of Pagamento).GetLocal.Deletar(String.Format("ID={0}", pagto.ID)))
                ControleFactory(Of ContasReceber).GetLocal.Deletar(String.Format("CacheID='{0}'", pedidoRemover.Chave))

                If pedidoTroca IsNot Nothing Then
                    ControleFactory(Of Pedido).GetLocal.Deletar(String.Format("Chave='{0}'", pedidoTroca.Chave))
                    ControleFactory(Of PedidoItem).GetLocal.Deletar(String.Format("CacheID='{0}'", pedidoTroca.Chave))
                    ControleFactory(Of Pagamento).GetLocal.Deletar(String.Format("CacheID='{0}'", pedidoTroca.Chave))
                    ControleFactory(Of ContasReceber).GetLocal.Deletar(String.Format("CacheID='{0}'", pedidoTroca.Chave))
                End If
            Catch ex As Exception
                LogException.Main(ex, "", True)
            End Try
        End Sub

        ''' <summary>
        ''' Finds the cached PDV form whose Descricao equals the payment description, ignoring case;
        ''' falls back to GetTagPagamentoLegado when none matches.
        ''' </summary>
        Private Function GetTagPagamento(filtro As String) As FormaPagamento
            Dim listaPagamento = MemoryCacheManager(Of FormaPagamento).GetItem()
            Dim lista = From b As FormaPagamento In listaPagamento Where b.Descricao = filtro
            If lista.Count = 0 Then
                Return GetTagPagamentoLegado(filtro)
            Else
                Return lista.ElementAtOrDefault(0)
            End If

        End Function

        ''' <summary>
        ''' Legacy chain: description to BriveVoTipoPagamento, to the first BriveVoFormaPagamento of
        ''' that Tipo, to the cached FormaPagamento with that Nome. When any link is missing it
        ''' returns the cached form with Ordem 1, or Nothing when there is none.
        ''' </summary>
        Private Function GetTagPagamentoLegado(filtro As String) As FormaPagamento
            Dim listaPagamento = MemoryCacheManager(Of FormaPagamento).GetItem()
            Dim lista = From b As BriveVoTipoPagamento In ControleFactory(Of BriveVoTipoPagamento).GetLocal.BuscarTodos() Where b.Descricao = filtro
            If lista.Count > 0 Then
                Dim tipoEncontrado = lista.FirstOrDefault()
                Dim listaFormaPagamento = From b As BriveVoFormaPagamento In ControleFactory(Of BriveVoFormaPagamento).GetLocal.BuscarTodos() Where b.Tipo = tipoEncontrado.Tipo
                If listaFormaPagamento.Count > 0 Then
                    Dim listaPagamentoRetorno = From b As FormaPagamento In listaPagamento Where b.Descricao = listaFormaPagamento.FirstOrDefault().Nome
                    If listaPagamentoRetorno.Count > 0 Then
                        Return listaPagamentoRetorno.ElementAtOrDefault(0)
                    End If
                End If
            End If
            lista = Nothing
            Return (From p As FormaPagamento In listaPagamento Where p.Ordem = 1).FirstOrDefault
        End Function

#End Region

#Region "PROMOCAO"

        ''' <summary>
        ''' Filled by AtualizarEstoque and read by AtualizarPromocoes; Nothing until the first
        ''' successful fetch.
        ''' </summary>
        Dim listaMercadoriaPromocao As List(Of MercadoriaPromocao)


        ''' <summary>
        ''' DateTime overload of IAtualizacao.AtualizarPromocoes; changes nothing and returns True.
        ''' </summary>
        Public Function AtualizarPromocoes(dataAtualizacao As DateTime) As Boolean Implements IAtualizacao.AtualizarPromocoes
            Return True
        End Function

#End Region

#Region "Configuração Fiscal"
        ''' <summary>
        ''' Counter behind FormaPagamentoGetOrdem; nothing here resets it, so it keeps growing
        ''' across syncs on the single instance.
        ''' </summary>
        Dim ordemPagamento As Integer = 0

#End Region

    End Class

End Namespace
