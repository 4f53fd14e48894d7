Imports Mireria.Configuracao
Imports Mireria.Configuracao.Enuns
Imports Mireria.DataManager.Util
Imports CalraRio.Mireria

''' <summary>
''' The scale's weight: F12 reads the scale of the settings (Balanca_Porta at the speed of
''' the Balanca_BaudRate code), here stubs/Balanca's stand-in with the weight each test places on it,
''' on the table panel (frmBar) and in the counter sale (frmVendasCaixa, F1 on the main window).
''' </summary>
Partial Public Class InicioTests

    ''' <summary>The scale at the settings' port (at 9600, code 2), with gramas on it.</summary>
    Private Shared Function Balanca(gramas As Integer) As Global.Balanca.BalancaStandIn
        MireriaConfig.Balanca_Porta = "COM57"
        MireriaConfig.Balanca_BaudRate = BaudRate.b9600
        Return New Global.Balanca.BalancaStandIn("COM57") With {.Gramas = gramas}
    End Function

    <Fact>
    Public Sub F12NoPainelPoeOPesoNaQuantidadeDoItemDaMesa()
        LogarOperador()
        Dim queijo = SentarMercadoria(39.9D)
        Dim tile As ControleMesa = Nothing
        Using balancaComPeso = Balanca(1250), frm As New frmBar
            frm.Show()
            Application.DoEvents()
            Dim numero = AbrirMesaLivre(frm, tile)
            Try
                Dim avisos = Janelas(Sub()
                                         Clicar(tile)
                                         frm.txtPesquisarMercadoria.Text = CStr(queijo.ID)
                                         Confirmar(frm.txtPesquisarMercadoria)
                                         Tecla(frm, Keys.F12)
                                         Assert.Equal(1.25D, CDec(frm.txtQuantidade.Text))
                                         Tecla(frm.txtQuantidade, Keys.Enter, True)
                                     End Sub)
                Assert.Empty(avisos)
                Dim mesa = New Global.Mireria.DataManager.Controle.ControleMesa(StringConexaoFactory.GetStringConexao(MireriaConfig.BAR_TipoBanco, TipoLocal.Bar)).BuscarById(numero)
                Assert.Equal(1.25, Assert.Single(mesa.Itens).QuantidadeVendida)
                Assert.Equal("49,88", frm.lbValorMesa.Text)
            Finally
                LiberarMesa(numero)
            End Try
        End Using
    End Sub

    ''' <summary>Alt+T on the panel: F12 in the tare dialog reads the plate on the scale (in grams), and F3 keeps it as the panel's tare.</summary>
    <Fact>
    Public Sub TaraDoPainelLidaNaBalancaComF12()
        LogarOperador()
        Using balancaComPrato = Balanca(250), frm As New frmBar
            frm.Show()
            Application.DoEvents()
            Dim avisos = Janelas(Sub() Tecla(frm, Keys.Alt Or Keys.T),
                                 Function(janela)
                                     If TypeOf janela IsNot frmBarDescontoTara Then Return False
                                     Tecla(janela, Keys.F12, True)
                                     Tecla(janela, Keys.F3, True)
                                     Return True
                                 End Function)
            Assert.Empty(avisos)
            Assert.Equal("250,00", frm.txtTara.Text)
        End Using
    End Sub

    <Fact>
    Public Sub VendaDoPrincipalComOPesoDoF12SalvaOItemPesado()
        PrepararVenda()
        PrepararCaixa()
        Dim queijo = SentarMercadoria(39.9D)
        Try
            Dim mensagens As List(Of String) = Nothing
            Using Balanca(1250)
                VenderPeloPrincipal(queijo, mensagens, vender:=Sub(caixa)
                                                                   Tecla(caixa, Keys.F12)
                                                                   DigitarCodigo(caixa, CStr(queijo.ID))
                                                               End Sub)
            End Using
            Assert.Empty(mensagens)
            Dim venda = VendaDoProduto(queijo)
            Assert.Equal(1.25, CDbl(Consultar("SELECT Quantidade FROM A_CAIXA_VENDA_ITEM WHERE PedidoID = @valor", venda("ID")).Rows(0)(0)))
            Assert.Equal(49.88D, CDec(venda("ValorTotal")))
        Finally
            FecharCupomAberto()
        End Try
    End Sub

    <Fact>
    Public Sub BalancaVaziaAvisaPesoZerado()
        PrepararVenda()
        LogarOperador()
        Using Balanca(0)
            Dim mensagens = ComDialogos(Sub()
                                            Using venda As New frmVendasCaixa
                                                venda.Show()
                                                Application.DoEvents()
                                                Tecla(venda, Keys.F12)
                                                Assert.Equal("1", venda.txtQuantidade.Text)
                                            End Using
                                        End Sub)
            Assert.Contains("Peso está zerado", Assert.Single(mensagens))
        End Using
    End Sub

End Class
