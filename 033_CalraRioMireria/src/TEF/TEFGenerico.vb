' Runs card and cheque payments through an external TEF manager and ties them to the fiscal coupon
' on the printer built in the constructor. A card sale goes: approve with the manager, start
' closing the coupon, register payments, write the closing messages, print receipts, confirm with
' the manager, then copy each transaction into the order's TransacoesTefOn list. When printing
' fails and the operator declines a retry, pending transactions are not confirmed or are cancelled
' before an exception reaches the caller. Manager routing, keyboard lock and the pending list live
' in the shared printer.TEF, whose paths GerenciadorAtivo resets per card network before
' exchanges.
Option Compare Text

Imports CalraRio.Mireria.Fiscal.TEF.CORE.Impressoras
Imports CalraRio.Mireria.Fiscal.TEF.Exceptions
Imports CalraRio.Mireria.TEF.Core
Imports CalraRio.Mireria.Util
Imports Mireria.Configuracao
Imports DataManager = Mireria.DataManager
Imports System.Globalization
Imports System.ServiceProcess
Imports System.Threading

Namespace TEF
    ''' <summary>
    ''' Option Compare Text makes every string comparison in this class case-insensitive, so network
    ''' names such as NOME_HIPER and "CHEQUE" match in any letter case. Overloads without an
    ''' Implements clause are the list-based and non-TEF variants of the interface methods.
    ''' </summary>
    Public Class TEFGenerico
        Implements ITEFDiscado

#Region "Constantes"
        ''' <summary>
        ''' Compared with a transaction's Status: only "0" counts as approved. Any other status
        ''' makes approvals raise TEFAbortarOperacaoException, and makes cancellations show the
        ''' manager's operator text instead of printing.
        ''' </summary>
        Private Const TRANSACAO_APROVADA As String = "0"
        Private Const CONSULTA_CDC As String = "41"
        ''' <summary>
        ''' Compared with a transaction's Tipo. A cheque consultation prints its receipt as a
        ''' management report and, when it has no receipt lines, shows the operator text instead.
        ''' </summary>
        Private Const CONSULTA_CHEQUE As String = "70"
        ''' <summary>
        ''' Network names that select the HT request and response paths. GerenciadorAtivo accepts
        ''' either name, ConfigurarPastaGP and IniciarAdministrativo test only the full one, and
        ''' TransacaoCancelamento tests only the short one, so the same network string can route
        ''' differently depending on the entry point.
        ''' </summary>
        Private Const NOME_HIPER As String = "HCARD"
        Private Const NOME_HIPER_COMPLETO As String = "HIPERCARD"
#End Region

