Imports Mireria.Configuracao
Imports Mireria.Configuracao.Enuns
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util
Imports CalraRio.Mireria

''' <summary>
''' A delivery order entered in frmDeliveryLancamento: the client found by phone with the address
''' and the fee of the neighbourhood, two items, cash with change; refused with no items, then
''' saved as a pending order with its items and payment, and printed; then finalized from the
''' manager (F3), paid in cash in the sale's closing with the fee as the delivery-fee product.
''' </summary>
Partial Public Class InicioTests

    ''' <summary>
    ''' The order's card picked in the manager and F3: the sale's closing paid with 50,00 in cash (F9).
    ''' Answers the messages shown, and the closing's total in total.
    ''' </summary>
    Private Shared Function FinalizarNoGerenciador(uuid As String, ByRef total As String) As List(Of String)
        Dim lido As String = Nothing
        Dim mensagens = Dialogos(Sub()
                                     Using gerenciador As New frmDeliveryManager()
                                         gerenciador.Show()
                                         Application.DoEvents()
                                         Dim cartao = gerenciador.DeliveryListControl1.Cartoes.Single(Function(c) CType(c.Tag, Global.Mireria.DataManager.Modelo.Delivery).Uuid = uuid)
                                         Chamar(gerenciador.DeliveryListControl1, "Cartao_Click", cartao, EventArgs.Empty)
                                         Tecla(gerenciador, Keys.F3)
                                     End Using
                                 End Sub,
                                 Sub(janela)
                                     Dim fechamento = TryCast(janela, frmVendasCaixaFechamento)
                                     If fechamento Is Nothing OrElse fechamento.Tag IsNot Nothing Then Return
                                     fechamento.Tag = "pago"
                                     ' Paid from the message loop, not inside the timer's tick (a dialog the payment opens gets its own ticks).
                                     fechamento.BeginInvoke(New MethodInvoker(Sub()
                                                                                  lido = fechamento.lbTotal.Text
                                                                                  Pagar(fechamento, "_txtDINHEIRO", "50")
                                                                                  Teclar(fechamento, Keys.F9)
                                                                              End Sub))
                                 End Sub, Function(texto) DialogResult.No)
        total = lido
        Return mensagens
    End Function

    <Fact>
    Public Sub DeliveryLancadoComClienteBairroEDoisItensEhSalvoEFinalizado()
        LogarOperador()
        Dim mesas As New ControleMesaConfig(StringConexaoFactory.GetDefaultStringConnectionMesas)
        If mesas.BuscarTodos().Count = 0 Then mesas.Inserir(New MesaConfig With {.VersaoBanco = 32})
        MireriaConfig.BAR_HabilitarObservacao = False
        MireriaConfig.PMTipoImpressao = TipoImpressao.Spooler
        MireriaConfig.PMPorta = "PDF"
        Dim fone = "11" & NovoCelular(), nomeBairro = "BAIRRO " & fone
        Dim contexto As New DeliveryContextDB()
        contexto.Bairros.Inserir(New Bairro With {.Bairro = nomeBairro, .TaxaEntrega = 6.5D})
        Dim cliente As New Cliente With {.RazaoSocial = "CLIENTE DL " & fone, .NomeFantasia = "CLIENTE DL " & fone, .Fone = fone, .TipoPessoa = "F",
                                         .Endereco = "RUA DAS FLORES", .EnderecoNumero = "12", .Bairro = nomeBairro, .Cidade = "SAO PAULO", .UF = "SP"}
        cliente.ID = contexto.Clientes.Inserir(cliente)
        Dim pizza = SentarMercadoria(10D), refrigerante = SentarMercadoria(7.5D)
        Dim antes = PdfsNaFila()
        Dim salvo As Global.Mireria.DataManager.Modelo.Delivery = Nothing

        Dim mensagens = Dialogos(Sub()
                                     Using frm As New frmDeliveryLancamento()
                                         frm.Show()
                                         Application.DoEvents()
                                         frm.txtClienteTelefone.Text = fone
                                         Tecla(frm.txtClienteTelefone, Keys.Enter)
                                         Tecla(frm, Keys.F3)
                                         For Each lancado In {(pizza, "2"), (refrigerante, "1")}
                                             frm.txtProdutoCodigo.Text = CStr(lancado.Item1.ID)
                                             Tecla(frm.txtProdutoCodigo, Keys.Enter)
                                             frm.txtProdutoQuantidade.Text = lancado.Item2
                                             Tecla(frm.txtProdutoQuantidade, Keys.Enter)
                                         Next
                                         frm.cbxFormaPagamento.SelectedIndex = 0
                                         frm.txtTrocoPara.Text = "50,00"
                                         Chamar(frm, "txtTrocoPara_Leave", frm.txtTrocoPara, EventArgs.Empty)
                                         Assert.Equal({"34,00", "16,00", "6,50"}, {frm.lblTotal.Text, frm.lblTroco.Text, frm.txtTaxaEntregaValor.Text})
                                         Tecla(frm, Keys.F3)
                                         Assert.Equal(DialogResult.OK, frm.DialogResult)
                                         salvo = frm.PedidoDelivery
                                     End Using
                                 End Sub)

        Assert.Equal({"O pedido não tem itens."}, mensagens)
        Dim pedido = contexto.Delivery.BuscarByField("Uuid", salvo.Uuid).Single()
        Assert.Equal({CObj(cliente.ID), "RUA DAS FLORES", nomeBairro, 6.5, 34.0, CInt(Global.Mireria.DataManager.Modelo.Delivery.StatusEnum.PENDENTE)},
                     {CObj(pedido.ClienteId), pedido.EntregaEndereco, pedido.EntregaBairro, pedido.EntregaTaxa, pedido.Total, pedido.Status})
        Dim itens = contexto.DeliveryItens.BuscarByField("DeliveryUuid", salvo.Uuid).OrderBy(Function(i) i.Ordem).ToList()
        Assert.Equal({(pizza.ID, 2.0, 20.0), (refrigerante.ID, 1.0, 7.5)}, itens.Select(Function(i) (i.CodigoMercadoria, i.QuantidadeVendida, i.Total)))
        Dim pagamento = contexto.DeliveryPagamentos.BuscarByField("DeliveryUuid", salvo.Uuid).Single()
        Assert.Equal({CDbl(DeliveryPagamento.CodigoEnum.DIN), 34.0, 50.0, 16.0}, {CDbl(pagamento.Codigo), pagamento.Valor, pagamento.TrocoPara, pagamento.Troco})
        Assert.NotEqual(0, NovosPdfs(antes))

        PrepararCaixa()
        If contexto.Produtos.BuscarByField("TaxaEntrega", True).Count = 0 Then
            ControleFactory(Of Mercadoria).GetLocal().Inserir(New Mercadoria With {.Descricao = "TAXA DE ENTREGA", .Unidade = "UN", .Grupo = "TESTE", .TaxaEntrega = True})
        End If
        Dim total As String = Nothing
        mensagens = FinalizarNoGerenciador(salvo.Uuid, total)
        Assert.Empty(mensagens)
        Assert.Equal("34,00", total)
        Assert.Equal(CInt(Global.Mireria.DataManager.Modelo.Delivery.StatusEnum.FINALIZADO), contexto.Delivery.BuscarByField("Uuid", salvo.Uuid).Single().Status)
        Dim venda = Consultar("SELECT * FROM A_CAIXA_VENDA WHERE ClienteID = @valor ORDER BY ID DESC LIMIT 1", cliente.ID).Rows(0)
        Assert.Equal({34D, 16D}, {CDec(venda("ValorTotal")), CDec(venda("Troco"))})
    End Sub

    ''' <summary>A delivery item's notes list both preset notes of its category, one saved without text.</summary>
    <Fact>
    Public Sub ObservacoesDoItemListamANotaSemTexto()
        Dim mesas As New ControleMesaConfig(StringConexaoFactory.GetDefaultStringConnectionMesas)
        If mesas.BuscarTodos().Count = 0 Then mesas.Inserir(New MesaConfig With {.VersaoBanco = 32})
        Dim grupo = "OBS " & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim observacoes As New ControleRestauranteObservacao(StringConexaoFactory.GetDefaultStringConnectionLocal)
        observacoes.Inserir(New RestauranteObservacao With {.Grupo = grupo, .Observacao = "SEM CEBOLA"})
        observacoes.Inserir(New RestauranteObservacao With {.Grupo = grupo})
        Try
            Using tela As New Form, controle As New DeliveryItemObservacaoControl
                tela.Controls.Add(controle)
                tela.Show()
                controle.DeliveryItem = New DeliveryItem With {.Categoria = grupo}
                Assert.Equal(2, controle.dataGridPesquisa.Rows.Count)
            End Using
        Finally
            observacoes.Deletar($"Grupo = '{grupo}'")
        End Try
    End Sub

End Class
