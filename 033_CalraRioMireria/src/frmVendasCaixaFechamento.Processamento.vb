Option Compare Text

Imports Newtonsoft.Json
Imports Mireria.Configuracao
Imports Mireria.DataManager
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.ModeloTEF
Imports CalraRio.Mireria.Util

''' <summary>
''' The closing's routines its other pieces call: the sale built from the screen, the client, the
''' fiscal document the settings choose (SAT through 023/024/025, NFC-e through 003's send
''' dialog, MEI and pre-sale receipts through 021), the TEF API, cheques, vouchers, gift cards,
''' Pix, QueroBonus and VendaMais coupons, the printing and the saving of the sale.
''' </summary>
Partial Public Class frmVendasCaixaFechamento
    Inherits System.Windows.Forms.Form

#Region "Handlers"

    Private Sub btnFinalizar_Click(sender As Object, e As EventArgs) Handles btnFinalizar.Click
        FinalizarVenda()
    End Sub

    ''' <summary>Leaves the closing without a sale: back to the sale screen.</summary>
    Private Sub btnVoltar_Click(sender As Object, e As EventArgs) Handles btnVoltar.Click
        If PreventClose Then Exit Sub
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub cbCartaoPOS_Enter(sender As Object, e As EventArgs) Handles cbCartaoPOS.Enter
        lastSender = sender
        If Not cbCartaoPOS.DroppedDown Then cbCartaoPOS.DroppedDown = True
    End Sub

    ''' <summary>The payment boxes and the discount percentage: the on-screen keyboard types here.</summary>
    Private Sub txtEnter(sender As Object, e As EventArgs) Handles txtDescPercentual.Enter
        lastSender = sender
        vData = String.Empty
        DirectCast(sender, TextBox).SelectAll()
    End Sub

    Private Sub dgvPagamento_CellEnter(sender As Object, e As DataGridViewCellEventArgs) Handles dgvPagamento.CellEnter
        lastSender = sender
    End Sub

    ''' <summary>
    ''' A due date typed in the grid sets the payment's term in days; a term typed there already
    ''' set the date (CellValueChanged), which this skips once.
    ''' </summary>
    Private Sub dgvPagamento_CellLeave(sender As Object, e As DataGridViewCellEventArgs) Handles dgvPagamento.CellLeave
        If pararEventoVencimento Then
            pararEventoVencimento = False
        ElseIf e.RowIndex >= 0 AndAlso e.RowIndex < dgvPagamento.Rows.Count AndAlso dgvPagamento.Columns(e.ColumnIndex).Name = "Vencimento" Then
            Dim pagamento = TryCast(dgvPagamento.Rows(e.RowIndex).DataBoundItem, Pagamento)
            If pagamento IsNot Nothing AndAlso IsDate(dgvPagamento.Rows(e.RowIndex).Cells(e.ColumnIndex).Value) Then
                pagamento.Vencimento = CDate(dgvPagamento.Rows(e.RowIndex).Cells(e.ColumnIndex).Value)
                pagamento.Prazo = CInt((pagamento.Vencimento.Date - Date.Today).TotalDays)
            End If
        End If
        CalcularValores()
    End Sub

    ''' <summary>A value the cell cannot hold (a date or number mistyped) is refused in the cell.</summary>
    Private Sub dgvPagamento_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles dgvPagamento.DataError
        e.ThrowException = False
        e.Cancel = True
    End Sub

    Private Sub bgwClienteSaldo_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs)
        Dim saldo As ClienteCreditoSaldo = DataManager.Util.ControleFactory(Of ClienteCreditoSaldo).GetServer().BuscarByWhere($"ID={mCliente.ID}").FirstOrDefault
        e.Result = If(saldo Is Nothing, 0D, saldo.Saldo)
    End Sub

    Private Sub bgwClienteSaldo_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs)
        If e.Error IsNot Nothing Then
            LogException.Main(e.Error, "", True)
            creditoSaldo = 0
        Else
            creditoSaldo = CDec(e.Result)
        End If
        painelAguarde.Hide()
    End Sub

#End Region

#Region "Venda"

    ''' <summary>
    ''' The sale as the screen holds it. The fiscal copy (True) carries the screen's own items and
    ''' payments, so what the TEF, the fiscal document and the saving write on them stays; the other
    ''' copy gets items of its own for the receipts.
    ''' </summary>
    Private Function FinalizarVendaSetVendaTemp(vendaFiscal As Boolean) As Pedido
        Dim venda As Pedido = If(vendaConstrutor IsNot Nothing, CType(vendaConstrutor.Clone(), Pedido), New Pedido)

        venda.DataVenda = Date.Today
        venda.HoraVenda = Date.Now
        venda.LancamentoDataHora = Date.Now
        venda.LancamentoUsuario = Sessao.VendedorLogado?.Nome
        venda.UsuarioCaixa = Sessao.VendedorLogado?.Nome
        venda.UsuarioCaixaCod = If(Sessao.VendedorLogado Is Nothing, 0, Sessao.VendedorLogado.ID)
        venda.LojaOrigem = Sessao.EmpresaLogada?.Nome
        venda.VendedorID = CInt(mCodigoVendedor)
        venda.Cliente = mCliente
        venda.ClienteID = If(mCliente Is Nothing, 0, mCliente.ID)
        If mCliente IsNot Nothing Then venda.CNPJ_CPF = mCliente.CNPJ
        venda.CodigoIndicador = CInt(mIndicador)
        venda.ComissaoIndicador = mComissaoIndicador
        venda.EntregadorCodigo = CInt(mEntregadorCodigo)
        venda.TeleEntrega = mTeleEntrega
        venda.Bar = mBarRestaurante
        venda.Mesa = mNumeroMesaVendaDireta
        If mNumeroMesaAuxiliarVendaDireta > 0 Then venda.NumeroComanda = CStr(mNumeroMesaAuxiliarVendaDireta)
        venda.QtdComandas = CShort(mMesaQtdComandas)
        venda.QtdPessoas = CShort(mMesaQtdPessoas)
        venda.BarNomeCliente = mBarNomeCliente
        venda.VendaGeradaPelaMesa = mPedidoDeMesa
        If Not String.IsNullOrEmpty(integracaoDelivery) Then venda.IntegracaoDelivery = integracaoDelivery
        venda.TipoPrecoVenda = mTipoTabelaPreco
        venda.Observacao = mObservacaoPedido
        venda.Mensagem = Trim(Sessao.MsgCupomFiscal & " " & ObsClienteAvulso)
        venda.PossuiPromocao = mPossuiPromocao
        venda.NumeroCupomFiscal = mNumeroCupomFiscal
        venda.NumeroCCF = mCCF
        venda.SerieECF = MireriaConfig.PAF_ECF_NumeroFabricacao
        If String.IsNullOrEmpty(venda.ChaveSMobile) Then venda.ChaveSMobile = Guid.NewGuid.ToString

        venda.ValorSubTotal = mValorSubTotal
        venda.ValorTotal = mValorTotal
        venda.DescontoValor = mValorDesconto
        venda.DescontoPercentual = mPercentualDesconto
        venda.ValorAcrescimoItens = mValorAcrescimo
        venda.ValorTroca = mValorTroca
        venda.Troco = If(mValorTroco > 0, mValorTroco, 0D)

        venda.Itens = If(vendaFiscal, mMercadorias, mMercadorias.ConvertAll(Function(item) CType(ClonadorItem(item), PedidoItem)))
        venda.ValorProd = venda.Itens.Sum(Function(i) i.NFCe_ValorProd)

        For Each pagamento In mListaPagamento
            If pagamento.DataVenda = Date.MinValue Then pagamento.DataVenda = venda.DataVenda
            If pagamento.Vencimento = Date.MinValue Then pagamento.Vencimento = Date.Today
            If pagamento.ValorDigitado = 0 Then pagamento.ValorDigitado = pagamento.ValorPago
            If pagamento.NumeroParcelas = 0 Then pagamento.NumeroParcelas = 1
        Next
        venda.Pagamentos = mListaPagamento.ToList()
        venda.ValoresPagosPorForma = New Decimal(9) {}
        For Each pagamento In venda.Pagamentos
            venda.ValoresPagosPorForma(IndiceFormaECF(pagamento)) += pagamento.ValorPago
        Next

        Return venda
    End Function

    ''' <summary>
    ''' Where the coupon registers a payment (Pedido.ValoresPagosPorForma): 0 cash, 1 cheque, 2 TEF
    ''' card, 3 duplicata, 4 POS card (TEF off), 5 other, 7 gift credit, 9 meal ticket.
    ''' </summary>
    Private Function IndiceFormaECF(pagamento As Pagamento) As Integer
        Dim forma = TryCast(pagamento.Tag, FormaPagamento)
        If forma Is Nothing Then Return 5
        If pagamento.Descricao = NOME_FORMA_CARTAO_PRESENTE Then Return 7
        If forma.PDV_GerarReceber Then Return 3
        If IsTransacaoPOS(pagamento) Then Return 4
        If IsTransacaoTEF(pagamento) Then Return 2
        Select Case forma.NFCe_tPag
            Case "01" : Return 0
            Case "02" : Return 1
            Case "03", "04" : Return 2
            Case "10", "11", "12", "13" : Return 9
        End Select
        Return 5
    End Function

    ''' <summary>A payment the order brings (table, delivery) gets its payment form from the cache by name.</summary>
    Private Sub PrepararPagamentoPedido(pedido As Pedido, pagamento As Pagamento)
        If pagamento.Tag Is Nothing Then pagamento.Tag = GetTagPagamento(pagamento.Descricao)
        If pagamento.Tag Is Nothing Then pagamento.Tag = New FormaPagamento With {.Descricao = pagamento.Descricao}
        If pagamento.PedidoID = 0 Then pagamento.PedidoID = pedido.ID
        If pagamento.ValorDigitado = 0 Then pagamento.ValorDigitado = pagamento.ValorPago
        If pagamento.ID = 0 Then pagamento.ID = pedido.Pagamentos.IndexOf(pagamento) + 1
    End Sub

    ''' <summary>Every payment line carries its payment form (the rules read Tag.PDV_*).</summary>
    Private Sub AtualizarTagPagamento()
        For Each pagamento In mListaPagamento
            If pagamento.Tag Is Nothing Then pagamento.Tag = GetTagPagamento(pagamento.Descricao)
            If pagamento.Tag IsNot Nothing Then pagamento.FormaPagamentoId = CType(pagamento.Tag, FormaPagamento).ID
        Next
    End Sub

    ''' <summary>Accents and symbols the fiscal documents refuse, out of the names and texts.</summary>
    Private Sub RemoverCaracteresEspeciais(venda As Pedido)
        If venda.Cliente IsNot Nothing Then
            venda.Cliente.NomeFantasia = SemCaracteresEspeciais(venda.Cliente.NomeFantasia)
            venda.Cliente.RazaoSocial = SemCaracteresEspeciais(venda.Cliente.RazaoSocial)
        End If
        venda.Mensagem = SemCaracteresEspeciais(venda.Mensagem)
        venda.Observacao = SemCaracteresEspeciais(venda.Observacao)
        For Each item In venda.Itens
            item.DescricaoItem = SemCaracteresEspeciais(item.DescricaoItem)
        Next
    End Sub

    Private Shared Function SemCaracteresEspeciais(texto As String) As String
        If String.IsNullOrEmpty(texto) Then Return texto
        Dim decomposto = texto.Normalize(System.Text.NormalizationForm.FormD)
        Dim resultado As New System.Text.StringBuilder
        For Each c In decomposto
            If Globalization.CharUnicodeInfo.GetUnicodeCategory(c) = Globalization.UnicodeCategory.NonSpacingMark Then Continue For
            If Char.IsLetterOrDigit(c) OrElse " .,-/:()$%@*+".IndexOf(c) >= 0 Then resultado.Append(c)
        Next
        Return resultado.ToString()
    End Function

    ''' <summary>
    ''' The sale and its items and payments into the database, the stock taken off; a sale saved
    ''' before (pre-sale) is updated instead. In the back-office modes the database is the cache,
    ''' from which the back office's sender (IntegracaoBriveVoWorker) sends the sale at once.
    ''' </summary>
    Private Sub SalvarVenda(venda As Pedido)
        Dim backOffice = DB.Util.CacheUtil.ModoBackOffice()
        ' The back office takes the sale by its key (guid), which a counter sale has none of yet.
        If backOffice AndAlso String.IsNullOrEmpty(venda.Chave) Then venda.Chave = Guid.NewGuid().ToString()
        Servicos.SalvarVendaTask.GetInstance().SalvarVendaBancoDados(venda, Enuns.TipoLocal.Local, False)
        If backOffice Then DB.Util.IntegracaoBriveVoWorker.GetInstancia().EnviarPedidos()
        Servicos.SalvarVendaTask.GetInstance().BaixarEstoque(Enuns.TipoLocal.Local, venda.Itens)
        ' The sale's vouchers on the server: those issued (filled in) and those redeemed (their Baixa).
        For Each credito In If(mListaCreditoCliente, New List(Of CreditoCliente))
            DataManager.Util.ControleFactory(Of CreditoCliente).GetServer().Atualizar(credito)
        Next
        ' The gift cards it paid with: their use, under the sale.
        For Each cartao In If(mListaCartoesPresente, New List(Of CartaoPresente))
            cartao.IDPedido = venda.ID
            DataManager.Util.ControleFactory(Of CartaoPresente).GetServer().Atualizar(cartao)
        Next
    End Sub

    ''' <summary>The coupons the sale used are spent: VendaMais' redeemed (its id goes with the sale).</summary>
    Private Sub AplicarRotinasDesconto(venda As Pedido)
        If String.IsNullOrEmpty(mCodigoCupomDescontoVendaMaisUtilizado) OrElse Not String.IsNullOrEmpty(mIdCupomDescontoVendaMaisResgatado) Then Exit Sub
        Try
            If Utils.Vendas.VendaMais.VendasMaisUtil.GetToken() Then
                Dim resultado = Utils.Vendas.VendaMais.VendasMaisUtil.ResgatarCupom(mCodigoCupomDescontoVendaMaisUtilizado, CDbl(venda.ValorSubTotal), If(mCliente Is Nothing, Nothing, CStr(mCliente.ID)))
                If resultado IsNot Nothing AndAlso CInt(resultado.CodeHttp) < 300 Then
                    mIdCupomDescontoVendaMaisResgatado = CStr(Newtonsoft.Json.Linq.JToken.Parse(CStr(resultado.Data))("id"))
                End If
            End If
        Catch ex As Exception
            LogException.Main(ex, "", True)
        End Try
    End Sub

    Private Sub RemoverDescontoTaxaServico()
        If mValorDescontoTaxaServico = 0 Then Exit Sub
        mValorTotal += mValorDescontoTaxaServico
        mValorSubTotal += mValorDescontoTaxaServico
        mValorDescontoTaxaServico = 0
        If mTaxaPercentual > 0 Or mTaxaValor > 0 Then RecalcularAcrescimoItens(mTaxaPercentual, mTaxaValor)
    End Sub

    Private Function ConfirmarExclusao() As Boolean
        Return MessageBox.Show(Me, "Deseja excluir esta forma de pagamento?", "Aviso", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes
    End Function

    ''' <summary>Refreshes the cached catalogue (F6): payment forms, cards, products.</summary>
    Private Sub AtualizarCadastros()
        Try
            Me.Cursor = Cursors.WaitCursor
            DataManager.MemoryCaching.CachingProvider(Of FormaPagamento).AddItem(GetControleFormaPagamento().BuscarTodos())
            DataManager.MemoryCaching.CachingProvider(Of Cartao).AddItem(DataManager.Util.ControleFactory(Of Cartao).GetLocal().BuscarTodos())
        Catch ex As Exception
            LogException.Main(ex, "", True)
            MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

