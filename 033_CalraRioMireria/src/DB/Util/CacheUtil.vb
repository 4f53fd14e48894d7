' Refreshes the point of sale's local copy of registrations from the central server, and keeps
' promotions, bar tables and cash registers in step with it. AtualizarTodos is the main path: it
' checks that the server is reachable, runs each update step through a repository chosen once from
' the configuration and cached in mRepositorio, counts failed steps, applies promotions, then
' drops the repository and reloads the caches that depend on the data. Promotion conversion first
' expires every product's previous promotion and then writes the promotions valid today, so it
' must run while the repository that fetched them still exists. Progress and failure messages
' collect in the shared LogAtualizacao list. Option Compare Text makes every string comparison
' here ignore case, including Select Case on strings.
Option Compare Text

Imports CalraRio.Mireria.Config.My

Imports CalraRio.Mireria.Dados.Atualizacao
Imports CalraRio.Mireria.Dados.Sincronizacao
Imports CalraRio.Mireria.Util.Redundancia
Imports CalraRio.Mireria.Util
Imports CalraRio.Mireria.Utils.Inicializar
Imports CalraRio.Mireria.Utils.Promocao
Imports Mireria.Configuracao
Imports Mireria.DataManager
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Driver
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util

Namespace DB.Util
''' <summary>
''' Cash-register sending (AtualizarCaixaRegistro, EnviarCaixa and their controller getters) and
''' CarregarLojaOrigemLogin are instance members and need a CacheUtil instance. Everything else is
''' Shared and works on shared state.
''' </summary>
Public Class CacheUtil

    ''' <summary>
    ''' Shared message list for the whole process. AtualizarTodos clears it on entry. The bar and
    ''' restaurant steps add to it directly, and the repository's own messages are appended at the
    ''' end of a full update.
    ''' </summary>
    Public Shared Property LogAtualizacao As New List(Of String)

    ''' <summary>
    ''' Cached repository built by GetRepositorio. AtualizarTodos sets it back to Nothing after a
    ''' full run, so the next run builds a new one from the configuration as it stands then.
    ''' </summary>
    Private Shared mRepositorio As IAtualizacao
    ''' <summary>
    ''' Start time for the elapsed-time messages. It is shared, so any of the methods that reset it
    ''' overwrites the time recorded by another.
    ''' </summary>
    Private Shared mTempoDecorrido As Date

    ''' <summary>
    ''' Built once, when the type is first used, from the remote connection string of that moment.
    ''' AtualizarTEFCV and EnviarCaixa use it only to check that the server is online.
    ''' </summary>
    Private Shared mDriver As New Driver(Of Object)(StringConexaoFactory.GetDefaultStringConnectionRemoto())

    ''' <summary>
    ''' The repository is built lazily. The back-office modes use the back office's worker
    ''' (IntegracaoBriveVoWorker). A SQL Server with BaseCopia uses BaseCopia, and any other
    ''' server type with BaseCopia uses BaseComparer. Any other update setting leaves it Nothing.
    ''' </summary>
    Private Shared Function GetRepositorio() As IAtualizacao
        If mRepositorio Is Nothing Then
            If ModoBackOffice() Then
                mRepositorio = IntegracaoBriveVoWorker.GetInstancia()
            ElseIf MireriaConfig.ServidorTipo = Enuns.TipoServidor.SQLServer Then
                Select Case MireriaConfig.Modulos_AtualizacaoCadastros
                    Case Enuns.TipoAtualizacaoCadastro.BaseCopia
                        mRepositorio = New BaseCopia
                    Case Else
                End Select
            Else
                Select Case MireriaConfig.Modulos_AtualizacaoCadastros
                    Case Enuns.TipoAtualizacaoCadastro.BaseCopia
                        mRepositorio = New BaseComparer
                    Case Else
                End Select
            End If
        End If
        ' The same instance is returned on every call until AtualizarTodos clears the field.
        Return mRepositorio
    End Function

    ''' <summary>The back office's modes (BriveVo, WebServer): the registrations come from its API.</summary>
    Public Shared Function ModoBackOffice() As Boolean
        Return MireriaConfig.ServidorTipo = Enuns.TipoServidor.WebServer OrElse MireriaConfig.ServidorTipo = Enuns.TipoServidor.BriveVo
    End Function

    ''' <summary>
    ''' Returns True only when no counted step failed. For example, if the stock and district steps
    ''' fail, vErrors ends at 2 and the result is False. With lancarExcacao set, an offline server
    ''' raises DataBaseOFFLineException instead of returning False.
    ''' </summary>
    Public Shared Function AtualizarTodos(Optional lancarExcacao As Boolean = False) As Boolean
        LogAtualizacao.Clear()

        If ModoBackOffice() Then
            ' In the back-office modes all work is delegated and the result is always True.
            IntegracaoBriveVoWorker.GetInstancia().AtualizarTodos(False)
            Return True
        End If

        ' A separate driver is used for this check, so it reads the remote connection string as it
        ' is now rather than the one captured in mDriver.
        Dim vDriverTest As New Driver(Of Object)(StringConexaoFactory.GetDefaultStringConnectionRemoto())
        If Not vDriverTest.TestarServidorOnline Then
            LogAtualizacao.Add("Servidor não disponível")
            ' The autocompletes are filled from the local database, so client and product search
            ' still work while the server is offline.
            AtualizarAutoCompletesCache()

            If lancarExcacao Then Throw New DataBaseOFFLineException
            Return False
        End If

        ' On MySql the local and the server connection name one database (006's
        ' StringConexaoFactory): there is nothing to copy, and the steps below would empty it.
        If StringConexaoFactory.GetDefaultStringConnectionLocal() = StringConexaoFactory.GetDefaultStringConnectionRemoto() Then
            AtualizarAutoCompletesCache()
            Return True
        End If

        ' Each failed step adds one. A step that fails does not stop the steps after it.
        Dim vErrors As Int16 = 0
        If Not GetRepositorio().AtualizarEstoque() Then vErrors += 1
        If Not GetRepositorio().AtualizarEstoqueLojas Then vErrors += 1
        If Not GetRepositorio().AtualizarGrupos() Then vErrors += 1
        If Not GetRepositorio().AtualizarEstoqueComposicao() Then vErrors += 1
        If Not GetRepositorio().AtualizarPromocoes() Then vErrors += 1
        If Not GetRepositorio().AtualizarCliente() Then vErrors += 1
        ' The client credit balance step runs only when the configured database version is 81 or
        ' higher.
        If Not (MireriaConfig.VersaoBanco < 81) Then
            If Not GetRepositorio().AtualizarClienteCreditoSaldo() Then vErrors += 1
        End If
        If Not GetRepositorio().AtualizarClienteFones() Then vErrors += 1
        If Not GetRepositorio().AtualizarOutrosCadastros() Then vErrors += 1
        If Not GetRepositorio().AtualizarBairros() Then vErrors += 1
        If Not GetRepositorio().AtualizarConfiguracaoGeral Then vErrors += 1

        ' Optional modules only take part when they are enabled. A disabled module counts neither
        ' as a success nor as a failure.
        If MireriaConfig.Modulos_SelecionarIndicador Then
            If Not GetRepositorio().AtualizarIndicadores Then vErrors += 1
        End If
        If MireriaConfig.Modulos_ModoPostoManual Then
            If Not GetRepositorio().AtualizarPostoBicos Then vErrors += 1
        End If
        If MireriaConfig.Vendas_PrecoPorConvenio Then
            ' Reads the field directly. It relies on the GetRepositorio calls above having already
            ' built and cached the repository.
            If Not mRepositorio.AtualizarClientesPrecos() Then vErrors += 1
        End If
        If MireriaConfig.Modulos_HabilitarBar Then
            If Not AtualizarRestauranteObsevacoes() Then vErrors += 1
            If Not AtualizarRestauranteGrupos() Then vErrors += 1
            If Not AtualizarRestauranteTipoCalculo() Then vErrors += 1
            If Not AtualizarRestauranteGruposFamilia() Then vErrors += 1
            If Not AtualizarRestauranteSetores() Then vErrors += 1
            If MireriaConfig.Mobilidade_AtivarServico Then
                If Not AtualizarRestauranteTipoCalculoIntegracao() Then vErrors += 1
            End If
        End If
        ' Users are refreshed only with the bar module on. AtualizarUsuarios also copies the
        ' server's permissions into the logged-in vendor.
        If MireriaConfig.Modulos_HabilitarBar Then
            If Not AtualizarUsuarios() Then vErrors += 1
        End If

        If Not AtualizarVendas_ValorEspecieAcumulado() Then vErrors += 1

        ' Under Option Compare Text these cases ignore case, so "a" selects table A. Any value not
        ' listed, including "PADRAO", falls back to the normal price table.
        Select Case Sessao.EmpresaLogada.TipoPrecoAtacado
            Case "PADRAO"
                MireriaConfig.Vendas_TipoTabelaPreco = Global.Mireria.Configuracao.Modelos.Tipos.Preco.Normal
            Case "A"
                MireriaConfig.Vendas_TipoTabelaPreco = Global.Mireria.Configuracao.Modelos.Tipos.Preco.A
            Case "B"
                MireriaConfig.Vendas_TipoTabelaPreco = Global.Mireria.Configuracao.Modelos.Tipos.Preco.B
            Case "C"
                MireriaConfig.Vendas_TipoTabelaPreco = Global.Mireria.Configuracao.Modelos.Tipos.Preco.C
            Case "D"
                MireriaConfig.Vendas_TipoTabelaPreco = Global.Mireria.Configuracao.Modelos.Tipos.Preco.D
            Case "E"
                MireriaConfig.Vendas_TipoTabelaPreco = Global.Mireria.Configuracao.Modelos.Tipos.Preco.E
            Case Else
                MireriaConfig.Vendas_TipoTabelaPreco = Global.Mireria.Configuracao.Modelos.Tipos.Preco.Normal
        End Select

        ' Runs before mRepositorio is cleared, because DesativarPromocoesInativas reads
        ' ListaPromocoesAnteriores from this same repository instance.
        If GetRepositorio().ConverterPromocao Then
            ConverterPromocao()
        End If

        ' The repository's log is copied before the reset on the next line. After the reset,
        ' GetRepositorio would build a fresh repository with an empty log.
        LogAtualizacao.AddRange(GetRepositorio.LogAtualizacao)
        mRepositorio = Nothing

        ' Products have changed, so the search form and the print-sector manager are made to
        ' reload theirs.
        frmPesquisa.ForcarCarregarMercadorias()
        Bar.Impressoes.GerenciadorSetoresImpressao.ForcarCarregarMercadorias()

        ' Starts the background memory-cache refresh unless it is already running.
        AtualizarMemoryCaching()

        Return vErrors <= 0
    End Function

    ''' <summary>
    ''' Rotina criada para poder atualizar somente as promocoes durante a abertura de uma caix.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function AtualizarConverterPromocoes() As Boolean
        ' Only promotions changed since the stored last-update time are fetched. They are applied
        ' to products only when that fetch succeeds.
        If GetRepositorio().AtualizarPromocoes(MireriaConfig.Promocoes_DataHoraUltimaAtualizacao) Then
            ConverterPromocao()
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Rotina que verifica a existencia de novas mercadorias cadastradas e aplica a troca para toas as redes
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function CadastrarNovasMercadorias() As Boolean
        ' New products are the server's products that MercadoriaComparer finds no match for among
        ' the local products. Any exception is logged and the method carries on to its return.
        Try
            Dim mercadoriasLocais = ControleFactory(Of Mercadoria).GetLocal.BuscarTodos
            Dim mercadoriasServer = ControleFactory(Of Mercadoria).GetServer.BuscarTodos
            Dim mercadoriasNovas As List(Of Mercadoria) = mercadoriasServer.Except(mercadoriasLocais, New MercadoriaComparer).ToList
            If mercadoriasNovas.Count > 0 Then
                PersistirMercadoriasNovas(mercadoriasNovas)
            End If
        Catch ex As Exception
            LogException.Main(ex, "", True)
        End Try

        Return False
    End Function

    ''' <summary>
    ''' Writes each new product to the local database, followed by every per-store row the server
    ''' holds for it.
    ''' </summary>
    Private Shared Sub PersistirMercadoriasNovas(listaMercadoriasNovas As List(Of Mercadoria))
        For Each vMercadoria In listaMercadoriasNovas
            ' The per-store rows are read from the server by the product's ID before the product
            ' itself is inserted locally.
            Dim vListaMercadoriasLoja As List(Of MercadoriaLoja) = ControleFactory(Of MercadoriaLoja).GetServer.BuscarByWhere($"MercadoriaCodigo = {vMercadoria.ID}")
            ControleFactory(Of Mercadoria).GetLocal.Inserir(vMercadoria, True)
            For Each lojaM In vListaMercadoriasLoja
                ControleFactory(Of MercadoriaLoja).GetLocal.Inserir(lojaM, True)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Only the WebServer mode asks the back-office worker. BriveVo and every other server type
    ''' answer False.
    ''' </summary>
    Public Shared Function ChecarSincronizacaoRealizada() As Boolean
        If MireriaConfig.ServidorTipo = Enuns.TipoServidor.WebServer Then
            Return IntegracaoBriveVoWorker.GetInstancia().ChecarSincronizacaoRealizada()
        End If
        Return False
    End Function

    ''' <summary>
    ''' Rotina que atualiza dados cacheados.
    ''' </summary>
    ''' <remarks></remarks>
    Private Shared Sub AtualizarMemoryCaching()
        ' Avoids starting a second run while one is still in progress.
        If Not MemoryCache.MemoryCacheBackgroundWorker.GetInstance().GetEmExecucao Then
            MemoryCache.MemoryCacheBackgroundWorker.GetInstance().Executar()
        End If
    End Sub

    ''' <summary>
    ''' Rotina responsável por contornar o erro de falta de conexão com o servidor de bases e efetuar o carregamento do autocomplete de
    ''' cliente e mercadoria com base no ultimo carregamento efetuado na aplicação.
    ''' </summary>
    Private Shared Sub AtualizarAutoCompletesCache()
        ' Loads clients and products from the local database into the session's autocomplete
        ' lists. AtualizarTodos calls it both when the server is offline and when the local and
        ' remote connections are the same.
        Dim vControladorCliente As ControleCliente = ControleFactory(Of Cliente).GetLocal

        Sessao.BaseAutocompletes.Carregar(Sessao.BaseAutocompletes.Tipo.Cliente, vControladorCliente.BuscarByWhereDataTable("1"))

        Dim vControladorMercadoria As ControleMercadoria = ControleFactory(Of Mercadoria).GetLocal
        Sessao.BaseAutocompletes.Carregar(Sessao.BaseAutocompletes.Tipo.Mercadoria, vControladorMercadoria.BuscarByQuery(Nothing))

    End Sub

    Public Shared Function AtualizarEstoque() As Boolean
        Return GetRepositorio().AtualizarEstoque()
    End Function

    Public Shared Function AtualizarUsuarios() As Boolean
        ' After the repository refreshes the users, the logged-in vendor is read again from the
        ' server. Its permissions, password, supervisor flag, role code and waiter flag are copied
        ' into the session object, so the running session uses the server's current values.
        If GetRepositorio().AtualizarUsuarios() Then
            Dim vend = GetControladorVendedorRemoto().BuscarById(Sessao.VendedorLogado.ID)
            Sessao.VendedorLogado.PermissaoCliente = vend.PermissaoCliente
            Sessao.VendedorLogado.PermissaoClienteAlterar = vend.PermissaoClienteAlterar
            Sessao.VendedorLogado.PermissaoClienteIncluir = vend.PermissaoClienteIncluir
            Sessao.VendedorLogado.PermissaoBaixarContasaReceber = vend.PermissaoBaixarContasaReceber
            Sessao.VendedorLogado.Senha = vend.Senha
            Sessao.VendedorLogado.Supervisor = vend.Supervisor
            Sessao.VendedorLogado.CodigoFuncao = vend.CodigoFuncao
            Sessao.VendedorLogado.HabilitarGarcom = vend.HabilitarGarcom
            Sessao.VendedorLogado.PermissaoVendaCancelar = vend.PermissaoVendaCancelar
            Sessao.VendedorLogado.PermissaoVendaItemExcluir = vend.PermissaoVendaItemExcluir
            vend = Nothing
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Works out the cash already taken in the logged-in operator's open register, but only when a
    ''' withdrawal limit is set, the redundancy cache has nothing pending and turn selection is on.
    ''' Returns True whenever no exception occurs, including when a condition skips the work. It
    ''' returns False only on an exception.
    ''' </summary>
    Private Shared Function AtualizarVendas_ValorEspecieAcumulado() As Boolean
        Try
            mTempoDecorrido = Date.Now
            If Sessao.EmpresaLogada IsNot Nothing Then
                If Sessao.EmpresaLogada.FuncoesCaixa_LimiteParaSangria > 0 Then
                    If GetRedundancia().ChecarCachePendente() = False Then
                        If MireriaConfig.Modulos_SelecionarTurno Then
                            ' Single quotes in the store name are doubled, so the value stays
                            ' inside the SQL literal. Among the operator's open registers, the one
                            ' opened most recently is used.
                            Dim vListaCaixas As List(Of CaixaRegistro) = GetControladoreCaixaRegistro().BuscarByWhere($"LojaOrigem='{Replace(Sessao.VendedorLogado.Loja, "'", "''")}' AND OPERADOR={Sessao.VendedorLogado.ID} AND Fechado = 0")
                            Dim vCaixa = vListaCaixas.OrderByDescending(Function(f) f.DataAbertura).FirstOrDefault()
                            If vCaixa IsNot Nothing Then
                                LogException.Main(New Exception($"Iniciando calculo do valor em especie acumulado as {Date.Now}"), "", True)
                                Dim vDataString As String = String.Empty
                                ' Access takes the date between # signs in month/day/year order.
                                ' Every other server type gets it quoted in day/month/year order.
                                ' For example, a register opened on the 7th of the 3rd month is
                                ' written 03/07 for Access and 07/03 otherwise.
                                Select Case MireriaConfig.ServidorTipo
                                    Case Enuns.TipoServidor.Access
                                        vDataString = String.Format("{0}{1}{0}", "#", vCaixa.DataAbertura.ToString("MM/dd/yyyy"))
                                    Case Else
                                        vDataString = $"{"'"}{vCaixa.DataAbertura.ToString("dd/MM/yyyy")}{"'"}"
                                End Select
                                ' Looks up the accumulated cash ("ESPÉCIE") row for that day,
                                ' operator and turn. When there is a row, the first row's total
                                ' becomes the session's accumulated cash value.
                                Dim vListaPagantoAcumulado = GetControladorPagamentoAcumulado.BuscarByWhere($"(DataVenda={vDataString}) AND UsuarioCaixaCod={vCaixa.Operador} AND Turno='{Replace(vCaixa.Turno, "'", "''")}' AND Descricao='ESPÉCIE'")
                                If vListaPagantoAcumulado.Count > 0 Then
                                    ValorEspecieAcumulado.Definir(vListaPagantoAcumulado.FirstOrDefault.TotalValorPago)
                                End If
                                vListaPagantoAcumulado = Nothing
                                LogException.Main(New Exception($"Finalizando calculo do valor em especie acumulado, tempo decorrido {(Date.Now - mTempoDecorrido)}"), "", True)
                            End If
                        End If
                    End If
                End If
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

#Region "PROMOCOES"
    ''' <summary>
    ''' Applies today's promotions to the local products. Step 1 expires every product that had any
    ''' promotion. Step 2 takes the active promotions. Step 3 writes each one into its product when
    ''' it is valid on today's weekday. Deactivation must come first, or it would erase the
    ''' promotions just written.
    ''' </summary>
    Public Shared Sub ConverterPromocao()
        Dim mVersaoBanco As Integer = SQLCreator.VersaoBanco
        ' The version number stored with the local cache is taken from the first local
        ' general-configuration row. It is swapped into SQLCreator around each save below, and the
        ' current version is restored afterwards.
        Dim mVersaoMireRia As Integer = ControleFactory(Of ConfiguracaoGeral).GetLocal.BuscarTodos.FirstOrDefault.VersaoBancoCache
        mTempoDecorrido = Date.Now
        'Limpando a lista de promocoes
        PromocaoUtils.InvalideListaPromocoesAtivas()

        'criando lista de promocoes
        DesativarPromocoesInativas()
        Dim listaPromocoes As List(Of MercadoriaPromocao) = PromocaoUtils.GetPromocoesAtivas()
        GetControladorMercadoriaLocal.ManterConexaoAberta = True
        For Each promocao In listaPromocoes
            Dim found As Boolean
            ' A promotion is applied only when its flag for the current weekday is set. For
            ' example, on a Wednesday a promotion with DiaQuarta False is skipped, even if its
            ' dates are valid.
            Select Case DateTime.Now.DayOfWeek
                Case DayOfWeek.Sunday
                    found = promocao.DiaDomingo
                Case DayOfWeek.Monday
                    found = promocao.DiaSegunda
                Case DayOfWeek.Tuesday
                    found = promocao.DiaTerca
                Case DayOfWeek.Wednesday
                    found = promocao.DiaQuarta
                Case DayOfWeek.Thursday
                    found = promocao.DiaQuinta
                Case DayOfWeek.Friday
                    found = promocao.DiaSexta
                Case DayOfWeek.Saturday
                    found = promocao.DiaSabado
            End Select

            If found Then
                ' The product is read through the factory's local controller but saved through the
                ' controller from GetControladorMercadoriaLocal, which is built on the Web-type
                ' connection string.
                Dim vMercadoria As Mercadoria = ControleFactory(Of Mercadoria).GetLocal.BuscarById(promocao.MercadoriaID)
                If vMercadoria IsNot Nothing Then
                    ' Loading shifted the modality down by one (ModalidadeBaseICMS' setter): it is
                    ' put back, so the update saves it as it was stored.
                    vMercadoria.mModalidadeBaseICMS += 1
                    vMercadoria.InibirPromocao = True
                    DefinirPomocao(vMercadoria, promocao)
                    SQLCreator.VersaoBanco = mVersaoMireRia
                    GetControladorMercadoriaLocal.Atualizar(vMercadoria)
                    SQLCreator.VersaoBanco = mVersaoBanco
                End If
            End If

        Next
    End Sub

    ''' <summary>
    ''' Converte uma promocao para os parametros da mercadoria
    ''' </summary>
    ''' <param name="listaMercadoria"></param>
    ''' <remarks></remarks>
    Public Shared Function ConverterPromocao(listaMercadoria As List(Of MercadoriaPromocao), listaMercadorias As List(Of Mercadoria)) As List(Of Mercadoria)
        mTempoDecorrido = Date.Now
        'Limpando a lista de promocoes
        PromocaoUtils.InvalideListaPromocoesAtivas()

        'Desativar Promocoes Inativas
        DesativarPromocoesInativas(listaMercadorias)

        'criando lista de promocoes
        Dim listaPromocoes As List(Of MercadoriaPromocao) = PromocaoUtils.GetPromocoesAtivas(listaMercadoria)
        GetControladorMercadoriaLocal.ManterConexaoAberta = True
        For Each promocao In listaPromocoes
            Dim found As Boolean
            Select Case DateTime.Now.DayOfWeek
                Case DayOfWeek.Sunday
                    found = promocao.DiaDomingo
                Case DayOfWeek.Monday
                    found = promocao.DiaSegunda
                Case DayOfWeek.Tuesday
                    found = promocao.DiaTerca
                Case DayOfWeek.Wednesday
                    found = promocao.DiaQuarta
                Case DayOfWeek.Thursday
                    found = promocao.DiaQuinta
                Case DayOfWeek.Friday
                    found = promocao.DiaSexta
                Case DayOfWeek.Saturday
                    found = promocao.DiaSabado
            End Select

            If found Then
                ' A promotion whose product is not in the given list is ignored.
                Dim vMercadoria As Mercadoria = listaMercadorias.Find(Function(e) e.ID = promocao.MercadoriaID)
                If vMercadoria IsNot Nothing Then
                    vMercadoria.InibirPromocao = True
                    vMercadoria.PromocaoAtiva = promocao.Ativa
                    DefinirPomocao(vMercadoria, promocao)
                End If
            End If
        Next

        Return listaMercadorias
    End Function

    ''' <summary>
    ''' True only when the database version is at least 48 and the fiscal memory version is at least
    ''' 2.
    ''' </summary>
    Private Shared Function UsarTabelaTributacao() As Boolean
        If SQLCreator.VersaoBanco >= 48 And SQLCreator.VersaoMemoriaFiscal >= 2 Then
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Every local promotion, together with the repository's list of previous promotions, marks a
    ''' product to expire. When a product list is given, only promotions whose MercadoriaID equals
    ''' some product's Codigo (compared as Double) are kept. A product that appears in several
    ''' promotions is read and saved once for each of them.
    ''' </summary>
    Private Shared Sub DesativarPromocoesInativas(Optional listaMercadorias As List(Of Mercadoria) = Nothing)
        'recupera todas as promocoes anteriores
        Dim listaTodasPromocoes As List(Of MercadoriaPromocao) = ControleFactory(Of MercadoriaPromocao).GetLocal.BuscarTodos
        listaTodasPromocoes.AddRange(GetRepositorio.ListaPromocoesAnteriores)
        If listaMercadorias IsNot Nothing AndAlso listaMercadorias.Count > 0 Then
            listaTodasPromocoes.RemoveAll(Function(promocao)
                                              Return Not listaMercadorias.Any(Function(m) CType(m.Codigo, Double) = promocao.MercadoriaID)
                                          End Function)
        End If
        Dim listaMercadoriaPromocao As IEnumerable(Of Long) = listaTodasPromocoes.Select(Function(item) CLng(item.MercadoriaID))

        For Each mercadoriaID In listaMercadoriaPromocao
            Dim vMercadoria As Mercadoria = ControleFactory(Of Mercadoria).GetLocal.BuscarById(mercadoriaID)
            If vMercadoria IsNot Nothing Then
                ' As in ConverterPromocao: the modality is saved as it was stored.
                vMercadoria.mModalidadeBaseICMS += 1
                ' A fixed validity end date in the year 2000 lies in the past, which expires the
                ' promotion on the product.
                vMercadoria.PromocaoValidade = New DateTime(2000, 1, 1, 1, 1, 1)
                vMercadoria.PromocaoValidadeHoraFim = New DateTime(2000, 1, 1, 1, 1, 1)
                ControleFactory(Of Mercadoria).GetLocal.Atualizar(vMercadoria)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Copies the promotion's dates, hours, price and weekday flags into the product, then its
    ''' quantity rules.
    ''' </summary>
    Private Shared Sub DefinirPomocao(ByRef vMercadoria As Mercadoria, ByVal promocao As MercadoriaPromocao)
        vMercadoria.PromocaoValidade = promocao.PromocaoDataFim
        vMercadoria.PromocaoValidadeHoraFim = promocao.PromocaoHoraFim
        vMercadoria.PromocaoHoraFim = promocao.DiaHoraFim
        vMercadoria.PromocaoHoraInicio = promocao.DiaHoraInicio
        vMercadoria.PromocaoPreco = promocao.Preco
        vMercadoria.DiaDomingo = promocao.DiaDomingo
        vMercadoria.DiaSegunda = promocao.DiaSegunda
        vMercadoria.DiaTerca = promocao.DiaTerca
        vMercadoria.DiaQuarta = promocao.DiaQuarta
        vMercadoria.DiaQuinta = promocao.DiaQuinta
        vMercadoria.DiaSexta = promocao.DiaSexta
        vMercadoria.DiaSabado = promocao.DiaSabado

        ' Quantity rules are copied only when the promotion sets a quantity. For "LEVE MAIS PAGUE
        ' MENOS", the quantity price is the product's normal sale price, not the promotion price.
        ' Without a quantity, the bonus, type and multiples are cleared.
        If promocao.PromocaoQuantidade > 0 Then
            vMercadoria.PromocaoQuantidadeBonificada = promocao.PromocaoQuantidadeBonificada
            vMercadoria.PromocaoQuantidadeTipo = promocao.PromocaoQuantidadeTipo
            vMercadoria.QuantidadeMultiplos = promocao.PromocaoMultiplos
            If vMercadoria.PromocaoQuantidadeTipo = "LEVE MAIS PAGUE MENOS" Then
                vMercadoria.PromocaoQuantidadePreco = vMercadoria.PrecoVenda
            Else
                vMercadoria.PromocaoQuantidadePreco = promocao.Preco
            End If
        Else
            vMercadoria.PromocaoQuantidadeBonificada = 0
            vMercadoria.PromocaoQuantidadeTipo = String.Empty
            vMercadoria.QuantidadeMultiplos = 0
        End If

        ' A combo promotion always ends with type "COMBO", overriding any quantity type set above.
        If promocao.PromocaoCombo Then
            vMercadoria.PromocaoQuantidadeTipo = "COMBO"
        End If

    End Sub

