Option Compare Text

Imports Mireria.Configuracao
Imports Mireria.DataManager.Modelo
Imports CalraRio.Mireria.View.Bar.Touch

''' <summary>
''' The waiter support screen's missing half: the table/comanda, the attendant and his password,
''' the grids, the order's totals, and the keys and buttons that drive them (F3 finish, F4 logout,
''' Alt+L release, F7 price).
''' </summary>
Partial Public Class frmBarLancamento

    Private components As System.ComponentModel.IContainer
    Private mAtendente As Vendedor
    Private mAtendenteValidado As Boolean

#Region "Carregar"

    Private Sub frmBarLancamento_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Dim autocomplete = GetAutocomplete()
            txtPesquisarMercadoria.AutoCompleteCustomSource = autocomplete
            txtMercadoria.AutoCompleteCustomSource = autocomplete
        Catch ex As Exception
            ' The session's autocomplete base may not be loaded yet; the boxes then complete nothing.
        End Try
        mListaObservacoesPadrao = GetControleRestauranteObservacao.BuscarTodos()
        lbID.Text = CStr(IIf(MireriaConfig.Vendas_PesquisarPorComanda, "Comanda", "Mesa"))
        ZerarTela()
    End Sub

    Private Sub frmBarLancamento_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        If mesaSelecionada IsNot Nothing Then
            txtID.Text = CStr(mesaSelecionada.ID)
            CarregarMesa()
        Else
            txtID.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Reads the table (or comanda) typed in txtID and shows the items already on it.
    ''' </summary>
    Private Function CarregarMesa() As Boolean
        If String.IsNullOrEmpty(txtID.Text) OrElse Not IsNumeric(txtID.Text) Then Return False
        If Not VerificarComanda() Then Return False
        Dim mesa = GetControleMesa.BuscarById(CInt(txtID.Text))
        If mesa IsNot Nothing AndAlso mesa.Lacrar Then
            MessageBox.Show("A mesa está lacrada para fechamento", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If
        mesaSelecionada = mesa
        dgMercadoriasNaMesa.Rows.Clear()
        If mesa IsNot Nothing Then
            If mesa.QtdPessoas > 0 Then txtNumeroPessoas.Text = CStr(mesa.QtdPessoas)
            For Each item In GetControleMesaItem.BuscarByField(NameOf(MesaItem.IDMesa), mesa.ID)
                LancarItemDataGrid(TipoLancamento.Mesa, item)
            Next
            lbContaSolicitada.Visible = mesa.SolicitadoConferencia
        End If
        AtualizarValores()
        Return True
    End Function

    Public Sub ExibirMesaFromMesasAbertas(mesa As Mesa)
        mesaSelecionada = mesa
        txtID.Text = CStr(mesa.ID)
        CarregarMesa()
    End Sub

#End Region

#Region "Atendente"

    ''' <summary>Shows the attendant typed by code; the password is asked next.</summary>
    Private Function CarregarAtendente() As Boolean
        mAtendenteValidado = False
        mAtendente = Nothing
        lbAtendenteNome.Text = String.Empty
        If String.IsNullOrEmpty(txtAtendente.Text) OrElse Not IsNumeric(txtAtendente.Text) Then Return False
        mAtendente = GetControleVendedor.BuscarById(CInt(txtAtendente.Text))
        If mAtendente Is Nothing OrElse mAtendente.Desativado Then
            mAtendente = Nothing
            MessageBox.Show("Atendente não localizado", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If
        lbAtendenteNome.Text = mAtendente.Nome
        Return True
    End Function

    ''' <summary>The attendant's password must be his own; a wrong one is refused and cleared.</summary>
    Private Function ValidarSenhaAtendente() As Boolean
        If mAtendente Is Nothing Then Return False
        If mAtendente.Senha <> txtAtendenteSenha.Text Then
            mAtendenteValidado = False
            txtAtendenteSenha.Text = String.Empty
            MessageBox.Show("Senha do atendente inválida", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtAtendenteSenha.Focus()
            Return False
        End If
        mAtendenteValidado = True
        Return True
    End Function

    Private Sub txtAtendente_KeyDown(sender As Object, e As KeyEventArgs) Handles txtAtendente.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            bloquearValidacaoAtendente = True
            If CarregarAtendente() Then txtAtendenteSenha.Focus()
            bloquearValidacaoAtendente = False
        End If
    End Sub

    Private Sub txtAtendente_Leave(sender As Object, e As EventArgs) Handles txtAtendente.Leave
        If bloquearValidacaoAtendente Then Exit Sub
        If mAtendente Is Nothing OrElse CStr(mAtendente.ID) <> txtAtendente.Text Then CarregarAtendente()
    End Sub

    Private Sub txtAtendenteSenha_KeyDown(sender As Object, e As KeyEventArgs) Handles txtAtendenteSenha.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            bloquearValidacaoAtendente = True
            If ValidarSenhaAtendente() Then txtPesquisarMercadoria.Focus()
            bloquearValidacaoAtendente = False
        End If
    End Sub

    Private Sub txtAtendenteSenha_Leave(sender As Object, e As EventArgs) Handles txtAtendenteSenha.Leave
        If bloquearValidacaoAtendente OrElse mAtendenteValidado OrElse txtAtendenteSenha.Text = String.Empty Then Exit Sub
        ValidarSenhaAtendente()
    End Sub

#End Region

#Region "Lançamento"

    Private Sub txtID_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtID.KeyPress, txtMesa.KeyPress, txtNumeroPessoas.KeyPress
        If Not Char.IsDigit(e.KeyChar) AndAlso Not Char.IsControl(e.KeyChar) Then e.Handled = True
    End Sub

    Private Sub txtID_KeyDown(sender As Object, e As KeyEventArgs) Handles txtID.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            cancelarOnLeavetxtID = True
            If CarregarMesa() Then txtAtendente.Focus()
            cancelarOnLeavetxtID = False
        End If
    End Sub

    Private Sub txtID_Leave(sender As Object, e As EventArgs) Handles txtID.Leave
        If cancelarOnLeavetxtID OrElse String.IsNullOrEmpty(txtID.Text) Then Exit Sub
        If mesaSelecionada Is Nothing OrElse CStr(mesaSelecionada.ID) <> txtID.Text Then CarregarMesa()
    End Sub

    Private Sub txtMesa_KeyDown(sender As Object, e As KeyEventArgs) Handles txtMesa.KeyDown, txtNumeroPessoas.KeyDown, txtObsPedido.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            SelectNextControl(DirectCast(sender, Control), True, True, True, True)
        End If
    End Sub

    Private Sub txtNumeroPessoas_Leave(sender As Object, e As EventArgs) Handles txtNumeroPessoas.Leave
        If mesaSelecionada IsNot Nothing AndAlso IsNumeric(txtNumeroPessoas.Text) Then mesaSelecionada.QtdPessoas = CShort(txtNumeroPessoas.Text)
    End Sub

    Private Sub txtObsPedido_Leave(sender As Object, e As EventArgs) Handles txtObsPedido.Leave
        txtObsPedido.Text = txtObsPedido.Text.Trim
    End Sub

    Private Sub txtPesquisarMercadoria_Enter(sender As Object, e As EventArgs) Handles txtPesquisarMercadoria.Enter, txtMercadoria.Enter
        ValidarEntradaLancamentoItem()
    End Sub

    ''' <summary>Enter on the code: finds the product (by ID, search code or description) and asks the quantity.</summary>
    Private Sub txtPesquisarMercadoria_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPesquisarMercadoria.KeyPress, txtMercadoria.KeyPress
        If e.KeyChar <> ChrW(Keys.Enter) Then Exit Sub
        e.Handled = True
        Dim texto = DirectCast(sender, TextBox).Text.Trim
        If texto = String.Empty Then Exit Sub
        Dim mercadoria As Mercadoria = Nothing
        If IsNumeric(texto) AndAlso texto.Length < 10 Then mercadoria = GetControleMercadoria.BuscarById(CInt(texto))
        If mercadoria Is Nothing Then mercadoria = GetControleMercadoria.BuscarByField(NameOf(Mercadoria.CodigoBarra), texto).FirstOrDefault
        If mercadoria Is Nothing Then mercadoria = GetControleMercadoria.BuscarByField(NameOf(Mercadoria.Descricao), texto).FirstOrDefault
        If mercadoria Is Nothing Then
            MessageBox.Show("Mercadoria não localizada", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        mercadoriaSelecionada = mercadoria
        txtPesquisarMercadoria.Text = CStr(mercadoria.ID)
        txtMercadoria.Text = mercadoria.Descricao
        lbValorItem.Text = mercadoria.PrecoVenda.ToString("N2")
        txtQuantidade.Focus()
    End Sub

    Private Sub txtPesquisarMercadoria_Leave(sender As Object, e As EventArgs) Handles txtPesquisarMercadoria.Leave
        If txtPesquisarMercadoria.Text = String.Empty Then mercadoriaSelecionada = Nothing
    End Sub

    Private Sub txtQuantidade_Enter(sender As Object, e As EventArgs) Handles txtQuantidade.Enter, txtObservacao.Enter
        DirectCast(sender, TextBox).SelectAll()
    End Sub

    Private Sub txtQuantidade_Leave(sender As Object, e As EventArgs) Handles txtQuantidade.Leave
        If Not IsNumeric(txtQuantidade.Text) Then txtQuantidade.Text = "1"
    End Sub

    ''' <summary>Enter on the quantity (or the note) launches the item for the validated attendant.</summary>
    Private Sub txtQuantidade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtQuantidade.KeyPress, txtObservacao.KeyPress
        If suprimirTeclas Then
            suprimirTeclas = False
            e.Handled = True
            Exit Sub
        End If
        If e.KeyChar <> ChrW(Keys.Enter) Then Exit Sub
        e.Handled = True
        If Not mAtendenteValidado Then
            MessageBox.Show("Informe o atendente e a senha", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtAtendente.Focus()
            Exit Sub
        End If
        If String.IsNullOrEmpty(txtPesquisarMercadoria.Text) OrElse String.IsNullOrEmpty(txtID.Text) Then Exit Sub
        Dim quantidade As Double
        If Not Double.TryParse(txtQuantidade.Text, quantidade) OrElse quantidade <= 0 Then quantidade = 1
        LancarItem(TipoLancamento.Atual, txtPesquisarMercadoria.Text, quantidade)
    End Sub

    Private Function VerificarEstoqueMercadoria(item As MesaItem) As Boolean
        If Not MireriaConfig.BAR_BloquearEstoque Then Return True
        Dim vendido = GetControleMesaItem.BuscarByField(NameOf(MesaItem.CodigoMercadoria), item.CodigoMercadoria).Where(Function(i) Not i.Cancelado).Sum(Function(i) i.QuantidadeVendida)
        vendido += If(mListaItens, New List(Of MesaItem)).Where(Function(i) i.CodigoMercadoria = item.CodigoMercadoria).Sum(Function(i) i.QuantidadeVendida)
        Dim estoque = GetControleMercadoriaLoja.BuscarByField("CodigoMercadoria", item.CodigoMercadoria).FirstOrDefault
        If estoque IsNot Nothing AndAlso vendido + item.QuantidadeVendida > estoque.Estoque Then
            MessageBox.Show("Estoque insuficiente para a mercadoria", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If
        Return True
    End Function

    ''' <summary>Asks the product's standard notes (its group's), when notes are on and it has some.</summary>
    Private Sub SolicitarObservacoesPadrao(mercadoria As Mercadoria, item As MesaItem)
        If Not MireriaConfig.BAR_HabilitarObservacao OrElse Not PossuiObservacaoPadrao(mercadoria) Then Exit Sub
        Using frm As New frmBarObservacaoPadrao(mercadoria, item.Observacao)
            formApoioAtivo = False
            If frm.ShowDialog(Me) = DialogResult.OK Then item.Observacao = frm.Observacao
            formApoioAtivo = True
        End Using
    End Sub

    Private Sub LancarItemDataGrid(tipo As TipoLancamento, item As MesaItem)
        Select Case tipo
            Case TipoLancamento.Atual
                dgMercadorias.Rows.Add(item.ID, item.CodigoMercadoria, item.Descricao, item.QuantidadeVendida, item.PrecoVendido.ToString("N2"),
                                       (item.QuantidadeVendida * item.PrecoVendido).ToString("N2"), item.Observacao, Nothing, item.GUIDItem, Nothing)
            Case TipoLancamento.Mesa
                dgMercadoriasNaMesa.Rows.Add(item.ID, item.CodigoMercadoria, item.Descricao, item.QuantidadeVendida, item.PrecoVendido.ToString("N2"),
                                             (item.QuantidadeVendida * item.PrecoVendido).ToString("N2"), item.Cancelado, item.QuantidadeCancelada,
                                             item.AtendenteItemNome, item.Observacao, item.GUIDItem)
        End Select
    End Sub

    Private Sub ZerarLancamento(Optional focarMercadoria As Boolean = True)
        mercadoriaSelecionada = Nothing
        listaAcompTemp = Nothing
        txtPesquisarMercadoria.Text = String.Empty
        txtMercadoria.Text = String.Empty
        txtObservacao.Text = String.Empty
        txtQuantidade.Text = "1"
        txtTara.Text = String.Empty
        lbValorItem.Text = "0,00"
        If focarMercadoria AndAlso txtPesquisarMercadoria.CanFocus Then txtPesquisarMercadoria.Focus()
    End Sub

    ''' <summary>Totals of the order being launched and of the table (items not cancelled).</summary>
    Private Sub AtualizarValores()
        Dim atual = If(mListaItens, New List(Of MesaItem)).Where(Function(i) String.IsNullOrEmpty(i.AdicionalMesaItemGUID) OrElse True).Sum(Function(i) i.QuantidadeVendida * i.PrecoVendido)
        Dim mesa As Double = 0
        For Each linha As DataGridViewRow In dgMercadoriasNaMesa.Rows
            If Not CBool(If(linha.Cells(CanceladoItemNaMesa.Index).Value, False)) Then mesa += CDbl(linha.Cells(DataGridViewTextBoxColumn17.Index).Value)
        Next
        lbItensAtual.Text = $"Itens do pedido: {atual:N2}"
        lbTotalSubTotal.Text = mesa.ToString("N2")
        lbTotalaPagar.Text = (mesa + atual).ToString("N2")
    End Sub

    Private Sub ZerarTela()
        mListaItens = New List(Of MesaItem)
        dgMercadorias.Rows.Clear()
        dgMercadoriasNaMesa.Rows.Clear()
        mesaSelecionada = Nothing
        txtID.Text = String.Empty
        txtMesa.Text = String.Empty
        txtNumeroPessoas.Text = String.Empty
        txtObsPedido.Text = String.Empty
        txtAtendenteSenha.Text = String.Empty
        mAtendenteValidado = False
        ZerarLancamento(False)
        AtualizarValores()
        If txtID.CanFocus Then txtID.Focus()
    End Sub

    Private Sub dgMercadorias_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgMercadorias.CellContentClick
        If e.RowIndex < 0 Then Exit Sub
        Dim guid = CStr(dgMercadorias.Rows(e.RowIndex).Cells(GUIDItem.Index).Value)
        Dim item = mListaItens.FirstOrDefault(Function(i) i.GUIDItem = guid)
        If item Is Nothing Then Exit Sub
        If e.ColumnIndex = Cancelado.Index Then
            If confirmarCancelamento AndAlso MessageBox.Show("Remover o item do pedido?", "Aviso", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
            For Each adicional In mListaItens.Where(Function(i) i.AdicionalMesaItemGUID = guid).ToList
                RemoverItem(TipoLancamento.Atual, adicional)
            Next
            RemoverItem(TipoLancamento.Atual, item)
            AtualizarValores()
        ElseIf e.ColumnIndex = btnAdd.Index Then
            EditarComboDoItem(item)
        End If
    End Sub

    Private Sub dgMercadorias_CellContentDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgMercadorias.CellContentDoubleClick
        If e.RowIndex < 0 OrElse e.ColumnIndex = Cancelado.Index OrElse e.ColumnIndex = btnAdd.Index Then Exit Sub
        Dim guid = CStr(dgMercadorias.Rows(e.RowIndex).Cells(GUIDItem.Index).Value)
        Dim item = mListaItens.FirstOrDefault(Function(i) i.GUIDItem = guid)
        If item IsNot Nothing Then EditarComboDoItem(item)
    End Sub

    Private Sub EditarComboDoItem(item As MesaItem)
        If item.Mercadoria Is Nothing OrElse Not String.IsNullOrEmpty(item.AdicionalMesaItemGUID) Then Exit Sub
        Try
            Dim indice = mListaItens.IndexOf(item)
            EditarCombo(item.Mercadoria, item)
            ' EditarCombo relaunched the add-ons and removed the old row: the main item goes back with its new GUID.
            mListaItens.Insert(Math.Min(indice, mListaItens.Count), item)
            LancarItemDataGrid(TipoLancamento.Atual, item)
        Catch ex As ComboCancelationException
        End Try
        AtualizarValores()
    End Sub

    ''' <summary>Items already on the table are cancelled with the cancel password and a reason.</summary>
    Private Sub dgMercadoriasNaMesa_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgMercadoriasNaMesa.CellContentClick
        If e.RowIndex < 0 OrElse e.ColumnIndex <> CanceladoItemNaMesa.Index Then Exit Sub
        Dim linha = dgMercadoriasNaMesa.Rows(e.RowIndex)
        If CBool(If(linha.Cells(CanceladoItemNaMesa.Index).Value, False)) Then Exit Sub
        Dim guid = CStr(linha.Cells(GUIDItemMesa.Index).Value)
        Dim item = GetControleMesaItem.BuscarByField(NameOf(MesaItem.IDMesa), mesaSelecionada.ID).FirstOrDefault(Function(i) i.GUIDItem = guid)
        If item Is Nothing Then Exit Sub
        Using frm As New frmBarSenhaCancelamento(MireriaConfig.BAR_ViaCancelamentoItem, MireriaConfig.Vendas_SolicitarSenhaCancelarVendaItem, "CancelarItemApoio")
            If frm.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
            item.Cancelado = True
            item.QuantidadeCancelada = item.QuantidadeVendida
            item.CancelamentoUsuario = frm.cbLogin.Text
            item.CancelamentoMotivo = frm.MotivoCancelamento
            item.CancelamentoDataHora = Date.Now
        End Using
        GetControleMesaItem.Atualizar(item)
        linha.Cells(CanceladoItemNaMesa.Index).Value = True
        linha.Cells(QuantidadeCancelada.Index).Value = item.QuantidadeVendida
        AtualizarValores()
    End Sub

#End Region

#Region "Pedido"

    ''' <summary>
    ''' F3: the order's items go onto the table (opened now when it is not), the sectors' slips are
    ''' printed (by the print manager when it is on) and the screen is cleared for the next order.
    ''' </summary>
    Private Function FinalizarPedido() As Boolean
        If mListaItens Is Nothing OrElse mListaItens.Count = 0 Then Return False
        If Not mAtendenteValidado Then
            MessageBox.Show("Informe o atendente e a senha", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtAtendente.Focus()
            Return False
        End If
        Dim numero = CInt(txtID.Text)
        Dim mesa = GetControleMesa.BuscarById(numero)
        If mesa Is Nothing Then
            mesa = New Mesa With {.ID = numero, .DataHoraAbertura = Date.Now, .CodigoAtendimento = CStr(mAtendente.ID),
                .NomeAtendimento = mAtendente.Nome, .COOGerencial = "", .NomeCliente = "", .NumeroComanda = txtID.Text}
            If IsNumeric(txtNumeroPessoas.Text) Then mesa.QtdPessoas = CShort(txtNumeroPessoas.Text)
            GetControleMesa.Inserir(mesa, True)
        ElseIf mesa.Lacrar Then
            MessageBox.Show("A mesa está lacrada para fechamento", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        Else
            If IsNumeric(txtNumeroPessoas.Text) Then mesa.QtdPessoas = CShort(txtNumeroPessoas.Text)
            mesa.DataHoraUltimoItem = Date.Now
            GetControleMesa.Atualizar(mesa)
        End If
        Dim lancamento = Guid.NewGuid.ToString
        For Each item In mListaItens
            item.IDMesa = numero
            item.lancamento_guid = lancamento
            Bar.Util.Util_RotinasBar.SetProximaSequencia(item, mListaItens)
            If String.IsNullOrEmpty(item.Observacao) AndAlso txtObsPedido.Text <> String.Empty Then item.Observacao = txtObsPedido.Text
            item.ID = GetControleMesaItem.Inserir(item)
            For Each acomp In If(item.Acompanhamentos, New List(Of MesaItemAcomp))
                acomp.NumeroMesa = numero
                acomp.GUIDItem = item.GUIDItem
                GetControleMesaItemAcomp.Inserir(acomp)
            Next
        Next
        Try
            ' With the print manager on, it prints the items saved unprinted, each slip headed by its table.
            If Not MireriaConfig.BAR_GerenciadorImpressao Then Bar.Impressoes.GerenciadorSetoresImpressao.ImprimirSetores(mListaItens, False, "Apoio")
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
        ZerarTela()
        Return True
    End Function

    Private Sub btnFinalizarPedido_Click(sender As Object, e As EventArgs) Handles btnFinalizarPedido.Click
        FinalizarPedido()
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        If mListaItens IsNot Nothing AndAlso mListaItens.Count > 0 AndAlso confirmarCancelamento Then
            If MessageBox.Show("Cancelar o pedido?", "Aviso", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
        End If
        ZerarTela()
    End Sub

    Private Sub btnLogout_Click(sender As Object, e As EventArgs) Handles btnLogout.Click
        LogoutSolicitado = True
        Close()
    End Sub

    Private Sub btnConsultaPreco_Click(sender As Object, e As EventArgs) Handles btnConsultaPreco.Click
        Dim codigo = InputBox("Código da mercadoria", "Consulta de preço")
        If String.IsNullOrEmpty(codigo) OrElse Not IsNumeric(codigo) Then Exit Sub
        Dim mercadoria = GetControleMercadoria.BuscarById(CInt(codigo))
        If mercadoria Is Nothing Then
            MessageBox.Show("Mercadoria não localizada", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Else
            MessageBox.Show($"{mercadoria.Descricao}{vbCrLf}{mercadoria.PrecoVenda:N2}", "Consulta de preço", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>The bill is asked for the table: it is marked so the cashier prints its check.</summary>
    Private Sub btnConta_Click(sender As Object, e As EventArgs) Handles btnConta.Click
        If mesaSelecionada Is Nothing Then Exit Sub
        mesaSelecionada.SolicitadoConferencia = True
        If mAtendente IsNot Nothing Then mesaSelecionada.SolicitadoConferenciaAtendenteID = mAtendente.ID
        GetControleMesa.Atualizar(mesaSelecionada)
        lbContaSolicitada.Visible = True
    End Sub

    ''' <summary>Alt+L: the table's bill request is withdrawn and the table is free for launches again.</summary>
    Private Sub btnLiberarMesa_Click(sender As Object, e As EventArgs) Handles btnLiberarMesa.Click
        If mesaSelecionada Is Nothing Then Exit Sub
        mesaSelecionada.SolicitadoConferencia = False
        mesaSelecionada.Lacrar = False
        GetControleMesa.Atualizar(mesaSelecionada)
        lbContaSolicitada.Visible = False
    End Sub

    ''' <summary>The table's items are sent again to their sectors' printers (bar/kitchen).</summary>
    Private Sub btnViaBarCozinha_Click(sender As Object, e As EventArgs) Handles btnViaBarCozinha.Click
        If mesaSelecionada Is Nothing Then Exit Sub
        Dim itens = GetControleMesaItem.BuscarByField(NameOf(MesaItem.IDMesa), mesaSelecionada.ID).Where(Function(i) Not i.Cancelado).ToList
        For Each item In itens
            item.ListaSetoresImpressao = Bar.Impressoes.GerenciadorSetoresImpressao.GetSetor(item.CodigoMercadoria)
        Next
        Bar.Impressoes.GerenciadorSetoresImpressao.ImprimirSetores(itens, False, "Reimpressão")
    End Sub

    Private Sub frmBarLancamento_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Select Case True
            Case e.KeyCode = Keys.F3
                e.Handled = True
                btnFinalizarPedido.PerformClick()
            Case e.KeyCode = Keys.F4
                e.Handled = True
                btnLogout.PerformClick()
            Case e.KeyCode = Keys.F7
                e.Handled = True
                btnConsultaPreco.PerformClick()
            Case e.KeyCode = Keys.L AndAlso e.Alt
                e.Handled = True
                btnLiberarMesa.PerformClick()
            Case e.KeyCode = Keys.Escape
                e.Handled = True
                btnCancelar.PerformClick()
        End Select
    End Sub

    Private Sub frmBarLancamento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        If suprimirTeclas AndAlso ActiveControl IsNot txtQuantidade Then
            suprimirTeclas = False
            e.Handled = True
        End If
    End Sub

    Private Sub frmBarLancamento_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        If formApoioAtivo Then LiberarFoco = False
    End Sub

#End Region

End Class