#End Region

#Region "Tela"

    ''' <summary>The layout the settings ask for: service fee and the optional buttons.</summary>
    Private Sub ConfigurarLayout()
        lblTaxaServico.Visible = MireriaConfig.Modulos_HabilitarBar
        lblTaxaServicoValor.Visible = MireriaConfig.Modulos_HabilitarBar
        btnQueroBonus.Visible = MireriaConfig.QueroBonus_Ativado AndAlso MireriaConfig.QueroBonus_ExibirEmPagamentos
        btnCupomDesconto.Visible = MireriaConfig.CupomDescontoVendaMais_Ativado
        lbTEFApiStatus.Visible = MireriaConfig.Modulos_TEFApi Or MireriaConfig.TEF_Interativo_Ativado
        txtDescValor.Enabled = txtDescValor.Enabled AndAlso MireriaConfig.Vendas_HabilitarDesconto
        txtDescPercentual.Enabled = txtDescPercentual.Enabled AndAlso MireriaConfig.Vendas_HabilitarDesconto
        AtualizarLegendas()
    End Sub

    ''' <summary>The shortcut line: client chosen, gift mode and the keys the settings open.</summary>
    Private Sub AtualizarLegendas()
        Dim legendas As New List(Of String) From {"F5 - Cliente" & If(mCliente IsNot Nothing AndAlso mCliente.ID > 1, $": {mCliente.NomeFantasia}", ""),
                                                 "F9 - Finalizar", "F10 - Cancelar Pagamento", "ESC - Voltar"}
        If MireriaConfig.Vendas_HabilitarDesconto Then legendas.Insert(0, "F1 - Desconto")
        If MireriaConfig.QueroBonus_Ativado Then legendas.Add("F8 - QueroBonus")
        If MireriaConfig.CupomDescontoVendaMais_Ativado Then legendas.Add("F11 - Cupom")
        If mModoPresenteSelecionado Then legendas.Add($"Presente ({mModoPresenteSelecionadoQuantidadeVias} via(s))")
        lbAtalhos.Text = String.Join(" | ", legendas)
    End Sub

