Imports Mireria.Configuracao
Imports Mireria.Configuracao.Enuns
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util
Imports CalraRio.Mireria

''' <summary>
''' The kitchen/bar slips printed on their sector's printer (frmImpressao through the sector
''' manager) and F8's Pix transfer with its printed receipt.
''' </summary>
Partial Public Class InicioTests

    ''' <summary>A table item whose product prints in a sector: its slip reaches the sector's printer (the cups "PDF" queue), not the program's.</summary>
    <Fact>
    Public Sub ItemDaMesaImprimeAViaNaImpressoraDoSetor()
        LogarOperador()
        Dim mercadoria = SentarMercadoria(12D)
        Dim setores = ControleFactory(Of RestauranteSetor).GetLocal()
        Dim setor As New RestauranteSetor With {.DescricaoSetor = "COZINHA " & Guid.NewGuid().ToString("N").Substring(0, 6), .DescricaoImpressora = "PDF"}
        setor.ID = setores.Inserir(setor)
        Dim ligacoes = New ControleMercadoriaSetorImpressao(StringConexaoFactory.GetDefaultStringConnectionLocal())
        ligacoes.Inserir(New MercadoriaSetorImpressao With {.mercadoria_id = mercadoria.ID, .setor_impressao_id = setor.ID})
        Dim conexaoMesas = StringConexaoFactory.GetStringConexao(MireriaConfig.BAR_TipoBanco, TipoLocal.Bar)
        Dim mesas As New Global.Mireria.DataManager.Controle.ControleMesa(conexaoMesas)
        Dim mesa As New Mesa With {.NomeCliente = "M" & Guid.NewGuid().ToString("N").Substring(0, 10), .COOGerencial = "", .DataHoraAbertura = Now}
        mesa.ID = mesas.Inserir(mesa)
        MireriaConfig.BAR_ImpressaoASync = False
        MireriaConfig.PMTipoImpressao = TipoImpressao.Spooler
        ' The program's printer does not exist: only the sector's can print the slip.
        MireriaConfig.PMPorta = "SEM-IMPRESSORA"
        Dim antes = PdfsNaFila()
        Try
            Dim item As New MesaItem With {.IDMesa = mesa.ID, .CodigoMercadoria = mercadoria.ID, .Descricao = mercadoria.Descricao, .QuantidadeVendida = 2, .PrecoVendido = 12, .Observacao = "SEM CEBOLA"}
            Using frm As New frmImpressao(item, "GARCOM")
                frm.Show()
                Application.DoEvents()
                Assert.True(frm.IsDisposed)
            End Using
            Assert.Equal(1, NovosPdfs(antes))
        Finally
            MireriaConfig.PMPorta = "PDF"
            mesas.Deletar($"ID = {mesa.ID}")
            ligacoes.Deletar($"mercadoria_id = {mercadoria.ID}")
            setores.Deletar($"ID = {setor.ID}")
        End Try
    End Sub

    ''' <summary>F8: an amount sent by Pix to a registered cash-out account (the AlrarelPay stand-in), confirmed, and its receipt printed; a missing value is asked again.</summary>
    <Fact>
    Public Sub F8TransfereUmValorPorPixEImprimeOComprovante()
        LogarOperador()
        Dim conta = Global.AlrarelPay.Api.Conta.AdicionarContaCashout("BANCO PIX", "TITULAR " & Guid.NewGuid().ToString("N").Substring(0, 6), "0001", "123456", "12345678909")
        MireriaConfig.Pix_Ativado = True
        MireriaConfig.Pix_SolicitarSenhaTransferencia = False
        MireriaConfig.Pix_ImprimirTransferencia = True
        MireriaConfig.PMTipoImpressao = TipoImpressao.Spooler
        MireriaConfig.PMPorta = "PDF"
        Dim antes = PdfsNaFila()
        Dim mensagens As List(Of String)
        Try
            Using principal As New frmPrincipal
                principal.Show()
                Application.DoEvents()
                mensagens = ComDialogos(Sub() Tecla(principal, Keys.F8),
                                        Sub(janela)
                                            If TypeOf janela Is Visao.Pix.FrmPixTransferir Then
                                                Dim transferir = DirectCast(janela, Visao.Pix.FrmPixTransferir)
                                                ' First without a value: refused, and the window stays for it.
                                                If transferir.Tag Is Nothing Then
                                                    transferir.Tag = "sem valor"
                                                    transferir.txtValor.Text = ""
                                                    transferir.btnContinuar.PerformClick()
                                                    Return
                                                End If
                                                transferir.cbConta.SelectedItem = transferir.cbConta.Items.Cast(Of Global.AlrarelPay.Api.Model.PixCashoutBank)().First(Function(c) c.Id = conta.Id)
                                                transferir.txtValor.Text = "25,50"
                                                transferir.txtInformacao.Text = "ACERTO"
                                                transferir.btnContinuar.PerformClick()
                                            ElseIf TypeOf janela Is Visao.Pix.FrmPixTransfeirConfirmar Then
                                                DirectCast(janela, Visao.Pix.FrmPixTransfeirConfirmar).btnConfirmar.PerformClick()
                                            End If
                                        End Sub)
            End Using
        Finally
            MireriaConfig.Pix_Ativado = False
        End Try
        Assert.Contains(mensagens, Function(m) m.Contains("O campo valor é obrigatório"))
        Assert.Contains(mensagens, Function(m) m.Contains("Transferência realizada com sucesso"))
        ' The transfer is the service's next transaction after the account.
        Dim transferencia = Global.AlrarelPay.Api.Conta.Consultar(conta.Id.Value + 1)
        Assert.Equal(25.5, transferencia.Amount)
        Assert.Equal("ACERTO", transferencia.Description)
        Assert.Equal(1, NovosPdfs(antes))
    End Sub

    <Fact>
    Public Sub ValorEmMoedaSemDigitosFicaZero()
        Using valor As New NumberTextBox With {.TypeMasked = NumberTextBox.TypeMasked_Enum.Currency}
            valor.Text = "abc"
            Assert.Equal(0.0.ToString("N2"), valor.Text)
        End Using
    End Sub

End Class