#Region "Construtores"
        ''' <summary>
        ''' Builds the printer wrapper once per instance. printer.TEF carries the manager exchange
        ''' and the pending transaction list, printer.Cupom the fiscal coupon, and both are reused
        ''' by the methods below.
        ''' </summary>
        Public Sub New()
            printer = ImpressorasFiscais.Construir
        End Sub
#End Region

#Region "Variaveis"
        Private printer As ImpressorasFiscais
        Private mECF As Fiscal.ECF
        ''' <summary>
        ''' Set by the card ConcluirVenda to the approved transaction, or to Nothing when no manager
        ''' exchange took place.
        ''' </summary>
        Private mUltimaTransacaoAprovada As DataManager.ModeloTEF.TransacaoTD
        ''' <summary>
        ''' Written by ImprimirTransacoes just before it clears the pending list, so the card
        ''' ConcluirVenda can keep using the transaction after printing.
        ''' </summary>
        Private transacaoImpressa As DataManager.ModeloTEF.TransacaoTD
#End Region

#Region "Métodos"
        Public Sub BloquearTeclado(bloquear As Boolean) Implements ITEFDiscado.BloquearTeclado
            printer.TEF.TravarTeclado(bloquear)
        End Sub

        ''' <summary>
        ''' Clears whatever the manager left pending. The last transaction is handled first, and
        ''' only when the manager reports it as unconfirmed. The rest are then not confirmed or
        ''' cancelled in list order, each choice made from TransacaoNaoConfirmada as read at that
        ''' moment. With A, B, C pending and the flag set, C is not confirmed first, then A and B
        ''' are handled and C is skipped.
        ''' </summary>
        Public Sub CancelarTransacaoPendente() Implements ITEFDiscado.CancelarTransacaoPendente
            Try
                ' A snapshot of the pending list, since the calls below reach
                ' NaoConfirmarTransacoes, which can clear printer.TEF.Transacoes while the loop
                ' runs.
                Dim lista As New List(Of DataManager.ModeloTEF.TransacaoTD)
                For Each t As DataManager.ModeloTEF.TransacaoTD In printer.TEF.Transacoes
                    lista.Add(t)
                Next
                Dim transacao As Boolean = False
                For Each t As DataManager.ModeloTEF.TransacaoTD In lista

                    Dim rede As String = t.Rede

                    ' Blocks on a warning box until the manager for this network answers. The
                    ' manager becoming active is the only way out. The check also points the
                    ' request and response paths at this network.
                    While Not GerenciadorAtivo(rede)
                        MessageBox.Show("Gerenciador padrão não está ativo", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    End While
                    Thread.Sleep(500)

                    If t.Equals(lista.Last()) And printer.TEF.TransacaoNaoConfirmada Then
                        If printer.TEF.TransacaoNaoConfirmada Then
                            NaoConfirmarTransacao(t)
                        Else
                            CancelarTransacao(t)
                        End If
                        Thread.Sleep(500)
                        transacao = True
                    End If
                Next
                For Each t As DataManager.ModeloTEF.TransacaoTD In lista

                    Dim rede As String = t.Rede

                    While Not GerenciadorAtivo(rede)
                        MessageBox.Show("Gerenciador padrão não está ativo", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    End While
                    Thread.Sleep(500)

                    ' Skips the last transaction when the first pass already handled it, so it
                    ' gets no second request.
                    If t.Equals(lista.Last()) And transacao = True Then
                        Exit For
                    End If

                    If printer.TEF.TransacaoNaoConfirmada Then
                        NaoConfirmarTransacao(t)
                    Else
                        CancelarTransacao(t)
                    End If
                    Thread.Sleep(500)

                Next
                ' Emptied only after every request returned. An exception from any of them leaves
                ' the list in place for the next call.
                printer.TEF.ClearTransacoes()
            Catch ex As Exception
                ' Tags the exception with class and method name in its Data dictionary, so the
                ' logger can tell where it passed, then rethrows.
                Dim CustomKey = $"{ToString()}.{System.Reflection.MethodBase.GetCurrentMethod().Name}"
                ex.Data.Add(CustomKey, CustomKey)
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' Completes a sale paid by one card or cheque. For a manager card payment the request is
        ''' approved before the coupon is touched, and if closing then fails the approval is not
        ''' confirmed. Payments, closing messages, receipt printing with confirmation, and capture
        ''' into the order follow in that order. The keyboard is unlocked on success and on failure.
        ''' </summary>
        Public Sub ConcluirVenda(ByRef venda As DataManager.Modelo.Pedido, cartao As DataManager.Modelo.Cartao) Implements ITEFDiscado.ConcluirVenda

            Try
                Dim transacao As DataManager.ModeloTEF.TransacaoTD = Nothing

                ' V1 path: a manager exchange happens only when part of the sale was paid by
                ' manager card and POS mode is off. With POS mode on, the ElseIf builds the record
                ' locally instead. When neither branch applies, the sale goes on with transacao
                ' left as Nothing.
                If cartao.ValorPagoCartaoTD > 0 And Not MireriaConfig.TEF_HABILITAR_POS Then ' V1

                    Dim rede As String = cartao.Bandeira

                    ' req is ByRef, so the property passed for it is written back after the call.
                    ' resp is ByVal, so its property is not changed here. EnviarATV sets both
                    ' paths again through GerenciadorAtivo right after.
                    ConfigurarPastaGP(rede, printer.TEF.PathSolicitacao, printer.TEF.PathResposta)

                    EnviarATV(cartao.Bandeira, True)

                    If cartao.Bandeira = "CHEQUE" Then
                        ' The amount is parsed with pt-BR rules, so "1.234,56" becomes 1234.56
                        ' whatever the machine's culture. "CHEQUE" builds a cheque request; any
                        ' other network builds a card request under the configured card payment
                        ' form.
                        Dim venda_cheque As SolicitacaoChequeTD = printer.TEF.CriarSolicitacaoCheque("CHEQUE", Decimal.Parse(cartao.Valor, New System.Globalization.CultureInfo("pt-BR")))
                        transacao = printer.TEF.EnviarSolicitacao(venda_cheque)
                    Else
                        Dim venda_cartao As SolicitacaoCartaoTD = printer.TEF.CriarSolicitacaoCartao(MireriaConfig.TEF_FormaVinculadaCartao, Decimal.Parse(cartao.Valor, New System.Globalization.CultureInfo("pt-BR")))
                        transacao = printer.TEF.EnviarSolicitacao(venda_cartao)
                    End If
                    Application.DoEvents()
                    If transacao.Status <> TRANSACAO_APROVADA Then
                        Throw New TEFAbortarOperacaoException(transacao.TextoOperador)
                    End If
                ElseIf Convert.ToInt64(cartao.ValorPagoTD) And MireriaConfig.TEF_HABILITAR_POS Then 'V3

                    '*******************TEF OFFLINE POS*********************
                    Dim transacao_pos As New DataManager.ModeloTEF.TransacaoTD
                    transacao_pos.QuantidadeParcelas = cartao.Parcelas
                    transacao_pos.Valor = cartao.Valor * 100
                    transacao_pos.Rede = cartao.Bandeira
                    venda.TransacoesTefOn.Add(transacao_pos)
                    '*******************************************************

                End If

                Thread.Sleep(500)

                mUltimaTransacaoAprovada = transacao

                ' With TEF_ECFOFF the coupon closing is not started. The payment and message
                ' methods below check the same setting and skip their printer calls.
                If Not MireriaConfig.TEF_ECFOFF Then
                    Try
                        IniciarFechamantoCupom(venda.DescontoValor + venda.ValorDescontadoItem + venda.DescontoCupom, venda.ValorAcrescimoItens + venda.Acrescimo, venda.Itens)
                    Catch ex As TEFAbortarOperacaoException
                        ' Only a manager approval needs undoing here. The pending approval is not
                        ' confirmed before the abort reaches the caller.
                        If Not transacao Is Nothing Then
                            EnviarATV(cartao.Bandeira, False)
                            NaoConfirmarTransacao()
                        End If
                        Throw ex
                    End Try
                End If

                ConcluirVendaPagamentoCupom(venda, cartao, transacao)
                ConcluirVendaMensagem(cartao, transacao, venda.Cliente, venda.MensagemAbastecimento)
                Application.DoEvents()
                ' ImprimirTransacoes reads element 0 of the pending list in its Finally, which is
                ' why the count is checked first. A cheque consultation prints as a management
                ' report. After printing the list is cleared, so the local transaction is replaced
                ' by the copy ImprimirTransacoes kept.
                If printer.TEF.Transacoes.Count > 0 And Not transacao Is Nothing Then
                    Try
                        ImprimirTransacoes(cartao.Bandeira, transacao.Tipo = CONSULTA_CHEQUE)
                        transacao = transacaoImpressa
                    Catch ex As Exception
                        Throw ex
                    End Try
                End If

                If Not transacao Is Nothing Then
                    ' A cheque consultation with no receipt lines leaves nothing printed, so the
                    ' manager's operator text is shown in a modal form.
                    If transacao.Tipo = CONSULTA_CHEQUE And transacao.QuantidadeLinhas = 0 Then
                        Try
                            Dim op As frmOperador = New frmOperador(transacao.TextoOperador)
                            op.ShowDialog()
                            Application.DoEvents()
                        Catch ex As Exception
                            Throw ex
                        End Try
                    End If
                End If

                ' Capture runs after printing and confirmation. A failure to read the coupon
                ' counter there cancels the transaction through TransacaoCancelamento.
                ConcluirVendaCapturarTransacao(venda, transacao, cartao)
                printer.TEF.TravarTeclado(False)
            Catch ex As Exception
                printer.TEF.TravarTeclado(False)
                Throw ex
            End Try

        End Sub

        ''' <summary>
        ''' List variant for sales whose manager transactions were already approved elsewhere. It
        ''' locks the keyboard and starts closing. On an abort it not-confirms all of them unless
        ''' the TEF API module is on. It then pays, writes messages, prints and confirms, and
        ''' captures each transaction. Receipts are printed only when the list is not empty.
        ''' </summary>
        Public Sub ConcluirVenda(ByRef venda As DataManager.Modelo.Pedido, transacoes As List(Of DataManager.ModeloTEF.TransacaoTD))

            Try
                Try

                    printer.TEF.TravarTeclado(True)

                    IniciarFechamantoCupom(venda.DescontoValor + venda.ValorDescontadoItem + venda.DescontoCupom, venda.ValorAcrescimoItens + venda.Acrescimo, venda.Itens)

                Catch ex As TEFAbortarOperacaoException
                    If Not MireriaConfig.Modulos_TEFApi Then
                        EnviarATV(String.Empty, False)
                        NaoConfirmarTransacoes(transacoes)
                    End If
                    Throw ex
                End Try

                ConcluirVendaPagamentoCupom(venda, transacoes)
                ConcluirVendaMensagem(transacoes, venda.Cliente, venda.MensagemAbastecimento)
                Application.DoEvents()

                If transacoes.Count > 0 Then
                    ImprimirTransacoes(transacoes)
                End If

                ConcluirVendaCapturarTransacao(venda, transacoes)

            Catch ex As Exception
                Throw ex
            End Try

        End Sub

        ''' <summary>
        ''' Variant without TEF: starts closing, registers each payment from the order's own payment
        ''' list, and writes the closing messages. A closing abort is rethrown without any manager
        ''' call.
        ''' </summary>
        Public Sub ConcluirVenda(ByRef venda As DataManager.Modelo.Pedido)

            Try
                printer.TEF.TravarTeclado(True)
                IniciarFechamantoCupom(venda.DescontoValor + venda.ValorDescontadoItem + venda.DescontoCupom, venda.ValorAcrescimoItens + venda.Acrescimo, venda.Itens)
            Catch ex2 As TEFAbortarOperacaoException
                Throw ex2
            End Try

            ConcluirVendaPagamentoCupom(venda)
            ConcluirVendaMensagem(venda.Cliente, venda.MensagemAbastecimento)

        End Sub

        ''' <summary>
        ''' Approves one card amount with the manager and returns the transaction, left pending for
        ''' the caller to confirm. A value of zero or less returns Nothing with no exchange. A
        ''' status other than approved raises TEFAbortarOperacaoException with the manager's text.
        ''' </summary>
        Public Overridable Function AprovarVenda(rede As String, valor As Decimal, aprovarAnterior As Boolean) As DataManager.ModeloTEF.TransacaoTD
            Try
                Dim transacao As DataManager.ModeloTEF.TransacaoTD = Nothing
                If valor > 0 Then

                    ConfigurarPastaGP(rede, printer.TEF.PathSolicitacao, printer.TEF.PathResposta)

                    ' Checks the manager, confirms whatever earlier transaction it still holds,
                    ' and checks again before the new request, with pauses between the exchanges.
                    ' Errors in that confirmation are swallowed by ConfirmarVenda.
                    EnviarATV(rede, True)
                    Thread.Sleep(1000)
                    ConfirmarVenda()
                    Thread.Sleep(500)
                    EnviarATV(rede, True)
                    Thread.Sleep(1000)

                    Dim venda_cartao As SolicitacaoCartaoTD = printer.TEF.CriarSolicitacaoCartao(MireriaConfig.TEF_FormaVinculadaCartao, valor)
                    transacao = printer.TEF.EnviarSolicitacao(venda_cartao)
                    Application.DoEvents()

                    If transacao.Status <> TRANSACAO_APROVADA Then
                        Throw New TEFAbortarOperacaoException(transacao.TextoOperador)
                    End If

                End If
                Return transacao

            Catch ex As Exception
                Throw ex
            End Try
        End Function

        ''' <summary>
        ''' Sends one confirmation for the transaction the manager holds. Unlike ConfirmarTransacao
        ''' it makes a single attempt, and any error ends the method quietly. The keyboard is
        ''' unlocked in every case through Finally, including after Return.
        ''' </summary>
        Public Overridable Sub ConfirmarVenda()
            Dim solicitacao As SolicitacaoConfirmacaoTD = printer.TEF.CriarSolicitacaoConfirmacao()

            While 1 = 1
                Try
                    BloquearTeclado(True)
                    printer.TEF.ConfirmarTransacao(solicitacao)
                    Return
                Catch ex As Exception
                    BloquearTeclado(False)
                    Exit While
                Finally
                    BloquearTeclado(False)
                End Try
            End While
        End Sub

        ''' <summary>
        ''' Registers the sale's payments on the open coupon, one EfetuarPagamento per payment form
        ''' with an amount. ValoresPagosPorForma is indexed by form: 0 cash, 1 cheque, 2 card, 3
        ''' duplicate, 4 offline TEF, 5 others, 7 gift credit, 9 ticket. Indexes 6 and 8 are not
        ''' registered here. The whole block is retried while the operator answers Yes, starting
        ''' again from cash.
        ''' </summary>
        Sub ConcluirVendaPagamentoCupom(ByRef venda As DataManager.Modelo.Pedido, c As DataManager.Modelo.Cartao, transacao As DataManager.ModeloTEF.TransacaoTD) Implements ITEFDiscado.ConcluirVendaPagamentoCupom
            Try

                While 1 = 1

                    If MireriaConfig.TEF_ECFOFF Then Exit While

                    Try
                        printer.TEF.TravarTeclado(True)
                        If venda.ValoresPagosPorForma()(0) > 0 Then
                            printer.Cupom.EfetuarPagamento("Dinheiro", venda.ValoresPagosPorForma()(0))
                        End If
                        If venda.ValoresPagosPorForma()(1) > 0 Then
                            printer.Cupom.EfetuarPagamento("CHEQUE", venda.ValoresPagosPorForma()(1))
                        End If
                        If venda.ValoresPagosPorForma()(3) > 0 Then
                            printer.Cupom.EfetuarPagamento(MireriaConfig.TEF_FormaVinculadaDuplicata, venda.ValoresPagosPorForma()(3))
                        End If
                        If venda.ValoresPagosPorForma()(4) > 0 Then
                            printer.Cupom.EfetuarPagamento(MireriaConfig.TEF_FormaVinculadaTEFOFF, venda.ValoresPagosPorForma()(4))
                        End If
                        If venda.ValoresPagosPorForma()(5) > 0 Then
                            printer.Cupom.EfetuarPagamento(MireriaConfig.TEF_FormaVinculadaOutros, venda.ValoresPagosPorForma()(5))
                        End If
                        ' An exchanged sale adds a TROCA payment formatted with two decimals in
                        ' the current culture, so 15.5 is sent as 15.50 with the culture's decimal
                        ' separator.
                        If venda.VendaTrocada Then
                            printer.Cupom.EfetuarPagamento("TROCA", venda.ValorTroca.ToString("0.00"))
                        End If

                        ' There is no "> 0" test here. The value is converted to Boolean, so any
                        ' nonzero amount, negative included, registers the gift credit payment.
                        If venda.ValoresPagosPorForma()(7) Then
                            printer.Cupom.EfetuarPagamento("CR.PRESENTE", venda.ValoresPagosPorForma()(7))
                        End If

                        If venda.ValoresPagosPorForma()(9) > 0 Then
                            printer.Cupom.EfetuarPagamento("TICKET", venda.ValoresPagosPorForma()(9))
                        End If

                        ' The card amount goes last. In POS mode, or with no manager transaction,
                        ' the sale's card total is used. With a manager transaction its own Valor
                        ' is used instead, registered as CHEQUE when the network is CHEQUE.
                        If venda.ValoresPagosPorForma()(2) > 0 Then
                            If MireriaConfig.TEF_HABILITAR_POS Then
                                printer.Cupom.EfetuarPagamento(MireriaConfig.TEF_FormaVinculadaCartao, venda.ValoresPagosPorForma()(2))
                            Else
                                If transacao Is Nothing Then
                                    printer.Cupom.EfetuarPagamento(MireriaConfig.TEF_FormaVinculadaCartao, venda.ValoresPagosPorForma()(2))
                                Else
                                    If c.Bandeira = "CHEQUE" Then
                                        printer.Cupom.EfetuarPagamento("CHEQUE", transacao.Valor)
                                    Else
                                        printer.Cupom.EfetuarPagamento(MireriaConfig.TEF_FormaVinculadaCartao, transacao.Valor)
                                    End If
                                End If
                            End If
                        End If
                        Exit While
                    Catch
                        printer.TEF.TravarTeclado(False)
                        ' No means the payment cannot be registered: the manager approval, if any,
                        ' is not confirmed and the operation is cancelled. Yes leaves the keyboard
                        ' unlocked and loops.
                        If MessageBox.Show("Impressora não responde. Tentar imprimir novamente?", "Mireria", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.No Then
                            printer.TEF.TravarTeclado(True)
                            If Not transacao Is Nothing Then
                                EnviarATV(c.Bandeira, False)
                                NaoConfirmarTransacao()
                            End If
                            Throw New TEFCancelarOperacaoException("Abortar operação.")
                        End If
                    Finally

                    End Try
                End While
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        Private Sub ConcluirVendaPagamentoCupom(ByRef venda As DataManager.Modelo.Pedido)
            Dim registrados As Integer = 0
            Try
                printer.TEF.TravarTeclado(True)
                While 1 = 1
                    Try
                        ' registrados counts payments already on the coupon. With three payments
                        ' and a failure on the second, registrados is 1, and Skip(1) on the retry
                        ' starts again at the second, so the first is not registered twice.
                        For Each pag As DataManager.Modelo.Pagamento In venda.Pagamentos.Skip(registrados)
                            printer.Cupom.EfetuarPagamento(DirectCast(pag.Tag, DataManager.Modelo.FormaPagamento).FormaECF, pag.ValorDigitado)
                            registrados += 1
                        Next
                        Exit While
                    Catch ex As Exception
                        printer.TEF.TravarTeclado(False)
                        ' Here No raises the printer error to the caller. Yes locks the keyboard
                        ' again and goes on from the payment that failed.
                        If MessageBox.Show("Impressora não responde. Tentar imprimir novamente?", "Mireria", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.No Then
                            Throw ex
                        Else
                            printer.TEF.TravarTeclado(True)
                        End If
                    End Try
                End While
            Finally

            End Try
        End Sub

        ''' <summary>
        ''' Same registration as the card variant, but for a list of transactions. The card total is
        ''' taken from the sale, and card is registered before gift credit and ticket. A No answer
        ''' not-confirms the whole list before cancelling.
        ''' </summary>
        Private Sub ConcluirVendaPagamentoCupom(ByRef venda As DataManager.Modelo.Pedido, transacoes As List(Of DataManager.ModeloTEF.TransacaoTD))
            Try
                While 1 = 1
                    If MireriaConfig.TEF_ECFOFF Then Exit While
                    Try
                        printer.TEF.TravarTeclado(True)
                        If venda.ValoresPagosPorForma()(0) > 0 Then
                            printer.Cupom.EfetuarPagamento("Dinheiro", venda.ValoresPagosPorForma()(0))
                        End If
                        If venda.ValoresPagosPorForma()(1) > 0 Then
                            printer.Cupom.EfetuarPagamento("CHEQUE", venda.ValoresPagosPorForma()(1))
                        End If
                        If venda.ValoresPagosPorForma()(3) > 0 Then
                            printer.Cupom.EfetuarPagamento(MireriaConfig.TEF_FormaVinculadaDuplicata, venda.ValoresPagosPorForma()(3))
                        End If
                        If venda.ValoresPagosPorForma()(4) > 0 Then
                            printer.Cupom.EfetuarPagamento(MireriaConfig.TEF_FormaVinculadaTEFOFF, venda.ValoresPagosPorForma()(4))
                        End If
                        If venda.ValoresPagosPorForma()(5) > 0 Then
                            printer.Cupom.EfetuarPagamento(MireriaConfig.TEF_FormaVinculadaOutros, venda.ValoresPagosPorForma()(5))
                        End If
                        If venda.VendaTrocada Then
                            printer.Cupom.EfetuarPagamento("TROCA", venda.ValorTroca)
                        End If
                        If venda.ValoresPagosPorForma()(2) > 0 Then
                            printer.Cupom.EfetuarPagamento(MireriaConfig.TEF_FormaVinculadaCartao, venda.ValoresPagosPorForma()(2))
                        End If
                        If venda.ValoresPagosPorForma()(7) > 0 Then
                            printer.Cupom.EfetuarPagamento("CR.PRESENTE", venda.ValoresPagosPorForma()(7))
                        End If
                        If venda.ValoresPagosPorForma()(9) > 0 Then
                            printer.Cupom.EfetuarPagamento("TICKET", venda.ValoresPagosPorForma()(9))
                        End If
                        Exit While
                    Catch
                        printer.TEF.TravarTeclado(False)
                        If MessageBox.Show("Impressora não responde. Tentar imprimir novamente?", "Mireria", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.No Then
                            printer.TEF.TravarTeclado(True)
                            EnviarATV(String.Empty, False)
                            NaoConfirmarTransacoes(transacoes)
                            Throw New TEFCancelarOperacaoException("Abortar operação.")
                        End If
                    Finally

                    End Try
                End While
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' Copies a manager transaction into a new record on the order's TransacoesTefOn list. With
        ''' PAF-ECF enabled, the coupon counter CCF is read first. If that read fails, the
        ''' transaction is cancelled with the manager and UltimaTransacaoCanceladaException is
        ''' raised. Any other error while copying is logged and the record is left out.
        ''' </summary>
        Private Sub ConcluirVendaCapturarTransacao(ByRef venda As DataManager.Modelo.Pedido, transacao As DataManager.ModeloTEF.TransacaoTD, cartao As DataManager.Modelo.Cartao) Implements ITEFDiscado.ConcluirVendaCapturarTransacao
            ' A missing transaction becomes an empty record so the copies below have fields to
            ' read. In that case Valor falls back to the sale total.
            If transacao Is Nothing Then
                transacao = New DataManager.ModeloTEF.TransacaoTD
            End If

            Dim t As DataManager.ModeloTEF.TransacaoTD = New DataManager.ModeloTEF.TransacaoTD

            If MireriaConfig.HabilitarPAFECF = True Then
                Try
                    t.CCF = printer.Cupom.CCF
                Catch ex As Exception
                    If Not transacao Is Nothing Then
                        Dim dev As New DataManager.ModeloTEF.TransacaoTD()
                        dev.NSU = transacao.NSU
                        ' The cancellation record takes its network from Administradora here,
                        ' while the list variant uses Rede.
                        dev.Rede = transacao.Administradora
                        dev.Valor = transacao.Valor
                        dev.Data = transacao.Data
                        dev.Hora = transacao.Hora
                        TransacaoCancelamento(dev)
                        ' Raised from the catch, outside the second Try, so it goes straight to
                        ' the caller after TransacaoCancelamento. TransacaoCancelamento shows its
                        ' own errors rather than raising them.
                        Throw New UltimaTransacaoCanceladaException("Última transação cancelada.")
                    End If
                End Try
            End If

            Try
                t.Bandeira = transacao.Rede
                t.Rede = transacao.Administradora
                ' A zero value, as with the empty record, takes the order total instead. IIf
                ' evaluates both branches before choosing.
                t.Valor = IIf(transacao.Valor = 0, venda.ValorTotal, transacao.Valor)
                t.Data = transacao.Data
                t.Hora = transacao.Hora
                t.NSU = transacao.NSU
                t.ViaCliente = transacao.ViaClienteImpressa
                t.ViaEstabelecimento = transacao.ViaEstabelecimentoImpressa
                ' Doc is the authorization code, or the NSU when the code is empty.
                If transacao.CodigoAutorizacao = String.Empty Then
                    t.Doc = transacao.NSU
                Else
                    t.Doc = transacao.CodigoAutorizacao
                End If

                ' VB compares a String with Nothing as if Nothing were empty, so a null, an empty
                ' or a "00" installment count all end up as 1. A value such as "03" is kept as
                ' given.
                If transacao.QuantidadeParcelas <> Nothing Then
                    If transacao.QuantidadeParcelas = String.Empty Then
                        t.QuantidadeParcelas = 1
                    ElseIf transacao.QuantidadeParcelas = "00" Then
                        t.QuantidadeParcelas = 1
                    Else
                        t.QuantidadeParcelas = transacao.QuantidadeParcelas
                    End If
                Else
                    t.QuantidadeParcelas = 1
                End If

                If transacao.TipoParcelamento <> Nothing Then
                    If transacao.TipoParcelamento = String.Empty Then
                        t.TipoParcelamento = 0
                    Else
                        ' CByte raises on a non-numeric or out-of-range value such as "300". That
                        ' error is logged below and the record is not added.
                        t.TipoParcelamento = CByte(transacao.TipoParcelamento)
                    End If
                Else
                    t.TipoParcelamento = 0
                End If

                If transacao.Tipo = String.Empty Then
                    ' A transaction without a type is recorded with type "99".
                    t.Tipo = "99"
                Else
                    t.Tipo = transacao.Tipo
                End If

                venda.TransacoesTefOn.Add(t)
            Catch ex As UltimaTransacaoCanceladaException
                Dim CustomKey = $"{ToString()}.{System.Reflection.MethodBase.GetCurrentMethod().Name}"
                ex.Data.Add(CustomKey, CustomKey)
                Throw ex
            Catch ex As Exception
                ' Logged and swallowed, so the sale goes on without this record.
                LogException.Main(ex, "", True)
            End Try

        End Sub

        ''' <summary>
        ''' List variant of the capture. The Try wraps the whole loop, so a failure copying the
        ''' second of three transactions logs the error and the third is not added either. A failed
        ''' CCF read cancels the transaction being copied at that point and stops the loop.
        ''' </summary>
        Private Sub ConcluirVendaCapturarTransacao(ByRef venda As DataManager.Modelo.Pedido, transacoes As List(Of DataManager.ModeloTEF.TransacaoTD))
            Try
                For Each transacao As DataManager.ModeloTEF.TransacaoTD In transacoes
                    Dim t As DataManager.ModeloTEF.TransacaoTD = New DataManager.ModeloTEF.TransacaoTD

                    If MireriaConfig.HabilitarPAFECF = True Then
                        Try
                            t.CCF = printer.Cupom.CCF
                        Catch ex As Exception
                            If Not transacao Is Nothing Then
                                Dim dev As New DataManager.ModeloTEF.TransacaoTD()
                                dev.NSU = transacao.NSU
                                dev.Rede = transacao.Rede
                                dev.Valor = transacao.Valor
                                dev.Data = transacao.Data
                                dev.Hora = transacao.Hora
                                TransacaoCancelamento(dev)
                                Throw New UltimaTransacaoCanceladaException("Última transação cancelada.")
                            End If
                        End Try
                    End If

                    t.Bandeira = transacao.Rede
                    t.Rede = transacao.Administradora
                    t.Valor = transacao.Valor
                    t.Data = transacao.Data
                    t.Hora = transacao.Hora
                    t.NSU = transacao.NSU
                    t.ViaCliente = transacao.ViaClienteImpressa
                    t.ViaEstabelecimento = transacao.ViaEstabelecimentoImpressa

                    If transacao.CodigoAutorizacao = String.Empty Then
                        t.Doc = transacao.NSU
                    Else
                        t.Doc = transacao.CodigoAutorizacao
                    End If

                    If transacao.QuantidadeParcelas <> Nothing Then
                        If transacao.QuantidadeParcelas = String.Empty Then
                            t.QuantidadeParcelas = 1
                        ElseIf transacao.QuantidadeParcelas = "00" Or transacao.QuantidadeParcelas = "0" Then
                            t.QuantidadeParcelas = 1
                        Else
                            t.QuantidadeParcelas = transacao.QuantidadeParcelas
                        End If
                    Else
                        t.QuantidadeParcelas = 1
                    End If

                    If transacao.TipoParcelamento <> Nothing Then
                        If transacao.TipoParcelamento = String.Empty Then
                            t.TipoParcelamento = 0
                        Else
                            t.TipoParcelamento = CByte(transacao.TipoParcelamento)
                        End If
                    Else
                        t.TipoParcelamento = 0
                    End If

                    If transacao.Tipo = String.Empty Then
                        t.Tipo = "99"
                    Else
                        t.Tipo = transacao.Tipo
                    End If

                    venda.TransacoesTefOn.Add(t)
                Next
            Catch ex As UltimaTransacaoCanceladaException
                Dim CustomKey = $"{ToString()}.{System.Reflection.MethodBase.GetCurrentMethod().Name}"
                ex.Data.Add(CustomKey, CustomKey)
                Throw ex
            Catch ex As Exception
                LogException.Main(ex, "", True)
            End Try
        End Sub

        ''' <summary>
        ''' Finishes the coupon with the closing messages. These are an integrity line built from
        ''' Informacoes.MD5, then either the session's coupon message split into printable lines or
        ''' the default message when none is set, then the fuel message when given.
        ''' </summary>
        Sub ConcluirVendaMensagem(cartao As DataManager.Modelo.Cartao, transacao As DataManager.ModeloTEF.TransacaoTD, Optional cliente As DataManager.Modelo.Cliente = Nothing, Optional mensagemAbastecimento As String = Nothing) Implements ITEFDiscado.ConcluirVendaMensagem
            Try
                Dim mensagens As ArrayList = New ArrayList()
                Dim msg As List(Of String) = New List(Of String)
                ' Keeps only fragments longer than two characters, which drops blank lines and
                ' leftover line breaks. TrataMensagem then wraps long lines to the printer width.
                msg = Sessao.MsgCupomFiscal.Split(vbCrLf).Where(Function(f) Len(f.ToString) > 2).ToList
                TrataMensagem(msg)
                If Sessao.MsgCupomFiscal = String.Empty Then
                    mensagens.Add(Informacoes.MD5 & Fiscal.ECF.STR_MSG_PADRAO)
                Else
                    mensagens.Add(Informacoes.MD5 & vbCrLf)
                    mensagens.AddRange(msg)
                End If

                ' The fuel message is added last, after a line break, so it prints below the
                ' session message.
                If Not mensagemAbastecimento Is Nothing Then
                    mensagens.Add(vbCrLf & mensagemAbastecimento)
                End If

                ' Retried while the operator answers Yes. No with a manager transaction
                ' not-confirms it, and the operation is then cancelled either way.
                While 1 = 1
                    If MireriaConfig.TEF_ECFOFF Then Exit While
                    Try
                        printer.Cupom.TerminarFechamento(mensagens, cliente)
                        Exit While
                    Catch ex As Exception
                        printer.TEF.TravarTeclado(False)
                        If MessageBox.Show("Impressora não responde. Tentar imprimir novamente?", "Mireria", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.No Then
                            If Not transacao Is Nothing Then
                                printer.TEF.TravarTeclado(True)
                                EnviarATV(cartao.Bandeira, False)
                                NaoConfirmarTransacao()
                            End If
                            Throw New TEFCancelarOperacaoException("Abortar operação.")
                        End If
                    Finally

                    End Try
                End While
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' Variant without TEF: a null session message is read as empty, and a No answer rethrows
        ''' the printer's own exception instead of cancelling.
        ''' </summary>
        Private Sub ConcluirVendaMensagem(Optional cliente As DataManager.Modelo.Cliente = Nothing, Optional mensagemAbastecimento As String = Nothing)
            Try
                Dim mensagens As ArrayList = New ArrayList()
                Dim msg As List(Of String) = New List(Of String)
                msg = If(Sessao.MsgCupomFiscal, String.Empty).Split(vbCrLf).Where(Function(f) Len(f.ToString) > 2).ToList
                TrataMensagem(msg)
                If Sessao.MsgCupomFiscal = String.Empty Then
                    mensagens.Add(Informacoes.MD5 & Fiscal.ECF.STR_MSG_PADRAO)
                Else
                    mensagens.Add(Informacoes.MD5 & vbCrLf)
                    mensagens.AddRange(msg)
                End If

                If Not mensagemAbastecimento Is Nothing Then
                    mensagens.Add(vbCrLf & mensagemAbastecimento)
                End If

                While 1 = 1
                    If MireriaConfig.TEF_ECFOFF Then Exit While
                    Try
                        printer.Cupom.TerminarFechamento(mensagens, cliente)
                        Exit While
                    Catch ex As Exception
                        printer.TEF.TravarTeclado(False)
                        If MessageBox.Show("Impressora não responde. Tentar imprimir novamente?", "Mireria", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.No Then
                            Throw ex
                        End If
                    Finally

                    End Try
                End While
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' List variant: a null session message is replaced in the session itself with an empty
        ''' string before splitting. A No answer not-confirms the whole list before cancelling.
        ''' </summary>
        Private Sub ConcluirVendaMensagem(transacoes As List(Of DataManager.ModeloTEF.TransacaoTD), Optional cliente As DataManager.Modelo.Cliente = Nothing, Optional mensagemAbastecimento As String = Nothing)

            Try
                Dim mensagens As ArrayList = New ArrayList()
                Dim msg As List(Of String) = New List(Of String)

                If Sessao.MsgCupomFiscal Is Nothing Then
                    Sessao.MsgCupomFiscal = String.Empty
                End If

                msg = Sessao.MsgCupomFiscal.Split(vbCrLf).Where(Function(f) Len(f.ToString) > 2).ToList
                TrataMensagem(msg)
                If Sessao.MsgCupomFiscal = String.Empty Then
                    mensagens.Add(Informacoes.MD5 & Fiscal.ECF.STR_MSG_PADRAO)
                Else
                    mensagens.Add(Informacoes.MD5 & vbCrLf)
                    mensagens.AddRange(msg)
                End If

                If Not mensagemAbastecimento Is Nothing Then
                    mensagens.Add(vbCrLf & mensagemAbastecimento)
                End If

                While 1 = 1
                    If MireriaConfig.TEF_ECFOFF Then Exit While
                    Try
                        printer.Cupom.TerminarFechamento(mensagens, cliente)
                        Exit While
                    Catch ex As Exception
                        printer.TEF.TravarTeclado(False)
                        If MessageBox.Show("Impressora não responde. Tentar imprimir novamente?", "Aviso", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.No Then
                            printer.TEF.TravarTeclado(True)
                            EnviarATV(String.Empty, False)
                            NaoConfirmarTransacoes(transacoes)
                            Throw New TEFCancelarOperacaoException("Abortar operação.")
                        End If
                    Finally

                    End Try
                End While
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' Wraps lines to 56 characters in place. The first line over the limit is cut at 56, the
        ''' rest is inserted after it, and the method restarts on the changed list. A 130-character
        ''' line becomes 56, 56 and 18. Lines of 56 or fewer stay unchanged.
        ''' </summary>
        Private Sub TrataMensagem(ByRef msg As List(Of String))
            Dim indice As Integer = 0
            For Each l As String In msg.ToList()
                If Len(l) > 56 Then
                    msg(indice) = l.Substring(0, 56)
                    msg.Insert(indice + 1, l.Substring(56, Len(l) - 56))
                    TrataMensagem(msg)
                    Exit For
                End If
                indice += 1
            Next
        End Sub

        ''' <summary>
        ''' Chooses request and response paths by network: the full NOME_HIPER_COMPLETO name gets
        ''' the HT paths and anything else the TD paths. Only req is ByRef, so only the request path
        ''' reaches the caller.
        ''' </summary>
        Sub ConfigurarPastaGP(nomeCartao As String, ByRef req As String, resp As String) Implements ITEFDiscado.ConfigurarPastaGP
            Try
                If nomeCartao = NOME_HIPER_COMPLETO Then
                    req = MireriaConfig.TEF_HTREQ
                    resp = MireriaConfig.TEF_HTRESP
                Else
                    req = MireriaConfig.TEF_TDREQ
                    resp = MireriaConfig.TEF_TDRESP
                End If
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' Retries the confirmation until the manager accepts it, showing each error. An inactive
        ''' manager is shown as information, other errors as errors. Success is the only exit, and
        ''' the keyboard is unlocked after every attempt through Finally.
        ''' </summary>
        Public Sub ConfirmarTransacao() Implements ITEFDiscado.ConfirmarTransacao
            Dim solicitacao As SolicitacaoConfirmacaoTD = printer.TEF.CriarSolicitacaoConfirmacao()

            While 1 = 1
                Try
                    BloquearTeclado(True)
                    printer.TEF.ConfirmarTransacao(solicitacao)
                    Return
                Catch ex As TEFGerenciadorInativoException
                    BloquearTeclado(False)
                    MessageBox.Show(ex.Message, "Mireria", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Catch ex As Exception
                    BloquearTeclado(False)
                    MessageBox.Show(ex.Message, "Mireria", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Application.DoEvents()
                Finally
                    BloquearTeclado(False)
                End Try
            End While

        End Sub

        ''' <summary>
        ''' Runs the pending-transaction cleanup only when the manager still lists transactions.
        ''' Exceptions from the cleanup reach the caller.
        ''' </summary>
        Public Overridable Sub DocumentosPendentes() Implements ITEFDiscado.DocumentosPendentes
            Dim qtd As Integer = printer.TEF.Transacoes.Count
            If (qtd > 0) Then
                Try
                    CancelarTransacaoPendente()
                Catch ex As TEFExceptionTD
                    Throw ex
                End Try
            End If
        End Sub

        ''' <summary>
        ''' When the manager is active this waits half a second before the next exchange. The
        ''' keyboard is unlocked on the error path, and the error goes to the caller.
        ''' </summary>
        Sub EnviarATV(r As String, retornarException As Boolean) Implements ITEFDiscado.EnviarATV
            Try
                ' When retornarException is False, an inactive manager is ignored and the method
                ' returns at once with no pause.
                If Not GerenciadorAtivo(r) Then
                    If retornarException Then
                        Throw New TEFGerenciadorInativoException("Gerenciador padrão não está ativo.")
                    End If
                Else
                    Thread.Sleep(500)
                End If
            Catch ex As Exception
                printer.TEF.TravarTeclado(False)
                Throw
            End Try
        End Sub

        ''' <summary>
        ''' Points printer.TEF at the request and response paths for this network and probes the
        ''' manager. Any exception from the probe means inactive. The paths stay set afterwards, so
        ''' later requests go to the manager probed here. The keyboard is locked for the probe and
        ''' unlocked in Finally, whichever way it ends.
        ''' </summary>
        Public Function GerenciadorAtivo(rede As String) As Boolean Implements ITEFDiscado.GerenciadorAtivo
            If rede = NOME_HIPER_COMPLETO Or rede = NOME_HIPER Then
                printer.TEF.PathSolicitacao = MireriaConfig.TEF_HTREQ
                printer.TEF.PathResposta = MireriaConfig.TEF_HTRESP
            Else
                printer.TEF.PathSolicitacao = MireriaConfig.TEF_TDREQ
                printer.TEF.PathResposta = MireriaConfig.TEF_TDRESP
            End If

            printer.TEF.TravarTeclado(True)
            Try
                printer.TEF.GerenciadorAtivo()
            Catch exc As Exception
                Return False
            Finally
                printer.TEF.TravarTeclado(False)
            End Try

            Return True
        End Function


        ''' <summary>
        ''' Prints the receipts of the pending transactions on the fiscal printer, showing each
        ''' one's operator text in a progress form. With PAF-ECF enabled it saves an R06 record for
        ''' each printed receipt. A print failure lets the operator either retry from the first
        ''' transaction as a management report or cancel with TEFCancelarOperacaoException.
        ''' </summary>
        Public Sub ImprimirComprovantes(gerencial As Boolean) Implements ITEFDiscado.ImprimirComprovantes

            printer.TEF.CorteParcialEntreComprovantes = True
            printer.TEF.TimeoutEntreComprovantes = 2
            printer.TEF.TravarTeclado(True)

            Dim frmImp As frmImpressaoTEF = New frmImpressaoTEF()
            ' Reads element 0 before the loop, so the pending list must not be empty when this is
            ' called.
            frmImp.lblMensagem.Text = printer.TEF.Transacoes(0).TextoOperador
            frmImp.Show()

            Application.DoEvents()
            Dim reimpressaoCupom As Boolean
            Dim reimpressaoGerencial As Boolean

            ' Step 0 leaves the counter still. It moves only through the explicit increment after
            ' a transaction or the reset to zero on a retry. The end bound is taken once, when the
            ' loop starts.
            For i As Integer = 0 To printer.TEF.Transacoes.Count - 1 Step 0
                Try
                    frmImp.lblMensagem.Text = printer.TEF.Transacoes(i).TextoOperador
                    ' Transactions without receipt lines print nothing and only advance the
                    ' counter.
                    If printer.TEF.Transacoes(i).QuantidadeLinhas > 0 Then
                        ' reimpressaoCupom (retry after a fiscal-coupon print) and
                        ' reimpressaoGerencial (retry after a management-report print) make the next
                        ' successful pass first save an R06 record for the document that was open
                        ' when printing failed. The record is CC or RG to match, and the flag is then
                        ' cleared.
                        If reimpressaoCupom = True Then
                            Try
                                If MireriaConfig.HabilitarPAFECF = True Then
                                    mECF = Fiscal.ECF.GetInstancia()
                                    Dim R06 As DataManager.ModeloPAF.R06 = New DataManager.ModeloPAF.R06()
                                    R06.COO = mECF.NumeroCupom
                                    R06.GNF = Integer.Parse(mECF.GNF).ToString("000000")
                                    R06.GRG = "000000"
                                    R06.CDC = Integer.Parse(mECF.CDC).ToString("0000")
                                    R06.Denominacao = Modelos.PAF.Docs.TipoDocumentos.CC.ToString
                                    R06.DataFinalEmissao = mECF.DataEmissaoRodape.ToString("yyyyMMdd")
                                    R06.HoraFinalEmissao = mECF.HoraEmissaoRodape
                                    R06.DataReferencia = mECF.DataMovimento
                                    R06.NumeroFabricacao = mECF.NumeroFabricacao
                                    R06.MFAdicional = mECF.MFAdicional
                                    R06.ModeloECF = mECF.ModeloECF
                                    R06.NumeroUsuario = mECF.NumeroUsuario.ToString("00")
                                    R06.LojaOrigem = Sessao.EmpresaLogada.Nome
                                    PAFCore.GetInstancia.SalvarRegistroR06(R06)
                                    reimpressaoCupom = False
                                End If
                            Catch
                            End Try
                        ElseIf reimpressaoGerencial Then
                            Try
                                If MireriaConfig.HabilitarPAFECF = True Then
                                    mECF = Fiscal.ECF.GetInstancia()
                                    Dim R06 As DataManager.ModeloPAF.R06 = New DataManager.ModeloPAF.R06()
                                    R06.COO = mECF.NumeroCupom
                                    R06.GNF = Integer.Parse(mECF.GNF).ToString("000000")
                                    R06.GRG = Integer.Parse(mECF.GRG).ToString("000000")
                                    R06.CDC = "0000"
                                    R06.Denominacao = Modelos.PAF.Docs.TipoDocumentos.RG.ToString
                                    R06.DataFinalEmissao = mECF.DataEmissaoRodape.ToString("yyyyMMdd")
                                    R06.HoraFinalEmissao = mECF.HoraEmissaoRodape
                                    R06.DataReferencia = mECF.DataMovimento
                                    R06.NumeroFabricacao = mECF.NumeroFabricacao
                                    R06.MFAdicional = mECF.MFAdicional
                                    R06.ModeloECF = mECF.ModeloECF
                                    R06.NumeroUsuario = mECF.NumeroUsuario.ToString("00")
                                    R06.LojaOrigem = Sessao.EmpresaLogada.Nome
                                    PAFCore.GetInstancia.SalvarRegistroR06(R06)
                                    reimpressaoGerencial = False
                                End If
                            Catch
                            End Try
                        End If
                        ' The R06 record is built after printing from the printer's current
                        ' counters. With gerencial the report counter GRG is filled and CDC
                        ' zeroed; otherwise GRG is zeroed and CDC filled. Failures while saving it
                        ' are ignored so printing goes on.
                        printer.TEF.Imprimir(printer.TEF.GetTransacoes(i), gerencial)
                        Try
                            If MireriaConfig.HabilitarPAFECF = True Then
                                mECF = Fiscal.ECF.GetInstancia()
                                Dim R06 As DataManager.ModeloPAF.R06 = New DataManager.ModeloPAF.R06()
                                R06.COO = mECF.NumeroCupom
                                R06.GNF = Integer.Parse(mECF.GNF).ToString("000000")
                                R06.GRG = IIf(gerencial, Integer.Parse(mECF.GRG).ToString("000000"), "000000")
                                R06.CDC = IIf(gerencial, "0000", Integer.Parse(mECF.CDC).ToString("0000"))
                                R06.Denominacao = IIf(gerencial, Modelos.PAF.Docs.TipoDocumentos.RG, Modelos.PAF.Docs.TipoDocumentos.CC).ToString
                                R06.DataFinalEmissao = mECF.DataEmissaoRodape.ToString("yyyyMMdd")
                                R06.HoraFinalEmissao = mECF.HoraEmissaoRodape
                                R06.DataReferencia = mECF.DataMovimento
                                R06.NumeroFabricacao = mECF.NumeroFabricacao
                                R06.MFAdicional = mECF.MFAdicional
                                R06.ModeloECF = mECF.ModeloECF
                                R06.NumeroUsuario = mECF.NumeroUsuario.ToString("00")
                                R06.LojaOrigem = Sessao.EmpresaLogada.Nome
                                PAFCore.GetInstancia.SalvarRegistroR06(R06)
                            End If
                        Catch
                        End Try
                    End If
                    i += 1
                Catch TEFExceptionTD As TEFExceptionTD
                    printer.TEF.TravarTeclado(False)
                    LogException.Main(TEFExceptionTD, "", True)
                    If MessageBox.Show("Impressora não responde. Tentar imprimir novamente?", "Mireria", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.Yes Then
                        Application.DoEvents()
                        If Not gerencial Then
                            reimpressaoCupom = True
                        Else
                            reimpressaoGerencial = True
                        End If
                        gerencial = True
                        i = 0
                        printer.TEF.TravarTeclado(True)
                        Continue For
                    Else
                        ' No closes the progress form and cancels. The keyboard stays unlocked
                        ' from the step above.
                        frmImp.Dispose()
                        Application.DoEvents()
                        Throw New TEFCancelarOperacaoException("Comprovante não foi impresso, operação será cancelada.")
                    End If
                Finally

                End Try
            Next
            printer.TEF.TravarTeclado(False)
            frmImp.Dispose()
        End Sub

        ''' <summary>
        ''' Prints a given list of transactions in one call, retrying while the operator answers
        ''' Yes. imprimirGerencial is ByRef: after the first failure it is set to True, so retries
        ''' print as management reports and the caller sees the change.
        ''' </summary>
        Public Sub ImprimirComprovante(ByRef transacoes As List(Of DataManager.ModeloTEF.TransacaoTD), Optional ByRef imprimirGerencial As Boolean = False)
            printer.TEF.CorteParcialEntreComprovantes = True
            printer.TEF.TimeoutEntreComprovantes = 2
            printer.TEF.TravarTeclado(True)

            While 1 = 1
                Try
                    printer.TEF.Imprimir(transacoes, imprimirGerencial)
                    Exit While
                Catch ex As TEFExceptionTD
                    printer.TEF.TravarTeclado(False)
                    LogException.Main(ex, "", True)
                    imprimirGerencial = True
                    If MessageBox.Show("Impressora não responde. Tentar imprimir novamente?", "Mireria", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.Yes Then
                        Application.DoEvents()
                        printer.TEF.TravarTeclado(True)
                    Else
                        Application.DoEvents()
                        Throw New TEFCancelarOperacaoException("Comprovante não foi impresso, operação será cancelada.")
                    End If
                Finally

                End Try
            End While

            printer.TEF.TravarTeclado(False)
        End Sub

        ''' <summary>
        ''' Prints each buffered line in one management report, opened before the lines and closed
        ''' after them.
        ''' </summary>
        Public Sub ImprimirDuplicata(buffer As MensagemDuplicata) Implements ITEFDiscado.ImprimirDuplicata
            printer.Cupom.AbrirGerencial()
            For Each linha As String In buffer.Bufffer
                printer.Cupom.ImprimirLinhaRelatorio(linha, True, Fiscal.Tipos.TipoRelatorio.Gerencial, Fiscal.Tipos.FonteECF.TipoFonte.Padrao)
            Next
            printer.Cupom.FecharRelatorio(Fiscal.Tipos.TipoRelatorio.Gerencial)
        End Sub

        Public Sub ImprimirConferenciaPedido(buffer As MensagemConferenciaPedido) Implements ITEFDiscado.ImprimirConferenciaPedido

            Try
                printer.Cupom.AbrirGerencial()
                For Each linhaPM As PrintManager.LinhaImpressao In buffer.Buffer
                    ImprimirLinhaRelatorioPM(linhaPM, Fiscal.Tipos.TipoRelatorio.Gerencial)
                Next
                printer.Cupom.FecharRelatorio(Fiscal.Tipos.TipoRelatorio.Gerencial)
            Catch ex As Exception
                Throw ex
            End Try

        End Sub

        ''' <summary>
        ''' Maps the line's font style to a printer font. Only plain bold, italic and regular match;
        ''' combined styles or underline leave tipoFonte at the enum's default value. A line break
        ''' is appended to each line.
        ''' </summary>
        Private Sub ImprimirLinhaRelatorioPM(ByVal linhaPrintManager As PrintManager.LinhaImpressao, Optional tipoDocumento As Fiscal.Tipos.TipoRelatorio = Fiscal.Tipos.TipoRelatorio.Gerencial)
            Dim tipoFonte As Fiscal.Tipos.FonteECF.TipoFonte
            Select Case linhaPrintManager.Formatacao.Estilo
                Case Drawing.FontStyle.Bold
                    tipoFonte = Fiscal.Tipos.FonteECF.TipoFonte.Negrito
                Case Drawing.FontStyle.Italic
                    tipoFonte = Fiscal.Tipos.FonteECF.TipoFonte.Italico
                Case Drawing.FontStyle.Regular
                    tipoFonte = Fiscal.Tipos.FonteECF.TipoFonte.Padrao
            End Select

            printer.Cupom.ImprimirLinhaRelatorio(linhaPrintManager.Texto + vbCrLf, True, tipoDocumento, tipoFonte)
        End Sub

        ''' <summary>
        ''' Approves a card amount with the manager, then prints and confirms its receipts as
        ''' management reports. With NFC-e or SAT it also prints the client and establishment copies
        ''' as two separate reports. The card's installments are updated from the manager, and the
        ''' transaction is returned through mtransacao.
        ''' </summary>
        Public Sub ImprimirRecebimento(ByRef c As DataManager.Modelo.Cartao, Optional ByRef mtransacao As DataManager.ModeloTEF.TransacaoTD = Nothing) Implements ITEFDiscado.ImprimirRecebimento
            Try

                Dim venda_tef As DataManager.ModeloTEF.TransacaoTD = Nothing

                ConfigurarPastaGP(c.Bandeira, printer.TEF.PathSolicitacao, printer.TEF.PathResposta)

                EnviarATV(c.Bandeira, True)

                Dim solicitacao As SolicitacaoCartaoTD = printer.TEF.CriarSolicitacaoCartao(MireriaConfig.TEF_FormaVinculadaCartao, Decimal.Parse(c.Valor, New System.Globalization.CultureInfo("pt-BR")))

                venda_tef = printer.TEF.EnviarSolicitacao(solicitacao)
                Application.DoEvents()

                If venda_tef.Status <> TRANSACAO_APROVADA Then
                    Throw New TEFAbortarOperacaoException(venda_tef.TextoOperador)
                End If

                Thread.Sleep(500)
                Application.DoEvents()

                ' The pending list must hold something here, because ImprimirTransacoes keeps its
                ' first entry while clearing it.
                If printer.TEF.Transacoes.Count > 0 Then
                    Try
                        ImprimirTransacoes(c.Bandeira, True)
                    Catch ex As Exception
                        Throw ex
                    End Try
                End If

                If MireriaConfig.NFCe_Ativado Or MireriaConfig.SAT_Ativado Then

                    ' Fills empty copies from the receipt lines first, so the two reports below
                    ' have something to print.
                    ValidarInformacaoComprovantes(venda_tef)

                    Fiscal.ECF.GetInstancia.AbrirGerencial(Fiscal.Tipos.Gerenciais.Geral)
                    For Each linha As String In venda_tef.ViaCliente
                        Fiscal.ECF.GetInstancia.ImprimirLinhaRelatorio(linha, True, Fiscal.Tipos.TipoRelatorio.Gerencial, Fiscal.Tipos.FonteECF.TipoFonte.Padrao)
                    Next
                    Fiscal.ECF.GetInstancia.FecharRelatorio(Fiscal.Tipos.TipoRelatorio.Gerencial)

                    Fiscal.ECF.GetInstancia.AbrirGerencial(Fiscal.Tipos.Gerenciais.Geral)
                    For Each linha As String In venda_tef.ViaEstabelecimento
                        Fiscal.ECF.GetInstancia.ImprimirLinhaRelatorio(linha, True, Fiscal.Tipos.TipoRelatorio.Gerencial, Fiscal.Tipos.FonteECF.TipoFonte.Padrao)
                    Next
                    Fiscal.ECF.GetInstancia.FecharRelatorio(Fiscal.Tipos.TipoRelatorio.Gerencial)
                End If
                ' Installments are copied to the card only when the manager returned some. An
                ' empty value keeps the card's own.
                If venda_tef.QuantidadeParcelas <> String.Empty Then
                    c.Parcelas = venda_tef.QuantidadeParcelas
                End If

                mtransacao = venda_tef
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' For NFC-e or SAT only: a client or establishment copy that came back empty is filled
        ''' from LinhasComprovante with line breaks removed. The removal is done in place, so
        ''' LinhasComprovante itself also loses its line breaks.
        ''' </summary>
        Private Sub ValidarInformacaoComprovantes(ByRef mTransacao As DataManager.ModeloTEF.TransacaoTD)

            If Not MireriaConfig.NFCe_Ativado And Not MireriaConfig.SAT_Ativado Then
                Exit Sub
            End If

            If mTransacao.ViaCliente.Count = 0 Then
                If mTransacao.LinhasComprovante.Count > 0 Then
                    For i As Integer = 0 To mTransacao.LinhasComprovante.Count - 1
                        mTransacao.LinhasComprovante(i) = mTransacao.LinhasComprovante(i).ToString.Replace(vbCrLf, String.Empty)
                    Next
                    mTransacao.ViaCliente.AddRange(mTransacao.LinhasComprovante)
                End If
            End If

            If mTransacao.ViaEstabelecimento.Count = 0 Then
                If mTransacao.LinhasComprovante.Count > 0 Then
                    For i As Integer = 0 To mTransacao.LinhasComprovante.Count - 1
                        mTransacao.LinhasComprovante(i) = mTransacao.LinhasComprovante(i).ToString.Replace(vbCrLf, String.Empty)
                    Next
                    mTransacao.ViaEstabelecimento.AddRange(mTransacao.LinhasComprovante)
                End If
            End If
        End Sub

        ''' <summary>
        ''' Prints the pending receipts on the ECF when neither NFC-e nor SAT is on, then confirms
        ''' with the manager. A cancelled print not-confirms the transaction and rethrows. gerencial
        ''' is ByRef and can come back True after a retry.
        ''' </summary>
        Public Sub ImprimirTransacoes(Optional rede As String = "", Optional ByRef gerencial As Boolean = False) Implements ITEFDiscado.ImprimirTransacoes

            Try
                Try
                    If Not MireriaConfig.NFCe_Ativado And Not MireriaConfig.SAT_Ativado Then
                        ImprimirComprovantes(gerencial)
                    End If

                    EnviarATV(rede, False)
                    ConfirmarTransacao()
                Catch ex As TEFCancelarOperacaoException
                    EnviarATV(rede, False)
                    NaoConfirmarTransacao()
                    printer.TEF.TravarTeclado(False)
                    Throw ex
                End Try
            Finally
                ' Runs on success and failure: unlocks the keyboard, keeps the first pending
                ' transaction, then clears the list. Reading element 0 needs a non-empty list,
                ' which callers check before calling.
                printer.TEF.TravarTeclado(False)

                'BUG NO COSMOSTEF? sem essa linha a transação volta a impressão
                transacaoImpressa = printer.TEF.Transacoes(0)
                printer.TEF.ClearTransacoes()
            End Try

        End Sub

        ''' <summary>
        ''' List variant: skips printing only when NFC-e is on, then confirms with a single attempt
        ''' through ConfirmarVenda. A cancelled print not-confirms the list. The pending list is
        ''' cleared afterwards in every case.
        ''' </summary>
        Public Overridable Sub ImprimirTransacoes(transacoes As List(Of DataManager.ModeloTEF.TransacaoTD))
            Try
                Try
                    If Not MireriaConfig.NFCe_Ativado Then
                        ImprimirComprovante(transacoes, False)
                    End If

                    EnviarATV(String.Empty, False)
                    ConfirmarVenda()
                Catch ex As TEFCancelarOperacaoException
                    EnviarATV(String.Empty, False)
                    NaoConfirmarTransacoes(transacoes)
                    Throw ex
                End Try
            Finally
                printer.TEF.TravarTeclado(False)
                printer.TEF.ClearTransacoes()
            End Try
        End Sub

        ''' <summary>
        ''' Prints the list without any manager confirmation. With interativo the pending list is
        ''' kept, so the caller can still confirm or undo the transactions; otherwise it is cleared.
        ''' </summary>
        Public Overridable Sub ImprimirTransacoes(transacoes As List(Of DataManager.ModeloTEF.TransacaoTD), interativo As Boolean)
            Try
                ImprimirComprovante(transacoes, False)
            Catch ex As Exception
                Throw ex
            Finally
                printer.TEF.TravarTeclado(False)
                If Not interativo Then
                    printer.TEF.ClearTransacoes()
                End If
            End Try
        End Sub

        ''' <summary>
        ''' Runs an administrative operation for the network. It picks the paths, requires the
        ''' manager to be active, and sends the request.
        ''' </summary>
        Public Sub IniciarAdministrativo(rede As String) Implements ITEFDiscado.IniciarAdministrativo

            If rede = NOME_HIPER_COMPLETO Then
                printer.TEF.PathSolicitacao = MireriaConfig.TEF_HTREQ
                printer.TEF.PathResposta = MireriaConfig.TEF_HTRESP
            Else
                printer.TEF.PathSolicitacao = MireriaConfig.TEF_TDREQ
                printer.TEF.PathResposta = MireriaConfig.TEF_TDRESP
            End If

            Try

                EnviarATV(rede, True)

                Dim solicitacao As SolicitacaoAdministrativaTD = printer.TEF.CriarSolicitacaoAdministrativa()

                Dim transacao As DataManager.ModeloTEF.TransacaoTD = printer.TEF.EnviarSolicitacao(solicitacao)

                ' Receipts are printed only for an approved status with receipt lines. Otherwise the
                ' manager's text is shown. Errors are logged and shown, never raised to the
                ' caller.
                If transacao.Status = TRANSACAO_APROVADA And CInt(transacao.QuantidadeLinhas) > 0 Then

                    ' The loop body runs once, because Exit While follows both the success path
                    ' and the cancel path. After a cancelled print the transaction is not
                    ' confirmed, and the pending list is not cleared here.
                    While 1 = 1
                        Try
                            ImprimirComprovantes(True)
                            EnviarATV(rede, False)
                            ConfirmarTransacao()
                            printer.TEF.ClearTransacoes()
                        Catch ex As TEFCancelarOperacaoException
                            EnviarATV(rede, False)
                            NaoConfirmarTransacao()
                        End Try
                        Exit While
                    End While
                Else
                    Dim op As frmOperador = New frmOperador(transacao.TextoOperador)
                    op.ShowDialog()
                    op.Dispose()
                End If

            Catch ex As Exception
                LogException.Main(ex, "", True)
                Dim op As frmOperador = New frmOperador(ex.Message)
                op.ShowDialog()
                op.Dispose()
            End Try
        End Sub

        ''' <summary>
        ''' Starts closing the coupon with the total discount and surcharge, retrying while the
        ''' operator answers Yes. The keyboard is locked only on an ECF, not with NFC-e or SAT, and
        ''' each attempt waits 500 ms first. No raises TEFAbortarOperacaoException, which the card
        ''' and list ConcluirVenda variants catch to not-confirm pending manager transactions.
        ''' </summary>
        Public Sub IniciarFechamantoCupom(desconto As Decimal, acrescimo As Decimal, Optional itensDescontoAcrescimo As List(Of DataManager.Modelo.PedidoItem) = Nothing) Implements ITEFDiscado.IniciarFechamantoCupom
            While 1 = 1
                Try
                    If Not MireriaConfig.NFCe_Ativado And Not MireriaConfig.SAT_Ativado Then
                        printer.TEF.TravarTeclado(True)
                    End If

                    Thread.Sleep(500)

                    printer.Cupom.IniciarFechamento(desconto, acrescimo, itensDescontoAcrescimo)
                    Exit While
                Catch ex As Exception
                    printer.TEF.TravarTeclado(False)
                    If MessageBox.Show("Impressora não responde. Tentar imprimir novamente?", "Mireria", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.No Then
                        Throw New TEFAbortarOperacaoException("Abortar operação.")
                    End If
                End Try
            End While
        End Sub

        ''' <summary>
        ''' Sends a non-confirmation for the transaction the manager holds and shows its reply in a
        ''' modal form. An inactive manager or a TEF error is shown and the request is sent again;
        ''' success is the only way out. Other exception types go to the caller.
        ''' </summary>
        Public Sub NaoConfirmarTransacao() Implements ITEFDiscado.NaoConfirmarTransacao
            While 1 = 1
                Try
                    BloquearTeclado(True)
                    Dim solicitacao As SolicitacaoNaoConfirmacaoTD = printer.TEF.CriarSolicitacaoNaoConfirmacao()

                    Dim msg As String = printer.TEF.NaoConfirmarTransacao(solicitacao)
                    Dim op As frmOperador = New frmOperador(msg)
                    BloquearTeclado(False)
                    op.ShowDialog()
                    Exit While
                Catch ex As TEFGerenciadorInativoException
                    BloquearTeclado(False)
                    MessageBox.Show("Gerenciador Padrão não está ativo!", "Gerenciador Inativo", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Catch ex As TEFExceptionTD
                    BloquearTeclado(False)
                    MessageBox.Show(ex.Message, "Mireria", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Finally
                    BloquearTeclado(False)
                End Try
            End While
        End Sub

        ''' <summary>
        ''' Same as the overload above, for one given transaction. The manager for its network must
        ''' be active, and that check also sets the paths; pauses surround it.
        ''' </summary>
        Public Sub NaoConfirmarTransacao(transacao As DataManager.ModeloTEF.TransacaoTD)
            While 1 = 1
                Try
                    BloquearTeclado(True)
                    Thread.Sleep(500)
                    EnviarATV(transacao.Rede, True)
                    Thread.Sleep(500)
                    Dim solicitacao As SolicitacaoNaoConfirmacaoTD = printer.TEF.CriarSolicitacaoNaoConfirmacao(transacao)
                    Dim msg As String = printer.TEF.NaoConfirmarTransacao(solicitacao)
                    Dim op As frmOperador = New frmOperador(msg)
                    BloquearTeclado(False)
                    op.ShowDialog()
                    Exit While
                Catch ex As TEFGerenciadorInativoException
                    BloquearTeclado(False)
                    MessageBox.Show("Gerenciador Padrão não está ativo!", "Gerenciador Inativo", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Catch ex As TEFExceptionTD
                    BloquearTeclado(False)
                    MessageBox.Show(ex.Message, "Mireria", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Finally
                    BloquearTeclado(False)
                End Try
            End While
        End Sub

        ''' <summary>
        ''' Undoes a list of transactions. Unprinted ones are not confirmed; printed ones are
        ''' cancelled with a cancellation request whose receipt is printed and confirmed. The list
        ''' is reversed in place for the first pass and restored after it.
        ''' </summary>
        Public Overridable Sub NaoConfirmarTransacoes(transacoes As List(Of DataManager.ModeloTEF.TransacaoTD))
            ' Reversed so First is the last entry of the original order, and only that entry gets
            ' a non-confirmation; other unprinted entries are passed over. Each transaction's Rede
            ' is overwritten with its Bandeira, which the requests route by.
            transacoes.Reverse()
            For Each t As DataManager.ModeloTEF.TransacaoTD In transacoes.Where(Function(x) x.Impressa = False)
                t.Rede = t.Bandeira
                While 1 = 1
                    Try
                        BloquearTeclado(True)
                        If transacoes.First.NSU = t.NSU Then
                            Thread.Sleep(500)
                            EnviarATV(t.Rede, True)
                            Dim solicitacao As SolicitacaoNaoConfirmacaoTD = printer.TEF.CriarSolicitacaoNaoConfirmacao(t)
                            Dim msg As String = printer.TEF.NaoConfirmarTransacao(solicitacao)
                            Dim op As frmOperador = New frmOperador(msg)
                            BloquearTeclado(False)
                            op.ShowDialog()
                        End If
                        Exit While
                    Catch ex As TEFGerenciadorInativoException
                        BloquearTeclado(False)
                        MessageBox.Show("Gerenciador Padrão não está ativo!", "Gerenciador Inativo", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Catch ex As TEFExceptionTD
                        BloquearTeclado(False)
                        MessageBox.Show(ex.Message, "Mireria", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End Try
                End While
            Next
            transacoes.Reverse()

            For Each t As DataManager.ModeloTEF.TransacaoTD In transacoes.Where(Function(x) x.Impressa = True)

                t.Rede = t.Bandeira
                While 1 = 1
                    Try
                        BloquearTeclado(True)
                        ' A printed transaction is cancelled unless the last entry has the same
                        ' NSU and is still unprinted.
                        If Not (transacoes.Last.NSU = t.NSU And Not transacoes.Last.Impressa) Then

                            Dim doc As String
                            While 1 = 1
                                ' Shows the operator the document number from the client copy: the
                                ' six characters after "DOC:". In "AUT 1 DOC:004512 X" that is
                                ' "004512". PadRight keeps the Substring in range when the line
                                ' ends early, so "DOC:12" gives "12" and four spaces. A later
                                ' matching line overwrites an earlier one.
                                Dim imp As String = "DOC:"
                                For Each it As String In t.ViaCliente
                                    Dim idx As Integer = it.IndexOf(imp)
                                    If Not idx = -1 Then
                                        doc = it.PadRight(idx + 4 + 6).Substring(idx + 4, 6)
                                    End If
                                Next
                                If Not String.IsNullOrEmpty(doc) Then
                                    MessageBox.Show("Use esse número de DOC: " & doc, "Cancelamento de Transação", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                End If
                                Thread.Sleep(500)
                                EnviarATV(t.Rede, True)
                                Thread.Sleep(500)

                                Dim solicitacao As SolicitacaoCancelamentoTD = printer.TEF.CriarSolicitacaoCancelamento(t)

                                BloquearTeclado(False)
                                Dim transacao As DataManager.ModeloTEF.TransacaoTD = printer.TEF.EnviarSolicitacao(solicitacao)

                                ' The inner loop repeats the cancellation until the manager
                                ' approves it with receipt lines and the receipt prints and is
                                ' confirmed. Otherwise the manager's text is shown and the request
                                ' is sent again.
                                If transacao.Status = TRANSACAO_APROVADA And CInt(transacao.QuantidadeLinhas) > 0 Then

                                    Try
                                        Dim list = New List(Of DataManager.ModeloTEF.TransacaoTD)
                                        list.Add(transacao)
                                        ImprimirComprovante(list, True)
                                        EnviarATV(transacao.Rede, True)
                                        ConfirmarVenda()
                                        Exit While
                                    Catch ex As TEFCancelarOperacaoException
                                        EnviarATV(transacao.Rede, False)
                                        Dim lst = New List(Of DataManager.ModeloTEF.TransacaoTD)
                                        lst.Add(transacao)
                                        NaoConfirmarTransacoes(lst)
                                    End Try
                                Else
                                    Dim op As frmOperador = New frmOperador(transacao.TextoOperador)
                                    BloquearTeclado(False)
                                    op.ShowDialog()
                                End If
                            End While
                        End If
                        ' Reached after the cancellation, or at once when it is skipped. It clears
                        ' the manager's pending list before the next transaction.
                        printer.TEF.ClearTransacoes()
                        Exit While
                    Catch ex As TEFGerenciadorInativoException
                        BloquearTeclado(False)
                        MessageBox.Show("Gerenciador Padrão não está ativo!", "Gerenciador Inativo", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Catch ex As TEFExceptionTD
                        BloquearTeclado(False)
                        MessageBox.Show(ex.Message, "Mireria", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Finally
                        BloquearTeclado(False)
                    End Try
                End While
            Next

        End Sub

        ''' <summary>
        ''' Cancels one pending transaction, repeating the request until the manager approves it
        ''' with receipt lines and the receipt prints and is confirmed; that Return is the only way
        ''' out. A refused request shows the manager's text and is sent again. Manager or TEF errors
        ''' are shown before the outer loop starts over.
        ''' </summary>
        Private Sub CancelarTransacao(t As DataManager.ModeloTEF.TransacaoTD)
            While 1 = 1
                Try
                    While 1 = 1
                        Thread.Sleep(500)
                        EnviarATV(t.Rede, True)
                        Thread.Sleep(500)

                        Dim solicitacao As SolicitacaoCancelamentoTD = printer.TEF.CriarSolicitacaoCancelamento(t)
                        BloquearTeclado(False)

                        Dim transacao As DataManager.ModeloTEF.TransacaoTD = printer.TEF.EnviarSolicitacao(solicitacao)

                        If transacao.Status = TRANSACAO_APROVADA And CInt(transacao.QuantidadeLinhas) > 0 Then
                            Try
                                Dim list = New List(Of DataManager.ModeloTEF.TransacaoTD)
                                list.Add(transacao)
                                ImprimirComprovante(list, True)
                                EnviarATV(transacao.Rede, True)
                                ConfirmarVenda()
                                Return
                            Catch ex As TEFCancelarOperacaoException
                                EnviarATV(transacao.Rede, False)
                                Dim lst = New List(Of DataManager.ModeloTEF.TransacaoTD)
                                lst.Add(transacao)
                                NaoConfirmarTransacoes(lst)
                            End Try
                        Else
                            Dim op As frmOperador = New frmOperador(transacao.TextoOperador)
                            BloquearTeclado(False)
                            op.ShowDialog()
                        End If
                    End While

                Catch ex As TEFGerenciadorInativoException
                    BloquearTeclado(False)
                    MessageBox.Show("Gerenciador Padrão não está ativo!", "Gerenciador Inativo", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Catch ex As TEFExceptionTD
                    BloquearTeclado(False)
                    MessageBox.Show(ex.Message, "Mireria", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Finally
                    BloquearTeclado(False)
                End Try
            End While
        End Sub

        ''' <summary>
        ''' Cancels the transaction described by cnc and prints its receipt as a management report.
        ''' Errors are shown to the operator, never raised, so callers go on whether or not the
        ''' cancellation succeeded.
        ''' </summary>
        Public Sub TransacaoCancelamento(cnc As DataManager.ModeloTEF.TransacaoTD) Implements ITEFDiscado.TransacaoCancelamento

            ' Only the short NOME_HIPER name picks the HT paths here. EnviarATV then probes
            ' through GerenciadorAtivo, which accepts both names and sets the paths again.
            If cnc.Rede = NOME_HIPER Then
                printer.TEF.PathSolicitacao = MireriaConfig.TEF_HTREQ
                printer.TEF.PathResposta = MireriaConfig.TEF_HTRESP
            Else
                printer.TEF.PathSolicitacao = MireriaConfig.TEF_TDREQ
                printer.TEF.PathResposta = MireriaConfig.TEF_TDRESP
            End If

            Try
                EnviarATV(cnc.Rede, True)
                Dim transacao As DataManager.ModeloTEF.TransacaoTD = Nothing
                Dim solicitacao As SolicitacaoCancelamentoTD = printer.TEF.CriarSolicitacaoCancelamento(cnc)

                transacao = printer.TEF.EnviarSolicitacao(solicitacao)

                ' The loop runs once. Whether the receipt prints or the print is cancelled, the
                ' pending list ends up cleared.
                If transacao.Status = TRANSACAO_APROVADA And CInt(transacao.QuantidadeLinhas) > 0 Then

                    While 1 = 1
                        Try
                            ImprimirComprovantes(True)
                            EnviarATV(cnc.Rede, True)
                            ConfirmarTransacao()
                            printer.TEF.ClearTransacoes()
                        Catch ex As TEFCancelarOperacaoException
                            EnviarATV(cnc.Rede, False)
                            NaoConfirmarTransacao()
                            printer.TEF.ClearTransacoes()
                        End Try
                        Exit While
                    End While
                Else
                    Dim op As frmOperador = New frmOperador(transacao.TextoOperador)
                    op.ShowDialog()
                    op.Dispose()
                End If
            Catch ex As Exception
                Dim op As frmOperador = New frmOperador(ex.Message)
                op.ShowDialog()
                op.Dispose()
            End Try
        End Sub
#End Region
    End Class
End Namespace
