Imports Mireria.Configuracao
Imports Mireria.Configuracao.Enuns
Imports Mireria.DataManager
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util
Imports CalraRio.Mireria
Imports CalraRio.Mireria.Util

''' <summary>
''' The program's start behind the licence check, against the MariaDB that .ci/run starts
''' (mireria_test with 006's schema): login, main window, the licence worker with the refusing
''' licence stand-in, and the error paths of the start.
''' </summary>
Public Class InicioTests
    Implements IDisposable

    ''' <summary>After each test, 039's backup timer (started by a SAT or NFC-e send) is stopped: a send under way when the test domain unloads hangs Mono.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        PararBackupXml()
    End Sub

    Private Shared Sub PararBackupXml()
        CType(GetType(XmlAzureBackup.XmlAzureBackupTimer).GetProperty("tm", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).GetValue(Nothing), Timers.Timer)?.Stop()
    End Sub

    Private Shared ReadOnly Pasta As String = IO.Path.Combine(IO.Path.GetTempPath(), "mireria033-" & Guid.NewGuid().ToString("N"))

    ''' <summary>The settings go to a mireria.xml of this run's own (Mono's LocalApplicationData).</summary>
    Shared Sub New()
        ' Before anything else runs in the test process (see Terminal.AbrirTela).
        AbrirTela()
        ' The test assembly as the entry one, as the program's exe is (the settings' folder, the version 003 reports).
        If Reflection.Assembly.GetEntryAssembly() Is Nothing Then AppDomain.CurrentDomain.ExecuteAssembly(GetType(InicioTests).Assembly.Location)
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", Pasta)
        ProvedorConfiguracao.PATH_COMPATIBILIDADEV1 = IO.Path.Combine(Pasta, "compartilhado", "mireria.xml")
    End Sub

    Public Sub New()
        MireriaConfig.ServidorTipo = TipoServidor.MySql
        MireriaConfig.BAR_TipoBanco = TipoServidor.MySql
        MireriaConfig.Mobilidade_Servidor = "127.0.0.1"
        MireriaConfig.Mobilidade_ServidorDatabase = "mireria_test"
        MireriaConfig.Mobilidade_ServidorUsuario = "mireria"
        MireriaConfig.Mobilidade_ServidorSenha = "mireria"
        SQLCreator.VersaoBanco = Versionamento.VersaoBanco.v90
        ' The main window's alerts tick asks the push service: no outside host, a port where nothing listens.
        MireriaConfig.OneSignal_UrlApi = "http://127.0.0.1:" & StandInHttp.Portas.Livre()
        ' A terminal without NFC-e, unless a test turns it on (with it on and no CSC the main window asks for the settings).
        MireriaConfig.NFCe_Ativado = False
        ' No sale in progress left by another test for the main window to recover (Serializador).
        Dim vendaEmAndamento = IO.Path.Combine(Informacoes.PastaExecutavel(), "VendaEmAndamento")
        If IO.Directory.Exists(vendaEmAndamento) Then IO.Directory.Delete(vendaEmAndamento, True)
    End Sub

    ''' <summary>A user of a store of its own, seated in the users' table.</summary>
    Private Shared Function SentarUsuario(senha As String) As Vendedor
        Dim conexao = StringConexaoFactory.GetDefaultStringConnectionLocal
        Dim loja As New Empresa With {.Nome = "LOJA " & Guid.NewGuid().ToString("N").Substring(0, 8), .CNPJ = "11222333000181"}
        loja.ID = New ControleEmpresa(conexao).Inserir(loja)
        Dim vendedor As New Vendedor With {.Nome = "U" & Guid.NewGuid().ToString("N").Substring(0, 12), .Senha = senha, .Loja = loja.Nome}
        vendedor.ID = New ControleVendedor(conexao).Inserir(vendedor)
        Return vendedor
    End Function

    Private Shared Function Entrar(usuario As String, senha As String, ByRef mensagem As String) As DialogResult
        Using login As New frmLogin
            login.Show()
            login.txtUsuario.Text = usuario
            login.txtSenha.Text = senha
            login.btnEntrar.PerformClick()
            mensagem = login.lblMensagem.Text
            Return login.DialogResult
        End Using
    End Function

    <Fact>
    Public Sub LoginAceitaASenhaCertaERecusaErradaEVazia()
        Dim vendedor = SentarUsuario("s3nha")
        Dim mensagem As String = Nothing

        Assert.NotEqual(DialogResult.OK, Entrar(vendedor.Nome, "errada", mensagem))
        Assert.Equal(Global.CalraRio.Mireria.My.MySettings.Default.MSG_UsuarioIncorreto, mensagem)
        Assert.NotEqual(DialogResult.OK, Entrar(vendedor.Nome, "", mensagem))

        Assert.Equal(DialogResult.OK, Entrar(vendedor.Nome, "s3nha", mensagem))
        Assert.Equal(vendedor.ID, Sessao.VendedorLogado.ID)
        Assert.Equal(vendedor.Loja, Sessao.EmpresaLogada.Nome)
    End Sub

    <Fact>
    Public Sub PrincipalCarregaComOUsuarioLogado()
        Dim vendedor = SentarUsuario("abc")
        Dim mensagem As String = Nothing
        Assert.Equal(DialogResult.OK, Entrar(vendedor.Nome, "abc", mensagem))

        Using principal As New frmPrincipal
            principal.Show()
            Application.DoEvents()
            Assert.Contains(vendedor.Nome, principal.lbVersao.Text)
            ' The main window's buttons never take the focus (BotaoSemFoco), so the click is raised directly.
            GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(principal.btnSair, {EventArgs.Empty})
            Assert.True(principal.IsDisposed)
        End Using
    End Sub

    <Fact>
    Public Sub LicencaSemServidorBloqueia()
        Using fechada As New StandInHttp.PortaFechada()
            MireriaConfig.Registro_UrlWebService = fechada.Url & "/wsRegistro.asmx"
            Assert.True(LicencaBloqueia())
            ' A setting that is no address at all is refused as well.
            MireriaConfig.Registro_UrlWebService = "x"
            Assert.True(LicencaBloqueia())
        End Using
    End Sub

    ''' <summary>Runs the licence worker once and answers whether it told to block.</summary>
    Private Shared Function LicencaBloqueia() As Boolean
        Dim bloquear As Boolean? = Nothing
        Dim retorno As AtivacaoBackgroundWorker.RetornoAtivacaoEventHandler = Sub(b) bloquear = b
        AddHandler AtivacaoBackgroundWorker.GetInstancia().RetornoAtivacao, retorno
        Try
            AtivacaoBackgroundWorker.GetInstancia().Iniciar()
            Aguardar(Function() bloquear.HasValue, 30)
        Finally
            RemoveHandler AtivacaoBackgroundWorker.GetInstancia().RetornoAtivacao, retorno
        End Try
        Return bloquear.GetValueOrDefault()
    End Function

    <Fact>
    Public Sub LicencaRecusadaBloqueiaOPrograma()
        Using servidor As New LicenseServer.ServidorLicenca(StandInHttp.Portas.Livre())
            servidor.Start()
            MireriaConfig.Registro_UrlWebService = servidor.Url
            Dim janela As New Form
            janela.Show()
            AddHandler AtivacaoBackgroundWorker.GetInstancia().RetornoAtivacao, AddressOf Program.RetornoAtivacao
            Try
                Assert.True(LicencaBloqueia())
            Finally
                RemoveHandler AtivacaoBackgroundWorker.GetInstancia().RetornoAtivacao, AddressOf Program.RetornoAtivacao
            End Try
            Assert.Equal(1, servidor.Pedidos)
            Assert.True(Program.AplicacaoBloqueada)
            Assert.True(janela.IsDisposed OrElse Not janela.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub SemConfiguracaoOPrimeiroUsoSoOfereceImportarQuandoNaoHaConfiguracoesNoServidor()
        ' No server (Nothing), or a server with no other terminal's configuration (empty).
        For Each lista In {Nothing, New List(Of ECFConfig)}
            Using frm As New frmConfiguracaoInicial(lista)
                frm.Show()
                Application.DoEvents()
                Assert.False(frm.rbClonarConfiguracao.Enabled)
                Assert.True(frm.rbImportarConfiguracaoXML.Checked)
            End Using
        Next
    End Sub

    ''' <summary>
    ''' The start's first-run setup (no other terminal's configuration on the server): Sim imports
    ''' the file chosen in the file dialog; with the dialog cancelled nothing is set, and the next
    ''' start offers the setup again.
    ''' </summary>
    <Fact>
    Public Sub PrimeiroUsoImportaOArquivoEOCanceladoEOferecidoNaProximaPartida()
        Dim arquivo = IO.Path.Combine(Pasta, "importar.xml")
        IO.Directory.CreateDirectory(Pasta)
        MireriaConfig.Email_Assunto = "IMPORTADO"
        IO.File.Copy(ProvedorConfiguracao.PATH, arquivo, True)
        MireriaConfig.Email_Assunto = "LOCAL"
        Dim setup = Sub(janela As Form)
                        Dim frm = TryCast(janela, frmConfiguracaoInicial)
                        If frm Is Nothing Then Return
                        Assert.True(frm.rbImportarConfiguracaoXML.Checked)
                        frm.btnConfirmar.PerformClick()
                    End Sub

        Try
            ' The file dialog closed (cancelled), as the toolkit's windows are answered.
            ComDialogos(Sub() Program.ConfigurarPrimeiroUso(), setup)
            Assert.Equal("LOCAL", MireriaConfig.Email_Assunto)
            Assert.True(Program.PrimeiroUsoPendente())

            ArquivoAEscolher = arquivo
            ComDialogos(Sub() Program.ConfigurarPrimeiroUso(), setup)
            Assert.Equal("IMPORTADO", MireriaConfig.Email_Assunto)
            Assert.False(Program.PrimeiroUsoPendente())
        Finally
            ArquivoAEscolher = Nothing
        End Try
    End Sub

    ''' <summary>The path that ComDialogos types into the toolkit's file dialog, pressing its Open button; with none it closes the dialog.</summary>
    Private Shared ArquivoAEscolher As String

    Private Shared Sub EscolherArquivo(dialogo As Form)
        Dim campo = Function(objeto As Object, tipo As Type, nome As String) tipo.GetField(nome, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(objeto)
        Dim arquivos = DirectCast(campo(dialogo, dialogo.GetType(), "owner"), FileDialog)
        DirectCast(campo(arquivos, GetType(FileDialog), "fileNameComboBox"), ComboBox).Text = ArquivoAEscolher
        DirectCast(campo(arquivos, GetType(FileDialog), "openSaveButton"), Button).PerformClick()
    End Sub

    <Fact>
    Public Sub BancoForaDoArAvisaNoLogin()
        Dim vendedor = SentarUsuario("x")
        MireriaConfig.Mobilidade_ServidorSenha = "senha-errada"
        Dim mensagem As String = Nothing
        Assert.NotEqual(DialogResult.OK, Entrar(vendedor.Nome, "x", mensagem))
        Assert.Equal("Não foi possível conectar ao banco de dados", mensagem)
    End Sub

End Class
