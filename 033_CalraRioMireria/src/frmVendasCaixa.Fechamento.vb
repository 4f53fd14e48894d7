' Handles the selling and closing steps of the cashier sale form: each item is totalled, checked
' against store stock and sent to the fiscal device, and the whole sale can be cancelled, have
' single items cancelled, or be closed. Closing either builds a new order from the current item
' list or adjusts a given order, then hands it to the modal closing dialog. Methods share the item
' list (Mercadorias), the fiscal device (mECF), the coupon message (msgCupomFiscal) and the list
' of launched tables. Option Compare Text makes every string "=" here case-insensitive, including
' inside the LINQ lambdas.
Option Compare Text

Imports Mireria
Imports CalraRio.Mireria.Fiscal
Imports CalraRio.Mireria.Util
Imports CalraRio.Mireria.Utils.Promocao

Partial Public Class frmVendasCaixa
    Inherits Form

#Region "Propriedades privadas"


#End Region

#Region "Métodos"

#Region "Vender"

    ''' <summary>
    ''' Doubles single quotes so a value can sit inside a quoted literal of the filter text passed
    ''' to BuscarByWhere; Nothing becomes an empty string.
    ''' </summary>
    Private Shared Function EscaparValorFiltro(valor As Object) As String
        If valor Is Nothing Then Return String.Empty
        Return valor.ToString().Replace("'", "''")
    End Function

    ''' <summary>
    ''' Throws when the new quantity plus what is already on this sale exceeds the store stock, and
    ''' returns quietly when stock blocking is off or the product is not stock-controlled. It builds
    ''' two matching queries for the same variant: one over the current sale lines, one as filter
    ''' text for the store stock record.
    ''' </summary>
    Private Sub VerificarEstoque(mercadoria As DataManager.Modelo.PedidoItem)
        If Configuracao.MireriaConfig.Vendas_BloquearEstoque = False Then Exit Sub
        If mercadoria.Mercadoria.NaoControlarEstoque = True Then Exit Sub

        Dim itens As New List(Of DataManager.Modelo.PedidoItem)
        Dim quantidadeVendida As Decimal = 0
        Dim filtro As String

        ' With grid search on, restaurant servers match by barcode when the product has one and by
        ' product alone otherwise, while other servers match by colour and size.
        If Configuracao.MireriaConfig.Modulos_PesquisaNaGrade = True Then
            If Configuracao.MireriaConfig.ServidorTipo = Configuracao.Enuns.TipoServidor.Restaurante Then
                If String.IsNullOrEmpty(mercadoria.Mercadoria.CodigoBarra) Then
                    itens = (From i In Mercadorias Where i.MercadoriaID = mercadoria.Mercadoria.ID Select i).ToList
                    filtro = String.Format("[mercadoriaCodigo]={0} AND [loja]='{1}'",
                                                       mercadoria.Mercadoria.ID,
                                                       EscaparValorFiltro(Util.Sessao.VendedorLogado.Loja))
                Else
                    itens = (From i In Mercadorias Where i.MercadoriaID = mercadoria.Mercadoria.ID AndAlso
                                                          i.CodigoBarras = mercadoria.Mercadoria.CodigoBarra Select i).ToList
                    filtro = String.Format("[mercadoriaCodigo]={0} AND [CodigoBarras]='{1}' AND [loja]='{2}'",
                                                       mercadoria.Mercadoria.ID,
                                                       EscaparValorFiltro(mercadoria.Mercadoria.CodigoBarra),
                                                       EscaparValorFiltro(Util.Sessao.VendedorLogado.Loja))
                End If
            Else
                itens = (From i In Mercadorias Where i.MercadoriaID = mercadoria.Mercadoria.ID AndAlso
                                          i.Cores = mercadoria.Cor AndAlso i.Tam = mercadoria.Tamanho Select i).ToList
                filtro = String.Format("[mercadoriaCodigo]={0} AND [loja] ='{1}' AND Cores='{2}' AND Tam='{3}'",
                                       mercadoria.Mercadoria.ID,
                                       EscaparValorFiltro(Util.Sessao.VendedorLogado.Loja),
                                       EscaparValorFiltro(mercadoria.Cor),
                                       EscaparValorFiltro(mercadoria.Tamanho))
                itens = itens.Where(Function(i) i.Cores = mercadoria.Cor AndAlso i.Tam = mercadoria.Tamanho).ToList
            End If
        Else
            itens = (From i In Mercadorias Where i.MercadoriaID = mercadoria.Mercadoria.ID Select i).ToList
            filtro = String.Format("[mercadoriaCodigo]={0} AND [loja]='{1}'",
                                   mercadoria.Mercadoria.ID,
                                   EscaparValorFiltro(Util.Sessao.VendedorLogado.Loja))
        End If
        ' Cancelled lines do not count. Example: lines of 2 (active) and 1 (cancelled) give 2
        ' already sold.
        quantidadeVendida = itens.Where(Function(f) f.Cancelado = False).Sum(Function(f) f.Quantidade)


        ' Only the first matching stock record is used.
        Dim mercadoriaEstoque As DataManager.Modelo.MercadoriaLoja = ControleMercadoriaLoja.BuscarByWhere(filtro).FirstOrDefault

        ' A missing stock record is treated as no stock. Example: stock 4, already sold 2, new
        ' quantity 3 gives 5 > 4, so the exception is thrown and FaturarItem shows its message.
        If mercadoriaEstoque Is Nothing OrElse Convert.ToDouble(mercadoria.Quantidade + quantidadeVendida) > mercadoriaEstoque.Estoque Then
            Throw New Exception("Quantidade a ser vendida maior que o estoque.")
        End If

    End Sub


    ''' <summary>
    ''' Returns True only when every step succeeds; any exception is logged, shown and turned into
    ''' False. The order matters: the line total is updated first, and the coupon is opened only
    ''' after the stock check passes, so a refused item never opens a coupon.
    ''' </summary>
    Private Function FaturarItem(mercadoria As DataManager.Modelo.PedidoItem) As Boolean
        Try
            AtualizarTotalItem(mercadoria)
            VerificarEstoque(mercadoria)
            AbrirCupom()
            ' The price sent to the device comes from CalcularQuebraDecimal using the scale price,
            ' the quantity and the unit price.
            mECF.VenderItem(mercadoria, CalcularQuebraDecimal(mPrecoBalanca, mercadoria.Quantidade, mercadoria.Preco))

            Return True
        Catch ex As Exception
            LogException.Main(ex)
            MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        Finally
            ' Runs on success and on failure, so the typed-code and changed-price flags never
            ' carry over to the next item.
            mCodigoDigitado = False
            mPrecoAlterado = False
        End Try
    End Function

#End Region

#Region "Outras Funções"


    ''' <summary>
    ''' Delivers the weight through txtQuantidade.Text: it first sets it to 1, then replaces it with
    ''' the captured weight only when the weight is positive; zero or negative weight leaves 1 and
    ''' warns.
    ''' </summary>
    Private Function GetPesoBalanca() As Decimal
        Try
            pesoCapturadoBalanca = True
            txtQuantidade.Text = 1
            Dim pesoCapturado As Decimal = mECF.GetPesoBalanca
            If pesoCapturado <= 0 Then
                MessageBox.Show("Peso está zerado", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Else
                txtQuantidade.Text = pesoCapturado.ToString
            End If
        Catch ex As Exception
            ' Only the message is passed on; the original exception type and stack are not kept.
            Throw New Exception(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Asks for confirmation (default button No) and, if configured, a supervisor password whose
    ''' name is stored as the cancelling user; declining either leaves the sale untouched.
    ''' </summary>
    Private Sub CancelarVenda()
        If Configuracao.MireriaConfig.Vendas_ConfirmarCancelamento Then
            If MessageBox.Show("Confirma o cancelamento da venda?", "Aviso", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No _
        Then
                Exit Sub
            End If
        End If

        If Configuracao.MireriaConfig.Vendas_SolicitarSenhaCancelarVenda Then
            Using frm As New frmSenhaSupervisor(frmSenhaSupervisor.TipoVendedor.VENDACANCELAR)
                If frm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    ECF.NomeUsuarioCancelamento = frm.Supervisor.Nome
                Else
                    Exit Sub
                End If
            End Using
        End If

        ' Table orders stop here, before the coupon is cancelled and before the form closes.
        If mPedidoDeMesa Then
            Exit Sub
        End If

        ' The audit order is set before the cancel command so it reflects the items at the moment
        ' of cancelling.
        Try
            PAFCore.PedidoCancelamentoAuditoria = GetPedidoAuditoria()
            LogException.Main(New Exception("Comando de cancelamento enviado"), "", False)
            mECF.CancelarCupom(True)
        Catch ex As Exception
            LogException.Main(ex)
            MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
        ' Reached even when cancelling the coupon threw, so the form always closes after this
        ' point.
        userClosing = True
        Me.Close()

    End Sub

    ''' <summary>
    ''' The final item list is the non-cancelled lines of Mercadorias; the customer is set only when
    ''' one is selected, and the coupon number and cancelling user come from the fiscal objects.
    ''' </summary>
    Private Function GetPedidoAuditoria() As DataManager.Modelo.Pedido
        Dim pedido As New DataManager.Modelo.Pedido
        pedido.Itens = mMercadorias
        If mCliente IsNot Nothing Then pedido.Cliente = mCliente
        pedido.NumeroCupomFiscal = mECF.NumeroCupom
        pedido.CancelamentoUsuario = ECF.NomeUsuarioCancelamento
        pedido.Itens = Mercadorias

        pedido.Itens = pedido.Itens.Where(Function(d) d.Cancelado = False).ToList
        Return pedido

    End Function


    ''' <summary>
    ''' With no order given, a new order is built from the current lines; with an order, its
    ''' discount or surcharge is reconciled with the device subtotal. Either way the closing dialog
    ''' is shown modally over mParentOwner; on OK the table data is closed and this form closes,
    ''' otherwise the coupon message is restored.
    ''' </summary>
    Private Sub FecharVenda(Optional ByVal mVenda As DataManager.Modelo.Pedido = Nothing,
                            Optional ByVal taxaPercentual As Decimal = 0)

        If mParentOwner Is Nothing Then mParentOwner = Me
        ' Snapshot of the message, restored on cancel or error so the table text appended below
        ' does not pile up on a retry.
        Dim msgCupomFiscalBase As String = msgCupomFiscal


        Try

            If ValorVenda = 0 Then
                MessageBox.Show("Venda não pode ser fechada", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            If Not Util.Vendas.Validacao.ValidarServicoNoPedido(mMercadorias) Then
                Exit Sub
            End If

            ' Reloads the customer from the local database after registrations were updated, only
            ' for IDs above 1.
            If mCliente IsNot Nothing And atualizadoCadastros Then
                If mCliente.ID > 1 Then
                    Dim ctrcliente As New DataManager.Controle.ControleCliente(DataManager.Util.StringConexaoFactory.GetDefaultStringConnectionLocal())
                    mCliente = ctrcliente.BuscarById(mCliente.ID)
                End If
            End If


            'Pegando mesas lançadas na pré venda
            If mListaIDsMesasLancadas IsNot Nothing Then
                If mListaIDsMesasLancadas.Count > 0 Then
                    ' Example: tables 3 and 7 give " Venda ref. as Mesas:3, 7." (or "Comandas"
                    ' when searching by order pad); the last entry ends with a period, the others
                    ' with a comma.
                    msgCupomFiscal &= $"{vbCrLf} Venda ref. as {IIf(Configuracao.MireriaConfig.Vendas_PesquisarPorComanda, "Comandas", "Mesas")}:"
                    For Each mesa In mListaIDsMesasLancadas
                        If mesa Is mListaIDsMesasLancadas.Last Then
                            msgCupomFiscal &= $"{mesa}."
                        Else
                            msgCupomFiscal &= $"{mesa}, "
                        End If
                    Next

                    ' Appended right after the period with no separator; the decimal mark follows
                    ' the current culture.
                    If mTotalTaxaServicoMesasLancadas > 0 Then msgCupomFiscal &= $"Taxa de Serviço: R$ {mTotalTaxaServicoMesasLancadas.ToString("0.00")}"
                End If
            End If
            '********************************

            Dim descontoPromocao As Decimal = PromocaoUtils.PromocaoQuantidade(Mercadorias) + mDescontoMesasLancadas

            Dim FecharDialogo As Boolean = True
            Dim descontoCombo As Decimal = 0

            ' The combo discount applies unless the given order is flagged Bar, and items flagged
            ' Bar never take part in it.
            If GetAplicarDescontoCompo(mVenda) Then
                descontoCombo = PromocaoUtils.AplicarPromocaoCombo(Mercadorias.Where(Function(d) d.Bar = False).ToList)
            End If
            descontoPromocao += descontoCombo

            'Fecha o formulário caso uma transação não finalizada esteja aberta
            Dim frmCaixaFechamento As frmVendasCaixaFechamento
            ' Any closing dialog still open is closed and disposed before a new one is shown.
            frmCaixaFechamento = DirectCast(Application.OpenForms("frmVendasCaixaFechamento"), frmVendasCaixaFechamento)
            If Not IsNothing(frmCaixaFechamento) Then
                frmCaixaFechamento.Close()
                frmCaixaFechamento.Dispose()
                frmCaixaFechamento = Nothing
            End If
            '****************************************************************

            If mVenda Is Nothing Then
                Dim pedido As New DataManager.Modelo.Pedido
                pedido.VendedorID = codigoVendedor
                pedido.BloquearDecontoPedido = GetBloquearDescontoPedido(Mercadorias)
                pedido.EntregadorCodigo = mEntregadorCodigo
                ' Cancelled lines are left out, and the promotion discount is carried separately
                ' in DescontoValor.
                pedido.Itens = Mercadorias.Where(Function(e) e.Cancelado = False).ToList
                ' The order's totals are stored values: the lines' sum before the order discount.
                pedido.ValorSubTotal = pedido.Itens.Sum(Function(i) i.Total)
                pedido.ValorTotal = pedido.ValorSubTotal
                If mCliente IsNot Nothing Then pedido.Cliente = mCliente

                pedido.Mensagem = msgCupomFiscal
                pedido.DescontoValor = descontoPromocao
                If descontoPromocao > 0 Then pedido.PossuiPromocao = True
                pedido.CodigoIndicador = mIndicador
                pedido.ComissaoIndicador = mComissaoIndicador
                Configuracao.Modelos.Tipos.TabelaPrecoConversor.TryParse(perfilPreco, pedido.TipoPrecoVenda)

                If mListaIDsMesasLancadas IsNot Nothing Then
                    ' The first launched table ID is used both as the table and as the order pad
                    ' number.
                    pedido.Mesa = mListaIDsMesasLancadas.FirstOrDefault
                    pedido.NumeroComanda = mListaIDsMesasLancadas.FirstOrDefault
                End If


                'Tipo Preco nos Itens.
                For Each itemVenda In pedido.Itens
                    ' Items with no price table of their own inherit the order's.
                    If IsNothing(itemVenda.TipoPrecoItem) Or String.IsNullOrEmpty(itemVenda.TipoPrecoItem) Then
                        itemVenda.TipoPrecoItem = pedido.TipoPrecoVenda
                    End If
                Next
                '***********************************************

                Using dg As New frmVendasCaixaFechamento(pedido, True, taxaPercentual)
                    dg.PreVendaOrigemID = PreVendaOrigemID
                    If dg.ShowDialog(mParentOwner) = Windows.Forms.DialogResult.OK Then
                        ' Once the sale is confirmed, Nothing is saved as the binary item list.
                        Serializacao.Binaria.Serializador.Salvar(CType(Nothing, List(Of DataManager.Modelo.PedidoItem)))
                        FecharMesas()
                        ImprimirComprovantePromocao()
                        PreVendaOrigemID = 0

                        Me.DialogResult = Windows.Forms.DialogResult.OK
                        Me.Close()
                    Else
                        msgCupomFiscal = msgCupomFiscalBase
                    End If
                End Using
            Else
                ' Skipped for exchanged sales. Example: device subtotal 100 and order 95 give diff
                ' 5, stored as a coupon discount; device 95 and order 100 give diff -5, stored as
                ' a negative surcharge.
                If mVenda.ValorSubTotal <> mECF.SubTotalCupomFiscal And mVenda.VendaTrocada = False Then
                    Dim diff As Decimal = 0
                    diff = mECF.SubTotalCupomFiscal - mVenda.ValorSubTotal
                    If diff > 0 Then mVenda.DescontoCupom = diff Else mVenda.Acrescimo = diff
                End If

                If descontoPromocao > 0 Then mVenda.PossuiPromocao = True
                mVenda.BloquearDecontoPedido = GetBloquearDescontoPedido(mVenda)
                Configuracao.Modelos.Tipos.TabelaPrecoConversor.TryParse(perfilPreco, mVenda.TipoPrecoVenda)

                ' Uses mVendaDireta for the second argument, where the new-order path always
                ' passes True.
                Using dg As New frmVendasCaixaFechamento(mVenda, mVendaDireta, taxaPercentual)
                    dg.PreVendaOrigemID = PreVendaOrigemID
                    If dg.ShowDialog(mParentOwner) = Windows.Forms.DialogResult.OK Then
                        Serializacao.Binaria.Serializador.Salvar(CType(Nothing, List(Of DataManager.Modelo.PedidoItem)))
                        FecharMesas()
                        PreVendaOrigemID = 0
                        Me.Dispose()
                        Me.Close()
                        DialogResult = System.Windows.Forms.DialogResult.OK
                    Else
                        msgCupomFiscal = msgCupomFiscalBase
                        ' Cancelling the dialog for a non-table order also cancels the fiscal
                        ' coupon, with its audit record, and reports Cancel; table orders keep
                        ' their coupon.
                        If Not mPedidoDeMesa Then
                            PAFCore.PedidoCancelamentoAuditoria = GetPedidoAuditoria()
                            mECF.CancelarCupom(True)
                            DialogResult = System.Windows.Forms.DialogResult.Cancel
                        End If
                    End If
                End Using
            End If
        Catch ex As Exception
            ' Errors restore the message and are shown but not logged.
            msgCupomFiscal = msgCupomFiscalBase
            MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' False only when an order is given and flagged Bar.
    ''' </summary>
    Private Function GetAplicarDescontoCompo(ByVal mVenda As DataManager.Modelo.Pedido) As Boolean
        If mVenda Is Nothing Then
            Return True
        Else
            If mVenda.Bar Then
                Return False
            Else
                Return True
            End If
        End If
    End Function

    Private Function GetBloquearDescontoPedido(ByVal pedido As DataManager.Modelo.Pedido) As Boolean
        Return GetBloquearDescontoPedido(pedido.Itens)
    End Function


    ''' <summary>
    ''' True when any item with a promotion discount has ClubePromocao equal to "Scanntech"
    ''' (case-insensitive here); an empty list gives False.
    ''' </summary>
    Private Function GetBloquearDescontoPedido(ByVal itens As List(Of DataManager.Modelo.PedidoItem)) As Boolean
        Dim itensComDesconto = itens.Where(Function(e) e.DescontoPromocaoValor > 0)

        If itensComDesconto.ToList.Where(Function(f) f.ClubePromocao = "Scanntech").Count > 0 Then Return True

        itensComDesconto = Nothing

        Return False

    End Function

#End Region

#Region "Cupom Promocional"


    Private Sub ImprimirComprovantePromocao()
        Try

        Catch ex As Exception
            MessageBox.Show("Não foi possível fazer a impressão do comprovante de promoção. Favor verifique a impressora.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            LogException.Main(ex)
        End Try
    End Sub

#End Region


    ''' <summary>
    ''' Does nothing with no items. The cancelling name defaults to the logged seller and becomes
    ''' the supervisor's when a password is required; declining the password aborts.
    ''' </summary>
    Private Sub AbrirCancelamentoItem()
        If Mercadorias.Count = 0 Then Exit Sub
        Dim nomeVendedor As String = Util.Sessao.VendedorLogado.Nome

        If Configuracao.MireriaConfig.Vendas_SolicitarSenhaCancelarVendaItem Then
            Using frm As New frmSenhaSupervisor(frmSenhaSupervisor.TipoVendedor.VENDAITEMCANCELAR)
                If frm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    nomeVendedor = frm.Supervisor.Nome
                Else
                    Exit Sub
                End If
            End Using
        End If

        Using frmCancelarItem As frmVendasCaixaCancelarItem = New frmVendasCaixaCancelarItem(Me, nomeVendedor)
            frmCancelarItem.ShowDialog(Me)
        End Using

        ' Scrolls the list to its last row after the cancel dialog closes.
        lvwMercadorias.EnsureVisible(lvwMercadorias.Items.Count - 1)

    End Sub

#End Region

End Class