#End Region

#Region "Cliente"

    ''' <summary>
    ''' Picks the sale's client. With cpfNaNota the operator types only the CPF/CNPJ of the
    ''' consumer (the registered client with that document, else the final consumer with it);
    ''' otherwise the client list opens. True when a client was set.
    ''' </summary>
    Private Function SelecionarCliente(cpfNaNota As Boolean) As Boolean
        PreventEscape = True
        If cpfNaNota Then
            Using frm As New frmClienteCGCValidate("CPF/CNPJ na nota", "Informe o CPF ou CNPJ do consumidor")
                If frm.ShowDialog(Me) <> DialogResult.OK Then Return False
                Dim documento As String = frm.TextBox1.Text.GetApenasNumeros()
                If Not ValidarCPFCNPJ(documento) Then
                    MessageBox.Show(Me, "CPF/CNPJ inválido.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Return False
                End If
                Dim cliente As Cliente = GetControleCliente().BuscarByField("CNPJ", documento).FirstOrDefault()
                If cliente Is Nothing Then
                    cliente = GetControleCliente().BuscarById(1)
                    If cliente Is Nothing Then cliente = New Cliente With {.ID = 1, .NomeFantasia = "CONSUMIDOR FINAL"}
                    cliente.CNPJ = documento
                End If
                mCliente = cliente
            End Using
        Else
            Using frm As New frmCliente()
                If frm.ShowDialog(Me) <> DialogResult.OK OrElse frm.ClienteSelecinado Is Nothing Then Return False
                mCliente = frm.ClienteSelecinado
            End Using
        End If
        mClienteSelecionado = True
        AtualizarLegendas()
        Return True
    End Function

    ''' <summary>The CF-e takes the consumer's document only when it is a valid CPF or CNPJ.</summary>
    Private Function SAT_ValidarIdentificacaoCliente() As Boolean
        If mCliente Is Nothing OrElse String.IsNullOrEmpty(mCliente.CNPJ) Then Return True
        If ValidarCPFCNPJ(mCliente.CNPJ.GetApenasNumeros()) Then Return True
        MessageBox.Show(Me, "O CPF/CNPJ do cliente é inválido para o SAT. Corrija o cadastro ou escolha outro cliente.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        pararTabulacao = True
        SelecionarCliente(False)
        Return False
    End Function

    ''' <summary>On an MF-e, a POS card payment needs the acquirer's authorization (the POS button of its line).</summary>
    Private Function SAT_ValidarInformacoesPagamentoPOS() As Boolean
        Dim mfe = MireriaConfig.NFCe_MFE_CE_Ativada OrElse
                  {"MFE_GERAL", "MFE_GERAL_DIRETO"}.Contains(System.Enum.GetName(GetType(SAT.Api.Controller.Enum_SAT_Fabricantes), MireriaConfig.SAT_Fabricante))
        If Not mfe Then Return True
        Dim semAutorizacao = mListaPagamento.Where(Function(p) p.Tag IsNot Nothing AndAlso IsTransacaoPOS(p) AndAlso String.IsNullOrEmpty(p.MFeCodigoAutorizacaoAdquirente)).ToList()
        If semAutorizacao.Count = 0 Then Return True
        If Not mMensagemSatExibida Then
            MessageBox.Show(Me, "Informe os dados da transação do POS (botão POS da forma de pagamento).", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            mMensagemSatExibida = True
        End If
        pararTabulacao = True
        Return False
    End Function

#End Region

#Region "Documento fiscal"

    ''' <summary>The CF-e of the sale through the SAT (023), its number on the sale and its receipt printed (025).</summary>
    Private Function ProcessarSAT(venda As Pedido) As Boolean
        Try
            SAT_ValidarInformacoesPedido(venda)
            SAT_ValidarItens(venda)
            Dim config As New SAT.Api.Models.SATReq(MireriaConfig.SAT_Fabricante, MireriaConfig.SAT_DiretorioSalvamentoArquivosInput,
                                                    MireriaConfig.SAT_DiretorioSalvamentoArquivosOutput, MireriaConfig.SAT_CodigoAtivacao,
                                                    MireriaConfig.SAT_DiretorioSalvamentoArquivos, Nothing)
            Dim envio = New Global.SAT.Conversor.ConversorPedido(venda, MireriaConfig.SAT_AssinaturaAplicativo).ConverterEnvio(CInt(Val(MireriaConfig.SAT_NumeroCaixa)), MireriaConfig.SAT_CNPJ, MireriaConfig.SAT_InscricaoEstadual)
            Dim resposta = New SAT.Api.Controller.SATController(config).RealizarVenda(envio)
            If Not resposta.Sucesso Then
                MessageBox.Show(Me, $"O SAT recusou a venda: {resposta.Mensagem}", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                AtivarDesativarControles(True)
                Return False
            End If
            venda.NumeroCupomFiscal = resposta.Venda.NumeroCFe
            venda.Chave = resposta.Venda.ChaveCFe
            TEFApiFinalizar()
            Dim impressao As New Global.SAT.Impressao.ImpressaoSAT(New Global.Mireria.PrintManager.Impressora(MireriaConfig.NFCe_Impressora, MireriaConfig.PMPorta, MireriaConfig.PMDLL_Modelo))
            If MireriaConfig.NFCe_Imprimir_Bobina_58mm Then impressao.QtdCaractereLinhaSeparadora = 36
            impressao.ImprimirVenda(resposta)
            Return True
        Catch ex As Exception
            LogException.Main(ex, "", True)
            MessageBox.Show(Me, ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error)
            AtivarDesativarControles(True)
            Return False
        End Try
    End Function

    ''' <summary>True when the sale already has its NFC-e (authorized, or nothing to issue because NFC-e is off).</summary>
    Private Function VerificarNFCeEmitida(venda As Pedido) As Boolean
        If Not MireriaConfig.NFCe_Ativado Then Return True
        Return venda.NFCe_cStat = "100" OrElse (venda.NFCe_TipoEmissao = 9 AndAlso Not String.IsNullOrEmpty(venda.NFCe_Chave))
    End Function

    ''' <summary>
    ''' The NFC-e of the sale through 003's send dialog (number, signing, SEFAZ, DANFE); its data
    ''' stay on the sale. False when it was not issued (the operator stays on the closing).
    ''' </summary>
    Private Function ProcessarNFCe(venda As Pedido) As Boolean
        If venda.NFCe_NRO = 0 Then venda.NFCe_NRO = MireriaConfig.NFCe_Numero
        If String.IsNullOrEmpty(venda.NFCe_Serie) Then venda.NFCe_Serie = CStr(MireriaConfig.NFCe_Serie)
        If venda.NFCe_TipoEmissao = 0 Then venda.NFCe_TipoEmissao = MireriaConfig.NFCe_TipoEmissao
        Dim cartoes = Utils.Inicializar.MemoryCache.MemoryCacheManager(Of Cartao).GetItem()
        Using frm As New Global.ApiFiscalNFeManager.FormIteracaoServico(venda, Sessao.EmpresaLogada, Sessao.MensagemAjudaHelper(), Guid.NewGuid.ToString(), True, cartoes)
            If frm.ShowDialog(Me) <> DialogResult.OK Then
                AtivarDesativarControles(True)
                Return False
            End If
            venda = frm.GetPedido()
        End Using
        mNFCeAutorizacao = New NFCeAutorizacao With {
            .NFCe_NRO = venda.NFCe_NRO, .NFCe_Serie = venda.NFCe_Serie, .NFCe_Chave = venda.NFCe_Chave, .NFCe_Data = venda.NFCe_Data,
            .NFCe_ProtocoloInterno = venda.NFCe_ProtocoloInterno, .NFCe_DigestValue = venda.NFCe_DigestValue, .NFCe_Recibo = venda.NFCe_Recibo,
            .NFCe_cStat = venda.NFCe_cStat, .NFCe_TipoEmissao = venda.NFCe_TipoEmissao, .NFCe_MsgErro = venda.NFCe_MsgErro,
            .NFCe_DataHoraContingencia = venda.NFCe_DataHoraContingencia, .NFCe_MotivoContingencia = venda.NFCe_MotivoContingencia,
            .NFCe_TemIdEstrangeiro = venda.NFCe_TemIdEstrangeiro, .NFCe_Documento = venda.NFCe_Documento, .NFCe_tpAmb = venda.NFCe_tpAmb, .NFCe_vNF = venda.NFCe_vNF}
        TEFApiFinalizar()
        Return True
    End Function

    ''' <summary>MEI: no fiscal document; the sale's receipt number is the next of the sale sequence.</summary>
    Private Sub ProcessarMEI(venda As Pedido)
        If String.IsNullOrEmpty(venda.NumeroCupomFiscal) OrElse venda.NumeroCupomFiscal = "0" Then venda.NumeroCupomFiscal = CStr(MireriaConfig.NFCe_Numero)
        TEFApiFinalizar()
    End Sub

    ''' <summary>A sale paid only in pre-sale forms is kept as a pre-sale: its number, not a fiscal document.</summary>
    Private Sub ProcessarPrevenda(venda As Pedido)
        venda.PreVenda = True
        If venda.PreVendaNumero = 0 Then venda.PreVendaNumero = CInt(Date.Now.ToString("HHmmss"))
        TEFApiFinalizar()
    End Sub

#End Region

#Region "Crédito"

    ''' <summary>A credit voucher needs a client of the store (not the final consumer).</summary>
    Private Function ValidarGeracaoCreditoCliente(venda As Pedido) As Boolean
        If Not venda.Pagamentos.Any(Function(p) p.Tag IsNot Nothing AndAlso CType(p.Tag, FormaPagamento).PDV_ValeGerar) Then Return True
        If ValorPagoVenda <= mValorTotal Then Return True
        If mCliente IsNot Nothing AndAlso mCliente.ID > 1 Then Return True
        MessageBox.Show(Me, "Informe o cliente para gerar o crédito do troco.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Return SelecionarCliente(False)
    End Function

    ''' <summary>The change of voucher-marked payments becomes the client's credit (frmControleCreditoGerar).</summary>
    Private Function ProcessarCreditoCliente(venda As Pedido) As Boolean
        If Not venda.Pagamentos.Any(Function(p) p.Tag IsNot Nothing AndAlso CType(p.Tag, FormaPagamento).PDV_ValeGerar) Then Return True
        If ValorPagoVenda <= mValorTotal Then Return True
        If mCliente IsNot Nothing Then venda.Cliente = mCliente : venda.ClienteID = mCliente.ID
        Using frm As New frmControleCreditoGerar(venda)
            If frm.ShowDialog(Me) <> DialogResult.OK Then Return False
            mListaCreditoCliente = frm.GetListaCretitosGerados()
        End Using
        Return True
    End Function

    ''' <summary>A voucher payment is limited to the client's vouchers picked in frmControleCreditoBaixar.</summary>
    Private Function ValideVale(sender As Object, ByRef valor As Decimal) As Boolean
        Using frm As New frmControleCreditoBaixar(valor, mListaCreditoCliente)
            If frm.ShowDialog(Me) <> DialogResult.OK OrElse frm.ValorSelecionado <= 0 Then Return False
            valor = frm.ValorSelecionado
        End Using
        Return True
    End Function

    ''' <summary>
    ''' A gift-card payment: the balance of the cards picked by their number must cover the value,
    ''' which is taken from them; saving the sale records the use (SalvarVenda).
    ''' </summary>
    Private Function ValideCartaoPresente(ByRef valor As Decimal) As Boolean
        Dim cartoes As List(Of CreditoCliente) = Nothing
        Using frm As New frmControleCreditoBaixar(valor, cartoes) With {.CartaoPresente = True}
            If frm.ShowDialog(Me) <> DialogResult.OK OrElse frm.ValorSelecionado < valor Then Return False
        End Using
        If mListaCartoesPresente Is Nothing Then mListaCartoesPresente = New List(Of CartaoPresente)
        Dim restante = valor
        For Each cartao In cartoes.SelectMany(Function(c) frmControleCreditoBaixar.BuscarCartoesPresente(c.Origem))
            Dim utilizado = Math.Min(cartao.Saldo, restante)
            If utilizado <= 0 Then Exit For
            cartao.ValorUtilizado += utilizado
            cartao.DataUtilizacao = Now
            cartao.Baixa_Usuario = Sessao.VendedorLogado.Nome
            cartao.Baixa_DataHora = Now
            mListaCartoesPresente.Add(cartao)
            restante -= utilizado
        Next
        Return True
    End Function

    ''' <summary>The cheques of a cheque payment (frmVendasCadastrarCheque), kept for the line.</summary>
    Private Sub RotinaCheques(valor As Decimal)
        mCheques = New List(Of Cheque)
        Using frm As New frmVendasCadastrarCheque(CDbl(valor), mCheques)
            ' The dialog keeps the cheques typed in its own list.
            mCheques = If(frm.ShowDialog(Me) = DialogResult.OK, frm.ChequeBindingSource.List.Cast(Of Cheque)().ToList(), Nothing)
        End Using
    End Sub

#End Region

#Region "TEF"

    ''' <summary>
    ''' Each TEF payment still open is authorized on the TEF the settings name (TEF.Util); an
    ''' approved one keeps its transaction, a refused one stops the rest (the closing stays open).
    ''' </summary>
    Private Sub TEFApiExecutar(ByRef venda As Pedido)
        For Each pagamento In mListaPagamento.Where(Function(p) p.Tag IsNot Nothing AndAlso IsTransacaoTEFPedente(p)).ToList()
            Dim transacao As TransacaoTD = TEF.Util.ConverterTransacaoPaygoParaTransacaoTd(TEF.Util.GetTEFApi().Autorizar(pagamento.ValorPago, CStr(venda.NFCe_NRO)))
            If transacao Is Nothing OrElse transacao.Status <> "0" Then
                MessageBox.Show(Me, If(transacao?.TextoOperador, "Transação não aprovada."), "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit For
            End If
            pagamento.Transacao = transacao
            pagamento.NomeCartao = transacao.Bandeira
            pagamento.Rede = transacao.Rede
            pagamento.NumeroDocumento = transacao.CodigoAutorizacao
            If transacao.QuantidadeParcelas > 0 Then pagamento.NumeroParcelas = transacao.QuantidadeParcelas
            pagamento.TpIntegra = 1
            pagamento.Lacrar = True
            listaTransacoesTemporaria.Add(transacao)
        Next
        venda.TransacoesTefOn = listaTransacoesTemporaria
    End Sub

    ''' <summary>Once the sale's document is out, the approved TEF transactions are confirmed and their receipts printed.</summary>
    Private Sub TEFApiFinalizar()
        If Not (MireriaConfig.Modulos_TEFApi Or MireriaConfig.TEF_Interativo_Ativado) Then Exit Sub
        Dim transacoes = mListaPagamento.Where(Function(p) p.Transacao IsNot Nothing).Select(Function(p) p.Transacao).ToList()
        If transacoes.Count = 0 Then Exit Sub
        For Each transacao In transacoes
            TEF.Util.GetTEFApi().Confirmar(transacao)
        Next
        TEF.Util.GetTEFApi().Finalizar()
        For Each transacao In transacoes
            Try
                TEF.Util.ImprimirTransacao(transacao, Fiscal.Tipos.TipoRelatorio.Gerencial)
            Catch ex As Exception
                LogException.Main(ex, "", True)
            End Try
        Next
    End Sub

    ''' <summary>A payment line removed: its approved TEF transaction is cancelled first.</summary>
    Private Function CancelarTransacao(pagamento As Pagamento) As Boolean
        If pagamento Is Nothing OrElse pagamento.Transacao Is Nothing Then Return True
        Try
            Dim transacao = pagamento.Transacao
            If MireriaConfig.Modulos_TEFApi Or MireriaConfig.TEF_Interativo_Ativado Then
                TEF.Util.GetTEFApi().Cancelar(transacao)
            Else
                TEF.TEFDiscado.GetInstancia().NaoConfirmarTransacoes(New List(Of TransacaoTD) From {transacao})
            End If
            listaTransacoesTemporaria.Remove(transacao)
            pagamento.Transacao = Nothing
            Return True
        Catch ex As Exception
            LogException.Main(ex, "", True)
            MessageBox.Show(Me, ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

#End Region

#Region "Pix"

    ''' <summary>A Pix payment cannot give change: it is held to what is still owed.</summary>
    Private Function ValidePix(sender As Object, ByRef valor As Decimal) As Boolean
        Dim restante = mValorTotal - ValorPagoVenda
        If valor > restante Then valor = restante
        Return valor > 0
    End Function

    ''' <summary>With AlrarelPay on, each Pix payment still uncharged is charged to the customer (PixUtils).</summary>
    Private Sub ExecutarRotinaPix(venda As Pedido)
        If Not MireriaConfig.Pix_Ativado Then Exit Sub
        For Each pagamento In venda.Pagamentos.Where(Function(p) p.Descricao = NOME_FORMA_PIX AndAlso String.IsNullOrEmpty(p.TransacaoPix)).ToList()
            Dim transacao = Utils.Pix.PixUtils.GetInstancia().ReceberPagamento(pagamento.ValorPago, $"Venda PDV {venda.NFCe_NRO}")
            If transacao Is Nothing Then Exit For
            pagamento.TransacaoPix = JsonConvert.SerializeObject(transacao)
            pagamento.Lacrar = transacao.Status = AlrarelPay.Api.Model.PixTransactionStatus.Approved
        Next
    End Sub

    ''' <summary>True when every Pix payment charged through AlrarelPay was paid.</summary>
    Private Function VerificarTransacoesPix(venda As Pedido) As Boolean
        If Not MireriaConfig.Pix_Ativado Then Return True
        Return venda.Pagamentos.Where(Function(p) p.Descricao = NOME_FORMA_PIX).
            All(Function(p) Not String.IsNullOrEmpty(p.TransacaoPix) AndAlso ParseTransacaoPix(p.TransacaoPix).Status = AlrarelPay.Api.Model.PixTransactionStatus.Approved)
    End Function

    Private Function ParseTransacaoPix(json As String) As AlrarelPay.Api.Model.PixTransaction
        Return JsonConvert.DeserializeObject(Of AlrarelPay.Api.Model.PixTransaction)(json)
    End Function

    Private Function ConfirmarCancelamentoTransacaoPix() As DialogResult
        Return MessageBox.Show(Me, "Este Pix já foi pago. Deseja devolver o valor ao cliente e excluir o pagamento?", "Aviso", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
    End Function

#End Region

#Region "Cupons"

    ''' <summary>The QueroBonus purchase of the authenticated customer, with the coupon used. False when it failed.</summary>
    Private Function ExecutarRotinaQueroBonus(venda As Pedido) As Boolean
        If Not MireriaConfig.QueroBonus_Ativado OrElse mClienteQueroBonusSelecionado Is Nothing Then Return True
        Try
            Utils.QueroBonus.QueroBonusUtil.GetInstancia().LancarVenda(mClienteQueroBonusSelecionado, venda, mCupomQueroBonusSelecionado, mCodigoQueroBonus)
            Return True
        Catch ex As Exception
            LogException.Main(ex, "", True)
            MessageBox.Show(Me, $"Não foi possível lançar a compra no QueroBonus: {ex.Message}", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End Try
    End Function

    ''' <summary>The VendaMais coupon (F11 or the coupon button): its discount goes into the discount boxes.</summary>
    Private Sub SetVendaMaisCupomDesconto()
        PreventEscape = True
        Using frm As New frmVendaMaisCupomDesconto(If(mCliente IsNot Nothing AndAlso mCliente.ID > 1, CStr(mCliente.ID), Nothing), CDbl(mValorSubTotal),
                                                   Not mClienteSelecionado, mCodigoCupomDescontoVendaMaisUtilizado, mTipoDescontoVendaMais,
                                                   mValorCupomDescontoVendaMais, mIdCupomDescontoVendaMaisResgatado)
            Dim resultado = frm.ShowDialog(Me)
            If frm.mCupomEstornado Then mIdCupomDescontoVendaMaisResgatado = Nothing
            If resultado = DialogResult.OK Then
                mCodigoCupomDescontoVendaMaisUtilizado = frm.mCodigoCupom
                mTipoDescontoVendaMais = frm.mTipoDesconto
                mValorCupomDescontoVendaMais = frm.mDescontoCupom
            ElseIf frm.mCupomEstornado OrElse String.IsNullOrEmpty(frm.mCodigoCupom) Then
                mCodigoCupomDescontoVendaMaisUtilizado = Nothing
                mValorCupomDescontoVendaMais = 0
            Else
                Exit Sub
            End If
        End Using
        If mTipoDescontoVendaMais = Enuns.TipoDesconto.PERCENTAGE Then
            txtDescPercentual.Text = mValorCupomDescontoVendaMais.ToString("F2")
            CalcularDescontoValor()
        Else
            txtDescValor.Text = mValorCupomDescontoVendaMais.ToString("F2")
        End If
        CalcularValores()
        CalcularDescontoPercentual()
        CalcularValores()
    End Sub

#End Region

#Region "Impressões"

    ''' <summary>
    ''' The sale's receipts once its document is out: the MEI receipt (021's non-fiscal sale), the
    ''' pre-sale's, and the gift copies (ALT+P). The NFC-e's DANFE, the SAT's CF-e and the ECF's
    ''' coupon are printed where they are issued.
    ''' </summary>
    Private Sub RotinaImpressoes(venda As Pedido)
        Try
            If _pdvPreVenda Then
                VendaRecuperarService.ImprimirComprovantePreVenda(venda)
            ElseIf MireriaConfig.MEI_Ativado Then
                ImprimirComprovanteNaoFiscal(venda)
            End If
            For via = 1 To If(mModoPresenteSelecionado, Math.Max(1, mModoPresenteSelecionadoQuantidadeVias), 0)
                Dim presente As New Global.PrintManager.PrintManager.Layouts.Venda.PedidoDeVenda(venda)
                Fiscal.ECF.GetInstancia().ImprimirDocumentoPrintManager(presente.GetImpressao(), presente.GetCabecalho())
            Next
        Catch ex As Exception
            LogException.Main(ex, "", True)
            MessageBox.Show(Me, $"A venda foi concluída, mas não foi possível imprimir o comprovante: {ex.Message}", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Private Sub ImprimirComprovanteNaoFiscal(venda As Pedido)
        Dim layout As New Global.PrintManager.PrintManager.Layouts.Venda.PedidoNaoFiscal(venda)
        Fiscal.ECF.GetInstancia().ImprimirDocumentoPrintManager(layout.GetImpressao(False, Sessao.VendedorLogado), layout.GetCabecalho(Sessao.VendedorLogado))
    End Sub

    ''' <summary>One consumption ticket per unit sold (021's FichaConsumo).</summary>
    Private Sub ImprimirFichaConsumo(venda As Pedido)
        Try
            Dim ficha As New Global.PrintManager.PrintManager.Layouts.FichaConsumo.FichaConsumo(venda)
            ficha.Imprimir()
        Catch ex As Exception
            LogException.Main(ex, "", True)
        End Try
    End Sub

#End Region

End Class
