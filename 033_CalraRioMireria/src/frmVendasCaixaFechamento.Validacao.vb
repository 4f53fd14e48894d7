' Validates a sale before the cash-closing form finalizes it, running checks in a fixed order:
' fiscal customer identification for NFC-e and SAT, credit limit, amounts paid, a required
' customer for deferred payment, how payment forms combine, change (troco), card value and the
' indicator. ValidarFechamentoVenda stops at the first failing check, usually after a warning,
' setting pararTabulacao and focusing txtValorPagamento. ValidarCPFCNPJ screens a document number
' before passing it to ValidadorCnpjCpf. MensagemValidacaoClienteNaoIdentificado warns and then
' lets the operator pick a customer through SelecionarCliente. Option Compare Text makes the
' string = and <> comparisons below case-insensitive.
Option Compare Text

#Region "Imports"
Imports System.ComponentModel
Imports Mireria.Configuracao
Imports Mireria.DataManager
Imports CalraRio.Mireria.Util
#End Region

Partial Public Class frmVendasCaixaFechamento
    Inherits System.Windows.Forms.Form

#Region "Controles"

#End Region

#Region "Atributos"

#End Region

#Region "Métodos"

    ''' <summary>
    ''' Returns True only when every check passes, and False at the first one that fails, so the
    ''' order of the blocks decides which warning the operator sees.
    ''' </summary>
    Private Function ValidarFechamentoVenda() As Boolean
        If MireriaConfig.NFCe_Ativado Then
            If MireriaConfig.NFCe_SolicitarCpfCnpj Then
                ' The threshold is inclusive: a total of 200.00 with a threshold of 200.00 already
                ' requires identification.
                If mValorTotal >= MireriaConfig.NFCe_SolicitarCpfCnpjValor Then
                    ' With no customer the sale goes on only if the operator selects one in the
                    ' dialog opened by the warning.
                    If mCliente Is Nothing AndAlso Not MensagemValidacaoClienteNaoIdentificado(MireriaConfig.NFCe_SolicitarCpfCnpjValor) Then
                        Return False
                    End If
                    If mCliente IsNot Nothing Then
                        ' A customer with TipoPessoa "E" (any case) passes only with a non-empty
                        ' CNPJ, and the digit check below is skipped for it.
                        If Not String.IsNullOrEmpty(mCliente.TipoPessoa) AndAlso mCliente.TipoPessoa.ToUpper = "E" AndAlso String.IsNullOrEmpty(mCliente.CNPJ) Then
                            If Not MensagemValidacaoClienteNaoIdentificado(MireriaConfig.NFCe_SolicitarCpfCnpjValor) Then
                                Return False
                            End If
                        End If
                        ' If TipoPessoa is Nothing, ?.ToUpper yields Nothing, which does not equal
                        ' "E", so the document is digit-checked.
                        If Not (mCliente.TipoPessoa?.ToUpper = "E") AndAlso Not ValidarCPFCNPJ(mCliente.CNPJ) Then
                            If Not MensagemValidacaoClienteNaoIdentificado(MireriaConfig.NFCe_SolicitarCpfCnpjValor) Then
                                Return False
                            End If
                        End If
                    End If
                End If
            End If
        End If

        If MireriaConfig.SAT_Ativado Then
            If Not SAT_ValidarIdentificacaoCliente() Then
                Return False
            End If
        End If

        'valor com base no tipo do servidor
        Dim _valorDevedor As Decimal
        If MireriaConfig.Modulos_VerificarLimiteCredito _
            AndAlso mCliente IsNot Nothing _
            Then

            ' SaldoCompras is the default balance; on a web server LimiteCredito is used instead.
            _valorDevedor = mCliente.SaldoCompras
            If MireriaConfig.ServidorTipo = Enuns.TipoServidor.ServidorWeb Then
                _valorDevedor = mCliente.LimiteCredito
            End If

            ' A zero or negative balance is clamped to 0, so any deferred amount fails: balance
            ' -50 with ValorGerarReceber 10 gives 10 > 0, blocked.
            If ValorGerarReceber > IIf(_valorDevedor <= 0, 0, _valorDevedor) Then
                MessageBox.Show("Não há saldo para finalizar esta compra." & vbCrLf & "Altere o valor da venda ou escolha outra forma de pagamento.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                pararTabulacao = True
                txtValorPagamento.Focus()

                ' A supervisor password can override the limit. On success the release is audited
                ' with that password and the remaining checks still run.
                If MireriaConfig.Modulos_LimiteCreditoSolicitarSupervisor Then
                    Dim _senhaSupervisor As String
                    If Not SolicitarSenhaSupervisor(_senhaSupervisor) Then
                        ' Clears the form's escape/close blocking before rejecting the sale.
                        Me.PreventEscape = False
                        Me.PreventClose = False
                        Return False
                    Else
                        CalraRio.Mireria.Util.Auditoria.Lancar($"Liberou a realização da venda do cliente {mCliente.NomeFantasia}, que está com limite de crédito ultrapassado.",
                                                                         _senhaSupervisor)
                    End If
                Else
                    Return False
                End If
            End If
        End If

        'valor surtante de produtos
        If ValorPagoVenda = 0 _
            Or ValorPagoVenda < Math.Round(mValorTotal, 2) _
            Then
            ' The paid amount is compared with the total rounded to 2 places (Math.Round uses
            ' banker's rounding on Decimal): a total of 10.005 rounds to 10.00, so paying 10.00
            ' passes.
            MessageBox.Show("Valor pago está incorreto.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            pararTabulacao = True
            txtValorPagamento.Focus()
            Return False
        End If
        'valor da venda
        If mValorSubTotal - mValorDesconto <= 0 Then
            ' The subtotal minus the discount must be positive, whatever was paid.
            MessageBox.Show("Valor da venda está incorreto.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            pararTabulacao = True
            txtValorPagamento.Focus()
            Return False
        End If
        'valor surtante de recebiveis
        If Not MireriaConfig.Modulos_TEFApi _
            Then
        End If
        'cliente obrigatório
        If ValorGerarReceber > 0 _
            Then
            If mCliente IsNot Nothing _
                Then
                ' Customer IDs -1 and 1 are rejected here just like a missing customer.
                If mCliente.ID = -1 _
                    Or mCliente.ID = 1 _
                    Then
                    MessageBox.Show("Informe o cliente, essa venda tem pagamento a prazo.", _
                                    "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    pararTabulacao = True
                    txtValorPagamento.Focus()
                    SelecionarCliente(False)
                    Return False
                End If
            Else
                MessageBox.Show("Informe o cliente, essa venda tem pagamento a prazo.", _
                                "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                pararTabulacao = True
                txtValorPagamento.Focus()
                SelecionarCliente(False)
                Return False
            End If
        End If

        'valida ser a quantidade de formas é maior que um e a primeira forma é
        'maior que o valor da venda
        If mListaPagamento(0).ValorPago >= mValorTotal AndAlso
           mListaPagamento.Count > 1 Then
            ' Several forms are refused when the first alone covers the total: with a total of 50,
            ' a first payment of 50 and a second of 10, the sale is blocked.
            MessageBox.Show("A primeira forma de pagamento é maior ou igual ao total da venda, em uma venda assim não é permitida multiplas formas de pagamento. Use F10 para remover os pagamentos errados.", _
                            "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            pararTabulacao = True
            txtValorPagamento.Focus()
            Return False
        End If

        'regra de troco para o TEF
        If Not MireriaConfig.TEF_PermitirTroco Then
            If mListaPagamento IsNot Nothing _
                Then
                If mListaPagamento.Count > 0 _
                    Then
                    If mValorTroco > 0 _
                        Then
                        ' When change is not allowed, any TEF or POS payment in the list blocks a
                        ' sale that leaves positive change.
                        If mListaPagamento.Where(Function(f) f.Tag.PDV_TEF = True _
                                                             Or f.Tag.PDV_POS = True).Count > 0 _
                            Then
                            MessageBox.Show("Troco não é permitido para pagamento a prazo ou cartão, use F10 para corrigir os pagamentos.", _
                                            "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                            pararTabulacao = True
                            txtValorPagamento.Focus()
                            Return False
                        End If
                    End If
                End If
            End If
        End If
        'Valida se apenas será gerado troco se tiver pagamento em espécie
        If mListaPagamento IsNot Nothing AndAlso mListaPagamento.Count > 0 AndAlso mValorTroco > 0 Then
            ' cartao is True when no payment has tPag "01" other than the NOME_FORMA_TROCA form.
            ' contaCorrente is True when no payment generates a vale (PDV_ValeGerar). If both are
            ' True, change is refused.
            Dim cartao = mListaPagamento.Where(Function(f) f.Tag.NFCe_tPag = "01" And f.Descricao <> NOME_FORMA_TROCA).Count = 0
            Dim contaCorrente = mListaPagamento.Where(Function(f) f.Tag.PDV_ValeGerar = True).Count = 0
            If cartao AndAlso contaCorrente Then
                MessageBox.Show("Troco permitido só quando existe forma de pagamento em espécie, use F10 para corrigir os pagamentos.",
                                            "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                pararTabulacao = True
                txtValorPagamento.Focus()
                Return False
            End If
        End If


        'cartão
        If MireriaConfig.Modulos_TEFApi And mValorTotal < ValorCartao _
            Then
            ' Applies only with the TEF API module: the card value may not exceed the sale total.
            MessageBox.Show(Me, "O valor selecionado em cartão de crédito não pode ser maior que o valor total Do pedido.",
                                 "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If

        'valida o indicador
        If MireriaConfig.Modulos_SelecionarIndicador Then
            ' An indicator of 0 means none was chosen, and the operator is asked whether to close
            ' anyway.
            If mIndicador = 0 Then
                If MessageBox.Show("O indicador não foi informado, fechar venda mesmo assim?", "Aviso", MessageBoxButtons.YesNo, MessageBoxIcon.Question,
                                   MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.No Then
                    ' Answering No reopens customer selection and rejects this attempt.
                    SelecionarCliente(False)
                    Return False
                End If
                ' Answering Yes ends validation here with only the SAT POS payment check, which
                ' gives the same result as the last block below.
                Return Not MireriaConfig.SAT_Ativado OrElse SAT_ValidarInformacoesPagamentoPOS()
            End If
        End If

        If MireriaConfig.SAT_Ativado Then
            ' Runs for SAT whenever the indicator branch above did not already return.
            If Not SAT_ValidarInformacoesPagamentoPOS() Then
                Return False
            End If
        End If
        Return True
    End Function


    ''' <summary>
    ''' Rejects empty input, all zeros and any string made of one repeated character ("11111111111"
    ''' becomes empty after removing "1"). A length over 11 goes to the CNPJ check, and anything
    ''' else to the CPF check.
    ''' </summary>
    Private Function ValidarCPFCNPJ(ByVal cpfcnpj As String) As Boolean
        If String.IsNullOrEmpty(cpfcnpj) Then Return False
        If String.IsNullOrEmpty(cpfcnpj.Replace("0", String.Empty)) Then Return False 'CPF 00000000000
        If String.IsNullOrEmpty(cpfcnpj.Replace(cpfcnpj.Substring(0, 1), String.Empty)) Then Return False 'CPF 11111111111

        If cpfcnpj.Length > 11 _
            Then
            Return ValidadorCnpjCpf.CNPJ(cpfcnpj)
        Else
            Return ValidadorCnpjCpf.CPF(cpfcnpj)
        End If
    End Function

    ''' <summary>
    ''' Shows the required threshold with two decimals and returns True only when SelecionarCliente
    ''' reports that a customer was selected. Otherwise it repeats the warning and returns False,
    ''' which makes the caller abort the closing.
    ''' </summary>
    Private Function MensagemValidacaoClienteNaoIdentificado(ByVal mValorValidacao As Decimal) As Boolean
        Dim msg As String = $"Pedidos com valor superior a R${mValorValidacao.ToString("F2")} o cliente deve ser identificado com o CPF ou CNPJ válido."
        MessageBox.Show(Me, msg, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
        pararTabulacao = True
        If SelecionarCliente(False) Then
            Return True
        Else
            MessageBox.Show(msg, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Return False
        End If
    End Function

#End Region

End Class
