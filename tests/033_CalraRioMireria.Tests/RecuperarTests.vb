Imports System.IO
Imports Mireria.Configuracao
Imports Mireria.Configuracao.Enuns
Imports CalraRio.Mireria
Imports CalraRio.Mireria.Fiscal
Imports ModeloImpressora = Mireria.Configuracao.Fiscal.Modelos.Modelo

''' <summary>
''' A sale suspended in frmVendasCaixa (F9: the pre-sale saved in the database, mireria_test, and
''' its receipt printed on the cups-pdf queue through VendaRecuperarService) and recovered in a new
''' sale (F2: frmVendaRecuperar), its items back on the screen; suspended again, the first pre-sale
''' leaves the list (its number 0). With comanda search on, the list shows the pre-sale's comanda
''' number in place of its ID; a pre-sale without a client is listed and recovered too.
''' </summary>
Partial Public Class InicioTests

    <Theory, InlineData(False, False), InlineData(True, False), InlineData(False, True)>
    Public Sub VendaSuspensaImprimeAPreVendaEVoltaComOsItensNaVendaRecuperada(comanda As Boolean, semCliente As Boolean)
        PrepararVenda()
        LogarOperador()
        ' A non-fiscal printer: no fiscal coupon stays open for the suspended items.
        MireriaConfig.TEF_ModeloImpressora = ModeloImpressora.RESTAURANTE_DARUMA
        ECF.SetInstancia()
        MireriaConfig.PMTipoImpressao = TipoImpressao.Spooler
        MireriaConfig.PMPorta = "PDF"
        Dim cafe = SentarMercadoria(5D)
        Dim pao = SentarMercadoria(7.5D)
        Dim antes = PdfsNaFila()
        Dim fechada As Boolean
        Dim itens As List(Of String) = Nothing
        Dim total As String = Nothing
        Dim origem As Integer
        Try
            Dim suspensa = ComDialogos(Sub()
                                           Using venda As New frmVendasCaixa
                                               venda.Show()
                                               Application.DoEvents()
                                               DigitarCodigo(venda, "2*" & cafe.ID)
                                               DigitarCodigo(venda, CStr(pao.ID))
                                               Tecla(venda, Keys.F9)
                                               fechada = venda.IsDisposed
                                           End Using
                                       End Sub)
            Assert.Contains("Deseja suspender a venda?", suspensa.Single())
            Assert.True(fechada)
            Dim numero = CStr(MireriaConfig.VendaRecuperar_UltimoNumeroPreVenda)
            If comanda Then Consultar("UPDATE A_CAIXA_VENDA SET NumeroComanda = '987654' WHERE prevenda_numero = @valor", numero)
            If semCliente Then Consultar("UPDATE A_CAIXA_VENDA SET ClienteID = 0 WHERE prevenda_numero = @valor", numero)
            MireriaConfig.Vendas_PesquisarPorComanda = comanda

            Dim recuperada = ComDialogos(Sub()
                                             Using venda As New frmVendasCaixa
                                                 venda.Show()
                                                 Application.DoEvents()
                                                 Tecla(venda, Keys.F2)
                                                 itens = Linhas(venda)
                                                 total = venda.txtTotal.Text
                                                 origem = venda.PreVendaOrigemID
                                                 ' Suspended again: the pre-sale it came from leaves the list.
                                                 Tecla(venda, Keys.F9)
                                             End Using
                                         End Sub,
                                         Sub(janela)
                                             Dim recuperar = TryCast(janela, frmVendaRecuperar)
                                             If recuperar Is Nothing Then Return
                                             recuperar.txtFiltroNumeroCaixa.Text = ""
                                             recuperar.txtFiltroNumeroDocumento.Text = numero
                                             recuperar.btnBuscar.PerformClick()
                                             If recuperar.dtgPedidos.Rows.Count > 0 Then recuperar.dtgPedidos.Rows(0).Selected = True
                                             Tecla(recuperar, Keys.F3, True)
                                             If recuperar.DialogResult <> DialogResult.OK Then recuperar.btnCancelar.PerformClick()
                                         End Sub)
            Assert.Contains("Deseja suspender a venda?", recuperada.Single())
        Finally
            MireriaConfig.Vendas_PesquisarPorComanda = False
            MireriaConfig.TEF_ModeloImpressora = ModeloImpressora.BEMATECH
            ECF.SetInstancia()
        End Try
        Assert.Contains(cafe.Descricao, String.Join("|", itens))
        Assert.Contains(pao.Descricao, String.Join("|", itens))
        Assert.Equal((17.5D).ToString("N2"), total)
        Dim numeroOrigem = Function() CInt(Consultar("SELECT prevenda_numero FROM A_CAIXA_VENDA WHERE ID = @valor", origem).Rows(0)(0))
        Aguardar(Function() numeroOrigem() = 0, 5)
        Assert.Equal(0, numeroOrigem())
        ' One receipt per suspension.
        Assert.Equal(2, NovosPdfs(antes, 2))
    End Sub

End Class
