Imports System.Reflection
Imports Mireria.Configuracao
Imports Mireria.Configuracao.Enuns
Imports Mireria.DataManager.Modelo
Imports CalraRio.Mireria

''' <summary>
''' The cash register's closing (frmCaixaFuncoes, as F11's "Funções de Caixa" opens it) after sales
''' closed through frmVendasCaixaFechamento, and the exchange of an earlier sale's item (frmTroca);
''' the reports go to the cups "PDF" queue.
''' </summary>
Partial Public Class InicioTests

    <Fact>
    Public Sub FechamentoDeCaixaComparaODinheiroContadoComAsVendasSalvaEImprime()
        PrepararCaixa()
        Dim operador = LogarOperador()
        MireriaConfig.PMTipoImpressao = TipoImpressao.Spooler
        MireriaConfig.PMPorta = "PDF"
        ' Two sales of 17.50 paid with 20.00 in cash: 35.00 stays in the drawer.
        For i = 1 To 2
            Dim pedido = PedidoDeDoisItens()
            FecharEmDinheiro(pedido)
            Assert.NotNull(VendaSalva(pedido))
        Next
        Dim antes = PdfsNaFila()
        Dim totais As Object = Nothing
        Dim resultado As DialogResult

        Dim abertas = Janelas(Sub()
                                  Dim frm As New frmCaixaFuncoes(frmCaixaFuncoes.CaixaFuncoesTipo.Fechamento, 0)
                                  frm.Show()
                                  Application.DoEvents()
                                  Assert.Equal(operador.Nome, frm.lbUsuarioNome.Text)
                                  Dim especie = frm.dgDigitacao.Rows.Cast(Of DataGridViewRow)().Single(Function(r) CStr(r.Cells("pagamento").Value) = "ESPÉCIE")
                                  especie.Cells("valor").Value = "30,00"
                                  frm.btnSalvar.PerformClick()
                                  totais = GetType(frmCaixaFuncoes).GetField("mTotalizador", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(frm)
                                  Aguardar(Function() frm.IsDisposed OrElse Not frm.Visible, 30)
                                  resultado = frm.DialogResult
                              End Sub)

        Assert.Empty(abertas)
        Assert.Equal(DialogResult.OK, resultado)
        Assert.Equal(2, totais.vendas_faturamento_total.total_quantidade_vendas)
        Dim sistema = DirectCast(totais.vendas_forma_pagamento, IEnumerable).Cast(Of Object)().Single(Function(f) f.nome = "ESPÉCIE")
        Assert.Equal(35D, CDec(sistema.valor))
        Dim caixa = Consultar("SELECT * FROM A_CAIXA_REGISTRO WHERE Operador = @valor", operador.ID).Rows.Cast(Of DataRow)().Single()
        Assert.True(CBool(caixa("Fechado")))
        Assert.Equal("1", CStr(caixa("Turno")))
        Dim contado = Consultar("SELECT * FROM A_CAIXA_REGISTRO_DIGITACAO WHERE Registro = @valor", caixa("ID")).Rows.Cast(Of DataRow)().Single(Function(r) CStr(r("Pagamento")) = "ESPÉCIE")
        Assert.Equal(30D, CDec(contado("ValorInformado")))
        Assert.NotEqual(0, NovosPdfs(antes))
    End Sub

    <Fact>
    Public Sub TrocaDeUmItemDeVendaAnteriorGeraValeDoSeuValor()
        PrepararCaixa()
        Dim operador = LogarOperador()
        MireriaConfig.PMTipoImpressao = TipoImpressao.Spooler
        MireriaConfig.PMPorta = "PDF"
        Dim pedido = PedidoDeDoisItens()
        FecharEmDinheiro(pedido)
        Dim venda = VendaSalva(pedido)
        Dim antes = PdfsNaFila()
        Dim resultado As DialogResult

        Dim abertas = Janelas(Sub()
                                  Using troca As New frmTroca
                                      troca.Show()
                                      Application.DoEvents()
                                      troca.cbTipoPesquisa.SelectedItem = "PEDIDO"
                                      troca.txtFiltro.Text = CStr(venda("ID"))
                                      Tecla(troca.txtFiltro, Keys.Enter, True)
                                      Assert.Equal(2, troca.dgvMercadorias.Rows.Count)
                                      ' One of the two coffees (2 x 5.00) comes back.
                                      Dim cafe = troca.dgvMercadorias.Rows.Cast(Of DataGridViewRow)().Single(Function(r) CStr(r.Cells("Mercadoria").Value) = "CAFE")
                                      cafe.Cells("QtdDevolver").Value = "1"
                                      Chamar(troca, "dgvMercadorias_CellEndEdit", troca.dgvMercadorias, New DataGridViewCellEventArgs(cafe.Cells("QtdDevolver").ColumnIndex, cafe.Index))
                                      Assert.Equal("5,00", troca.lbSaldo.Text)
                                      Assert.False(troca.btnPagarDiferenca.Enabled)
                                      troca.btnSalvaCredito.PerformClick()
                                      resultado = troca.DialogResult
                                  End Using
                              End Sub)

        Assert.Empty(abertas)
        Assert.Equal(DialogResult.OK, resultado)
        Dim credito = Consultar("SELECT * FROM A_CAIXA_CREDITO_CLIENTE WHERE Pedido = @valor", venda("ID")).Rows.Cast(Of DataRow)().Single()
        Assert.Equal(5D, CDec(credito("Valor")))
        Assert.Equal("TROCA", CStr(credito("Origem")))
        Dim devolvido = Consultar("SELECT * FROM A_CAIXA_VENDA_ITEM WHERE PedidoID = @valor", venda("ID")).Rows.Cast(Of DataRow)().Single(Function(r) CStr(r("DescricaoItem")) = "CAFE")
        Assert.Equal(1D, CDec(devolvido("QuantidadeDevolvida")))
        Assert.NotEqual(0, NovosPdfs(antes))
    End Sub

End Class
