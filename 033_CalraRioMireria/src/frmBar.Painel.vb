Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util
Imports CalraRio.Mireria.Util

''' <summary>
''' The table panel's other half: the designer's members that frmBar.2/.3.designer.vb leave out, the
''' tiles (ControleMesa, 77 a page, each showing the table whose number is its ID), opening a table,
''' launching its items by code and quantity, its totals, and closing it through frmVendasCaixaFechamento.
''' </summary>
Partial Public Class frmBar

    Private components As System.ComponentModel.IContainer
    Friend WithEvents ControleMesa1 As CalraRio.Mireria.ControleMesa
    Friend WithEvents ControleMesa75 As CalraRio.Mireria.ControleMesa
    Friend WithEvents ControleMesa76 As CalraRio.Mireria.ControleMesa
    Friend WithEvents ControleMesa77 As CalraRio.Mireria.ControleMesa
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents barraTitulo As Alrarel.BarraDeTitulo.BarraTitulo
    Friend WithEvents btnAbrir As CalraRio.Mireria.Util.Controles.BotaoSemFoco
    Friend WithEvents btnAbrirGaveta As System.Windows.Forms.Button
    Friend WithEvents btnAdiantamento As System.Windows.Forms.Button
    Friend WithEvents btnAtualizarCadastros As System.Windows.Forms.Button
    Friend WithEvents btnAtualizarGrids As System.Windows.Forms.Button
    Friend WithEvents btnCancelarItem As System.Windows.Forms.Button
    Friend WithEvents btnCancelarMesa As System.Windows.Forms.Button
    Friend WithEvents btnCliente As CalraRio.Mireria.Util.Controles.BotaoSemFoco
    Friend WithEvents btnConferenciaMesa As CalraRio.Mireria.Util.Controles.BotaoSemFoco
    Friend WithEvents btnConsultarPrecos As System.Windows.Forms.Button
    Friend WithEvents btnDescontoConvenio As CalraRio.Mireria.Util.Controles.BotaoSemFoco
    Friend WithEvents btnDescontoItem As System.Windows.Forms.Button
    Friend WithEvents btnFechamentoInterativoStatus As System.Windows.Forms.Button
    Friend WithEvents btnFecharMesa As System.Windows.Forms.Button
    Friend WithEvents btnFecharPainel As System.Windows.Forms.Button
    Friend WithEvents btnFuncoes As CalraRio.Mireria.Util.Controles.BotaoSemFoco
    Friend WithEvents btnLacrarMesa As System.Windows.Forms.Button
    Friend WithEvents btnManipular As System.Windows.Forms.Button
    Friend WithEvents btnMapaVenda As System.Windows.Forms.Button
    Friend WithEvents btnMesasAbertas As System.Windows.Forms.Button
    Friend WithEvents btnReimprimirMesa As System.Windows.Forms.Button
    Friend WithEvents btnRemoverTaxaServico As System.Windows.Forms.Button
    Friend WithEvents btnSolicitarFechamento As System.Windows.Forms.Button
    Friend WithEvents btnTransferirItens As CalraRio.Mireria.Util.Controles.BotaoSemFoco
    Friend WithEvents btnVendasDelivery As System.Windows.Forms.Button
    Friend WithEvents lbAdiantamento As System.Windows.Forms.Label
    Friend WithEvents lbAtendenteItem As System.Windows.Forms.Label
    Friend WithEvents lbAtendenteItemNome As System.Windows.Forms.Label
    Friend WithEvents lbAtendenteSenha As System.Windows.Forms.Label
    Friend WithEvents lbDesconto As System.Windows.Forms.Label
    Friend WithEvents lbObservacao As System.Windows.Forms.Label
    Friend WithEvents lbSubTotal As System.Windows.Forms.Label
    Friend WithEvents lbValorMesa As System.Windows.Forms.Label
    Friend WithEvents lbValorServico As System.Windows.Forms.Label
    Friend WithEvents lblNotificacao As System.Windows.Forms.Label
    Friend WithEvents lblObsPedido As System.Windows.Forms.Label
    Friend WithEvents lblTara As System.Windows.Forms.Label
    Friend WithEvents lblValorRestante As System.Windows.Forms.Label
    Friend WithEvents pnValoresMesa As System.Windows.Forms.Panel
    Friend WithEvents pnlFuncoes As System.Windows.Forms.Panel
    Friend WithEvents tblInfoAtendenteEObsPedido As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents tblLayoutBotoesFuncao As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents tblLegenda As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents tblTaraQuantidadePrecoDoItem As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents txtAtendenteSenha As System.Windows.Forms.TextBox
    Friend WithEvents txtTempoPermanencia As System.Windows.Forms.Label

    Private Const STR_MESA As String = "MESA"
    Private Const MESAS_POR_PAGINA As Integer = 77

    Private mControleMesa As DataManager.Controle.ControleMesa
    Private mControleMesaItem As DataManager.Controle.ControleMesaItem
    Private mControleMesaAdiantamento As DataManager.Controle.ControleMesaAdiantamento
    Private mControleMercadoria As DataManager.Controle.ControleMercadoria
    Private mControleVendedor As DataManager.Controle.ControleVendedor

    Public Sub New()
        InitializeComponent()
    End Sub

#Region " DADOS "

    Private Function GetControleMesa() As DataManager.Controle.ControleMesa
        If mControleMesa Is Nothing Then
            mControleMesa = New DataManager.Controle.ControleMesa(StringConexaoFactory.GetStringConexao(MireriaConfig.BAR_TipoBanco, Enuns.TipoLocal.Bar))
            mControleMesa.Servidor = MireriaConfig.BAR_TipoBanco
            mControleMesa.Local = Enuns.TipoLocal.Bar
        End If
        Return mControleMesa
    End Function

    Private Function GetControleMesaItem() As DataManager.Controle.ControleMesaItem
        If mControleMesaItem Is Nothing Then mControleMesaItem = New DataManager.Controle.ControleMesaItem(StringConexaoFactory.GetStringConexao(MireriaConfig.BAR_TipoBanco, Enuns.TipoLocal.Bar))
        Return mControleMesaItem
    End Function

    Private Function GetControleMesaAdiantamento() As DataManager.Controle.ControleMesaAdiantamento
        If mControleMesaAdiantamento Is Nothing Then mControleMesaAdiantamento = New DataManager.Controle.ControleMesaAdiantamento(StringConexaoFactory.GetStringConexao(MireriaConfig.BAR_TipoBanco, Enuns.TipoLocal.Bar))
        Return mControleMesaAdiantamento
    End Function

    Private Function GetControleMercadoria() As DataManager.Controle.ControleMercadoria
        If mControleMercadoria Is Nothing Then mControleMercadoria = New DataManager.Controle.ControleMercadoria(StringConexaoFactory.GetDefaultStringConnectionLocal)
        Return mControleMercadoria
    End Function

    Private Function GetControleVendedor() As DataManager.Controle.ControleVendedor
        If mControleVendedor Is Nothing Then mControleVendedor = New DataManager.Controle.ControleVendedor(StringConexaoFactory.GetDefaultStringConnectionLocal)
        Return mControleVendedor
    End Function

    ''' <summary>The table on screen, with its items; Nothing once it is closed.</summary>
    Private Function GetMesa() As Mesa
        Return GetMesaByNumero(_numeroMesaAtual)
    End Function

    ''' <summary>The table with its items, their service fee the company's (as the advance and the closing reckon it).</summary>
    Private Function GetMesaByNumero(numero As Integer) As Mesa
        Dim mesa = GetControleMesa().BuscarById(numero)
        mesa?.Itens.ForEach(Sub(i) i.PercentualServico = Sessao.GetTaxaServico())
        Return mesa
    End Function

    ''' <summary>The open tables numbered from primeira to ultima, with their items; they become listaMesas.</summary>
    Private Function GetIntervaloMesas(primeira As Integer, ultima As Integer) As List(Of Mesa)
        Dim mesas = GetControleMesa().BuscarByWhereSemItens($"ID BETWEEN {primeira} AND {ultima}")
        For Each mesa In mesas
            mesa.Itens = GetControleMesaItem().BuscarByField("IDMesa", mesa.ID)
            mesa.Itens.ForEach(Sub(i) i.PercentualServico = Sessao.GetTaxaServico())
        Next
        listaMesas = mesas
        Return mesas
    End Function

    ''' <summary>
    ''' The tile of the number: its position on the page (porID False, the designer's Numero) or the table
    ''' it shows (porID True, its ID). A table off this page gets a tile that is on no page.
    ''' </summary>
    Private Function GetControleMesa(numero As Integer, porID As Boolean) As ControleMesa
        Dim tile = pnlPrincipal.Controls.OfType(Of ControleMesa)().FirstOrDefault(Function(c) If(porID, c.ID, c.Numero) = numero)
        Return If(tile, New ControleMesa())
    End Function

#End Region

#Region " TELA "

    Private Sub frmBar_Load(sender As Object, e As EventArgs) Handles Me.Load
        For Each tile In pnlPrincipal.Controls.OfType(Of ControleMesa)()
            AddHandler tile.OnMesaSelecionada, AddressOf ControleMesa_OnMesaSelecionada
        Next
        PaginarMesas(1)
        ' The tiles are read again every BAR_IntervaloAtualizacaoPainelMesas seconds.
        TimerAtualizacaoMesas.Interval = Math.Max(1, MireriaConfig.BAR_IntervaloAtualizacaoPainelMesas) * 1000
        TimerAtualizacaoMesas.Start()
    End Sub

    ''' <summary>The refresh stops with the panel: a closed panel's would take the online menu's notices.</summary>
    Private Sub PararAtualizacaoMesas(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        TimerAtualizacaoMesas.Stop()
    End Sub

    ''' <summary>The page of tiles that starts at the table primeira (1, 78, 155…).</summary>
    Private Sub PaginarMesas(primeira As Integer)
        For Each tile In pnlPrincipal.Controls.OfType(Of ControleMesa)()
            tile.ID = primeira + tile.Numero - 1
        Next
        intervaloMesaFinal = primeira + MESAS_POR_PAGINA - 1
        CarregarMesas()
    End Sub

    Private Sub btnProximo_Click(sender As Object, e As EventArgs) Handles btnProximo.Click
        PaginarMesas(GetControleMesa(1, False).ID + MESAS_POR_PAGINA)
    End Sub

    Private Sub btnAnterior_Click(sender As Object, e As EventArgs) Handles btnAnterior.Click
        PaginarMesas(Math.Max(1, GetControleMesa(1, False).ID - MESAS_POR_PAGINA))
    End Sub

    ''' <summary>A tile clicked: its table is shown, or opened when it is not.</summary>
    Private Sub ControleMesa_OnMesaSelecionada(id As Integer, setarFoco As Boolean)
        If id = 0 Then Return
        Dim mesa = GetMesaByNumero(id)
        If mesa Is Nothing Then
            AcaoAbrirMesa(Me, EventArgs.Empty, id)
        Else
            _numeroMesaAtual = id
            AtualizarExibicaoMesa(CStr(id), Not setarFoco, True, mesa)
        End If
    End Sub

    Private Sub btnAbrir_Click(sender As Object, e As EventArgs) Handles btnAbrir.Click
        AcaoAbrirMesa(sender, e, Nothing)
    End Sub

    ''' <summary>
    ''' Opens the table of the number (asked for when none is given) in the name of the logged-in
    ''' attendant, and shows it.
    ''' </summary>
    Private Sub AcaoAbrirMesa(sender As Object, e As EventArgs, numero As Integer)
        If numero = 0 Then Integer.TryParse(InputBox("Número da mesa", STR_MESA), numero)
        If numero <= 0 Then Return
        Dim mesa = GetMesaByNumero(numero)
        If mesa Is Nothing Then
            mesa = New Mesa With {.ID = numero, .COOGerencial = "", .NomeAtendimento = Sessao.VendedorLogado.Nome,
                .CodigoAtendimento = CStr(Sessao.VendedorLogado.ID), .DataHoraUltimoItem = Date.Now, .ObsPedido = txtObsPedido.Text}
            GetControleMesa().Inserir(mesa, True)
            mesa = GetMesaByNumero(numero)
        End If
        _numeroMesaAtual = numero
        AtualizarExibicaoMesa(CStr(numero), False, False, mesa)
    End Sub

    ''' <summary>
    ''' The grid and the counters of the table (read again when id is given); with limpar, the grid is
    ''' emptied.
    ''' </summary>
    Private Sub ExibirItensAtualizarControles(naoSetarFoco As Boolean, id As String, limpar As Boolean, mesa As Mesa)
        If Not String.IsNullOrEmpty(id) Then mesa = GetMesaByNumero(CInt(id))
        If limpar OrElse mesa Is Nothing Then
            MesaItensBindingSource.DataSource = New List(Of MesaItem)
            Return
        End If
        MesaItensBindingSource.DataSource = mesa.Itens
        lbQtdItensMesa.Text = "Itens: " & mesa.Itens.Where(Function(i) Not i.Cancelado).Count()
        lbVolumesMesa.Text = "Volumes: " & mesa.Volumes()
        If Not naoSetarFoco Then SetFocoInicialLancamento()
    End Sub

    ''' <summary>The table's sums: items, service fee, discount, advances and what is left to pay.</summary>
    Private Sub ExibirTotalMesa(id As String, naoSetarFoco As Boolean, mesa As Mesa)
        mesa.Itens.ForEach(Sub(i) i.PercentualServico = Sessao.GetTaxaServico())
        Dim subTotal = CDec(mesa.Itens.Where(Function(i) Not i.Cancelado).Sum(Function(i) i.ValorSubTotalItem))
        Dim taxa = If(mesa.NaoCobrar10, 0D, mesa.ValorTotalServico)
        Dim total = subTotal + taxa - mesa.DescontoValor
        Dim adiantamentos = GetValorAdiantamentos(CInt(id))
        lbSubTotal.Text = subTotal.ToString("N2")
        lbValorServico.Text = taxa.ToString("N2")
        lbDesconto.Text = mesa.DescontoValor.ToString("N2")
        lbValorMesa.Text = total.ToString("N2")
        lbAdiantamento.Text = adiantamentos.ToString("N2")
        lblValorRestante.Text = (total - adiantamentos).ToString("N2")
        GetControleMesa(CInt(id), True).Valor = total
    End Sub

    ''' <summary>The launching fields and the table's header, for the table shown.</summary>
    Private Sub AtivarControles(id As String, mesa As Mesa)
        txtPesquisarMercadoria.Enabled = Not mesa.Lacrar
        txtQuantidade.Enabled = Not mesa.Lacrar
        lbNumeroMesa.Text = STR_MESA & " " & id
        lbIdentificacao.Text = If(String.IsNullOrEmpty(mesa.NomeCliente), STR_MESA & " " & id, mesa.NomeCliente)
        lbDataHoraAbertura.Text = "Aberta: " & mesa.DataHoraAbertura.ToString("dd/MM HH:mm")
        lbAtendimento.Text = "Atendente: " & mesa.NomeAtendimento
        txtQtdPessoas.Text = CStr(Math.Max(1S, mesa.QtdPessoas))
        txtObsPedido.Text = mesa.ObsPedido
        btnRemoverTaxaServico.Text = "[Alt+E]" & vbCrLf & If(mesa.NaoCobrar10, "Cobrar", "Remover") & " Taxa Serviço"
    End Sub

    ''' <summary>The tile of a table no longer open goes idle, and the screen is emptied.</summary>
    Private Sub ZerarControleMesa(id As String)
        With GetControleMesa(CInt(id), True)
            .Bloqueado = False
            .Alertar = False
            .TempoExcedido = False
            .Transferindo = False
            .PossuiNotificacao = False
            .Valor = 0
            .EmAtendimento = False
        End With
        ExibirItensAtualizarControles(True, Nothing, True, Nothing)
        For Each rotulo In {lbSubTotal, lbValorServico, lbDesconto, lbValorMesa, lbAdiantamento, lblValorRestante}
            rotulo.Text = "0,00"
        Next
        lbNumeroMesa.Text = STR_MESA
        txtPesquisarMercadoria.Enabled = False
        txtQuantidade.Enabled = False
        If CInt(id) = _numeroMesaAtual Then _numeroMesaAtual = 0
    End Sub

    Private Sub VerificarMesaOciosa(mesa As Mesa)
        GetControleMesa(mesa.ID, True).TempoExcedido = mesa.TempoDoUltimoPedido > MireriaConfig.Modulos_MesaOciosa
    End Sub

    ''' <summary>The table is read again into listaMesas (the panel's copy) and its tile's state set.</summary>
    Private Sub CacheAtualizarMesas(id As String)
        If listaMesas Is Nothing Then Return
        listaMesas.RemoveAll(Function(m) m.ID = CInt(id))
        Dim mesa = GetMesaByNumero(CInt(id))
        If mesa IsNot Nothing Then listaMesas.Add(mesa)
        SetEstadoMesas()
    End Sub

    Private Sub SetFocoInicialLancamento()
        If MireriaConfig.BAR_AtendentePorItem Then txtAtendenteItem.Focus() Else txtPesquisarMercadoria.Focus()
    End Sub

    Private Sub HabilitarObservacao(habilitar As Boolean)
        lbObservacao.Visible = habilitar
        txtObservacaoItem.Visible = habilitar
        If Not habilitar Then txtObservacaoItem.Text = String.Empty
    End Sub

#End Region

#Region " LANÇAMENTO "

    Private Sub txtPesquisarMercadoria_Enter(sender As Object, e As EventArgs) Handles txtPesquisarMercadoria.Enter
        txtPesquisarMercadoria.SelectAll()
    End Sub

    Private Sub txtPesquisarMercadoria_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPesquisarMercadoria.KeyPress
        If e.KeyChar <> ChrW(Keys.Enter) Then Return
        e.Handled = True
        If SelecionarMercadoria() Then txtQuantidade.Focus()
    End Sub

    Private Sub txtPesquisarMercadoria_Leave(sender As Object, e As EventArgs) Handles txtPesquisarMercadoria.Leave
        If txtPesquisarMercadoria.Text <> codigoPesquisa Then SelecionarMercadoria()
    End Sub

    ''' <summary>The product of the code typed (its ID): its description and price are shown.</summary>
    Private Function SelecionarMercadoria() As Boolean
        codigoPesquisa = txtPesquisarMercadoria.Text.Trim()
        Dim mercadoria = If(IsNumeric(codigoPesquisa), GetControleMercadoria().BuscarById(CInt(codigoPesquisa)), Nothing)
        txtDescricaoMercadoria.Text = If(mercadoria?.Descricao, String.Empty)
        lbValorItem.Text = If(mercadoria Is Nothing, 0D, mercadoria.PrecoVenda).ToString("N2")
        HabilitarObservacao(mercadoria IsNot Nothing)
        Return mercadoria IsNot Nothing
    End Function

    Private Sub txtQuantidade_Enter(sender As Object, e As EventArgs) Handles txtQuantidade.Enter
        txtQuantidade.SelectAll()
    End Sub

    ''' <summary>The Enter that answered a message box is not taken as a new launch.</summary>
    Private Sub txtQuantidade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtQuantidade.KeyPress
        If mSuprimirTeclas Then
            e.Handled = True
            mSuprimirTeclas = False
        End If
    End Sub

    Private Sub txtQuantidade_KeyUp(sender As Object, e As KeyEventArgs) Handles txtQuantidade.KeyUp
        ' F12 (the scale's weight) is the window's key (frmBar_KeyDown).
        If e.KeyCode = Keys.Enter Then RegistrarItemWorker(e)
    End Sub

    ''' <summary>
    ''' Saves the item of the product codigo on the table (quantity from the field; grams for products
    ''' sold by weight, less the tare), and the table with its order note.
    ''' </summary>
    Private Sub RegistrarItem(codigo As String, combo As Boolean, acompanhamentos As List(Of MesaItemAcomp), idMesa As String, observacao As String,
                              guidItemOrigem As String, naoAgrupar As Boolean, atendenteID As Long, comanda As String, atendenteNome As String,
                              transferencia As Boolean, mesa As Mesa)
        Dim mercadoria = GetControleMercadoria().BuscarById(CInt(codigo))
        Dim tara As Decimal
        Decimal.TryParse(txtTara.Text, tara)
        Dim quantidade = quantidadeVendida
        If mercadoria.ConverterEmKg Then quantidade = If(tara > 0 AndAlso quantidade > tara, quantidade - tara, quantidade) / 1000
        Dim item As New MesaItem With {
            .IDMesa = CInt(idMesa), .CodigoMercadoria = mercadoria.ID, .CodigoPesquisa = Conversao.GetCodigoPesquisa(mercadoria),
            .Descricao = mercadoria.Descricao, .PrecoVendido = CDbl(If(mPrecoBalanca > 0, mPrecoBalanca, mercadoria.PrecoVenda)),
            .QuantidadeVendida = CDbl(quantidade), .Cobrar10 = Not mercadoria.NaoCobrarTaxaServico, .PercentualServico = Sessao.GetTaxaServico(),
            .AtendenteItem = CInt(atendenteID), .AtendenteItemNome = atendenteNome, .Observacao = observacao, .GUIDItem = If(guidItemOrigem, Guid.NewGuid.ToString),
            .NaoAgrupar = naoAgrupar OrElse mercadoria.ConverterEmKg, .DataHoraRegistro = Date.Now, .Mercadoria = mercadoria,
            .lancamento_guid = Guid.NewGuid.ToString}
        Bar.Util.Util_RotinasBar.SetProximaSequencia(item)
        item.ID = GetControleMesaItem().Inserir(item)
        mesa.Itens.Add(item)
        mesa.DataHoraUltimoItem = Date.Now
        GetControleMesa().Atualizar(mesa)
    End Sub

    Private Sub MesaItensDataGridView_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles MesaItensDataGridView.CellContentClick
        ' The check box (Selecionado) marks the items for a transfer or a cancellation.
        If e.RowIndex >= 0 AndAlso MesaItensDataGridView.Columns(e.ColumnIndex) Is Selecionado Then MesaItensDataGridView.CommitEdit(DataGridViewDataErrorContexts.Commit)
    End Sub

    Private Sub MesaItensDataGridView_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles MesaItensDataGridView.CellValueChanged
        If e.RowIndex >= 0 AndAlso MesaItensDataGridView.Columns(e.ColumnIndex) Is Selecionado Then lbValorTransferir.Text = CType(MesaItensBindingSource.DataSource, List(Of MesaItem)).Where(Function(i) i.Selecionado).Sum(Function(i) i.ValorItem).ToString("N2")
    End Sub

    ''' <summary>A double click on an item shows its note.</summary>
    Private Sub MesaItensDataGridView_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles MesaItensDataGridView.CellDoubleClick
        If e.RowIndex < 0 Then Return
        Dim item = CType(MesaItensDataGridView.Rows(e.RowIndex).DataBoundItem, MesaItem)
        If Not String.IsNullOrEmpty(item.Observacao) Then MessageBox.Show(item.Observacao, item.Descricao, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>A click on the grid gives the focus back to the launching fields.</summary>
    Private Sub MesaItensDataGridView_MouseClick(sender As Object, e As MouseEventArgs) Handles MesaItensDataGridView.MouseClick
        If e.Button = MouseButtons.Right Then SetFocoInicialLancamento()
    End Sub

#End Region

#Region " FECHAMENTO "

    ''' <summary>Ctrl+A: the advances paid on the table (frmBarAdiantamento); its balance is shown again after.</summary>
    Private Sub btnAdiantamento_Click(sender As Object, e As EventArgs) Handles btnAdiantamento.Click
        If _numeroMesaAtual = 0 Then Return
        Using frm As New frmBarAdiantamento(_numeroMesaAtual, GetAdiantamentos(_numeroMesaAtual))
            frm.ShowDialog(Me)
        End Using
        AtualizarExibicaoMesa(CStr(_numeroMesaAtual))
    End Sub

    ''' <summary>Ctrl+D: the discount on the item chosen in the grid (frmBarDescontoItem); its price becomes the discounted one.</summary>
    Private Sub btnDescontoItem_Click(sender As Object, e As EventArgs) Handles btnDescontoItem.Click
        Dim item = TryCast(MesaItensDataGridView.CurrentRow?.DataBoundItem, MesaItem)
        If item Is Nothing OrElse item.Cancelado Then Return
        Using frm As New frmBarDescontoItem(item, CDec(item.PrecoVendido))
            If frm.ShowDialog(Me) <> DialogResult.OK OrElse frm.Desconto = 0 Then Return
            item.PrecoVendido = CDbl(frm.mPrecoBruto - frm.Desconto)
        End Using
        GetControleMesaItem().Atualizar(item)
        AtualizarExibicaoMesa(CStr(_numeroMesaAtual))
    End Sub

    ''' <summary>Alt+M: the open tables (frmMesasAbertas), the one chosen shown here (ExibirMesaFromMesasAbertas).</summary>
    Private Sub btnMesasAbertas_Click(sender As Object, e As EventArgs) Handles btnMesasAbertas.Click
        Using frm As New frmMesasAbertas(GetControleMesa().BuscarTodos(), Me)
            frm.ShowDialog(Me)
        End Using
    End Sub

    ''' <summary>F5: the table shown received, with the tables joined to it (Alt+J).</summary>
    Private Sub btnFecharMesa_Click(sender As Object, e As EventArgs) Handles btnFecharMesa.Click
        Dim mesa = GetMesa()
        If mesa Is Nothing Then Return
        Dim numeros As New List(Of String) From {CStr(mesa.ID)}
        If mesa.NumeroAgrupamento <> 0 Then numeros.AddRange(GetControleMesa().BuscarByField(NameOf(Mesa.NumeroAgrupamento), mesa.NumeroAgrupamento).Where(Function(m) m.ID <> mesa.ID).Select(Function(m) CStr(m.ID)))
        FecharMesas(numeros, If(mesa.NaoCobrar10, 0D, CDec(Sessao.GetTaxaServico())))
    End Sub

    ''' <summary>frmVendasCaixaFechamento's F8: the tables chosen there are paid together with the one on screen.</summary>
    Public Sub Reabrir(mesas As List(Of String), tecla As Keys, taxaPercentual As Decimal)
        Dim lista = New List(Of String) From {CStr(_numeroMesaAtual)}
        lista.AddRange(mesas.Where(Function(m) m <> CStr(_numeroMesaAtual)))
        FecharMesas(lista, taxaPercentual)
    End Sub

    ''' <summary>
    ''' The tables' order (their items together, the advances as payments) paid in frmVendasCaixaFechamento;
    ''' once paid the tables, their items and advances are gone and their tiles idle.
    ''' </summary>
    Private Sub FecharMesas(numeros As List(Of String), taxaPercentual As Decimal)
        Dim mesas = numeros.Select(Function(n) GetMesaByNumero(CInt(n))).Where(Function(m) m IsNot Nothing).ToList()
        If mesas.Count = 0 OrElse mesas.All(Function(m) m.Itens.All(Function(i) i.Cancelado)) Then Return
        If Not Bar.Util.Util_RotinasBar.ReceberMesas(Me, mesas, taxaPercentual) Then Return
        For Each mesa In mesas
            GetControleMesaAdiantamento().Deletar($"PedidoID={mesa.ID}")
            GetControleMesaItem().Deletar($"IDMesa={mesa.ID}")
            GetControleMesa().Deletar($"ID={mesa.ID}")
            ZerarControleMesa(CStr(mesa.ID))
        Next
    End Sub

#End Region

#Region " ATUALIZAÇÃO "

    ''' <summary>frmAtualizarMesas: the tiles read again from the database.</summary>
    Public Sub AtualizarMesas()
        CarregarMesas()
        If _numeroMesaAtual <> 0 Then AtualizarExibicaoMesa(CStr(_numeroMesaAtual), True)
    End Sub

    ''' <summary>frmMesasAbertas' choice: the table is shown.</summary>
    Public Sub ExibirMesaFromMesasAbertas(id As Integer)
        ControleMesa_OnMesaSelecionada(id, True)
    End Sub

    Private Sub TimerAtualizacaoMesas_Tick(sender As Object, e As EventArgs) Handles TimerAtualizacaoMesas.Tick
        If Not bgwAtualizarMesas.IsBusy Then bgwAtualizarMesas.RunWorkerAsync(New Integer() {GetControleMesa(1, False).ID, intervaloMesaFinal})
    End Sub

    ''' <summary>The page's open tables read apart from the screen; ProgressChanged hands them to SetEstadoMesas.</summary>
    Private Sub bgwAtualizarMesas_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwAtualizarMesas.DoWork
        Dim intervalo = CType(e.Argument, Integer())
        bgwAtualizarMesas.ReportProgress(0)
        Dim mesas = GetControleMesa().BuscarByWhereSemItens($"ID BETWEEN {intervalo(0)} AND {intervalo(1)}")
        For Each mesa In mesas
            mesa.Itens = GetControleMesaItem().BuscarByField("IDMesa", mesa.ID)
        Next
        ' The online menu's orders not yet confirmed: a notice on this screen (or accepted and printed at once).
        If MireriaConfig.BAR_HabilitarTaNoMenu Then Bar.Util.Util_RotinasBar.VerificarNotificacoes(Me)
        bgwAtualizarMesas.ReportProgress(100, mesas)
    End Sub

    Private Sub bgwAtualizarMesas_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwAtualizarMesas.ProgressChanged
        pbAtualizarMesas.Value = e.ProgressPercentage
        lbAtualizarMesasStatus.Text = If(e.ProgressPercentage < 100, "Atualizando mesas...", String.Empty)
        If e.UserState Is Nothing Then Return
        Dim mesas = CType(e.UserState, List(Of Mesa))
        For Each tile In pnlPrincipal.Controls.OfType(Of ControleMesa)()
            tile.EmAtendimento = mesas.Any(Function(m) m.ID = tile.ID)
        Next
        listaMesas = mesas
        SetEstadoMesas()
    End Sub

    ''' <summary>The window asks back the focus once (LiberarFoco False) after a dialog of another screen.</summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        If Not LiberarFoco Then
            Timer1.Enabled = False
            Me.Activate()
            LiberarFoco = True
        End If
    End Sub

#End Region

End Class
