' Computes the totals, change, discount and payment checks of the checkout-closing form, all
' derived from the shared payment list mListaPagamento and the subtotal and discount fields. The
' read-only properties re-sum that list on each access, and CalcularValores turns the sums into
' the total, paid, remaining and change labels, so it must run again whenever the list or the
' discount boxes change. The discount path converts between percentage and value, checks the
' result against mDescontoPermitido and may open the supervisor dialog that raises that limit.
' Exchange sales add a fixed payment and register the returned items on the fiscal printer, PAF
' R07 records are built from the payments, and four data controllers are created lazily and
' reused. Option Compare Text makes each = between strings in this file case-insensitive.
Option Compare Text

Imports ApiManager.PlugNotas.Json

Imports Alrarel.Controles.WorkPanel
Imports Alrarel.BematechNaoFiscalVB
Imports CalraRio.Mireria.Comprovante
Imports CalraRio.Mireria.Util
Imports SCZ_CertCloud
Imports SCZ_CertCloud.Common.Certificados
Imports CalraRio.Mireria.Fiscal.SAT
Imports System.ComponentModel
Imports CalraRio.Mireria.Estoque
Imports System.Drawing.Printing
Imports CalraRio.Mireria.PAF
Imports Mireria.DataManager
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util
Imports Mireria.PrintManager
Imports Sentry
Imports CalraRio.Mireria.Adicionais
Imports CalraRio.Mireria.Fiscal
Imports QuadeRix.Api
Imports AiqFome.Api
Imports Mireria.DataManager.Integracao
Imports Mireria.Configuracao
Imports Mireria.Configuracao.Enuns
Imports Mireria.DataManager.ModeloIntegracao
Imports AvalizeCertificado.Integracao.Models
Imports Mireria.Cliente
Imports Mireria.Venda
Imports CalraRio.Mireria.Utils
Imports CertManager.Negocio.Converters
Imports ACBrLib.Core.NotaFiscal
Imports Mireria.DataManager.ModeloExportacao

Partial Public Class frmVendasCaixaFechamento
    Inherits Form

