' Drives the keyboard side of the sale-closing form. The load handler wires the on-screen keypad,
' the form-level keys and a background worker. The form-level KeyUp handler dispatches
' function-key and Alt/Ctrl shortcuts. Payment text boxes tagged with a FormaPagamento get
' shortcuts that fill in the remaining balance (mValorTotal minus ValorPagoVenda), pass it to
' ProcessarForma and move focus along pnlPagamento. The flags pararTabulacao,
' mAguardarFecharDesconto, PreventEscape and SupressEnter carry state between key events, so one
' keystroke can stop the next one from acting. Option Compare Text makes every string "=" in this
' file case-insensitive.
Option Compare Text
#Region "Imports"
Imports System.ComponentModel
Imports CalraRio.ApiTEF
Imports CalraRio.IntegracaoSAT
Imports CalraRio.IntegracaoSAT.GUI
Imports CalraRio.Mireria.Util
Imports CalraRio.Mireria.Visao.Configuracoes
Imports CalraRio.Mireria.Visao.Configuracoes.frmConfig
Imports CalraRio.Mireria.Visao.Vendas.Rotinas
Imports Mireria.Configuracao
Imports Mireria.Configuracao.Enuns
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util
Imports MireriaService
Imports System.Management

#End Region

Partial Public Class frmVendasCaixaFechamento
    Inherits Form

