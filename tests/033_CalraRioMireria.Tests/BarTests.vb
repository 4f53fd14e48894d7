Imports System.Reflection
Imports Mireria.Configuracao
Imports Mireria.Configuracao.Enuns
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util
Imports CalraRio.Mireria

''' <summary>
''' The tables (issue 19): F10 PAINEL MESAS reaches the table panel, and a table is opened on its tile,
''' takes items by code and quantity and is paid in cash through frmVendasCaixaFechamento.
''' </summary>
Partial Public Class InicioTests

    <Fact>
    Public Sub PainelMesasDoF10AbreATelaQueAConfiguracaoNomeia()
        MireriaConfig.BAR_TipoAberturaRestaurante = Global.Mireria.Configuracao.Modelos.Tipos.TipoAberturaRestaurante.PainelMesas
        Using principal As New frmPrincipal
            principal.Show()
            Application.DoEvents()
            Assert.Equal({GetType(frmBar)}, Telas(principal, Sub() Clicar(principal.BotaoSemFoco2)))
        End Using
    End Sub

    ''' <summary>Types the product's code, Enter, then the quantity and Enter, as the panel's user does.</summary>
    Private Shared Sub Lancar(frm As frmBar, codigo As Integer, quantidade As String)
        frm.txtPesquisarMercadoria.Text = CStr(codigo)
        GetType(Control).GetMethod("OnKeyPress", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm.txtPesquisarMercadoria, {New KeyPressEventArgs(ChrW(Keys.Enter))})
        frm.txtQuantidade.Text = quantidade
        Tecla(frm.txtQuantidade, Keys.Enter, True)
        Application.DoEvents()
    End Sub

    ''' <summary>A free table number of the panel's first page, and the table opened on its tile.</summary>
    Private Shared Function AbrirMesaLivre(frm As frmBar, ByRef tile As ControleMesa) As Integer
        Dim mesas As New Global.Mireria.DataManager.Controle.ControleMesa(StringConexaoFactory.GetStringConexao(MireriaConfig.BAR_TipoBanco, TipoLocal.Bar))
        Dim numero = Enumerable.Range(1, 77).First(Function(n) mesas.BuscarById(n) Is Nothing)
        tile = frm.pnlPrincipal.Controls.OfType(Of ControleMesa)().Single(Function(c) c.ID = numero)
        Return numero
    End Function

    Private Shared Sub LiberarMesa(numero As Integer)
        Dim conexao = StringConexaoFactory.GetStringConexao(MireriaConfig.BAR_TipoBanco, TipoLocal.Bar)
        Call New Global.Mireria.DataManager.Controle.ControleMesaAdiantamento(conexao).Deletar($"PedidoID = {numero}")
        Call New Global.Mireria.DataManager.Controle.ControleMesaItem(conexao).Deletar($"IDMesa = {numero}")
        Call New Global.Mireria.DataManager.Controle.ControleMesa(conexao).Deletar($"ID = {numero}")
    End Sub

    <Fact>
    Public Sub AdiantamentoNaMesaBaixaOSaldo()
        PrepararCaixa()
        Dim cafe = SentarMercadoria(10D)
        Dim tile As ControleMesa = Nothing
        Using frm As New frmBar
            frm.Show()
            Application.DoEvents()
            Dim numero = AbrirMesaLivre(frm, tile)
            Try
                Dim avisos = Janelas(Sub()
                                         Clicar(tile)
                                         Lancar(frm, cafe.ID, "1")
                                         Clicar(frm.btnAdiantamento)
                                     End Sub,
                                     Function(janela)
                                         Dim adiantamento = TryCast(janela, frmBarAdiantamento)
                                         If adiantamento Is Nothing Then Return False
                                         adiantamento.txtClienteNome.Text = "CLIENTE"
                                         adiantamento.txtValorAdiantamento.Text = "4"
                                         adiantamento.cbForma.Text = "ESPÉCIE"
                                         Chamar(adiantamento, "btnSalvar_Click", adiantamento.btnSalvar, EventArgs.Empty)
                                         adiantamento.Close()
                                         Return True
                                     End Function)
                Assert.Equal("10,00", frm.lbValorMesa.Text)
                Assert.Equal("4,00", frm.lbAdiantamento.Text)
                Assert.Equal("6,00", frm.lblValorRestante.Text)
            Finally
                LiberarMesa(numero)
            End Try
        End Using
    End Sub

End Class
