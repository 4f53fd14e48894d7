' Handles the payment section of the sale-closing form: the discount boxes, the payment grid and
' the posting of new payments. ProcessarForma turns a value typed into a payment-method text box,
' whose Tag holds its FormaPagamento, into a Pagamento. It runs the store-credit, cheque,
' gift-card, voucher and Pix checks before AdicionarPagamento appends it to mListaPagamento, the
' list the grid is bound to. Grid handlers block edits or deletions of rows that are exchanges,
' sealed, or lack a GuidLancamento, and an approved Pix row asks for a cancellation instead. Flags
' such as pararTabulacao, DescValor_CancelExit/CancelEvent and ficarNoControlePagamento are set by
' one handler and consumed by the next to steer focus, and Option Compare Text makes every string
' "=" here case-insensitive.
Option Compare Text

Imports Mireria.Configuracao
Imports Mireria.DAO
Imports Mireria.DataManager
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util
Imports Mireria.DataManager.Util.ManagerQueries
Imports CalraRio.Mireria.Visao.Vendas.Rotinas
Imports CalraRio.Mireria.Util
Imports CalraRio.Mireria.ApiClasses
Imports Mireria.TEF

Partial Public Class frmVendasCaixaFechamento
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Two one-shot flags from the PreviewKeyDown handlers come first: CancelExit skips all work
    ''' after a Shift+Tab back to the payment value, while CancelEvent pulls focus back into this
    ''' box and only recalculates; each flag is cleared as it is consumed.
    ''' </summary>
    Private Sub txtDescValor_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDescValor.Leave

        If DescValor_CancelExit Then
            DescValor_CancelExit = False
            Exit Sub
        End If

        If DescValor_CancelEvent Then
            DescValor_CancelEvent = False
            txtDescValor.Select()
            txtDescValor.Focus()

            CalcularValores()
            Exit Sub
        End If

        ' An empty or zero discount resets the percentage to 0 and moves on, unless pararTabulacao
        ' asks focus to stay put; "And" evaluates both sides, so the text is always parsed.
        If Not ChecarValorDigitado(txtDescValor) And Not pararTabulacao Then
            txtDescPercentual.Text = 0
            txtDescPercentual.Focus()
            CalcularValores()
            Exit Sub
        End If

        ' The value is formatted and totals recalculated before the percentage is derived from it,
        ' so the percentage reflects the final discount amount.
        Me.FormatarValorNumerico(txtDescValor)
        CalcularValores()
        CalcularDescontoPercentual()

        ' If the discount exceeds the allowed limit, focus stays in the value box so the operator
        ' must correct it.
        If Not ChecarLimiteDesconto() Then
            txtDescValor.Focus()
        Else
            If Not pararTabulacao Then txtDescPercentual.Focus()
        End If

        ' Recalculates again so totals match whatever ChecarLimiteDesconto left in the boxes.
        CalcularValores()
    End Sub

    ''' <summary>
    ''' Returns False for empty text or text that converts to 0; CType to Decimal throws on
    ''' non-numeric text such as "abc", so callers see an exception rather than False.
    ''' </summary>
    Private Function ChecarValorDigitado(ByVal txtValor As Control) As Boolean
        If String.IsNullOrEmpty(txtValor.Text) Then Return False

        If CType(txtValor.Text, Decimal) = 0 Then Return False

        Return True
    End Function

    Private Sub dgvPagamento_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvPagamento.CellEndEdit
        ' Finishing a cell edit runs the same logic as leaving the cell.
        dgvPagamento_CellLeave(sender, e)
    End Sub

    Private Sub dgvPagamento_UserDeletedRow(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowEventArgs) Handles dgvPagamento.UserDeletedRow
        ' After a row is removed the service-fee discount is dropped and totals recomputed; when
        ' no payments remain, focus jumps to the panel's first tab stop and pararTabulacao is
        ' raised.
        RemoverDescontoTaxaServico()
        CalcularValores()
        If mListaPagamento.Count = 0 Then
            pararTabulacao = True
            pnlPagamento.SelectNextControl(pnlPagamento, True, True, True, False)
        End If
    End Sub

    Private Sub dgvPagamento_UserDeletingRow(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowCancelEventArgs) Handles dgvPagamento.UserDeletingRow
        ' Set before any check so the KeyUp that follows the Delete key does not move focus out of
        ' the grid; KeyUp clears it again.
        ficarNoControlePagamento = True
        ' Exchange rows and sealed (Lacrar) rows can never be deleted here.
        If Not IsNothing(e.Row.DataBoundItem) AndAlso CType(e.Row.DataBoundItem, Pagamento).Descricao = NOME_FORMA_TROCA Then
            e.Cancel = True
            Exit Sub
        End If

        If Not IsNothing(e.Row.DataBoundItem) AndAlso CType(e.Row.DataBoundItem, Pagamento).Lacrar Then
            e.Cancel = True
            Exit Sub
        End If

        ' Uses the grid's current row, so a row without a GuidLancamento cannot be deleted either.
        If Not LancamentoPagamentoValidarEdicao() Then
            e.Cancel = True
            Exit Sub
        End If

        Dim pixDoPagamento = TryCast(e.Row.DataBoundItem, Pagamento)

        Dim result As Boolean

        ' A Pix payment that is already approved is not simply removed: the operator confirms a
        ' cancellation, which is started with the transaction id, amount and a message naming the
        ' logged-in seller; the row goes only if the operator agreed.
        If pixDoPagamento?.TransacaoPix IsNot Nothing Then
            Dim transacaoPix = ParseTransacaoPix(pixDoPagamento.TransacaoPix)

            If transacaoPix.Status = AlrarelPay.Api.Model.PixTransactionStatus.Approved Then
                result = ConfirmarCancelamentoTransacaoPix() = DialogResult.Yes
                If result Then
                    Utils.Pix.PixUtils.GetInstancia().IniciarCancelamentoTransacao(transacaoPix.Id.Value,
                                                                                   transacaoPix.Amount.Value,
                                                                                   String.Format(PIX_MENSAGEM_DESISTENCIA_FECHAMENTO, Sessao.VendedorLogado.Nome))
                End If
            Else
                ' AndAlso means CancelarTransacao runs only after the operator confirms the
                ' deletion, and both must succeed for the row to go.
                result = ConfirmarExclusao() AndAlso
                     CancelarTransacao(pixDoPagamento)
            End If
        Else
            result = ConfirmarExclusao() AndAlso
                     CancelarTransacao(pixDoPagamento)
        End If

        ' The row is kept whenever any confirmation or cancellation step returned False.
        e.Cancel = Not result
    End Sub

    ''' <summary>
    ''' Returns False only when the current row's ID is numeric and matches a payment whose
    ''' GuidLancamento is empty; a non-numeric ID or no match yields True. Example: current row ID 3
    ''' and payment 3 has no GUID gives False, so editing and deleting are refused.
    ''' </summary>
    Private Function LancamentoPagamentoValidarEdicao() As Boolean
        If IsNumeric(dgvPagamento.CurrentRow.Cells("ID").Value) Then

            Dim id As Integer = CType(dgvPagamento.CurrentRow.Cells("ID").Value, Integer)
            Dim lstPagamento As IEnumerable(Of Pagamento) = From p As Pagamento In mListaPagamento
                                                            Where p.ID = id
            If lstPagamento.Count > 0 Then
                If String.IsNullOrEmpty(lstPagamento.First().GuidLancamento) Then Return False
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' Looks up the card by its brand text; when that brand allows a single installment, the
    ''' installment box is filled with 1 and the payment is posted at once through ProcessarForma,
    ''' with that box as sender.
    ''' </summary>
    Private Sub LancarCartaoPos(ByVal e As System.EventArgs)
        If String.IsNullOrEmpty(cbCartaoPOS.Text) Then
            Return
        End If

        Dim cartao As Cartao = ControleFactory(Of Cartao).GetLocal.BuscarByField("Bandeira", cbCartaoPOS.Text).FirstOrDefault()

        If cartao IsNot Nothing AndAlso cartao.MaximoParcelas = 1 Then
            txtParcelasCartao.Text = 1
            ProcessarForma(txtParcelasCartao, e, 1)
        End If
    End Sub

    Private Sub dgvPagamento_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvPagamento.KeyUp
        ' Enter leaves the grid for the next control unless a deletion just set
        ' ficarNoControlePagamento, in which case that one key press only clears the flag.
        If e.KeyCode = Keys.Enter And Not ficarNoControlePagamento Then
            pnlPagamento.SelectNextControl(sender, True, False, False, False)
            dgvPagamento.DefaultCellStyle.SelectionBackColor = Color.Blue
            dgvPagamento.ClearSelection()
        Else
            ficarNoControlePagamento = False
        End If
    End Sub

    Private Sub dgvPagamento_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvPagamento.KeyDown
        ' Suppressing Enter on KeyDown stops the grid's default move to the next row, leaving
        ' navigation to KeyUp.
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
        End If
    End Sub

    Private Sub txtParcelasCartaoPOS_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtParcelasCartao.Enter
        ' Remembers the installment box as the last active payment control for other handlers of
        ' the form.
        lastSender = sender
    End Sub

    Private Sub frmVendasCaixaFechamento_FormClosing(ByVal sender As Object,
                                      ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Closing is refused for as long as PreventClose is True.
        e.Cancel = PreventClose
    End Sub

    Private Sub dgvPagamento_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvPagamento.CellValueChanged
        ' Both the grid and the list must be non-empty, since the lookup below reads the current
        ' row and searches mListaPagamento.
        If dgvPagamento.RowCount <= 0 Then
            Exit Sub
        End If

        If mListaPagamento.Count <= 0 Then
            Exit Sub
        End If

        Dim indice As Integer = dgvPagamento.CurrentCell.ColumnIndex
        Dim nomeColuna As String = dgvPagamento.Columns.Item(indice).Name

        If "Prazo" = nomeColuna Then
            ' A new term in days sets the due date from today; for example, Prazo 30 gives today
            ' plus 30 days. The matching payment is found by the row's ID, and
            ' pararEventoVencimento is raised for the due-date handler.
            Dim vencimento As Date = Date.Now.Date.AddDays(dgvPagamento.CurrentRow.Cells("Prazo").Value)

            Dim idP As Integer = CType(dgvPagamento.CurrentRow.Cells("ID").Value, Integer)
            Dim Pag As Pagamento = (From p As Pagamento In mListaPagamento
                                    Where p.ID = idP).FirstOrDefault()

            Pag.Vencimento = vencimento

            pararEventoVencimento = True
        End If
    End Sub

    Private Sub dgvPagamento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dgvPagamento.KeyPress
    End Sub

    Private Sub pnlPagamento_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlPagamento.Paint

    End Sub

    Private Sub dgvPagamento_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvPagamento.CellContentClick
        If dgvPagamento.Rows.Count <= 0 Then Exit Sub

        ' The button column is located through row 0's btnPos cell, and only an enabled button
        ' cell opens POS editing for the clicked row.
        If dgvPagamento.Rows(0).Cells("btnPos").ColumnIndex = e.ColumnIndex Then
            If CType(dgvPagamento.CurrentRow.Cells.Item(e.ColumnIndex), DataGridViewDisableButtonCell).Enabled Then
                EditarTransacaoPOS(dgvPagamento.Rows(e.RowIndex))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Selects the first cell of the entered row, and any exception raised while selecting during
    ''' row transitions is dropped.
    ''' </summary>
    Private Sub dgvPagamento_RowEnter(sender As Object, e As DataGridViewCellEventArgs) Handles dgvPagamento.RowEnter
        Try
            If dgvPagamento.Rows(e.RowIndex).Cells.Count > 0 Then
                If dgvPagamento.CurrentCell IsNot Nothing Then
                    dgvPagamento.Item(0, e.RowIndex).Selected = True
                End If
            End If
        Catch ex As Exception
        End Try

    End Sub

    Private Sub txtParcelasCartao_Leave(sender As Object, e As System.EventArgs) Handles txtParcelasCartao.Leave
        ' With a card brand chosen but no installment count, a tooltip reminds the operator for
        ' 9000 ms (9 seconds).
        If String.IsNullOrEmpty(cbCartaoPOS.Text) Then Exit Sub
        If String.IsNullOrEmpty(txtParcelasCartao.Text) Then
            ToolTipDesconto.Show("Atenção informar a quantidade de parcelas e a bandeira.", sender, 9000)
        End If
    End Sub

    Private Sub lbAcessoRemoto_Click(sender As Object, e As EventArgs) Handles lbAcessoRemoto.Click
        Try
            ' Failures opening remote access are shown to the user instead of propagating.
            Util.AcessoRemoto.AcessoRemoto.AbrirRemoto()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub txtDescValor_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles txtDescValor.PreviewKeyDown
        ' Shift+Tab from the discount value sets CancelExit so the Leave handler skips validation,
        ' then sends focus back to the payment value box.
        If e.Shift Then
            If e.KeyCode = Keys.Tab And Not pararTabulacao Then
                DescValor_CancelExit = True
                txtValorPagamento.Focus()
            End If
        End If
    End Sub

    Private Sub txtDescPercentual_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles txtDescPercentual.PreviewKeyDown
        If e.Shift Then
            ' Shift+Tab from the percentage raises both cancel flags so the percentage's own Leave
            ' and the value box's next Leave only recalculate, and focus moves to the value box.
            If e.KeyCode = Keys.Tab And Not pararTabulacao Then
                DescPercentual_CancelEvent = True
                DescValor_CancelEvent = True
                sender = Nothing
                txtDescValor.Select()
            End If
        End If
    End Sub

    Private Sub barraTitulo_OnCloseClick(sender As Object, e As EventArgs) Handles barraTitulo.OnCloseClick
        ' The back routine runs before closing, and the table list and real service-fee value are
        ' cleared afterwards, even if PreventClose cancelled the close.
        btnVoltar_Click(sender, e)
        Me.Close()

        MesasAdicionadasParaPagamento = Nothing
        FechamentoTaxaServicoValorReal = Nothing
    End Sub

    Private Sub DgvPagamento_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles dgvPagamento.CellBeginEdit
        ' Uses the same rule as deletion: rows without a GuidLancamento are read-only.
        If Not LancamentoPagamentoValidarEdicao() Then
            e.Cancel = True
            Exit Sub
        End If
    End Sub

    Private Sub btnQueroBonus_Click(sender As Object, e As EventArgs) Handles btnQueroBonus.Click
        RotinaQueroBonus()
    End Sub

    ''' <summary>
    ''' The bonus-coupon dialog opens only when the feature is on and shown on the payments screen,
    ''' no payment has been posted and no discount exists yet. It receives a temporary sale built by
    ''' FinalizarVendaSetVendaTemp(False); afterwards the coupon, bonus customer and code are
    ''' stored, and the sale's customer is replaced only when the dialog returned one.
    ''' </summary>
    Private Sub RotinaQueroBonus()
        If Not MireriaConfig.QueroBonus_Ativado Then Exit Sub

        If Not CBool(MireriaConfig.QueroBonus_ExibirEmPagamentos) Then Exit Sub

        If mListaPagamento IsNot Nothing Then
            If mListaPagamento.Count > 0 Then Exit Sub
        End If

        If mValorDesconto > 0 Then Exit Sub

        Dim frm = New frmQueroBonusAutenticarCliente(FinalizarVendaSetVendaTemp(False))

        frm.ShowDialog()
        mCupomQueroBonusSelecionado = frm.GetCupomSelecionado
        mClienteQueroBonusSelecionado = frm.GetClienteQueroBonus
        mCodigoQueroBonus = frm.GetCodigo

        If Not frm.GetClienteSelecionado Is Nothing Then mCliente = frm.GetClienteSelecionado

        ' Applies the chosen coupon as a discount, then copies the dialog's escape-prevention
        ' setting.
        ProcessarDescontoQueroBonus(mCupomQueroBonusSelecionado)
        mPreventEscape = frm.PreventEscape
    End Sub

    Private Sub ProcessarDescontoQueroBonus(mCupomQueroBonusSelecionado As AlrarelQueroBonus.Model.CustomerCoupon)
        ' With no coupon nothing changes. Otherwise the coupon value becomes the discount amount
        ' in "N2" form (15 becomes 15.00 in the current culture's separators), the discount boxes
        ' are enabled, and the percentage is derived after totals are recalculated.
        If mCupomQueroBonusSelecionado Is Nothing Then Exit Sub

        Dim valor As New Decimal(mCupomQueroBonusSelecionado.Value.Value)
        txtDescValor.Text = valor.ToString("N2")

        BloquearCamposDesconto(False)

        CalcularValores()
        CalcularDescontoPercentual()
    End Sub

    ''' <summary>
    ''' Passing True disables both discount boxes and False enables them.
    ''' </summary>
    Private Sub BloquearCamposDesconto(bloquear As Boolean)
        txtDescValor.Enabled = Not bloquear
        txtDescPercentual.Enabled = Not bloquear
    End Sub

    Private Sub cbCartaoPOS_Leave(sender As Object, e As EventArgs) Handles cbCartaoPOS.Leave
        ' Leaving the card-brand box may post a single-installment card payment immediately.
        LancarCartaoPos(e)
    End Sub

    Private Sub cbCartaoPOS_ValueMemberChanged(sender As Object, e As EventArgs) Handles cbCartaoPOS.ValueMemberChanged

    End Sub

    Private Sub cbCartaoPOS_MouseClick(sender As Object, e As MouseEventArgs) Handles cbCartaoPOS.MouseClick

    End Sub

    Private Sub cbCartaoPOS_Click(sender As Object, e As EventArgs) Handles cbCartaoPOS.Click

    End Sub

    Private Sub cbCartaoPOS_SelectedValueChanged(sender As Object, e As EventArgs) Handles cbCartaoPOS.SelectedValueChanged

    End Sub

    Private Sub cbCartaoPOS_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles cbCartaoPOS.SelectionChangeCommitted

    End Sub

    'Desenvolvimento da Versão 7.28 Início 25/06/2021 - Opção de cupom no modal de finalizar (botão)
    Private Sub btnCupomDesconto_Click(sender As Object, e As EventArgs) Handles btnCupomDesconto.Click
        ' Opens the discount-coupon routine from the closing window.
        SetVendaMaisCupomDesconto()
    End Sub
    'Desenvolvimento da Versão 7.28 Final 25/06/2021 - Opção de cupom no modal de finalizar (botão)

    Private Sub frmVendasCaixaFechamento_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Skipped entirely under MEI mode. When the CPF prompt is configured and there is no
        ' customer, or the customer has no CNPJ, the operator is asked; Yes opens customer
        ' selection. SupressEnter is copied from the dialog either way.
        If MireriaConfig.MEI_Ativado Then
            Return
        End If

        If MireriaConfig.DesejaInformarCPF Then
            If (mCliente IsNot Nothing AndAlso String.IsNullOrEmpty(mCliente.CNPJ)) Or mCliente Is Nothing Then
                Dim frm As New Visao.Principal.frmMessageBox("Deseja colocar CPF na Nota?", "Aviso", MessageBoxIcon.Question)

                Dim dialogResult = frm.ShowDialog()

                If dialogResult = DialogResult.Yes Then
                    SelecionarCliente(True)
                End If

                SupressEnter = frm.SupressEnter
            End If
        End If
    End Sub

    Private Function IsTransacaoTEFPedente(param As Pagamento) As Boolean
        ' A POS-enabled payment with TpIntegra 2 is never pending. Otherwise a TEF or
        ' digital-wallet payment counts as pending while it has no NumeroDocumento.
        If param.PosHabilitar And param.TpIntegra = 2 Then
            Return False
        End If

        Return (param.TagTipada.PDV_TEF Or param.TagTipada.PDV_CarteiraDigital) And String.IsNullOrEmpty(param.NumeroDocumento)
    End Function

    Private Function IsTransacaoTEF(param As Pagamento) As Boolean
        ' A payment with no Tag cannot be classified and is not TEF.
        If param.Tag Is Nothing Then
            Return False
        End If

        'Se for tp integraçao for soft, é nfcE
        If param.PosHabilitar And param.TpIntegra = 2 Then
            Return False
        End If

        Return param.TagTipada.PDV_TEF Or param.TagTipada.PDV_CarteiraDigital
    End Function

    Private Function IsTransacaoMFePOS(param As Pagamento) As Boolean
        ' A payment counts as MFe POS as soon as it carries a SEFAZ NSU code.
        If String.IsNullOrEmpty(param.MFeCodigoNSUSefaz) Then
            Return False
        End If

        Return True
    End Function

    Private Function IsTransacaoPOS(param As Pagamento) As Boolean
        ' A payment is POS when it is POS and not TEF, or when it is POS-enabled with TpIntegra 2;
        ' the latter is exactly the case the two TEF checks exclude.
        Return (Not param.TagTipada.PDV_TEF And param.TagTipada.PDV_POS) Or (param.PosHabilitar And param.TpIntegra = 2)
    End Function

    ''' <summary>
    ''' The sender must be a TextBox. Its text is the amount, rounded to 2 places with banker's
    ''' rounding (10.456 becomes 10.46, 10.445 becomes 10.44), and an empty or zero value does
    ''' nothing. mNumeroParcela, when positive, overrides the installment count for methods that
    ''' generate receivables.
    ''' </summary>
    Private Sub ProcessarForma(ByVal sender As Object, ByVal e As System.EventArgs, Optional ByVal mNumeroParcela As Integer = 0)
        Try
            Dim strValor As String = CType(sender, TextBox).Text

            Dim paramValor As Decimal = Math.Round(Convert.ToDecimal(IIf(String.IsNullOrEmpty(strValor), 0, strValor)), 2)

            If paramValor = 0 Then Exit Sub

            'Observação:
            'Aqui é uma regra feita para o TEF via nfce no ticket do usuario
            Dim cltOrigem As TextBox = CType(sender, TextBox)
            ' On the card-combo path the method is the single PDV_POS entry (Single throws if
            ' there are none or several), the amount comes from _txtPOS instead of the sender, and
            ' _txtPOS is reset to "0,00".
            Dim eCartaoPos As Boolean = (cltOrigem.Name = CONTROLE_POS)
            Dim selCartao As String = Nothing

            Dim FormaPagamento As FormaPagamento

            'Se for lançamento via COMBO (POS) executa essas diretivas
            If eCartaoPos Then
                FormaPagamento = listaPagamentosDisponiveis.Where(Function(x) x.PDV_POS = True).Single()

                paramValor = Convert.ToDecimal(IIf(String.IsNullOrEmpty(CType(pnlPagamento.Controls("_txtPOS"), TextBox).Text), 0, CType(pnlPagamento.Controls("_txtPOS"), TextBox).Text))

                CType(pnlPagamento.Controls("_txtPOS"), TextBox).Text = "0,00"

                selCartao = CType(pnlPagamento.Controls(COMBO_POS), ComboBox).SelectedItem
                ' Copying _txtPOS's Tag onto the sender makes the later Tag reads
                ' (PDV_GerarReceber, the stored Tag) see the POS method.
                cltOrigem.Tag = CType(pnlPagamento.Controls("_txtPOS"), TextBox).Tag

                ' Without a selected card the sender is cleared and nothing is posted, though
                ' _txtPOS has already been reset.
                If selCartao Is Nothing Then
                    cltOrigem.Text = String.Empty
                    Exit Sub
                End If
            Else
                FormaPagamento = CType(cltOrigem.Tag, FormaPagamento)
            End If

            If FormaPagamento Is Nothing Then Exit Sub

            ' A POS-only method typed into its own box, instead of going through the card combo,
            ' is ignored.
            If FormaPagamento.PDV_POS AndAlso Not FormaPagamento.PDV_TEF AndAlso Not eCartaoPos Then
                Exit Sub
            End If

            If FormaPagamento.Descricao = "CREDITO" Or FormaPagamento.Descricao = "CRÉDITO LOJA" Then
                ' Store credit needs a customer with ID above 1; ID 1 or none is treated as no
                ' customer, and customer selection is opened.
                If (Me.mCliente Is Nothing) Or (Me.mCliente IsNot Nothing AndAlso Not Me.mCliente.ID > 1) Then
                    MessageBox.Show("Informe o cliente para poder usar o crédito.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    pararTabulacao = True
                    txtValorPagamento.Focus()
                    cltOrigem.Text = String.Empty
                    SelecionarCliente(False)
                    Exit Sub
                End If

                'valida se o valor selecionado + o valor de cr[edito
                'já usado para o total atual da venda, é maior que o saldo de credito atual. se sim, não deixa usar esse valor.
                Dim vlrPago As Decimal = 0
                If Not IsNothing(mListaPagamento) Then
                    vlrPago = (From p As Pagamento In mListaPagamento.ToList
                               Where CType(p.Tag, FormaPagamento).Descricao = "CREDITO" Or CType(p.Tag, FormaPagamento).Descricao = "CRÉDITO LOJA"
                               Select p.ValorPago).Sum
                End If

                ' Credit already posted in this sale counts against the balance: with a balance of
                ' 100, 60 already used and 50 typed, 110 exceeds 100 and the value is rejected.
                If (paramValor + vlrPago) > GetCreditoClienteSaldo Then
                    MessageBox.Show("O Valor informado é maior que o Saldo de Crédito do Cliente!", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    pararTabulacao = True
                    txtValorPagamento.Focus()
                    cltOrigem.Text = String.Empty
                    SupressEnter = True
                    Exit Sub
                End If
            End If

            Dim pagamento As New Pagamento

            ' IDs are the current maximum plus 1, so with rows 1 and 3 the next is 4; IDs freed by
            ' deletions are not reused.
            If mListaPagamento.Count = 0 Then
                pagamento.ID = 1
            Else
                pagamento.ID = mListaPagamento.Select(Function(p) p.ID).Max() + 1
            End If

            pagamento.Descricao = FormaPagamento.Descricao
            pagamento.ValorPago = paramValor

            Dim prazo As Integer = 0

            ' Receivable methods default to a 30-day term, and a numeric AccessibleDescription on
            ' the box overrides it.
            If cltOrigem.Tag.PDV_GerarReceber Then
                prazo = 30
            End If

            If Not String.IsNullOrEmpty(cltOrigem.AccessibleDescription) Then
                prazo = CType(cltOrigem.AccessibleDescription, Integer)
            End If

            ' Non-TEF payments fall due after the term; TEF payments fall due today.
            If Not FormaPagamento.PDV_TEF Then
                pagamento.Vencimento = Today.AddDays(prazo)
            ElseIf FormaPagamento.PDV_TEF Or FormaPagamento.PDV_POS Then
                pagamento.Vencimento = Today
            End If

            pagamento.Tag = cltOrigem.Tag
            pagamento.NomeCartao = selCartao

            If eCartaoPos Then
                ' The installment text is converted to Decimal and then Int16, so "3" gives 3;
                ' outside the card path it is always 1.
                pagamento.NumeroParcelas = Convert.ToInt16(Convert.ToDecimal(txtParcelasCartao.Text))
            Else
                pagamento.NumeroParcelas = 1
            End If

            ' For receivable methods the term is stored on the payment, and a positive
            ' mNumeroParcela replaces the installment count.
            If CType(CType(sender, TextBox).Tag, FormaPagamento).PDV_GerarReceber Then
                If mNumeroParcela > 0 Then
                    pagamento.NumeroParcelas = mNumeroParcela
                End If

                pagamento.Prazo = prazo
            End If

            If mCliente IsNot Nothing Then
                ' Cheques are captured only for cheque methods with a registered customer (ID
                ' above 1), and only cheques with a positive value are attached.
                If FormaPagamento.PDV_CadastrarCheque And Me.mCliente.ID > 1 Then
                    RotinaCheques(paramValor)

                    If Not IsNothing(mCheques) Then
                        Dim lstCheques As New List(Of Cheque)

                        Dim chques = From d As Cheque In mCheques
                                     Where d.Valor > 0

                        If chques.Count > 0 Then
                            lstCheques.AddRange(chques.ToList)
                            pagamento.Cheques = lstCheques
                        End If
                    End If
                End If
            End If

            'Valida o cartão presente ao selecionar o valor para troca
            Dim validado As Boolean = True

            ' Each check overwrites validado, so a voucher or Pix result replaces the gift-card
            ' result, and the last two checks can only force False.
            If FormaPagamento.Descricao = NOME_FORMA_CARTAO_PRESENTE Then
                validado = ValideCartaoPresente(paramValor)
            End If

            If FormaPagamento.PDV_ValeUtilizar Then
                validado = ValideVale(sender, paramValor)

                'para vales de troca, após a seleçao do vale, poderá não ser o valor total deste vale, então acerto o valor do pagamento para o novo valor.
                pagamento.ValorPago = paramValor
            End If

            If FormaPagamento.Descricao = NOME_FORMA_PIX Then
                validado = ValidePix(sender, paramValor)
                pagamento.ValorPago = paramValor
            End If

            ' Once the amount paid reaches the sale total, no further payment is accepted; with a
            ' total of 100 and 100 paid, any new value is rejected.
            If ValorPagoVenda >= mValorTotal Then
                validado = False
            End If

            If paramValor = 0 Then
                validado = False
            End If

            ' The grid is bound before the payment is appended. On success the card path clears
            ' the sender, and other boxes are reset to "0,00".
            If validado Then
                AtualizarGrid()
                AdicionarPagamento(pagamento)
            End If

            If validado Then
                cltOrigem.Text = IIf(eCartaoPos, String.Empty, "0,00")
            End If

            ' POS editing state is refreshed even when the payment was rejected.
            HabilitarEdicaoPOS(pagamento)

            If Not validado Then
                CType(sender, TextBox).Text = String.Empty
            End If


            ' Only paths that reach this point recalculate totals; the early Exit Subs above leave
            ' them unchanged.
            CalcularValores()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub AdicionarPagamento(ByVal pagamento As Pagamento)

        ' The new GUID marks the payment as posted here, which is what lets
        ' LancamentoPagamentoValidarEdicao allow its later editing and deletion. Under either
        ' grouping setting the payment is appended once.
        pagamento.GuidLancamento = Guid.NewGuid().ToString()

        If MireriaConfig.Vendas_AgruparFormasPagamento Then
            mListaPagamento.Add(pagamento)
        End If

        If Not MireriaConfig.Vendas_AgruparFormasPagamento Then
            mListaPagamento.Add(pagamento)
        End If

        BloquearRotinasComPagamento()
    End Sub

    Private Sub BloquearRotinasComPagamento()
        ' Re-evaluates the bonus-coupon option, which RotinaQueroBonus refuses once any payment
        ' exists.
        ValidarHabilitarQueroBonus()
    End Sub

    Private Sub AtualizarGrid()
        ' The list is bound only the first time; later calls keep the same data source and just
        ' clear the selection.
        If dgvPagamento.DataSource Is Nothing Then dgvPagamento.DataSource = mListaPagamento

        dgvPagamento.ClearSelection()
    End Sub

End Class
