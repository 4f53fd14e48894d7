Imports Mireria.Configuracao
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util
Imports CalraRio.Mireria
Imports CalraRio.Mireria.Util

''' <summary>
''' Screens of the tables and sales areas on the seeded database: the dialogs open with the data
''' they read, and the supervisor's password dialog approves only a supervisor's right password.
''' </summary>
Partial Public Class InicioTests

    ''' <summary>Runs acao while a timer closes every window the toolkit raises (message boxes, error dialogs); answers their captions.</summary>
    Private Shared Function Avisos(acao As Action) As List(Of String)
        Dim captions As New List(Of String)
        Using relogio As New Timer With {.Interval = 100}
            AddHandler relogio.Tick, Sub()
                                         For Each janela In Application.OpenForms.Cast(Of Form)().ToList()
                                             If janela.GetType().Assembly Is GetType(Form).Assembly Then
                                                 captions.Add(janela.Text)
                                                 janela.Close()
                                             End If
                                         Next
                                     End Sub
            relogio.Start()
            acao()
            Application.DoEvents()
        End Using
        Return captions
    End Function

    Private Shared Function SentarVendedor(senha As String, supervisor As Boolean, Optional codigoFuncao As Integer = 0) As Vendedor
        Dim vendedor As New Vendedor With {.Nome = "V" & Guid.NewGuid().ToString("N").Substring(0, 12), .Senha = senha, .Supervisor = supervisor, .CodigoFuncao = codigoFuncao}
        vendedor.ID = New ControleVendedor(StringConexaoFactory.GetDefaultStringConnectionLocal).Inserir(vendedor)
        Return vendedor
    End Function

    <Fact>
    Public Sub AtendenteOfereceOsUsuariosDoBanco()
        Dim vendedor = SentarVendedor("a", False)
        Assert.Empty(Avisos(Sub()
                                Using frm As New frmAtendente
                                    frm.Show()
                                    Application.DoEvents()
                                    Assert.Contains(vendedor.Nome, frm.txtAtendentes.AutoCompleteCustomSource.Cast(Of String)())
                                End Using
                            End Sub))
    End Sub

    <Fact>
    Public Sub ComandaDoItemMostraAMercadoria()
        Dim configuracoes As New ControleMesaConfig(StringConexaoFactory.GetDefaultStringConnectionMesas)
        Dim idConfig = configuracoes.Inserir(New MesaConfig)
        Dim mercadorias As New ControleMercadoria(StringConexaoFactory.GetDefaultStringConnectionLocal)
        Dim mercadoria As New Mercadoria With {.Descricao = "M" & Guid.NewGuid().ToString("N").Substring(0, 12)}
        mercadoria.ID = mercadorias.Inserir(mercadoria)
        Try
            Assert.Empty(Avisos(Sub()
                                    Using frm As New frmSelecionarComandaItem("5", CStr(mercadoria.ID), 2, New List(Of Mesa))
                                        frm.Show()
                                        Application.DoEvents()
                                        Assert.Equal(mercadoria.Descricao, frm.lbDescrItem.Text)
                                    End Using
                                End Sub))
        Finally
            mercadorias.Deletar($"ID = {mercadoria.ID}")
            configuracoes.Deletar($"ID = {idConfig}")
        End Try
    End Sub

    ''' <summary>Tab 12 is table 3's (its NumeroComanda): refused for table 5.</summary>
    <Fact>
    Public Sub ComandaDeOutraMesaERecusada()
        Dim configuracoes As New ControleMesaConfig(StringConexaoFactory.GetDefaultStringConnectionMesas)
        Dim idConfig = configuracoes.Inserir(New MesaConfig)
        MireriaConfig.BAR_UsarSomenteComanda = False
        Dim ocupada As New Mesa With {.ID = 3, .NumeroComanda = "12", .Itens = New List(Of MesaItem) From {New MesaItem With {.IDMesa = 3}}}
        Try
            Using frm As New frmSelecionarComandaItem("5", "1", 1, New List(Of Mesa) From {ocupada})
                frm.txtComandaItem.Text = "12"
                Assert.Equal({"Aviso"}, Avisos(Sub() Chamar(frm, "btnSalvar_Click", frm, EventArgs.Empty)))
                Assert.Equal(DialogResult.None, frm.DialogResult)
            End Using
        Finally
            configuracoes.Deletar($"ID = {idConfig}")
        End Try
    End Sub

    <Fact>
    Public Sub EntregaOfereceOsEntregadoresEJaEscolheOPedido()
        Dim entregador = SentarVendedor("e", False, 2)
        Assert.Empty(Avisos(Sub()
                                Using frm As New frmBarDeliveryConfirmar(entregador.ID)
                                    frm.Show()
                                    Application.DoEvents()
                                    Assert.Equal(entregador.ID, CInt(frm.cbAtendente.SelectedValue))
                                End Using
                            End Sub))
    End Sub

    <Fact>
    Public Sub SenhaDoSupervisorSoAceitaOSupervisorComASenhaCerta()
        Dim supervisor = SentarVendedor("s1", True)
        Dim outro = SentarVendedor("n1", False)
        Sessao.VendedorLogado = outro
        Using frm As New frmSenhaSupervisor(frmSenhaSupervisor.TipoVendedor.SUPERVISORES, False, "Selecione", False)
            frm.Show()
            Application.DoEvents()
            Assert.Contains(supervisor.Nome, frm.cbLogin.Items.Cast(Of String)())
            Assert.DoesNotContain(outro.Nome, frm.cbLogin.Items.Cast(Of String)())

            Dim tentar = Function(nome As String, senha As String)
                             frm.cbLogin.Text = nome
                             frm.txtSenha.Text = senha
                             frm.btnOK.PerformClick()
                             Return frm.DialogResult
                         End Function
            Assert.NotEqual(DialogResult.OK, tentar(supervisor.Nome, "errada"))
            Assert.NotEqual(DialogResult.OK, tentar(outro.Nome, "n1"))
            Assert.Null(frm.Supervisor)

            Assert.Equal(DialogResult.OK, tentar(supervisor.Nome, "s1"))
            Assert.Equal(supervisor.ID, frm.CodigoVendedor)
        End Using
        Assert.Same(outro, Sessao.VendedorLogado)
    End Sub

    <Fact>
    Public Sub StatusFechamentoSoCancelaAOperacaoSemConexao()
        Dim canceladas As New List(Of Integer)
        Dim ouvinte As frmStatusFechamento.CancelarOperacaoEventHandler = Sub(id) canceladas.Add(id)
        Dim semConexao As New TEF.Util.Operacao With {.ID = 971, .Status = "Sem Conexao"}
        Dim emExecucao As New TEF.Util.Operacao With {.ID = 972, .Status = "Em Execucao"}
        AddHandler frmStatusFechamento.CancelarOperacao, ouvinte
        TEF.Util.FechamentoMesasSolicitados.Add(semConexao)
        TEF.Util.FechamentoMesasSolicitados.Add(emExecucao)
        Try
            Using frm As New frmStatusFechamento()
                Dim cancelar = Function(id As Integer) Avisos(Sub()
                                                                   frm.dgListaFechamentos.Rows.Cast(Of DataGridViewRow)().First(Function(r) CInt(r.Cells(0).Value) = id).Selected = True
                                                                   frm.btnCancelar.PerformClick()
                                                               End Sub)
                frm.Show()
                Application.DoEvents()
                Assert.Empty(cancelar(971))
                Assert.Equal({"Aviso"}, cancelar(972))
                Assert.Equal({971}, canceladas)
            End Using
        Finally
            RemoveHandler frmStatusFechamento.CancelarOperacao, ouvinte
            TEF.Util.FechamentoMesasSolicitados.Remove(semConexao)
            TEF.Util.FechamentoMesasSolicitados.Remove(emExecucao)
        End Try
    End Sub

End Class