#Region "FrmLoad"
    ''' <summary>
    ''' Fills the card-brand combo, builds the dynamic controls, wires the handlers, reads the
    ''' seller's discount ceiling, then calculates values before laying out. Any exception is logged
    ''' and shown, and the form stays open.
    ''' </summary>
    Private Sub frmVendasCaixaFechar_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' carrega componentes que nao puderam ser carregados no designer

        Try
            ' adiciona lista de bandeiras num array
            Dim listaCartoes = ControleFactory(Of Cartao).GetLocal().BuscarTodos()
            ' Brands keep the order BuscarTodos returns, and a repeated brand appears twice in the
            ' combo.
            Dim listaCartoesBandeira() As String = listaCartoes.Select(Function(p) p.Bandeira).ToArray()
            cbCartaoPOS.Items.AddRange(listaCartoesBandeira)

            CriarControles(False)

            AddHandler KeyDown, AddressOf frmKeyDown

            ' --------------------------------------------------------------------------------------------- '
            ' ----------------- CONFIGURAÇÕES DO TECLADO ------------------ '
            AddHandler MeuTeclado.UpPressionado, AddressOf EventoUpTeclado
            ' Each on-screen keypad key is routed to its own handler, so the keypad acts like
            ' physical keys on the focused field.
            AddHandler MeuTeclado.DownPressionado, AddressOf EventoDownTeclado
            AddHandler MeuTeclado.BackSpacePressionado, AddressOf EventoBackSpaceTeclado
            AddHandler MeuTeclado.NumericPressionado, AddressOf EventoNumericoTeclado
            AddHandler MeuTeclado.AcceptPressionado, AddressOf EventoAcceptTeclado
            AddHandler MeuTeclado.DecimalPressionado, AddressOf EventoDecimalTeclado

            '--------------------------------------------------------------------------------------------- '

            AddHandler bgwClienteSaldo.DoWork, AddressOf bgwClienteSaldo_DoWork
            AddHandler bgwClienteSaldo.RunWorkerCompleted, AddressOf bgwClienteSaldo_RunWorkerCompleted

            ' recupera o desconto permitido para o usuário
            mDescontoPermitido = Sessao.VendedorLogado.DescontoMaximo

            ' Values are calculated before ConfigurarLayout, so the layout step runs with totals
            ' already in place.
            CalcularValores()

            ConfigurarLayout()

            ' CInt on mCodigoVendedor throws if the code is not numeric, and the Catch below
            ' reports it.
            Dim vendedor = GetControleVendedor().BuscarById(CInt(mCodigoVendedor))
            ' The seller's name is appended only when the pre-sale message does not already
            ' mention "vendedor". The name goes straight onto the end of ObsClienteAvulso with no
            ' separator.
            If Not ValidarVendedorSelecionadoPevenda(vendaConstrutor) Then
                If vendedor IsNot Nothing Then
                    ObsClienteAvulso &= String.Format("VENDEDOR:{0}", vendedor.Nome)
                End If
            End If

            ' POS editing is enabled only on tele-delivery sales, and only for payments that carry
            ' a Tag.
            For Each pgamento In mListaPagamento
                If mTeleEntrega And pgamento.Tag IsNot Nothing Then
                    HabilitarEdicaoPOS(pgamento)
                End If
            Next


            ''''''' Impressão Ficha de Consumo '''''''
            Select Case MireriaConfig.HabilitarFichaConsumo
                ' HabilitarFichaConsumo 0 hides the consumption-ticket option and 2 pre-checks it.
                ' Any other value leaves it visible and unchecked.
                Case 0
                    lblImprimirFichaConsumo.Visible = False
                    chkImprimirFichaConsumo.Visible = False
                Case 2
                    chkImprimirFichaConsumo.Checked = True
            End Select

        Catch ex As Exception
            LogException.Main(ex, "", True)
            MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' ORs an extra class-style bit into the base parameters, so every window handle created for
    ''' this form gets it.
    ''' </summary>
    Protected Overrides ReadOnly Property CreateParams As CreateParams
        Get
            Dim cp As CreateParams = MyBase.CreateParams
            cp.ClassStyle = cp.ClassStyle Or &H200
            Return cp
        End Get
    End Property

    ''' <summary>
    ''' Returns True only for a non-null pre-sale whose message contains "vendedor" in any case. For
    ''' example, "VENDEDOR 12" gives True, while an empty message or Nothing gives False. The ByRef
    ''' argument is only read.
    ''' </summary>
    Private Function ValidarVendedorSelecionadoPevenda(ByRef prevenda As Pedido) As Boolean
        If prevenda IsNot Nothing Then
            If Not String.IsNullOrEmpty(prevenda.Mensagem) Then
                If prevenda.Mensagem.ToLower().Contains("vendedor") Then
                    Return True
                End If
            End If
        End If
        Return False
    End Function

    Private Sub frmVendasCaixaFechar_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Makes the mouse pointer visible again once the form has closed.
        Cursor.Show()
    End Sub


    Private Sub frmVendasCaixaFechar_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        If e.KeyCode = Keys.F7 Then
            Dim frmDesc As New frmVendasDetalhesDescontos(mMercadorias)
            frmDesc.ShowDialog()
            frmDesc.Dispose()
        End If

        ' Opening Pix accounts needs a supervisor password first, and the supervisor's name is
        ' passed on to the Pix form.
        If (e.Alt = True And e.KeyCode = Keys.I) AndAlso MireriaConfig.Pix_Ativado Then

            Dim formSenha As New frmSenhaSupervisor(frmSenhaSupervisor.TipoVendedor.SUPERVISORES, False, "Selecione", False)

            If formSenha.ShowDialog() <> DialogResult.OK Then
                ' Copies the dialog's PreventEscape so that an Escape which dismissed the dialog
                ' does not also close this form.
                PreventEscape = formSenha.PreventEscape
                formSenha.Dispose()
                Return
            End If

            ' Supervisor is read before formSenha is disposed.
            Dim formPix As New frmPixContasBancarias(formSenha.Supervisor.Nome)
            formSenha.Dispose()
            formPix.ShowDialog()

            PreventEscape = formPix.PreventEscape
            formPix.Dispose()
        End If

        If (e.KeyCode = Keys.F9 Or (e.Control = True And e.KeyCode = Keys.F)) Then
            ' Finalizing by keyboard obeys the same enabled state as the button.
            If Not btnFinalizar.Enabled Then Exit Sub
            btnFinalizar_Click(Nothing, Nothing)
        Else

            If e.KeyCode = Keys.F8 Then
                ' F8 sets PreventEscape before the bonus routine. The same key is checked again
                ' further down for the comanda flow.
                e.SuppressKeyPress = True
                PreventEscape = True
                RotinaQueroBonus()
            End If

            If ((e.KeyCode = Keys.F1 Or (e.Control = True And e.KeyCode = Keys.G))) And
                MireriaConfig.Vendas_HabilitarDesconto Then

                ' The first F1/Ctrl+G only moves focus to the discount value box. Only a press
                ' made while a discount box has focus asks for discount credentials.
                If Me.ActiveControl IsNot txtDescValor AndAlso Me.ActiveControl IsNot txtDescPercentual Then
                    txtDescValor.Focus()
                    Exit Sub
                Else
                    ValidarCredencialDescontoUsuario()
                End If
            End If

            If (e.KeyCode = Keys.F11) And
                MireriaConfig.CupomDescontoVendaMais_Ativado Then
                e.SuppressKeyPress = True
                PreventEscape = True
                SetVendaMaisCupomDesconto()
            End If

            If e.KeyCode = Keys.F12 Then
                If MireriaConfig.NFCe_Ativado Then
                    Dim frmNFCeConfig As New frmConfig With {
                        .ConfiguracaoNFCe = True,
                        .Tag = "NFCe"
                    }
                    frmNFCeConfig.ShowDialog()
                End If
            End If

            ' Swallows one Enter after F5, so the Enter that confirms the client selection does
            ' nothing more here. The flag clears after one use.
            If e.KeyCode = Keys.Enter And SupressEnter = True Then
                e.Handled = True
                SupressEnter = False
            End If

            If e.KeyCode = Keys.F5 Then
                SupressEnter = True
                SelecionarCliente(False)
            End If

            If e.KeyCode = Keys.F10 Then
                e.SuppressKeyPress = True
                RotinaCancelePagamentos()

                Me.Select()
                Me.Focus()
            End If
            If e.Control And e.Alt And e.KeyCode = Keys.Space Then

                Dim programa As String = "calc"

                ' Ctrl+Alt+Space starts the system calculator through the shell.
                System.Diagnostics.Process.Start(programa)

            End If

            If e.Alt And e.KeyCode = Keys.C Then
                ' Alt+C turns gift mode off and resets the gift copy count to zero.
                mModoPresenteSelecionado = False
                lbModoPresente.Text = String.Format("ALT + P - Presente")
                mModoPresenteSelecionadoQuantidadeVias = 0
                AtualizarLegendas()
            End If

            If e.Alt And e.KeyCode = Keys.P Then
                mModoPresenteSelecionado = True
                ' When extra gift copies are enabled, each Alt+P adds one copy (three presses give
                ' 3). Otherwise the count is fixed at 1.
                If MireriaConfig.Vendas_QuantidadeViasPresente Then
                    mModoPresenteSelecionadoQuantidadeVias += 1
                    lbModoPresente.Text = $"ALT + P - Presente {"Ativado"}, Quantidade vias {mModoPresenteSelecionadoQuantidadeVias} "
                Else

                    lbModoPresente.Text = $"ALT + P - Presente {IIf(mModoPresenteSelecionado, "Ativado", String.Empty)} "
                    mModoPresenteSelecionadoQuantidadeVias = 1
                End If

                AtualizarLegendas()
            End If

            If (e.Alt = True And e.KeyCode = Keys.T) Then
                ValidarTaxaDeServico(True)
            End If

            If e.KeyCode = Keys.Escape Then

                ' A Nothing sender ends Escape handling without closing the form.
                If sender Is Nothing Then
                    Exit Sub
                End If

                ' PreventEscape absorbs exactly one Escape and then resets itself.
                If PreventEscape Then
                    PreventEscape = False
                    Exit Sub
                End If

                btnVoltar_Click(sender, e)
                Me.Close()
            End If

            If e.KeyCode = Keys.F6 Then
                AtualizarCadastros()
            End If
            If e.KeyCode = Keys.F8 Then
                ' F8 on a table order with comanda search opens the comanda detail. On OK, the
                ' first cell of each row is collected as a table number to reopen.
                If MireriaConfig.Vendas_PesquisarPorComanda AndAlso mPedidoDeMesa Then
                    Dim frm As frmBar = System.Windows.Forms.Application.OpenForms.Item("frmBar")

                    Dim listaMesasReabrir As New List(Of String)
                    Dim frmDetalheComanda As New frmDetalheComanda(GetControleMesa().BuscarTodos(), mNumeroMesaVendaDireta)

                    frmDetalheComanda.ShowDialog()
                    If frmDetalheComanda.DialogResult = DialogResult.OK Then
                        For Each row As DataGridViewRow In frmDetalheComanda.dgItens.Rows
                            listaMesasReabrir.Add(row.Cells(0).Value)
                        Next

                        If listaMesasReabrir.Count > 0 Then
                            ' The list is stored even when no bar form is open. The bar form is
                            ' looked up by name and is used only if it exists.
                            MesasAdicionadasParaPagamento = listaMesasReabrir
                            If Not IsNothing(frm) Then
                                ' Late-bound: frmBar.Reabrir comes with the table panel (frmBar.vb, not in the build yet).
                                CType(frm, Object).Reabrir(listaMesasReabrir, Keys.F8, mTaxaPercentual)
                                frm.Show()
                            End If
                        End If
                    Else
                        ' Dismissing the comanda dialog without OK keeps this form shown.
                        Me.Show()
                    End If
                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' Creates the table controller on first use and caches it in mControleMesa. It connects with
    ''' the BAR database type as a PDV local.
    ''' </summary>
    Private Function GetControleMesa() As DataManager.Controle.ControleMesa
        If mControleMesa Is Nothing Then
            mControleMesa = New DataManager.Controle.ControleMesa(StringConexaoFactory.GetStringConexao(MireriaConfig.BAR_TipoBanco, Enuns.TipoLocal.PDV))
            mControleMesa.Servidor = MireriaConfig.BAR_TipoBanco
            mControleMesa.Local = Enuns.TipoLocal.PDV
        End If
        Return mControleMesa
    End Function

