Imports System.IO
Imports Mireria.Configuracao
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util
Imports CalraRio.Mireria
Imports CalraRio.Mireria.Util
Imports TefDiscadoHost

''' <summary>
''' The main window's fiscal menus: F3 with the SAT on opens the SAT's menu, which reads the
''' device's status (stubs/SATDevice); F2 runs the TEF's administrative operation on the TEF
''' discado manager's stand-in (stubs/TefDiscadoHost), its receipt printed on the ECF's stand-in;
''' the certificate banner's button changes the certificate on the NFC-e settings.
''' </summary>
Partial Public Class InicioTests

    <Fact>
    Public Sub F3ComSatAbreOMenuDoSatQueLeOStatusDoEquipamento()
        MireriaConfig.NFCe_Ativado = False
        MireriaConfig.MEI_Ativado = False
        MireriaConfig.SAT_Ativado = True
        MireriaConfig.SAT_Fabricante = Global.SAT.Api.Controller.Enum_SAT_Fabricantes.EMULADOR
        MireriaConfig.SAT_DiretorioSalvamentoArquivos = Path.Combine(Pasta, "sat")
        Dim status As New List(Of String)
        Dim responder = Sub(janela As Form)
                            If TypeOf janela Is frmMenuSAT Then
                                DirectCast(janela, frmMenuSAT).btnConsultaStatus.PerformClick()
                                janela.Close()
                            ElseIf TypeOf janela Is frmSATStatusOperacional Then
                                Dim tela = DirectCast(janela, frmSATStatusOperacional)
                                status.AddRange({tela.NumeroSerie.Text, tela.EstadoOperacaoSAT.Text, tela.StatusLan.Text})
                                janela.Close()
                            End If
                        End Sub
        Dim mensagens As List(Of String)
        Dim recusado As List(Of String)
        Try
            Using principal As New frmPrincipal
                principal.Show()
                Application.DoEvents()
                MireriaConfig.SAT_CodigoAtivacao = "00000000"
                mensagens = ComDialogos(Sub() Tecla(principal, Keys.F3), responder)
                ' An activation code the device refuses: the status window tells so and closes.
                MireriaConfig.SAT_CodigoAtivacao = "99999999"
                recusado = ComDialogos(Sub() Tecla(principal, Keys.F3), responder)
            End Using
        Finally
            MireriaConfig.SAT_Ativado = False
        End Try

        Assert.Empty(mensagens)
        Assert.Equal({"900004019", "Desbloqueado", "CONECTADO"}, status.Take(3))
        Assert.Matches("Não foi possivel conectar ao CFe SAT", recusado.Single())
    End Sub

    <Fact>
    Public Sub F2NoTefDiscadoFazAOperacaoAdministrativaEImprimeOComprovante()
        Dim pasta = Path.Combine(Path.GetTempPath(), "admtef-" & Guid.NewGuid().ToString("N"))
        PrepararTefDiscado(pasta)
        MireriaConfig.Modulos_TEFApi = False
        Dim mensagens As List(Of String)
        Using gerenciador As New GerenciadorPadrao(MireriaConfig.TEF_TDREQ, MireriaConfig.TEF_TDRESP),
              principal As New frmPrincipal
            principal.Show()
            Application.DoEvents()
            mensagens = ComDialogos(Sub() Tecla(principal, Keys.F2))

            Assert.Equal({"ADM", "CNF"}, gerenciador.Requisicoes.Select(Function(r) r("000-000")).Where(Function(o) o <> "ATV"))
        End Using
        Assert.Empty(mensagens)
        Assert.Matches("RESUMO DE VENDAS[\s\S]*RELATORIO FECHADO", File.ReadAllText(Path.Combine(pasta, "ecf.txt")))
    End Sub

    Private Shared ReadOnly Property CertificadoTeste As String
        Get
            Return Path.Combine(Informacoes.PastaExecutavel(), "Data", "teste-a1.pfx")
        End Get
    End Property

    ''' <summary>
    ''' NFC-e on for a store of the issuer's CNPJ, with the CSC and certificate validity given and no
    ''' certificate file; answers the main window's responder: it records the windows opened, closes
    ''' all but frmConfig, where it saves the CSC and 016's test certificate.
    ''' </summary>
    Private Shared Function PrepararCertificadoNFCe(csc As String, validade As Date, abertas As List(Of Type)) As Action(Of Form)
        Sessao.EmpresaLogada = New Empresa With {.Nome = "LOJA", .CNPJ = "11222333000181"}
        MireriaConfig.NFCe_Ativado = True
        MireriaConfig.NFCe_IsCertificateCloud = False
        MireriaConfig.NFCe_CNPJ = "11222333000181"
        MireriaConfig.NFCe_CSC = csc
        MireriaConfig.NFCe_OrdemCSC = "000001"
        MireriaConfig.NFCe_CertificadoArquivo = ""
        MireriaConfig.NFCe_CertificadoDiasParaExpirar = 30
        MireriaConfig.NFCe_X509CertificadoValidade = validade
        Return Sub(janela As Form)
                   If TypeOf janela Is frmPrincipal Then Return
                   abertas.Add(janela.GetType())
                   Dim config = TryCast(janela, Visao.Configuracoes.frmConfig)
                   If config Is Nothing Then
                       janela.Close()
                       Return
                   End If
                   config.txtCSC.Text = "CSC0000000000001"
                   config.txtCertificadoArquivo.Text = CertificadoTeste
                   config.txtCertificadoSenha.Text = "teste"
                   config.btnSalvar.PerformClick()
               End Sub
    End Function

    <Fact>
    Public Sub CertificadoPertoDeVencerAvisaETrocadoNasConfiguracoesPassaAValerONovo()
        Dim abertas As New List(Of Type)
        Dim responder = PrepararCertificadoNFCe("CSC0000000000001", Date.Now.AddDays(5), abertas)
        Try
            Using principal As New frmPrincipal
                Assert.Empty(ComDialogos(Sub()
                                             principal.Show()
                                             Application.DoEvents()
                                         End Sub, responder))
                Assert.Equal({GetType(frmCertificadoValidacao)}, abertas)

                Assert.Empty(ComDialogos(Sub() principal.btnTrocarCertificadoDigital.PerformClick(), responder))
            End Using
        Finally
            MireriaConfig.NFCe_Ativado = False
            MireriaConfig.NFCe_CertificadoArquivo = ""
        End Try

        Assert.Equal({GetType(frmCertificadoValidacao), GetType(Visao.Configuracoes.frmConfig)}, abertas)
        Assert.Equal(New Security.Cryptography.X509Certificates.X509Certificate2(CertificadoTeste, "teste").NotAfter, MireriaConfig.NFCe_X509CertificadoValidade)
    End Sub

    ''' <summary>No CSC: the main window's Load opens the NFC-e settings; the certificate saved there gives the validity, and no expiry warning follows.</summary>
    <Fact>
    Public Sub CertificadoSalvoNasConfiguracoesQueOPrincipalAbreGravaSuaValidade()
        Dim abertas As New List(Of Type)
        Dim responder = PrepararCertificadoNFCe("", Nothing, abertas)
        Try
            Using principal As New frmPrincipal
                ComDialogos(Sub()
                                principal.Show()
                                Application.DoEvents()
                            End Sub, responder)
                Assert.False(principal.tblLayoutDadosCertificado.Visible)
            End Using
        Finally
            MireriaConfig.NFCe_Ativado = False
            MireriaConfig.NFCe_CertificadoArquivo = ""
        End Try

        Assert.Equal({GetType(Visao.Configuracoes.frmConfig)}, abertas)
        Assert.Equal(New Security.Cryptography.X509Certificates.X509Certificate2(CertificadoTeste, "teste").NotAfter, MireriaConfig.NFCe_X509CertificadoValidade)
    End Sub

    <Fact>
    Public Sub ReimpressaoDoCfeRefazOCupomDaVendaGuardada()
        PrepararCaixa()
        MireriaConfig.NFCe_Impressora = "PDF"
        MireriaConfig.SAT_CNPJ = "11222333000181"
        Dim pedidos = ControleFactory(Of Pedido).GetLocal
        Dim venda As New Pedido With {.DataVenda = Date.Now, .HoraVenda = Date.Now, .ValorTotal = 10D, .Troco = 2.5D, .NumeroCupomFiscal = "123",
                                      .Chave = "CFe35" & Date.Today.ToString("yyMM") & "11222333000181" & "59" & "900004019" & "000123" & "4567890"}
        venda.ID = pedidos.Inserir(venda)
        Try
            ControleFactory(Of PedidoItem).GetLocal.Inserir(New PedidoItem With {.PedidoID = venda.ID, .MercadoriaID = 1, .DescricaoItem = "CAFE", .Quantidade = 2D, .Preco = 5D, .PrecoBruto = 5D})
            ControleFactory(Of Pagamento).GetLocal.Inserir(New Pagamento With {.PedidoID = venda.ID, .FormaPagamentoId = 1, .Descricao = "ESPÉCIE", .ValorPago = 12.5D})
            Dim antes = PdfsNaFila()
            Dim mensagens As List(Of String)
            Using menu As New frmMenuSAT
                menu.Show()
                mensagens = ComDialogos(Sub() menu.btnReimprimirSAT.PerformClick(),
                                        Sub(janela)
                                            Dim lista = TryCast(janela, frmCarregarVenda)
                                            If lista Is Nothing Then Return
                                            lista.dgvVendas.CurrentCell = lista.dgvVendas.Rows.Cast(Of DataGridViewRow)().Single(Function(r) CInt(r.Cells("ID").Value) = venda.ID).Cells(0)
                                            lista.btnSelecionar.PerformClick()
                                        End Sub)
            End Using
            Assert.Empty(mensagens)
            Assert.Equal(1, NovosPdfs(antes))
        Finally
            ControleFactory(Of Pagamento).GetLocal.Deletar($"PedidoID = {venda.ID}")
            ControleFactory(Of PedidoItem).GetLocal.Deletar($"PedidoID = {venda.ID}")
            pedidos.Deletar($"ID = {venda.ID}")
        End Try
    End Sub

End Class
