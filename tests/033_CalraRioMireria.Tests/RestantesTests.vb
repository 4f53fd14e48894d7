Imports Mireria.Configuracao
Imports Mireria.Configuracao.Enuns
Imports Mireria.DataManager
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Driver
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util
Imports CalraRio.Mireria
Imports CalraRio.Mireria.DB.Util
Imports CalraRio.Mireria.Util

''' <summary>
''' The NFC-e settings form (frmConfig, as the main window and the closing screen open it) and the
''' sangria alert on the main window's badge, and the catalogue refresh (CacheUtil) between two
''' database files of this run (the server's and the terminal's, SQL CE files), so that the shared
''' MariaDB is not emptied.
''' </summary>
Partial Public Class InicioTests

    Private Shared Function AbrirConfigNFCe() As Visao.Configuracoes.frmConfig
        Dim frm As New Visao.Configuracoes.frmConfig With {.ConfiguracaoNFCe = True, .Tag = "NFCe"}
        frm.Show()
        Application.DoEvents()
        Return frm
    End Function

    <Fact>
    Public Sub ConfigNFCeSalvaOQueFoiDigitado()
        MireriaConfig.NFCe_Serie = 1
        MireriaConfig.NFCe_TipoAmbiente = 1
        Using frm = AbrirConfigNFCe()
            Assert.Equal("1", frm.txtSerie.Text)
            Assert.Equal("1 - Produção", frm.cbAmbiente.Text)
            frm.chkAtivado.Checked = True
            frm.txtCNPJ.Text = "11222333000181"
            frm.cbUF.SelectedItem = "MT"
            frm.txtSerie.Text = "7"
            frm.txtNumero.Text = "120"
            frm.cbAmbiente.SelectedIndex = 1
            frm.txtCSC.Text = "CSC-TOKEN-123"
            frm.txtOrdemCSC.Text = "2"
            frm.cbCertificado.Text = "CN=LOJA TESTE"
            frm.txtCertificadoArquivo.Text = ""
            frm.btnSalvar.PerformClick()
            Assert.Equal(DialogResult.OK, frm.DialogResult)
        End Using

        ' What the form saved is read back from the settings file.
        Call New MireriaConfig().Reload()
        Assert.True(MireriaConfig.NFCe_Ativado)
        Assert.Equal("11222333000181", MireriaConfig.NFCe_CNPJ)
        Assert.Equal("MT", MireriaConfig.NFCe_UF)
        Assert.Equal(7, MireriaConfig.NFCe_Serie)
        Assert.Equal(120, MireriaConfig.NFCe_Numero)
        Assert.Equal(2, MireriaConfig.NFCe_TipoAmbiente)
        Assert.Equal("CSC-TOKEN-123", MireriaConfig.NFCe_CSC)
        Assert.Equal("000002", MireriaConfig.NFCe_OrdemCSC)
        Assert.Equal("CN=LOJA TESTE", MireriaConfig.NFCe_Certificado)
    End Sub

    <Fact>
    Public Sub ConfigNFCeRecusaNumeroInvalidoECertificadoQueNaoAbre()
        MireriaConfig.NFCe_Serie = 3
        MireriaConfig.NFCe_CertificadoArquivo = ""
        Dim arquivo = IO.Path.Combine(Pasta, "nao-e-certificado.pfx")
        IO.Directory.CreateDirectory(Pasta)
        IO.File.WriteAllText(arquivo, "isto não é um certificado")
        Using frm = AbrirConfigNFCe()
            frm.txtSerie.Text = "A1"
            Assert.Equal({"Aviso"}, Avisos(Sub() frm.btnSalvar.PerformClick()))
            Assert.NotEqual(DialogResult.OK, frm.DialogResult)
            Assert.Equal(3, MireriaConfig.NFCe_Serie)

            frm.txtSerie.Text = "4"
            frm.txtOrdemCSC.Text = "x"
            Assert.Equal({"Aviso"}, Avisos(Sub() frm.btnSalvar.PerformClick()))
            Assert.Equal(3, MireriaConfig.NFCe_Serie)

            frm.txtOrdemCSC.Text = "1"
            frm.txtCertificadoArquivo.Text = arquivo
            frm.txtCertificadoSenha.Text = "senha"
            Assert.Equal({"Aviso"}, Avisos(Sub() frm.btnSalvar.PerformClick()))
            Assert.Equal(3, MireriaConfig.NFCe_Serie)
            Assert.Equal("", MireriaConfig.NFCe_CertificadoArquivo)
        End Using
    End Sub

    <Fact>
    Public Sub AlertaDeSangriaApareceQuandoOCaixaPassaOLimite()
        MireriaConfig.Modulos_AtivarAlertaSangria = True
        MireriaConfig.Modulos_ValorAlertaSangria = 1000000000.0
        ' No store limit: only the module's counts here.
        Sessao.EmpresaLogada = New Empresa With {.Nome = "LOJA"}
        ValorEspecieAcumulado.Definir(0)
        Dim janela As New Form
        Dim badge As New Visao.Alerta.AlertaControl
        janela.Controls.Add(badge)
        janela.Show()
        Try
            Visao.Alerta.AlertaController.Instance.Registrar(badge)
            ' As the closing of a sale does it.
            Inicializar.Alerta.AlertaManager.Instance.AtualizarVenda(10)
            Visao.Alerta.AlertaController.Instance.AtualizarExibicao(False)
            Assert.False(badge.Visible)

            Inicializar.Alerta.AlertaManager.Instance.AtualizarVenda(1000000000.0)
            Visao.Alerta.AlertaController.Instance.AtualizarExibicao(False)
            Assert.True(badge.Visible)
            Assert.Equal("1", badge.lbCount.Text)

            ' Read in the list the badge opens, it hides until the cash changes again.
            GetType(Visao.Alerta.AlertaControl).GetMethod("pic_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(badge, {Nothing, EventArgs.Empty})
            Dim lista = Application.OpenForms.OfType(Of Visao.Alerta.FrmMensagem)().Single()
            Assert.Single(lista.pnBody.Controls.OfType(Of MensagemControl)())
            GetType(Visao.Alerta.FrmMensagem).GetMethod("lbBottom_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(lista, {Nothing, EventArgs.Empty})
            Application.DoEvents()
            Assert.False(badge.Visible)
            Inicializar.Alerta.AlertaManager.Instance.AtualizarVenda(1)
            Visao.Alerta.AlertaController.Instance.AtualizarExibicao(False)
            Assert.True(badge.Visible)

            ' A limit of 0 turns the module's alert off.
            MireriaConfig.Modulos_ValorAlertaSangria = 0
            Visao.Alerta.AlertaController.Instance.AtualizarExibicao(False)
            Assert.False(badge.Visible)
        Finally
            MireriaConfig.Modulos_AtivarAlertaSangria = False
            Inicializar.Alerta.AlertaManager.Instance.AtualizarVenda(-1000000011.0)
            janela.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub AlertaDeSangriaApareceQuandoOEspecieDaLojaPassaOLimiteDela()
        MireriaConfig.Modulos_AtivarAlertaSangria = False
        Sessao.EmpresaLogada = New Empresa With {.Nome = "LOJA", .FuncoesCaixa_LimiteParaSangria = 100}
        ValorEspecieAcumulado.ZerarAcumulado()
        Dim janela As New Form
        Dim badge As New Visao.Alerta.AlertaControl
        janela.Controls.Add(badge)
        janela.Show()
        Try
            Visao.Alerta.AlertaController.Instance.Registrar(badge)
            Dim venda As New Pedido With {.Pagamentos = New List(Of Pagamento) From {New Pagamento With {.Descricao = "ESPÉCIE", .ValorPago = 60}}}
            ValorEspecieAcumulado.Adicionar(venda)
            Inicializar.Alerta.AlertaManager.Instance.AtualizarVenda(60)
            Visao.Alerta.AlertaController.Instance.AtualizarExibicao(False)
            Assert.False(badge.Visible)

            ValorEspecieAcumulado.Adicionar(venda)
            Inicializar.Alerta.AlertaManager.Instance.AtualizarVenda(60)
            Visao.Alerta.AlertaController.Instance.AtualizarExibicao(False)
            Assert.True(badge.Visible)

            ' A store without a limit accumulates nothing and raises no alert.
            Sessao.EmpresaLogada.FuncoesCaixa_LimiteParaSangria = 0
            ValorEspecieAcumulado.Definir(0)
            Visao.Alerta.AlertaController.Instance.AtualizarExibicao(False)
            Assert.False(badge.Visible)
        Finally
            ValorEspecieAcumulado.ZerarAcumulado()
            janela.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' An Access-type server: the terminal's database is cache/dados.sdf beside the program, the
    ''' server's the file ServidorEndereco names.
    ''' </summary>
    Private Shared Sub UsarServidorDeArquivo(arquivo As String)
        MireriaConfig.ServidorTipo = TipoServidor.ACCESS
        MireriaConfig.Modulos_AtualizacaoCadastros = TipoAtualizacaoCadastro.BaseCopia
        MireriaConfig.Modulos_HabilitarBar = False
        MireriaConfig.ServidorEndereco = arquivo
    End Sub

    ''' <summary>Lets the in-memory cache reload that the refresh starts end before the next test.</summary>
    Private Shared Sub AguardarCacheMemoria()
        Dim trabalho = Utils.Inicializar.MemoryCache.MemoryCacheBackgroundWorker.GetInstance()
        Aguardar(Function() Not trabalho.GetEmExecucao(), 30)
    End Sub

    <Fact>
    Public Sub AtualizarCadastrosCopiaOCatalogoDoServidorParaABaseLocal()
        IO.Directory.CreateDirectory(Pasta)
        UsarServidorDeArquivo(IO.Path.Combine(Pasta, "retaguarda.sdf"))
        ' Databases of today's versions: the server's products come with their promotions already.
        Dim versaoRetaguarda = MireriaConfig.VersaoBancoRetaguarda
        Dim versaoMemoriaFiscal = SQLCreator.VersaoMemoriaFiscal
        MireriaConfig.VersaoBancoRetaguarda = 90
        SQLCreator.VersaoMemoriaFiscal = 2
        Try
            Sessao.VendedorLogado = New Vendedor With {.Nome = "CAIXA", .Loja = "LOJA"}
            Sessao.EmpresaLogada = New Empresa With {.Nome = "LOJA", .TipoPrecoAtacado = "B"}
            Dim servidor = StringConexaoFactory.GetDefaultStringConnectionRemoto()
            Dim local = StringConexaoFactory.GetDefaultStringConnectionLocal()
            For Each conexao In {servidor, local}
                Dim driver = GenericDriver.Criar(conexao)
                driver.CreateOrUpdateTableFromModel(New ControleMercadoria(conexao).NomeTabelaBase, GetType(Mercadoria), 90, 0)
                driver.CreateOrUpdateTableFromModel(New ControleMercadoriaLoja(conexao).NomeTabelaBase, GetType(MercadoriaLoja), 90, 0)
                driver.CreateOrUpdateTableFromModel(New ControleEmpresa(conexao).NomeTabelaBase, GetType(Empresa), 90, 0)
            Next
            Dim nome = "M" & Guid.NewGuid().ToString("N").Substring(0, 12)
            Dim novo As New Mercadoria With {.Descricao = nome, .FiltroMemoriaFiscalLoja = "LOJA", .PrecoVenda = 9.5D}
            novo.ID = New ControleMercadoria(servidor).Inserir(novo)
            Call New ControleMercadoriaLoja(servidor).Inserir(New MercadoriaLoja With {.MercadoriaCodigo = novo.ID, .Loja = "LOJA"})
            Call New ControleMercadoria(local).Inserir(New Mercadoria With {.Descricao = "FORA DO CATALOGO"})

            CacheUtil.AtualizarTodos(False)

            Dim mercadorias = New ControleMercadoria(local).BuscarTodos()
            Assert.Equal({nome}, mercadorias.Select(Function(m) m.Descricao).ToArray())
            Assert.Equal(9.5D, mercadorias(0).PrecoVenda)
            Assert.Equal(novo.ID, New ControleMercadoriaLoja(local).BuscarTodos().Single().MercadoriaCodigo)
            Assert.Contains("Estoque atualizado", CacheUtil.LogAtualizacao)
            Assert.Equal(Global.Mireria.Configuracao.Modelos.Tipos.Preco.B, MireriaConfig.Vendas_TipoTabelaPreco)
        Finally
            AguardarCacheMemoria()
            MireriaConfig.ServidorTipo = TipoServidor.MySql
            MireriaConfig.VersaoBancoRetaguarda = versaoRetaguarda
            SQLCreator.VersaoMemoriaFiscal = versaoMemoriaFiscal
        End Try
    End Sub

    <Fact>
    Public Sub AtualizarCadastrosSemServidorAvisaELancaQuandoPedido()
        ' A server file under a plain file cannot be opened.
        Dim arquivo = IO.Path.Combine(Pasta, "nao-e-pasta")
        IO.Directory.CreateDirectory(Pasta)
        IO.File.WriteAllText(arquivo, "")
        UsarServidorDeArquivo(IO.Path.Combine(arquivo, "retaguarda.sdf"))
        Try
            Assert.False(CacheUtil.AtualizarTodos(False))
            Assert.Equal("Servidor não disponível", CacheUtil.LogAtualizacao(0))
            Assert.Throws(Of DataBaseOFFLineException)(Function() CacheUtil.AtualizarTodos(True))
        Finally
            MireriaConfig.ServidorTipo = TipoServidor.MySql
        End Try
    End Sub

End Class