#End Region

#Region "DescontoTextBox"
    Private Sub txtDescPercentual_TextChanged(sender As Object, e As EventArgs) Handles txtDescPercentual.TextChanged
        ' Marks the percentage as edited. txtDescPercentual_Leave reads this flag to decide
        ' whether to recompute the discount value.
        mPercentualDescontoAlterado = True
    End Sub

    ''' <summary>
    ''' Sets the same flag, but has no Handles clause, so it runs only for controls it is attached
    ''' to at run time.
    ''' </summary>
    Private Sub textChanged(sender As Object, e As EventArgs)
        mPercentualDescontoAlterado = True
    End Sub
#End Region

#Region "txtFormasVenda"

    Private Sub txtTextChanged(sender As Object, e As EventArgs)
        If DirectCast(sender, TextBox).Name = "_txtPOS" Then
            If IsNumeric(DirectCast(sender, TextBox).Text) Then
                If CDbl(DirectCast(sender, TextBox).Text) > 0 Then
                End If
            End If
        End If
    End Sub

    Private Sub txtKeyDown(sender As Object, e As KeyEventArgs)
        If DirectCast(sender, TextBox).Name = "_txtPOS" Then
            Dim textBoxPOS As TextBox = Me.Controls.Find("_txtPOS", True).FirstOrDefault()

            Dim valor As String = textBoxPOS.Text
            If IsNumeric(valor) Then
                If CDbl(DirectCast(sender, TextBox).Text) > 0 Then
                End If
            End If

        End If
    End Sub

    Private Sub txtKeyPress(sender As Object, e As KeyPressEventArgs)
        ' Keys rejected by NumerosComPontuacao are marked handled, so they never reach the text
        ' box.
        e.Handled = DigitacaoNumerica.NumerosComPontuacao(e, DirectCast(sender, TextBox).Text)
        If e.KeyChar = ChrW(Keys.Enter) Then
        End If
    End Sub

    Private Sub txtDescValor_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDescValor.KeyPress
        e.Handled = DigitacaoNumerica.NumerosComPontuacao(e, txtDescValor.Text)
    End Sub

    Private Sub txtDescPercentual_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDescPercentual.KeyPress
        e.Handled = DigitacaoNumerica.NumerosComPontuacao(e, txtDescPercentual.Text)
    End Sub

    Private Sub txtParcelasCartaoPOS_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtParcelasCartao.KeyPress
        ' Installment count accepts digits only.
        e.Handled = DigitacaoNumerica.Numeros(e, "")
    End Sub

    ' Adicionar o controle, com o seu respectivo labelText
    Private Sub lbClick(sender As Object, e As EventArgs)
        ' Clicking a tagged label writes the whole remaining balance into every tagged payment box
        ' whose name contains the label text, compared case-insensitively. The POS box is matched
        ' through NOME_LABEL_POS instead of its control name.
        If TypeOf sender Is Label Then
            If DirectCast(sender, Label).Tag IsNot Nothing Then

                For Each txt In pnlPagamento.Controls.OfType(Of TextBox)

                    If txt.Tag IsNot Nothing Then
                        Dim nomeCampo = txt.Name.ToString
                        If txt.Name.ToString = "_txtPOS" Then nomeCampo = NOME_LABEL_POS
                        If InStr(nomeCampo, DirectCast(sender, Label).Text, CompareMethod.Text) > 0 Then
                            ' The Decimal is converted to text with the current culture's
                            ' formatting.
                            txt.Text = CDec(mValorTotal - ValorPagoVenda)
                        End If
                    End If

                Next

            End If
        End If
    End Sub

    ''' <summary>
    ''' Ctrl+B/C/D/E moves the balance into the payment form with Id "01", "03", "02" or "99". Plus
    ''' or Add jumps to the next field listed in atalhos.
    ''' </summary>
    Private Sub ProcessarTeclado(sender As Object, e As KeyEventArgs)

        If e.Control Then

            Dim crlControll = {Keys.B, Keys.C, Keys.D, Keys.E}

            ' Any other Ctrl combination ends the method, so Ctrl together with Plus never reaches
            ' the jump handling below.
            If Not crlControll.Contains(e.KeyCode) Then
                Exit Sub
            End If
            If TypeOf sender Is TextBox AndAlso DirectCast(sender, TextBox).Tag IsNot Nothing Then

                Dim idFormaPagamento As String = ""

                Select Case e.KeyCode
                    Case Keys.B
                        idFormaPagamento = "01"
                    Case Keys.C
                        idFormaPagamento = "03"
                    Case Keys.D
                        idFormaPagamento = "02"
                    Case Keys.E
                        idFormaPagamento = "99"
                End Select

                ' Takes the first tagged box whose FormaPagamento Id matches. A Tag of another
                ' type makes CType throw.
                Dim txtSender = pnlPagamento.Controls.OfType(Of TextBox).ToList.Where(Function(txt) txt.Tag IsNot Nothing AndAlso CType(txt.Tag, FormaPagamento).Id = idFormaPagamento).FirstOrDefault


                If txtSender IsNot Nothing Then
                    txtSender.Text = CDec(mValorTotal - ValorPagoVenda)
                    ProcessarForma(txtSender, e, 0)

                    ' The balance is moved to the target form first, then this field, when it is not
                    ' the target, is zeroed, so the amount is not counted twice.
                    If txtSender IsNot sender Then DirectCast(sender, TextBox).Text = "0,00"
                End If
            End If

        End If

        If e.KeyCode = Keys.Oemplus OrElse e.KeyCode = Keys.Add Then

            ' Looks atalhos up by the sender's Tag as an integer. A missing key gives a default
            ' pair whose Value is Nothing, and then nothing happens.
            Dim nextControl = atalhos.Where(Function(kv) kv.Key = CInt(sender.Tag)).FirstOrDefault.Value

            If nextControl IsNot Nothing Then
                ' Clears the current field and puts the remaining balance in the next one, so the
                ' amount is entered only once.
                DirectCast(sender, TextBox).Text = String.Empty
                DirectCast(nextControl, TextBox).Text = mValorTotal - ValorPagoVenda
                nextControl.Focus()
            End If
        End If

    End Sub

    Private Sub txtKeyUp(sender As Object, e As KeyEventArgs) Handles txtParcelasCartao.KeyUp, cbCartaoPOS.KeyUp
        ' Shortcuts run before Enter and arrow handling, so a Ctrl shortcut has already moved the
        ' amount by the time ProcessarKeyUp runs.
        ProcessarTeclado(sender, e)
        ProcessarKeyUp(sender, e)
    End Sub

    Private Sub ProcessarKeyUp(sender As Object, e As KeyEventArgs)
        ' Enter is ignored while pararTabulacao is set. Any other key, or the blocked Enter
        ' itself, clears the flag in the Else branch.
        If e.KeyCode = Keys.Enter And Not pararTabulacao Then

            ' Runs first, so a single-installment card fills its installment count before the
            ' amount is processed.
            VerificarCartaoComUmaParcela(sender, e)

            Dim proximoCampoPagamento As Boolean = False

            If TypeOf sender Is TextBox AndAlso DirectCast(sender, TextBox).Tag IsNot Nothing Then

                FormatarValorNumerico(sender)
                Dim valor As String = DirectCast(sender, TextBox).Text
                ' A blank field counts as zero. Text is parsed with the current culture, so
                ' "10,50" is read as 10.50 on a comma-decimal system.
                Dim valorD As Decimal = Convert.ToDecimal(IIf(String.IsNullOrEmpty(valor), 0, valor))

                If valorD <> 0 Then
                    ' A non-zero amount in a POS form that is not TEF still moves focus on, just
                    ' like a zero amount. Any other non-zero amount keeps focus and selects the
                    ' text for correction.
                    If DirectCast(sender, TextBox).Tag IsNot Nothing AndAlso DirectCast(DirectCast(sender, TextBox).Tag, FormaPagamento).PDV_POS = True And DirectCast(DirectCast(sender, TextBox).Tag, FormaPagamento).PDV_TEF = False Then
                        proximoCampoPagamento = False
                    Else
                        proximoCampoPagamento = True
                    End If
                End If

                ProcessarForma(sender, e, 0)


            End If

            If Not proximoCampoPagamento Then


                ' Focus goes to the grid first. The next control after the sender in pnlPagamento
                ' then takes it; with wrap off, focus stays on the grid when the sender is the
                ' last control.
                dgvPagamento.Focus()

                pnlPagamento.SelectNextControl(sender, True, False, False, False)


                TratarUltimaFormaPagamentoSelecionada(sender)

            Else
                If TypeOf sender Is TextBox Then
                    DirectCast(sender, TextBox).SelectAll()
                End If
            End If
        Else
            pararTabulacao = False
        End If


        If e.KeyCode = Keys.Up Then
            ' Up is left to the POS combo so it can change the selected brand. Everywhere else, Up
            ' moves back one field.
            If TypeOf sender Is ComboBox Then
                If DirectCast(sender, ComboBox).Name = COMBO_POS Then
                    Exit Sub
                End If
            End If

            pnlPagamento.SelectNextControl(sender, False, False, False, False)
        End If

        If e.KeyCode = Keys.Subtract Or e.KeyCode = Keys.OemMinus Then
            If TypeOf sender Is TextBox AndAlso DirectCast(sender, TextBox).Tag IsNot Nothing Then
                Dim value = mValorTotal - ValorPagoVenda
                ' Minus fills the field with the balance only while something is still owed.
                If CDec(value) > 0 Then
                    DirectCast(sender, TextBox).Text = value
                    ProcessarForma(sender, e, 0)
                End If
            End If
        End If

        ' Divide splits the remaining balance into installments on forms that generate
        ' receivables. The number typed in the field is the installment count.
        If e.KeyCode = Keys.Divide Or e.KeyValue = 193 Then
            If TypeOf sender Is TextBox AndAlso DirectCast(sender, TextBox).Tag IsNot Nothing Then
                If DirectCast(DirectCast(sender, TextBox).Tag, FormaPagamento).PDV_GerarReceber Then
                    If Not String.IsNullOrEmpty(DirectCast(sender, TextBox).Text) Then
                        Dim value = mValorTotal - ValorPagoVenda
                        If CDec(value) > 0 Then
                            Dim valueSTR As String = DirectCast(sender, TextBox).Text
                            If IsNumeric(valueSTR) Then

                                Dim IsNUmera As Boolean
                                ' The parsed number is copied back into the Boolean, so a count of
                                ' 0 or a non-integer leaves it False and nothing is split.
                                Integer.TryParse(valueSTR, IsNUmera)
                                If IsNUmera Then

                                    Dim QtdeParcelas As Integer
                                    QtdeParcelas = Integer.Parse(valueSTR)
                                    ' Splitting happens only when the form's limit is within
                                    ' LIMITE_PARCELADOR and the count is within that limit. An
                                    ' excessive count shows a tooltip for 9 seconds instead.
                                    If DirectCast(DirectCast(sender, TextBox).Tag, FormaPagamento).ParcelasLimite <= LIMITE_PARCELADOR Then
                                        If QtdeParcelas <= DirectCast(DirectCast(sender, TextBox).Tag, FormaPagamento).ParcelasLimite Then
                                            For i = 1 To QtdeParcelas
                                                ' Each installment is the balance divided by the
                                                ' count, truncated to cents. For 100,00 in 3 parts
                                                ' that is 33,33, leaving Resto = 0,01, which is
                                                ' added to the first installment only (33,34, 33,33,
                                                ' 33,33).
                                                Dim ValorTotal As Decimal = Math.Truncate((value / QtdeParcelas * 100)) / 100


                                                Dim Resto As Decimal = (mValorTotal - (ValorTotal * QtdeParcelas)) - ValorPagoVenda

                                                If Resto > 0 AndAlso i = 1 Then
                                                    ValorTotal = ValorTotal + Resto
                                                End If

                                                DirectCast(sender, TextBox).Text = ValorTotal
                                                ' Stores 30 times the installment index (30, 60,
                                                ' 90…) on the sender, next to the index given to
                                                ' ProcessarForma.
                                                DirectCast(sender, TextBox).AccessibleDescription = 30 * i


                                                ' The same box is reused: its text is overwritten
                                                ' and processed once per installment.
                                                ProcessarForma(sender, e, i)
                                            Next
                                        Else
                                            Cursor.Position = New Point(Me.Left, Me.Top)

                                            ToolTipDesconto.Show($"Você só pode parcelar em {DirectCast(DirectCast(sender, TextBox).Tag, FormaPagamento).ParcelasLimite}x", DirectCast(sender, TextBox), 9000)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub VerificarCartaoComUmaParcela(ByVal sender As Object, ByVal e As KeyEventArgs)

        ' Late-bound name check, so the sender may be either a TextBox or a ComboBox.
        If sender.name = COMBO_POS Then

            Dim cartao As Cartao = ControleFactory(Of Cartao).GetLocal().BuscarByField("Bandeira", DirectCast(sender, ComboBox).SelectedItem).FirstOrDefault
            If cartao IsNot Nothing Then
                ' A brand limited to one installment has its count filled in as 1 and processed at
                ' once, so the user need not type it.
                If cartao.MaximoParcelas = 1 Then
                    Me.txtParcelasCartao.Text = 1
                    ProcessarForma(txtParcelasCartao, e, 1)
                End If
            End If
        End If

    End Sub

    Private Sub TratarUltimaFormaPagamentoSelecionada(ByVal sender As Object)
        Try
            ' Moves to Finalizar when the sender is the second-last control in pnlPagamento or the
            ' remaining balance shows "0,00". Any exception here leaves focus where it is.
            If (pnlPagamento.Controls.Item(pnlPagamento.Controls.Count - 2).Name = sender.Name Or lbValorRestanteValor.Text = "0,00") Then
                btnFinalizar.Select()
            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub txtDescValor_KeyUp(sender As Object, e As KeyEventArgs) Handles txtDescValor.KeyUp

        ' Enter recalculates the totals and then moves to the percentage box.
        If e.KeyCode = Keys.Enter And Not pararTabulacao Then
            CalcularValores()
            txtDescPercentual.Focus()
        End If

        ' While mAguardarFecharDesconto is set, one KeyUp keeps pararTabulacao as it is and clears
        ' the wait flag instead.
        If Not mAguardarFecharDesconto Then
            pararTabulacao = False
        Else
            mAguardarFecharDesconto = False
        End If
        If e.KeyCode = Keys.F1 Then
            ' F1 is forwarded to the form dispatcher with this box as the sender, unless
            ' naoAbrirSenhaDesconto blocks the credential prompt.
            If naoAbrirSenhaDesconto Then Exit Sub
            frmVendasCaixaFechar_KeyUp(sender, New KeyEventArgs(Keys.F1))
        End If

    End Sub

    Private Sub txtDescPercentual_KeyUp(sender As Object, e As KeyEventArgs) Handles txtDescPercentual.KeyUp
        If e.KeyCode = Keys.Enter And Not pararTabulacao Then
            ' Enter moves to the next control in pnlPagamento's tab order.
            pnlPagamento.SelectNextControl(sender, True, False, False, False)
        End If

        If Not mAguardarFecharDesconto Then
            pararTabulacao = False
        Else
            mAguardarFecharDesconto = False
        End If

        If e.KeyCode = Keys.F1 Then
            If naoAbrirSenhaDesconto Then Exit Sub
            frmVendasCaixaFechar_KeyUp(sender, New KeyEventArgs(Keys.F1))
        End If

    End Sub

    Private Sub btnFinalizar_KeyUp(sender As Object, e As KeyEventArgs) Handles btnFinalizar.KeyUp
        If e.KeyCode = Keys.Up Then
            ' Up on Finalizar sets pararTabulacao, so the next Enter on the field focus returns to
            ' does not jump straight forward again.
            pararTabulacao = True
        End If
    End Sub

