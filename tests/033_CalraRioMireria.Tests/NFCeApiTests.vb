Imports System.Reflection
Imports Mireria.Configuracao
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util
Imports CalraRio.Mireria
Imports CalraRio.Mireria.Util
Imports CalraRio.Mireria.ViewModels.NFE

''' <summary>
''' The NFC-e manager (frmNFCeApi) as the main window opens it (F9, the pending notes' button) on
''' the notes of sales made at the counter (VenderPeloPrincipal), against the SEFAZ stand-in:
''' listing, sending a contingency note, cancelling, voiding a number.
''' </summary>
Partial Public Class InicioTests

    ''' <summary>PrepararNFCe's till, its user of the store the sales record (as the login seats them).</summary>
    Private Function PrepararGerenciadorNFCe() As Sefaz.SefazServer
        Dim sefaz = PrepararNFCe()
        Sessao.VendedorLogado.Loja = Sessao.EmpresaLogada.Nome
        Return sefaz
    End Function

    ''' <summary>
    ''' Shows the main window, opens the manager with abrir, gives usar every window of the program
    ''' that opens (the manager first) and closes the manager after it; answers the message boxes' texts.
    ''' </summary>
    Private Shared Function NoGerenciadorNFCe(abrir As Action(Of frmPrincipal), usar As Action(Of Form)) As List(Of String)
        Dim erro As Exception = Nothing
        Dim mensagens As List(Of String)
        Using principal As New frmPrincipal
            mensagens = ComDialogos(Sub()
                                        principal.Show()
                                        Application.DoEvents()
                                        abrir(principal)
                                    End Sub,
                                    Sub(janela)
                                        If TypeOf janela Is frmPrincipal Then Return
                                        Try
                                            usar(janela)
                                        Catch ex As Exception
                                            If erro Is Nothing Then erro = ex
                                        Finally
                                            If TypeOf janela Is frmNFCeApi Then janela.Close()
                                        End Try
                                    End Sub)
        End Using
        If erro IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(erro).Throw()
        Return mensagens
    End Function

    Private Shared Function NotasListadas(frm As frmNFCeApi) As List(Of LinhaListaNotas)
        Return frm.dgNotas.Rows.Cast(Of DataGridViewRow)().Select(Function(r) DirectCast(r.DataBoundItem, LinhaListaNotas)).ToList()
    End Function

    <Fact>
    Public Sub F9ListaAsNFCeDoDiaDasVendasDoBalcao()
        Dim sefaz = PrepararGerenciadorNFCe()
        Dim mensagens As List(Of String) = Nothing
        Dim notas As List(Of LinhaListaNotas) = Nothing
        Dim quantidade As String = Nothing
        Try
            Dim venda = VenderPeloPrincipal(SentarMercadoria(10D), mensagens)
            mensagens = NoGerenciadorNFCe(Sub(principal) Tecla(principal, Keys.F9),
                                          Sub(janela)
                                              If TypeOf janela IsNot frmNFCeApi Then Return
                                              notas = NotasListadas(DirectCast(janela, frmNFCeApi))
                                              quantidade = DirectCast(janela, frmNFCeApi).lblQuantidade.Text
                                          End Sub)

            Assert.Empty(mensagens)
            Dim nota = Assert.Single(notas)
            Assert.Equal(CStr(venda.ID), nota.Pedido)
            Assert.Equal(CStr(venda.NFCe_NRO), nota.Numero_NFCe)
            Assert.Equal(StatusNFCe.Autorizado, nota.Situacao)
            Assert.Equal("1", quantidade)
        Finally
            EncerrarNFCe(sefaz)
        End Try
    End Sub

    <Fact>
    Public Sub NotaEmitidaEmContingenciaEnviadaPelosPendentesSaiAutorizadaComAMesmaChave()
        Dim sefaz = PrepararGerenciadorNFCe()
        MireriaConfig.NFCe_TipoEmissao = 9
        MireriaConfig.NFCe_MotivoContigencia = "SEFAZ sem resposta no teste"
        MireriaConfig.NFCe_DataHoraContigencia = ""
        MireriaConfig.NFCe_ContingenciaQuantidadeViasImpressao = 1
        Dim mensagens As List(Of String) = Nothing
        Dim venda As Pedido = Nothing
        Dim botao As New List(Of Boolean)
        Try
            Dim pendentes As New List(Of StatusNFCe)
            ' The main window open since before the sale (F1, on the window the sale helper opens)
            ' shows the pending notes' button once the note is left pending; the button opens the manager.
            mensagens = NoGerenciadorNFCe(Sub(principal)
                                              botao.Add(principal.btnNFCePendente.Visible)
                                              venda = VenderPeloPrincipal(SentarMercadoria(10D), mensagens)
                                              botao.Add(Aguardar(Function() principal.btnNFCePendente.Visible, 5))
                                              Clicar(principal.btnNFCePendente)
                                          End Sub,
                                          Sub(janela)
                                              If TypeOf janela IsNot frmNFCeApi Then Return
                                              Dim frm = DirectCast(janela, frmNFCeApi)
                                              pendentes.AddRange(NotasListadas(frm).Select(Function(n) n.Situacao))
                                              NotasListadas(frm).Single().Selecionado = True
                                              frm.btnEnviar.PerformClick()
                                          End Sub)

            Assert.Equal({False, True}, botao.ToArray())
            Assert.Equal("999", venda.NFCe_cStat)
            Assert.Empty(mensagens)
            Assert.Equal({StatusNFCe.Pendente_de_envio}, pendentes.ToArray())
            Dim enviada = ControleFactory(Of Pedido).GetLocal().BuscarById(venda.ID)
            Assert.Equal("100", enviada.NFCe_cStat)
            Assert.Equal(venda.NFCe_Chave, enviada.NFCe_Chave)
            Assert.False(String.IsNullOrEmpty(enviada.NFCe_Protocolo))
            Assert.Empty(Utils.NFCeUtils.GetNotasPendentes())
            ' With SEFAZ answering the till has left contingency: the next sale goes out in normal emission.
            Dim seguinte = VenderPeloPrincipal(SentarMercadoria(10D), mensagens)
            Assert.Equal("100", seguinte.NFCe_cStat)
            Assert.Equal(1, seguinte.NFCe_TipoEmissao)
        Finally
            MireriaConfig.NFCe_TipoEmissao = 1
            EncerrarNFCe(sefaz)
        End Try
    End Sub

    <Fact>
    Public Sub AtualizarCadastrosDoF9NoMariaDBMantemMercadoriasEClientes()
        Dim sefaz = PrepararGerenciadorNFCe()
        Dim mercadoria = SentarMercadoria(10D)
        Dim contar = Function() (ControleFactory(Of Mercadoria).GetLocal().BuscarTodos().Count, ControleFactory(Of Cliente).GetLocal().BuscarTodos().Count)
        Dim antes = contar()
        Try
            Dim mensagens = NoGerenciadorNFCe(Sub(principal) Tecla(principal, Keys.F9),
                                              Sub(janela)
                                                  If TypeOf janela IsNot frmNFCeApi Then Return
                                                  DirectCast(janela, frmNFCeApi).btnAtualizarCadastros.PerformClick()
                                                  Assert.True(Aguardar(Function() Not frmPrincipal.atualizarCadastrosThread.IsAlive, 120))
                                              End Sub)

            Assert.Contains(mensagens, Function(m) m.Contains("Atualização dos cadastros concluída."))
            Assert.Equal(antes, contar())
            Assert.NotNull(ControleFactory(Of Mercadoria).GetLocal().BuscarById(mercadoria.ID))
        Finally
            EncerrarNFCe(sefaz)
        End Try
    End Sub

    <Fact>
    Public Sub CancelarPelasAcoesDaNotaCancelaNaSefazEAVenda()
        Dim sefaz = PrepararGerenciadorNFCe()
        Dim mensagens As List(Of String) = Nothing
        Try
            Dim venda = VenderPeloPrincipal(SentarMercadoria(10D), mensagens)
            mensagens = NoGerenciadorNFCe(Sub(principal) Tecla(principal, Keys.F9),
                                          Sub(janela)
                                              If TypeOf janela IsNot frmNFCeApi Then Return
                                              Dim frm = DirectCast(janela, frmNFCeApi)
                                              ClicarCelula(frm.dgNotas, frm.dgNotas.Columns.Cast(Of DataGridViewColumn)().Single(Function(c) c.DataPropertyName = "Acoes").Index, 0)
                                              frm.CancelarToolStripMenuItem.PerformClick()
                                              frm.cmsDetalhesItens.Close()
                                          End Sub)

            Assert.Contains(mensagens, Function(m) m.Contains("Cancelamento realizado com sucesso"))
            Dim cancelada = ControleFactory(Of Pedido).GetLocal().BuscarById(venda.ID)
            Assert.True(cancelada.cancelado)
            Assert.Equal("135", cancelada.NFCe_cStat)
        Finally
            EncerrarNFCe(sefaz)
        End Try
    End Sub

    <Fact>
    Public Sub InutilizarAvulsoRegistraONumeroESemJustificativaRecusa()
        Dim sefaz = PrepararGerenciadorNFCe()
        Dim numero = 500000 + New Random().Next(400000)
        Dim vezes = 0
        ' The voided numbers are kept on databases of version 13 on.
        Dim versaoRetaguarda = MireriaConfig.VersaoBancoRetaguarda
        MireriaConfig.VersaoBancoRetaguarda = 90
        Try
            Dim mensagens = NoGerenciadorNFCe(Sub(principal) Tecla(principal, Keys.F9),
                                              Sub(janela)
                                                  If TypeOf janela Is frmNFCeApi Then
                                                      DirectCast(janela, frmNFCeApi).btnInutilizar.PerformClick()
                                                      DirectCast(janela, frmNFCeApi).btnInutilizar.PerformClick()
                                                  ElseIf TypeOf janela Is frmApiNFCeInutilizar Then
                                                      vezes += 1
                                                      Caixa(Of TextBox)(janela, "txtNumeroI").Text = CStr(numero + vezes - 1)
                                                      Caixa(Of TextBox)(janela, "txtNumeroF").Text = CStr(numero + vezes - 1)
                                                      ' The second time, no reason.
                                                      If vezes = 2 Then Caixa(Of RichTextBox)(janela, "rtbJustificativa").Text = ""
                                                      Caixa(Of Button)(janela, "btnConfirmar").PerformClick()
                                                  End If
                                              End Sub)

            Assert.Equal(2, vezes)
            Assert.Contains(mensagens, Function(m) m.Contains("Inutilização realizada com sucesso"))
            Assert.Contains(mensagens, Function(m) m.Contains("Informe a justificativa da inutilização."))
            Dim inutilizadas = New ControleNFCeInutilizadas(StringConexaoFactory.GetDefaultStringConnectionRemoto).BuscarAlternativo(
                "LojaOrigem = @loja", New Dictionary(Of String, Object) From {{"@loja", Sessao.EmpresaLogada.Nome}})
            Assert.Equal({numero}, inutilizadas.Select(Function(i) i.Numero).ToArray())
            Assert.Equal(MireriaConfig.NFCe_Serie, inutilizadas.Single().Serie)
        Finally
            MireriaConfig.VersaoBancoRetaguarda = versaoRetaguarda
            EncerrarNFCe(sefaz)
        End Try
    End Sub

End Class