#Region "Propriedade"

    ''' <summary>
    ''' Retorna o Pagamento Vinculado da Venda
    ''' </summary>
    Private ReadOnly Property ValorPagoVenda() As Decimal
        Get
            ' Recomputed on every read; mListaPagamento must not be Nothing here, since Sum needs
            ' a source list.
            Return mListaPagamento.Sum(Function(i) i.ValorPago)
        End Get
    End Property

    ''' <summary>
    ''' Retorna todas as transações com cartão
    ''' </summary>
    Private ReadOnly Property ValorCartao As Decimal
        Get
            ' Sums the payments whose description matches a form flagged for POS, TEF or digital
            ' wallet. Example: forms DEBITO (TEF) and DINHEIRO (no flag) with payments DEBITO 30
            ' and DINHEIRO 20 give 30.
            Dim listaPagamentoRealizado = mListaPagamento.Select(Function(x) x.Descricao).ToList

            Dim listaPagamentoCartao = listaPagamentosDisponiveis.Where(Function(pag) (pag.PDV_POS = True Or pag.PDV_TEF = True Or pag.PDV_CarteiraDigital = True)).Select(Function(x) x.Descricao).ToList


            ' Intersect uses the default, case-sensitive string equality, whereas the = in the
            ' loop below follows Option Compare Text; the early exit only tests whether any card
            ' payment exists at all.
            Dim pagamentosIguais = listaPagamentoCartao.Intersect(listaPagamentoRealizado)

            If Not pagamentosIguais.Any = True Then
                Return 0
            End If

            Dim valorTransacaoEmCartao As Decimal

            ' Each card form description adds the amounts of all payments bearing that
            ' description.
            For Each pag In listaPagamentoCartao
                valorTransacaoEmCartao += mListaPagamento.Where(Function(x) x.Descricao = pag).Sum(Function(x) x.ValorPago)
            Next

            Return valorTransacaoEmCartao
        End Get
    End Property

    ''' <summary>
    ''' Retorna todos os valores que podem ficar em aberto gerando o contas a receber
    ''' </summary>
    Private ReadOnly Property ValorGerarReceber As Decimal
        Get
            Dim listaPagamento As List(Of Pagamento)

            ' Sums only payments whose form has PDV_GerarReceber set, so each payment's Tag must
            ' hold a FormaPagamento, otherwise the cast or the property access throws. A Nothing
            ' list yields 0.
            If Not IsNothing(mListaPagamento) Then
                listaPagamento = mListaPagamento.ToList
                Return listaPagamento.Where(Function(p) CType(p.Tag, FormaPagamento).PDV_GerarReceber).Sum(Function(p) p.ValorPago)
            End If

            Return 0
        End Get
    End Property

    Private ReadOnly Property GetCreditoClienteSaldo As Decimal
        Get
            ' In WebService mode the balance is fetched by bgwClienteSaldo while this getter
            ' blocks in a DoEvents loop, so other form events can run during the wait; the value
            ' returned is the creditoSaldo field as it stands when the worker stops being busy.
            ' RunWorkerAsync throws if the worker is already running.
            If MireriaConfig.ServidorTipo = TipoServidor.WebService Then
                painelAguarde.Show()
                Application.DoEvents()

                bgwClienteSaldo.RunWorkerAsync()

                While bgwClienteSaldo.IsBusy
                    Application.DoEvents()
                End While

                Return creditoSaldo
            Else
                ' Locally, the ClienteCreditoSaldo row whose ID equals mCliente.ID is read, so
                ' mCliente must be set. With no row, Return Nothing in a Decimal property yields
                ' 0.
                Dim saldo As ClienteCreditoSaldo = ControleFactory(Of ClienteCreditoSaldo).GetLocal().BuscarByWhere($"ID={mCliente.ID}").FirstOrDefault

                If Not IsNothing(saldo) Then
                    Return saldo.Saldo
                Else
                    '' nenhum saldo ou registro
                    Return Nothing
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Creates the controller on first call with the local connection string for the configured
    ''' server type and caches it in the field, so later calls reuse one instance; the three getters
    ''' that follow use the same pattern for their own controllers.
    ''' </summary>
    Private Function GetControleIntegrarLoja() As ControleIntegrarLojas
        If mControleIntegrarLojas Is Nothing Then
            mControleIntegrarLojas = New ControleIntegrarLojas(StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, TipoLocal.Local))
            mControleIntegrarLojas.Local = TipoLocal.Local
            mControleIntegrarLojas.Servidor = MireriaConfig.ServidorTipo
        End If

        Return mControleIntegrarLojas
    End Function

    Private Function GetControleMercadoria() As ControleMercadoria
        If mControleMercadoria Is Nothing Then
            mControleMercadoria = New ControleMercadoria(StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, TipoLocal.Local))
            mControleMercadoria.Local = TipoLocal.Local
            mControleMercadoria.Servidor = MireriaConfig.ServidorTipo
        End If

        Return mControleMercadoria
    End Function

    Private Function GetControleFormaPagamento() As ControleFormaPagamento
        If mControleFormaPagamento Is Nothing Then
            mControleFormaPagamento = New ControleFormaPagamento(StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, TipoLocal.Local))
            mControleFormaPagamento.Local = TipoLocal.Local
            mControleFormaPagamento.Servidor = MireriaConfig.ServidorTipo
        End If

        Return mControleFormaPagamento
    End Function

    Private Function GetControleVendedor() As ControleVendedor
        If mControleVendedor Is Nothing Then
            mControleVendedor = New ControleVendedor(StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, TipoLocal.Local))
            mControleVendedor.Local = TipoLocal.Local
            mControleVendedor.Servidor = MireriaConfig.ServidorTipo
        End If

        Return mControleVendedor
    End Function



#End Region

