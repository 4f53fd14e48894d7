Imports System.IO
Imports Mireria.Configuracao
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util
Imports CalraRio.Mireria

''' <summary>
''' The pre-sale checkout (frmTelaCaixa): a pre-sale of the database (mireria_test) loaded by its
''' number, its items checked by barcode, and finished (F9) through frmVendasCaixaFechamento: the
''' coupon closed on the Bematech stand-in and the pre-sale saved as the paid sale.
''' </summary>
Partial Public Class InicioTests

    ''' <summary>A product with a barcode of its own (tax "F").</summary>
    Private Shared Function SentarMercadoriaComCodigoBarra(descricao As String, preco As Decimal) As Mercadoria
        Dim mercadoria As New Mercadoria With {.Descricao = descricao, .PrecoVenda = preco, .Unidade = "UN", .AliquotaCodigo = "F", .Referencia = "",
            .CodigoBarra = "78" & Guid.NewGuid().ToString("N").Substring(0, 11), .NaoControlarEstoque = True}
        mercadoria.ID = New ControleMercadoria(StringConexaoFactory.GetDefaultStringConnectionLocal).Inserir(mercadoria)
        Return mercadoria
    End Function

    ''' <summary>Types the barcode into the checking box and presses Enter there.</summary>
    Private Shared Sub Conferir(tela As frmTelaCaixa, codigo As String, Optional quantidade As String = "1")
        tela.txtConferenciaQuantidade.Text = quantidade
        tela.txtConferenciaCodigoBarras.Text = codigo
        Tecla(tela.txtConferenciaCodigoBarras, Keys.Enter, True)
        Application.DoEvents()
    End Sub

    <Fact>
    Public Sub TelaCaixaConfereAPreVendaPeloCodigoDeBarrasEFinaliza()
        Dim impresso = PrepararCaixa()
        MireriaConfig.ConferenciaPreVenda_Ativar = True
        MireriaConfig.ConferenciaPreVenda_ObrigarConferirTodosItens = True
        Dim cafe = SentarMercadoriaComCodigoBarra("CAFE", 5D)
        Dim pao = SentarMercadoriaComCodigoBarra("PAO DE QUEIJO", 7.5D)
        Dim fora = SentarMercadoriaComCodigoBarra("SUCO", 3D)
        Dim numero = New Random().Next(100000000, 2000000000)
        Dim conexao = StringConexaoFactory.GetDefaultStringConnectionRemoto
        Dim preVenda As New Pedido With {.PreVenda = True, .PreVendaNumero = numero, .Chave = Guid.NewGuid().ToString(), .ClienteID = 1,
            .Observacao = "TELA " & Guid.NewGuid().ToString("N").Substring(0, 12), .DataVenda = Date.Today, .HoraVenda = Date.Now,
            .ValorSubTotal = 17.5D, .ValorTotal = 17.5D, .Mensagem = String.Empty}
        preVenda.ID = New ControlePedido(conexao).Inserir(preVenda)
        For Each i In {Item(cafe.ID, cafe.Descricao, 2D, 5D), Item(pao.ID, pao.Descricao, 1D, 7.5D)}
            i.PedidoID = preVenda.ID
            Call New ControlePedidoItem(conexao).Inserir(i)
        Next

        Dim finalizada As DialogResult
        Using tela As New frmTelaCaixa
            tela.Show()
            Application.DoEvents()
            tela.txtPesquisarCodigo.Text = CStr(numero)
            Assert.Empty(Janelas(Sub() Tecla(tela.txtPesquisarCodigo, Keys.Enter, True)))
            Assert.Equal(2, tela.dgvMercadorias.Rows.Count)
            Assert.Equal((17.5D).ToString("N2"), tela.txtValorTotal.Text)

            ' A product the pre-sale does not hold is refused (entering it apart answered No), and
            ' finishing is refused while an item is not checked.
            Dim recusas = Janelas(Sub()
                                      Conferir(tela, fora.CodigoBarra)
                                      Conferir(tela, cafe.CodigoBarra, "2")
                                      Tecla(tela, Keys.F9)
                                  End Sub)
            Assert.Equal(2, recusas.Count)
            Assert.Contains("não pertence à pré-venda", recusas(0))
            Assert.Contains("não conferidas", recusas(1))
            Assert.Equal(2, tela.dgvMercadorias.Rows.Count)

            Conferir(tela, pao.CodigoBarra)
            Dim mensagens = ComDialogos(Sub()
                                            Tecla(tela, Keys.F9)
                                            finalizada = tela.DialogResult
                                        End Sub,
                                        Sub(janela)
                                            If TypeOf janela Is frmVendasCaixaFechamento Then
                                                Pagar(janela, "_txtDINHEIRO", "20")
                                                Teclar(janela, Keys.F9)
                                            End If
                                        End Sub)
            Assert.Empty(mensagens)
        End Using

        Assert.Equal(DialogResult.OK, finalizada)
        Dim venda = VendaSalva(preVenda)
        Assert.Equal(preVenda.ID, CInt(venda("ID")))
        Assert.False(CBool(venda("cancelado")))
        Assert.Equal(17.5D, CDec(venda("ValorTotal")))
        Assert.Equal(20D, CDec(PagamentosSalvos(venda).Single()("ValorPago")))
        Assert.Equal(2, Consultar("SELECT ID FROM A_CAIXA_VENDA_ITEM WHERE PedidoID = @valor", preVenda.ID).Rows.Count)
        Assert.Matches("CUPOM FECHADO COO=\d{6} CCF=\d{6} TOTAL=17\.50 PAGO=20\.00 TROCO=2\.50", File.ReadAllText(impresso))
        ' Paid, it leaves the pre-sales (its number cleared).
        Dim numeroSalvo = Function() CInt(Consultar("SELECT prevenda_numero FROM A_CAIXA_VENDA WHERE ID = @valor", preVenda.ID).Rows(0)(0))
        Aguardar(Function() numeroSalvo() = 0, 5)
        Assert.Equal(0, numeroSalvo())
    End Sub

    ''' <summary>
    ''' F11's Pré-Vendas: a pre-sale kept with its PDV_PreVenda payment, loaded from the list into
    ''' frmTelaCaixa and paid in cash at its closing, is saved as the paid sale and leaves the list.
    ''' </summary>
    <Fact>
    Public Sub PreVendaDaListaPagaEmDinheiroNoCaixaSaiDaLista()
        PrepararCaixa()
        MireriaConfig.ConferenciaPreVenda_Ativar = False
        MireriaConfig.VersaoBancoRetaguarda = 75
        Call New ControleFormaPagamento(StringConexaoFactory.GetDefaultStringConnectionLocal).Inserir(New FormaPagamento With {.Descricao = "PRÉ-VENDA", .PDV_PreVenda = True})
        Dim cafe = SentarMercadoriaComCodigoBarra("CAFE", 5D)
        Dim conexao = StringConexaoFactory.GetDefaultStringConnectionRemoto
        Dim preVenda As New Pedido With {.PreVenda = True, .PreVendaNumero = New Random().Next(100000000, 2000000000), .Chave = Guid.NewGuid().ToString(), .ClienteID = 1,
            .Observacao = "LISTA " & Guid.NewGuid().ToString("N").Substring(0, 12), .DataVenda = Date.Today, .HoraVenda = Date.Now,
            .ValorSubTotal = 10D, .ValorTotal = 10D, .Mensagem = String.Empty}
        preVenda.ID = New ControlePedido(conexao).Inserir(preVenda)
        Dim itemCafe = Item(cafe.ID, cafe.Descricao, 2D, 5D)
        itemCafe.PedidoID = preVenda.ID
        Call New ControlePedidoItem(conexao).Inserir(itemCafe)
        Call New ControlePedidoPagamento(conexao).Inserir(New Pagamento With {.PedidoID = preVenda.ID, .Descricao = "PRÉ-VENDA", .ValorPago = 10D, .DataVenda = Date.Today})
        Dim linha = Function(lista As frmListaPreVendasPDV) lista.dgvPreVendas.Rows.Cast(Of DataGridViewRow)().
            FirstOrDefault(Function(r) CType(r.DataBoundItem, ViewModels.PreVendaPDV.LinhaListaPreVendaPDV).PedidoBase().ID = preVenda.ID)
        Dim listada = False
        Dim respondidas As New HashSet(Of Form)
        Dim outras As New List(Of String)

        Dim mensagens = ComDialogos(Sub()
                                        Using menu As New frmMenuFiscal2
                                            menu.Show()
                                            Application.DoEvents()
                                            menu.btnPreVendas.PerformClick()
                                        End Using
                                    End Sub,
                                    Sub(janela)
                                        ' Each answered once; one still open after its answer, or any other dialog (the operator's error window), is closed.
                                        If Not respondidas.Add(janela) Then
                                            If janela.Modal Then janela.Close()
                                        ElseIf TypeOf janela Is frmListaPreVendasPDV Then
                                            Dim lista = CType(janela, frmListaPreVendasPDV)
                                            listada = linha(lista) IsNot Nothing
                                            If listada Then lista.dgvPreVendas.CurrentCell = linha(lista).Cells(1)
                                            lista.btnCarregar.PerformClick()
                                        ElseIf TypeOf janela Is frmTelaCaixa Then
                                            Tecla(janela, Keys.F9)
                                        Else
                                            PagarVinteOuFechar(janela, "_txtDINHEIRO", outras)
                                        End If
                                    End Sub)

        Assert.Empty(outras)
        Assert.Empty(mensagens)
        Assert.True(listada)
        Dim venda = VendaSalva(preVenda)
        Assert.Equal(preVenda.ID, CInt(venda("ID")))
        Assert.False(CBool(venda("PreVenda")))
        Dim pagamento = PagamentosSalvos(venda).Single()
        Assert.Equal("ESPÉCIE", pagamento("Descricao"))
        Assert.Equal(20D, CDec(pagamento("ValorPago")))
        Using lista As New frmListaPreVendasPDV
            lista.Show()
            Application.DoEvents()
            Assert.Null(linha(lista))
        End Using
    End Sub

    ''' <summary>The closing paid 20,00 in the given box; any other modal window is noted and closed.</summary>
    Private Shared Sub PagarVinteOuFechar(janela As Form, campo As String, outras As List(Of String))
        If TypeOf janela Is frmVendasCaixaFechamento Then
            Pagar(janela, campo, "20")
            Teclar(janela, Keys.F9)
        ElseIf janela.Modal Then
            outras.Add(janela.Text)
            janela.Close()
        End If
    End Sub

End Class
