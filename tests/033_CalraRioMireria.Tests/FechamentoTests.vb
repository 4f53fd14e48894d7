Imports System.IO
Imports System.Reflection
Imports Mireria.Configuracao
Imports Mireria.Configuracao.Enuns
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util
Imports CalraRio.Mireria
Imports CalraRio.Mireria.Fiscal
Imports CalraRio.Mireria.Util
Imports TefUtil = CalraRio.Mireria.TEF.Util
Imports ModeloImpressora = Mireria.Configuracao.Fiscal.Modelos.Modelo

''' <summary>
''' The sale's closing and payment (frmVendasCaixaFechamento), opened as the sale screen opens it
''' (a Pedido of two items, VendaDireta, the service fee), paid through its payment boxes and keys:
''' the coupon is closed on the fiscal printer's stand-in (stubs/BemaFI32, the file ECF_STANDIN_ARQUIVO
''' names), the sale saved in the database (mireria_test).
''' </summary>
Partial Public Class InicioTests

    ''' <summary>
    ''' Runs acao and closes every other modal window it opens (message boxes, the operator's error
    ''' window) ten times a second, returning their captions and texts; responder may answer a
    ''' window first (True when it did).
    ''' </summary>
    Private Shared Function Janelas(acao As Action, Optional responder As Func(Of Form, Boolean) = Nothing) As List(Of String)
        Dim textos As New List(Of String)
        Using relogio As New Timer With {.Interval = 100}
            AddHandler relogio.Tick, Sub()
                                         For Each janela In Application.OpenForms.Cast(Of Form)().ToList()
                                             If TypeOf janela Is frmVendasCaixaFechamento OrElse Not janela.Visible OrElse Not janela.Modal Then Continue For
                                             If janela.GetType().Assembly Is GetType(TEFApi.ITEF).Assembly Then Continue For
                                             If responder IsNot Nothing AndAlso responder(janela) Then Continue For
                                             Dim texto = janela.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)?.GetValue(janela)
                                             textos.Add(janela.Text & ": " & If(texto, String.Join(" ", Todos(janela).OfType(Of Label)().Select(Function(l) l.Text))))
                                             ' A question (try the printer again?) is answered No.
                                             Dim nao = Todos(janela).OfType(Of Button)().FirstOrDefault(Function(b) b.DialogResult = DialogResult.No)
                                             If nao IsNot Nothing Then nao.PerformClick() Else janela.Close()
                                         Next
                                     End Sub
            relogio.Start()
            acao()
            Application.DoEvents()
        End Using
        Return textos
    End Function

    Private Shared Iterator Function Todos(pai As Control) As IEnumerable(Of Control)
        For Each c As Control In pai.Controls
            Yield c
            For Each filho In Todos(c)
                Yield filho
            Next
        Next
    End Function

    Private Shared Function Chamar(objeto As Object, metodo As String, ParamArray argumentos As Object()) As Object
        Return objeto.GetType().GetMethod(metodo, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(objeto, argumentos)
    End Function

    ''' <summary>The till: an ECF with NFC-e, SAT and MEI off, the logged-in cashier, the payment forms on screen.</summary>
    Private Function PrepararCaixa(Optional descontoMaximo As Decimal = 20D) As String
        Dim impresso = Path.GetTempFileName()
        Environment.SetEnvironmentVariable("ECF_STANDIN_ARQUIVO", impresso)
        Environment.SetEnvironmentVariable("ECF_STANDIN_DESLIGADA", Nothing)
        MireriaConfig.NFCe_Ativado = False
        MireriaConfig.SAT_Ativado = False
        MireriaConfig.MEI_Ativado = False
        MireriaConfig.HabilitarPAFECF = False
        MireriaConfig.TEF_ModeloImpressora = ModeloImpressora.BEMATECH
        ECF.SetInstancia()
        ' A coupon a failed test left open would refuse the next one.
        If ECF.GetInstancia().VerificarStatusCupomFiscalAberto() Then ECF.GetInstancia().CancelarCupom()
        MireriaConfig.DesejaInformarCPF = False
        MireriaConfig.Modulos_VerificarLimiteCredito = False
        MireriaConfig.Modulos_SelecionarIndicador = False
        MireriaConfig.Modulos_HabilitarBar = False
        MireriaConfig.Modulos_TEFApi = False
        MireriaConfig.TEF_Interativo_Ativado = False
        MireriaConfig.TEF_HABILITAR = True
        MireriaConfig.TEF_HABILITAR_POS2 = True
        MireriaConfig.QueroBonus_Ativado = False
        MireriaConfig.Pix_Ativado = False
        MireriaConfig.CupomDescontoVendaMais_Ativado = False
        MireriaConfig.Vendas_HabilitarDesconto = True
        MireriaConfig.Vendas_SolicitarSenhaDesconto = False
        MireriaConfig.Vendas_HabilitarDuplicata = False
        MireriaConfig.HabilitarFichaConsumo = 0
        Sessao.VendedorLogado = New Vendedor With {.Nome = "CAIXA", .DescontoMaximo = descontoMaximo}
        Sessao.EmpresaLogada = New Empresa With {.Nome = "LOJA", .CNPJ = "11222333000181"}
        Global.Mireria.DataManager.MemoryCaching.CachingProvider(Of FormaPagamento).AddItem(New List(Of FormaPagamento) From {
            New FormaPagamento With {.ID = 1, .Descricao = "ESPÉCIE", .PDV_DescricaoPagamento = "DINHEIRO", .PDV_Exibir = True, .Ordem = 1, .NFCe_tPag = "01"},
            New FormaPagamento With {.ID = 2, .Descricao = "CARTÃO", .PDV_DescricaoPagamento = "TEF", .PDV_TEF = True, .PDV_Exibir = True, .Ordem = 2, .NFCe_tPag = "03"}})
        Return impresso
    End Function

    Private Shared Function Item(id As Integer, descricao As String, quantidade As Decimal, preco As Decimal) As PedidoItem
        Return New PedidoItem With {
            .MercadoriaID = id, .DescricaoItem = descricao, .Quantidade = quantidade, .QuantidadeTruncada = quantidade,
            .Preco = preco, .PrecoBruto = preco, .PrecoCupomFiscal = preco, .SubTotal = quantidade * preco, .NFCe_ValorProd = quantidade * preco,
            .Mercadoria = New Mercadoria With {.ID = id, .Descricao = descricao, .Unidade = "UN", .AliquotaCodigo = "F", .Referencia = "", .CodigoBarra = "", .NCM = "21069090", .NFCe_CFOP = 5102}}
    End Function

    ''' <summary>
    ''' The sale screen's order of two items (2 x 5.00 and 1 x 7.50: 17.50), their coupon opened and
    ''' sold on the ECF as the sale screen does; Observacao marks the sale in the database.
    ''' </summary>
    Private Shared Function PedidoDeDoisItens(Optional mesa As Integer = 0) As Pedido
        Dim pedido As New Pedido With {
            .Observacao = "FECH " & Guid.NewGuid().ToString("N").Substring(0, 12), .Mesa = mesa, .DataVenda = Date.Today,
            .ValorProd = 17.5D, .ValorSubTotal = 17.5D, .ValorTotal = 17.5D,
            .Mensagem = String.Empty,
            .Itens = New List(Of PedidoItem) From {Item(Cadastrar("CAFE"), "CAFE", 2D, 5D), Item(Cadastrar("PAO DE QUEIJO"), "PAO DE QUEIJO", 1D, 7.5D)}}
        ECF.GetInstancia().AbrirCupomFiscal()
        For Each i In pedido.Itens
            ECF.GetInstancia().VenderItem(i, False)
        Next
        Return pedido
    End Function

    ''' <summary>The product in the catalogue (the receipts read it from there).</summary>
    Private Shared Function Cadastrar(descricao As String) As Integer
        Return ControleFactory(Of Mercadoria).GetLocal().Inserir(New Mercadoria With {.Descricao = descricao, .Unidade = "UN", .Grupo = "TESTE"})
    End Function

    Private Shared Function Abrir(pedido As Pedido, Optional taxa As Decimal = 0D) As frmVendasCaixaFechamento
        Dim frm As New frmVendasCaixaFechamento(pedido, True, taxa)
        frm.Show()
        Application.DoEvents()
        Return frm
    End Function

    Private Shared Function Caixa(Of T As Control)(frm As Form, nome As String) As T
        Return CType(frm.Controls.Find(nome, True).Single(), T)
    End Function

    ''' <summary>The order closed with 20,00 in cash (F9), with no other window opened.</summary>
    Private Shared Sub FecharEmDinheiro(pedido As Pedido)
        Assert.Empty(Janelas(Sub()
                                 Using frm = Abrir(pedido)
                                     Pagar(frm, "_txtDINHEIRO", "20")
                                     Teclar(frm, Keys.F9)
                                 End Using
                             End Sub))
    End Sub

    ''' <summary>Types the value into a payment box and presses Enter on it.</summary>
    Private Shared Sub Pagar(frm As Form, caixaPagamento As String, valor As String)
        Dim box = Caixa(Of TextBox)(frm, caixaPagamento)
        box.Text = valor
        Chamar(frm, "txtKeyUp", box, New KeyEventArgs(Keys.Enter))
        Application.DoEvents()
    End Sub

    Private Shared Sub Teclar(frm As Form, tecla As Keys)
        Chamar(frm, "frmVendasCaixaFechar_KeyUp", frm, New KeyEventArgs(tecla))
        Application.DoEvents()
    End Sub

    ''' <summary>The saved sale's row (A_CAIXA_VENDA), found by its Observacao; Nothing when it was not saved.</summary>
    Private Shared Function VendaSalva(pedido As Pedido) As DataRow
        Dim linhas = Consultar("SELECT * FROM A_CAIXA_VENDA WHERE Observacao = @valor", pedido.Observacao)
        Return If(linhas.Rows.Count = 0, Nothing, linhas.Rows.Cast(Of DataRow)().Single())
    End Function

    Private Shared Function PagamentosSalvos(venda As DataRow) As List(Of DataRow)
        Return Consultar("SELECT * FROM A_CAIXA_VENDA_PAGAMENTO WHERE PedidoID = @valor", venda("ID")).Rows.Cast(Of DataRow)().ToList()
    End Function

    Private Shared Function Consultar(sql As String, valor As Object) As DataTable
        Using conexao As New MySql.Data.MySqlClient.MySqlConnection(StringConexaoFactory.GetDefaultStringConnectionLocal)
            conexao.Open()
            Dim comando = conexao.CreateCommand()
            comando.CommandText = sql
            comando.Parameters.AddWithValue("@valor", valor)
            Dim tabela As New DataTable
            tabela.Load(comando.ExecuteReader())
            Return tabela
        End Using
    End Function

    <Fact>
    Public Sub PagaEmDinheiroMostraOTrocoESalvaAVenda()
        Dim impresso = PrepararCaixa()
        Dim pedido = PedidoDeDoisItens()
        Dim resultado As DialogResult

        Dim abertas = Janelas(Sub()
                                Using frm = Abrir(pedido)
                                    Assert.Equal("17,50", frm.lbTotal.Text)
                                    Pagar(frm, "_txtDINHEIRO", "20")
                                    Assert.Equal("2,50", frm.lbTroco.Text)
                                    Assert.Equal("0,00", frm.lbValorRestanteValor.Text)
                                    Teclar(frm, Keys.F9)
                                    resultado = frm.DialogResult
                                End Using
                            End Sub)

        Assert.Empty(abertas)
        Assert.Equal(DialogResult.OK, resultado)
        Dim venda = VendaSalva(pedido)
        Assert.Equal(17.5D, CDec(venda("ValorTotal")))
        Assert.Equal(2.5D, CDec(venda("Troco")))
        Dim pagamento = PagamentosSalvos(venda).Single()
        Assert.Equal("ESPÉCIE", pagamento("Descricao"))
        Assert.Equal(20D, CDec(pagamento("ValorPago")))
        Assert.Matches("CUPOM FECHADO COO=\d{6} CCF=\d{6} TOTAL=17\.50 PAGO=20\.00 TROCO=2\.50", File.ReadAllText(impresso))
    End Sub

    ''' <summary>A card brand of its own for the POS combo (the closing reads the cards from the database).</summary>
    Private Shared Function CartaoPos() As String
        Dim bandeira = "POS" & Guid.NewGuid().ToString("N").Substring(0, 8).ToUpper()
        ControleFactory(Of Cartao).GetLocal().Inserir(New Cartao With {.Bandeira = bandeira, .MaximoParcelas = 1})
        Return bandeira
    End Function

    <Fact>
    Public Sub DinheiroECartaoNoPosComAutorizacaoNaMesmaVenda()
        Dim impresso = PrepararCaixa()
        MireriaConfig.TEF_FormaVinculadaTEFOFF = "CARTAO"
        Dim bandeira = CartaoPos()
        Dim pedido = PedidoDeDoisItens()
        Dim resultado As DialogResult

        Dim abertas = Janelas(Sub()
                                  Using frm = Abrir(pedido)
                                      Pagar(frm, "_txtDINHEIRO", "10")
                                      Assert.Equal("7,50", frm.lbValorRestanteValor.Text)
                                      Caixa(Of TextBox)(frm, "_txtPOS").Text = "7,50"
                                      frm.cbCartaoPOS.SelectedItem = bandeira
                                      Chamar(frm, "txtKeyUp", frm.cbCartaoPOS, New KeyEventArgs(Keys.Enter))
                                      Assert.Equal("0,00", frm.lbValorRestanteValor.Text)
                                      ' The POS button of the card's line asks for the authorization number.
                                      frm.dgvPagamento.CurrentCell = frm.dgvPagamento.Rows(1).Cells("ID")
                                      Chamar(frm, "dgvPagamento_CellContentClick", frm.dgvPagamento, New DataGridViewCellEventArgs(frm.dgvPagamento.Columns("btnPos").Index, 1))
                                      Teclar(frm, Keys.F9)
                                      resultado = frm.DialogResult
                                  End Using
                              End Sub,
                              Function(janela)
                                  If TypeOf janela IsNot frmVendasCaixaFechamentoPOS Then Return False
                                  Caixa(Of TextBox)(janela, "txtNumeroAutorizacao").Text = "A12345"
                                  Caixa(Of Button)(janela, "btnSalvar").PerformClick()
                                  Return True
                              End Function)

        Assert.Empty(abertas)
        Assert.Equal(DialogResult.OK, resultado)
        Dim pagamentos = PagamentosSalvos(VendaSalva(pedido))
        Assert.Equal(10D, CDec(pagamentos.Single(Function(p) CStr(p("Descricao")) = "ESPÉCIE")("ValorPago")))
        Dim cartao = pagamentos.Single(Function(p) CStr(p("Descricao")) = "CARTÃO")
        Assert.Equal(7.5D, CDec(cartao("ValorPago")))
        Assert.Equal(bandeira, cartao("NomeCartao"))
        Assert.Equal("A12345", cartao("NumeroDocumento"))
        Assert.Matches("CUPOM FECHADO COO=\d{6} CCF=\d{6} TOTAL=17\.50 PAGO=17\.50", File.ReadAllText(impresso))
    End Sub

    <Fact>
    Public Sub DescontoEmPercentualFechaPeloValorComDesconto()
        PrepararCaixa()
        Dim pedido = PedidoDeDoisItens()

        Dim abertas = Janelas(Sub()
                                  Using frm = Abrir(pedido)
                                      frm.txtDescPercentual.Text = "10"
                                      Chamar(frm, "txtDescPercentual_Leave", frm.txtDescPercentual, EventArgs.Empty)
                                      Assert.Equal("1,75", frm.txtDescValor.Text)
                                      Assert.Equal("15,75", frm.lbTotal.Text)
                                      Pagar(frm, "_txtDINHEIRO", "15,75")
                                      Teclar(frm, Keys.F9)
                                  End Using
                              End Sub)

        Assert.Empty(abertas)
        Dim venda = VendaSalva(pedido)
        Assert.Equal(15.75D, CDec(venda("ValorTotal")))
        Assert.Equal(1.75D, CDec(venda("DescontoValor")))
        Assert.Equal(10D, CDec(venda("DescontoPercentual")))
    End Sub

    <Fact>
    Public Sub DescontoEmReaisMostraOPercentual()
        PrepararCaixa()
        Dim pedido = PedidoDeDoisItens()

        Dim abertas = Janelas(Sub()
                                  Using frm = Abrir(pedido)
                                      frm.txtDescValor.Text = "2,5"
                                      Chamar(frm, "txtDescValor_Leave", frm.txtDescValor, EventArgs.Empty)
                                      Assert.Equal("14,29", frm.txtDescPercentual.Text)
                                      Assert.Equal("15,00", frm.lbTotal.Text)
                                      Pagar(frm, "_txtDINHEIRO", "15")
                                      Teclar(frm, Keys.F9)
                                  End Using
                              End Sub)

        Assert.Empty(abertas)
        Dim venda = VendaSalva(pedido)
        Assert.Equal(15D, CDec(venda("ValorTotal")))
        Assert.Equal(2.5D, CDec(venda("DescontoValor")))
    End Sub

    <Fact>
    Public Sub DescontoAcimaDoLimiteDoOperadorEhRecusado()
        PrepararCaixa(descontoMaximo:=5D)
        Dim pedido = PedidoDeDoisItens()

        Janelas(Sub()
                    Using frm = Abrir(pedido)
                        frm.txtDescPercentual.Text = "10"
                        Chamar(frm, "txtDescPercentual_Leave", frm.txtDescPercentual, EventArgs.Empty)
                        Assert.Equal("0,00", frm.txtDescPercentual.Text)
                        Assert.Equal("17,50", frm.lbTotal.Text)
                    End Using
                End Sub)
        ECF.GetInstancia().CancelarCupom()
    End Sub

    <Fact>
    Public Sub TaxaDeServicoDaMesaEntraNoTotal()
        PrepararCaixa()
        MireriaConfig.Modulos_HabilitarBar = True
        MireriaConfig.Modulos_HabilitarBar10PorCento = True
        Dim pedido = PedidoDeDoisItens(mesa:=5)
        ' The table's items carry their 10 % (ValorOutros) in their value.
        pedido.Itens(0).ValorOutros = 1D : pedido.Itens(0).SubTotal = 11D
        pedido.Itens(1).ValorOutros = 0.75D : pedido.Itens(1).SubTotal = 8.25D
        pedido.ValorAcrescimoItens = 1.75D
        pedido.ValorSubTotal = 19.25D : pedido.ValorTotal = 19.25D

        Dim abertas = Janelas(Sub()
                                  Using frm = Abrir(pedido, 10D)
                                      Assert.Equal("19,25", frm.lbTotal.Text)
                                      Assert.Equal("1,75", frm.lblTaxaServicoValor.Text)
                                      Pagar(frm, "_txtDINHEIRO", "19,25")
                                      Teclar(frm, Keys.F9)
                                  End Using
                              End Sub)

        MireriaConfig.Modulos_HabilitarBar = False
        Assert.Empty(abertas)
        Dim venda = VendaSalva(pedido)
        Assert.Equal(19.25D, CDec(venda("ValorTotal")))
        Assert.Equal(1.75D, CDec(venda("ValorAcrescimoItens")))
        Assert.Equal(5, CInt(venda("Mesa")))
    End Sub

    ''' <summary>
    ''' MEI, from F1: no fiscal document; the sale's non-fiscal receipt goes to the printer (the cups-pdf
    ''' queue) with the sale's total.
    ''' </summary>
    <Fact>
    Public Sub MeiImprimeOComprovanteNaoFiscalComOTotalDaVenda()
        PrepararVenda()
        PrepararCaixa()
        Dim empresa As New Empresa With {.Nome = "LOJA " & Guid.NewGuid().ToString("N").Substring(0, 8), .RazaoSocial = "LOJA MEI LTDA", .CNPJ = "11222333000181"}
        ControleFactory(Of Empresa).GetLocal().Inserir(empresa)
        Sessao.VendedorLogado.Loja = empresa.Nome
        MireriaConfig.MEI_Ativado = True
        ECF.SetInstancia()
        MireriaConfig.PMTipoImpressao = TipoImpressao.Spooler
        MireriaConfig.PMPorta = "PDF"
        Dim cafe = SentarMercadoria(10.5D)
        Dim antes = PdfsNaFila()
        Dim abertas As List(Of String)
        Try
            VenderPeloPrincipal(cafe, abertas, outra:=SentarMercadoria(4D))
        Finally
            MireriaConfig.MEI_Ativado = False
            ECF.SetInstancia()
        End Try

        Assert.Empty(abertas)
        Assert.NotNull(VendaDoProduto(cafe))
        Dim recibo = ViaImpressa(antes, "Valor a Pagar")
        Assert.Matches("Valor Total R\$\s+25,00", recibo)
        Assert.Matches("Valor a Pagar R\$\s+25,00", recibo)
    End Sub

    ''' <summary>The PDFs in ~/PDF, where the cups "PDF" queue (cups-pdf) writes what it prints.</summary>
    Private Shared Function PdfsNaFila() As String()
        Dim saida = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")
        Return If(Directory.Exists(saida), Directory.GetFiles(saida), New String() {})
    End Function

    ''' <summary>
    ''' Waits up to 20 s for quantos PDFs in the queue's folder beyond antes, removes those that came
    ''' once written, and answers how many came.
    ''' </summary>
    Private Shared Function NovosPdfs(antes As String(), Optional quantos As Integer = 1) As Integer
        Dim novos As String() = {}
        For i = 1 To 100
            novos = PdfsNaFila().Except(antes).ToArray()
            If novos.Length >= quantos Then Exit For
            Threading.Thread.Sleep(200)
        Next
        If novos.Length > 0 Then Threading.Thread.Sleep(500)
        For Each novo In novos
            File.Delete(novo)
        Next
        Return novos.Length
    End Function

    ''' <summary>The TEF the settings name (interactive, SiTef's client library stand-in), the card typed in its window.</summary>
    Private Shared Sub PrepararTef()
        MireriaConfig.BAR_HabilitarSolicitarFechamento = False
        MireriaConfig.Modulos_TEFApi = True
        MireriaConfig.TEF_Interativo_Ativado = True
        MireriaConfig.TEF_InterativoTipo = "SITEF"
        MireriaConfig.TEF_SITEF_Endereco = "127.0.0.1"
        MireriaConfig.TEF_SITEF_Loja = "00000001"
        MireriaConfig.TEF_SITEF_Terminal = "SE000001"
        MireriaConfig.TEF_SITEF_BandeirasPersonalizadas = ""
        MireriaConfig.TEF_TipoVia = Global.Mireria.Configuracao.Fiscal.Tipos.TEF.TipoViaTEF.Completa
        TEFApi.Util.Backup.BackupWrapper.Pasta = Path.Combine(Path.GetTempPath(), "fech033-" & Guid.NewGuid().ToString("N"))
        TefUtil.SetCloseApi()
        For Each forma In Global.Mireria.DataManager.MemoryCaching.CachingProvider(Of FormaPagamento).GetItem()
            forma.FormaECF = If(forma.PDV_TEF, "CARTAO", "Dinheiro")
        Next
    End Sub

    ''' <summary>The interactive TEF off again (the TEF discado of the till), its API dropped.</summary>
    Private Shared Sub DesligarTef()
        MireriaConfig.TEF_Interativo_Ativado = False
        MireriaConfig.Modulos_TEFApi = False
        TefUtil.SetCloseApi()
    End Sub

    <Fact>
    Public Sub LimiteDeCreditoLigadoFechaVendaEmDinheiroSemCliente()
        PrepararCaixa()
        MireriaConfig.Modulos_VerificarLimiteCredito = True
        Dim pedido = PedidoDeDoisItens()
        Try
            FecharEmDinheiro(pedido)
        Finally
            MireriaConfig.Modulos_VerificarLimiteCredito = False
        End Try
        Assert.Equal(17.5D, CDec(VendaSalva(pedido)("ValorTotal")))
    End Sub

    <Fact>
    Public Sub ClienteEscolhidoNaIdentificacaoNaoDispensaOValorPago()
        PrepararCaixa()
        Dim nome = "CLI" & Guid.NewGuid().ToString("N").Substring(0, 10).ToUpper
        Dim cliente As New Cliente With {.NomeFantasia = nome, .RazaoSocial = nome, .CNPJ = "52998224725", .Fone = "1133334444", .Endereco = "RUA A", .Bairro = "CENTRO"}
        cliente.ID = ControleFactory(Of Cliente).GetLocal.Inserir(cliente)
        Sessao.VendedorLogado.Loja = "LOJA"
        Dim pedido = PedidoDeDoisItens()
        Dim onClick = GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance)
        Dim valido As Boolean = True
        Dim abertas = Janelas(Sub()
                                  Using frm = Abrir(pedido)
                                      Pagar(frm, "_txtDINHEIRO", "10")
                                      MireriaConfig.NFCe_Ativado = True
                                      MireriaConfig.NFCe_SolicitarCpfCnpj = True
                                      MireriaConfig.NFCe_SolicitarCpfCnpjValor = 1D
                                      Try
                                          valido = CBool(Chamar(frm, "ValidarFechamentoVenda"))
                                      Finally
                                          MireriaConfig.NFCe_Ativado = False
                                          MireriaConfig.NFCe_SolicitarCpfCnpj = False
                                      End Try
                                  End Using
                              End Sub,
                              Function(janela)
                                  If TypeOf janela IsNot frmCliente Then Return False
                                  If janela.Tag IsNot Nothing Then Return True
                                  janela.Tag = "escolhido"
                                  Dim escolha = DirectCast(janela, frmCliente)
                                  escolha.txtClientes.Text = $"{nome} |{cliente.ID}"
                                  onClick.Invoke(escolha.txtClientes, {EventArgs.Empty})
                                  escolha.btnConfimar.PerformClick()
                                  Return True
                              End Function)
        ECF.GetInstancia().CancelarCupom()
        Assert.False(valido)
        Assert.Contains(abertas, Function(m) m.Contains("Valor pago está incorreto"))
    End Sub

    <Fact>
    Public Sub TaxaDeServicoEmReaisDaMesaViraPercentualSobreABase()
        PrepararCaixa()
        Dim pedido = PedidoDeDoisItens(mesa:=5)
        pedido.Itens(0).ValorOutros = 1D : pedido.Itens(0).SubTotal = 11D
        pedido.Itens(1).ValorOutros = 0.75D : pedido.Itens(1).SubTotal = 8.25D
        pedido.ValorAcrescimoItens = 1.75D
        pedido.ValorSubTotal = 19.25D : pedido.ValorTotal = 19.25D
        ' The fee set in reais, 3,50, is 20 % of the 17,50 base.
        Visao.Vendas.Rotinas.FechamentoTaxaServicoValorReal = 3.5D
        Try
            Janelas(Sub()
                        Using frm = Abrir(pedido, 10D)
                            Assert.Equal("21,00", frm.lbTotal.Text)
                            Dim itens = CType(GetType(frmVendasCaixaFechamento).GetField("mMercadorias", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(frm), List(Of PedidoItem))
                            Assert.Equal(20D, itens(0).AcrescimoPercentual)
                            Assert.Equal(6D, itens(0).Preco)
                        End Using
                    End Sub)
        Finally
            Visao.Vendas.Rotinas.FechamentoTaxaServicoValorReal = 0
            ECF.GetInstancia().CancelarCupom()
        End Try
    End Sub

    <Fact>
    Public Sub TecladoDaTelaDigitaCentavosComZeroDepoisDaVirgula()
        PrepararCaixa()
        Dim pedido = PedidoDeDoisItens()
        Janelas(Sub()
                    Using frm = Abrir(pedido)
                        Dim box = Caixa(Of TextBox)(frm, "_txtDINHEIRO")
                        Chamar(frm, "txtEnter", box, EventArgs.Empty)
                        Chamar(frm, "EventoNumericoTeclado", New KeyEventArgs(Keys.D0))
                        Chamar(frm, "EventoNumericoTeclado", New KeyEventArgs(Keys.D0))
                        Assert.Equal("0", box.Text)
                        Chamar(frm, "EventoDecimalTeclado")
                        Chamar(frm, "EventoNumericoTeclado", New KeyEventArgs(Keys.D0))
                        Chamar(frm, "EventoNumericoTeclado", New KeyEventArgs(Keys.D5))
                        Assert.Equal("0,05", box.Text)
                    End Using
                End Sub)
        ECF.GetInstancia().CancelarCupom()
    End Sub

End Class
