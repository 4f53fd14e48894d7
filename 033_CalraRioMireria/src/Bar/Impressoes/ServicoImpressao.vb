' Runs a polling loop that prints pending bar order items and table check slips, then marks the
' printed records in the database so later queries skip them. Imprimir repeats ImprimirVias and
' then ImprimirConferencias every 3 seconds until another caller sets the shared CancelarExecucao
' flag. ImprimirVias fetches unprinted MesaItem rows through a ControleMesaItem that is created
' once and cached. It filters them by age and optionally by order confirmation, then prints
' cancellation slips and sector slips. Each pass catches and logs its own exceptions, so one
' failure does not stop the loop.
Imports CalraRio.Mireria.Impressao
Imports Mireria.Configuracao
Imports Mireria.DataManager
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util
Imports Mireria.PrintManager
Imports CalraRio.Mireria.Bar.Util

Namespace Bar.Impressoes
Public Class ServicoImpressao
    Inherits ImpressaoBase

    ''' <summary>
    ''' These are shared across all instances. Setting CancelarExecucao makes a running Imprimir
    ''' leave at its next check, and Imprimir then resets both flags to False.
    ''' </summary>
    Public Shared Property CancelarExecucao As Boolean
    Public Shared Property EmExecucao As Boolean

    Private mControleMesaItem As ControleMesaItem

    ''' <summary>
    ''' Construtor
    ''' </summary>
    Public Sub New()
        MyBase.TamanhoFonteCabecalho = CalraRio.Mireria.Impressao.ConferenciaMesa.FonteCabecalho
        MyBase.TamanhoFonteCorpo = CalraRio.Mireria.Impressao.ConferenciaMesa.FonteCorpo
    End Sub

    ''' <summary>
    ''' Retorna a instância do controle de item de mesa.
    ''' </summary>
    ''' <returns></returns>
    Private Function GetControleMesaItem() As ControleMesaItem
        ' The controller is built on first use with the bar database type and the Bar location,
        ' and every later call reuses it.
        If mControleMesaItem Is Nothing Then
            mControleMesaItem = New ControleMesaItem(StringConexaoFactory.GetStringConexao(MireriaConfig.BAR_TipoBanco, Configuracao.Enuns.TipoLocal.Bar))
            mControleMesaItem.Servidor = MireriaConfig.BAR_TipoBanco
            mControleMesaItem.Local = Configuracao.Enuns.TipoLocal.Bar
        End If
        Return mControleMesaItem
    End Function

    ''' <summary>
    ''' Realiza a impressão do bar
    ''' </summary>
    Public Sub Imprimir()

        ' The loop only exits through CancelarExecucao. It checks the flag at the start of each
        ' pass, so a pass already running finishes before the loop stops.
        Do While 1 = 1
            EmExecucao = True

            If CancelarExecucao Then Exit Do

            ImprimirVias()
            ImprimirConferencias()

            Threading.Thread.Sleep(3000)
        Loop

        EmExecucao = False
        ' Clearing the flag here lets the next call to Imprimir run instead of exiting at once.
        CancelarExecucao = False

    End Sub

    ''' <summary>
    ''' Realiza a impressão das Vias.
    ''' </summary>
    Private Sub ImprimirVias()
        Try
            ' A configured size below 10 is raised to 12 in the shared configuration before the
            ' vias are built.
            TratamentoTamanhoFonte()

            Dim where As String = String.Format(" {0} = 0 ", "Impresso")
            Dim listaMesaItens As List(Of MesaItem) = GetControleMesaItem().BuscarByWhere(where)

            'aplica o gerenciador de impressao
            If listaMesaItens.Count > 0 Then
                ' Only items registered more than BAR_GerenciadorImpressaoIntervalo seconds ago
                ' are kept. For example, with 10, an item registered 8 seconds ago is skipped. It
                ' still has Impresso = 0, so a later pass picks it up.
                listaMesaItens = listaMesaItens.Where(Function(e As MesaItem) DateDiff(DateInterval.Second, e.DataHoraRegistro, DateTime.Now) > MireriaConfig.BAR_GerenciadorImpressaoIntervalo).ToList
            End If

            If listaMesaItens.Count > 0 Then
                'Impressao por Mesa
                If MireriaConfig.BAR_HabilitarTaNoMenu Then

                    ' Grouping by table lets each table's confirmation be checked once rather than
                    ' once per item.
                    Dim dicionario = listaMesaItens.GroupBy(Function(i) i.IDMesa).ToDictionary(Function(g) g.Key, Function(g) g.ToList)
                    Dim lista As New List(Of Integer)

                    'Adicionado regra para bar verificar se as mesas estão definidas como pedidoConfirmado
                    For Each x In dicionario.Keys
                        'Verifica se a mesa já teve um pedido definido
                        Dim mesaAgrupada As Mesa = ControleFactory(Of Mesa).GetMesas().BuscarById(x)
                        ' Tables from MIRERIA_LITE without a confirmed order are left out. Their
                        ' items keep Impresso = 0 and print once the order is confirmed.
                        If mesaAgrupada.PedidoConfirmado = False And mesaAgrupada.PedidoOrigem = Configuracao.Enuns.Origem_Pedido.MIRERIA_LITE Then lista.Add(x)
                    Next

                    'remove do dicionario as mesas não definidas como pedidoConfirmado
                    For Each id In lista
                        ' Excluded tables are removed after the loop over Keys, because removing
                        ' keys while enumerating them would throw.
                        dicionario.Remove(id)
                    Next

                    Dim listaMesaItemInclusao = New List(Of MesaItem)

                    For Each lista1 In dicionario.Values
                        listaMesaItemInclusao.AddRange(lista1)
                    Next
                    listaMesaItens = listaMesaItemInclusao
                End If

                If listaMesaItens.Count > 0 Then
                    ' ForEach is used here as an action, and the returned True is ignored. Each
                    ' item gets its add-ons loaded before printing.
                    listaMesaItens.ForEach(Function(m)
                                               m.Adicionais = Util_RotinasBar.GetAdicionaisItem(m)
                                               Return True
                                           End Function)

                    'SE A OPCAO DE VIA DE CANCELAMENTO ESTIVER DESABILITADA, NAO SERÁ CHAMADO E, CONSEQUENTEMENTE, IMPRESSO
                    If MireriaConfig.BAR_ViaCancelamentoItem Then
                        ' Only top-level rows (AdicionalMesaItemID = 0) that have a cancelled
                        ' quantity and are not Selecionado get a cancellation slip.
                        For Each mesaitem In listaMesaItens.Where(Function(f) f.AdicionalMesaItemID = 0 And f.QuantidadeCancelada > 0 And Not f.Selecionado).ToList
                            ImprimirCancelamentoItem(mesaitem)
                        Next
                    End If
                    'vamos salvar o status impresso para não vir mais na consulta. a grande maioria vem para impressão

                    GerenciadorSetoresImpressao.ImprimirSetores(listaMesaItens.Where(Function(f) f.AdicionalMesaItemID = 0 And (f.QuantidadeCancelada = 0 Or f.Selecionado)).ToList, False, "SERVICO")
                    ' Every row in the list is marked printed and saved, including add-on rows and
                    ' cancelled rows, even when no cancellation slip was printed. If an exception
                    ' occurs before this step, the rows keep Impresso = 0 and return in the next
                    ' pass.
                    listaMesaItens.ForEach(Function(f)
                                               f.Impresso = True
                                               f.DataHoraImpressao = DateTime.Now
                                               f.Selecionado = False
                                               GetControleMesaItem().Atualizar(f)
                                               Return True
                                           End Function)
                    'gravamos no banco
                End If
            End If

            'Bloqueio da catraca eletronica
            If listaMesaItens.Any() And MireriaConfig.Modulos_CatracaEletronica Then
                ' Only the table of the first item in the list is considered for the turnstile.
                Dim mesa = ControleFactory(Of Mesa).GetMesas().BuscarById(listaMesaItens.First().IDMesa)
                If mesa IsNot Nothing Then
                    ' The flag is saved before the device call, so a table already marked blocked
                    ' is never sent to the turnstile again.
                    If mesa.CatracaBloqueada = False Then
                        mesa.CatracaBloqueada = True
                        ControleFactory(Of Mesa).GetMesas().Atualizar(mesa)
                        CalraRio.Mireria.Util.CatracaEletronica.GetInstancia().Bloquear(Util_RotinasBar.GetNumeroCatracaFormatado(listaMesaItens.First().IDMesa))
                    End If
                End If
            End If

        Catch ex As Exception
            LogException.Main(ex, "", True)
        End Try

    End Sub

    Private Sub ImprimirCancelamentoItem(mesaItem As MesaItem)
        ' If the merchandise code has no sectors, nothing is printed here. If one sector fails,
        ' the remaining sectors are skipped and the error is logged.
        mesaItem.ListaSetoresImpressao = GerenciadorSetoresImpressao.GetSetor(mesaItem.CodigoMercadoria)
        If mesaItem.ListaSetoresImpressao.Count > 0 Then
            Try
                For Each setor In mesaItem.ListaSetoresImpressao
                    Global.CalraRio.Mireria.Impressoes.GetImpressora.ByIndiceSetor(setor).Imprimir(New PrintManager.PrintManager.Layouts.Bar.CancelamentoItem(mesaItem).GetImpressao, Nothing, False, 54)
                Next
            Catch ex As Exception
                LogException.Main(ex, "", True)
            End Try
        End If
    End Sub

    Private Sub TratamentoTamanhoFonte()
        If MireriaConfig.BAR_ViasTamanhoFonte < 10 Then MireriaConfig.BAR_ViasTamanhoFonte = 12
    End Sub

    ''' <summary>
    ''' Realiza a impressão das Conferências.
    ''' </summary>
    Private Sub ImprimirConferencias()

        Try

            Dim cont As New DataManager.Controle.ControleMesa(StringConexaoFactory.GetStringConexao(MireriaConfig.BAR_TipoBanco, Configuracao.Enuns.TipoLocal.Bar))
            cont.Servidor = MireriaConfig.BAR_TipoBanco
            ' This selects tables whose check slip has been requested.
            Dim where As String = String.Format("( {0} <> 0 )", "SolicitadoConferencia")
            Dim mesas As List(Of Mesa) = cont.BuscarByWhere(where)
            If mesas.Count > 0 Then

                For Each mesa In mesas

                    For Each item In mesa.Itens
                        ' The current session service rate is applied to every item before the
                        ' slip is built.
                        item.PercentualServico = CalraRio.Mireria.Util.Sessao.GetTaxaServico()

                    Next

                    Dim impressora As PrintManager.PrintManager.Impressao = GetImpressoraConferenciaSetor(GerenciadorImpressao.ImpressoraConfigEnum.Conferencia, 0)
                    impressora.Imprimir(New ConferenciaMesa(mesa).GetImpressao(), New ConferenciaMesa(mesa).GetCabecalho, MireriaConfig.Bar_ImprimirLogomarcaConferencia, 54)
                    ' These flags are saved only after a successful print. If printing throws, the
                    ' rest of this pass is abandoned, and the table is requested again in the next
                    ' pass.
                    mesa.ImpressoConferencia = True
                    mesa.SolicitadoConferencia = False
                    mesa.Lacrar = True
                    cont.Atualizar(mesa)

                Next

            End If

        Catch ex As Exception
            LogException.Main(ex, "", True)
        End Try
    End Sub

End Class
End Namespace
