Imports System.IO
Imports Mireria.Configuracao
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util
Imports CalraRio.Mireria
Imports CalraRio.Mireria.Fiscal
Imports CalraRio.Mireria.Util
Imports TefDiscadoHost
Imports ModeloImpressora = Mireria.Configuracao.Fiscal.Modelos.Modelo

''' <summary>
''' The dialogs the sale's closing opens: the TEF discado card dialog against the manager's stand-in
''' (stubs/TefDiscadoHost, the ECF on stubs/BemaFI32), the service fee, the client picker on a client
''' seeded in mireria_test, and the cheques of a payment.
''' </summary>
Partial Public Class InicioTests

    ''' <summary>The TEF discado of a till with the ECF printer, its manager's folders in pasta.</summary>
    Private Shared Sub PrepararTefDiscado(pasta As String)
        Environment.SetEnvironmentVariable("ECF_STANDIN_ARQUIVO", Path.Combine(pasta, "ecf.txt"))
        Environment.SetEnvironmentVariable("ECF_STANDIN_DESLIGADA", Nothing)
        MireriaConfig.NFCe_Ativado = False
        MireriaConfig.SAT_Ativado = False
        MireriaConfig.MEI_Ativado = False
        MireriaConfig.TEF_ModeloImpressora = ModeloImpressora.BEMATECH
        ECF.SetInstancia()
        MireriaConfig.HabilitarPAFECF = False
        MireriaConfig.TEF_Interativo_Ativado = False
        MireriaConfig.TEF_FormaVinculadaCartao = "CARTAO"
        MireriaConfig.TEF_TDREQ = Path.Combine(pasta, "req")
        MireriaConfig.TEF_TDRESP = Path.Combine(pasta, "resp")
    End Sub

    <Fact>
    Public Sub CartaoNoTefDiscadoAprovadoFechaOPagamento()
        Dim pasta = Path.Combine(Path.GetTempPath(), "dlgtef-" & Guid.NewGuid().ToString("N"))
        PrepararTefDiscado(pasta)
        Using gerenciador As New GerenciadorPadrao(MireriaConfig.TEF_TDREQ, MireriaConfig.TEF_TDRESP),
              frm As New frmVendasFecharCartoes(25.5D, "VISA")
            frm.Show()
            Application.DoEvents()
            Assert.Equal("VISA", frm.cbCartao.Text)

            frm.btnPagar.PerformClick()

            Assert.Equal(DialogResult.OK, frm.DialogResult)
            Assert.True(frm.GerenciadorIniciado)
            Dim transacao = frm.TransacoesAprovadas.Single()
            Assert.Equal("0", transacao.Status)
            Assert.Equal(25.5D, transacao.Valor)
            Assert.Equal("REDE STAND-IN", transacao.Rede)
            Assert.Equal("VISA", frm.Transacoes.Single().Bandeira)
            Assert.Equal("1/4", frm.lbAprovados.Text)
            Assert.Equal(0D, Decimal.Parse(frm.txtValorFalta.Text))
            Assert.Equal("000000002550", gerenciador.Requisicoes.Single(Function(r) r("000-000") = "CRT")("003-000"))
        End Using
    End Sub

    <Fact>
    Public Sub CartaoNegadoOuValorAcimaDoRestanteNaoFechaOPagamento()
        Dim pasta = Path.Combine(Path.GetTempPath(), "dlgtef-" & Guid.NewGuid().ToString("N"))
        PrepararTefDiscado(pasta)
        Using gerenciador As New GerenciadorPadrao(MireriaConfig.TEF_TDREQ, MireriaConfig.TEF_TDRESP) With {.Cartao = "4111111111111112"},
              frm As New frmVendasFecharCartoes(40D, "VISA")
            frm.Show()
            Application.DoEvents()

            ' More than what is left is refused before the manager is asked.
            frm.txtValor.Text = "40,01"
            Assert.Equal({"Aviso"}, Avisos(Sub() frm.btnPagar.PerformClick()))
            Assert.False(frm.GerenciadorIniciado)

            ' The card the customer presents is refused by the network: the operator is told, nothing is kept.
            frm.txtValor.Text = "40,00"
            Assert.Equal({"TEF"}, Avisos(Sub() frm.btnPagar.PerformClick()))
            Assert.True(frm.GerenciadorIniciado)
            Assert.Empty(frm.TransacoesAprovadas)
            Assert.Empty(frm.Transacoes)
            Assert.NotEqual(DialogResult.OK, frm.DialogResult)
            Assert.Equal("0/4", frm.lbAprovados.Text)
            Assert.Single(gerenciador.Requisicoes.Where(Function(r) r("000-000") = "CRT"))
        End Using
    End Sub

    <Fact>
    Public Sub TaxaDeServicoAlteradaRecalculaOTotalERecusaMaisQueODobro()
        Visao.Vendas.Rotinas.FechamentoTaxaServicoValorReal = 0
        ' Subtotal 100 with a 10% fee (10) and a sale discount of 5.
        Using frm As New frmDescontoTaxaServico(100D, 10D, 10D, 5D, 0D, 105D, 100D, 10D, 0D)
            frm.Show()
            Application.DoEvents()

            frm.txtTaxaPercentual.Focus()
            frm.txtTaxaPercentual.Text = "12"
            frm.txtValorTaxaServico.Focus()
            Application.DoEvents()
            Assert.Equal(12D, Decimal.Parse(frm.txtValorTaxaServico.Text))
            Assert.Equal(107D, frm.NovoTotal)
            Assert.Equal(112D, frm.NovoSubTotal)

            ' Over twice the fee the items give (20) is refused and the starting fee comes back.
            frm.txtValorTaxaServico.Text = "20,01"
            Dim avisos = InicioTests.Avisos(Sub()
                                                frm.txtTaxaPercentual.Focus()
                                                Application.DoEvents()
                                            End Sub)
            Assert.Equal({"Atenção"}, avisos)
            Assert.Equal(10D, Decimal.Parse(frm.txtValorTaxaServico.Text))

            frm.btnConfirmar.PerformClick()
            Assert.Equal(DialogResult.Yes, frm.DialogResult)
            Assert.Equal(12D, Visao.Vendas.Rotinas.FechamentoTaxaServicoValorReal)
        End Using
        Visao.Vendas.Rotinas.FechamentoTaxaServicoValorReal = 0
    End Sub

    <Fact>
    Public Sub TaxaDeServicoSemItensComTaxaConfirmadaMantemOTotal()
        Visao.Vendas.Rotinas.FechamentoTaxaServicoValorReal = 0
        ' No fee-bearing items (base 0): subtotal 100, no fee, sale discount 5.
        Using frm As New frmDescontoTaxaServico(100D, 0D, 0D, 5D, 0D, 95D, 0D, 10D, 0D)
            frm.Show()
            Application.DoEvents()
            frm.btnConfirmar.PerformClick()
            Assert.Equal(DialogResult.Yes, frm.DialogResult)
            Assert.Equal(95D, frm.NovoTotal)
            Assert.Equal(100D, frm.NovoSubTotal)
        End Using
    End Sub

    <Fact>
    Public Sub ClienteEscolhidoPeloCodigoVoltaComSeuCpfECpfInvalidoERecusado()
        Dim nome = "CLI" & Guid.NewGuid().ToString("N").Substring(0, 10).ToUpper
        Dim cliente As New Cliente With {.NomeFantasia = nome, .RazaoSocial = nome, .CNPJ = "52998224725", .Fone = "1133334444", .Endereco = "RUA A", .Bairro = "CENTRO"}
        cliente.ID = ControleFactory(Of Cliente).GetLocal.Inserir(cliente)
        Sessao.VendedorLogado = New Vendedor With {.Nome = "CAIXA", .Loja = "LOJA"}
        MireriaConfig.Modulos_SelecionarIndicador = False
        Dim onClick = GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)

        Using frm As New frmCliente("Cliente da venda")
            frm.Show()
            Application.DoEvents()
            frm.txtClientes.Text = $"{nome} |{cliente.ID}"
            onClick.Invoke(frm.txtClientes, {EventArgs.Empty})
            Assert.Equal(nome & " ", frm.NomeCliente)
            Assert.Equal("RUA A|CENTRO|1133334444", frm.DadosCliente)

            ' A CPF whose check digits fail is refused and leaves the client's.
            frm.txtCPFCliente.Focus()
            Application.DoEvents()
            Assert.Equal("52998224725", frm.txtCPFCliente.Text)
            frm.txtCPFCliente.Text = "529.982.247-26"
            Assert.Equal({"Aviso"}, Avisos(Sub()
                                               frm.btnConfimar.Focus()
                                               Application.DoEvents()
                                           End Sub))
            Assert.Equal("52998224725", frm.CPFCliente)

            frm.btnConfimar.PerformClick()
            Assert.Equal(DialogResult.OK, frm.DialogResult)
            Assert.Equal(cliente.ID, frm.ClienteSelecinado.ID)
            Assert.Equal(nome, frm.ClienteSelecinado.NomeFantasia)
        End Using
    End Sub

    <Fact>
    Public Sub ClienteDigitadoForaDaListaNaoFicaComOCodigoDoAnterior()
        Dim nome = "CLI" & Guid.NewGuid().ToString("N").Substring(0, 10).ToUpper
        Dim cliente As New Cliente With {.NomeFantasia = nome, .RazaoSocial = nome}
        cliente.ID = ControleFactory(Of Cliente).GetLocal.Inserir(cliente)
        Sessao.VendedorLogado = New Vendedor With {.Nome = "CAIXA", .Loja = "LOJA"}
        MireriaConfig.Modulos_SelecionarIndicador = False
        Dim onClick = GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Using frm As New frmCliente("Cliente da venda")
            frm.Show()
            Application.DoEvents()
            frm.txtClientes.Text = $"{nome} |{cliente.ID}"
            onClick.Invoke(frm.txtClientes, {EventArgs.Empty})
            Assert.Equal(cliente.ID, frm.CodigoCliente)
            ' A name typed over it that is not in the list leaves no code from the client before.
            frm.txtClientes.Text = "AVULSO"
            onClick.Invoke(frm.txtClientes, {EventArgs.Empty})
            Assert.Equal(0, frm.CodigoCliente)
            Assert.Equal("AVULSO", frm.NomeCliente)
        End Using
    End Sub

    <Fact>
    Public Sub ComandasAbertasEntramNoPagamentoUmaVezSo()
        Dim mesas As New List(Of Mesa) From {New Mesa With {.ID = 5, .NomeCliente = "ANA"}, New Mesa With {.ID = 7, .MesaFechada = True}, New Mesa With {.ID = 3}}
        Using frm As New frmDetalheComanda(mesas, 3)
            frm.Show()
            Assert.Null(frm.AdicionarComanda("5"))
            Assert.Equal("A comanda 5 já foi adicionada.", frm.AdicionarComanda("5"))
            Assert.Equal("A comanda 3 já está nesta venda.", frm.AdicionarComanda("3"))
            Assert.Equal("A comanda 7 não está aberta.", frm.AdicionarComanda("7"))
            Assert.Equal("A comanda 9 não está aberta.", frm.AdicionarComanda("9"))
            Assert.Equal({"5"}, frm.dgItens.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value)))
            Assert.Equal("ANA", frm.dgItens.Rows(0).Cells(1).Value)
        End Using
    End Sub

    <Fact>
    Public Sub ChequeLidoPeloLeitorPreencheBancoAgenciaEConta()
        Dim cheques As New List(Of Cheque) From {New Cheque With {.Valor = 150, .Vencimento = Date.Today, .Emitente = "FULANO"}}
        Using frm As New frmVendasCadastrarCheque(150, cheques)
            ' Mono's grid fails to move onto its new-row placeholder when the list grows under it.
            frm.ChequesDataGridView.AllowUserToAddRows = False
            frm.Show()
            Application.DoEvents()
            Assert.Equal(0D, Decimal.Parse(frm.lbValorRestante.Text))

            ' The CMC7 line the reader types into the cheque number.
            frm.ChequesDataGridView.CurrentCell = frm.ChequesDataGridView.Rows(0).Cells("NumeroCheque")
            frm.ChequesDataGridView.CurrentCell.Value = "<3410123" & "5<018123456" & "7>00012345678" & "9:"

            Dim linha = frm.ChequesDataGridView.Rows(0)
            Assert.Equal("341", linha.Cells("NumeroBanco").Value)
            Assert.Equal("0123", linha.Cells("Agencia").Value)
            Assert.Equal("123456", linha.Cells("NumeroCheque").Value)
            Assert.Equal("0012345678", linha.Cells("NumeroConta").Value)
            Dim cheque = CType(frm.ChequeBindingSource.List(0), Cheque)
            Assert.Equal("341", cheque.NumeroBanco)
            Assert.Equal("0012345678", cheque.NumeroConta)

            frm.btnConfirmar.PerformClick()
            Assert.Equal(DialogResult.OK, frm.DialogResult)
        End Using

        ' Cheques short of the sale are still taken, with a warning.
        Using frm As New frmVendasCadastrarCheque(200, cheques)
            frm.ChequesDataGridView.AllowUserToAddRows = False
            frm.Show()
            Application.DoEvents()
            Assert.Equal(50D, Decimal.Parse(frm.lbValorRestante.Text))
            Assert.Equal({"Aviso"}, Avisos(Sub() frm.btnConfirmar.PerformClick()))
            Assert.Equal(DialogResult.OK, frm.DialogResult)
        End Using
    End Sub

End Class
