Imports Mireria.Configuracao
Imports Mireria.Configuracao.Enuns
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Driver
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util
Imports CalraRio.Mireria
Imports CalraRio.Mireria.Fiscal
Imports CalraRio.Mireria.Util
Imports ModeloImpressora = Mireria.Configuracao.Fiscal.Modelos.Modelo

''' <summary>
''' The credit voucher of a sale paid over its total with voucher-marked payments: recorded for the
''' customer in the server database (with MySQL as the local one, the file ServidorEndereco names)
''' under the NFC-e number of the sequence (002/003's GerenciadorNroNFCe), and printed on the
''' cups-pdf queue.
''' </summary>
Partial Public Class InicioTests

    <Fact>
    Public Sub ValeDoPagamentoAcimaDoTotalFicaComOClienteNoNumeroDaNFCe()
        MireriaConfig.TEF_ModeloImpressora = ModeloImpressora.BEMATECH
        MireriaConfig.NFCe_Ativado = False
        ECF.SetInstancia()
        MireriaConfig.NFCe_Ativado = True
        MireriaConfig.PMTipoImpressao = TipoImpressao.Spooler
        MireriaConfig.PMPorta = "PDF"
        MireriaConfig.ServidorEndereco = IO.Path.Combine(Pasta, "servidor.sdf")
        GenericDriver.Criar(StringConexaoFactory.GetDefaultStringConnectionRemoto()).CreateOrUpdateTableFromModel("A_CAIXA_CREDITO_CLIENTE", GetType(CreditoCliente), 90, 0)
        Dim conexao = StringConexaoFactory.GetDefaultStringConnectionLocal
        Dim parametros As New ControleNFCeParametros(conexao)
        If parametros.BuscarTodos().Count = 0 Then parametros.Inserir(New NFCeParametros())
        Dim numeracao = parametros.BuscarTodos()(0)
        numeracao.NumeroBaseEmissao = 57
        parametros.Atualizar(numeracao)
        Dim configuracoes As New ControleConfiguracaoGeral(conexao)
        If configuracoes.BuscarTodos().Count = 0 Then configuracoes.Inserir(New ConfiguracaoGeral With {.TipoControleCredito = "VALE"})
        Sessao.VendedorLogado = New Vendedor With {.Nome = "CAIXA"}
        Sessao.EmpresaLogada = New Empresa With {.Nome = "LOJA", .CNPJ = "11222333000181"}
        ' 150 in voucher-marked payments against 120 less a discount of 10: 40 becomes credit.
        Dim pedido As New Pedido With {.ID = 4242, .ClienteID = 77, .Cliente = New Cliente With {.ID = 77, .RazaoSocial = "CLIENTE DO VALE"},
            .ValorTotal = 120D, .ValorSubTotal = 120D, .DescontoValor = 10D,
            .Pagamentos = New List(Of Pagamento) From {New Pagamento With {.ValorDigitado = 150D, .Tag = New FormaPagamento With {.PDV_ValeGerar = True}}}}
        Dim resultado As DialogResult
        Dim creditos As List(Of CreditoCliente) = Nothing

        Dim janelas = Avisos(Sub()
                                 Using tela As New frmControleCreditoGerar(pedido)
                                     resultado = tela.ShowDialog()
                                     creditos = tela.GetListaCretitosGerados()
                                 End Using
                             End Sub)

        MireriaConfig.NFCe_Ativado = False
        Assert.Empty(janelas)
        Assert.Equal(DialogResult.OK, resultado)
        Dim credito = creditos.Single()
        Assert.True(credito.ID > 0)
        Assert.Equal(40D, credito.Valor)
        Assert.Equal(77, credito.CodigoCliente)
        Assert.Equal("CLIENTE DO VALE", credito.NomeCliente)
        Assert.Equal(4242, credito.Pedido)
        Assert.Equal("57", credito.ResgistroFiscal)
    End Sub

    ''' <summary>
    ''' A gift card sold for 15,00 (frmCartaoPresenteRecebimento's row) pays 10,00 of a sale at the
    ''' closing, looked up by its number; the sale's save records its use.
    ''' </summary>
    <Fact>
    Public Sub CartaoPresenteVendidoPagaAVendaEFicaComOValorUtilizado()
        PrepararCaixa()
        MireriaConfig.Modulos_CartaoPresente = True
        Global.Mireria.DataManager.MemoryCaching.CachingProvider(Of FormaPagamento).GetItem().Add(
            New FormaPagamento With {.ID = 4, .Descricao = "CARTÃO PRESENTE", .PDV_DescricaoPagamento = "PRESENTE", .Ordem = 4, .NFCe_tPag = "99"})
        Dim numero = CStr(New Random().Next(10000000, 99999999))
        Dim cartao As New CartaoPresente With {.NumeroCartao = numero, .ValorCreditado = 15D, .DataCredito = Now, .Credito_Usuario = "CAIXA"}
        cartao.ID = ControleFactory(Of CartaoPresente).GetServer().Inserir(cartao)
        Dim venda = FecharComCreditoBaixado("_txtPRESENTE", numero)
        Assert.Equal(10D, CDec(PagamentosSalvos(venda).Single(Function(p) CStr(p("Descricao")) = "CARTÃO PRESENTE")("ValorPago")))
        Dim usado = ControleFactory(Of CartaoPresente).GetServer().BuscarById(cartao.ID)
        Assert.Equal(10D, usado.ValorUtilizado)
        Assert.Equal(5D, usado.Saldo)
        Assert.Equal(CInt(venda("ID")), usado.IDPedido)
        Assert.Equal("CAIXA", usado.Baixa_Usuario)
    End Sub

    ''' <summary>
    ''' The two-item sale (17,50) closed with 10,00 in the payment box campo, whose
    ''' frmControleCreditoBaixar is answered once with the number given (a voucher's or a gift card's), and
    ''' 7,50 in cash; answers the sale saved.
    ''' </summary>
    Private Function FecharComCreditoBaixado(campo As String, numero As String) As DataRow
        Dim pedido = PedidoDeDoisItens()
        Dim resultado As DialogResult
        Dim respondido = False

        Dim abertas = Janelas(Sub()
                                  Using frm = Abrir(pedido)
                                      Pagar(frm, campo, "10")
                                      Assert.Equal("7,50", frm.lbValorRestanteValor.Text)
                                      Pagar(frm, "_txtDINHEIRO", "7,50")
                                      Teclar(frm, Keys.F9)
                                      resultado = frm.DialogResult
                                  End Using
                              End Sub,
                              Function(janela)
                                  ' Answered once from the message loop (the number typed, its lookup on leaving the box);
                                  ' still open after the answer, it is closed (and counted) as any other.
                                  Dim baixar = TryCast(janela, frmControleCreditoBaixar)
                                  If baixar Is Nothing OrElse respondido Then Return False
                                  baixar.BeginInvoke(New MethodInvoker(Sub()
                                                                           baixar.txtNumero.Text = numero
                                                                           baixar.btnSalvar.Focus()
                                                                           baixar.btnSalvar.PerformClick()
                                                                           baixar.btnConfimar.PerformClick()
                                                                       End Sub))
                                  respondido = True
                                  Return True
                              End Function)

        Assert.Empty(abertas)
        Assert.Equal(DialogResult.OK, resultado)
        Return VendaSalva(pedido)
    End Function

End Class