#Region "Métodos Privados"

    ''' <summary>
    ''' Cria cópia do item de pedido.
    ''' </summary>
    Private Function ClonadorItem(item As PedidoItem) As Object
        ' Returns Object, so callers must cast the copy back to PedidoItem.
        Return item.Clone()
    End Function

    ''' <summary>
    ''' Método que atende ao "Cancelar Pagamento"
    ''' </summary>
    ''' <remarks>É chamado no evento de teclar para cancelar um pagamento</remarks>
    Private Sub RotinaCancelePagamentos()
        ' The grid gets focus before any guard, so it is selected even when nothing is cancelled.
        dgvPagamento.Select()

        'Verifica se não pode cancelar pagamentos
        If preVendaBloquearPagamento Then Exit Sub

        'Verifica se é troca
        If Not IsNothing(vendaConstrutor) Then
            If vendaConstrutor.VendaTrocada Then Exit Sub
        End If

        'Verifica se existe algum item para cancelar
        If mListaPagamento.Count = 0 Then
            Exit Sub
        End If

        'Verifica se tem alguma transação aprovada ou pendente
        Dim pagamentosTEF = mListaPagamento.Where(Function(p) IsTransacaoTEF(p))

        ' pagamentosTEF is a deferred query; the nested filter means the routine stops when any
        ' TEF payment already carries a Transacao, while TEF payments without one do not block.
        If pagamentosTEF.Count > 0 Then
            pagamentosTEF = pagamentosTEF.Where(Function(p) p.Transacao IsNot Nothing)

            If pagamentosTEF.Count > 0 Then
                Exit Sub
            End If
        End If

        'Verifica se não possui forma de pagamento com lacre
        If mListaPagamento.Where(Function(p) p.Lacrar).Count > 0 Then
            Exit Sub
        End If

        'Exclui apenas uma forma de pagamento
        If mListaPagamento.Count = 1 Then
            ' Only a single remaining payment is actually removed here, followed by a
            ' recalculation of the totals; with several payments the routine just marks the
            ' selected grid rows with a red selection colour and removes nothing.
            mListaPagamento.Clear()
            CalcularValores()
        Else
            'Seleciona a forma de pagamento escolhida
            For Each itemSelecionado As DataGridViewRow In dgvPagamento.SelectedRows
                itemSelecionado.Selected = True
                itemSelecionado.DefaultCellStyle.SelectionBackColor = Color.Red
                dgvPagamento.Focus()
            Next
        End If
    End Sub

    ''' <summary>
    ''' Adicona o pagamento de troca caso tenha valor de troca
    ''' </summary>
    Private Sub RotinaTroca()
        ' The discount boxes are unlocked whether or not there is an exchange value;
        ' vendaConstrutor must be set, as it is read without a null check.
        txtDescPercentual.ReadOnly = False
        txtDescValor.ReadOnly = False

        'Se existe pagamento de troca, adicionar o mesmo
        If vendaConstrutor.ValorTroca > 0 Then
            If vendaConstrutor.Cliente IsNot Nothing Then
                ' The fiscal coupon is opened before the exchange payment is added and the items
                ' are registered, identifying the customer when one exists.
                ECF.GetInstancia.AbrirCupomFiscal(vendaConstrutor.Cliente)
            Else
                ECF.GetInstancia.AbrirCupomFiscal()
            End If

            Dim tagTroca As FormaPagamento = MemoryCache.MemoryCacheManager(Of FormaPagamento).GetItem.Where(Function(d) d.Descricao = NOME_FORMA_TROCA).FirstOrDefault
            Dim novoPag As New Pagamento

            ' If no cached form matches NOME_FORMA_TROCA, a blank FormaPagamento is used so the
            ' payment's Tag is never Nothing.
            If tagTroca Is Nothing Then
                tagTroca = New FormaPagamento
            End If

            novoPag.Tag = tagTroca
            novoPag.ValorPago = vendaConstrutor.ValorTroca
            novoPag.Descricao = NOME_FORMA_TROCA
            novoPag.PedidoID = vendaConstrutor.ID
            ' The exchange payment always gets ID 1, a due date of today and a single instalment.
            ' Example: ValorTroca 50 adds one payment of 50 under NOME_FORMA_TROCA.
            novoPag.ID = 1
            novoPag.Vencimento = Today
            novoPag.NumeroParcelas = 1

            mListaPagamento.Add(novoPag)
            AtualizarGrid()

            'Marcar que o produto que esta sendo trocado como já devolvido
            'para não aparecer mais na tela de troca e fiscalmente abater da cota.
            For Each item In vendaConstrutor.Itens
                ' The result of FaturarItem is ignored: a failing item shows its own error message
                ' and the loop goes on with the next one.
                FaturarItem(item)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Returns the first cached form whose description equals filtro, compared case-insensitively,
    ''' or Nothing when none matches; the query runs twice, once for Count and once for the indexer.
    ''' </summary>
    Private Function GetTagPagamento(filtro As String) As FormaPagamento
        Dim tag As List(Of FormaPagamento) = MemoryCache.MemoryCacheManager(Of FormaPagamento).GetItem
        Dim query = tag.Where(Function(tg) tg.Descricao = filtro)

        If query.Count = 0 Then
            Return Nothing
        End If

        Return query(0)
    End Function

    Private Function FaturarItem(mercadoria As PedidoItem) As Boolean
        Dim retorno As Boolean = False

        Try
            ' Registers the item on the fiscal printer singleton; any exception is logged, shown
            ' to the operator and turned into False rather than propagated.
            ECF.GetInstancia.VenderItem(mercadoria, False)

            retorno = True
        Catch ex As Exception
            LogException.Main(ex, "", True)
            MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            retorno = False
        End Try

        Return retorno
    End Function

    Private Function CapturarR07() As List(Of ModeloPAF.R07)
        Dim REG07 As ModeloPAF.R07
        Dim lista07 As New List(Of ModeloPAF.R07)

        Try
            ' Records are built only when PAF-ECF is enabled; otherwise an empty list is returned.
            If MireriaConfig.HabilitarPAFECF = True Then
                For Each pagamento As Pagamento In mListaPagamento
                    '' se pagamento for Cartao e nao foi informado o numero do cartao nao gera o registro R07
                    If pagamento.Descricao = "CARTÃO" AndAlso pagamento.NomeCartao Is Nothing Then Continue For

                    REG07 = New ModeloPAF.R07
                    REG07.NumeroFabricacao = MireriaConfig.PAF_ECF_NumeroFabricacao
                    REG07.MFAdicional = MireriaConfig.PAF_ECF_MFAdicional
                    REG07.ModeloECF = MireriaConfig.PAF_ECF_Modelo
                    REG07.NumeroUsuario = MireriaConfig.PAF_ECF_NumeroUsuario
                    ' COO and CCF come from the coupon numbers held by the form, so they must be
                    ' filled before this runs.
                    REG07.COO = mNumeroCupomFiscal
                    REG07.CCF = mCCF
                    REG07.GNF = "000000"
                    ' The payment name is adjusted by PAFCore and fitted to a 15-character field.
                    REG07.MeioPagamento = PAFCore.GetInstancia.FormatarTamanhoString(15, (PAFCore.GetInstancia.AjustarNomeFormaPago(pagamento.Descricao)))
                    ' Amount in cents, zero-padded to 13 digits: 12.34 becomes 1234 and then
                    ' "0000000001234".
                    REG07.ValorPago = (pagamento.ValorPago * 100).ToString("0000000000000")
                    REG07.IndicadorEstorno = "N"
                    REG07.ValorEstornado = "0000000000000"
                    REG07.LojaOrigem = Sessao.EmpresaLogada.Nome
                    REG07.DataReferencia = mDataHoraMovimentolECF

                    lista07.Add(REG07)
                Next
            End If
        Catch ex As Exception
            ' An exception stops the loop, but the records already added are still returned.
            LogException.Main(ex, "", True)
        End Try

        Return lista07
    End Function

    Private Sub FormatarValorNumerico(txtNomeControle As TextBox)
        Dim txtValor As Decimal

        ' Empty text or a lone comma counts as zero; the conversion uses the current culture and
        ' sits outside the Try, so non-numeric text raises to the caller. With a comma decimal
        ' separator, "12,5" is rewritten as "12,50".
        If txtNomeControle.Text = String.Empty Then
            txtValor = 0
        Else
            If txtNomeControle.Text = "," Then
                txtValor = 0
            Else
                txtValor = CType(txtNomeControle.Text, Decimal)
            End If
        End If

        Try
            txtNomeControle.Text = String.Format("{0:F2}", txtValor)
        Catch ex As Exception
            LogException.Main(ex, "", True)
        End Try
    End Sub

    Private Sub FecharFormularios()
        'Informar que todas as formas de pagamento foram percorridas
        'necessário para não inserir compra simultânea. (cliente)
        Me.DialogResult = DialogResult.OK

        Me.Close()
    End Sub

    Private Sub CalcularValores()

        Try
            'Se o textbox de desconto valor estiver vazio, então mValorDesconto será igual a zero
            If Not txtDescValor.Text = String.Empty Then
                mValorDesconto = CType(txtDescValor.Text, Decimal)
            Else
                mValorDesconto = Decimal.Zero
            End If

            ' An empty percentage box leaves mPercentualDesconto at its previous value.
            If Not txtDescPercentual.Text = String.Empty Then
                mPercentualDesconto = CDec(txtDescPercentual.Text)
            End If

            ' The subtotal is rounded to cents through Convert.ToInt32, which rounds halves to
            ' even, and the / yields a Double from which the discount is subtracted. Example:
            ' subtotal 80.00 and discount 10.00 give 8000 / 100 - 10 = 70. The service charge in
            ' mValorAcrescimo is not added to this total.
            mValorTotal = (Convert.ToInt32(mValorSubTotal * 100) / 100) - Convert.ToDouble(mValorDesconto)

            lbTotal.Text = String.Format("{0:N2}", mValorTotal)

            ' Change is paid minus total, rounded to two decimals by formatting and parsing back;
            ' the labels clamp negatives to zero but mValorTroco keeps the sign. Example: total 70
            ' and paid 100 give 30, while paid 50 gives -20 and a label of 0,00.
            mValorTroco = CDec(String.Format("{0:N2}", ValorPagoVenda - mValorTotal))

            lbTroco.Text = String.Format("{0:N2}", IIf(mValorTroco < 0, 0, mValorTroco))

            lbValorPagoValor.Text = String.Format("{0:N2}", ValorPagoVenda)

            Dim valorRestante As Decimal = mValorTotal - ValorPagoVenda

            lbValorRestanteValor.Text = String.Format("{0:N2}", IIf(valorRestante < 0, 0, valorRestante))

            ' mValorSaldo keeps the unclamped remainder, negative when more was paid than owed.
            mValorSaldo = mValorTotal - ValorPagoVenda
            lbSubTotal.Text = String.Format("{0:N2}", mValorSubTotal)

            If MireriaConfig.Modulos_HabilitarBar = True Then
                lblTaxaServicoValor.Text = String.Format("{0:N2}", mValorAcrescimo)
            Else
                lblTaxaServico.Text = ""
                lblTaxaServicoValor.Text = ""
            End If

            'Quando o cliente da bonificação não tem que aceitar participar do Quero Bônus vinculado a algum pagamento.
            ValidarHabilitarQueroBonus()

            'Quando não possui saldo restante libera o botão finalizar
            If Not valorRestante > 0 Then
                ' With nothing left to pay, tabbing is stopped and focus jumps to the finish
                ' button.
                pararTabulacao = True
                btnFinalizar.Focus()
            End If
        Catch ex As Exception
            ' Any conversion failure, such as non-numeric discount text, is logged here and the
            ' labels not yet reached keep their previous text.
            LogException.Main(ex, "", True)
        End Try

    End Sub

    ''' <summary>
    ''' While Quero Bônus is active, any payment disables the button; with no payments it is enabled
    ''' only when there is no value discount. When the feature is off the button state is left
    ''' untouched.
    ''' </summary>
    Private Sub ValidarHabilitarQueroBonus()
        ''verifica se i quero bonus esta ativo
        If MireriaConfig.QueroBonus_Ativado Then
            ''desabilita se ja existir algum pagamento
            If mListaPagamento IsNot Nothing Then
                If mListaPagamento.Count > 0 Then
                    btnQueroBonus.Enabled = False
                    Exit Sub
                End If
            End If
        End If

        If MireriaConfig.QueroBonus_Ativado Then
            btnQueroBonus.Enabled = If(mValorDesconto = 0, True, False)
        End If
    End Sub

    Private Sub CalcularDescontoValor()

        ' Converts the percentage box into a value on the subtotal. Example: subtotal 80 and 12.5%
        ' give 10,00. When ChecarValorDigitado rejects the percentage, the value box is set to 0.
        If ChecarValorDigitado(txtDescPercentual) Then

            mPercentualDescontoNaoArrendodado = CDec(txtDescPercentual.Text)
            txtDescValor.Text = String.Format("{0:F2}", mValorSubTotal * (mPercentualDescontoNaoArrendodado / 100))
        Else
            txtDescValor.Text = 0
        End If
    End Sub

    Private Sub CalcularDescontoPercentual()
        ' faz o calculo para armazenar o resultado e comparar se está dentro dos 2% de tolerancia
        mPercentualDescontoNaoArrendodado = 100 * (mValorDesconto / mValorSubTotal)
        mPercentualDesconto = mPercentualDescontoNaoArrendodado

        txtDescPercentual.Text = String.Format("{0:F2}", 100 * (mValorDesconto / mValorSubTotal))
    End Sub

    Private Function ChecarLimiteDesconto() As Boolean

        ' The typed percentage must be numeric; the password branch runs before the limit check.
        mPercentualDesconto = CDec(txtDescPercentual.Text)
        If MireriaConfig.Vendas_SolicitarSenhaDesconto Then
            '   verifica se a permissão foi baseada no campo senha
            If Not mSenhaDescontoLiberado Then
                '' limpa o percentual digitado pois o mesmo estava errado
                txtDescValor.Text = "0,00"
                txtDescPercentual.Text = "0,00"
                ' recalcula os valores
                CalcularDescontoValor()
                ' The value is recomputed from the zeroed percentage and the totals refreshed
                ' before the supervisor dialog opens; False is returned even when the supervisor
                ' approves, so the discount must be entered again under the new limit.
                CalcularValores()
                ValidarCredencialDescontoUsuario()
                Return False
            End If
        End If

        ' Example: with mDescontoPermitido 5 and 7.5 typed, the tooltip shows for nine seconds and
        ' both boxes reset to 0,00; unlike the branch above, the totals are not recalculated here.
        If mDescontoPermitido < mPercentualDesconto Then
            ToolTipDesconto.Show(String.Format("Você só pode dar {0}% de desconto." & ControlChars.NewLine &
                                               "Aperte F1 para escolher um usuário com desconto maior.",
                                               mDescontoPermitido.ToString("0.00")), lbTooltip, 9000)

            txtDescPercentual.Text = "0,00"
            txtDescValor.Text = "0,00"
            Return False
        End If

        Return True
    End Function

    Private Function ValidarCredencialDescontoUsuario() As Boolean
        ' cai na rotina de solicitação de senha de supervisor, independente da escolha do usuario
        ' nao clicar ok terá o desconto removido

        Dim validado As Boolean = False

        Dim senhaFrm As New frmSenhaSupervisor(frmSenhaSupervisor.TipoVendedor.SUPERVISORES)

        ' On OK the supervisor's maximum discount becomes the new limit and the password counts as
        ' unlocked for later checks; naoAbrirSenhaDesconto is set whatever the outcome.
        If senhaFrm.ShowDialog(Me) = DialogResult.OK Then
            mDescontoPermitido = senhaFrm.DescontoMaximo
            pararTabulacao = True
            mAguardarFecharDesconto = True
            mSenhaDescontoLiberado = True
            validado = True
            mCodigoSupervisor = senhaFrm.CodigoVendedor
        End If

        naoAbrirSenhaDesconto = True

        Return validado
    End Function

    Private Sub AtivarDesativarControles(ativar As Boolean)
        btnFinalizar.Enabled = ativar
        txtValorPagamento.Enabled = ativar
        dgvPagamento.Enabled = ativar
    End Sub

    Private Function SolicitarSenhaSupervisor(ByRef usuario As Object) As Boolean
        Dim senhaFrm As New frmSenhaSupervisor(frmSenhaSupervisor.TipoVendedor.SUPERVISORES, False, "Selecione o Supervisor", False)

        ' On OK the supervisor's name is written into usuario; a validated card also returns True
        ' but leaves usuario unchanged. Any other outcome blocks Escape and closing of this form
        ' and returns False.
        If senhaFrm.ShowDialog() = DialogResult.OK Then
            usuario = senhaFrm.Supervisor.Nome
            Return True
        Else
            If senhaFrm.SenhaCartaoValidou Then
                Return True
            Else
                Me.PreventEscape = True
                Me.PreventClose = True
                Return False
            End If
        End If
    End Function

#End Region

End Class
