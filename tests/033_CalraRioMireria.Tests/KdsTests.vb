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

End Class
