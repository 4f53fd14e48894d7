' Builds the payment-entry rows of the checkout-closing form and handles card payments taken on a
' POS terminal or through TEF. CriarControles copies a template textbox, label and shortcut label
' for each payment method that may be shown, stacks them through empilhamentoX, and calls itself
' once in recursive mode to add a POS row with card and installment fields. Grid rows bound to a
' Pagamento open either an MFE dialog or a plain POS authorization dialog, and the grid is
' refreshed on OK. VerificarTransacoesTEF checks card totals against ValorCartao, and
' ExecutarRotinaTEF runs the TEF API or a dialog per pending payment. With Option Compare Text,
' every = between strings ignores case, so "outros" matches "OUTROS".
Option Compare Text

Imports Mireria
Imports Controle = Mireria.Configuracao
Imports CalraRio.Mireria.Utils.Inicializar.MemoryCache
Imports CalraRio.Mireria.Util.CustomExtensions
Imports SAT.Api.Controller

Partial Public Class frmVendasCaixaFechamento
    Inherits System.Windows.Forms.Form

#Region "GerarPagemento"

    ''' <summary>
    ''' Finds the grid row bound to this exact instance, since Is compares references. It enables
    ''' that row's POS button only for a payment that is POS but not TEF. It never disables the
    ''' button, and it does nothing when no row matches.
    ''' </summary>
    Private Sub HabilitarEdicaoPOS(ByVal mPagamento As DataManager.Modelo.Pagamento)

        Dim mLinha = (From mLinha1 As DataGridViewRow In dgvPagamento.Rows
                      Where mLinha1.DataBoundItem Is mPagamento).FirstOrDefault

        If (Not mLinha Is Nothing) Then
            Dim mBotaoPOS = CType(mLinha.Cells("btnPos"), CalraRio.Mireria.DataGridViewDisableButtonCell)
            If (mPagamento.Tag.PDV_POS = True And mPagamento.Tag.PDV_TEF = False) Then
                mBotaoPOS.Enabled = True
            End If
        End If

    End Sub

    Private Sub EditarTransacaoPOS(ByVal mLinha As DataGridViewRow)

        Dim mPagamento = CType(mLinha.DataBoundItem, DataManager.Modelo.Pagamento)

        ' Or does not short-circuit, so all configuration reads run. The MFE path needs SAT or
        ' NFC-e MFE active, a non-empty company UF, and either an MFE manufacturer or NFC-e MFE
        ' itself. Any other case falls through to the plain POS dialog.
        If (Controle.MireriaConfig.SAT_Ativado Or Controle.MireriaConfig.NFCe_MFE_CE_Ativada) Then
            If (Not String.IsNullOrEmpty(CalraRio.Mireria.Util.Sessao.EmpresaLogada.UF)) Then
                If (System.Enum.GetName(GetType(Enum_SAT_Fabricantes), Controle.MireriaConfig.SAT_Fabricante) = "MFE_GERAL" _
                    Or
                    System.Enum.GetName(GetType(Enum_SAT_Fabricantes), Controle.MireriaConfig.SAT_Fabricante) = "MFE_GERAL_DIRETO" _
                    Or Controle.MireriaConfig.NFCe_MFE_CE_Ativada) Then
                    Me.PreventEscape = True
                    EditarMFESolicitacaoPagamento(mPagamento)
                    Exit Sub
                End If
            End If
        End If
        EditarPOS(mPagamento)

    End Sub
    ''' <summary>
    ''' Without an acquirer authorization code, the request dialog opens. Once a code exists, the
    ''' data dialog opens instead. The grid is refreshed only when the dialog returns OK.
    ''' </summary>
    Private Sub EditarMFESolicitacaoPagamento(ByRef mPagamento As DataManager.Modelo.Pagamento)
        If String.IsNullOrEmpty(mPagamento.MFeCodigoAutorizacaoAdquirente) Then
            Dim frm = New frmVendasCaixaFechamentoMFePOS(mPagamento)
            If frm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then AtualizarGrid()
        Else
            Dim frm = New frmVendasCaixaFechamentoMFePOSDados(mPagamento)
            If frm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then AtualizarGrid()
        End If


    End Sub

    ''' <summary>
    ''' The current document number seeds the dialog. On OK, the authorization number it returns
    ''' replaces it and the grid is redrawn, so a cancelled dialog leaves the payment unchanged.
    ''' </summary>
    Private Sub EditarPOS(ByRef mPagamento As DataManager.Modelo.Pagamento)
        Me.PreventEscape = True
        Dim frmPos = New frmVendasCaixaFechamentoPOS(mPagamento.NumeroDocumento)
        If (frmPos.ShowDialog(Me) = Windows.Forms.DialogResult.OK) Then
            mPagamento.NumeroDocumento = frmPos.NumeroAturizacao
            AtualizarGrid()
        End If
    End Sub

    Private Sub CriarControles(modoRecursivo As Boolean)
        Dim mListaPagamentos As List(Of DataManager.Modelo.FormaPagamento)
        mListaPagamentos = MemoryCacheManager(Of DataManager.Modelo.FormaPagamento).GetItem()

        ' The gift card method's visibility follows the module setting, and it is filtered by the
        ' PDV_Exibir test just below.
        Dim CartaoPresente As IEnumerable(Of DataManager.Modelo.FormaPagamento) = (From f As DataManager.Modelo.FormaPagamento In mListaPagamentos
                      Where Not String.IsNullOrEmpty(f.Descricao) AndAlso f.Descricao = NOME_FORMA_CARTAO_PRESENTE)
        If CartaoPresente.Any Then
            CartaoPresente.FirstOrDefault.PDV_Exibir = Controle.MireriaConfig.Modulos_CartaoPresente
        End If

        listaPagamentosDisponiveis = (From d In mListaPagamentos Where d.PDV_Exibir Order By d.Ordem).ToList


        ' With duplicates disabled, methods that generate receivables are dropped before any row
        ' is built.
        If Controle.MireriaConfig.Vendas_HabilitarDuplicata = False Then
            listaPagamentosDisponiveis = (From x In listaPagamentosDisponiveis Where x.PDV_GerarReceber = False).ToList
        End If

        ' Only the first TEF method receives the POS flag from configuration. That flag later
        ' triggers the recursive call that adds the POS row.
        If (From x In listaPagamentosDisponiveis Where x.PDV_TEF).ToList.Count > 0 Then
            listaPagamentosDisponiveis.Where(Function(x) x.PDV_TEF).FirstOrDefault.PDV_POS = Controle.MireriaConfig.TEF_HABILITAR_POS2
        End If
        ' Digital-wallet methods stay only when both TEF Pix and interactive TEF are enabled.
        If Controle.MireriaConfig.TEF_HabilitarPix = False Or Controle.MireriaConfig.TEF_Interativo_Ativado = False Then
            listaPagamentosDisponiveis = (From p In listaPagamentosDisponiveis Where Not p.PDV_CarteiraDigital).ToList()
        End If

        ' empilhamentoX holds the Top of the next row. It starts from the template only while it
        ' is zero, so the recursive call keeps stacking below rows already placed.
        If (empilhamentoX = 0) Then empilhamentoX = txtValorPagamento.Top
        Dim integracaoAtiva As Boolean
        Dim desabilitarTEF As Boolean
        For Each mPagamento In listaPagamentosDisponiveis
            ' The loop works on the object returned by Clone, so PDV_TEF = False in recursive mode
            ' is set on the instance stored in the control's Tag.
            mPagamento = mPagamento.Clone()
            If mPagamento.Descricao = "OUTROS" Then
                Continue For
            ElseIf mPagamento.Descricao = "ONLINE" AndAlso Not Controle.MireriaConfig.IFOOD_Ativado Then
                Continue For
            ElseIf mPagamento.Descricao = NOME_FORMA_PIX AndAlso Not Controle.MireriaConfig.Pix_ExibirTelaPagamento Then
                Continue For
            ElseIf mPagamento.Descricao = NOME_FORMA_TROCA Then
                Continue For
            Else
                If integracaoAtiva Then Continue For
                ' Recursive mode builds rows only for POS-enabled methods.
                If modoRecursivo And Not mPagamento.PDV_POS Then Continue For

                ' Equals is an ordinal comparison and is not affected by Option Compare Text. A
                ' Nothing description becomes False through If(..., False), and the recursive POS
                ' row is never treated as TEF.
                Dim mEhTEF As Boolean = Not modoRecursivo AndAlso If(mPagamento.PDV_DescricaoPagamento?.Equals("TEF"), False)
                If Not mEhTEF OrElse Controle.MireriaConfig.TEF_HABILITAR Then
                    Dim mControl As TextBox = ControlClone.Clone(Of TextBox)(txtValorPagamento)
                    mControl.Enabled = Not desabilitarTEF
                    If mPagamento.Descricao = NOME_FORMA_TROCA Then mControl.Text = mValorTroca.ToString("F")
                    ' The counter grows by the copy's TabIndex. With a TabIndex of 3 and a counter
                    ' at 0, successive fields get 3, 6 and 9.
                    controleTabulacao += mControl.TabIndex
                    mControl.TabIndex = controleTabulacao

                    mControl.Top = empilhamentoX
                    If (modoRecursivo) Then
                        mControl.Name = "_txtPOS"
                        mPagamento.PDV_TEF = False
                    Else
                        mControl.Name = "_txt" & mPagamento.PDV_DescricaoPagamento
                    End If
                    mControl.Tag = mPagamento
                    mControl.Visible = True
                    AddHandler mControl.Leave, AddressOf txtLeave
                    AddHandler mControl.KeyUp, AddressOf txtKeyUp
                    AddHandler mControl.Enter, AddressOf txtEnter
                    AddHandler mControl.KeyPress, AddressOf txtKeyPress
                    AddHandler mControl.TextChanged, AddressOf txtTextChanged

                    ' With a locked pre-sale on a non-APP server, any existing payment disables
                    ' the field. On an APP server the field is disabled only while the total is at
                    ' least the sum paid, so a total of 100 with 60 paid disables it and 120 paid
                    ' leaves it enabled. A Nothing vendaConstrutor makes the comparison Nothing,
                    ' which If treats as false.
                    If preVendaBloquearPagamento Then
                        If Controle.MireriaConfig.ServidorTipo <> Controle.Enuns.TipoServidor.APP Then
                            If vendaConstrutor?.Pagamentos.Count > 0 Then
                                mControl.Enabled = False
                            End If
                        End If
                        If Controle.MireriaConfig.ServidorTipo = Controle.Enuns.TipoServidor.APP Then
                            If vendaConstrutor?.Pagamentos.Count > 0 Then
                                Dim totalPago As Decimal = vendaConstrutor.Pagamentos.Sum(Function(p) p.ValorPago)
                                If vendaConstrutor.ValorTotal >= totalPago Then
                                    mControl.Enabled = False
                                End If
                            End If
                        End If
                    End If

                    pnlPagamento.Controls.Add(mControl)
                    ' Removing and re-adding the card controls moves them to the end of the
                    ' panel's control collection, after the POS field just added.
                    If modoRecursivo Then TratarFormaTEFOFF()

                    ' The first row created receives focus at the end of the method.
                    If mPrimeiroControle Is Nothing Then mPrimeiroControle = mControl
                    Dim mLabel = ControlClone.Clone(Of Label)(lbValorPagamento)
                    mLabel.Top = empilhamentoX
                    If modoRecursivo Then
                        mLabel.Text = NOME_LABEL_POS
                    Else
                        ' IIf evaluates both branches. The label falls back to Descricao when
                        ' PDV_DescricaoPagamento is empty.
                        mLabel.Text = IIf(String.IsNullOrEmpty(mPagamento.PDV_DescricaoPagamento), mPagamento.Descricao, mPagamento.PDV_DescricaoPagamento)
                    End If
                    mLabel.Visible = True
                    mLabel.Tag = mPagamento
                    AddHandler mLabel.Click, AddressOf lbClick
                    pnlPagamento.Controls.Add(mLabel)

                    If mPagamento.atalho_numero > 0 Then
                        Dim lblAtalhoCopy = ControlClone.Clone(Of Label)(lblAtalho)
                        lblAtalhoCopy.Top = empilhamentoX
                        If modoRecursivo Then
                            ' The POS shortcut is the TEF method's shortcut with a 0 appended, so
                            ' shortcut 2 becomes 20 and shows as [20+].
                            Dim id As Integer = (From x In listaPagamentosDisponiveis Where x.PDV_TEF).FirstOrDefault.atalho_numero & "0"
                            lblAtalhoCopy.Text = $"[{id}+]"
                            atalhos.Add(id, mControl)
                        Else
                            lblAtalhoCopy.Text = $"[{mPagamento.atalho_numero}+]"
                            atalhos.Add(mPagamento.atalho_numero, mControl)
                        End If
                        pnlPagamento.Controls.Add(lblAtalhoCopy)
                    End If
                    ' The card selector and installments sit one row below the POS field, so
                    ' empilhamentoX advances twice here. With a height of 20, the next row moves
                    ' down by 44.
                    If modoRecursivo Then
                        cbCartaoPOS.Top = mControl.Top + mControl.Height + 2
                        cbCartaoPOS.Visible = True
                        cbCartaoPOS.TabIndex = mControl.TabIndex + 1
                        lbCbCartaoPOS.Visible = True
                        lbCbCartaoPOS.Top = cbCartaoPOS.Top
                        empilhamentoX += txtValorPagamento.Height + 2

                        txtParcelasCartao.Top = cbCartaoPOS.Top
                        txtParcelasCartao.Visible = True
                        txtParcelasCartao.TabIndex = mControl.TabIndex + 1
                        AddHandler txtParcelasCartao.Leave, AddressOf txtLeaveParcela
                    End If
                    empilhamentoX += txtValorPagamento.Height + 2
                End If
            End If

            ' Right after a POS-enabled method's own row, the recursive call inserts the POS row
            ' directly beneath it.
            If mPagamento.PDV_POS And Not modoRecursivo Then
                CriarControles(True)
            End If

        Next
        ' A locked pre-sale also freezes card selection and installments, whatever state the rows
        ' above were given.
        If preVendaBloquearPagamento Then
            cbCartaoPOS.Enabled = False
            txtParcelasCartao.Enabled = False
        End If
        mPrimeiroControle.Select()
    End Sub
    ''' <summary>
    ''' Moves the three card controls to the end of the panel's control collection without changing
    ''' their positions.
    ''' </summary>
    Private Sub TratarFormaTEFOFF()
        pnlPagamento.Controls.Remove(lbCbCartaoPOS)
        pnlPagamento.Controls.Remove(cbCartaoPOS)
        pnlPagamento.Controls.Remove(txtParcelasCartao)

        pnlPagamento.Controls.Add(lbCbCartaoPOS)
        pnlPagamento.Controls.Add(cbCartaoPOS)
        pnlPagamento.Controls.Add(txtParcelasCartao)
    End Sub
    ''' <summary>
    ''' Returns False at once if any TEF payment has neither a transaction nor a document number.
    ''' Otherwise it returns True only when ValorCartao exactly equals the TEF and POS sums. For
    ''' example, 150 matches a TEF transaction of 100 plus a POS payment of 50.
    ''' </summary>
    Private Function VerificarTransacoesTEF() As Boolean

        Dim mTransacoes = From p In mListaPagamento
                           Where IsTransacaoTEF(p)

        If mTransacoes.Any Then
            Dim mTransacoesSemID = From t In mTransacoes
                           Where t.Transacao Is Nothing AndAlso String.IsNullOrEmpty(t.NumeroDocumento)
            If mTransacoesSemID.Any Then Return False

        End If

        'TEF
        Dim valorTEF As Decimal = 0D

        ' A non-Pix payment with a document number and card name counts by ValorPago. A TEF
        ' payment with a transaction counts by the transaction's Valor. String.Contains is
        ' case-sensitive, unlike the = comparisons here.
        For Each item In (From p In mListaPagamento
                          Where (IsTransacaoTEF(p) And Not p.Transacao Is Nothing) _
                                OrElse (Not String.IsNullOrEmpty(p.NumeroDocumento) And
                                    Not String.IsNullOrEmpty(p.NomeCartao) And Not p.Descricao.Contains(NOME_FORMA_PIX))).ToList
            If Not String.IsNullOrEmpty(item.NumeroDocumento) And Not String.IsNullOrEmpty(item.NomeCartao) And Not item.Descricao.Contains(NOME_FORMA_PIX) Then
                valorTEF += item.ValorPago
            Else
                valorTEF += item.Transacao.Valor
            End If
        Next
        'POS
        Dim valorPOS As Decimal = 0D

        ' POS payments count only while they still have no document number but already carry a
        ' card name.
        For Each item In (From p In mListaPagamento
                          Where IsTransacaoPOS(p) And
                          String.IsNullOrEmpty(p.NumeroDocumento) And Not String.IsNullOrEmpty(p.NomeCartao)).ToList

            valorPOS += item.ValorPago
        Next

        If (ValorCartao = valorTEF + valorPOS) Then
            Return True
        Else
            Return False
        End If

    End Function
    ''' <summary>
    ''' Interactive TEF takes priority. Otherwise the TEF API module chooses between the API and the
    ''' dialog loop.
    ''' </summary>
    Private Sub ExecutarRotinaTEF(ByRef vendaTemp As DataManager.Modelo.Pedido)

        If Controle.MireriaConfig.TEF_Interativo_Ativado Then
            TEFApiExecutar(vendaTemp)
            Exit Sub
        End If

        If Controle.MireriaConfig.Modulos_TEFApi Then
            TEFApiExecutar(vendaTemp)
        Else
            'FPS 1178
            ExecutarTEFClientMultiplosCartoes(vendaTemp)
        End If

    End Sub

    ''' <summary>
    ''' Opens one card dialog per pending TEF payment, fixing its value and hiding the running
    ''' totals. NaoCancelarTransacao is set on every dialog.
    ''' </summary>
    Private Sub ExecutarTEFClientMultiplosCartoes(ByRef mVenda As DataManager.Modelo.Pedido)

        For Each mPagamento In (From p In mListaPagamento
                                Where IsTransacaoTEFPedente(p))
            ' A dialog shown modally is the caller's to dispose (left to the finalizer, Mono's Dispose reaches its owner from that thread).
            Using mForm As New frmVendasFecharCartoes(mPagamento.ValorPago, mPagamento.NomeCartao)
            mForm.txtValor.Enabled = False
            mForm.txtValorPago.Visible = False
            mForm.txtValorFalta.Visible = False
            mForm.txtValorTotal.Visible = False
            mForm.lbAprovados.Visible = False
            mForm.lbAprovado.Visible = False
            mForm.lbRestante.Visible = False
            mForm.lbTotal.Visible = False
            mForm.NaoCancelarTransacao = True

            Dim mResultado = mForm.ShowDialog(Me)
            ' On OK, the first approved transaction is stored in the payment along with its card,
            ' network and installment data. The previous temporary transaction is then marked as
            ' printed.
            If (mResultado = Windows.Forms.DialogResult.OK) Then
                mPagamento.Transacao = mForm.TransacoesAprovadas(0)
                mPagamento.NomeCartao = mForm.TransacoesAprovadas(0).Rede
                mPagamento.Rede = mForm.TransacoesAprovadas(0).Bandeira
                mPagamento.NumeroParcelas = mForm.TransacoesAprovadas(0).QuantidadeParcelas
                If (listaTransacoesTemporaria.Count > 0) Then listaTransacoesTemporaria.Last.Impressa = True

            ElseIf (mResultado = Windows.Forms.DialogResult.Abort _
               Or mForm.Transacoes.Count = 0) Then

                If (mForm.GerenciadorIniciado And listaTransacoesTemporaria.Count > 0) Then listaTransacoesTemporaria.Last.Impressa = True

                Exit For
            End If
            listaTransacoesTemporaria.Add(mForm.TransacoesAprovadas(0))
            End Using

        Next

        ' When reached through ExecutarRotinaTEF, the TEF API module is off, so the collected list
        ' always becomes the order's TefOn transactions.
        If (Not Controle.MireriaConfig.Modulos_TEFApi) Then mVenda.TransacoesTefOn = listaTransacoesTemporaria

    End Sub
#End Region

End Class
