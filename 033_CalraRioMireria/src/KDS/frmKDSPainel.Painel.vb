Imports CalraRio.Mireria.KDS.Utils
Imports CalraRio.Mireria.KDS.ViewModels
Imports Mireria.Configuracao

Namespace KDS
Partial Public Class frmKDSPainel

    Private _carregado As Boolean

    Private Sub frmKDSPainel_Load(sender As Object, e As EventArgs) Handles Me.Load
        lblDataHoraAtual.Text = DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss")
        timerAtualizarDataHora.Interval = 1000
        timerAtualizarDataHora.Enabled = True
        AplicarConfiguracao()
        If _listaPedidosOriginal Is Nothing Then
            CarregarPainel()
        Else
            ExibirPainel()
        End If
        _carregado = True
    End Sub

    Private Sub AplicarConfiguracao()
        _paginacaoQuantidadePedidos = Math.Max(1, MireriaConfig.KDS_QuantidadeDePedidosPorPagina)
        timerAtualizarPainel.Interval = Math.Max(1, MireriaConfig.KDS_SegundosParaAtualizacaoDoPainel) * 1000
        timerAtualizarPainel.Enabled = MireriaConfig.KDS_AtualizacaoAutomaticaDoPainel
    End Sub

    Private Sub frmKDSPainel_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        timerAtualizarPainel.Enabled = False
        timerAtualizarDataHora.Enabled = False
        Utils.Util.StopAudioPedido()
    End Sub

    ''' <summary>F10 would open the window menu and the arrows would move the focus: the panel takes them.</summary>
    Private Sub frmKDSPainel_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F10, Keys.Left, Keys.Right, Keys.Up, Keys.Down
                e.Handled = True
        End Select
    End Sub

    ''' <summary>Reads the orders again, beeps for new pending ones (KDS_HabilitarBipeParaNovosPedidos) and shows them.</summary>
    Public Sub CarregarPainel()
        Dim anteriores = If(_listaPedidosOriginal, New List(Of KDSPedidoViewModel)).Select(Function(p) p.Id).ToList
        _listaPedidosOriginal = Service.CarregarPedidos()
        If _carregado AndAlso MireriaConfig.KDS_HabilitarBipeParaNovosPedidos AndAlso
           _listaPedidosOriginal.Any(Function(p) p.Pendente() AndAlso Not anteriores.Contains(p.Id)) Then
            Call New frmKDSAlerta("Novo pedido!").Show(Me)
        End If
        ExibirPainel()
    End Sub

    ''' <summary>Filters, sorts and pages the orders, counts each status and lays out the page's tiles.</summary>
    Private Sub ExibirPainel()
        Dim idSelecionado = If(_pedidoSelecionado Is Nothing, 0, _pedidoSelecionado.Id)
        Dim lista = _listaPedidosOriginal.Where(Function(p) FiltroAtende(p))
        Select Case _ordenacaoAtual
            Case Enums.Ordenacao.Atrasados
                lista = lista.OrderByDescending(Function(p) p.GetStatusPedido() = Enums.Status.Atrasado).ThenBy(Function(p) p.DataHoraAbertura)
            Case Enums.Ordenacao.MaiorTempo
                lista = lista.OrderByDescending(Function(p) p.TempoDePreparoAtual)
            Case Enums.Ordenacao.Priorizados
                lista = lista.OrderByDescending(Function(p) p.Prioridade).ThenBy(Function(p) p.DataHoraAbertura)
            Case Else
                lista = lista.OrderBy(Function(p) p.DataHoraAbertura).ThenBy(Function(p) p.Id)
        End Select
        _listaPedidos = lista.ToList
        For i = 0 To _listaPedidos.Count - 1
            _listaPedidos(i).OrdemInterna = i
        Next

        Dim todos = _listaPedidosOriginal
        lblStatusEmEspera.Text = $"Em Espera ( {todos.Where(Function(p) p.GetStatusPedido() = Enums.Status.EmEspera).Count} )"
        lblStatusEmPreparo.Text = $"Em Preparo ( {todos.Where(Function(p) p.GetStatusPedido() = Enums.Status.EmPreparo).Count} )"
        lblStatusAtrasado.Text = $"Atrasado ( {todos.Where(Function(p) p.GetStatusPedido() = Enums.Status.Atrasado).Count} )"
        lblStatusPronto.Text = $"Pronto ( {todos.Where(Function(p) p.GetStatusPedido() = Enums.Status.Pronto).Count} )"
        lblStatusEntregue.Text = $"Entregue ( {todos.Where(Function(p) p.GetStatusPedido() = Enums.Status.Entregue).Count} )"
        lblStatusCancelado.Text = $"Cancelado ( {todos.Where(Function(p) p.GetStatusPedido() = Enums.Status.Cancelado).Count} )"
        lblStatusPriorizado.Text = $"Priorizado ( {todos.Where(Function(p) p.GetStatusPedido() = Enums.Status.Prioridade).Count} )"

        _paginacaoTotal = Math.Max(1, CInt(Math.Ceiling(_listaPedidos.Count / _paginacaoQuantidadePedidos)))
        If _paginacaoAtual > _paginacaoTotal - 1 Then _paginacaoAtual = _paginacaoTotal - 1
        If _paginacaoAtual < 0 Then _paginacaoAtual = 0
        lblPagina.Text = $"{_paginacaoAtual + 1}/{_paginacaoTotal}"

        Dim pagina = _listaPedidos.Skip(_paginacaoAtual * _paginacaoQuantidadePedidos).Take(_paginacaoQuantidadePedidos).ToList
        Dim colunas = Math.Max(1, CInt(Math.Ceiling(_paginacaoQuantidadePedidos / 2)))
        Dim largura = Math.Max(200, pnlTilesPedidos.ClientSize.Width \ colunas - 8)
        Dim altura = Math.Max(200, pnlTilesPedidos.ClientSize.Height \ If(_paginacaoQuantidadePedidos > 1, 2, 1) - 8)

        pnlTilesPedidos.SuspendLayout()
        For Each ctl As Control In pnlTilesPedidos.Controls.Cast(Of Control).ToList
            pnlTilesPedidos.Controls.Remove(ctl)
            ctl.Dispose()
        Next
        _ctlTilePedidoSelecionado = Nothing
        _ctlTilePedidoItemSelecionado = Nothing
        _pedidoSelecionado = Nothing
        For Each pedido In pagina
            _ctlTilePedido = New Components.UC_KDSTilePedido(pedido, Me) With {.Size = New Size(largura, altura)}
            pnlTilesPedidos.Controls.Add(_ctlTilePedido)
        Next
        pnlTilesPedidos.ResumeLayout()

        _ordemIdPedidoUltimo = Math.Max(0, pagina.Count - 1)
        Dim selecionar = pagina.FirstOrDefault(Function(p) p.Id = idSelecionado)
        If selecionar Is Nothing Then selecionar = pagina.FirstOrDefault
        If selecionar IsNot Nothing Then UcPedido_Click(selecionar)
    End Sub

    Private Function FiltroAtende(pedido As KDSPedidoViewModel) As Boolean
        Select Case _filtroAtual
            Case Enums.Filtro.Entregues
                Return pedido.GetStatusPedido() = Enums.Status.Entregue
            Case Enums.Filtro.Cancelados
                Return pedido.Itens.Any(Function(i) i.Cancelado)
            Case Else
                Return pedido.Pendente()
        End Select
    End Function

    Private Function GetTiles() As List(Of Components.UC_KDSTilePedido)
        Return pnlTilesPedidos.Controls.OfType(Of Components.UC_KDSTilePedido).ToList
    End Function

    Private Function GetTilesItens(tile As Components.UC_KDSTilePedido) As List(Of Components.UC_KDSTilePedidoItem)
        If tile Is Nothing Then Return New List(Of Components.UC_KDSTilePedidoItem)
        Return tile.pnlItens.Controls.OfType(Of Components.UC_KDSTilePedidoItem).ToList
    End Function

#Region "Callbacks of the tiles"

    Public Sub UcPedido_Click(pedido As KDSPedidoViewModel)
        _pedidoSelecionado = pedido
        For Each tile In GetTiles()
            Dim selecionado = tile.Pedido Is pedido
            tile.Selecionado = selecionado
            If selecionado Then
                _ctlTilePedidoSelecionado = tile
                _ordemIdPedidoAtual = GetTiles().IndexOf(tile)
            End If
        Next
    End Sub

    Public Sub UcPedidoItem_Click(item As KDSPedidoItemViewModel)
        If item.Pedido IsNot Nothing AndAlso item.Pedido IsNot _pedidoSelecionado Then UcPedido_Click(item.Pedido)
        Dim itens = GetTilesItens(_ctlTilePedidoSelecionado)
        _ordemIdItemUltimo = Math.Max(0, itens.Count - 1)
        For Each tile In itens
            Dim selecionado = tile.Item Is item
            tile.Selecionado = selecionado
            If selecionado Then
                _ctlTilePedidoItemSelecionado = tile
                _ordemIdItemAtual = itens.IndexOf(tile)
                tile.Focus()
            End If
        Next
    End Sub

    ''' <summary>Every live item of the order that is not yet ready or delivered becomes ready.</summary>
    Public Sub UcPedido_Pronto(pedido As KDSPedidoViewModel)
        For Each item In pedido.Itens.Where(Function(i) Not i.Cancelado AndAlso i.Status <> Enums.Status.Pronto AndAlso i.Status <> Enums.Status.Entregue).ToList
            Service.SalvarStatus(item, Enums.Status.Pronto)
        Next
        AtualizarTile(pedido)
    End Sub

    Public Function UcPedido_Entregue(pedido As KDSPedidoViewModel) As Boolean
        Dim itens = pedido.Itens.Where(Function(i) Not i.Cancelado AndAlso i.Status <> Enums.Status.Entregue).ToList
        If itens.Count = 0 Then Return False
        For Each item In itens
            Service.SalvarStatus(item, Enums.Status.Entregue)
        Next
        Return True
    End Function

    ''' <summary>The kitchen takes in a waiting order: its cancelled items are acknowledged and the others go to preparation.</summary>
    Public Sub UcPedido_Confirmar(pedido As KDSPedidoViewModel)
        For Each item In pedido.Itens.ToList
            If item.Status = Enums.Status.Cancelado Then
                Service.SalvarStatus(item, Enums.Status.Entregue)
                item.CanceladoCozinha = True
            ElseIf item.Status = Enums.Status.EmEspera Then
                Service.SalvarStatus(item, Enums.Status.EmPreparo)
            End If
        Next
        AtualizarTile(pedido)
    End Sub

    ''' <summary>A delivered order goes back to ready.</summary>
    Public Function UcPedido_Desfazer(pedido As KDSPedidoViewModel) As Boolean
        Dim itens = pedido.Itens.Where(Function(i) Not i.Cancelado AndAlso i.Status = Enums.Status.Entregue).ToList
        If itens.Count = 0 Then Return False
        For Each item In itens
            Service.SalvarStatus(item, Enums.Status.Pronto)
        Next
        Return True
    End Function

    Public Function UcPedidoItem_EmPreparo(item As KDSPedidoItemViewModel) As KDSPedidoItemViewModel
        If item.Cancelado OrElse item.Status = Enums.Status.Entregue Then Return Nothing
        Service.SalvarStatus(item, Enums.Status.EmPreparo)
        AtualizarTile(item.Pedido)
        Return item
    End Function

    Public Function UcPedidoItem_Pronto(item As KDSPedidoItemViewModel) As KDSPedidoItemViewModel
        If item.Cancelado Then Return Nothing
        Service.SalvarStatus(item, Enums.Status.Pronto)
        AtualizarTile(item.Pedido)
        Return item
    End Function

    Public Function UcPedidoItem_Entregue(item As KDSPedidoItemViewModel) As KDSPedidoItemViewModel
        If item.Cancelado Then Return Nothing
        Service.SalvarStatus(item, Enums.Status.Entregue)
        AtualizarTile(item.Pedido)
        Return item
    End Function

    Public Function UcPedidoItem_DesfazerEntrega(item As KDSPedidoItemViewModel) As KDSPedidoItemViewModel
        If item.Status <> Enums.Status.Entregue Then Return Nothing
        Service.SalvarStatus(item, Enums.Status.Pronto)
        AtualizarTile(item.Pedido)
        Return item
    End Function

    ''' <summary>The kitchen confirms it saw the item's cancellation.</summary>
    Public Function UcPedidoItem_Cancelar(item As KDSPedidoItemViewModel) As KDSPedidoItemViewModel
        If Not item.Cancelado Then Return Nothing
        Service.SalvarStatus(item, Enums.Status.Entregue)
        item.CanceladoCozinha = True
        Return item
    End Function

    Private Sub AtualizarTile(pedido As KDSPedidoViewModel)
        If pedido Is Nothing Then Return
        Dim tile = GetTiles().FirstOrDefault(Function(t) t.Pedido Is pedido)
        If tile IsNot Nothing Then tile.AtualizarDados(pedido)
    End Sub

#End Region

#Region "Navigation"

    Private Sub NavegarPedidoAnterior()
        Dim tiles = GetTiles()
        If _ordemIdPedidoAtual > 0 AndAlso tiles.Count > 0 Then
            UcPedido_Click(tiles(Math.Min(_ordemIdPedidoAtual - 1, tiles.Count - 1)).Pedido)
        ElseIf _paginacaoAtual > 0 Then
            btnNavegacaoPaginaAnterior_Click(Me, EventArgs.Empty)
            tiles = GetTiles()
            If tiles.Count > 0 Then UcPedido_Click(tiles.Last.Pedido)
        End If
    End Sub

    Private Sub NavegarPedidoProximo()
        Dim tiles = GetTiles()
        If _ordemIdPedidoAtual < tiles.Count - 1 Then
            UcPedido_Click(tiles(_ordemIdPedidoAtual + 1).Pedido)
        ElseIf _paginacaoAtual < _paginacaoTotal - 1 Then
            btnNavegacaoPaginaProxima_Click(Me, EventArgs.Empty)
        End If
    End Sub

    Private Sub NavegarPedidoItemAnterior()
        Dim itens = GetTilesItens(_ctlTilePedidoSelecionado)
        If itens.Count = 0 Then Return
        Dim indice = If(_ctlTilePedidoItemSelecionado Is Nothing OrElse Not itens.Contains(_ctlTilePedidoItemSelecionado), 0, Math.Max(0, _ordemIdItemAtual - 1))
        UcPedidoItem_Click(itens(indice).Item)
    End Sub

    Private Sub NavegarPedidoItemProximo()
        Dim itens = GetTilesItens(_ctlTilePedidoSelecionado)
        If itens.Count = 0 Then Return
        Dim indice = If(_ctlTilePedidoItemSelecionado Is Nothing OrElse Not itens.Contains(_ctlTilePedidoItemSelecionado), 0, Math.Min(itens.Count - 1, _ordemIdItemAtual + 1))
        UcPedidoItem_Click(itens(indice).Item)
    End Sub

    ''' <summary>Ctrl+F: finds an order by its number, table or comanda and shows its page.</summary>
    Private Sub OpenModalPesquisa(semFiltro As Boolean, texto As String)
        If String.IsNullOrEmpty(texto) Then texto = Microsoft.VisualBasic.Interaction.InputBox("Pedido, mesa ou comanda:", TITULO)
        If String.IsNullOrWhiteSpace(texto) Then Return
        texto = texto.Trim
        Dim achado = _listaPedidos.FirstOrDefault(Function(p) p.Sequencia.ToString = texto OrElse p.Mesa.ToString = texto OrElse p.Comanda = texto)
        If achado Is Nothing AndAlso Not semFiltro Then
            _filtroAtual = Enums.Filtro.Pendentes
            ExibirPainel()
            OpenModalPesquisa(True, texto)
            Return
        End If
        If achado Is Nothing Then
            MessageBox.Show("Pedido não encontrado.", TITULO, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If
        _paginacaoAtual = _listaPedidos.IndexOf(achado) \ _paginacaoQuantidadePedidos
        ExibirPainel()
        UcPedido_Click(achado)
    End Sub

    Private Sub btnNavegacaoInicio_Click(sender As Object, e As EventArgs) Handles btnNavegacaoInicio.Click
        _paginacaoAtual = 0
        ExibirPainel()
    End Sub

    Private Sub btnNavegacaoUltima_Click(sender As Object, e As EventArgs) Handles btnNavegacaoUltima.Click
        _paginacaoAtual = _paginacaoTotal - 1
        ExibirPainel()
    End Sub

    Private Sub btnNavegacaoPaginaAnterior_Click(sender As Object, e As EventArgs) Handles btnNavegacaoPaginaAnterior.Click
        If _paginacaoAtual = 0 Then Return
        _paginacaoAtual -= 1
        ExibirPainel()
    End Sub

    Private Sub btnNavegacaoPaginaProxima_Click(sender As Object, e As EventArgs) Handles btnNavegacaoPaginaProxima.Click
        If _paginacaoAtual >= _paginacaoTotal - 1 Then Return
        _paginacaoAtual += 1
        ExibirPainel()
    End Sub

#End Region

#Region "Sorting and options"

    Private Sub Ordenar(ordenacao As Enums.Ordenacao)
        _ordenacaoAtual = ordenacao
        _paginacaoAtual = 0
        ExibirPainel()
    End Sub

    Private Sub btnOrdenarPadrao_Click(sender As Object, e As EventArgs) Handles btnOrdenarPadrao.Click
        Ordenar(Enums.Ordenacao.Padrao)
    End Sub

    Private Sub btnOrdenarAtrasados_Click(sender As Object, e As EventArgs) Handles btnOrdenarAtrasados.Click
        Ordenar(Enums.Ordenacao.Atrasados)
    End Sub

    Private Sub btnOrdenarMaiorTempo_Click(sender As Object, e As EventArgs) Handles btnOrdenarMaiorTempo.Click
        Ordenar(Enums.Ordenacao.MaiorTempo)
    End Sub

    Private Sub btnOrdenarPriorizados_Click(sender As Object, e As EventArgs) Handles btnOrdenarPriorizados.Click
        Ordenar(Enums.Ordenacao.Priorizados)
    End Sub

    ''' <summary>Entregues and Cancelados switch their list on; pressed again they go back to the pending orders.</summary>
    Private Sub Filtrar(filtro As Enums.Filtro)
        _filtroAtual = If(_filtroAtual = filtro, Enums.Filtro.Pendentes, filtro)
        _paginacaoAtual = 0
        ExibirPainel()
    End Sub

    Private Sub btnOpcoesEntregues_Click(sender As Object, e As EventArgs) Handles btnOpcoesEntregues.Click
        Filtrar(Enums.Filtro.Entregues)
    End Sub

    Private Sub btnOpcoesCancelados_Click(sender As Object, e As EventArgs) Handles btnOpcoesCancelados.Click
        Filtrar(Enums.Filtro.Cancelados)
    End Sub

    Private Sub btnOpcoesLimparTela_Click(sender As Object, e As EventArgs) Handles btnOpcoesLimparTela.Click
        _filtroAtual = Enums.Filtro.Pendentes
        _ordenacaoAtual = Enums.Ordenacao.Padrao
        _paginacaoAtual = 0
        CarregarPainel()
    End Sub

    Private Sub btnOpcoesConfigurar_Click(sender As Object, e As EventArgs) Handles btnOpcoesConfigurar.Click
        Using frm As New frmKDSConfig()
            If frm.ShowDialog(Me) = DialogResult.Yes Then
                AplicarConfiguracao()
                CarregarPainel()
            End If
        End Using
    End Sub

    Private Sub btnOpcoesPriorizar_Click(sender As Object, e As EventArgs) Handles btnOpcoesPriorizar.Click
        If _pedidoSelecionado Is Nothing Then Return
        Service.SalvarPrioridade(_pedidoSelecionado, _pedidoSelecionado.Prioridade + 1)
        ExibirPainel()
    End Sub

    Private Sub DespriorizarToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DespriorizarToolStripMenuItem.Click
        If _pedidoSelecionado Is Nothing Then Return
        Service.SalvarPrioridade(_pedidoSelecionado, 0)
        ExibirPainel()
    End Sub

    ''' <summary>Reprints the selected order's slips on its sectors' printers.</summary>
    Private Sub btnOpcoesImprimir_Click(sender As Object, e As EventArgs) Handles btnOpcoesImprimir.Click
        If _pedidoSelecionado Is Nothing Then Return
        Dim itens = Service.GetMesaItens(_pedidoSelecionado).Where(Function(i) Not i.Cancelado).ToList
        If itens.Count > 0 Then Bar.Impressoes.GerenciadorSetoresImpressao.ImprimirSetores(itens, False, "KDS")
    End Sub

    Private Sub timerAtualizarDataHora_Tick(sender As Object, e As EventArgs) Handles timerAtualizarDataHora.Tick
        lblDataHoraAtual.Text = DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss")
    End Sub

    Private Sub timerAtualizarPainel_Tick(sender As Object, e As EventArgs) Handles timerAtualizarPainel.Tick
        CarregarPainel()
    End Sub

#End Region

End Class
End Namespace
