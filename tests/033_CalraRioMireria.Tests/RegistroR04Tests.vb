Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util
Imports CalraRio.Mireria.Util

''' <summary>The PAF-ECF record R04 that PAFCore takes from a saved fiscal coupon (on InicioTests' MariaDB settings).</summary>
Partial Public Class InicioTests

    ''' <summary>
    ''' A coupon whose item was sold above its gross price and that has no coupon discount: the R04
    ''' flags its surcharge as a value and leaves the discount's flag blank.
    ''' </summary>
    <Fact>
    Public Sub RegistroR04MarcaOAcrescimoDosItensSemDescontoNoCupom()
        LogarOperador()
        Dim cliente As New Cliente With {.NomeFantasia = "CLIENTE R04", .RazaoSocial = "CLIENTE R04", .CNPJ = ""}
        cliente.ID = ControleFactory(Of Cliente).GetLocal.Inserir(cliente)
        Dim coo = New Random().Next(100000, 999999).ToString()
        Dim pedidos = ControleFactory(Of Pedido).GetLocal
        Dim venda As New Pedido With {.DataVenda = Date.Today, .HoraVenda = Date.Now, .ClienteID = cliente.ID, .ValorSubTotal = 12D, .ValorTotal = 12D,
                                      .NumeroCCF = "4242", .NumeroCupomFiscal = coo, .LojaOrigem = Sessao.VendedorLogado.Loja}
        venda.ID = pedidos.Inserir(venda)
        Try
            ControleFactory(Of PedidoItem).GetLocal.Inserir(New PedidoItem With {.PedidoID = venda.ID, .MercadoriaID = SentarMercadoria(10D).ID, .DescricaoItem = "CAFE", .Quantidade = 1D, .Preco = 12D, .PrecoBruto = 10D})
            PAFCore.GetInstancia.CapturarDadosR04(venda.ID, coo)

            Dim r04 = Consultar("SELECT * FROM PAFECF_R04 WHERE COO = @valor", coo).Rows.Cast(Of DataRow)().Single()
            Assert.Equal("00000000000200", r04("AcrescimoSubTotal"))
            Assert.Equal("V", r04("IndicadorTipoAcrescimo"))
            Assert.Equal(" ", r04("IndicadorTipoDesconto"))
        Finally
            ControleFactory(Of PedidoItem).GetLocal.Deletar($"PedidoID = {venda.ID}")
            pedidos.Deletar($"ID = {venda.ID}")
        End Try
    End Sub

End Class
