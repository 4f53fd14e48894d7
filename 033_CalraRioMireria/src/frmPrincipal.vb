' Main window of the point-of-sale terminal. On load it points the fiscal clients at their
' configured addresses, shows the user and the enabled modules, checks the NFC-e settings and the
' digital certificate, loads the bonus-program credentials and reopens a sale the serializer
' recovered. Certificate data from the store's record goes into MireriaConfig, and the settings
' are written back to this terminal's configuration row, found by network-card MAC address.
' Function keys call the buttons' Click handlers directly. A scanner's characters gather in
' codigoBarra until Enter starts a one-item sale. A timer follows the database connection, and the
' shared back-office worker's events are marshalled onto the UI thread.
Option Compare Text

Imports System.Security.Principal
Imports MensagensAjuda.Tasks
Imports Newtonsoft
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports Mireria.Configuracao
Imports Mireria.Configuracao.Enuns
Imports Mireria.Configuracao.Modelos
Imports Mireria.Configuracao.Modelos.Tipos
Imports Mireria.DataManager
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util
Imports Mireria.PrintManager
Imports CalraRio.Mireria.CertificateCloud
Imports CalraRio.Mireria.Comunicacao
Imports CalraRio.Mireria.Modelos.InterfaceRetonoDll
Imports CalraRio.Mireria.Serializacao.Binaria
Imports CalraRio.Mireria.Util
Imports CalraRio.Mireria.AcoesUsuario
Imports CalraRio.Mireria.Modelos
Imports CalraRio.Mireria.Vendas
Imports CalraRio.Mireria.Util.Propaganda
Imports CalraRio.Mireria.Util.Controles

