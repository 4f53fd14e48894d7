Imports Mireria.Configuracao
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util
Imports CalraRio.Mireria
Imports CalraRio.Mireria.Serializacao.Binaria

''' <summary>
''' The main window's keys and buttons of the counter sale: F3/F5/F10 reach their screens, the
''' sales list hands back the sale picked, the sale in progress survives a crash on disk, and the
''' database-offline error can be shown.
''' </summary>
Partial Public Class InicioTests

    ''' <summary>Runs acao while a timer closes every program window but principal; answers their types.</summary>
    Private Shared Function Telas(principal As Form, acao As Action) As List(Of Type)
        Dim abertas As New List(Of Type)
        Using relogio As New Timer With {.Interval = 100}
            AddHandler relogio.Tick, Sub()
                                         For Each janela In Application.OpenForms.Cast(Of Form)().ToList()
                                             If janela IsNot principal AndAlso janela.Visible Then
                                                 abertas.Add(janela.GetType())
                                                 janela.Close()
                                             End If
                                         Next
                                     End Sub
            relogio.Start()
            acao()
            Application.DoEvents()
        End Using
        Return abertas
    End Function

    <Fact>
    Public Sub TeclasDoPrincipalAbremSuasTelasEOMenuFiscalSoSemNFCeSATMEI()
        MireriaConfig.NFCe_Ativado = False
        MireriaConfig.SAT_Ativado = False
        MireriaConfig.MEI_Ativado = False
        Using principal As New frmPrincipal
            principal.Show()
            Application.DoEvents()
            Assert.Equal({GetType(frmMenuFiscal)}, Telas(principal, Sub() Tecla(principal, Keys.F3)))
            Assert.Equal({GetType(frmPesquisa)}, Telas(principal, Sub() Tecla(principal, Keys.F5)))
            Assert.Equal({GetType(frmCarregarVenda)}, Telas(principal, Sub() Tecla(principal, Keys.F10)))
            MireriaConfig.MEI_Ativado = True
            Try
                Assert.Empty(Telas(principal, Sub() Tecla(principal, Keys.F3)))
            Finally
                MireriaConfig.MEI_Ativado = False
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub ComORestauranteF10AbreATelaDaAberturaEComPixOBotaoF8Aparece()
        MireriaConfig.Modulos_HabilitarBar = True
        MireriaConfig.Pix_Ativado = True
        MireriaConfig.BAR_TipoAberturaRestaurante = Global.Mireria.Configuracao.Modelos.Tipos.TipoAberturaRestaurante.PainelChamada
        Try
            Using principal As New frmPrincipal
                principal.Show()
                Application.DoEvents()
                Assert.True(principal.btnPainelMesas.Visible)
                Assert.False(principal.btnVendas.Visible)
                Assert.True(principal.btnPix.Visible)
                Assert.Equal({GetType(frmPainelChamada)}, Telas(principal, Sub() Tecla(principal, Keys.F10)))
            End Using
        Finally
            MireriaConfig.Modulos_HabilitarBar = False
            MireriaConfig.Pix_Ativado = False
            MireriaConfig.BAR_TipoAberturaRestaurante = Global.Mireria.Configuracao.Modelos.Tipos.TipoAberturaRestaurante.PainelMesas
        End Try
    End Sub

    <Fact>
    Public Sub VendaIniciadaPeloCodigoDeBarrasNoPrincipalFechaEmDinheiro()
        Dim sefaz = PrepararNFCe()
        MireriaConfig.Vendas_IniciarAutomaticamenteDetectarItem = True
        MireriaConfig.Vendas_TipoPesquisa = Global.Mireria.Configuracao.Modelos.Tipos.TipoPesquisa.CodigoBarra
        Dim mercadoria = SentarMercadoria(12.5D)
        ' An EAN-13 of this run, its check digit right.
        Dim corpo = "789" & New Random().Next(100000000, 999999999)
        Dim soma = corpo.Select(Function(c, i) (AscW(c) - 48) * If(i Mod 2 = 0, 1, 3)).Sum()
        mercadoria.CodigoBarra = corpo & (10 - soma Mod 10) Mod 10
        ControleFactory(Of Mercadoria).GetLocal.Atualizar(mercadoria)
        Dim mensagens As List(Of String) = Nothing
        Try
            Dim venda = VenderPeloPrincipal(mercadoria, mensagens, leitura:=mercadoria.CodigoBarra)
            Assert.Empty(mensagens)
            Assert.Equal({CObj(12.5D), "100"}, {CObj(venda.ValorTotal), venda.NFCe_cStat})
        Finally
            MireriaConfig.Vendas_IniciarAutomaticamenteDetectarItem = False
            EncerrarNFCe(sefaz)
        End Try
    End Sub

    <Fact>
    Public Sub VendasListaAVendaDaNotaEDevolveAEscolhidaComOsItens()
        Dim conexao = StringConexaoFactory.GetDefaultStringConnectionLocal
        Dim serie = "T" & Guid.NewGuid().ToString("N").Substring(0, 6)
        Dim pedidos = ControleFactory(Of Pedido).GetLocal
        Dim itens = ControleFactory(Of PedidoItem).GetLocal
        Dim venda As New Pedido With {.DataVenda = DateTime.Now, .NFCe_NRO = 321, .NFCe_Serie = serie, .ValorTotal = 25D}
        venda.ID = pedidos.Inserir(venda)
        Try
            itens.Inserir(New PedidoItem With {.PedidoID = venda.ID, .Quantidade = 2D, .Preco = 12.5D})
            Using frm As New frmCarregarVenda(False, serie, "321")
                frm.Show()
                Application.DoEvents()
                Assert.Equal(1, frm.dgvVendas.Rows.Count)
                frm.btnSelecionar.PerformClick()
                Assert.Equal(DialogResult.OK, frm.DialogResult)
                Assert.Equal(venda.ID, frm.PedidoSelecionado.ID)
                Assert.Equal(12.5D, frm.PedidoSelecionado.Itens.Single().Preco)
            End Using
        Finally
            itens.Deletar($"PedidoID = {venda.ID}")
            pedidos.Deletar($"ID = {venda.ID}")
        End Try
    End Sub

    <Fact>
    Public Sub VendaEmAndamentoFicaNoDiscoParaORecomecoAteSerEsvaziada()
        Dim mercadoria As New Mercadoria With {.ID = 9, .Descricao = "ARROZ 5KG"}
        Serializador.Salvar(New List(Of PedidoItem) From {New PedidoItem With {.Mercadoria = mercadoria, .MercadoriaID = 9, .Quantidade = 3D, .Preco = 21.9D}})
        Serializador.Salvar(New Cliente With {.ID = 5, .NomeFantasia = "CLIENTE DA VENDA"})
        Try
            Assert.True(Serializador.Validou)
            Dim item = Serializador.GetMercadorias().Single()
            Assert.Equal("ARROZ 5KG", item.Mercadoria.Descricao)
            Assert.Equal(3D, item.Quantidade)
            Assert.Equal("CLIENTE DA VENDA", Serializador.GetCliente().NomeFantasia)
        Finally
            Serializador.Salvar(New List(Of PedidoItem))
            Serializador.Salvar(CType(Nothing, Cliente))
        End Try
        Assert.False(Serializador.Validou)
        Assert.Null(Serializador.GetCliente())
    End Sub

    <Fact>
    Public Sub BancoForaDoArMostraOBotaoQueExibeOErro()
        ' The server of a SQL Server terminal at a port where nothing listens.
        Dim endereco = MireriaConfig.ServidorEndereco
        MireriaConfig.ServidorTipo = Enuns.TipoServidor.SqlServer
        MireriaConfig.ServidorTipoAutenticacao = 1
        MireriaConfig.ServidorTimeout = 1
        MireriaConfig.ServidorEndereco = "127.0.0.1"
        MireriaConfig.ServidorPorta = CStr(StandInHttp.Portas.Livre())
        Try
            Using principal As New frmPrincipal
                principal.Show()
                Aguardar(Function() principal.btnExibirErro.Visible, 10)
                Assert.True(principal.btnExibirErro.Visible)
                GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(principal.btnExibirErro, {EventArgs.Empty})
                Assert.True(principal.tbLayDicaOffline.Visible)
                Assert.Contains("banco de dados", principal.lblErroConexao.Text)
            End Using
        Finally
            MireriaConfig.ServidorTipo = Enuns.TipoServidor.MySql
            MireriaConfig.ServidorEndereco = endereco
            MireriaConfig.ServidorPorta = ""
        End Try
    End Sub

End Class
