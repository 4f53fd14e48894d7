Imports System.IO
Imports System.Reflection
Imports Mireria.Configuracao
Imports Mireria.Configuracao.Enuns
Imports Mireria.Configuracao.Modelos.Tipos
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util
Imports CalraRio.Mireria
Imports CalraRio.Mireria.Fiscal
Imports CalraRio.Mireria.Util
Imports ModeloImpressora = Mireria.Configuracao.Fiscal.Modelos.Modelo

''' <summary>
''' The counter sale (frmVendasCaixa) on the Bematech printer's stand-in and the seeded database:
''' codes typed into the code box and the shortcuts pressed as the operator does, the dialogs
''' answered as they open. Closing (frmVendasCaixaFechamento) is run only by the sale in cash from
''' the main window on the fiscal printers whose closing reads their counters.
''' </summary>
Partial Public Class InicioTests

    Private Shared ReadOnly ArquivoEcf As String = Path.Combine(Pasta, "ecf-venda.txt")

    ''' <summary>A product of its own, sold by ID at the given price (tax "F").</summary>
    Private Shared Function SentarMercadoria(preco As Decimal) As Mercadoria
        Dim mercadoria As New Mercadoria With {.Descricao = "P" & Guid.NewGuid().ToString("N").Substring(0, 10).ToUpper(), .PrecoVenda = preco,
            .Unidade = "UN", .AliquotaCodigo = "F", .Referencia = "", .CodigoBarra = "", .NaoControlarEstoque = True}
        mercadoria.ID = New ControleMercadoria(StringConexaoFactory.GetDefaultStringConnectionLocal).Inserir(mercadoria)
        Return mercadoria
    End Function

    ''' <summary>The sale's settings: code by ID, no scale, no quick search, NFC-e off, the Bematech stand-in.</summary>
    Private Shared Sub PrepararVenda()
        Directory.CreateDirectory(Pasta)
        Dim configuracoes As New ControleConfiguracaoGeral(StringConexaoFactory.GetDefaultStringConnectionLocal)
        If configuracoes.BuscarTodos().Count = 0 Then configuracoes.Inserir(New ConfiguracaoGeral)
        Environment.SetEnvironmentVariable("ECF_STANDIN_ARQUIVO", ArquivoEcf)
        Environment.SetEnvironmentVariable("ECF_STANDIN_DESLIGADA", Nothing)
        MireriaConfig.NFCe_Ativado = False
        MireriaConfig.SAT_Ativado = False
        MireriaConfig.MEI_Ativado = False
        MireriaConfig.Vendas_ImprimirReferencia = False
        MireriaConfig.Vendas_ImprimirCodigoBarra = False
        MireriaConfig.Vendas_TipoPesquisa = TipoPesquisa.Codigo
        MireriaConfig.Vendas_PesquisaRapida = False
        MireriaConfig.Modulos_PesquisaNaGrade = False
        MireriaConfig.Vendas_UsarBalanca = False
        MireriaConfig.Vendas_BloquearEstoque = False
        MireriaConfig.Vendas_TabelaPrecoItem = False
        MireriaConfig.Vendas_TipoTabelaPreco = Preco.PrecoVenda
        MireriaConfig.Vendas_ConfirmarCancelamento = False
        MireriaConfig.Vendas_SolicitarSenhaCancelarVenda = False
        MireriaConfig.Vendas_SolicitarSenhaCancelarVendaItem = False
        MireriaConfig.Vendas_SolicitarSenhaDesconto = False
        MireriaConfig.Vendas_HabilitarDesconto = True
        MireriaConfig.Vendas_AbrirAposFinalizar = ""
        MireriaConfig.Modulos_HabilitarBar = False
        MireriaConfig.TEF_ModeloImpressora = ModeloImpressora.BEMATECH
        ECF.SetInstancia()
        FecharCupomAberto()
        File.WriteAllText(ArquivoEcf, String.Empty)
    End Sub

    ''' <summary>The operator (with a discount limit) logged in a store of its own.</summary>
    Private Shared Function LogarOperador(Optional descontoMaximo As Decimal = 0) As Vendedor
        Dim conexao = StringConexaoFactory.GetDefaultStringConnectionLocal
        Dim loja As New Empresa With {.Nome = "LOJA " & Guid.NewGuid().ToString("N").Substring(0, 8), .CNPJ = "11222333000181"}
        loja.ID = New ControleEmpresa(conexao).Inserir(loja)
        Dim vendedor As New Vendedor With {.Nome = "O" & Guid.NewGuid().ToString("N").Substring(0, 12), .Senha = "o", .Loja = loja.Nome, .DescontoMaximo = descontoMaximo}
        vendedor.ID = New ControleVendedor(conexao).Inserir(vendedor)
        Sessao.VendedorLogado = vendedor
        Sessao.EmpresaLogada = loja
        Return vendedor
    End Function

    ''' <summary>Raises a key of the keyboard on the control (KeyDown, or KeyUp), as the toolkit does.</summary>
    Private Shared Sub Tecla(controle As Control, tecla As Keys, Optional soltar As Boolean = False)
        GetType(Control).GetMethod(If(soltar, "OnKeyUp", "OnKeyDown"), BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(controle, {New KeyEventArgs(tecla)})
    End Sub

    ''' <summary>Types the text into the sale's code box and presses Enter there.</summary>
    Private Shared Sub DigitarCodigo(venda As frmVendasCaixa, texto As String)
        venda.txtCodigo.Text = texto
        Tecla(venda.txtCodigo, Keys.Enter, True)
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Runs acao while, ten times a second, responder is given every window of the program that is
    ''' open, and the toolkit's message boxes are answered (Sim, else OK); answers
    ''' the message boxes' texts.
    ''' </summary>
    Private Shared Function ComDialogos(acao As Action, Optional responder As Action(Of Form) = Nothing) As List(Of String)
        Dim mensagens As New List(Of String)
        Dim pendentes As New HashSet(Of Form)
        Dim lidas As New HashSet(Of Form)
        Using relogio As New Timer With {.Interval = 100}
            AddHandler relogio.Tick, Sub()
                                         For Each janela In Application.OpenForms.Cast(Of Form)().ToList()
                                             If Not janela.Visible Then Continue For
                                             If janela.GetType().Assembly Is GetType(Form).Assembly Then
                                                 ' Mono's message box draws its text itself and keeps it in a field of its own. A box shown by another
                                                 ' thread can stay up for a few ticks after its button is clicked: its text is read once.
                                                 If lidas.Add(janela) Then mensagens.Add(String.Join(" ", janela.GetType().GetFields(BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.DeclaredOnly).
                                                     Where(Function(f) f.FieldType Is GetType(String)).Select(Function(f) CStr(f.GetValue(janela)))) & " " & janela.Text)
                                                 Dim botoes = janela.Controls.OfType(Of Button)().ToList()
                                                 Dim sim = If(botoes.FirstOrDefault(Function(b) {"YES", "SIM"}.Contains(b.Text.Replace("&", "").ToUpper())), botoes.FirstOrDefault(Function(b) b.Text.Replace("&", "").ToUpper() = "OK"))
                                                 If ArquivoAEscolher IsNot Nothing AndAlso janela.GetType().Name = "DialogForm" Then
                                                     EscolherArquivo(janela)
                                                 ElseIf sim IsNot Nothing Then
                                                     sim.PerformClick()
                                                 Else
                                                     janela.Close()
                                                 End If
                                             ElseIf responder IsNot Nothing AndAlso Not (TypeOf janela Is frmVendasCaixa AndAlso Not janela.Modal) AndAlso pendentes.Add(janela) Then
                                                 ' Answered from the message loop, not inside the tick: a dialog the answer opens gets its own tick.
                                                 Dim atual = janela
                                                 atual.BeginInvoke(New MethodInvoker(Sub()
                                                                                         Try
                                                                                             If atual.Visible AndAlso Not atual.IsDisposed Then responder(atual)
                                                                                         Finally
                                                                                             pendentes.Remove(atual)
                                                                                         End Try
                                                                                     End Sub))
                                             End If
                                         Next
                                     End Sub
            relogio.Start()
            acao()
            Application.DoEvents()
        End Using
        Return mensagens
    End Function

    Private Shared Function Linhas(venda As frmVendasCaixa) As List(Of String)
        Return venda.lvwMercadorias.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text).ToList()
    End Function

    ''' <summary>The coupon a test left open would refuse the next sale's first item.</summary>
    Private Shared Sub FecharCupomAberto()
        Try
            If ECF.GetInstancia().VerificarStatusCupomFiscalAberto() Then ECF.GetInstancia().CancelarCupom()
        Catch
        End Try
    End Sub

    <Fact>
    Public Sub VendaDeVariosItensListaOsItensEOTotal()
        PrepararVenda()
        LogarOperador()
        Dim refrigerante = SentarMercadoria(10.5D)
        Dim queijo = SentarMercadoria(4D)
        Try
            Dim mensagens = ComDialogos(Sub()
                                            Using venda As New frmVendasCaixa
                                                venda.Show()
                                                Application.DoEvents()
                                                DigitarCodigo(venda, "2*" & refrigerante.ID)
                                                DigitarCodigo(venda, CStr(queijo.ID))

                                                Dim texto = Linhas(venda)
                                                Assert.Equal(6, texto.Count)
                                                Assert.StartsWith("0001", texto(0))
                                                Assert.Contains(refrigerante.Descricao, texto(0))
                                                Assert.EndsWith("2.000 X 10.500 = 21.00", texto(1).Replace(",", "."))
                                                Assert.Contains(queijo.Descricao, texto(3))
                                                Assert.Equal((25D).ToString("N2"), venda.txtTotal.Text)
                                                Assert.Equal((3D).ToString("F3"), venda.txtVolumes.Text)
                                                Assert.Equal("1", venda.txtQuantidade.Text)
                                            End Using
                                        End Sub)
            Assert.Empty(mensagens)
            Dim impresso = File.ReadAllText(ArquivoEcf)
            Assert.Contains(refrigerante.Descricao, impresso)
            Assert.Contains(queijo.Descricao, impresso)
        Finally
            FecharCupomAberto()
        End Try
    End Sub

    Private Shared Sub Sair(controle As Control)
        GetType(Control).GetMethod("OnLeave", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(controle, {EventArgs.Empty})
    End Sub

    ''' <summary>Answers the item discount dialog: line numero, a value (R$) as discount or surcharge.</summary>
    Private Shared Sub DescontarItem(janela As frmDescontoAcrescimoItem, numero As Integer, valor As String, acrescimo As Boolean)
        janela.txtNumero.Text = CStr(numero)
        If acrescimo Then janela.rdUsarAcrescimo.Checked = True Else janela.rdUsarDesconto.Checked = True
        janela.rdEmValor.Checked = True
        janela.txtValor.Text = valor
        Sair(janela.txtValor)
        janela.btnConfirmar.PerformClick()
    End Sub

    <Fact>
    Public Sub DescontoEAcrescimoNoItemMudamOTotal()
        PrepararVenda()
        LogarOperador(descontoMaximo:=50D)
        Dim a = SentarMercadoria(10D)
        Dim b = SentarMercadoria(5D)
        Try
            Dim respostas As New Queue(Of Action(Of frmDescontoAcrescimoItem))
            respostas.Enqueue(Sub(j) DescontarItem(j, 1, (2D).ToString("N2"), False))
            respostas.Enqueue(Sub(j) DescontarItem(j, 2, (1D).ToString("N2"), True))
            Dim mensagens = ComDialogos(Sub()
                                            Using venda As New frmVendasCaixa
                                                venda.Show()
                                                Application.DoEvents()
                                                DigitarCodigo(venda, "2*" & a.ID)
                                                DigitarCodigo(venda, CStr(b.ID))
                                                Assert.Equal((25D).ToString("N2"), venda.txtTotal.Text)

                                                Tecla(venda, Keys.F4)
                                                Dim texto = Linhas(venda)
                                                Assert.Contains("Desconto no item de R$ 2", texto(2))
                                                Assert.Equal((23D).ToString("N2"), venda.txtTotal.Text)
                                                Assert.Equal((2D).ToString("N2"), venda.txtLateralValorDescontos.Text)

                                                Tecla(venda, Keys.F4)
                                                Assert.Equal((24D).ToString("N2"), venda.txtTotal.Text)
                                                Assert.Equal(6D, venda.Mercadorias(1).Preco)
                                            End Using
                                        End Sub,
                                        Sub(janela)
                                            If TypeOf janela Is frmDescontoAcrescimoItem AndAlso respostas.Count > 0 Then respostas.Dequeue()(DirectCast(janela, frmDescontoAcrescimoItem))
                                        End Sub)
            Assert.Empty(mensagens)
            Assert.Empty(respostas)
        Finally
            FecharCupomAberto()
        End Try
    End Sub

    <Fact>
    Public Sub DescontoAlemDoLimiteDoOperadorPedeOSupervisor()
        PrepararVenda()
        MireriaConfig.Vendas_SolicitarSenhaDesconto = True
        LogarOperador(descontoMaximo:=5D)
        Dim supervisor As New Vendedor With {.Nome = "S" & Guid.NewGuid().ToString("N").Substring(0, 12), .Senha = "s", .Supervisor = True, .DescontoMaximo = 50D}
        supervisor.ID = New ControleVendedor(StringConexaoFactory.GetDefaultStringConnectionLocal).Inserir(supervisor)
        Dim a = SentarMercadoria(10D)
        Dim supervisores = 0
        Dim valorRecusado As String = Nothing
        Dim respondendo = False
        Try
            Dim mensagens = ComDialogos(Sub()
                                            Using venda As New frmVendasCaixa
                                                venda.Show()
                                                Application.DoEvents()
                                                DigitarCodigo(venda, "2*" & a.ID)
                                                Tecla(venda, Keys.F4)
                                                ' 3.00 off 20.00 is 15%: past the operator's 5%, within the supervisor's 50%.
                                                Assert.Equal((17D).ToString("N2"), venda.txtTotal.Text)
                                            End Using
                                        End Sub,
                                        Sub(janela)
                                            If TypeOf janela Is frmSenhaSupervisor Then
                                                Dim senha = DirectCast(janela, frmSenhaSupervisor)
                                                supervisores += 1
                                                senha.cbLogin.Text = supervisor.Nome
                                                senha.txtSenha.Text = "s"
                                                senha.btnOK.PerformClick()
                                            ElseIf TypeOf janela Is frmDescontoAcrescimoItem AndAlso Not respondendo Then
                                                respondendo = True
                                                Dim desconto = DirectCast(janela, frmDescontoAcrescimoItem)
                                                desconto.txtNumero.Text = "1"
                                                desconto.txtValor.Text = (3D).ToString("N2")
                                                Sair(desconto.txtValor)
                                                valorRecusado = desconto.txtValor.Text
                                                Tecla(desconto, Keys.F1, True)
                                                DescontarItem(desconto, 1, (3D).ToString("N2"), False)
                                            End If
                                        End Sub)
            ' Once before the dialog (a discount needs approval) and once on F1 past the limit.
            Assert.Equal(2, supervisores)
            Assert.Contains(mensagens, Function(m) m.Contains("Limite de desconto excedido"))
            Assert.Equal("0,00", valorRecusado.Replace(".", ","))
        Finally
            FecharCupomAberto()
        End Try
    End Sub

    <Fact>
    Public Sub CancelarUmItemEDepoisAVenda()
        PrepararVenda()
        LogarOperador()
        Dim a = SentarMercadoria(10D)
        Dim b = SentarMercadoria(5D)
        Dim venda As New frmVendasCaixa
        Try
            Dim mensagens = ComDialogos(Sub()
                                            venda.Show()
                                            Application.DoEvents()
                                            DigitarCodigo(venda, "2*" & a.ID)
                                            DigitarCodigo(venda, CStr(b.ID))
                                            Tecla(venda, Keys.F11)
                                            Dim texto = Linhas(venda)
                                            Assert.Contains("**CANCELADO**", texto(0))
                                            Assert.DoesNotContain("CANCELADO", texto(3))
                                            Assert.Equal((5D).ToString("N2"), venda.txtTotal.Text)
                                            Assert.True(venda.Mercadorias(0).Cancelado)
                                            Assert.True(ECF.GetInstancia().VerificarStatusCupomFiscalAberto())

                                            Tecla(venda, Keys.F10)
                                            Application.DoEvents()
                                        End Sub,
                                        Sub(janela)
                                            If TypeOf janela Is frmVendasCaixaCancelarItem Then
                                                Dim cancelar = DirectCast(janela, frmVendasCaixaCancelarItem)
                                                cancelar.txtNumero.Text = "1"
                                                cancelar.btnConfirmar.PerformClick()
                                            End If
                                        End Sub)
            Assert.Empty(mensagens)
            Assert.True(venda.IsDisposed OrElse Not venda.Visible)
            Assert.False(ECF.GetInstancia().VerificarStatusCupomFiscalAberto())
        Finally
            venda.Dispose()
            FecharCupomAberto()
        End Try
    End Sub

    <Fact>
    Public Sub CodigoVazioQuantidadeZeroECodigoDesconhecidoSaoRecusados()
        PrepararVenda()
        LogarOperador()
        Dim a = SentarMercadoria(10D)
        Try
            Dim venda As New frmVendasCaixa
            Dim vazio = ComDialogos(Sub()
                                        venda.Show()
                                        Application.DoEvents()
                                        DigitarCodigo(venda, "")
                                    End Sub)
            Assert.Empty(vazio)
            Assert.Empty(venda.Mercadorias)

            ' A sale with nothing in it is not closed.
            Dim fechar = ComDialogos(Sub() Tecla(venda, Keys.F3))
            Assert.Contains(fechar, Function(m) m.Contains("Venda não pode ser fechada"))

            Dim zero = ComDialogos(Sub() venda.txtCodigo.Text = "0*")
            Assert.Contains(zero, Function(m) m.Contains("Quantidade inválida"))
            Assert.Equal("1", venda.txtQuantidade.Text)
            Assert.Equal("", venda.txtCodigo.Text)

            Dim desconhecido = ComDialogos(Sub() DigitarCodigo(venda, "999999999"))
            Assert.Contains(desconhecido, Function(m) m.Contains("Mercadoria não foi encontrada"))
            Assert.Empty(venda.Mercadorias)

            Assert.Empty(ComDialogos(Sub() DigitarCodigo(venda, "3*" & a.ID)))
            Assert.Equal(3D, venda.Mercadorias.Single().Quantidade)
            venda.Dispose()
        Finally
            FecharCupomAberto()
        End Try
    End Sub

    <Fact>
    Public Sub MesaAbertaEntraNaVendaComAltM()
        PrepararVenda()
        MireriaConfig.Modulos_HabilitarBar = True
        Dim operador = LogarOperador()
        Dim a = SentarMercadoria(10D)
        Dim conexaoMesas = StringConexaoFactory.GetStringConexao(MireriaConfig.BAR_TipoBanco, TipoLocal.LOCAL)
        Dim mesas As New Global.Mireria.DataManager.Controle.ControleMesa(conexaoMesas)
        Dim itens As New ControleMesaItem(conexaoMesas)
        Dim mesa As New Mesa With {.NomeCliente = "M" & Guid.NewGuid().ToString("N").Substring(0, 10), .COOGerencial = "", .CodigoAtendimento = CStr(operador.ID), .NomeAtendimento = operador.Nome}
        mesa.ID = mesas.Inserir(mesa)
        itens.Inserir(New MesaItem With {.IDMesa = mesa.ID, .CodigoMercadoria = a.ID, .Descricao = a.Descricao, .QuantidadeVendida = 2, .PrecoVendido = 10})
        Try
            Dim mensagens = ComDialogos(Sub()
                                            Using venda As New frmVendasCaixa
                                                venda.Show()
                                                Application.DoEvents()
                                                Tecla(venda, Keys.M Or Keys.Alt)
                                                Application.DoEvents()
                                                Dim item = venda.Mercadorias.Single()
                                                Assert.Equal(a.ID, item.MercadoriaID)
                                                Assert.Equal(2D, item.Quantidade)
                                                Assert.Contains(a.Descricao, Linhas(venda)(0))
                                                Assert.Equal((20D).ToString("N2"), venda.txtTotal.Text)
                                            End Using
                                        End Sub,
                                        Sub(janela)
                                            If TypeOf janela Is frmMesasAbertas Then
                                                Dim abertas = DirectCast(janela, frmMesasAbertas)
                                                Dim linha = abertas.dvMesas.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells(0).Value) = CStr(mesa.ID))
                                                abertas.dvMesas.ClearSelection()
                                                linha.Selected = True
                                                abertas.btnConfirmar.PerformClick()
                                            End If
                                        End Sub)
            Assert.Empty(mensagens)
            ' The table is sealed while its sale is open.
            Assert.True(mesas.BuscarById(mesa.ID).Lacrar)
        Finally
            FecharCupomAberto()
            itens.Deletar($"IDMesa = {mesa.ID}")
            mesas.Deletar($"ID = {mesa.ID}")
        End Try
    End Sub

    ''' <summary>The models whose closing reads the coupon's counters and dates off the printer.</summary>
    <Theory>
    <InlineData(ModeloImpressora.EPSON)>
    <InlineData(ModeloImpressora.SWEDA)>
    <InlineData(ModeloImpressora.FISCNET)>
    Public Sub VendaDoPrincipalEmDinheiroFechaNaImpressoraFiscal(modelo As ModeloImpressora)
        PrepararVenda()
        Dim impresso = PrepararCaixa()
        MireriaConfig.TEF_PortaImpressora = "EMUL"
        MireriaConfig.TEF_ModeloImpressora = modelo
        ECF.SetInstancia()
        Dim mercadoria = SentarMercadoria(10D)
        Try
            Dim mensagens As List(Of String) = Nothing
            VenderPeloPrincipal(mercadoria, mensagens)

            Assert.Empty(mensagens)
            Assert.Matches("CUPOM FECHADO COO=\d{6} CCF=\d{6} TOTAL=30\.00 PAGO=100\.00 TROCO=70\.00", File.ReadAllText(impresso))
            Assert.Equal(30D, CDec(VendaDoProduto(mercadoria)("ValorTotal")))
        Finally
            FecharCupomAberto()
        End Try
    End Sub

    ''' <summary>A line of the sale's queue, as the main window and the tables hand them over.</summary>
    Private Shared Function Linha(m As Mercadoria, quantidade As Decimal, preco As Decimal) As PedidoItem
        Return New PedidoItem With {.Mercadoria = m, .MercadoriaID = m.ID, .DescricaoItem = m.Descricao, .Quantidade = quantidade,
            .Preco = preco, .PrecoBruto = preco}
    End Function

    <Fact>
    Public Sub UnidadesAgrupadasGuardamODescontoENaoSePerdemComItemDeBalanca()
        PrepararVenda()
        LogarOperador()
        Dim a = SentarMercadoria(10D)
        Dim balanca = Linha(a, 0.5D, 10D)
        balanca.IsCodigoBalanca = True
        Dim fila As New Queue(Of Object)
        fila.Enqueue(Enumerable.Range(0, 2).Select(Function(n)
                                                       Dim l = Linha(a, 1D, 10D)
                                                       l.DescontoPercentual = 0.1D
                                                       Return l
                                                   End Function).Concat({balanca}).ToList())
        Try
            Dim mensagens = ComDialogos(Sub()
                                            Using venda As New frmVendasCaixa(fila)
                                                venda.Show()
                                                Application.DoEvents()
                                                ' The scale item is billed on its own first; the two units make one line after it.
                                                Assert.Equal({0.5D, 2D}, venda.Mercadorias.Select(Function(i) i.Quantidade).ToArray())
                                                Assert.Equal({1, 2}, venda.Mercadorias.Select(Function(i) i.Indice).ToArray())
                                                Assert.Equal(0.1D, venda.Mercadorias(1).DescontoPercentual)
                                            End Using
                                        End Sub)
            Assert.Empty(mensagens)
        Finally
            FecharCupomAberto()
        End Try
    End Sub

    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub ItemCanceladoDaFilaNaoSeSomaAoAtivoDaMesmaMercadoria(grade As Boolean)
        PrepararVenda()
        MireriaConfig.Modulos_PesquisaNaGrade = grade
        LogarOperador()
        Dim a = SentarMercadoria(10D)
        Dim cancelado = Linha(a, 1D, 10D)
        cancelado.Cancelado = True
        cancelado.QuantidadeDevolvida = 1D
        Dim fila As New Queue(Of Object)
        fila.Enqueue(New List(Of PedidoItem) From {cancelado, Linha(a, 2D, 10D)})
        Try
            Dim mensagens = ComDialogos(Sub()
                                            Using venda As New frmVendasCaixa(fila)
                                                venda.Show()
                                                Application.DoEvents()
                                                ' The active line, then the cancelled one once, with its returned quantity.
                                                Assert.Equal({(2D, False), (1D, True)}, venda.Mercadorias.Select(Function(i) (i.Quantidade, i.Cancelado)).ToArray())
                                            End Using
                                        End Sub)
            Assert.Empty(mensagens)
        Finally
            MireriaConfig.Modulos_PesquisaNaGrade = False
            FecharCupomAberto()
        End Try
    End Sub

    ''' <summary>A product of its own (price 10) with its row in a store.</summary>
    Private Shared Function SentarMercadoriaNaLoja(loja As MercadoriaLoja, Optional codigoBarra As String = "") As Mercadoria
        Dim conexao = StringConexaoFactory.GetDefaultStringConnectionLocal
        Dim mercadoria As New Mercadoria With {.Descricao = "L" & Guid.NewGuid().ToString("N").Substring(0, 10).ToUpper(), .PrecoVenda = 10D,
            .Unidade = "UN", .AliquotaCodigo = "F", .Referencia = "", .CodigoBarra = codigoBarra}
        mercadoria.ID = New ControleMercadoria(conexao).Inserir(mercadoria)
        loja.MercadoriaCodigo = mercadoria.ID
        Call New ControleMercadoriaLoja(conexao).Inserir(loja)
        Return mercadoria
    End Function

    <Fact>
    Public Sub UnidadesCanceladasVoltamAoEstoqueDaVenda()
        PrepararVenda()
        MireriaConfig.Vendas_BloquearEstoque = True
        Dim a = SentarMercadoriaNaLoja(New MercadoriaLoja With {.Loja = LogarOperador().Loja, .Estoque = 2})
        Try
            Dim mensagens = ComDialogos(Sub()
                                            Using venda As New frmVendasCaixa
                                                venda.Show()
                                                Application.DoEvents()
                                                DigitarCodigo(venda, "2*" & a.ID)
                                                Tecla(venda, Keys.F11)
                                                Assert.True(venda.Mercadorias(0).Cancelado)
                                                DigitarCodigo(venda, "2*" & a.ID)
                                                Assert.Equal(2, venda.Mercadorias.Count)
                                                Assert.Equal((20D).ToString("N2"), venda.txtTotal.Text)
                                            End Using
                                        End Sub,
                                        Sub(janela)
                                            If TypeOf janela Is frmVendasCaixaCancelarItem Then
                                                Dim cancelar = DirectCast(janela, frmVendasCaixaCancelarItem)
                                                cancelar.txtNumero.Text = "1"
                                                cancelar.btnConfirmar.PerformClick()
                                            End If
                                        End Sub)
            Assert.Empty(mensagens)
        Finally
            MireriaConfig.Vendas_BloquearEstoque = False
            FecharCupomAberto()
        End Try
    End Sub

    <Fact>
    Public Sub PrecoPorGradeVendeOCodigoDeBarrasPeloPrecoDaLoja()
        PrepararVenda()
        MireriaConfig.Vendas_TipoPesquisa = TipoPesquisa.CodigoBarras
        MireriaConfig.Modulos_PrecoPorGrade = True
        Dim a = SentarMercadoriaNaLoja(New MercadoriaLoja With {.Loja = LogarOperador().Loja, .PrecoGrade = 7D},
                                       "78" & New Random().Next(100000000, 999999999).ToString() & "12")
        Try
            Dim mensagens = ComDialogos(Sub()
                                            Using venda As New frmVendasCaixa
                                                venda.Show()
                                                Application.DoEvents()
                                                DigitarCodigo(venda, a.CodigoBarra)
                                                Assert.Equal(7D, venda.Mercadorias.Single().Preco)
                                                Assert.Equal((7D).ToString("N2"), venda.txtTotal.Text)
                                            End Using
                                        End Sub)
            Assert.Empty(mensagens)
        Finally
            MireriaConfig.Modulos_PrecoPorGrade = False
            FecharCupomAberto()
        End Try
    End Sub

End Class