Partial Public Class frmPrincipal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Designer container, disposed with the form in Dispose.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    Friend WithEvents imgKDS As System.Windows.Forms.PictureBox
    Friend WithEvents btnTrocarCertificadoDigital As System.Windows.Forms.Button
    Friend WithEvents lblCertificadoExpirando As System.Windows.Forms.Label
    Friend WithEvents tbLayDicaOffline2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents pbDicaOffline As System.Windows.Forms.PictureBox
    Friend WithEvents lblErroConexao As System.Windows.Forms.Label
    Friend WithEvents tblLayoutDadosCertificado As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblCertificadoExpirandoDias As System.Windows.Forms.Label

    ''' <summary>
    ''' Letters and digits typed since the last Enter. It starts as Nothing, so the Enter branch
    ''' tests it with String.IsNullOrEmpty. A lookup empties it when the item is found, and KeyDown
    ''' empties it after every read.
    ''' </summary>
    Private codigoBarra As String
    ''' <summary>
    ''' Read lengths that pick the lookup in ProcessarLeituraCodigoBarras: 14, 13 and 12 here, and 8
    ''' as a literal there.
    ''' </summary>
    Private Const TAMANHO_CODIGO As Integer = 13
    Private Const TAMANHO_CODIGO12 As Integer = 12
    Private Const TAMANHO_CODIGO14 As Integer = 14

    ''' <summary>
    ''' The catalogue update thread (frmVendasCaixa's and frmMenuFiscal2's F6): one at a time for
    ''' the whole program, so the promotions worker waits while it runs.
    ''' </summary>
    Public Shared atualizarCadastrosThread As Threading.Thread

    ''' <summary>
    ''' The registrations (goods, clients, payment forms) brought from the server into the cache on
    ''' atualizarCadastrosThread, unless an update is running (the NFC-e manager's and the table panel's button).
    ''' </summary>
    Public Shared Sub IniciarAtualizacaoCadastros(dono As IWin32Window)
        ' Only a thread that is still alive blocks a new run. A finished thread is left in the
        ' field and replaced below.
        If atualizarCadastrosThread IsNot Nothing AndAlso atualizarCadastrosThread.IsAlive Then
            MessageBox.Show(dono, "Existe uma atualização de cadastro sendo realizada no momento, aguarde até que a mesma seja finalizada.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If
        ' A new Thread is made for every run, because a finished Thread object cannot be started
        ' again.
        atualizarCadastrosThread = New Threading.Thread(AddressOf AtualizarCadastros)
        atualizarCadastrosThread.Start()
    End Sub

    Private Shared Sub AtualizarCadastros()
        Try
            DB.Util.CacheUtil.AtualizarTodos(False)
            ' This runs on the worker thread, so the box is shown with no owner window.
            MessageBox.Show("Atualização dos cadastros concluída.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            LogException.Main(ex, "", True)
            MessageBox.Show("Não foi possivel atualizar os cadastros.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    Public Sub New()
        InitializeComponent()
    End Sub

    Protected Overrides Sub Dispose(disposing As Boolean)
        ' The designer's components go only on an explicit Dispose. Finalization skips them.
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' The NFC-e and certificate checks come first; a sale left open by a crash is offered last,
    ''' once the settings it closes with are in place.
    ''' </summary>
    Private Sub frmPrincipal_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Order matters. CertificateCloudUpdate writes NFCe_X509CertificadoValidade, which
        ' ValidarCertificado reads next, and the addresses are set before any step can reach a
        ' fiscal service.
        AplicarEnderecosFiscais()
        ExibirUsuarioLogado()
        ExibirModulos()
        ValidarInformacoesNFCe()
        CertificateCloudUpdate()
        ValidarCertificado()
        ConfigurarQueroBonus()
        TesteHouveTravamentoVenda()
    End Sub

    ''' <summary>
    ''' The fiscal services' addresses from their settings (007's MireriaConfig.Servidores.vb), before
    ''' any sale reaches them: the SEFAZ host 003's send dialogs ping, 029's NFC-e addresses, 039's XML
    ''' backup; an empty one keeps the client's own.
    ''' </summary>
    Private Shared Sub AplicarEnderecosFiscais()
        ' Each override applies only when its setting holds text. Otherwise the static field keeps
        ' the value the client library already has.
        If Not String.IsNullOrEmpty(MireriaConfig.NFCe_UrlSefazTeste) Then Global.ApiFiscalNFeManager.Webservice.UrlSefazTeste = MireriaConfig.NFCe_UrlSefazTeste
        If Not String.IsNullOrEmpty(MireriaConfig.NFCe_UrlConsultaUrlNfce) Then Global.Alrarel.ConsultaUrlNfce.Api.Consultar.UrlWebService = MireriaConfig.NFCe_UrlConsultaUrlNfce
        If Not String.IsNullOrEmpty(MireriaConfig.XmlBackup_UrlApi) Then Global.XmlAzureBackup.XmlAzureBackup.AZURE_SERVIDOR = MireriaConfig.XmlBackup_UrlApi
    End Sub

    ''' <summary>
    ''' The version line at the foot of the window names the logged-in user and store.
    ''' </summary>
    Private Sub ExibirUsuarioLogado()
        ' The null-conditionals leave the name blank when no seller or store is in the session,
        ' instead of throwing.
        lbVersao.Text = $"Versão {Informacoes.Versao} - Usuário: {Sessao.VendedorLogado?.Nome} - Loja: {Sessao.EmpresaLogada?.Nome}"
    End Sub

    ''' <summary>
    ''' The buttons and signs that the settings turn on: with the restaurant module the tables'
    ''' panel takes F10's place (and the KDS shows when the panel opens it), F8 PIX, the SEFAZ
    ''' status with NFC-e, the MEI band, the pending NFC-e notes and the contingency signs; the
    ''' foot shows the server and the back office's cache update as it runs.
    ''' </summary>
    Private Sub ExibirModulos()
        ' Exactly one of the two F10 buttons is visible, and KeyDown picks F10's action by this
        ' visibility.
        btnPainelMesas.Visible = MireriaConfig.Modulos_HabilitarBar
        btnVendas.Visible = Not MireriaConfig.Modulos_HabilitarBar
        ' The KDS image appears only when the restaurant module is on and the opening type is the
        ' KDS panel.
        imgKDS.Visible = MireriaConfig.Modulos_HabilitarBar AndAlso MireriaConfig.BAR_TipoAberturaRestaurante = TipoAberturaRestaurante.PainelKDS
        btnPix.Visible = MireriaConfig.Pix_Ativado
        btnConsultarSefaz.Visible = MireriaConfig.NFCe_Ativado
        pnlMei.Visible = MireriaConfig.MEI_Ativado
        lbVersao_1.Text = $"Servidor: {MireriaConfig.ServidorTipo} - Versão do banco: {MireriaConfig.VersaoBancoRetaguarda}"
        ExibirNFCePendentes()
        ExibirContingencia()
        ' Handlers are attached to shared events here, and Load calls this once. A second call
        ' would attach them again, and every event would then run twice. PararExibicaoBriveVo
        ' takes them off.
        AddHandler DB.Util.IntegracaoBriveVoWorker.StatusAtualizacaoCache, AddressOf BriveVoStatus
        AddHandler DB.Util.IntegracaoBriveVoWorker.StatusProgressoGeral, AddressOf BriveVoProgressoGeral
        AddHandler DB.Util.IntegracaoBriveVoWorker.AtualizacaoCacheFinalizada, AddressOf BriveVoFinalizado
        AddHandler DB.Util.IntegracaoBriveVoWorker.AtualizacaoCacheCancelada, AddressOf BriveVoCancelado
    End Sub

    ''' <summary>The shared events let go of the window as it closes, or is disposed without closing.</summary>
    Private Sub PararExibicaoBriveVo(sender As Object, e As EventArgs) Handles Me.FormClosed, Me.Disposed
        ' RemoveHandler matches this instance's delegates. It runs on both FormClosed and
        ' Disposed, and the second removal finds nothing and does nothing.
        RemoveHandler DB.Util.IntegracaoBriveVoWorker.StatusAtualizacaoCache, AddressOf BriveVoStatus
        RemoveHandler DB.Util.IntegracaoBriveVoWorker.StatusProgressoGeral, AddressOf BriveVoProgressoGeral
        RemoveHandler DB.Util.IntegracaoBriveVoWorker.AtualizacaoCacheFinalizada, AddressOf BriveVoFinalizado
        RemoveHandler DB.Util.IntegracaoBriveVoWorker.AtualizacaoCacheCancelada, AddressOf BriveVoCancelado
    End Sub

    ''' <summary>The step of the back office's update (raised on the worker's thread) and its count.</summary>
    Private Sub BriveVoStatus(acaoAtual As String, percentual As Double, total As Long, style As ProgressBarStyle)
        ' The worker raises this off the UI thread. BeginInvoke queues the same call onto the UI
        ' thread without blocking the worker, and there InvokeRequired is False, so the body runs.
        If InvokeRequired Then
            BeginInvoke(Sub() BriveVoStatus(acaoAtual, percentual, total, style))
            Return
        End If
        lbBriveVoStatus.Text = acaoAtual
        lbBriveVoStatus.Visible = True
        ProgressBarBriveVoStatus.Style = style
        MostrarProgresso(ProgressBarBriveVoStatus, percentual, total)
    End Sub

    ''' <summary>
    ''' Same marshalling as BriveVoStatus, for the overall bar.
    ''' </summary>
    Private Sub BriveVoProgressoGeral(percentual As Double, total As Long)
        If InvokeRequired Then
            BeginInvoke(Sub() BriveVoProgressoGeral(percentual, total))
            Return
        End If
        MostrarProgresso(ProgressBarBriveVoStatusGeral, percentual, total)
    End Sub

    ''' <summary>A bar of the back office's update at percentual of total (kept within its bounds), shown.</summary>
    Private Shared Sub MostrarProgresso(barra As ProgressBar, percentual As Double, total As Long)
        ' Maximum is never below 1, so a total of 0 still gives a valid bar.
        barra.Maximum = CInt(Math.Max(1, total))
        ' percentual is measured against total, not against 100, and clamped into 0..Maximum. With
        ' total 200, a value of 250 gives 200 and -5 gives 0. With total 0, a value of 0.5 gives
        ' Maximum 1 and CInt(0.5) = 0 under banker's rounding.
        barra.Value = CInt(Math.Max(0, Math.Min(barra.Maximum, percentual)))
        barra.Visible = True
    End Sub

    ''' <summary>
    ''' Hides the status text and both bars once the worker reports the update finished, marshalled
    ''' like the others.
    ''' </summary>
    Private Sub BriveVoFinalizado()
        If InvokeRequired Then
            BeginInvoke(Sub() BriveVoFinalizado())
            Return
        End If
        lbBriveVoStatus.Visible = False
        ProgressBarBriveVoStatus.Visible = False
        ProgressBarBriveVoStatusGeral.Visible = False
    End Sub

    ''' <summary>A cancelled update leaves its reason at the foot.</summary>
    Private Sub BriveVoCancelado(erro As String)
        If InvokeRequired Then
            BeginInvoke(Sub() BriveVoCancelado(erro))
            Return
        End If
        ' The error text replaces the last step's text, and both bars are hidden.
        lbBriveVoStatus.Text = erro
        lbBriveVoStatus.Visible = True
        ProgressBarBriveVoStatus.Visible = False
        ProgressBarBriveVoStatusGeral.Visible = False
    End Sub

    ''' <summary>The red button over the notes issued in contingency and not sent yet, with NFC-e on.</summary>
    Private Sub ExibirNFCePendentes()
        ' A failed pending-notes query is logged, and the button keeps whatever visibility it had.
        Try
            ' AndAlso skips the pending-notes query when NFC-e is off.
            btnNFCePendente.Visible = MireriaConfig.NFCe_Ativado AndAlso Utils.NFCeUtils.GetNotasPendentes().Any()
        Catch ex As Exception
            LogException.Main(ex, "", True)
        End Try
    End Sub

    ''' <summary>The NFC-e in contingency (NFCe_TipoEmissao 9): its sign and SEFAZ OFFLINE.</summary>
    Private Sub ExibirContingencia()
        ' One flag drives all three controls, so they always appear and disappear together.
        Dim contingencia = MireriaConfig.NFCe_Ativado AndAlso MireriaConfig.NFCe_TipoEmissao = 9
        lbNFCeServidorOFFLINE.Visible = contingencia
        lblOfflineSefaz.Visible = contingencia
        pbAlertSefazOffline.Visible = contingencia
    End Sub

    ''' <summary>
    ''' The function keys the buttons name. A scanner types its code and Enter: the characters
    ''' gather in codigoBarra (KeyPress) and Enter starts the sale of that item.
    ''' </summary>
    Private Sub frmPrincipal_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Each key calls the Click handler directly, so a hidden button's action still runs. Only
        ' F8 and F10 check first, and handlers such as btnNFCe_Click guard themselves.
        Select Case e.KeyCode
            Case Keys.F1
                btnIniciarVenda_Click(btnIniciarVenda, EventArgs.Empty)
            Case Keys.F2
                btnGerenciarTef_Click(btnGerenciarTef, EventArgs.Empty)
            Case Keys.F3
                btnMenuFiscal_Click(btnMenuFiscal, EventArgs.Empty)
            Case Keys.F4
                btnTrocarUsuario_Click(btnTrocarUsuario, EventArgs.Empty)
            Case Keys.F5
                btnConsultar_Click(btnConsultar, EventArgs.Empty)
            Case Keys.F6
                btnClientes_Click(btnClientes, EventArgs.Empty)
            Case Keys.F7
                btnDelivery_Click(btnDelivery, EventArgs.Empty)
            Case Keys.F8
                ' btnPix is hidden without Pix_Ativado, so the key checks the same setting.
                If MireriaConfig.Pix_Ativado Then btnPix_Click(btnPix, EventArgs.Empty)
            Case Keys.F9
                btnNFCe_Click(btnNFCe, EventArgs.Empty)
            Case Keys.F10
                If btnPainelMesas.Visible Then
                    btnPainelMesas_Click(btnPainelMesas, EventArgs.Empty)
                ElseIf btnVendas.Visible Then
                    btnVendas_Click(btnVendas, EventArgs.Empty)
                End If
            Case Keys.F11
                btnFuncoes_Click(btnFuncoes, EventArgs.Empty)
            Case Keys.F12
                btnSair_Click(btnSair, EventArgs.Empty)
            Case Keys.Enter
                ' An Enter with nothing gathered does nothing, but it is still marked handled
                ' below.
                If Not String.IsNullOrEmpty(codigoBarra) Then
                    ProcessarLeituraCodigoBarras()
                    ' The buffer is emptied whether or not the read matched. A 10-character read
                    ' fits no length and is dropped.
                    codigoBarra = String.Empty
                End If
            Case Else
                ' Unmapped keys leave without setting Handled, so they go on to their usual
                ' handling.
                Exit Sub
        End Select
        e.Handled = True
    End Sub

    Private Sub frmPrincipal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        ' Enter's character is not a letter or digit, so it never joins the code. Keys typed by
        ' hand before a scan do join it: one stray letter plus a 13-digit code makes 14 characters
        ' and goes to the 14-character lookup.
        If Char.IsLetterOrDigit(e.KeyChar) Then codigoBarra &= e.KeyChar
    End Sub

    Private Sub btnIniciarVenda_Click(sender As Object, e As EventArgs) Handles btnIniciarVenda.Click
        ' Each screen opens modal with this window as owner, and Using disposes it once it closes.
        Using frm As New frmVendasCaixa
            frm.ShowDialog(Me)
        End Using
    End Sub

    ''' <summary>F7: the delivery manager with the marketplaces under Modulos_DeliveryNovo, else the older phone-order screen.</summary>
    Private Sub btnDelivery_Click(sender As Object, e As EventArgs) Handles btnDelivery.Click
        ' Modulos_DeliveryNovo decides which delivery screen opens.
        If MireriaConfig.Modulos_DeliveryNovo Then
            Using frm As New frmDeliveryManager
                frm.ShowDialog(Me)
            End Using
        Else
            Using frm As New frmBarDelivery(TipoFormularioLancamento.Delivery)
                frm.ShowDialog(Me)
            End Using
            ' F12 on the phone-order screen closes it for the delivery manager.
            If frmBarDelivery.AbrirGerenciamento Then
                Using frm As New frmDeliveryManager
                    frm.ShowDialog(Me)
                End Using
            End If
        End If
    End Sub

    ''' <summary>The clients' register, with its searches (by code, phone and the list).</summary>
    Private Sub btnClientes_Click(sender As Object, e As EventArgs) Handles btnClientes.Click
        Using frm As New frmClienteCadastro(True)
            frm.ShowDialog(Me)
        End Using
    End Sub

    ''' <summary>
    ''' A Pix transfer out of the store's AlrarelPay balance to a registered account, its receipt
    ''' printed; a supervisor's password first when the settings ask for it.
    ''' </summary>
    Private Sub btnPix_Click(sender As Object, e As EventArgs) Handles btnPix.Click
        ' Any result but OK, including closing the password box, cancels the transfer.
        If MireriaConfig.Pix_SolicitarSenhaTransferencia Then
            Using senha As New frmSenhaSupervisor(frmSenhaSupervisor.TipoVendedor.SUPERVISORES)
                If senha.ShowDialog(Me) <> DialogResult.OK Then Return
            End Using
        End If
        Visao.Pix.FrmPixTransferir.StartDialog()
    End Sub

    ''' <summary>
    ''' F10 PAINEL MESAS: the screen that BAR_TipoAberturaRestaurante names (the tables' panel by default).
    ''' </summary>
    Private Sub btnPainelMesas_Click(sender As Object, e As EventArgs) Handles btnPainelMesas.Click, BotaoSemFoco2.Click
        ' Also wired to BotaoSemFoco2, which gets the same behaviour.
        Dim tela As Form
        Select Case MireriaConfig.BAR_TipoAberturaRestaurante
            ' With touch screen on, the touch entry screen opens as the support screen, with the
            ' logged seller's ID as operator, or 0 with nobody logged. CType gives both branches
            ' of If the common type Form.
            Case Configuracao.Modelos.Tipos.TipoAberturaRestaurante.TelaApoio : tela = If(MireriaConfig.Modulos_TouchScreen, New frmBarTouchLancamento(frmBarTouchLancamento.TipoTelaLancamento.APOIO, Operador:=If(Sessao.VendedorLogado?.ID, 0)), CType(New frmBarLancamento(), Form))
            Case Configuracao.Modelos.Tipos.TipoAberturaRestaurante.PainelCozinha : tela = New frmCozinha()
            Case Configuracao.Modelos.Tipos.TipoAberturaRestaurante.PainelChamada : tela = New frmPainelChamada()
            ' The KDS case hands over to imgKDS_Click and returns before Using, since tela is not
            ' assigned on this path.
            Case Configuracao.Modelos.Tipos.TipoAberturaRestaurante.PainelKDS : imgKDS_Click(sender, e) : Return
            ' Any other opening type, the default included, opens the tables' panel.
            Case Else : tela = New frmBar()
        End Select
        Using tela
            tela.ShowDialog(Me)
        End Using
    End Sub

    Private Sub imgKDS_Click(sender As Object, e As EventArgs) Handles imgKDS.Click
        ' The panel and its configuration read the sectors' KDS panels from BAR_SetoresImpressao: the sectors the program holds.
        MireriaConfig.BAR_SetoresImpressao = JsonConvert.SerializeObject(DataManager.Util.ControleFactory(Of DataManager.Modelo.RestauranteSetor).GetLocal.BuscarTodos())
        ' The pending orders are loaded before the panel is built, and the panel receives them in
        ' its constructor.
        Using tela As New KDS.frmKDSPainel(KDS.Service.CarregarPedidos())
            tela.ShowDialog(Me)
        End Using
    End Sub

    Private Sub btnConsultar_Click(sender As Object, e As EventArgs) Handles btnConsultar.Click
        Using frm As New frmPesquisa
            frm.ShowDialog(Me)
        End Using
    End Sub

    ''' <summary>
    ''' The sales of the day; the one chosen is only looked at here.
    ''' </summary>
    Private Sub btnVendas_Click(sender As Object, e As EventArgs) Handles btnVendas.Click
        Using frm As New frmCarregarVenda(True)
            frm.ShowDialog(Me)
        End Using
    End Sub

    ''' <summary>
    ''' The SAT's menu when the SAT is on; else the fiscal printer's menu, only when no NFC-e or MEI
    ''' mode is on (as frmPesquisa's F3).
    ''' </summary>
    Private Sub btnMenuFiscal_Click(sender As Object, e As EventArgs) Handles btnMenuFiscal.Click
        ' The SAT check wins. The fiscal-printer menu is reached only when SAT is off.
        If MireriaConfig.SAT_Ativado Then
            Using menuSat As New frmMenuSAT
                menuSat.ShowDialog(Me)
            End Using
            Return
        End If
        ' With NFC-e or MEI on, F3 ends here and does nothing.
        If MireriaConfig.NFCe_Ativado OrElse MireriaConfig.SAT_Ativado OrElse MireriaConfig.MEI_Ativado Then
            Return
        End If
        Using menu As New frmMenuFiscal
            menu.ShowDialog(Me)
        End Using
    End Sub

    ''' <summary>
    ''' The TEF's administrative menu, on the TEF the closing uses: the TEF API or the interactive
    ''' TEF (PayGo Web on its own, the others through TEF.Util's provider), else the TEF discado's
    ''' standard manager (its TEF_TDREQ/TEF_TDRESP folders: any network but HiperCard).
    ''' </summary>
    Private Sub btnGerenciarTef_Click(sender As Object, e As EventArgs) Handles btnGerenciarTef.Click
        Try
            ' Either the TEF API module or interactive TEF sends the call to TEF.Util. Only when
            ' both are off does the dial-up TEF's manager run.
            If MireriaConfig.Modulos_TEFApi Or MireriaConfig.TEF_Interativo_Ativado Then
                ' Option Compare Text makes this comparison ignore letter case.
                If MireriaConfig.TEF_Interativo_Ativado AndAlso MireriaConfig.TEF_InterativoTipo = "PAYGO" Then
                    TEF.Util.IniciarTefAdmPaygo()
                Else
                    TEF.Util.IniciarTefAdm()
                End If
            Else
                TEF.TEFDiscado.GetInstancia.IniciarAdministrativo(String.Empty)
            End If
        Catch ex As Exception
            ' Any TEF failure is logged and its message shown to the operator. The window stays
            ' usable.
            LogException.Main(ex)
            MessageBox.Show(Me, ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' The certificate is changed on the NFC-e settings; the one they name then (its file, else the
    ''' one installed under its subject) gives the validity the expiry banner follows.
    ''' </summary>
    Private Sub btnTrocarCertificadoDigital_Click(sender As Object, e As EventArgs) Handles btnTrocarCertificadoDigital.Click
        ' The settings dialog runs first, so the certificate read below is the one chosen there.
        AbrirFormConfigNFCe()
        Try
            ' If(a, b) falls back to the stored X509 certificate only when GetCertificateCurrent
            ' returns Nothing.
            Dim certificado = If(CertificateCloudInfoController.GetCertificateCurrent(MireriaConfig.NFCe_CertificadoArquivo, MireriaConfig.NFCe_CertificadoSenha), MireriaConfig.NFCe_X509Certificado)
            ' When neither certificate is found, the stored validity stays as it was.
            If certificado IsNot Nothing Then MireriaConfig.NFCe_X509CertificadoValidade = certificado.NotAfter
        Catch ex As Exception
            LogException.Main(ex)
        End Try
        ' False refreshes the banner from the new validity without opening the expiry dialog
        ' again.
        ValidarCertificado(False)
    End Sub

    ''' <summary>
    ''' Shows or hides the database-offline tip under the buttons; the error shown is reported to
    ''' the error-report service (wsReportarErros) apart from the window.
    ''' </summary>
    Private Sub btnExibirErro_Click(sender As Object, e As EventArgs) Handles btnExibirErro.Click
        lblErroConexao.Text = "Não foi possível conectar ao banco de dados, favor verificar a conexão com o servidor!"
        ' Each click toggles the tip. The error is reported only when the click shows the tip.
        tbLayDicaOffline.Visible = Not tbLayDicaOffline.Visible
        If tbLayDicaOffline.Visible Then
            ' The name and text are copied into locals first, so the background task never reads
            ' the form or its controls.
            Dim tela = Name, erro = lblErroConexao.Text
            ' The report runs on the thread pool and is not awaited. The click returns at once.
            Task.Run(Sub() wsReportarErros.ReportarErro.Enviar(tela, "btnExibirErro_Click", erro))
        End If
    End Sub

    Private Sub btnSair_Click(sender As Object, e As EventArgs) Handles btnSair.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Each tick checks the database server; the OFFLINE label, its sign and the button that shows
    ''' the error stay while it cannot be reached. The contingency signs and the pending notes'
    ''' button follow the NFC-e's state.
    ''' </summary>
    Private Sub tmrOffLine_Tick(sender As Object, e As EventArgs) Handles tmrOffLine.Tick
        ' The connection test runs on the UI thread at every tick.
        Dim online = Utils.ConexaoServidorUtils.ConectaComServidor()
        btnExibirErro.Visible = Not online
        pbAlertBDOffline.Visible = Not online
        ' Recomputed every tick, so a contingency switched on or off elsewhere shows here.
        ExibirContingencia()
        ' Offline, the tip stays as the operator left it and the pending-notes query is skipped.
        ' Once online, the tip is hidden and the button refreshed.
        If online Then
            tbLayDicaOffline.Visible = False
            ExibirNFCePendentes()
        End If
    End Sub

    Private Sub btnTrocarUsuario_Click(sender As Object, e As EventArgs) Handles btnTrocarUsuario.Click
        Using login As New frmLogin
            ' Only a successful login refreshes the foot line. A cancelled one leaves the previous
            ' user shown.
            If login.ShowDialog(Me) = DialogResult.OK Then ExibirUsuarioLogado()
        End Using
    End Sub

    ''' <summary>
    ''' The settings on their NFC-e page (as the closing screen's F12 opens them).
    ''' </summary>
    Private Sub AbrirFormConfigNFCe()
        ' The initializer sets ConfiguracaoNFCe and Tag before ShowDialog, so the dialog opens on
        ' its NFC-e page.
        Using frmNFCeConfig As New Visao.Configuracoes.frmConfig With {.ConfiguracaoNFCe = True, .Tag = "NFCe"}
            frmNFCeConfig.ShowDialog(Me)
        End Using
    End Sub

    ''' <summary>
    ''' F9: the NFC-e manager (the day's notes, sending the pending ones, cancelling, voiding,
    ''' reprinting), when NFC-e is on.
    ''' </summary>
    Private Sub btnNFCe_Click(sender As Object, e As EventArgs) Handles btnNFCe.Click
        If Not MireriaConfig.NFCe_Ativado Then Return
        Using frm As New frmNFCeApi
            frm.ShowDialog(Me)
        End Using
        ' Notes may have been sent or cancelled in the manager, so the pending button is
        ' reevaluated on return.
        ExibirNFCePendentes()
    End Sub

    ''' <summary>The NFC-e manager on the notes still pending (issued in contingency, not sent yet).</summary>
    Private Sub btnNFCePendente_Click(sender As Object, e As EventArgs) Handles btnNFCePendente.Click
        ' The manager is given the pending list read at the moment of the click.
        Using frm As New frmNFCeApi(Utils.NFCeUtils.GetNotasPendentes())
            frm.ShowDialog(Me)
        End Using
        ExibirNFCePendentes()
    End Sub

    ''' <summary>The SEFAZ's status for the store's state, and whether the terminal issues in contingency.</summary>
    Private Sub btnConsultarSefaz_Click(sender As Object, e As EventArgs) Handles btnConsultarSefaz.Click
        Dim status As String
        Try
            ' The wait cursor covers the service call, and Finally restores it even when the call
            ' throws.
            Cursor = Cursors.WaitCursor
            status = Utils.NFCeUtils.ConsultarStatusServico()
        Catch ex As Exception
            LogException.Main(ex, "", True)
            ' On failure the exception's message takes the place of the status in the box below.
            status = ex.Message
        Finally
            Cursor = Cursors.Default
        End Try
        ' Contingency is read from the settings, not from the query, so it shows even when the
        ' query failed.
        Dim contingencia = If(MireriaConfig.NFCe_TipoEmissao = 9,
            String.Format("Emissão em contingência desde {0}: {1}", MireriaConfig.NFCe_DataHoraContigencia, MireriaConfig.NFCe_MotivoContigencia),
            "Emissão normal (fora de contingência).")
        MessageBox.Show(Me, "SEFAZ: " & status & Environment.NewLine & contingencia, "Status SEFAZ", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Recovery runs only with NFC-e on and only when Serializador.Validou is True. The recovered
    ''' goods and client reopen the sale screen.
    ''' </summary>
    Private Sub TesteHouveTravamentoVenda()
        If MireriaConfig.NFCe_Ativado Then
            ' This turns off, for the whole process and from here on, the exception WinForms
            ' raises when a control is used from a thread other than its own.
            CheckForIllegalCrossThreadCalls = False
            If Serializador.Validou Then
                Try
                    ' Goods go in before the client. The scanner paths give the same constructor a
                    ' queue holding only the item list.
                    Dim filaVenda As New Queue(Of Object)
                    filaVenda.Enqueue(Serializador.GetMercadorias)
                    filaVenda.Enqueue(Serializador.GetCliente)
                    Dim frmVendasCaixa As New frmVendasCaixa(filaVenda)
                    frmVendasCaixa.ShowDialog(Me)
                Catch ex As Exception
                    LogException.Main(ex)
                    MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End Try
            End If
        End If
    End Sub

    Private Sub ValidarInformacoesNFCe()
        If Not MireriaConfig.NFCe_Ativado Then
            Exit Sub
        End If

        ' Missing either the CSC or its order number triggers the help message and then opens the
        ' NFC-e settings.
        If String.IsNullOrEmpty(MireriaConfig.NFCe_CSC) Or String.IsNullOrEmpty(MireriaConfig.NFCe_OrdemCSC) Then
            ' With no help messages loaded, no entry is added. The lookup below then returns
            ' Nothing and nothing is shown.
            If Sessao.MensagemAjudaHelper().Mensagens IsNot Nothing Then
                ' Matching by code, case-insensitively, means repeated calls add the entry only
                ' once.
                If Sessao.MensagemAjudaHelper().Mensagens.Mensagens.Where(Function(c) c.CodigoErro.Equals("CSC-9999", StringComparison.OrdinalIgnoreCase)).Count = 0 Then
                    Dim item As New ItemMensagem
                    item.CodigoErro = "CSC-9999"

                    item.CodigoFaq = "1"
                    item.CodigoProduto = Tipos.Produto.Mireria
                    ' The text comes from the settings, not from the help service.
                    item.Mensagem = MireriaConfig.NFCe_MensagemCSC
                    Sessao.MensagemAjudaHelper().Mensagens.Mensagens.Add(item)
                End If
            End If
            ' Without the help messages (service out of reach) there is no message to show.
            Using frmMensagem As Form = Sessao.MensagemAjudaHelper().ExibirFormularioMensagem("CSC-9999")
                If frmMensagem IsNot Nothing Then frmMensagem.ShowDialog()
            End Using

            ' The settings open after the message closes, so the operator can fill in the CSC.
            AbrirFormConfigNFCe()
        End If

        ' VB's = treats Nothing as an empty string. With no store logged and an empty NFCe_CNPJ,
        ' the two are equal and the check is skipped.
        If Not MireriaConfig.NFCe_CNPJ = Sessao.EmpresaLogada?.CNPJ Then
            ' AndAlso keeps the Where from running on a missing message list.
            If Not IsNothing(Sessao.MensagemAjudaHelper().Mensagens) AndAlso Sessao.MensagemAjudaHelper().Mensagens.Mensagens.Where(Function(c) c.CodigoErro.Equals("CSC-9991", StringComparison.OrdinalIgnoreCase)).Count = 0 Then
                Dim item As New ItemMensagem
                item.CodigoErro = "CSC-9991"
                item.CodigoFaq = ""
                item.CodigoProduto = Tipos.Produto.Mireria
                item.Mensagem = MireriaConfig.NFCe_MensagemCNPJ
                Sessao.MensagemAjudaHelper().Mensagens.Mensagens.Add(item)
            End If

            ' The message is shown only when a help list exists. It holds the CNPJ entry, which
            ' was added above if missing.
            If Not IsNothing(Sessao.MensagemAjudaHelper().Mensagens) Then
                Using frmMensagem As Form = Sessao.MensagemAjudaHelper().ExibirFormularioMensagem("CSC-9991")
                    frmMensagem.ShowDialog()
                End Using
            End If

            Exit Sub

        End If

    End Sub

    ''' <summary>
    ''' Adopts cloud certificate credentials from the store's record when the settings lack them,
    ''' then fetches the current certificate and stores its file, password, subject and validity in
    ''' the settings, the local store record and the server's record.
    ''' </summary>
    Private Sub CertificateCloudUpdate()
        ' With database version below 57 nothing is done.
        If SQLCreator.VersaoBanco < 57 Then
            Return
        End If
        ' The settings count as cloud only with the flag on and both client ID and secret filled.
        Dim is_certificateCloud = MireriaConfig.NFCe_IsCertificateCloud
        If is_certificateCloud Then
            is_certificateCloud = Not String.IsNullOrEmpty(MireriaConfig.NFCe_CertificateCloudClientId)
            is_certificateCloud = is_certificateCloud And Not String.IsNullOrEmpty(MireriaConfig.NFCe_CertificateCloudClientSecret)
        End If
        Dim compra As Empresa = Me.GetIntegrarLojasAtual()
        ' And evaluates both sides, and both are plain Booleans. When the settings are not cloud
        ' but the store record has cloud on, its ID, secret and file are copied in, the
        ' installed-certificate flag is cleared and the settings are saved.
        If (Not is_certificateCloud) And (Not IsNothing(compra)) Then
            is_certificateCloud = compra.CertificadoDigital_NuvemAtivada
            If is_certificateCloud Then
                MireriaConfig.NFCe_IsCertificateCloud = is_certificateCloud
                MireriaConfig.NFCe_CertificadoInstalado = Not is_certificateCloud

                MireriaConfig.NFCe_CertificateCloudClientId = compra.CertificadoDigital_ID
                MireriaConfig.NFCe_CertificateCloudClientSecret = compra.CertificadoDigital_Secret
                MireriaConfig.NFCe_CertificadoArquivo = compra.CertificadoDigital_Arquivo

                SalvarConfiguracaoBase()
            End If
        End If
        ' Cloud in neither place ends the method with the settings untouched.
        If Not is_certificateCloud Then
            Return
        End If

        ' On a cloud server, the settings' credentials overwrite the record's in memory before the
        ' lookup uses it.
        If MireriaConfig.ServidorTipo = TipoServidor.Nuvem AndAlso Not IsNothing(compra) Then
            compra.CertificadoDigital_ID = MireriaConfig.NFCe_CertificateCloudClientId
            compra.CertificadoDigital_Secret = MireriaConfig.NFCe_CertificateCloudClientSecret
            compra.CertificadoDigital_Arquivo = MireriaConfig.NFCe_CertificadoArquivo
        End If

        ' Without a server record, the session's store is used for the lookup.
        If IsNothing(compra) Then
            compra = Sessao.EmpresaLogada
        End If
        Dim certificateItem = CertificateCloudInfoController.GetCertificateCorrect(compra)

        ' No certificate found means only the warning. The settings keep their previous
        ' certificate.
        If (IsNothing(certificateItem)) Then
            MessageBox.Show(Me, "O Certificado Digital não está configurado corretamente!", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
        End If

        If (Not IsNothing(compra)) Then
            ' A record present but no file returned stops here, before the record or the settings
            ' change.
            If IsNothing(certificateItem.CertificadoArquivoBase64) Then
                Return
            End If
            ' File and password are saved to the local record and then the server record, each in
            ' its own Try, so a failure on one side does not stop the other.
            compra.CertificadoDigital_Arquivo = certificateItem.CertificadoArquivoBase64
            compra.CertificadoDigital_Senha = certificateItem.CertificadoSenha
            Try
                Dim controle = ControleFactory(Of Empresa).GetLocal
                controle.Atualizar(compra)
            Catch ex As Exception
                LogException.Main(ex)
            End Try
            Try
                Dim controle = ControleFactory(Of Empresa).GetServer
                controle.Atualizar(compra)
            Catch ex As Exception
                LogException.Main(ex)
            End Try
        End If
        ' When both records were missing, only this block stores the certificate, in the settings.
        Try
            MireriaConfig.NFCe_Certificado = certificateItem.CertificadoSubject
            MireriaConfig.NFCe_CertificadoArquivo = certificateItem.CertificadoArquivoBase64
            MireriaConfig.NFCe_CertificadoSenha = certificateItem.CertificadoSenha
            MireriaConfig.NFCe_X509Certificado = certificateItem.CertificadoX509
            MireriaConfig.NFCe_X509CertificadoValidade = certificateItem.CertificateCloudValidaty
            SalvarConfiguracaoBase()
        Catch ex As Exception
            LogException.Main(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Serializes a new MireriaConfig and writes the JSON into the first active configuration row
    ''' whose EnderecoMAC is this computer's. With no such row, nothing is saved.
    ''' </summary>
    Private Sub SalvarConfiguracaoBase()
        Dim stringConexao As String = StringConexaoFactory.GetDefaultStringConnectionRemoto
        Dim controleECFConfig As New ControleECFConfig(stringConexao)
        Dim configuracao As MireriaConfig = New MireriaConfig
        Dim jsonString As String = JsonConvert.SerializeObject(configuracao)
        Dim end_mac As String = GetEnderecoMAC()
        ' Rows marked Desativar are ignored, so a disabled row for the same address is never
        ' written.
        Dim listaBase As List(Of ECFConfig) = controleECFConfig.BuscarByField("EnderecoMAC", end_mac).Where(Function(f) f.Desativar = False).ToList
        If listaBase.Count > 0 Then
            listaBase.FirstOrDefault.PDVConfig = jsonString
            controleECFConfig.Atualizar(listaBase.FirstOrDefault)
        End If
    End Sub

    ''' <summary>
    ''' Returns the physical address of the first adapter whose PNPDeviceID contains PCI or USB in
    ''' any case, as hex digits without separators, such as "001122334455". When none matches, the
    ''' computer's name comes back instead, so the configuration row is keyed by name.
    ''' </summary>
    Private Function GetEnderecoMAC() As String
        Try
            Dim possuiEnderecoMAC As Boolean = False
            For Each adaptadorRede As System.Net.NetworkInformation.NetworkInterface In Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces
                ' The WMI properties of adapters whose name or description fits this interface's
                ' description.
                For Each propertyData As Management.PropertyData In GetPropriedadesPlacadeRede(adaptadorRede.Description)
                    If "PNPDeviceID" = propertyData.Name Then
                        Dim nomePCI As String = String.Empty
                        If Not String.IsNullOrEmpty(CStr(propertyData.Value)) Then
                            nomePCI = CStr(propertyData.Value)
                        End If
                        ' InStr is 1-based and returns 0 when the text is absent. An ID starting
                        ' with ROOT contains neither and is skipped.
                        possuiEnderecoMAC = InStr(nomePCI, "PCI", CompareMethod.Text) > 0 Or InStr(nomePCI, "USB", CompareMethod.Text) > 0
                        If possuiEnderecoMAC Then
                            Return adaptadorRede.GetPhysicalAddress.ToString
                        End If
                    End If
                Next
            Next

            Return My.Computer.Name
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Collects every WMI property of each adapter whose Name or Description appears inside the
    ''' given text, ignoring case. More than one adapter can match, and the list then holds all
    ''' their properties.
    ''' </summary>
    Private Function GetPropriedadesPlacadeRede(NomePlacadeRede As String) As List(Of Management.PropertyData)
        Dim propertyDatas As New List(Of Management.PropertyData)
        ' The format string has no placeholder, so the query lists every adapter. The matching is
        ' done in the loop below.
        Dim QueryBD As String = String.Format("select * from Win32_NetworkAdapter ", NomePlacadeRede)
        ' Both Using blocks release the WMI searcher and its result collection once the loop is
        ' done.
        Using mWmi As New Management.ManagementObjectSearcher(QueryBD)
        Using resultados As Management.ManagementObjectCollection = mWmi.Get
        For Each d As Management.ManagementObject In resultados
            If InStr(NomePlacadeRede, CStr(d.Item("Name")), CompareMethod.Text) > 0 Or InStr(NomePlacadeRede, CStr(d.Item("Description")), CompareMethod.Text) > 0 Then
                For Each propertyData As Management.PropertyData In d.Properties
                    propertyDatas.Add(propertyData)
                Next
            End If
        Next
        End Using
        End Using
        Return propertyDatas
    End Function


    ''' <summary>
    ''' Looks up the server's store record with the session store's CNPJ. Single quotes are doubled
    ''' so they stay inside the SQL literal. Any failure, a missing session store included, is
    ''' logged and gives Nothing.
    ''' </summary>
    Private Function GetIntegrarLojasAtual() As Empresa
        Dim compra As Empresa

        Try
            compra = GetControleIntegrarLojasRede.BuscarByWhere($"[CNPJ] LIKE '{Replace(Sessao.EmpresaLogada.CNPJ, "'", "''")}'").FirstOrDefault
        Catch ex As Exception
            LogException.Main(ex)
        End Try

        Return compra
    End Function

    Private Function GetControleIntegrarLojasLocal() As ControleEmpresa
        GetControleIntegrarLojasLocal = ControleFactory(Of Empresa).GetLocal
    End Function

    ''' <summary>
    ''' The server-side store controller. The lookups above go to the server, not the local copy.
    ''' </summary>
    Private Function GetControleIntegrarLojasRede() As ControleEmpresa
        GetControleIntegrarLojasRede = ControleFactory(Of Empresa).GetServer
    End Function

    ''' <summary>
    ''' Returns Nothing when NFC-e is off and True otherwise, always after hiding the banner first.
    ''' The banner is shown again only when the certificate is inside the warning window.
    ''' </summary>
    Public Function ValidarCertificado(Optional exibirForm As Boolean = True)

        tblLayoutDadosCertificado.Visible = False
        If Not MireriaConfig.NFCe_Ativado Then
            Return Nothing
        End If

        ' Days from now until the stored validity. It is negative once the certificate has
        ' expired.
        Dim data_cert As Integer = DateDiff(DateInterval.Day, DateTime.Now, MireriaConfig.NFCe_X509CertificadoValidade)

        ' With a 30-day threshold and 10 days left, the dialog opens (when asked) and the banner
        ' reads "10 DIAS.". Format pads 5 to "05" and an expired -3 to "-03".
        If data_cert < CInt(MireriaConfig.NFCe_CertificadoDiasParaExpirar) Then
            If exibirForm Then
                Dim frm As New frmCertificadoValidacao(data_cert)
                frm.ShowDialog(Me)
            End If
            lblCertificadoExpirandoDias.Text = String.Format("{0} DIAS.", Format(data_cert, "00"))
            tblLayoutDadosCertificado.Visible = True
        End If

        ' A newer certificate on the store's record is looked for even when no banner was shown.
        VerificarNovosCertificados()

        Return True
    End Function

    ''' <summary>
    ''' A certificate put on the store's record (back office) that lasts longer than the one in
    ''' use replaces it in the settings, and the expiry banner goes.
    ''' </summary>
    Private Sub VerificarNovosCertificados()
        Dim loja As Empresa = GetIntegrarLojasAtual()
        ' Nothing happens without a record, without a file on it, or when its file is the one
        ' already in use.
        If loja Is Nothing OrElse String.IsNullOrEmpty(loja.CertificadoDigital_Arquivo) OrElse loja.CertificadoDigital_Arquivo = MireriaConfig.NFCe_CertificadoArquivo Then
            Return
        End If
        Dim certificado = CertificateCloudInfoController.GetCertificateCurrent(loja.CertificadoDigital_Arquivo, loja.CertificadoDigital_Senha)
        ' Only a certificate whose NotAfter is strictly later than the current validity replaces
        ' it.
        If certificado Is Nothing OrElse certificado.NotAfter <= MireriaConfig.NFCe_X509CertificadoValidade Then
            Return
        End If
        Try
            MireriaConfig.NFCe_Certificado = certificado.Subject
            MireriaConfig.NFCe_CertificadoArquivo = loja.CertificadoDigital_Arquivo
            MireriaConfig.NFCe_CertificadoSenha = loja.CertificadoDigital_Senha
            MireriaConfig.NFCe_X509Certificado = certificado
            MireriaConfig.NFCe_X509CertificadoValidade = certificado.NotAfter
            SalvarConfiguracaoBase()
        Catch ex As Exception
            LogException.Main(ex)
        End Try
        ' With a 30-day threshold and a replacement valid 200 more days, the banner hides. When
        ' the replacement is still inside the window, the banner stays and keeps the old day
        ' count.
        If DateDiff(DateInterval.Day, DateTime.Now, certificado.NotAfter) >= CInt(MireriaConfig.NFCe_CertificadoDiasParaExpirar) Then
            tblLayoutDadosCertificado.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Reads the bonus-program credentials from a JSON object on the store's server record into the
    ''' QueroBonus settings. Without a record or JSON, the settings are left as they were.
    ''' </summary>
    Private Sub ConfigurarQueroBonus()
        Dim compra As Empresa = GetIntegrarLojasAtual()

        If compra Is Nothing Then
            Exit Sub
        End If

        If String.IsNullOrEmpty(compra.QueroBonus_JsonConfig) Then
            Exit Sub
        End If

        ' JObject.Parse raises on text that is not a JSON object, and nothing in this method
        ' catches it.
        Dim jsonConfig As JObject = JObject.Parse(compra.QueroBonus_JsonConfig)

        MireriaConfig.QueroBonus_ClientId = CStr(jsonConfig("client_id"))
        MireriaConfig.QueroBonus_ClientSecret = CStr(jsonConfig("client_secret"))

    End Sub

#Region "CODIGO DE BARRAS"

    ''' <summary>
    ''' Each length is tested in turn. A read has only one length, and a match empties the buffer,
    ''' so at most one lookup runs per Enter.
    ''' </summary>
    Public Sub ProcessarLeituraCodigoBarras()
        If Me.codigoBarra.Length = TAMANHO_CODIGO14 Then
            IniciarVendaPorLeitura14Caracteres()
        End If

        If Me.codigoBarra.Length = TAMANHO_CODIGO Then
            IniciarVendaPorLeitura()
        End If

        If codigoBarra.Length = TAMANHO_CODIGO12 Then
            IniciarVendaPorLeitura12Caracteres()
        End If

        If codigoBarra.Length = 8 Then
            IniciarVendaPorLeitura8Caracteres()
        End If


    End Sub

    ''' <summary>
    ''' Looks up an 8-character read in the local database by the configured field and opens the
    ''' sale screen with the first match. It does nothing when automatic start on scan is off or
    ''' nothing matches.
    ''' </summary>
    Private Sub IniciarVendaPorLeitura8Caracteres()
        If Not MireriaConfig.Vendas_IniciarAutomaticamenteDetectarItem Then
            Exit Sub
        End If

        Dim campoPesquisa As String
        Try

            If Not codigoBarra.Length = 8 Then
                Exit Sub
            End If

            Dim fabrica As New ControleMercadoria(StringConexaoFactory.GetDefaultStringConnectionLocal)
            ' The search type picks the column the read is compared against: ID, barcode or
            ' reference.
            Select Case MireriaConfig.Vendas_TipoPesquisa
                Case TipoPesquisa.Codigo
                    campoPesquisa = "ID"
                Case TipoPesquisa.CodigoBarra
                    campoPesquisa = "CodigoBarra"
                Case TipoPesquisa.Referencia
                    campoPesquisa = "Referencia"
            End Select

            ' The lookup uses the local database, so it works while the server is offline.
            Dim mercadorias As List(Of Mercadoria) = fabrica.BuscarByField(campoPesquisa, codigoBarra)

            ' With no match the buffer is left, and KeyDown empties it right after.
            If mercadorias.Count < 1 Then
                Exit Sub
            End If
            ' The buffer is emptied before the sale window opens, so keys typed there do not land
            ' in a stale read.
            codigoBarra = String.Empty
            ' The sale starts with the first match as a single item: quantity 1, index 1, and
            ' price and gross price both taken from PrecoVenda.
            Dim item As New PedidoItem
            item.Mercadoria = mercadorias(0)
            item.Preco = mercadorias(0).PrecoVenda
            item.PrecoBruto = mercadorias(0).PrecoVenda
            item.Indice = 1
            item.Quantidade = 1
            Dim itens As List(Of PedidoItem) = New List(Of PedidoItem)
            itens.Add(item)
            Dim filaItens As Queue(Of Object) = New Queue(Of Object)
            ' The queue holds only the item list. The recovered-sale path also queues a client.
            filaItens.Enqueue(itens)

            Dim vendas_caixa As New frmVendasCaixa(filaItens)
            vendas_caixa.ShowDialog(Me)
        Catch ex As Exception
            LogException.Main(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same lookup and sale as the 8-character path, for 13-character reads.
    ''' </summary>
    Private Sub IniciarVendaPorLeitura()
        If Not MireriaConfig.Vendas_IniciarAutomaticamenteDetectarItem Then
            Exit Sub
        End If

        Dim campoPesquisa As String
        Try

            If Not codigoBarra.Length = TAMANHO_CODIGO Then
                Exit Sub
            End If

            Dim fabrica As New ControleMercadoria(StringConexaoFactory.GetDefaultStringConnectionLocal)
            Select Case MireriaConfig.Vendas_TipoPesquisa
                Case TipoPesquisa.Codigo
                    campoPesquisa = "ID"
                Case TipoPesquisa.CodigoBarra
                    campoPesquisa = "CodigoBarra"
                Case TipoPesquisa.Referencia
                    campoPesquisa = "Referencia"
            End Select

            Dim mercadorias As List(Of Mercadoria) = fabrica.BuscarByField(campoPesquisa, codigoBarra)

            If mercadorias.Count < 1 Then
                Exit Sub
            End If
            codigoBarra = String.Empty
            Dim item As New PedidoItem
            item.Mercadoria = mercadorias(0)
            item.Preco = mercadorias(0).PrecoVenda
            item.PrecoBruto = mercadorias(0).PrecoVenda
            item.Indice = 1
            item.Quantidade = 1
            Dim itens As List(Of PedidoItem) = New List(Of PedidoItem)
            itens.Add(item)
            Dim filaItens As Queue(Of Object) = New Queue(Of Object)
            filaItens.Enqueue(itens)

            Dim vendas_caixa As New frmVendasCaixa(filaItens)
            vendas_caixa.ShowDialog(Me)
            ' Only this path returns focus to the window and puts it on btnMenuFiscal once the
            ' sale closes.
            Me.Focus()
            btnMenuFiscal.Focus()
        Catch ex As Exception
            LogException.Main(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Same lookup and sale for 12-character reads.
    ''' </summary>
    Private Sub IniciarVendaPorLeitura12Caracteres()
        If Not MireriaConfig.Vendas_IniciarAutomaticamenteDetectarItem Then
            Exit Sub
        End If

        ' Reference is the field used when the search type is none of the three cases.
        Dim campoPesquisa As String = "Referencia"
        Try

            If Not codigoBarra.Length = TAMANHO_CODIGO12 Then
                Exit Sub
            End If

            Dim fabrica As New ControleMercadoria(StringConexaoFactory.GetDefaultStringConnectionLocal)
            Select Case MireriaConfig.Vendas_TipoPesquisa
                Case TipoPesquisa.Codigo
                    campoPesquisa = "ID"
                Case TipoPesquisa.CodigoBarra
                    campoPesquisa = "CodigoBarra"
                Case TipoPesquisa.Referencia
                    campoPesquisa = "Referencia"
            End Select

            Dim mercadorias As List(Of Mercadoria) = fabrica.BuscarByField(campoPesquisa, codigoBarra)

            If mercadorias.Count < 1 Then
                Exit Sub
            End If
            codigoBarra = String.Empty
            Dim item As New PedidoItem
            item.Mercadoria = mercadorias(0)
            item.Preco = mercadorias(0).PrecoVenda
            item.PrecoBruto = mercadorias(0).PrecoVenda
            item.Indice = 1
            item.Quantidade = 1
            Dim itens As List(Of PedidoItem) = New List(Of PedidoItem)
            itens.Add(item)
            Dim filaItens As Queue(Of Object) = New Queue(Of Object)
            filaItens.Enqueue(itens)

            Dim vendas_caixa As New frmVendasCaixa(filaItens)
            vendas_caixa.ShowDialog(Me)
        Catch ex As Exception
            LogException.Main(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Same lookup and sale for 14-character reads, checked first in ProcessarLeituraCodigoBarras.
    ''' </summary>
    Private Sub IniciarVendaPorLeitura14Caracteres()
        If Not MireriaConfig.Vendas_IniciarAutomaticamenteDetectarItem Then
            Exit Sub
        End If

        ' As in the 12-character path, reference is the default field.
        Dim campoPesquisa As String = "Referencia"
        Try

            If (Not codigoBarra.Length = TAMANHO_CODIGO14) Then
                Exit Sub
            End If

            Dim fabrica As New ControleMercadoria(StringConexaoFactory.GetDefaultStringConnectionLocal)
            Select Case MireriaConfig.Vendas_TipoPesquisa
                Case TipoPesquisa.Codigo
                    campoPesquisa = "ID"
                Case TipoPesquisa.CodigoBarra
                    campoPesquisa = "CodigoBarra"
                Case TipoPesquisa.Referencia
                    campoPesquisa = "Referencia"
            End Select

            Dim mercadorias As List(Of Mercadoria) = fabrica.BuscarByField(campoPesquisa, codigoBarra)

            If mercadorias.Count < 1 Then
                Exit Sub
            End If
            codigoBarra = String.Empty
            Dim item As New PedidoItem
            item.Mercadoria = mercadorias(0)
            item.Preco = mercadorias(0).PrecoVenda
            item.PrecoBruto = mercadorias(0).PrecoVenda
            item.Indice = 1
            item.Quantidade = 1
            Dim itens As List(Of PedidoItem) = New List(Of PedidoItem)
            itens.Add(item)
            Dim filaItens As Queue(Of Object) = New Queue(Of Object)
            filaItens.Enqueue(itens)

            ' The one-item queue goes to the same constructor the crash-recovery path uses.
            Dim vendas_caixa As New frmVendasCaixa(filaItens)
            vendas_caixa.ShowDialog(Me)
        Catch ex As Exception
            LogException.Main(ex)
        End Try
    End Sub
#End Region

End Class
