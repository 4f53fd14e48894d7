Imports Mireria.Configuracao
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util
Imports CalraRio.Mireria
Imports Newtonsoft.Json.Linq

''' <summary>
''' The back office's pre-sales in its BriveVo mode (stubs/BackOfficeApi): F11 → Pré-vendas, the one
''' chosen loaded in the pre-sale checkout (frmTelaCaixa) with its lines, paid there and sent back.
''' </summary>
Partial Public Class InicioTests

    <Fact>
    Public Sub NoModoBriveVoAPreVendaDoF11FechaNoCaixaESaiDaLista()
        Dim impresso = PrepararCaixa()
        Util.Sessao.VendedorLogado.Loja = "LOJA"
        MireriaConfig.ConferenciaPreVenda_Ativar = False
        UsarBackOffice(Enuns.TipoServidor.BriveVo)
        MireriaConfig.BRIVEVO_ApiVendas_V2 = True
        ' A new terminal: the refresh brings every product, not those changed since an earlier one.
        MireriaConfig.BRIVEVO_MercadoriasTimeStamp = ""
        Dim versaoRetaguarda = MireriaConfig.VersaoBancoRetaguarda
        MireriaConfig.VersaoBancoRetaguarda = 90
        Dim linha = Function(produto As Integer, nome As String, quantidade As String, preco As String) New JObject From {{"produto_id", produto},
            {"nome_grade", nome}, {"quantidade", quantidade}, {"preco", preco}, {"valor_inicial", preco}, {"valor_liquido_unitario", preco}}
        Dim preVenda = Function(id As Integer, numero As Integer, itens As JObject()) New JObject From {{"id", id}, {"api_guid", "PV" & id},
            {"pre_venda_pdv", True}, {"numero_pre_venda", CStr(numero)}, {"api_data_hora_venda", Date.Today.ToString("yyyy-MM-dd 10:00:00")},
            {"cliente", New JObject From {{"id", 4}, {"nome", "ANA RETAGUARDA"}, {"pessoa", "FISICA"}}}, {"produtos", New JArray(itens)}, {"pagamentos", New JArray()}}
        Dim cadastro = Function(id As Integer, nome As String, preco As Decimal) New JObject From {{"id", id}, {"produto_id", CStr(id)}, {"nome", nome},
            {"preco_venda", preco}, {"grupo_id", "1"}, {"vender", True}, {"vinculos_fiscais", New JArray(New JObject From {{"vinculo_id", 1}})}}
        Dim dados = DadosDoStandIn("backoffice.json", Sub(d)
                                                          d("v2")("colecoes")("produtos/produtos") = New JArray(cadastro(201, "CAFE COADO RTG", 4.5D), cadastro(202, "PAO DE QUEIJO RTG", 6.25D))
                                                          d("v2")("colecoes")("vendas") = New JArray(
                                                              preVenda(501, 77, {linha(201, "CAFE COADO RTG", "1", "4.50"), linha(202, "PAO DE QUEIJO RTG", "2.4", "6.25")}),
                                                              preVenda(502, 78, {linha(202, "PAO DE QUEIJO RTG", "1", "6.25")}))
                                                      End Sub)
        Dim linhas As New List(Of String)
        Dim outras As New List(Of String)
        Dim respondidas As New HashSet(Of Form)
        Dim mensagens As List(Of String)
        Dim paga As JToken
        Dim listadas As List(Of Integer)
        Using servidor As New BackOfficeApi.BackOfficeServer(StandInHttp.Portas.Livre(), dados)
            servidor.Start()
            MireriaConfig.BRIVEVO_UrlMonitor = servidor.Url.Replace("/softauth", "/monitor/")
            AbrirComPerfil(servidor.Url)
            Dim naTela = Sub(tela As frmTelaCaixa) linhas.Add(String.Join("; ", tela.dgvMercadorias.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CType(r.DataBoundItem, PreVendaGridRow)).
                Select(Function(r) $"{r.Codigo} {r.Mercadoria} {r.Quantidade:N1} x {r.Preco:N2} = {r.Total:N2}")) & " | " & tela.txtValorTotal.Text)
            mensagens = ComDialogos(Sub()
                                        Using principal As New frmPrincipal
                                            principal.Show()
                                            ' The registrations refresh brings the products and payment forms into the cache, where the back office's sender reads them.
                                            Assert.True(Aguardar(Function() Informacoes.BriveVoOnLine, 45))
                                            frmPrincipal.IniciarAtualizacaoCadastros(principal)
                                            Assert.True(Aguardar(Function() Not frmPrincipal.atualizarCadastrosThread.IsAlive, 120))
                                            Tecla(principal, Keys.F11)
                                        End Using
                                    End Sub,
                                    Sub(janela)
                                        If Not respondidas.Add(janela) Then
                                            If janela.Modal Then janela.Close()
                                        ElseIf TypeOf janela Is frmMenuFiscal2 Then
                                            CType(janela, frmMenuFiscal2).btnPreVendas.PerformClick()
                                        ElseIf TypeOf janela Is frmListaPreVendasPDV Then
                                            Dim lista = CType(janela, frmListaPreVendasPDV)
                                            lista.dgvPreVendas.CurrentCell = lista.dgvPreVendas.Rows.Cast(Of DataGridViewRow)().
                                                Single(Function(r) CType(r.DataBoundItem, ViewModels.PreVendaPDV.LinhaListaPreVendaPDV).PedidoBase().ID = 501).Cells(1)
                                            Tecla(lista, Keys.Enter)
                                        ElseIf TypeOf janela Is frmTelaCaixa Then
                                            Dim tela = CType(janela, frmTelaCaixa)
                                            naTela(tela)
                                            ' A number the back office does not hold keeps the one loaded.
                                            tela.txtPesquisarCodigo.Text = "999999"
                                            Tecla(tela.txtPesquisarCodigo, Keys.Enter, True)
                                            naTela(tela)
                                            Tecla(tela, Keys.F9)
                                        Else
                                            PagarVinteOuFechar(janela, "_txtESPÉCIE", outras)
                                        End If
                                    End Sub)
            ' The stand-in's record of 501, as the sale posted under its guid left it.
            paga = VendasDoStandIn(servidor)(0)
            Assert.True(Aguardar(Function() paga("guid") IsNot Nothing AndAlso Not DB.Util.IntegracaoBriveVoWorker.GetInstancia().EnviarPedidosIsBusy(), 30))
            Dim naLista = Function() BriveVo.Requests.ApiPedidos.GetPreVendas(Date.Today.AddDays(-30), Date.Today, pre_venda_pdv:=True).Select(Function(p) p.ID).ToList()
            Aguardar(Function() Not naLista().Contains(501), 15)
            listadas = naLista()
            MireriaConfig.BRIVEVO_UrlMonitor = ""
        End Using
        MireriaConfig.BRIVEVO_ApiVendas_V2 = False
        MireriaConfig.VersaoBancoRetaguarda = versaoRetaguarda
        Assert.Empty(outras)
        Assert.Equal(2, mensagens.Count)
        Assert.Contains("Pré-venda 999999 não encontrada.", mensagens(1))
        Dim carregada = $"201 CAFE COADO RTG {1D:N1} x {4.5D:N2} = {4.5D:N2}; 202 PAO DE QUEIJO RTG {2.4D:N1} x {6.25D:N2} = {15D:N2} | {19.5D:N2}"
        Assert.Equal({carregada, carregada}, linhas)
        Assert.Matches("CUPOM FECHADO COO=\d{6} CCF=\d{6} TOTAL=19\.50 PAGO=20\.00 TROCO=0\.50", IO.File.ReadAllText(impresso))
        Assert.Equal({"201 1", "202 2.4"}, paga("produtos").Select(Function(p) $"{p("produto_id")} {CDec(p("quantidade")).ToString(Globalization.CultureInfo.InvariantCulture)}"))
        Assert.Equal("ESPÉCIE 20", $"{paga("pagamentos").Single()("api_nome_pagamento")} {CDec(paga("pagamentos").Single()("valor_parcela"))}")
        Assert.Equal({502}, listadas)
    End Sub

End Class
