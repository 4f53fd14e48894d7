Imports System.Reflection
Imports Mireria.Configuracao
Imports Mireria.DataManager
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util
Imports CalraRio.Mireria
Imports CalraRio.Mireria.KDS

''' <summary>The kitchen display over the table items: an order found, made ready, delivered and gone from the pending list.</summary>
Partial Public Class InicioTests

    Private Shared Function PedidosDoPainel(painel As frmKDSPainel) As List(Of KDS.ViewModels.KDSPedidoViewModel)
        Return DirectCast(GetType(frmKDSPainel).GetField("_listaPedidos", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(painel), List(Of KDS.ViewModels.KDSPedidoViewModel))
    End Function

    <Fact>
    Public Sub KdsPedidoDaMesaProntoEntregueSaiDosPendentes()
        Dim versao = SQLCreator.VersaoBancoRestaurante
        SQLCreator.VersaoBancoRestaurante = 32
        MireriaConfig.KDS_PainelKDS = ""
        MireriaConfig.KDS_QuantidadeDePedidosPorPagina = 6
        MireriaConfig.KDS_AtualizacaoAutomaticaDoPainel = False
        MireriaConfig.KDS_HabilitarBipeParaNovosPedidos = False
        Try
            Dim itens As New ControleMesaItem(StringConexaoFactory.GetDefaultStringConnectionMesas)
            Dim mesa = 900000 + New Random().Next(90000)
            Dim guid = System.Guid.NewGuid().ToString("N")
            Dim id = itens.Inserir(New MesaItem With {.IDMesa = mesa, .Descricao = "X-SALADA KDS", .QuantidadeVendida = 2, .lancamento_guid = guid, .pedido_sequencia = 1})

            Using painel As New frmKDSPainel(Nothing)
                painel.Show()
                Application.DoEvents()
                ' Ctrl+F finds the table's order and selects it on its page.
                GetType(frmKDSPainel).GetMethod("OpenModalPesquisa", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(painel, {False, mesa.ToString})
                Dim pedido = PedidosDoPainel(painel).Single(Function(p) p.Mesa = mesa)
                Assert.Equal("2x X-SALADA KDS", $"{pedido.Itens.Single.Quantidade}x {pedido.Itens.Single.Descricao}")

                Tecla(painel, Keys.F2, True)
                Dim salvo = itens.BuscarById(id)
                Assert.Equal("Pronto", salvo.pedido_item_status)
                Assert.True(salvo.Pronto)
                Assert.NotEqual(DateTime.MinValue, salvo.datahora_pronto)
                Assert.Contains(pedido, PedidosDoPainel(painel))

                Tecla(painel, Keys.F3, True)
                Assert.Equal("Entregue", itens.BuscarById(id).pedido_item_status)
                Assert.DoesNotContain(PedidosDoPainel(painel), Function(p) p.Mesa = mesa)

                Tecla(painel, Keys.E Or Keys.Alt, True)
                Assert.Contains(PedidosDoPainel(painel), Function(p) p.Mesa = mesa)
            End Using
        Finally
            SQLCreator.VersaoBancoRestaurante = versao
        End Try
    End Sub

    ''' <summary>
    ''' F10 with the kitchen panel set (frmCozinha): the table chosen in its filter lists that table's
    ''' items alone, without an error.
    ''' </summary>
    <Fact>
    Public Sub CozinhaDoF10FiltradaPorMesaListaSoOsItensDela()
        Dim setor As RestauranteSetor = Nothing
        Dim mesa As Mesa = Nothing
        Dim mercadoria = MesaComProdutoNoSetor(setor, mesa)
        Dim itens As New ControleMesaItem(StringConexaoFactory.GetDefaultStringConnectionMesas)
        Dim outra = 900000 + New Random().Next(90000)
        For Each numero In {mesa.ID, outra}
            itens.Inserir(New MesaItem With {.IDMesa = numero, .CodigoMercadoria = mercadoria.ID, .Descricao = mercadoria.Descricao, .QuantidadeVendida = 1, .PrecoVendido = 12, .GUIDItem = Guid.NewGuid().ToString()})
        Next
        MireriaConfig.BAR_TipoAberturaRestaurante = Global.Mireria.Configuracao.Modelos.Tipos.TipoAberturaRestaurante.PainelCozinha
        Dim mensagens As List(Of String), listadas As List(Of Integer) = Nothing
        Try
            Using principal As New frmPrincipal
                principal.Show()
                Application.DoEvents()
                mensagens = ComDialogos(Sub() Clicar(principal.BotaoSemFoco2),
                                        Sub(janela)
                                            Dim cozinha = TryCast(janela, frmCozinha)
                                            If cozinha Is Nothing Then Return
                                            cozinha.cbFiltroMesa.SelectedItem = mesa.ID
                                            listadas = cozinha.MesaItemDataGridView.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CInt(r.Cells(1).Value)).ToList()
                                            cozinha.Close()
                                        End Sub)
            End Using
        Finally
            MireriaConfig.BAR_TipoAberturaRestaurante = Global.Mireria.Configuracao.Modelos.Tipos.TipoAberturaRestaurante.PainelMesas
            itens.Deletar($"IDMesa = {outra}")
            LimparMesaComProdutoNoSetor(mercadoria, setor, mesa, PdfsNaFila())
        End Try
        Assert.Empty(mensagens)
        Assert.Equal({mesa.ID}, listadas)
    End Sub

    <Fact>
    Public Sub KdsConfigurarAbreNoPadraoESalvaOSetorEscolhido()
        ' The panel's setting as shipped (every sector shown).
        Dim configuracao = CType(GetType(MireriaConfig).Assembly.GetType("Mireria.Configuracao.My.MySettings").GetProperty("Default").GetValue(Nothing), Configuration.ApplicationSettingsBase)
        MireriaConfig.KDS_PainelKDS = CStr(configuracao.Properties("KDS_PainelKDS").DefaultValue)
        MireriaConfig.KDS_AtualizacaoAutomaticaDoPainel = False
        MireriaConfig.KDS_HabilitarBipeParaNovosPedidos = False
        MireriaConfig.Modulos_HabilitarBar = True
        MireriaConfig.BAR_TipoAberturaRestaurante = Global.Mireria.Configuracao.Modelos.Tipos.TipoAberturaRestaurante.PainelKDS
        Dim setores = ControleFactory(Of RestauranteSetor).GetLocal
        Dim painel = "KDS " & Guid.NewGuid().ToString("N").Substring(0, 6)
        Dim id = setores.Inserir(New RestauranteSetor With {.DescricaoSetor = "COZINHA", .kds_painel = painel})
        Dim marcado As Boolean?, configurado = False
        Try
            Using principal As New frmPrincipal
                principal.Show()
                Application.DoEvents()
                Dim mensagens = Janelas(
                    Sub() Tecla(principal, Keys.F10),
                    Function(janela)
                        If TypeOf janela Is frmKDSConfig Then
                            Dim linha = CType(janela, frmKDSConfig).dgvPainelKDS.Rows.Cast(Of DataGridViewRow)().FirstOrDefault(Function(r) CStr(r.Cells("Setor").Value) = painel)
                            marcado = linha IsNot Nothing AndAlso CBool(linha.Cells("Selecionado").Value)
                            CType(janela, frmKDSConfig).btnSalvar.PerformClick()
                            Return True
                        End If
                        If TypeOf janela IsNot frmKDSPainel Then Return False
                        ' Alt+S: Configurar, from the panel's own loop; the panel is closed once the configuration is saved.
                        If Not configurado Then
                            configurado = True
                            janela.BeginInvoke(Sub()
                                                   Tecla(janela, Keys.S Or Keys.Alt, True)
                                                   janela.Close()
                                               End Sub)
                        End If
                        Return True
                    End Function)
                Assert.Empty(mensagens)
            End Using
            Assert.True(marcado)
            Assert.Contains(painel, MireriaConfig.KDS_PainelKDS)
        Finally
            setores.Deletar($"ID = {id}")
            MireriaConfig.KDS_PainelKDS = "[]"
            MireriaConfig.Modulos_HabilitarBar = False
            MireriaConfig.BAR_TipoAberturaRestaurante = Global.Mireria.Configuracao.Modelos.Tipos.TipoAberturaRestaurante.PainelMesas
        End Try
    End Sub

End Class
