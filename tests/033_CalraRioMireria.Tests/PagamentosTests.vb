Imports Mireria.Configuracao
Imports Mireria.DataManager.Modelo
Imports CalraRio.Mireria

''' <summary>
''' The closing's own payment routines, as the closing joins them: the Pix charge (PixUtils over the
''' AlrarelPay stand-in) paid by the customer, the QueroBonus coupon (F8, the programme's stand-in) and
''' the VendaMais coupon (F11, its stand-in server) reaching the saved sale, and a cheque payment
''' registered in frmVendasCadastrarCheque and saved with the sale.
''' </summary>
Partial Public Class InicioTests

    ''' <summary>A payment form more on the closing's screen (its box is "_txt" &amp; descricao).</summary>
    Private Shared Sub AdicionarForma(descricao As String, tPag As String, Optional cheque As Boolean = False)
        Global.Mireria.DataManager.MemoryCaching.CachingProvider(Of FormaPagamento).GetItem().Add(
            New FormaPagamento With {.ID = 3, .Descricao = descricao, .PDV_DescricaoPagamento = descricao, .PDV_Exibir = True, .Ordem = 3, .NFCe_tPag = tPag, .PDV_CadastrarCheque = cheque})
    End Sub

    ''' <summary>The message box's text, or Nothing for another window.</summary>
    Private Shared Function TextoMensagem(janela As Form) As String
        Return If(CampoMensagem.DeclaringType.IsInstanceOfType(janela), CStr(CampoMensagem.GetValue(janela)), Nothing)
    End Function

    <Fact>
    Public Sub PixNoFechamentoSoSalvaAVendaComACobrancaPaga()
        PrepararCaixa()
        Dim conta = AlrarelPay.Api.Conta.AdicionarConta("BANCO PIX", "INSTITUICAO PIX")
        MireriaConfig.Pix_ContaPrincipalId = conta.Id
        MireriaConfig.Pix_ExibirTelaPagamento = True
        MireriaConfig.Pix_Ativado = True
        AdicionarForma("PIX", "17")
        Dim pedido = PedidoDeDoisItens()
        Dim resultado As DialogResult
        Dim cobrancas As New List(Of Integer)

        Dim abertas As List(Of String)
        Try
            abertas = Janelas(Sub()
                                  Using frm = Abrir(pedido)
                                      Pagar(frm, "_txtPIX", "17,50")
                                      Assert.Equal("0,00", frm.lbValorRestanteValor.Text)
                                      ' The cashier gives up on the first charge: the closing stays open, nothing saved.
                                      Teclar(frm, Keys.F9)
                                      Assert.Equal(DialogResult.None, frm.DialogResult)
                                      Assert.Null(VendaSalva(pedido))
                                      Teclar(frm, Keys.F9)
                                      resultado = frm.DialogResult
                                  End Using
                              End Sub,
                              Function(janela)
                                  Dim texto = TextoMensagem(janela)
                                  If texto Is Nothing OrElse Not texto.StartsWith("Cobrança Pix de R$ 17,50") Then Return False
                                  If janela.Tag IsNot Nothing Then Return True
                                  janela.Tag = "respondida"
                                  cobrancas.Add(IdDaCobranca(texto))
                                  If cobrancas.Count = 1 Then
                                      janela.DialogResult = DialogResult.No
                                  Else
                                      ' The customer pays the charge shown; the cashier answers that it was paid.
                                      AlrarelPay.Api.Conta.Pagar(cobrancas.Last())
                                      janela.DialogResult = DialogResult.Yes
                                  End If
                                  Return True
                              End Function)
        Finally
            MireriaConfig.Pix_Ativado = False
        End Try

        Assert.Empty(abertas)
        Assert.Equal(2, cobrancas.Count)
        Assert.Equal(AlrarelPay.Api.Model.PixTransactionStatus.Canceled, AlrarelPay.Api.Conta.Consultar(cobrancas(0)).Status)
        Assert.Equal(DialogResult.OK, resultado)
        Dim pix = PagamentosSalvos(VendaSalva(pedido)).Single()
        Assert.Equal("PIX", pix("Descricao"))
        Assert.Equal(17.5D, CDec(pix("ValorPago")))
        Dim transacao = Newtonsoft.Json.JsonConvert.DeserializeObject(Of AlrarelPay.Api.Model.PixTransaction)(CStr(pix("TransacaoPix")))
        Assert.Equal(AlrarelPay.Api.Model.PixTransactionStatus.Approved, transacao.Status)
        Assert.Equal(cobrancas(1), transacao.Id)
        Assert.Equal(conta.Id, transacao.BankAccountId)
        Assert.Equal(17.5, transacao.Amount)
    End Sub

    <Fact>
    Public Sub CupomQueroBonusDescontaEEntraNaCompraDoPrograma()
        PrepararCaixa()
        MireriaConfig.QueroBonus_VerificationCodeActive = True
        MireriaConfig.QueroBonus_ExibirEmPagamentos = "True"
        MireriaConfig.QueroBonus_Ativado = True
        Dim ddd = "31", fone = NovoCelular(), cpf = NovoCpf()
        Dim local = SentarCliente(ddd, fone, cpf)
        Dim participante = AlrarelQueroBonus.Programa.AdicionarCliente("CLIENTE QB", cpf, ddd, fone)
        Dim cupom = AlrarelQueroBonus.Programa.AdicionarCupom(participante.Id.Value, 5, 10, Date.Today.AddDays(10))
        Dim pedido = PedidoDeDoisItens()
        Dim resultado As DialogResult

        Dim abertas As List(Of String)
        Try
            abertas = Janelas(Sub()
                                  Using frm = Abrir(pedido)
                                      Teclar(frm, Keys.F8)
                                      Assert.Equal("5,00", frm.txtDescValor.Text)
                                      Assert.Equal("12,50", frm.lbTotal.Text)
                                      Pagar(frm, "_txtDINHEIRO", "12,50")
                                      Teclar(frm, Keys.F9)
                                      resultado = frm.DialogResult
                                  End Using
                              End Sub,
                              Function(janela)
                                  If janela.Tag IsNot Nothing Then Return True
                                  Dim autenticar = TryCast(janela, frmQueroBonusAutenticarCliente)
                                  If autenticar IsNot Nothing Then
                                      autenticar.Tag = "respondida"
                                      ' The phone (the PIN goes by SMS), then the PIN received.
                                      autenticar.BeginInvoke(New Action(Sub()
                                                                            autenticar.txtNumero.Text = ddd & fone
                                                                            Clicar(autenticar.btnAvancar)
                                                                            autenticar.txtNumero.Text = UltimoPin(ddd, fone)
                                                                            Clicar(autenticar.btnAvancar)
                                                                        End Sub))
                                      Return True
                                  End If
                                  Dim cupons = TryCast(janela, frmQueroBonusSelecionarCupom)
                                  If cupons Is Nothing Then Return False
                                  cupons.Tag = "respondida"
                                  Dim linha = cupons.dgCupons.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells("id").Value) = cupom.Id.ToString())
                                  ClicarCelula(cupons.dgCupons, 0, linha.Index)
                                  cupons.BeginInvoke(New Action(Sub() Clicar(cupons.btnAvancar)))
                                  Return True
                              End Function)
        Finally
            MireriaConfig.QueroBonus_Ativado = False
        End Try

        Assert.Empty(abertas)
        Assert.Equal(DialogResult.OK, resultado)
        Dim venda = VendaSalva(pedido)
        Assert.Equal(12.5D, CDec(venda("ValorTotal")))
        Assert.Equal(5D, CDec(venda("DescontoValor")))
        Assert.Equal(local.ID, CInt(venda("ClienteID")))
        Dim compra = AlrarelQueroBonus.Programa.PedidosRecebidos().Single(Function(p) p.CustomerId = participante.Id)
        Assert.Equal(cupom.Id, compra.CouponId)
        Assert.Equal(12.5, compra.Value)
    End Sub

    ''' <summary>
    ''' F1 on the main window, the closing's F11: the VendaMais coupon (10 %) discounts the sale once,
    ''' on the saved sale and on the printer's coupon, and its redemption goes with the sale.
    ''' </summary>
    <Fact>
    Public Sub CupomVendaMaisDescontaUmaVezEOResgateVaiComAVenda()
        PrepararVenda()
        Dim impresso = PrepararCaixa()
        Dim cafe = SentarMercadoria(10.5D)

        Using servidor = ServidorVendaMais()
            MireriaConfig.CupomDescontoVendaMais_Ativado = True
            Dim abertas As List(Of String)
            Try
                VenderPeloPrincipal(cafe, abertas, Sub(janela)
                                                       Dim cupom = TryCast(janela, frmVendaMaisCupomDesconto)
                                                       If cupom Is Nothing Then Return
                                                       cupom.txtCodigo.Text = "DEZ"
                                                       Clicar(cupom.btnAplicarOuRemoverCupom)
                                                       Clicar(cupom.btnAvancar)
                                                   End Sub, outra:=SentarMercadoria(4D), fechar:=Sub(frm)
                                                                                                 Teclar(frm, Keys.F11)
                                                                                                 Pagar(frm, "_txtDINHEIRO", "22,50")
                                                                                                 Teclar(frm, Keys.F9)
                                                                                             End Sub)
            Finally
                MireriaConfig.CupomDescontoVendaMais_Ativado = False
            End Try

            Assert.Empty(abertas)
            Dim resgate = servidor.Resgates.Single()
            Dim venda = VendaDoProduto(cafe)
            Assert.Equal(22.5D, CDec(venda("ValorTotal")))
            Assert.Equal(2.5D, CDec(venda("DescontoValor")))
            Assert.Equal(resgate("id").ToString(), venda("vendamais_cupomdesconto_id"))
            Dim texto = IO.File.ReadAllText(impresso)
            Assert.Contains("DESCONTO=2.50 ACRESCIMO=0.00 TOTAL=22.50", texto)
            Assert.Matches("CUPOM FECHADO COO=\d{6} CCF=\d{6} TOTAL=22\.50 PAGO=22\.50 TROCO=0\.00", texto)
        End Using
    End Sub

    <Fact>
    Public Sub ChequeCadastradoNoPagamentoFicaComAVenda()
        PrepararCaixa()
        AdicionarForma("CHEQUE", "02", cheque:=True)
        Dim pedido = PedidoDeDoisItens()
        pedido.Cliente = SentarCliente("11", NovoCelular(), NovoCpf())
        Dim resultado As DialogResult

        Dim abertas = Janelas(Sub()
                                  Using frm = Abrir(pedido)
                                      Pagar(frm, "_txtCHEQUE", "17,50")
                                      Teclar(frm, Keys.F9)
                                      resultado = frm.DialogResult
                                  End Using
                              End Sub,
                              Function(janela)
                                  Dim frmCheque = TryCast(janela, frmVendasCadastrarCheque)
                                  If frmCheque Is Nothing Then Return False
                                  If frmCheque.Tag Is Nothing Then
                                      frmCheque.Tag = "respondida"
                                      frmCheque.ChequesDataGridView.AllowUserToAddRows = False
                                      frmCheque.ChequeBindingSource.Add(New Cheque With {.Valor = 17.5, .Vencimento = Date.Today.AddDays(30), .Emitente = "FULANO"})
                                      ' The CMC7 line the reader types into the cheque number.
                                      frmCheque.ChequesDataGridView.CurrentCell = frmCheque.ChequesDataGridView.Rows(0).Cells("NumeroCheque")
                                      frmCheque.ChequesDataGridView.CurrentCell.Value = "<3410123" & "5<018123456" & "7>00012345678" & "9:"
                                      frmCheque.BeginInvoke(New Action(Sub() frmCheque.btnConfirmar.PerformClick()))
                                  End If
                                  Return True
                              End Function)

        Assert.Empty(abertas)
        Assert.Equal(DialogResult.OK, resultado)
        Dim venda = VendaSalva(pedido)
        Dim pagamento = PagamentosSalvos(venda).Single()
        Assert.Equal("CHEQUE", pagamento("Descricao"))
        Assert.Equal(17.5D, CDec(pagamento("ValorPago")))
        ' The cheque read goes with the sale as its receivable.
        Dim cheque = Consultar("SELECT * FROM A_CAIXA_CONTAS_RECEBER WHERE PedidoID = @valor", venda("ID")).Rows.Cast(Of DataRow)().Single()
        Assert.Equal("341", cheque("ChequeBanco"))
        Assert.Equal("0123", cheque("ChequeAgencia"))
        Assert.Equal("123456", cheque("ChequeNumero"))
        Assert.Equal("FULANO", cheque("ChequeEmitente"))
        Assert.Equal(17.5D, CDec(cheque("ValorParcela")))
        Assert.Equal(Date.Today.AddDays(30), CDate(cheque("Vencimento")))
    End Sub

End Class
