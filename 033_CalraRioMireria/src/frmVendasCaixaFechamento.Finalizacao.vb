' Closes a sale from the payment form, along with the service-charge rules that adjust the sale
' totals first. FinalizarVenda runs a fixed sequence: service-charge and closing checks, two
' copies of the sale, card (TEF) and Pix payments, then SAT, NFC-e and MEI documents or a
' pre-sale, then printing, saving, audit and PAF records, and finally closing the forms.
' ValidarTaxaDeServico, DescontarTaxaServico and RecalcularAcrescimoItens share the form fields
' mValorAcrescimo, mValorDescontoTaxaServico, mNovoPercentualTaxaServico, mValorTotal and
' mValorSubTotal. They spread a percentage over the items with ValorOutros above 0 and refresh the
' total labels.
Option Compare Text

Imports System.ComponentModel
Imports Newtonsoft.Json
Imports CalraRio.ApiManager.Controller.Integracao.Auditoria.Model
Imports Mireria.Configuracao
Imports Mireria.DataManager
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.ModeloTEF
Imports Mireria.Impressao
Imports CalraRio.Mireria.Inicializar.Alerta
Imports CalraRio.Mireria.Util

Partial Public Class frmVendasCaixaFechamento
    Inherits System.Windows.Forms.Form

#Region "Propriedades"

#End Region