#End Region

#Region "FormLeave"


    Private Sub frmKeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Marks the key handled when DigitacaoTeclas.AltF4 returns True.
        e.Handled = DigitacaoTeclas.AltF4(e, "")
    End Sub

#End Region

    Private Sub txtLeave(sender As Object, e As EventArgs)
        ' Leaving a payment box formats its value before processing. Installment boxes are
        ' processed without formatting.
        FormatarValorNumerico(sender)
        ProcessarForma(sender, e, 0)
    End Sub

    Private Sub txtLeaveParcela(sender As Object, e As EventArgs)
        ProcessarForma(sender, e, 0)
    End Sub
    Private Sub txtDescPercentual_Leave(sender As Object, e As EventArgs) Handles txtDescPercentual.Leave
        'handle event Sender.Leave

        If DescPercentual_CancelEvent Then
            DescPercentual_CancelEvent = False
            Exit Sub
        End If

        'Recalcula o desconto valor calculando de acordo com o percentual
        If mPercentualDescontoAlterado Then
            ' Recomputes the discount value from the percentage. If the limit check fails, focus
            ' returns to the box, and the edited flag is cleared before totals are recalculated.
            CalcularDescontoValor()
            FormatarValorNumerico(txtDescPercentual)
            If Not ChecarLimiteDesconto() Then
                txtDescPercentual.Focus()
            End If
            mPercentualDescontoAlterado = False
            CalcularValores()
        End If

    End Sub
End Class