#End Region

#Region "BAR"
    ''' <summary>
    ''' Replaces the MesaObservacao rows on the MySql connection with the given observations: it
    ''' deletes them all, then inserts one row per observation with the same ID, group and text.
    ''' </summary>
    Private Shared Function AtualizarMesaObsevacoes(lista As List(Of RestauranteObservacao)) As Boolean
        Dim mControlador As New ControleMesaObservacao(StringConexaoFactory.GetDefaultStringConnectionMySql)
        mControlador.Deletar(String.Empty)
        For Each itemObs In lista
            Dim itemObsBar As New MesaObservacao
            itemObsBar.ID = itemObs.ID
            itemObsBar.Grupo = itemObs.Grupo
            itemObsBar.Observacao = itemObs.Observacao
            mControlador.Inserir(itemObsBar, False)
        Next
    End Function

    Public Shared Sub AtualizarMesaConfig()
        ' Reads the first MesaConfig row from the bar database. A nonzero ImpressaoAsync turns
        ' asynchronous printing on, and the row's database version is stored in the configuration.
        ' An empty table makes the indexing fail, and the exception goes to the caller.
        If MireriaConfig.Modulos_HabilitarBar Or MireriaConfig.Modulos_Delivery Then
            Try
                Dim mControlador As New ControleMesaConfig(StringConexaoFactory.GetStringConexao(MireriaConfig.BAR_TipoBanco, Enuns.TipoLocal.Bar))
                mControlador.Servidor = MireriaConfig.BAR_TipoBanco
                Dim mesaConfig As MesaConfig = mControlador.BuscarTodos()(0)
                MireriaConfig.BAR_ImpressaoASync = mesaConfig.ImpressaoAsync <> 0
                MireriaConfig.BAR_VersaoBancoMesas = mesaConfig.VersaoBanco
            Catch ex As Exception
                Throw ex
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Copies restaurant observations from the remote database to the local one by deleting every
    ''' local row and inserting the remote ones. With the mobility service on, the same list also
    ''' goes to the MySql observation table. A failure after the delete leaves the local table with
    ''' only the rows inserted so far.
    ''' </summary>
    Public Shared Function AtualizarRestauranteObsevacoes() As Boolean
        Try
            Dim mControlador As New ControleRestauranteObservacao(StringConexaoFactory.GetDefaultStringConnectionRemoto)
            Dim mLista As List(Of RestauranteObservacao) = mControlador.BuscarTodos()
            mControlador = New ControleRestauranteObservacao(StringConexaoFactory.GetDefaultStringConnectionLocal)
            mControlador.Deletar(String.Empty)
            For contador As Integer = 0 To mLista.Count - 1
                mControlador.Inserir(mLista(contador), False)
            Next
            If MireriaConfig.Mobilidade_AtivarServico Then
                AtualizarMesaObsevacoes(mLista)
            End If
            LogAtualizacao.Add("Observações Bar e Restaurante Atualizado")
            Return True
        Catch ex As Exception
            LogAtualizacao.Add("Observações Bar e Restaurante não atualizado")
            LogAtualizacao.Add("[" & ex.Message & "]")
            LogException.Main(ex, "", True)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Unlike the other bar steps, this one copies from the local database into the bar database.
    ''' Versions below 14 have nothing to copy and report success.
    ''' </summary>
    Public Shared Function AtualizarRestauranteGrupos() As Boolean
        If MireriaConfig.VersaoBanco >= 14 Then
            Try
                Dim mControlador As New ControleGrupo(StringConexaoFactory.GetDefaultStringConnectionLocal)
                Dim mLista As List(Of Grupo) = mControlador.BuscarTodos()
                mControlador = New ControleGrupo(StringConexaoFactory.GetStringConexao(MireriaConfig.BAR_TipoBanco, Enuns.TipoLocal.Bar))
                mControlador.Local = Enuns.TipoLocal.Bar
                mControlador.Deletar(String.Empty)
                For contador As Integer = 0 To mLista.Count - 1
                    mControlador.Inserir(mLista(contador), False)
                Next
                LogAtualizacao.Add("Grupos Bar e Restaurante Atualizado")
                Return True
            Catch ex As Exception
                LogAtualizacao.Add("Grupos Bar e Restaurante não atualizado")
                LogAtualizacao.Add("[" & ex.Message & "]")
                LogException.Main(ex, "", True)
            End Try
        Else
            Return True
        End If
        LogAtualizacao.Add("Grupos Bar e Restaurante não atualizado")
        Return False
    End Function

    Public Shared Function AtualizarRestauranteGruposFamilia() As Boolean
        ' From version 17 on, the local family groups are deleted and the remote controller then
        ' copies its rows to the local database.
        If MireriaConfig.VersaoBanco >= 17 Then
            Try

                Dim mControlador As New ControleRestauranteGrupoFamilia(StringConexaoFactory.GetDefaultStringConnectionLocal)
                mControlador.Deletar(String.Empty)
                mControlador = New ControleRestauranteGrupoFamilia(StringConexaoFactory.GetDefaultStringConnectionRemoto)
                mControlador.CopiarToLocal()
                LogAtualizacao.Add("Familia Grupos Bar e Restaurante Atualizado")
                Return True
            Catch ex As Exception
                LogAtualizacao.Add("Familia Grupos Bar e Restaurante não atualizado")
                LogAtualizacao.Add("[" & ex.Message & "]")
                LogException.Main(ex, "", True)
            End Try
        Else
            Return True
        End If
        LogAtualizacao.Add("Familia Grupos Bar e Restaurante não atualizado")
        Return False
    End Function

    ''' <summary>
    ''' The local sectors are read before the delete, so their printer settings can be put back
    ''' after the server's sectors are copied in. Versions below 18 report success with nothing
    ''' done.
    ''' </summary>
    Public Shared Function AtualizarRestauranteSetores() As Boolean
        If MireriaConfig.VersaoBanco >= 18 Then
            Try
                Dim mListaRestauranteSetorLocal = ControleFactory(Of RestauranteSetor).GetLocal.BuscarTodos()
                ControleFactory(Of RestauranteSetor).GetLocal.Deletar(Nothing)
                Dim mListaRestauranteSetorRemoto = ControleFactory(Of RestauranteSetor).GetServer()
                mListaRestauranteSetorRemoto.CopiarToLocal()
                For Each itemSetor As RestauranteSetor In BarMesclarSetores(mListaRestauranteSetorLocal, mListaRestauranteSetorRemoto.BuscarTodos)
                    ControleFactory(Of RestauranteSetor).GetLocal.Atualizar(itemSetor)
                Next

                LogAtualizacao.Add("Setores Bar e Restaurante Atualizado")
                Return True
            Catch ex As Exception
                LogAtualizacao.Add("Setores Bar e Restaurante não atualizado")
                LogAtualizacao.Add("[" & ex.Message & "]")
                LogException.Main(ex, "", True)
            End Try
        Else
            Return True
        End If
        LogAtualizacao.Add("Setores Bar e Restaurante não atualizado")
        Return False
    End Function

    ''' <summary>
    ''' The arguments are passed in swapped order: the result is the local database's sectors, each
    ''' carrying the printer settings of the matching sector in the given list. It is then saved
    ''' back locally.
    ''' </summary>
    Public Shared Sub BarAtualizarSetores(ByVal mListaRestauranteSetor As List(Of RestauranteSetor))
        Dim mListaRestauranteSetorLocal = ControleFactory(Of RestauranteSetor).GetLocal.BuscarTodos()
        For Each itemSetor As RestauranteSetor In BarMesclarSetores(mListaRestauranteSetor, mListaRestauranteSetorLocal)
            ControleFactory(Of RestauranteSetor).GetLocal.Atualizar(itemSetor)
        Next
    End Sub

    ''' <summary>
    ''' Each sector in the second list that has a sector with the same ID in the first list takes
    ''' that sector's grouping, barcode-printing and printer-name settings. For example, server
    ''' sector 3 takes local sector 3's printer, while server sector 5, with no local match, keeps
    ''' its own values. When the first list is Nothing, the second is returned unchanged. Otherwise
    ''' the second list is changed in place and returned.
    ''' </summary>
    Public Shared Function BarMesclarSetores(ByVal mListaRestauranteSetorLocal As List(Of RestauranteSetor), ByVal mListaRestauranteSetorRemoto As List(Of RestauranteSetor)) As List(Of RestauranteSetor)
        If mListaRestauranteSetorLocal Is Nothing Then
            Return mListaRestauranteSetorRemoto
        End If
        mListaRestauranteSetorRemoto.ForEach(Function(f)
                                                 Dim vResultadoSetorLocal = From setor In mListaRestauranteSetorLocal Where setor.ID = f.ID
                                                 If vResultadoSetorLocal.Count > 0 Then
                                                     f.AgruparItens = vResultadoSetorLocal.FirstOrDefault().AgruparItens
                                                     f.ImprimirCodigoBarras = vResultadoSetorLocal.FirstOrDefault().ImprimirCodigoBarras
                                                     f.DescricaoImpressora = vResultadoSetorLocal.FirstOrDefault().DescricaoImpressora
                                                 End If
                                                 vResultadoSetorLocal = Nothing
                                                 Return True
                                             End Function)
        For Each setorRemoto In mListaRestauranteSetorRemoto
            Dim vResultadoSetorLocal = From setor In mListaRestauranteSetorLocal Where setor.ID = setorRemoto.ID
            If vResultadoSetorLocal.Count > 0 Then
                setorRemoto.AgruparItens = vResultadoSetorLocal.FirstOrDefault().AgruparItens
                setorRemoto.ImprimirCodigoBarras = vResultadoSetorLocal.FirstOrDefault().ImprimirCodigoBarras
                setorRemoto.DescricaoImpressora = vResultadoSetorLocal.FirstOrDefault().DescricaoImpressora
            End If
            vResultadoSetorLocal = Nothing
        Next
        Return mListaRestauranteSetorRemoto
    End Function

    Public Shared Function AtualizarRestauranteTipoCalculo() As Boolean
        ' From version 15 on, the calculation types are copied from the remote database to the
        ' local one by deleting and reinserting them all.
        If MireriaConfig.VersaoBanco >= 15 Then
            Try
                Dim mControlador As New ControleRestauranteTipoCalculo(StringConexaoFactory.GetDefaultStringConnectionRemoto)
                Dim mLista As List(Of RestauranteTipoCalculo) = mControlador.BuscarTodos()
                mControlador = New ControleRestauranteTipoCalculo(StringConexaoFactory.GetDefaultStringConnectionLocal)
                mControlador.Deletar(String.Empty)
                For contador As Integer = 0 To mLista.Count - 1
                    mControlador.Inserir(mLista(contador), True)
                Next
                LogAtualizacao.Add("Tipo Calculo Bar e Restaurante Atualizado")
                Return True
            Catch ex As Exception
                LogAtualizacao.Add("Tipo Calculo Bar e Restaurante não atualizado")
                LogAtualizacao.Add("[" & ex.Message & "]")
                LogException.Main(ex, "", True)
            End Try
        Else
            Return True
        End If
        LogAtualizacao.Add("Tipo Calculo Bar e Restaurante não atualizado")
        Return False
    End Function

    ''' <summary>
    ''' Copies the server's calculation types into the bar database, but only when the mobility
    ''' service is on. Without it, the method reports success and does nothing.
    ''' </summary>
    Public Shared Function AtualizarRestauranteTipoCalculoIntegracao() As Boolean
        If Not MireriaConfig.Mobilidade_AtivarServico Then
            Return True
        End If

        If MireriaConfig.VersaoBanco >= 15 Then
            Try
                Dim mControladorServer = ControleFactory(Of RestauranteTipoCalculo).GetServer
                Dim mLista As List(Of RestauranteTipoCalculo) = mControladorServer.BuscarTodos()
                Dim mControlador As New ControleRestauranteTipoCalculo(StringConexaoFactory.GetStringConexao(MireriaConfig.BAR_TipoBanco, Enuns.TipoLocal.Bar))
                mControlador.Deletar(String.Empty)
                For contador As Integer = 0 To mLista.Count - 1
                    mControlador.Inserir(mLista(contador), True)
                Next
                LogAtualizacao.Add("Tipo Calculo Bar e Restaurante Atualizado")
                Return True
            Catch ex As Exception
                LogAtualizacao.Add("Tipo Calculo Bar e Restaurante não atualizado")
                LogAtualizacao.Add("[" & ex.Message & "]")
                LogException.Main(ex, "", True)
            End Try
        Else
            Return True
        End If
        LogAtualizacao.Add("Tipo Calculo Bar e Restaurante não atualizado")
        Return False
    End Function
#End Region

#Region "TEFCV"
    ''' <summary>
    ''' Throws when the server is offline instead of returning False, so callers must handle the
    ''' exception.
    ''' </summary>
    Public Shared Function AtualizarTEFCV() As Boolean

        If Not mDriver.TestarServidorOnline Then
            Throw New Exception("Não foi possível conectar ao banco de dados")
        End If

        Try
            Dim strConexao As String = StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, Enuns.TipoLocal.Server)
            Dim mControlador As New ControlePedido(strConexao)
            mControlador.Local = Enuns.TipoLocal.Server
            mControlador.Servidor = MireriaConfig.ServidorTipo

            ' Sales before today with no coupon number but with both client and vendor set get
            ' coupon 0 and are sealed. Today's date travels as a parameter, which every server
            ' type reads.
            Dim mWhere As String = "setor='VENDAS' AND numerocupomfiscal IS NULL AND datavenda<@hoje AND clienteid IS NOT NULL AND vendedorid IS NOT NULL"
            Dim mLista As List(Of Pedido) = mControlador.BuscarAlternativo(mWhere, New Dictionary(Of String, Object) From {{"@hoje", Date.Now.Date}})
            For Each vPedido In mLista
                vPedido.NumeroCupomFiscal = 0
                vPedido.Lacrar = True
                mControlador.Atualizar(vPedido)
            Next
            LogAtualizacao.Add("TEFCV´s nulos atualizados para '0'")
            Return True
        Catch ex As Exception
            LogAtualizacao.Add("Não foi possível atualizar os números TEFCV.")
            LogAtualizacao.Add("[" & ex.Message & "]")
            LogException.Main(ex, "", True)
            Return False
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Sets the logged-in company to the first company whose name equals the vendor's store. When
    ''' nothing is found, the session's company is left as it was.
    ''' </summary>
    Private Sub CarregarLojaOrigemLogin(controleEmpresa As ControleEmpresa)
        Dim mLista As List(Of Empresa) = controleEmpresa.BuscarByField("nome", Sessao.VendedorLogado.Loja)
        If mLista IsNot Nothing Then
            Dim mEmpresa As Empresa = Nothing
            If mLista.Count >= 1 Then
                Sessao.EmpresaLogada = mLista(0)
            End If
        End If
    End Sub

    Private Function GetControleCaixaRegistroRemoto() As ControleCaixaRegistro
        Return ControleFactory(Of CaixaRegistro).GetServer
    End Function

    Private Shared mControladorVendedorRemoto As ControleVendedor

    ''' <summary>
    ''' A new controller is built on every call, on the Server connection. The field only holds the
    ''' last one built.
    ''' </summary>
    Private Shared Function GetControladorVendedorRemoto() As ControleVendedor
        mControladorVendedorRemoto = New ControleVendedor(StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, Enuns.TipoLocal.Server))
        mControladorVendedorRemoto.Servidor = MireriaConfig.ServidorTipo
        mControladorVendedorRemoto.Local = Enuns.TipoLocal.Server
        Return mControladorVendedorRemoto
    End Function

    Private Shared mControladorVendedor As ControleVendedor

    ''' <summary>
    ''' Same as the remote getter, but on the Web-type connection.
    ''' </summary>
    Private Shared Function GetControladorVendedor() As ControleVendedor
        mControladorVendedor = New ControleVendedor(StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, Enuns.TipoLocal.Web))
        mControladorVendedor.Servidor = MireriaConfig.ServidorTipo
        mControladorVendedor.Local = Enuns.TipoLocal.Web
        Return mControladorVendedor
    End Function

    Private mControladorCaixaRegistroDigitacaoRemoto As ControleCaixaRegistroDigitacao
    Private mControladorCaixaRegistroDigitacaoLocal As ControleCaixaRegistroDigitacao

    ''' <summary>
    ''' Entries of a cash register on the server side. The local getter below uses the Web-type
    ''' connection instead.
    ''' </summary>
    Private Function GetControladorCaixaRegistroDigitacaoRemoto() As ControleCaixaRegistroDigitacao
        mControladorCaixaRegistroDigitacaoRemoto = New ControleCaixaRegistroDigitacao(StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, Enuns.TipoLocal.Server))
        mControladorCaixaRegistroDigitacaoRemoto.Servidor = MireriaConfig.ServidorTipo
        mControladorCaixaRegistroDigitacaoRemoto.Local = Enuns.TipoLocal.Server
        Return mControladorCaixaRegistroDigitacaoRemoto
    End Function

    Private Function GetControladorCaixaRegistroDigitacaoLocal() As ControleCaixaRegistroDigitacao
        mControladorCaixaRegistroDigitacaoLocal = New ControleCaixaRegistroDigitacao(StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, Enuns.TipoLocal.Web))
        mControladorCaixaRegistroDigitacaoLocal.Servidor = MireriaConfig.ServidorTipo
        mControladorCaixaRegistroDigitacaoLocal.Local = Enuns.TipoLocal.Web
        Return mControladorCaixaRegistroDigitacaoLocal
    End Function


    Private Shared mControladorMercadoriaLocal As ControleMercadoria

    ''' <summary>
    ''' A new controller on the Web-type connection is built on every call.
    ''' </summary>
    Private Shared Function GetControladorMercadoriaLocal() As ControleMercadoria
        Dim strConexao As String = StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, Enuns.TipoLocal.Web)
        mControladorMercadoriaLocal = New ControleMercadoria(strConexao)
        Return mControladorMercadoriaLocal
    End Function

    Private Shared mControladorMercadoriaPromocaoLocal As ControleMercadoriaPromocao

    Private Shared Function GetControladorMercadoriaPromocaoLocal() As ControleMercadoriaPromocao
        mControladorMercadoriaPromocaoLocal = New ControleMercadoriaPromocao(StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, Enuns.TipoLocal.Web))
        mControladorMercadoriaPromocaoLocal.Servidor = MireriaConfig.ServidorTipo
        mControladorMercadoriaPromocaoLocal.Local = Enuns.TipoLocal.Web
        Return mControladorMercadoriaPromocaoLocal
    End Function

    Private Shared redundanciaCache As Core2

    ''' <summary>
    ''' Built on first use and then reused for the rest of the run.
    ''' </summary>
    Private Shared Function GetRedundancia() As Core2
        If redundanciaCache Is Nothing Then
            redundanciaCache = New Core2
        End If
        Return redundanciaCache
    End Function

    Private Shared mControlePagamentoAcumulado As ControlePagamentoAcumulado

    ''' <summary>
    ''' Accumulated payments are read from the server connection, with a new controller on every
    ''' call.
    ''' </summary>
    Private Shared Function GetControladorPagamentoAcumulado() As ControlePagamentoAcumulado

        mControlePagamentoAcumulado = New ControlePagamentoAcumulado(StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, Enuns.TipoLocal.Server))
        mControlePagamentoAcumulado.Servidor = MireriaConfig.ServidorTipo
        mControlePagamentoAcumulado.Local = Enuns.TipoLocal.Server
        Return mControlePagamentoAcumulado

    End Function

    Private Shared Function GetControladoreCaixaRegistro() As ControleCaixaRegistro
        Return ControleFactory(Of CaixaRegistro).GetServer
    End Function

    ''' <summary>
    ''' Sends every local register whose CacheEnviado filter reads False. The first exception stops
    ''' the loop, so the registers after it are not sent, and the method returns False.
    ''' </summary>
    Public Function AtualizarCaixaRegistro() As Boolean
        Try
            For Each caixa In ControleFactory(Of CaixaRegistro).GetLocal.BuscarByWhere($"CacheEnviado={False}")
                EnviarCaixa(caixa)
            Next
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Does nothing when the server is offline. A register is matched on the server by its opening
    ''' date and time, turn and operator, written in the same date order rules as the
    ''' accumulated-cash query. When a match exists, only its closing date, closed flag and closing
    ''' user are updated. Otherwise the register is inserted.
    ''' </summary>
    Private Sub EnviarCaixa(ByRef caixa As CaixaRegistro)
        If Not mDriver.TestarServidorOnline Then
            Return
        End If
        Dim strWhere As String
        Select Case MireriaConfig.ServidorTipo
            Case Enuns.TipoServidor.Access
                strWhere = "DataAbertura=#{0}# and Turno='{1}' and Operador={2} "
                strWhere = String.Format(strWhere, caixa.DataAbertura.ToString("MM/dd/yyyy HH:mm:ss"), Replace(caixa.Turno, "'", "''"), caixa.Operador)
            Case Else
                strWhere = "DataAbertura='{0}' and Turno='{1}' and Operador={2} "
                strWhere = String.Format(strWhere, caixa.DataAbertura.ToString("dd/MM/yyyy HH:mm:ss"), Replace(caixa.Turno, "'", "''"), caixa.Operador)
        End Select

        Dim vCaixasExistentes As List(Of CaixaRegistro) = GetControleCaixaRegistroRemoto.BuscarByWhere(strWhere).ToList

        Dim vCaixaCorrente As CaixaRegistro
        ' The insert below writes the server ID into caixa, so its own ID is kept for its entries.
        Dim idLocal As Integer = caixa.ID
        If vCaixasExistentes.Count > 0 Then
            vCaixaCorrente = vCaixasExistentes.FirstOrDefault()
            vCaixaCorrente.DataFechamento = caixa.DataFechamento
            vCaixaCorrente.Fechado = caixa.Fechado
            vCaixaCorrente.UsuarioFechamento = caixa.UsuarioFechamento
            GetControleCaixaRegistroRemoto.Atualizar(vCaixaCorrente)
        Else
            vCaixaCorrente = caixa
            vCaixaCorrente.ID = GetControleCaixaRegistroRemoto.Inserir(caixa, False)
        End If

        ' The server's entries for this register are deleted before the local ones are inserted,
        ' so sending the same register again replaces its entries instead of duplicating them.
        GetControladorCaixaRegistroDigitacaoRemoto.Deletar($"Registro={vCaixaCorrente.ID}")

        ' Local entries are looked up by the local ID and copied under the server-side ID.
        For Each itemCaixaDigitacao In GetControladorCaixaRegistroDigitacaoLocal.BuscarByWhere($"Registro={idLocal}")
            itemCaixaDigitacao.Registro = vCaixaCorrente.ID
            GetControladorCaixaRegistroDigitacaoRemoto.Inserir(itemCaixaDigitacao, False)
        Next

        vCaixasExistentes = Nothing
    End Sub

End Class
End Namespace