#Region "Métodos"

    ''' <summary>
    ''' A failed step either returns at once or shows its message through the catch blocks; either
    ''' way the Finally block at the end always runs.
    ''' </summary>
    Private Sub FinalizarVenda()
        Dim vendaTemp As Pedido
        Dim vendaTempOriginal As Pedido

        Try

            ' Runs before any check, so it also runs when a validation below aborts the closing.
            AtualizarTagPagamento()

            ' Passing False means the service-charge dialog opens only when the amount paid falls
            ' strictly between the total with and without the charge.
            If ValidarTaxaDeServico(False) = False Then
                Exit Sub
            End If

            If ValidarFechamentoVenda() = False Then
                Return
            End If

            ' The copy built with False is the one RotinaImpressoes prints. It only receives the fiscal
            ' numbers (NFCe_NRO, NumeroCupomFiscal) from vendaTemp, so other changes made to vendaTemp
            ' never reach the printout.
            vendaTempOriginal = Me.FinalizarVendaSetVendaTemp(False).Clone
            ' The copy built with True is the one that all later steps change and then save.
            vendaTemp = Me.FinalizarVendaSetVendaTemp(True)

            ' The real service-charge value kept in Rotinas takes priority over the form's own
            ' surcharge. Percentage 0 makes RecalcularAcrescimoItens derive the percentage from
            ' the value.
            If Visao.Vendas.Rotinas.FechamentoTaxaServicoValorReal > 0 Then
                RecalcularAcrescimoItens(0, Visao.Vendas.Rotinas.FechamentoTaxaServicoValorReal)
            Else
                If Me.mValorAcrescimo > 0 Then
                    RecalcularAcrescimoItens(0, Me.mValorAcrescimo)
                End If
            End If

            ' From here the controls stay disabled. The credit, TEF and Pix exits below re-enable
            ' them and refocus the form.
            AtivarDesativarControles(False)

            Me.Cursor = Cursors.WaitCursor
            ' DoEvents lets the wait cursor and the disabled controls paint before the long steps
            ' start.
            Application.DoEvents()

            If ValidarGeracaoCreditoCliente(vendaTemp) = False Then
                Me.Focus()
                Me.AtivarDesativarControles(True)
                Return
            End If

            If ProcessarCreditoCliente(vendaTemp) = False Then
                Me.Focus()
                Me.AtivarDesativarControles(True)
                Return
            End If

            ' The card cache is read once per TEF payment. A payment whose CodigoDestino matches
            ' no card, or whose card has no TipoCred, keeps its current tPag and tpCred. Each
            ' matched payment's Tag is cast to FormaPagamento.
            For Each item As Pagamento In vendaTemp.Pagamentos.Where(Function(pag) IsTransacaoTEF(pag))
                Dim cartoesCache As List(Of Cartao) = Utils.Inicializar.MemoryCache.MemoryCacheManager(Of Cartao).GetItem()
                Dim cartao As Cartao = cartoesCache.Where(Function(car) car.CodigoDestino = item.CodigoDestino).FirstOrDefault

                If cartao IsNot Nothing Then
                    If cartao?.TipoCred IsNot Nothing Then

                        ' Option Compare Text makes these string comparisons case-insensitive, as
                        ' with the "ESPÉCIE" sum below. "03" and "04" are the NFC-e tPag codes for credit
                        ' and debit card. They must be set before the TEF, SAT and NFCe steps that
                        ' use the payments.
                        If cartao.TipoCred = "C" Then
                            CType(item.Tag, FormaPagamento).NFCe_tPag = "03"
                            item.tpCred = "C"
                        End If

                        If cartao.TipoCred = "D" Then
                            item.tpCred = "D"
                            CType(item.Tag, FormaPagamento).NFCe_tPag = "04"

                        End If
                    End If
                End If


            Next


            ' The TEF step runs before Pix, and VerificarTransacoesTEF decides whether closing
            ' goes on.
            ExecutarRotinaTEF(vendaTemp)

            If VerificarTransacoesTEF() = False Then
                Me.Focus()
                Me.AtivarDesativarControles(True)
                Exit Sub
            End If

            ExecutarRotinaPix(vendaTemp)

            If VerificarTransacoesPix(vendaTemp) = False Then
                Me.Focus()
                Me.AtivarDesativarControles(True)
                Exit Sub
            End If

            ' Verificação de erros
            If mCliente IsNot Nothing Then vendaTemp.Cliente = mCliente
            If vendaTemp.Cliente Is Nothing Then vendaTemp.Cliente = Me.GetControleCliente.BuscarById(1)
            If vendaTemp.Cliente IsNot Nothing Then If vendaTemp.Cliente.ID < 1 Then vendaTemp.Cliente = Me.GetControleCliente.BuscarById(1)

            RemoverCaracteresEspeciais(vendaTemp)

            ' True when every payment's form, looked up by description, is flagged PDV_PreVenda;
            ' SAT, NFC-e and MEI are then skipped.
            Dim pdvPrevenda = GetSeTodosPagamentoEstaoMarcadosComoPrevenda(vendaTemp)
            ' Ends as the name of the last document issued, with NFC-e overriding SAT when both
            ' run. It appears in the discount audit text.
            Dim textoTipoDoc As String = "o Doc. de Venda"

            If MireriaConfig.SAT_Ativado And Not pdvPrevenda Then
                If Not ProcessarSAT(vendaTemp) Then
                    Exit Sub
                Else
                    textoTipoDoc = "o SAT"
                End If
            End If
            ' The NFC-e is issued only when VerificarNFCeEmitida reports none for this sale yet.
            If Not VerificarNFCeEmitida(vendaTemp) And Not pdvPrevenda Then
                If Not ProcessarNFCe(vendaTemp) Then
                    Exit Sub
                Else
                    textoTipoDoc = "a NFCe"
                End If
            End If

            If MireriaConfig.MEI_Ativado And Not pdvPrevenda Then
                ProcessarMEI(vendaTemp)
            End If

            If pdvPrevenda Then
                ProcessarPrevenda(vendaTemp)
            End If

            ' A QueroBonus failure re-enables the controls, but the closing still continues.
            If ExecutarRotinaQueroBonus(vendaTemp) = False Then
                Me.Focus()
                Me.AtivarDesativarControles(True)
            End If

            ' The Modulos_TEFApi flag picks the overload; the other overload also receives the
            ' temporary transaction list.
            If MireriaConfig.Modulos_TEFApi Then
                TEF.TEFDiscado.GetInstancia.ConcluirVenda(vendaTemp)
            Else
                TEF.TEFDiscado.GetInstancia.ConcluirVenda(vendaTemp, listaTransacoesTemporaria)
            End If

            ' TEFApiFinalizar runs only when none of the three fiscal modules is active.
            If Not MireriaConfig.NFCe_Ativado And Not MireriaConfig.SAT_Ativado And Not MireriaConfig.MEI_Ativado Then
                TEFApiFinalizar()
            End If

            vendaTempOriginal.NFCe_NRO = vendaTemp.NFCe_NRO
            vendaTempOriginal.NumeroCupomFiscal = vendaTemp.NumeroCupomFiscal

            ' Set only for RotinaImpressoes; the Finally block resets it to False.
            _pdvPreVenda = pdvPrevenda

            RotinaImpressoes(vendaTempOriginal)


            ' In distributed-database mode, item IDs and payment PedidoIDs are zeroed before
            ' SalvarVenda, both on the sale and on mListaPagamento.
            If MireriaConfig.ServidorTipo = Enuns.TipoServidor.BDDistribuido Then
                vendaTemp.Itens.ForEach(Sub(item) item.ID = 0)
                vendaTemp.Pagamentos.ForEach(Sub(item) item.PedidoID = 0)

                mListaPagamento.ToList.ForEach(Sub(item) item.PedidoID = 0)
            End If

            AplicarRotinasDesconto(vendaTemp)

            vendaTemp.vendamais_cupomdesconto_id = mIdCupomDescontoVendaMaisResgatado

            If chkImprimirFichaConsumo.Checked = True Then ImprimirFichaConsumo(vendaTemp)


            ' Int32.Equals compares the Boolean with True, so this holds when Cliente is Nothing
            ' or ClienteID is below 1. For example, ClienteID 0 becomes 1 and customer 1 is
            ' reloaded.
            If Int32.Equals(IsNothing(vendaTemp.Cliente) Or vendaTemp.ClienteID < 1, True) Then
                vendaTemp.ClienteID = 1
                vendaTemp.Cliente = Me.GetControleCliente.BuscarById(vendaTemp.ClienteID)
            End If

            ' Only new sales without an origin (a marketplace's, handed on by the delivery manager)
            ' get an origin label, and any table number above 0 marks it as a table sale.
            If vendaTemp.ID = 0 AndAlso String.IsNullOrEmpty(vendaTemp.IntegracaoDelivery) Then
                vendaTemp.IntegracaoDelivery = "Venda Direta (Balcao)"
                If vendaTemp.Mesa > 0 Then vendaTemp.IntegracaoDelivery = "Mesas (Salao)"
            End If
            SalvarVenda(vendaTemp)
            ' In PAF-ECF mode the coupon closed and the sale saved are recorded: the coupon (R04),
            ' its items (R05) and its payments (R07).
            If MireriaConfig.HabilitarPAFECF Then
                Util.PAFCore.GetInstancia.CapturarDadosR04(vendaTemp.ID, vendaTemp.NumeroCupomFiscal)
                Util.PAFCore.GetInstancia.CapturarDadosR05(vendaTemp.ID, vendaTemp.NumeroCupomFiscal)
                CapturarR07().ForEach(AddressOf Util.PAFCore.GetInstancia.SalvarRegistroR07)
            End If

            ' The audit is written only for a percentage discount. Its "produtos" entry is an
            ' empty list, and the text names the document through textoTipoDoc, e.g. "a NFCe".
            If Me.mPercentualDesconto > 0 Then
                Dim ListaProdutos As New List(Of AuditAdditionalProduto)
                Dim additional As New Dictionary(Of String, Object)
                additional.Add("produtos", ListaProdutos)
                Dim textoAcaoAudit As String = String.Format("Concedeu desconto de: R${0} n{1} Nº {2}, no Valor de: {3}", txtDescValor.Text, textoTipoDoc, vendaTemp.NFCe_NRO, vendaTemp.ValorSubTotal.ToString("N2"))
                Util.Auditoria.LancarAuditoriaCache(textoAcaoAudit, "desconto", vendaTemp.ID, 0, "", "Venda", JsonConvert.SerializeObject(additional), mCodigoSupervisor)
            End If

            ' Cancels the suspended pre-sale this sale came from; the returned task is not
            ' awaited.
            VendaRecuperarService.CancelarPreVendaSuspensaAsync(PreVendaOrigemID)

            vendaTemp.PreVendaNumero = 0

            ' The cash accumulator and alert updates have their own Try, so a failure there is
            ' logged and the closing still finishes.
            Try
                Util.ValorEspecieAcumulado.Adicionar(vendaTemp)

                ' Sums only the payments whose form description is "ESPÉCIE".
                Dim valorAdicionarAcumulador = vendaTemp.Pagamentos.Where(Function(p) CType(p.Tag, FormaPagamento).Descricao = "ESPÉCIE").Sum(Function(p) p.ValorPago)
                AlertaManager.Instance.AtualizarVenda(valorAdicionarAcumulador)
                Visao.Alerta.AlertaController.Instance.AtualizarExibicao(False)
            Catch ex As Exception
                LogException.Main(ex, "", True)
            End Try

            ' The shared table list and service-charge value in Rotinas are cleared only on this
            ' successful path.
            FecharFormularios()
            Visao.Vendas.Rotinas.MesasAdicionadasParaPagamento = Nothing
            Visao.Vendas.Rotinas.FechamentoTaxaServicoValorReal = 0
        Catch ex As CalraRio.Mireria.Fiscal.TEF.Exceptions.TEFCancelarOperacaoException
            Try
                Util.PAFCore.PedidoCancelamentoAuditoria = vendaTemp
                Fiscal.ECF.GetInstancia.CancelarCupom(False)
            Catch exc As Exception
                LogException.Main(exc, "", True)
            End Try

            FecharFormularios()
            Exit Sub
        Catch ex As CalraRio.Mireria.Fiscal.TEF.Exceptions.UltimaTransacaoCanceladaException
            Dim frm As New frmOperador(ex.Message)
            frm.ShowDialog()
            frm.Dispose()

            FecharFormularios()
            Exit Sub

        Catch ex As Exception
            Dim frm As New frmOperador(ex.Message)
            frm.ShowDialog()
            frm.Dispose()
            Me.Focus()
            AtivarDesativarControles(True)
            Me.pararTabulacao = True
            Me.txtValorPagamento.Focus()
            Exit Sub
        Finally
            TEF.TEFDiscado.GetInstancia.BloquearTeclado(False)
            Me.Cursor = Cursors.Default
            AppActivate(Process.GetCurrentProcess.Id)
            Application.DoEvents()

            _pdvPreVenda = False
            vendaTemp = Nothing
            vendaTempOriginal = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Returns False only when the service-charge dialog is closed without Yes. The rules apply
    ''' only with the bar and 10% modules on, a table number above 0 and a surcharge above 0. Any
    ''' error is rethrown with a message prefix.
    ''' </summary>
    Private Function ValidarTaxaDeServico(abrirFormTaxaDesconto As Boolean) As Boolean
        Try

            If MireriaConfig.Modulos_HabilitarBar Then

                If MireriaConfig.Modulos_HabilitarBar10PorCento Then
                    If Me.mNumeroMesaVendaDireta > 0 Then
                        If Me.mValorAcrescimo > 0 Then

                            Dim vlrTranzacao As Decimal
                            ' vlrTranzacao is the total without the charge. For example, with
                            ' total 110 and charge 10, paying 105 sets ControlPagar, so the charge
                            ' discount becomes 5.
                            vlrTranzacao = Me.mValorTotal - Me.mValorAcrescimo

                            Dim ControlPagar As Boolean = ValorPagoVenda < Me.mValorTotal And ValorPagoVenda > vlrTranzacao

                            If abrirFormTaxaDesconto = False Then

                                ' Without the dialog, a charge already confirmed (percentage and
                                ' value both above 0) is spread over the items again.
                                If Me.mTaxaPercentual > 0 And Me.mTaxaValor > 0 Then
                                    Me.RecalcularAcrescimoItens(Me.mTaxaPercentual, Me.mTaxaValor)
                                    Me.DescontarTaxaServico()
                                End If
                            End If

                            If abrirFormTaxaDesconto = True Or ControlPagar Then
                                If ValorPagoVenda > 0 And ControlPagar Then
                                    mValorDescontoTaxaServico = Me.mValorTotal - ValorPagoVenda
                                End If

                                ' Uses the percentage last applied to this sale when there is one,
                                ' otherwise the session's service rate.
                                Dim percentTaxa = IIf(Me.mNovoPercentualTaxaServicoAplicadoNaVenda > 0, Me.mNovoPercentualTaxaServicoAplicadoNaVenda, Sessao.GetTaxaServico)
                                Dim itensComOutros = Me.mMercadorias.Where(Function(x) x.ValorOutros > 0).ToList()
                                Dim acrescimoEncargos As Decimal = 0

                                If itensComOutros.Any() Then
                                    ' The base of the charged items is their total minus the
                                    ' surcharge, rounded to two decimals through the "0.00"
                                    ' format.
                                    acrescimoEncargos = CDec((itensComOutros.Sum(Function(x) x.Total) - Me.mValorAcrescimo).ToString("0.00"))
                                End If

                                Dim frm As New frmDescontoTaxaServico(Me.mValorSubTotal - Me.mValorAcrescimo,
                                                                      Me.mValorAcrescimo,
                                                                      percentTaxa,
                                                                      Me.mValorDesconto,
                                                                      Me.mValorDescontoTaxaServico,
                                                                      Me.mValorTotal - Me.mValorDescontoTaxaServico,
                                                                      acrescimoEncargos,
                                                                      Sessao.GetTaxaServico(),
                                                                      Me.mMesaValorAdiantamento)
                                frm.ShowDialog(Me)

                                ' The dialog's SupressEnter state is copied to the form, and focus
                                ' returns to the form's first control.
                                Me.SupressEnter = frm.SupressEnter

                                Me.mPrimeiroControle.Select()

                                ' Yes stores the dialog's new totals and rates.
                                ' DescontarTaxaServico then removes mValorDescontoTaxaServico from
                                ' the items and totals.
                                If frm.DialogResult = DialogResult.Yes Then
                                    Me._taxaServicoConfirmada = True
                                    Me.RecalcularAcrescimoItens(frm.NovaTaxaPercentual, frm.NovaTaxaValor)

                                    Me.mValorTotal = frm.NovoTotal
                                    Me.mValorSubTotal = frm.NovoSubTotal
                                    Me.mTaxaPercentual = frm.NovaTaxaPercentual
                                    Me.mTaxaValor = frm.NovaTaxaValor
                                    Me.DescontarTaxaServico()
                                Else
                                    Me.PreventEscape = frm.PreventEscape
                                    Return False
                                End If
                            End If

                            ' Values are recalculated on every path through the surcharge branch
                            ' that does not return False.
                            Me.CalcularValores()
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            Throw New Exception($"Não foi possível Validar a taxa de Serviço! {ex.Message}")
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Always False with MEI active. A payment whose description matches no form is not counted, so
    ''' the result is False. For example, 2 payments with one flagged gives 1 ≠ 2, hence False. With
    ''' no payments, 0 = 0 gives True.
    ''' </summary>
    Private Function GetSeTodosPagamentoEstaoMarcadosComoPrevenda(ByVal vendaTemp As Pedido) As Boolean
        If MireriaConfig.MEI_Ativado Then Return False

        Dim formasPrevenda As Integer = 0
        For Each pgto As Pagamento In vendaTemp.Pagamentos
            Dim forma = GetControleFormaPagamento.BuscarByField("Descricao", pgto.Descricao).FirstOrDefault
            If forma IsNot Nothing Then
                If forma.PDV_PreVenda Then formasPrevenda += 1
            End If
        Next

        If vendaTemp.Pagamentos.Count = formasPrevenda Then
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Reprices the charged items so the charge shrinks by mValorDescontoTaxaServico, then lowers
    ''' the total and subtotal by the same amount.
    ''' </summary>
    Private Sub DescontarTaxaServico()
        Dim itensComOutros = Me.mMercadorias.Where(Function(x) x.ValorOutros > 0).ToList()

        If Not itensComOutros.Any() Then Exit Sub

        Dim valorAcrescimoInicialItens As Decimal = itensComOutros.Sum(Function(x) x.Total)
        Dim acrescimoEncargosInicial As Decimal = valorAcrescimoInicialItens - Me.mValorAcrescimo
        Dim novoAcrescimoItens As Decimal = Me.mValorAcrescimo - Me.mValorDescontoTaxaServico

        ' For example, a base of 100, a charge of 10 and a discount of 5 give 5%. An item with
        ' PrecoBruto 20 then gets Preco 21.000, rounded to three places.
        Me.mNovoPercentualTaxaServico = (novoAcrescimoItens / acrescimoEncargosInicial) * 100

        For Each item In itensComOutros

            Dim acrescimo As Decimal = item.PrecoBruto * (Me.mNovoPercentualTaxaServico / 100)

            item.AcrescimoPercentual = Me.mNovoPercentualTaxaServico
            item.Preco = Math.Round((item.PrecoBruto + acrescimo), 3)
        Next

        Me.mValorTotal -= Me.mValorDescontoTaxaServico
        Me.mValorSubTotal -= Me.mValorDescontoTaxaServico

        Me.lbTotal.Text = String.Format("{0:N2}", Me.mValorTotal)
        Me.lbSubTotal.Text = String.Format("{0:N2}", Me.mValorSubTotal)
    End Sub

    ''' <summary>
    ''' Percentage and value both 0 leave everything untouched. Otherwise the fields are stored and
    ''' each charged item is repriced from PrecoBruto.
    ''' </summary>
    Private Sub RecalcularAcrescimoItens(taxaPercentual As Decimal, taxaValor As Decimal)

        If taxaPercentual = 0 And taxaValor = 0 Then Exit Sub

        ' With percentage 0, it is derived from the value over Σ PrecoBruto × Quantidade of the
        ' charged items, rounded to four places. For example, 10 over 80 gives 12.5.
        If taxaPercentual = 0 AndAlso Me.mValorSubTotal > 0 Then
            Dim itensComOutros = Me.mMercadorias.Where(Function(x) x.ValorOutros > 0)

            taxaPercentual = Math.Round((taxaValor / itensComOutros.Sum(Function(i) i.PrecoBruto * i.Quantidade)) * 100, 4)

        End If

        ' The fields are stored before the item check, so they change even when no item carries
        ' ValorOutros.
        Me.mNovoPercentualTaxaServico = taxaPercentual
        Me.mNovoPercentualTaxaServicoAplicadoNaVenda = taxaPercentual
        Me.mValorAcrescimo = taxaValor

        Dim itensAcrescimo = Me.mMercadorias.Where(Function(x) x.ValorOutros > 0).ToList()

        If Not itensAcrescimo.Any() Then Exit Sub

        For Each item In itensAcrescimo

            Dim acrescimo As Decimal = item.PrecoBruto * (taxaPercentual / 100)

            item.AcrescimoPercentual = taxaPercentual
            item.Preco = Math.Round((item.PrecoBruto + acrescimo), 3)
        Next

        ' Like DescontarTaxaServico, this subtracts the current mValorDescontoTaxaServico from the
        ' total and subtotal on each call.
        Me.mValorTotal -= Me.mValorDescontoTaxaServico
        Me.mValorSubTotal -= Me.mValorDescontoTaxaServico

        Me.lbTotal.Text = String.Format("{0:N2}", Me.mValorTotal)
        Me.lbSubTotal.Text = String.Format("{0:N2}", Me.mValorSubTotal)
    End Sub

#End Region

End Class
