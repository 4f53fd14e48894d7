Imports Mireria.Configuracao
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util

''' <summary>
''' The online menu's ("Tá no menu") orders that wait for the house: each launch the customers
''' sent (table items of that origin not yet confirmed) with its table, time and who asked, and
''' the chosen one's products (ucProdutosSolicitados). Aceitar confirms the launch's items and,
''' without the print service (BAR_GerenciadorImpressao), prints their slips. Opened from
''' Util_RotinasBar.VerificarNotificacoes' notice on the table and launch it names (0/Nothing: the
''' first one listed).
''' </summary>
Public Class frmTanoMenuGerenciadorPedidos
    Inherits Form

    Friend WithEvents dgvPendentes As DataGridView
    Friend WithEvents pnProdutos As Panel
    Friend WithEvents btnAceitar As Button
    Friend WithEvents btnFechar As Button

    Private ReadOnly mIdMesa As Integer
    Private ReadOnly mGuidItem As String
    Private mControleMesaItem As ControleMesaItem
    Private mItens As List(Of MesaItem)

    Public Sub New(idMesa As Integer, guidItem As String)
        mIdMesa = idMesa
        mGuidItem = guidItem
        Text = "Tá no menu - Pedidos pendentes"
        StartPosition = FormStartPosition.CenterScreen
        Size = New Size(800, 560)
        KeyPreview = True
        dgvPendentes = New DataGridView With {.Dock = DockStyle.Top, .Height = 200, .ReadOnly = True, .AllowUserToAddRows = False,
            .AllowUserToDeleteRows = False, .MultiSelect = False, .SelectionMode = DataGridViewSelectionMode.FullRowSelect,
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill, .RowHeadersVisible = False}
        pnProdutos = New Panel With {.Dock = DockStyle.Fill, .AutoScroll = True}
        btnAceitar = New Button With {.Text = "Aceitar (F2)", .Width = 140, .Height = 40}
        btnFechar = New Button With {.Text = "Fechar (Esc)", .Width = 140, .Height = 40, .DialogResult = DialogResult.Cancel}
        Dim botoes As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 50, .FlowDirection = FlowDirection.RightToLeft}
        botoes.Controls.Add(btnFechar)
        botoes.Controls.Add(btnAceitar)
        Controls.Add(pnProdutos)
        Controls.Add(dgvPendentes)
        Controls.Add(botoes)
        CancelButton = btnFechar
    End Sub

    Private Function GetControleMesaItem() As ControleMesaItem
        If mControleMesaItem Is Nothing Then
            mControleMesaItem = New ControleMesaItem(StringConexaoFactory.GetStringConexao(MireriaConfig.BAR_TipoBanco, Configuracao.Enuns.TipoLocal.Bar))
            mControleMesaItem.Servidor = MireriaConfig.BAR_TipoBanco
            mControleMesaItem.Local = Configuracao.Enuns.TipoLocal.Bar
        End If
        Return mControleMesaItem
    End Function

    Private Sub frmTanoMenuGerenciadorPedidos_Load(sender As Object, e As EventArgs) Handles Me.Load
        CarregarPendentes()
        Dim escolhido = dgvPendentes.Rows.Cast(Of DataGridViewRow).FirstOrDefault(Function(r)
                                                                                         Dim pendente = DirectCast(r.DataBoundItem, TaNoMenuItemPendente)
                                                                                         Return If(String.IsNullOrEmpty(mGuidItem), mIdMesa = 0 OrElse pendente.Mesa = mIdMesa.ToString(), pendente.GuidItem = mGuidItem)
                                                                                     End Function)
        If escolhido IsNot Nothing Then dgvPendentes.CurrentCell = escolhido.Cells.Cast(Of DataGridViewCell).First(Function(c) c.Visible)
        ExibirPedido()
    End Sub

    ''' <summary>The unconfirmed items of the online menu's origin, one line per launch (lancamento_guid).</summary>
    Private Sub CarregarPendentes()
        mItens = GetControleMesaItem().BuscarAlternativo("lancamento_confirmado = @confirmado And lancamento_origem = @origem",
            New Dictionary(Of String, Object) From {{"@confirmado", False}, {"@origem", Enumeradores.Util.GetEnumDescription(Configuracao.Enuns.Origem_Pedido.Itens_Pendentes)}})
        dgvPendentes.DataSource = mItens.GroupBy(Function(i) i.lancamento_guid).Select(Function(g) New TaNoMenuItemPendente With {
            .GuidItem = g.Key, .Mesa = g.First().IDMesa.ToString(), .DataHora = g.Min(Function(i) i.DataHoraRegistro).ToString("dd/MM/yyyy HH:mm"),
            .Solicitante = If(String.IsNullOrEmpty(g.First().BarClienteNome), g.First().AtendenteItemNome, g.First().BarClienteNome)}).ToList()
        If dgvPendentes.Columns.Contains("GuidItem") Then dgvPendentes.Columns("GuidItem").Visible = False
    End Sub

    Private Function PendenteSelecionado() As TaNoMenuItemPendente
        If dgvPendentes.CurrentRow Is Nothing Then Return Nothing
        Return TryCast(dgvPendentes.CurrentRow.DataBoundItem, TaNoMenuItemPendente)
    End Function

    ''' <summary>The chosen launch's products (its add-ons and cancelled items left out).</summary>
    Private Sub ExibirPedido()
        pnProdutos.Controls.Clear()
        Dim pendente = PendenteSelecionado()
        btnAceitar.Enabled = pendente IsNot Nothing
        If pendente Is Nothing Then Return
        Dim itens = mItens.Where(Function(i) i.lancamento_guid = pendente.GuidItem).ToList()
        Dim pedido As New TaNoMenuPedidoViewModel With {.NomeCliente = If(itens.Select(Function(i) i.BarClienteNome).FirstOrDefault(Function(n) Not String.IsNullOrEmpty(n)), $"Mesa {pendente.Mesa}")}
        For Each item In itens.Where(Function(i) i.AdicionalMesaItemID = 0 AndAlso Not i.Cancelado)
            pedido.Produtos.Add(New TaNoMenuProdutoViewModel With {.Codigo = item.CodigoMercadoria, .Descricao = item.Descricao, .Quantidade = CInt(item.QuantidadeVendida), .Preco = item.PrecoVendido})
        Next
        Dim produtos As New ucProdutosSolicitados(pedido) With {.Dock = DockStyle.Top}
        pnProdutos.Controls.Add(produtos)
        produtos.ExibirItensPedido()
    End Sub

    Private Sub dgvPendentes_SelectionChanged(sender As Object, e As EventArgs) Handles dgvPendentes.SelectionChanged
        If mItens IsNot Nothing Then ExibirPedido()
    End Sub

    ''' <summary>
    ''' The chosen launch confirmed (it leaves the notices and the tables' alert) and, unless the
    ''' print service prints it, its slips printed; the list closes once nothing waits.
    ''' </summary>
    Private Sub btnAceitar_Click(sender As Object, e As EventArgs) Handles btnAceitar.Click
        Dim pendente = PendenteSelecionado()
        If pendente Is Nothing Then Return
        For Each item In mItens.Where(Function(i) i.lancamento_guid = pendente.GuidItem)
            item.lancamento_confirmado = True
            GetControleMesaItem().Atualizar(item)
        Next
        If Not MireriaConfig.BAR_GerenciadorImpressao Then
            Dim mesa = New DataManager.Controle.ControleMesa(StringConexaoFactory.GetStringConexao(MireriaConfig.BAR_TipoBanco, Configuracao.Enuns.TipoLocal.Bar)).BuscarById(CInt(pendente.Mesa))
            If mesa IsNot Nothing Then Bar.Util.Util_RotinasBar.ImprimirItensTanoMenu(mesa, pendente.GuidItem)
        End If
        CarregarPendentes()
        If dgvPendentes.Rows.Count = 0 Then
            DialogResult = DialogResult.OK
        Else
            ExibirPedido()
        End If
    End Sub

    Private Sub frmTanoMenuGerenciadorPedidos_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F2 AndAlso btnAceitar.Enabled Then btnAceitar.PerformClick()
    End Sub

End Class
