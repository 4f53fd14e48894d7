Imports Mireria.Configuracao
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util
Imports CalraRio.Mireria
Imports CalraRio.Mireria.Fiscal.Posto

''' <summary>
''' The fuel pumps: frmBicos reads the pending dispenses off the concentrator (stubs/companytec, its
''' queue file named by COMPANYTEC_ABASTECIMENTOS), keeps them in the local table and lists them;
''' with the fuel mode on, the counter sale opens on that list and sells the dispense chosen.
''' </summary>
Partial Public Class InicioTests

    Private Shared Function FilaCompanytec(ParamArray linhas As String()) As String
        Dim arquivo = IO.Path.Combine(Pasta, "companytec-" & Guid.NewGuid().ToString("N") & ".txt")
        IO.Directory.CreateDirectory(Pasta)
        IO.File.WriteAllLines(arquivo, linhas)
        Environment.SetEnvironmentVariable("COMPANYTEC_ABASTECIMENTOS", arquivo)
        Return arquivo
    End Function

    <Fact>
    Public Sub BicosListaOAbastecimentoPendenteDaBomba()
        Dim conexao = StringConexaoFactory.GetDefaultStringConnectionLocal
        Dim bicos As New ControlePostoBico(conexao)
        Dim abastecimentos As New ControlePostoAbastecimento(conexao)
        bicos.Deletar("Bico = 37")
        abastecimentos.Deletar("Bico = 37")
        bicos.Inserir(New PostoBico With {.Bico = 37, .Bomba = 4, .CodigoMercadoria = 9001})
        Dim fila = FilaCompanytec("37;20.50;123.45;1000.00")
        Try
            Assert.Empty(Avisos(Sub()
                                    Using frm As New frmBicos
                                        frm.Show()
                                        Dim linha = frm.dgPendentes.Rows.Cast(Of DataGridViewRow)().Single(Function(r) CInt(r.Cells("bico").Value) = 37)
                                        Assert.Equal(20.5D, CDec(linha.Cells("volume").Value))
                                        Assert.Equal(123.45D, CDec(linha.Cells("valor").Value))
                                        frm.dgPendentes.CurrentCell = linha.Cells("bico")
                                        Assert.Equal(9001, frm.AbastecimentoAtual.CodigoMercadoria)
                                        Assert.Equal(4, frm.AbastecimentoAtual.Bomba)
                                        Assert.Equal(979.5D, frm.AbastecimentoAtual.EncerranteInicial)
                                    End Using
                                End Sub))
            ' Read once: the concentrator's queue is empty and the dispense stays in the table.
            Assert.Empty(IO.File.ReadAllLines(fila))
            Assert.Single(abastecimentos.BuscarByField("Bico", 37))
        Finally
            bicos.Deletar("Bico = 37")
            abastecimentos.Deletar("Bico = 37")
        End Try
    End Sub

    <Fact>
    Public Sub BombaForaDoArAvisaEBicosListaOsJaLidos()
        Dim abastecimentos As New ControlePostoAbastecimento(StringConexaoFactory.GetDefaultStringConnectionLocal)
        abastecimentos.Deletar("Bico = 38")
        abastecimentos.Inserir(New PostoAbastecimento With {.Bico = 38, .Volume = 5D, .ValorTotal = 30D})
        Environment.SetEnvironmentVariable("COMPANYTEC_ABASTECIMENTOS", IO.Path.Combine(Pasta, "sem-concentrador.txt"))
        Try
            Dim erro = Assert.Throws(Of Exception)(Sub() Call New PostoCore().IniciarComunicacao())
            Assert.Equal("Não foi possível abrir o socket", erro.Message)
            Assert.True(erro.Data.Contains("CalraRio.Mireria.Fiscal.Posto.PostoCore.IniciarComunicacao"))

            Dim listados As Integer = 0
            Assert.Equal({"Aviso"}, Avisos(Sub()
                                               Using frm As New frmBicos
                                                   listados = frm.dgPendentes.Rows.Cast(Of DataGridViewRow)().Count(Function(r) CInt(r.Cells("bico").Value) = 38)
                                               End Using
                                           End Sub))
            Assert.Equal(1, listados)
        Finally
            abastecimentos.Deletar("Bico = 38")
        End Try
    End Sub

    <Fact>
    Public Sub AbastecimentoEscolhidoNosBicosAoAbrirAVendaEhVendidoPeloVolumeEValor()
        PrepararVenda()
        Dim impresso = PrepararCaixa()
        Dim gasolina = SentarMercadoria(6D)
        Dim conexao = StringConexaoFactory.GetDefaultStringConnectionLocal
        Dim bicos As New ControlePostoBico(conexao)
        Dim abastecimentos As New ControlePostoAbastecimento(conexao)
        bicos.Inserir(New PostoBico With {.Bico = 39, .Bomba = 5, .CodigoMercadoria = gasolina.ID})
        FilaCompanytec("39;12.50;75.00;2000.00")
        MireriaConfig.Modulos_AtivarModoPosto = True
        Dim itens As List(Of PedidoItem) = Nothing
        Try
            Dim mensagens As List(Of String) = Nothing
            VenderPeloPrincipal(gasolina, mensagens, Sub(janela)
                                                         Dim pendentes = TryCast(janela, frmBicos)
                                                         If pendentes Is Nothing Then Return
                                                         pendentes.dgPendentes.CurrentCell = pendentes.dgPendentes.Rows.Cast(Of DataGridViewRow)().Single(Function(r) CInt(r.Cells("bico").Value) = 39).Cells("bico")
                                                         pendentes.btnConfirmar.PerformClick()
                                                     End Sub, vender:=Sub(venda) itens = venda.Mercadorias.ToList())

            Assert.Empty(mensagens)
            CombustivelVendido(itens, gasolina, 12.5D, "QTD=12.500 PRECO=6.00 TOTAL=75.00", impresso, 75D)
        Finally
            MireriaConfig.Modulos_AtivarModoPosto = False
            FecharCupomAberto()
            bicos.Deletar("Bico = 39")
            abastecimentos.Deletar("Bico = 39")
        End Try
    End Sub

    <Fact>
    Public Sub ModoPostoManualVendeOCombustivelPeloValorDigitadoNoBicoInformado()
        PrepararVenda()
        Dim impresso = PrepararCaixa()
        Dim gasolina = SentarMercadoria(6D)
        Dim bicos As New ControlePostoBico(StringConexaoFactory.GetDefaultStringConnectionLocal)
        bicos.Deletar("Bico = 36")
        bicos.Inserir(New PostoBico With {.Bico = 36, .Bomba = 3, .CodigoMercadoria = gasolina.ID})
        MireriaConfig.Modulos_ModoPostoManual = True
        Dim itens As List(Of PedidoItem) = Nothing
        Try
            ' The nozzle's input box is a plain toolkit form, which the dialogs' helper would answer
            ' empty (and the sale asks again): a quicker clock types the nozzle first.
            Dim mensagens As List(Of String) = Nothing
            VenderPeloPrincipal(gasolina, mensagens, vender:=Sub(venda)
                                                              Using bico As New Timer With {.Interval = 1}
                                                                  AddHandler bico.Tick, Sub()
                                                                                            Dim janela = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Visible AndAlso f.Text = "Bico")
                                                                                            If janela Is Nothing Then Return
                                                                                            Todos(janela).OfType(Of TextBox)().First().Text = "36"
                                                                                            janela.AcceptButton.PerformClick()
                                                                                        End Sub
                                                                  bico.Start()
                                                                  venda.txtPreco.Text = "50,00"
                                                                  Tecla(venda.txtPreco, Keys.Enter, True)
                                                              End Using
                                                              itens = venda.Mercadorias.ToList()
                                                          End Sub)

            Assert.All(mensagens, Sub(m) Assert.EndsWith(" Bico", m))
            CombustivelVendido(itens, gasolina, 8.333D, "QTD=8.333 PRECO=6.00 TOTAL=50.00", impresso, 50D)
        Finally
            MireriaConfig.Modulos_ModoPostoManual = False
            FecharCupomAberto()
            bicos.Deletar("Bico = 36")
        End Try
    End Sub

    ''' <summary>The fuel alone in the sale, at its volume, on the printer's line and in the sale stored.</summary>
    Private Sub CombustivelVendido(itens As List(Of PedidoItem), combustivel As Mercadoria, volume As Decimal, linha As String, impresso As String, valor As Decimal)
        Dim item = Assert.Single(itens)
        Assert.Equal(combustivel.ID, item.MercadoriaID)
        Assert.Equal(volume, item.Quantidade)
        Assert.Contains(linha, IO.File.ReadAllText(impresso))
        Assert.Equal(valor, CDec(VendaDoProduto(combustivel)("ValorTotal")))
    End Sub

End Class
