Partial Class frmPrincipal
    Inherits System.Windows.Forms.Form

    'NOTA: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPrincipal))
        Me.lbWorker = New System.Windows.Forms.Label()
        Me.ProgressBarWorker = New System.Windows.Forms.ProgressBar()
        Me.tmrOffLine = New System.Windows.Forms.Timer(Me.components)
        Me.tbLayBotoes = New System.Windows.Forms.TableLayoutPanel()
        Me.pnPix = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.btnPix = New CalraRio.Mireria.Util.Controles.BotaoSemFoco()
        Me.BotaoSemFoco2 = New CalraRio.Mireria.Util.Controles.BotaoSemFoco()
        Me.pnbtnIniciarVenda = New System.Windows.Forms.Panel()
        Me.btnIniciarVenda = New CalraRio.Mireria.Util.Controles.BotaoSemFoco()
        Me.pnbtnConsultar = New System.Windows.Forms.Panel()
        Me.btnConsultar = New CalraRio.Mireria.Util.Controles.BotaoSemFoco()
        Me.pnbtnGerenciarTef = New System.Windows.Forms.Panel()
        Me.btnGerenciarTef = New CalraRio.Mireria.Util.Controles.BotaoSemFoco()
        Me.pnbtnClientes = New System.Windows.Forms.Panel()
        Me.btnClientes = New CalraRio.Mireria.Util.Controles.BotaoSemFoco()
        Me.pnbtnMenuFiscal = New System.Windows.Forms.Panel()
        Me.btnMenuFiscal = New CalraRio.Mireria.Util.Controles.BotaoSemFoco()
        Me.pnbtnFuncoes = New System.Windows.Forms.Panel()
        Me.btnFuncoes = New CalraRio.Mireria.Util.Controles.BotaoSemFoco()
        Me.pnbtnTrocarUsuario = New System.Windows.Forms.Panel()
        Me.btnTrocarUsuario = New CalraRio.Mireria.Util.Controles.BotaoSemFoco()
        Me.pnbtnSair = New System.Windows.Forms.Panel()
        Me.btnSair = New CalraRio.Mireria.Util.Controles.BotaoSemFoco()
        Me.pnVendasMesas = New System.Windows.Forms.Panel()
        Me.pnVendas = New System.Windows.Forms.Panel()
        Me.btnVendas = New CalraRio.Mireria.Util.Controles.BotaoSemFoco()
        Me.btnPainelMesas = New CalraRio.Mireria.Util.Controles.BotaoSemFoco()
        Me.tbLayNFCeDelivery = New System.Windows.Forms.TableLayoutPanel()
        Me.pnbtnDelivery = New System.Windows.Forms.Panel()
        Me.btnDelivery = New CalraRio.Mireria.Util.Controles.BotaoSemFoco()
        Me.pnbtnNFCe = New System.Windows.Forms.Panel()
        Me.btnNFCe = New CalraRio.Mireria.Util.Controles.BotaoSemFoco()
        Me.tbLayPrincipal = New System.Windows.Forms.TableLayoutPanel()
        Me.pnBriveVoStatus = New System.Windows.Forms.Panel()
        Me.lbBriveVoStatus = New System.Windows.Forms.Label()
        Me.imgKDS = New System.Windows.Forms.PictureBox()
        Me.pbGerenciadorImpressao = New System.Windows.Forms.PictureBox()
        Me.AlertaSangria = New CalraRio.Mireria.Visao.Alerta.AlertaControl()
        Me.ProgressBarBriveVoStatusGeral = New System.Windows.Forms.ProgressBar()
        Me.ProgressBarBriveVoStatus = New System.Windows.Forms.ProgressBar()
        Me.tbLayInformacoesContingencia = New System.Windows.Forms.TableLayoutPanel()
        Me.tbLayOffline = New System.Windows.Forms.TableLayoutPanel()
        Me.pbAlertSefazOffline = New System.Windows.Forms.PictureBox()
        Me.lbOFFLINE = New System.Windows.Forms.Label()
        Me.lblOfflineSefaz = New System.Windows.Forms.Label()
        Me.pbAlertBDOffline = New System.Windows.Forms.PictureBox()
        Me.tbLayNFCeContigencia = New System.Windows.Forms.TableLayoutPanel()
        Me.btnConsultarSefaz = New CalraRio.Mireria.Util.Controles.BotaoSemFoco()
        Me.lbNFCeServidorOFFLINE = New System.Windows.Forms.Label()
        Me.tblLayoutDadosCertificado = New System.Windows.Forms.TableLayoutPanel()
        Me.lblCertificadoExpirandoDias = New System.Windows.Forms.Label()
        Me.lblCertificadoExpirando = New System.Windows.Forms.Label()
        Me.btnTrocarCertificadoDigital = New System.Windows.Forms.Button()
        Me.pnbtnExibirErro = New System.Windows.Forms.Panel()
        Me.btnExibirErro = New CalraRio.Mireria.Util.Controles.BotaoSemFoco()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.pnbtnNFCePendente = New System.Windows.Forms.Panel()
        Me.btnNFCePendente = New CalraRio.Mireria.Util.Controles.BotaoSemFoco()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.pnlMei = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tbLayDicaOffline = New System.Windows.Forms.TableLayoutPanel()
        Me.tbLayDicaOffline2 = New System.Windows.Forms.TableLayoutPanel()
        Me.pbDicaOffline = New System.Windows.Forms.PictureBox()
        Me.lblErroConexao = New System.Windows.Forms.Label()
        Me.lbVersao = New System.Windows.Forms.Label()
        Me.lbVersao_1 = New System.Windows.Forms.Label()
        Me.tmrAlertas = New System.Windows.Forms.Timer(Me.components)
        Me.tbLayBotoes.SuspendLayout()
        Me.pnPix.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.pnbtnIniciarVenda.SuspendLayout()
        Me.pnbtnConsultar.SuspendLayout()
        Me.pnbtnGerenciarTef.SuspendLayout()
        Me.pnbtnClientes.SuspendLayout()
        Me.pnbtnMenuFiscal.SuspendLayout()
        Me.pnbtnFuncoes.SuspendLayout()
        Me.pnbtnTrocarUsuario.SuspendLayout()
        Me.pnbtnSair.SuspendLayout()
        Me.pnVendasMesas.SuspendLayout()
        Me.pnVendas.SuspendLayout()
        Me.tbLayNFCeDelivery.SuspendLayout()
        Me.pnbtnDelivery.SuspendLayout()
        Me.pnbtnNFCe.SuspendLayout()
        Me.tbLayPrincipal.SuspendLayout()
        Me.pnBriveVoStatus.SuspendLayout()
        CType(Me.imgKDS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbGerenciadorImpressao, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbLayInformacoesContingencia.SuspendLayout()
        Me.tbLayOffline.SuspendLayout()
        CType(Me.pbAlertSefazOffline, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbAlertBDOffline, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbLayNFCeContigencia.SuspendLayout()
        Me.tblLayoutDadosCertificado.SuspendLayout()
        Me.pnbtnExibirErro.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.pnbtnNFCePendente.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.pnlMei.SuspendLayout()
        Me.tbLayDicaOffline.SuspendLayout()
        Me.tbLayDicaOffline2.SuspendLayout()
        CType(Me.pbDicaOffline, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lbWorker
        '
        Me.lbWorker.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lbWorker.AutoSize = True
        Me.lbWorker.BackColor = System.Drawing.Color.Transparent
        Me.lbWorker.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lbWorker.ForeColor = System.Drawing.Color.Red
        Me.lbWorker.Location = New System.Drawing.Point(462, 412)
        Me.lbWorker.Name = "lbWorker"
        Me.lbWorker.Size = New System.Drawing.Size(84, 17)
        Me.lbWorker.TabIndex = 72
        Me.lbWorker.Text = "[Iniciando]"
        '
        'ProgressBarWorker
        '
        Me.ProgressBarWorker.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.ProgressBarWorker.Location = New System.Drawing.Point(303, 400)
        Me.ProgressBarWorker.Name = "ProgressBarWorker"
        Me.ProgressBarWorker.Size = New System.Drawing.Size(401, 8)
        Me.ProgressBarWorker.Step = 1
        Me.ProgressBarWorker.TabIndex = 71
        '
        'tmrOffLine
        '
        Me.tmrOffLine.Enabled = True
        Me.tmrOffLine.Interval = 1000
        '
        'tbLayBotoes
        '
        Me.tbLayBotoes.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tbLayBotoes.BackColor = System.Drawing.Color.Transparent
        Me.tbLayBotoes.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.tbLayBotoes.ColumnCount = 3
        Me.tbLayBotoes.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.tbLayBotoes.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33334!))
        Me.tbLayBotoes.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33334!))
        Me.tbLayBotoes.Controls.Add(Me.pnPix, 0, 3)
        Me.tbLayBotoes.Controls.Add(Me.pnbtnIniciarVenda, 0, 0)
        Me.tbLayBotoes.Controls.Add(Me.pnbtnConsultar, 0, 1)
        Me.tbLayBotoes.Controls.Add(Me.pnbtnGerenciarTef, 1, 0)
        Me.tbLayBotoes.Controls.Add(Me.pnbtnClientes, 1, 1)
        Me.tbLayBotoes.Controls.Add(Me.pnbtnMenuFiscal, 2, 0)
        Me.tbLayBotoes.Controls.Add(Me.pnbtnFuncoes, 2, 1)
        Me.tbLayBotoes.Controls.Add(Me.pnbtnTrocarUsuario, 2, 2)
        Me.tbLayBotoes.Controls.Add(Me.pnbtnSair, 2, 3)
        Me.tbLayBotoes.Controls.Add(Me.pnVendasMesas, 0, 2)
        Me.tbLayBotoes.Controls.Add(Me.tbLayNFCeDelivery, 1, 2)
        Me.tbLayBotoes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbLayBotoes.Location = New System.Drawing.Point(50, 0)
        Me.tbLayBotoes.Margin = New System.Windows.Forms.Padding(0)
        Me.tbLayBotoes.Name = "tbLayBotoes"
        Me.tbLayBotoes.RowCount = 4
        Me.tbLayBotoes.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tbLayBotoes.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tbLayBotoes.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tbLayBotoes.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tbLayBotoes.Size = New System.Drawing.Size(908, 204)
        Me.tbLayBotoes.TabIndex = 55
        '
        'pnPix
        '
        Me.pnPix.Controls.Add(Me.Panel3)
        Me.pnPix.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnPix.Location = New System.Drawing.Point(3, 156)
        Me.pnPix.Name = "pnPix"
        Me.pnPix.Padding = New System.Windows.Forms.Padding(30, 0, 20, 0)
        Me.pnPix.Size = New System.Drawing.Size(296, 45)
        Me.pnPix.TabIndex = 101
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.btnPix)
        Me.Panel3.Controls.Add(Me.BotaoSemFoco2)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(30, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(246, 45)
        Me.Panel3.TabIndex = 89
        '
        'btnPix
        '
        Me.btnPix.BackColor = System.Drawing.Color.Gold
        Me.btnPix.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnPix.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnPix.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.btnPix.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnPix.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPix.Font = New System.Drawing.Font("Tahoma", 16.0!)
        Me.btnPix.Location = New System.Drawing.Point(0, 0)
        Me.btnPix.Name = "btnPix"
        Me.btnPix.Size = New System.Drawing.Size(246, 45)
        Me.btnPix.TabIndex = 78
        Me.btnPix.TabStop = False
        Me.btnPix.Text = "F8 PIX"
        Me.btnPix.UseVisualStyleBackColor = False
        Me.btnPix.Visible = False
        '
        'BotaoSemFoco2
        '
        Me.BotaoSemFoco2.BackColor = System.Drawing.Color.Gold
        Me.BotaoSemFoco2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BotaoSemFoco2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BotaoSemFoco2.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BotaoSemFoco2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BotaoSemFoco2.Font = New System.Drawing.Font("Tahoma", 16.0!)
        Me.BotaoSemFoco2.Location = New System.Drawing.Point(0, 0)
        Me.BotaoSemFoco2.Name = "BotaoSemFoco2"
        Me.BotaoSemFoco2.Size = New System.Drawing.Size(246, 45)
        Me.BotaoSemFoco2.TabIndex = 80
        Me.BotaoSemFoco2.Text = "F10 PAINEL MESAS"
        Me.BotaoSemFoco2.UseVisualStyleBackColor = False
        Me.BotaoSemFoco2.Visible = False
        '
        'pnbtnIniciarVenda
        '
        Me.pnbtnIniciarVenda.Controls.Add(Me.btnIniciarVenda)
        Me.pnbtnIniciarVenda.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnbtnIniciarVenda.Location = New System.Drawing.Point(3, 3)
        Me.pnbtnIniciarVenda.Name = "pnbtnIniciarVenda"
        Me.pnbtnIniciarVenda.Padding = New System.Windows.Forms.Padding(30, 0, 20, 0)
        Me.pnbtnIniciarVenda.Size = New System.Drawing.Size(296, 45)
        Me.pnbtnIniciarVenda.TabIndex = 89
        '
        'btnIniciarVenda
        '
        Me.btnIniciarVenda.BackColor = System.Drawing.Color.Gold
        Me.btnIniciarVenda.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnIniciarVenda.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnIniciarVenda.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.btnIniciarVenda.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnIniciarVenda.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnIniciarVenda.Font = New System.Drawing.Font("Tahoma", 16.0!)
        Me.btnIniciarVenda.Location = New System.Drawing.Point(30, 0)
        Me.btnIniciarVenda.Name = "btnIniciarVenda"
        Me.btnIniciarVenda.Size = New System.Drawing.Size(246, 45)
        Me.btnIniciarVenda.TabIndex = 77
        Me.btnIniciarVenda.TabStop = False
        Me.btnIniciarVenda.Text = "F1 INICIAR VENDA"
        Me.btnIniciarVenda.UseVisualStyleBackColor = False
        '
        'pnbtnConsultar
        '
        Me.pnbtnConsultar.Controls.Add(Me.btnConsultar)
        Me.pnbtnConsultar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnbtnConsultar.Location = New System.Drawing.Point(3, 54)
        Me.pnbtnConsultar.Name = "pnbtnConsultar"
        Me.pnbtnConsultar.Padding = New System.Windows.Forms.Padding(30, 0, 20, 0)
        Me.pnbtnConsultar.Size = New System.Drawing.Size(296, 45)
        Me.pnbtnConsultar.TabIndex = 90
        '
        'btnConsultar
        '
        Me.btnConsultar.BackColor = System.Drawing.Color.Gold
        Me.btnConsultar.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnConsultar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnConsultar.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.btnConsultar.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnConsultar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnConsultar.Font = New System.Drawing.Font("Tahoma", 13.5!)
        Me.btnConsultar.Location = New System.Drawing.Point(30, 0)
        Me.btnConsultar.Margin = New System.Windows.Forms.Padding(0)
        Me.btnConsultar.Name = "btnConsultar"
        Me.btnConsultar.Size = New System.Drawing.Size(246, 45)
        Me.btnConsultar.TabIndex = 78
        Me.btnConsultar.TabStop = False
        Me.btnConsultar.Text = "F5 CONSULTAR PRODUTOS"
        Me.btnConsultar.UseVisualStyleBackColor = False
        '
        'pnbtnGerenciarTef
        '
        Me.pnbtnGerenciarTef.Controls.Add(Me.btnGerenciarTef)
        Me.pnbtnGerenciarTef.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnbtnGerenciarTef.Location = New System.Drawing.Point(305, 3)
        Me.pnbtnGerenciarTef.Name = "pnbtnGerenciarTef"
        Me.pnbtnGerenciarTef.Padding = New System.Windows.Forms.Padding(25, 0, 25, 0)
        Me.pnbtnGerenciarTef.Size = New System.Drawing.Size(296, 45)
        Me.pnbtnGerenciarTef.TabIndex = 91
        '
        'btnGerenciarTef
        '
        Me.btnGerenciarTef.BackColor = System.Drawing.Color.Gold
        Me.btnGerenciarTef.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnGerenciarTef.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnGerenciarTef.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.btnGerenciarTef.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnGerenciarTef.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnGerenciarTef.Font = New System.Drawing.Font("Tahoma", 16.0!)
        Me.btnGerenciarTef.Location = New System.Drawing.Point(25, 0)
        Me.btnGerenciarTef.Name = "btnGerenciarTef"
        Me.btnGerenciarTef.Size = New System.Drawing.Size(246, 45)
        Me.btnGerenciarTef.TabIndex = 80
        Me.btnGerenciarTef.TabStop = False
        Me.btnGerenciarTef.Text = "F2 GERENCIADOR TEF"
        Me.btnGerenciarTef.UseVisualStyleBackColor = False
        '
        'pnbtnClientes
        '
        Me.pnbtnClientes.Controls.Add(Me.btnClientes)
        Me.pnbtnClientes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnbtnClientes.Location = New System.Drawing.Point(305, 54)
        Me.pnbtnClientes.Name = "pnbtnClientes"
        Me.pnbtnClientes.Padding = New System.Windows.Forms.Padding(25, 0, 25, 0)
        Me.pnbtnClientes.Size = New System.Drawing.Size(296, 45)
        Me.pnbtnClientes.TabIndex = 92
        '
        'btnClientes
        '
        Me.btnClientes.BackColor = System.Drawing.Color.Gold
        Me.btnClientes.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnClientes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnClientes.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.btnClientes.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnClientes.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClientes.Font = New System.Drawing.Font("Tahoma", 16.0!)
        Me.btnClientes.Location = New System.Drawing.Point(25, 0)
        Me.btnClientes.Name = "btnClientes"
        Me.btnClientes.Size = New System.Drawing.Size(246, 45)
        Me.btnClientes.TabIndex = 82
        Me.btnClientes.TabStop = False
        Me.btnClientes.Text = "F6 CLIENTES"
        Me.btnClientes.UseVisualStyleBackColor = False
        '
        'pnbtnMenuFiscal
        '
        Me.pnbtnMenuFiscal.Controls.Add(Me.btnMenuFiscal)
        Me.pnbtnMenuFiscal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnbtnMenuFiscal.Location = New System.Drawing.Point(607, 3)
        Me.pnbtnMenuFiscal.Name = "pnbtnMenuFiscal"
        Me.pnbtnMenuFiscal.Padding = New System.Windows.Forms.Padding(20, 0, 30, 0)
        Me.pnbtnMenuFiscal.Size = New System.Drawing.Size(298, 45)
        Me.pnbtnMenuFiscal.TabIndex = 95
        '
        'btnMenuFiscal
        '
        Me.btnMenuFiscal.BackColor = System.Drawing.Color.Gold
        Me.btnMenuFiscal.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnMenuFiscal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnMenuFiscal.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.btnMenuFiscal.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnMenuFiscal.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMenuFiscal.Font = New System.Drawing.Font("Tahoma", 16.0!)
        Me.btnMenuFiscal.Location = New System.Drawing.Point(20, 0)
        Me.btnMenuFiscal.Name = "btnMenuFiscal"
        Me.btnMenuFiscal.Size = New System.Drawing.Size(248, 45)
        Me.btnMenuFiscal.TabIndex = 85
        Me.btnMenuFiscal.TabStop = False
        Me.btnMenuFiscal.Text = "F3 MENU FISCAL"
        Me.btnMenuFiscal.UseVisualStyleBackColor = False
        '
        'pnbtnFuncoes
        '
        Me.pnbtnFuncoes.Controls.Add(Me.btnFuncoes)
        Me.pnbtnFuncoes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnbtnFuncoes.Location = New System.Drawing.Point(607, 54)
        Me.pnbtnFuncoes.Name = "pnbtnFuncoes"
        Me.pnbtnFuncoes.Padding = New System.Windows.Forms.Padding(20, 0, 30, 0)
        Me.pnbtnFuncoes.Size = New System.Drawing.Size(298, 45)
        Me.pnbtnFuncoes.TabIndex = 96
        '
        'btnFuncoes
        '
        Me.btnFuncoes.BackColor = System.Drawing.Color.Gold
        Me.btnFuncoes.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnFuncoes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnFuncoes.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.btnFuncoes.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnFuncoes.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnFuncoes.Font = New System.Drawing.Font("Tahoma", 16.0!)
        Me.btnFuncoes.Location = New System.Drawing.Point(20, 0)
        Me.btnFuncoes.Name = "btnFuncoes"
        Me.btnFuncoes.Size = New System.Drawing.Size(248, 45)
        Me.btnFuncoes.TabIndex = 86
        Me.btnFuncoes.TabStop = False
        Me.btnFuncoes.Text = "F11 FUNÇÕES"
        Me.btnFuncoes.UseVisualStyleBackColor = False
        '
        'pnbtnTrocarUsuario
        '
        Me.pnbtnTrocarUsuario.Controls.Add(Me.btnTrocarUsuario)
        Me.pnbtnTrocarUsuario.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnbtnTrocarUsuario.Location = New System.Drawing.Point(607, 105)
        Me.pnbtnTrocarUsuario.Name = "pnbtnTrocarUsuario"
        Me.pnbtnTrocarUsuario.Padding = New System.Windows.Forms.Padding(20, 0, 30, 0)
        Me.pnbtnTrocarUsuario.Size = New System.Drawing.Size(298, 45)
        Me.pnbtnTrocarUsuario.TabIndex = 97
        '
        'btnTrocarUsuario
        '
        Me.btnTrocarUsuario.BackColor = System.Drawing.Color.Gold
        Me.btnTrocarUsuario.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnTrocarUsuario.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnTrocarUsuario.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.btnTrocarUsuario.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnTrocarUsuario.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnTrocarUsuario.Font = New System.Drawing.Font("Tahoma", 16.0!)
        Me.btnTrocarUsuario.Location = New System.Drawing.Point(20, 0)
        Me.btnTrocarUsuario.Name = "btnTrocarUsuario"
        Me.btnTrocarUsuario.Size = New System.Drawing.Size(248, 45)
        Me.btnTrocarUsuario.TabIndex = 87
        Me.btnTrocarUsuario.TabStop = False
        Me.btnTrocarUsuario.Text = "F4 TROCAR USUÁRIO"
        Me.btnTrocarUsuario.UseVisualStyleBackColor = False
        '
        'pnbtnSair
        '
        Me.pnbtnSair.Controls.Add(Me.btnSair)
        Me.pnbtnSair.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnbtnSair.Location = New System.Drawing.Point(607, 156)
        Me.pnbtnSair.Name = "pnbtnSair"
        Me.pnbtnSair.Padding = New System.Windows.Forms.Padding(20, 0, 30, 0)
        Me.pnbtnSair.Size = New System.Drawing.Size(298, 45)
        Me.pnbtnSair.TabIndex = 98
        '
        'btnSair
        '
        Me.btnSair.BackColor = System.Drawing.Color.Gold
        Me.btnSair.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSair.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnSair.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.btnSair.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnSair.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSair.Font = New System.Drawing.Font("Tahoma", 16.0!)
        Me.btnSair.Location = New System.Drawing.Point(20, 0)
        Me.btnSair.Name = "btnSair"
        Me.btnSair.Size = New System.Drawing.Size(248, 45)
        Me.btnSair.TabIndex = 88
        Me.btnSair.TabStop = False
        Me.btnSair.Text = "F12 SAIR"
        Me.btnSair.UseVisualStyleBackColor = False
        '
        'pnVendasMesas
        '
        Me.pnVendasMesas.Controls.Add(Me.pnVendas)
        Me.pnVendasMesas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnVendasMesas.Location = New System.Drawing.Point(3, 105)
        Me.pnVendasMesas.Name = "pnVendasMesas"
        Me.pnVendasMesas.Padding = New System.Windows.Forms.Padding(30, 0, 20, 0)
        Me.pnVendasMesas.Size = New System.Drawing.Size(296, 45)
        Me.pnVendasMesas.TabIndex = 99
        '
        'pnVendas
        '
        Me.pnVendas.Controls.Add(Me.btnVendas)
        Me.pnVendas.Controls.Add(Me.btnPainelMesas)
        Me.pnVendas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnVendas.Location = New System.Drawing.Point(30, 0)
        Me.pnVendas.Name = "pnVendas"
        Me.pnVendas.Size = New System.Drawing.Size(246, 45)
        Me.pnVendas.TabIndex = 89
        '
        'btnVendas
        '
        Me.btnVendas.BackColor = System.Drawing.Color.Gold
        Me.btnVendas.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnVendas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnVendas.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.btnVendas.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnVendas.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnVendas.Font = New System.Drawing.Font("Tahoma", 16.0!)
        Me.btnVendas.Location = New System.Drawing.Point(0, 0)
        Me.btnVendas.Name = "btnVendas"
        Me.btnVendas.Size = New System.Drawing.Size(246, 45)
        Me.btnVendas.TabIndex = 78
        Me.btnVendas.TabStop = False
        Me.btnVendas.Text = "F10 VENDAS"
        Me.btnVendas.UseVisualStyleBackColor = False
        '
        'btnPainelMesas
        '
        Me.btnPainelMesas.BackColor = System.Drawing.Color.Gold
        Me.btnPainelMesas.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnPainelMesas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnPainelMesas.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnPainelMesas.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPainelMesas.Font = New System.Drawing.Font("Tahoma", 16.0!)
        Me.btnPainelMesas.Location = New System.Drawing.Point(0, 0)
        Me.btnPainelMesas.Name = "btnPainelMesas"
        Me.btnPainelMesas.Size = New System.Drawing.Size(246, 45)
        Me.btnPainelMesas.TabIndex = 80
        Me.btnPainelMesas.Text = "F10 PAINEL MESAS"
        Me.btnPainelMesas.UseVisualStyleBackColor = False
        Me.btnPainelMesas.Visible = False
        '
        'tbLayNFCeDelivery
        '
        Me.tbLayNFCeDelivery.ColumnCount = 1
        Me.tbLayNFCeDelivery.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tbLayNFCeDelivery.Controls.Add(Me.pnbtnDelivery, 0, 1)
        Me.tbLayNFCeDelivery.Controls.Add(Me.pnbtnNFCe, 0, 0)
        Me.tbLayNFCeDelivery.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbLayNFCeDelivery.Location = New System.Drawing.Point(302, 102)
        Me.tbLayNFCeDelivery.Margin = New System.Windows.Forms.Padding(0)
        Me.tbLayNFCeDelivery.Name = "tbLayNFCeDelivery"
        Me.tbLayNFCeDelivery.RowCount = 2
        Me.tbLayBotoes.SetRowSpan(Me.tbLayNFCeDelivery, 2)
        Me.tbLayNFCeDelivery.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tbLayNFCeDelivery.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tbLayNFCeDelivery.Size = New System.Drawing.Size(302, 102)
        Me.tbLayNFCeDelivery.TabIndex = 100
        '
        'pnbtnDelivery
        '
        Me.pnbtnDelivery.Controls.Add(Me.btnDelivery)
        Me.pnbtnDelivery.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnbtnDelivery.Location = New System.Drawing.Point(3, 54)
        Me.pnbtnDelivery.Name = "pnbtnDelivery"
        Me.pnbtnDelivery.Padding = New System.Windows.Forms.Padding(25, 0, 25, 0)
        Me.pnbtnDelivery.Size = New System.Drawing.Size(296, 45)
        Me.pnbtnDelivery.TabIndex = 95
        '
        'btnDelivery
        '
        Me.btnDelivery.BackColor = System.Drawing.Color.Gold
        Me.btnDelivery.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnDelivery.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnDelivery.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.btnDelivery.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnDelivery.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDelivery.Font = New System.Drawing.Font("Tahoma", 16.0!)
        Me.btnDelivery.Location = New System.Drawing.Point(25, 0)
        Me.btnDelivery.Name = "btnDelivery"
        Me.btnDelivery.Size = New System.Drawing.Size(246, 45)
        Me.btnDelivery.TabIndex = 84
        Me.btnDelivery.TabStop = False
        Me.btnDelivery.Text = "F7 DELIVERY"
        Me.btnDelivery.UseVisualStyleBackColor = False
        '
        'pnbtnNFCe
        '
        Me.pnbtnNFCe.Controls.Add(Me.btnNFCe)
        Me.pnbtnNFCe.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnbtnNFCe.Location = New System.Drawing.Point(3, 3)
        Me.pnbtnNFCe.Name = "pnbtnNFCe"
        Me.pnbtnNFCe.Padding = New System.Windows.Forms.Padding(25, 0, 25, 0)
        Me.pnbtnNFCe.Size = New System.Drawing.Size(296, 45)
        Me.pnbtnNFCe.TabIndex = 94
        '
        'btnNFCe
        '
        Me.btnNFCe.BackColor = System.Drawing.Color.Gold
        Me.btnNFCe.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnNFCe.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnNFCe.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.btnNFCe.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnNFCe.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnNFCe.Font = New System.Drawing.Font("Tahoma", 16.0!)
        Me.btnNFCe.Location = New System.Drawing.Point(25, 0)
        Me.btnNFCe.Name = "btnNFCe"
        Me.btnNFCe.Size = New System.Drawing.Size(246, 45)
        Me.btnNFCe.TabIndex = 83
        Me.btnNFCe.TabStop = False
        Me.btnNFCe.Text = "F9 NFC-e"
        Me.btnNFCe.UseVisualStyleBackColor = False
        '
        'tbLayPrincipal
        '
        Me.tbLayPrincipal.BackColor = System.Drawing.Color.Transparent
        Me.tbLayPrincipal.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.tbLayPrincipal.ColumnCount = 3
        Me.tbLayPrincipal.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.tbLayPrincipal.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tbLayPrincipal.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.tbLayPrincipal.Controls.Add(Me.pnBriveVoStatus, 1, 9)
        Me.tbLayPrincipal.Controls.Add(Me.tbLayBotoes, 1, 0)
        Me.tbLayPrincipal.Controls.Add(Me.tbLayInformacoesContingencia, 1, 1)
        Me.tbLayPrincipal.Controls.Add(Me.lbWorker, 1, 6)
        Me.tbLayPrincipal.Controls.Add(Me.pnbtnExibirErro, 1, 3)
        Me.tbLayPrincipal.Controls.Add(Me.ProgressBarWorker, 1, 5)
        Me.tbLayPrincipal.Controls.Add(Me.TableLayoutPanel1, 0, 4)
        Me.tbLayPrincipal.Controls.Add(Me.PictureBox1, 1, 7)
        Me.tbLayPrincipal.Controls.Add(Me.Panel1, 1, 8)
        Me.tbLayPrincipal.Controls.Add(Me.tbLayDicaOffline, 1, 2)
        Me.tbLayPrincipal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbLayPrincipal.Location = New System.Drawing.Point(0, 0)
        Me.tbLayPrincipal.Name = "tbLayPrincipal"
        Me.tbLayPrincipal.RowCount = 10
        Me.tbLayPrincipal.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 34.4079!))
        Me.tbLayPrincipal.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 11.84433!))
        Me.tbLayPrincipal.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 9.137055!))
        Me.tbLayPrincipal.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 5.245347!))
        Me.tbLayPrincipal.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 6.42978!))
        Me.tbLayPrincipal.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 2.368866!))
        Me.tbLayPrincipal.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 3.384095!))
        Me.tbLayPrincipal.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 21.99662!))
        Me.tbLayPrincipal.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 5.076142!))
        Me.tbLayPrincipal.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 45.0!))
        Me.tbLayPrincipal.Size = New System.Drawing.Size(1008, 639)
        Me.tbLayPrincipal.TabIndex = 56
        '
        'pnBriveVoStatus
        '
        Me.pnBriveVoStatus.Controls.Add(Me.lbBriveVoStatus)
        Me.pnBriveVoStatus.Controls.Add(Me.imgKDS)
        Me.pnBriveVoStatus.Controls.Add(Me.pbGerenciadorImpressao)
        Me.pnBriveVoStatus.Controls.Add(Me.AlertaSangria)
        Me.pnBriveVoStatus.Controls.Add(Me.ProgressBarBriveVoStatusGeral)
        Me.pnBriveVoStatus.Controls.Add(Me.ProgressBarBriveVoStatus)
        Me.pnBriveVoStatus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnBriveVoStatus.Location = New System.Drawing.Point(53, 594)
        Me.pnBriveVoStatus.Name = "pnBriveVoStatus"
        Me.pnBriveVoStatus.Size = New System.Drawing.Size(902, 42)
        Me.pnBriveVoStatus.TabIndex = 81
        '
        'lbBriveVoStatus
        '
        Me.lbBriveVoStatus.BackColor = System.Drawing.Color.Transparent
        Me.lbBriveVoStatus.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lbBriveVoStatus.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbBriveVoStatus.ForeColor = System.Drawing.Color.Red
        Me.lbBriveVoStatus.Location = New System.Drawing.Point(184, 28)
        Me.lbBriveVoStatus.Name = "lbBriveVoStatus"
        Me.lbBriveVoStatus.Size = New System.Drawing.Size(669, 14)
        Me.lbBriveVoStatus.TabIndex = 79
        Me.lbBriveVoStatus.Text = "[Iniciando]"
        Me.lbBriveVoStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbBriveVoStatus.Visible = False
        '
        'imgKDS
        '
        Me.imgKDS.Cursor = System.Windows.Forms.Cursors.Hand
        Me.imgKDS.Dock = System.Windows.Forms.DockStyle.Left
        Me.imgKDS.Image = My.Resources.Resources.imgKDS_off
        Me.imgKDS.Location = New System.Drawing.Point(44, 0)
        Me.imgKDS.Name = "imgKDS"
        Me.imgKDS.Size = New System.Drawing.Size(140, 42)
        Me.imgKDS.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.imgKDS.TabIndex = 80
        Me.imgKDS.TabStop = False
        Me.imgKDS.Visible = False
        '
        'pbGerenciadorImpressao
        '
        Me.pbGerenciadorImpressao.Dock = System.Windows.Forms.DockStyle.Left
        Me.pbGerenciadorImpressao.Image = CType(resources.GetObject("pbGerenciadorImpressao.Image"), System.Drawing.Image)
        Me.pbGerenciadorImpressao.Location = New System.Drawing.Point(0, 0)
        Me.pbGerenciadorImpressao.Name = "pbGerenciadorImpressao"
        Me.pbGerenciadorImpressao.Size = New System.Drawing.Size(44, 42)
        Me.pbGerenciadorImpressao.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pbGerenciadorImpressao.TabIndex = 78
        Me.pbGerenciadorImpressao.TabStop = False
        '
        'AlertaSangria
        '
        Me.AlertaSangria.BadgeCount = 0
        Me.AlertaSangria.Dock = System.Windows.Forms.DockStyle.Right
        Me.AlertaSangria.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AlertaSangria.Location = New System.Drawing.Point(853, 0)
        Me.AlertaSangria.Margin = New System.Windows.Forms.Padding(0)
        Me.AlertaSangria.Name = "AlertaSangria"
        Me.AlertaSangria.Size = New System.Drawing.Size(49, 42)
        Me.AlertaSangria.TabIndex = 77
        Me.AlertaSangria.Visible = False
        '
        'ProgressBarBriveVoStatusGeral
        '
        Me.ProgressBarBriveVoStatusGeral.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.ProgressBarBriveVoStatusGeral.Location = New System.Drawing.Point(250, 5)
        Me.ProgressBarBriveVoStatusGeral.MarqueeAnimationSpeed = 1
        Me.ProgressBarBriveVoStatusGeral.Name = "ProgressBarBriveVoStatusGeral"
        Me.ProgressBarBriveVoStatusGeral.Size = New System.Drawing.Size(401, 8)
        Me.ProgressBarBriveVoStatusGeral.Step = 1
        Me.ProgressBarBriveVoStatusGeral.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.ProgressBarBriveVoStatusGeral.TabIndex = 75
        Me.ProgressBarBriveVoStatusGeral.Visible = False
        '
        'ProgressBarBriveVoStatus
        '
        Me.ProgressBarBriveVoStatus.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.ProgressBarBriveVoStatus.Location = New System.Drawing.Point(250, 18)
        Me.ProgressBarBriveVoStatus.MarqueeAnimationSpeed = 1
        Me.ProgressBarBriveVoStatus.Name = "ProgressBarBriveVoStatus"
        Me.ProgressBarBriveVoStatus.Size = New System.Drawing.Size(401, 8)
        Me.ProgressBarBriveVoStatus.Step = 1
        Me.ProgressBarBriveVoStatus.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.ProgressBarBriveVoStatus.TabIndex = 72
        Me.ProgressBarBriveVoStatus.Visible = False
        '
        'tbLayInformacoesContingencia
        '
        Me.tbLayInformacoesContingencia.BackColor = System.Drawing.Color.Transparent
        Me.tbLayInformacoesContingencia.ColumnCount = 3
        Me.tbLayInformacoesContingencia.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tbLayInformacoesContingencia.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 330.0!))
        Me.tbLayInformacoesContingencia.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tbLayInformacoesContingencia.Controls.Add(Me.tbLayOffline, 2, 0)
        Me.tbLayInformacoesContingencia.Controls.Add(Me.tbLayNFCeContigencia, 0, 0)
        Me.tbLayInformacoesContingencia.Controls.Add(Me.tblLayoutDadosCertificado, 1, 0)
        Me.tbLayInformacoesContingencia.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbLayInformacoesContingencia.Location = New System.Drawing.Point(53, 207)
        Me.tbLayInformacoesContingencia.Name = "tbLayInformacoesContingencia"
        Me.tbLayInformacoesContingencia.RowCount = 1
        Me.tbLayInformacoesContingencia.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tbLayInformacoesContingencia.Size = New System.Drawing.Size(902, 64)
        Me.tbLayInformacoesContingencia.TabIndex = 76
        '
        'tbLayOffline
        '
        Me.tbLayOffline.ColumnCount = 2
        Me.tbLayOffline.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 7.835821!))
        Me.tbLayOffline.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 232.0!))
        Me.tbLayOffline.Controls.Add(Me.pbAlertSefazOffline, 0, 1)
        Me.tbLayOffline.Controls.Add(Me.lbOFFLINE, 1, 0)
        Me.tbLayOffline.Controls.Add(Me.lblOfflineSefaz, 1, 1)
        Me.tbLayOffline.Controls.Add(Me.pbAlertBDOffline, 0, 0)
        Me.tbLayOffline.Location = New System.Drawing.Point(616, 0)
        Me.tbLayOffline.Margin = New System.Windows.Forms.Padding(0)
        Me.tbLayOffline.Name = "tbLayOffline"
        Me.tbLayOffline.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.tbLayOffline.RowCount = 2
        Me.tbLayOffline.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tbLayOffline.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tbLayOffline.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tbLayOffline.Size = New System.Drawing.Size(286, 58)
        Me.tbLayOffline.TabIndex = 44
        '
        'pbAlertSefazOffline
        '
        Me.pbAlertSefazOffline.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pbAlertSefazOffline.Image = My.Resources.Resources.Exclamation_Red
        Me.pbAlertSefazOffline.Location = New System.Drawing.Point(10, 28)
        Me.pbAlertSefazOffline.Margin = New System.Windows.Forms.Padding(0)
        Me.pbAlertSefazOffline.Name = "pbAlertSefazOffline"
        Me.pbAlertSefazOffline.Size = New System.Drawing.Size(44, 30)
        Me.pbAlertSefazOffline.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pbAlertSefazOffline.TabIndex = 80
        Me.pbAlertSefazOffline.TabStop = False
        Me.pbAlertSefazOffline.Visible = False
        '
        'lbOFFLINE
        '
        Me.lbOFFLINE.AutoSize = True
        Me.lbOFFLINE.BackColor = System.Drawing.Color.Transparent
        Me.lbOFFLINE.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbOFFLINE.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbOFFLINE.ForeColor = System.Drawing.Color.Red
        Me.lbOFFLINE.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lbOFFLINE.Location = New System.Drawing.Point(57, 0)
        Me.lbOFFLINE.Name = "lbOFFLINE"
        Me.lbOFFLINE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbOFFLINE.Size = New System.Drawing.Size(226, 28)
        Me.lbOFFLINE.TabIndex = 25
        Me.lbOFFLINE.Text = "Banco de Dados OFFLINE"
        Me.lbOFFLINE.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbOFFLINE.Visible = False
        '
        'lblOfflineSefaz
        '
        Me.lblOfflineSefaz.AutoSize = True
        Me.lblOfflineSefaz.BackColor = System.Drawing.Color.Transparent
        Me.lblOfflineSefaz.CausesValidation = False
        Me.lblOfflineSefaz.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblOfflineSefaz.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOfflineSefaz.ForeColor = System.Drawing.Color.Red
        Me.lblOfflineSefaz.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblOfflineSefaz.Location = New System.Drawing.Point(57, 28)
        Me.lblOfflineSefaz.Name = "lblOfflineSefaz"
        Me.lblOfflineSefaz.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblOfflineSefaz.Size = New System.Drawing.Size(226, 30)
        Me.lblOfflineSefaz.TabIndex = 26
        Me.lblOfflineSefaz.Text = "SEFAZ OFFLINE"
        Me.lblOfflineSefaz.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblOfflineSefaz.Visible = False
        '
        'pbAlertBDOffline
        '
        Me.pbAlertBDOffline.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pbAlertBDOffline.Image = My.Resources.Resources.Exclamation_Red
        Me.pbAlertBDOffline.Location = New System.Drawing.Point(10, 0)
        Me.pbAlertBDOffline.Margin = New System.Windows.Forms.Padding(0)
        Me.pbAlertBDOffline.Name = "pbAlertBDOffline"
        Me.pbAlertBDOffline.Size = New System.Drawing.Size(44, 28)
        Me.pbAlertBDOffline.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pbAlertBDOffline.TabIndex = 79
        Me.pbAlertBDOffline.TabStop = False
        Me.pbAlertBDOffline.Visible = False
        '
        'tbLayNFCeContigencia
        '
        Me.tbLayNFCeContigencia.ColumnCount = 1
        Me.tbLayNFCeContigencia.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 9.558824!))
        Me.tbLayNFCeContigencia.Controls.Add(Me.btnConsultarSefaz, 0, 1)
        Me.tbLayNFCeContigencia.Controls.Add(Me.lbNFCeServidorOFFLINE, 0, 0)
        Me.tbLayNFCeContigencia.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbLayNFCeContigencia.Location = New System.Drawing.Point(0, 0)
        Me.tbLayNFCeContigencia.Margin = New System.Windows.Forms.Padding(0)
        Me.tbLayNFCeContigencia.Name = "tbLayNFCeContigencia"
        Me.tbLayNFCeContigencia.Padding = New System.Windows.Forms.Padding(30, 0, 20, 0)
        Me.tbLayNFCeContigencia.RowCount = 2
        Me.tbLayNFCeContigencia.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tbLayNFCeContigencia.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 37.0!))
        Me.tbLayNFCeContigencia.Size = New System.Drawing.Size(286, 64)
        Me.tbLayNFCeContigencia.TabIndex = 43
        '
        'btnConsultarSefaz
        '
        Me.btnConsultarSefaz.BackColor = System.Drawing.Color.Red
        Me.btnConsultarSefaz.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnConsultarSefaz.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnConsultarSefaz.Font = New System.Drawing.Font("Tahoma", 8.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnConsultarSefaz.ForeColor = System.Drawing.Color.White
        Me.btnConsultarSefaz.Location = New System.Drawing.Point(33, 30)
        Me.btnConsultarSefaz.Name = "btnConsultarSefaz"
        Me.btnConsultarSefaz.Size = New System.Drawing.Size(230, 31)
        Me.btnConsultarSefaz.TabIndex = 80
        Me.btnConsultarSefaz.TabStop = False
        Me.btnConsultarSefaz.Text = "Clique aqui para consultar a SEFAZ"
        Me.btnConsultarSefaz.UseVisualStyleBackColor = False
        Me.btnConsultarSefaz.Visible = False
        '
        'lbNFCeServidorOFFLINE
        '
        Me.lbNFCeServidorOFFLINE.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbNFCeServidorOFFLINE.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lbNFCeServidorOFFLINE.ForeColor = System.Drawing.Color.Red
        Me.lbNFCeServidorOFFLINE.Location = New System.Drawing.Point(33, 0)
        Me.lbNFCeServidorOFFLINE.Name = "lbNFCeServidorOFFLINE"
        Me.lbNFCeServidorOFFLINE.Size = New System.Drawing.Size(230, 27)
        Me.lbNFCeServidorOFFLINE.TabIndex = 43
        Me.lbNFCeServidorOFFLINE.Text = "NFC-e em Contingência"
        Me.lbNFCeServidorOFFLINE.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbNFCeServidorOFFLINE.Visible = False
        '
        'tblLayoutDadosCertificado
        '
        Me.tblLayoutDadosCertificado.ColumnCount = 2
        Me.tblLayoutDadosCertificado.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 80.0!))
        Me.tblLayoutDadosCertificado.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.tblLayoutDadosCertificado.Controls.Add(Me.lblCertificadoExpirandoDias, 1, 0)
        Me.tblLayoutDadosCertificado.Controls.Add(Me.lblCertificadoExpirando, 0, 0)
        Me.tblLayoutDadosCertificado.Controls.Add(Me.btnTrocarCertificadoDigital, 0, 1)
        Me.tblLayoutDadosCertificado.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tblLayoutDadosCertificado.Location = New System.Drawing.Point(286, 3)
        Me.tblLayoutDadosCertificado.Margin = New System.Windows.Forms.Padding(0, 3, 0, 3)
        Me.tblLayoutDadosCertificado.Name = "tblLayoutDadosCertificado"
        Me.tblLayoutDadosCertificado.RowCount = 2
        Me.tblLayoutDadosCertificado.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tblLayoutDadosCertificado.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tblLayoutDadosCertificado.Size = New System.Drawing.Size(330, 58)
        Me.tblLayoutDadosCertificado.TabIndex = 45
        Me.tblLayoutDadosCertificado.Visible = False
        '
        'lblCertificadoExpirandoDias
        '
        Me.lblCertificadoExpirandoDias.AutoSize = True
        Me.lblCertificadoExpirandoDias.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblCertificadoExpirandoDias.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblCertificadoExpirandoDias.ForeColor = System.Drawing.Color.Red
        Me.lblCertificadoExpirandoDias.Location = New System.Drawing.Point(264, 0)
        Me.lblCertificadoExpirandoDias.Margin = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.lblCertificadoExpirandoDias.Name = "lblCertificadoExpirandoDias"
        Me.lblCertificadoExpirandoDias.Size = New System.Drawing.Size(63, 29)
        Me.lblCertificadoExpirandoDias.TabIndex = 1
        Me.lblCertificadoExpirandoDias.Text = "00 DIAS."
        Me.lblCertificadoExpirandoDias.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCertificadoExpirando
        '
        Me.lblCertificadoExpirando.AutoSize = True
        Me.lblCertificadoExpirando.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblCertificadoExpirando.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblCertificadoExpirando.Location = New System.Drawing.Point(3, 0)
        Me.lblCertificadoExpirando.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblCertificadoExpirando.Name = "lblCertificadoExpirando"
        Me.lblCertificadoExpirando.Size = New System.Drawing.Size(261, 29)
        Me.lblCertificadoExpirando.TabIndex = 0
        Me.lblCertificadoExpirando.Text = "SEU CERTIFICADO DIGITAL VAI EXPIRAR EM"
        Me.lblCertificadoExpirando.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnTrocarCertificadoDigital
        '
        Me.tblLayoutDadosCertificado.SetColumnSpan(Me.btnTrocarCertificadoDigital, 2)
        Me.btnTrocarCertificadoDigital.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnTrocarCertificadoDigital.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnTrocarCertificadoDigital.Image = My.Resources.Resources.Certificado
        Me.btnTrocarCertificadoDigital.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnTrocarCertificadoDigital.Location = New System.Drawing.Point(70, 29)
        Me.btnTrocarCertificadoDigital.Margin = New System.Windows.Forms.Padding(70, 0, 70, 0)
        Me.btnTrocarCertificadoDigital.Name = "btnTrocarCertificadoDigital"
        Me.btnTrocarCertificadoDigital.Size = New System.Drawing.Size(190, 29)
        Me.btnTrocarCertificadoDigital.TabIndex = 2
        Me.btnTrocarCertificadoDigital.TabStop = False
        Me.btnTrocarCertificadoDigital.Text = "Trocar Certificado Digital"
        Me.btnTrocarCertificadoDigital.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnTrocarCertificadoDigital.UseVisualStyleBackColor = True
        '
        'pnbtnExibirErro
        '
        Me.pnbtnExibirErro.Controls.Add(Me.btnExibirErro)
        Me.pnbtnExibirErro.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnbtnExibirErro.Location = New System.Drawing.Point(53, 331)
        Me.pnbtnExibirErro.Name = "pnbtnExibirErro"
        Me.pnbtnExibirErro.Padding = New System.Windows.Forms.Padding(30, 0, 30, 0)
        Me.pnbtnExibirErro.Size = New System.Drawing.Size(902, 25)
        Me.pnbtnExibirErro.TabIndex = 79
        '
        'btnExibirErro
        '
        Me.btnExibirErro.BackColor = System.Drawing.Color.Red
        Me.btnExibirErro.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnExibirErro.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnExibirErro.Font = New System.Drawing.Font("Tahoma", 8.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExibirErro.ForeColor = System.Drawing.Color.White
        Me.btnExibirErro.Location = New System.Drawing.Point(30, 0)
        Me.btnExibirErro.Name = "btnExibirErro"
        Me.btnExibirErro.Size = New System.Drawing.Size(842, 25)
        Me.btnExibirErro.TabIndex = 75
        Me.btnExibirErro.TabStop = False
        Me.btnExibirErro.Text = "Exibir mensagem de erro"
        Me.btnExibirErro.UseVisualStyleBackColor = False
        Me.btnExibirErro.Visible = False
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.tbLayPrincipal.SetColumnSpan(Me.TableLayoutPanel1, 3)
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.pnbtnNFCePendente, 0, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 359)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(1008, 38)
        Me.TableLayoutPanel1.TabIndex = 82
        '
        'pnbtnNFCePendente
        '
        Me.pnbtnNFCePendente.BackColor = System.Drawing.Color.Transparent
        Me.pnbtnNFCePendente.Controls.Add(Me.btnNFCePendente)
        Me.pnbtnNFCePendente.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnbtnNFCePendente.Location = New System.Drawing.Point(3, 3)
        Me.pnbtnNFCePendente.Name = "pnbtnNFCePendente"
        Me.pnbtnNFCePendente.Padding = New System.Windows.Forms.Padding(80, 0, 80, 0)
        Me.pnbtnNFCePendente.Size = New System.Drawing.Size(1002, 68)
        Me.pnbtnNFCePendente.TabIndex = 83
        '
        'btnNFCePendente
        '
        Me.btnNFCePendente.BackColor = System.Drawing.Color.Red
        Me.btnNFCePendente.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnNFCePendente.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnNFCePendente.Font = New System.Drawing.Font("Tahoma", 8.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNFCePendente.ForeColor = System.Drawing.Color.White
        Me.btnNFCePendente.Location = New System.Drawing.Point(80, 0)
        Me.btnNFCePendente.Name = "btnNFCePendente"
        Me.btnNFCePendente.Size = New System.Drawing.Size(842, 39)
        Me.btnNFCePendente.TabIndex = 74
        Me.btnNFCePendente.TabStop = False
        Me.btnNFCePendente.Text = "Existem NFC-e's pendentes de envio" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "O prazo de envio para SEFAZ é de 24 horas. Clique aqu" & _
    "i para enviar agora"
        Me.btnNFCePendente.UseVisualStyleBackColor = False
        Me.btnNFCePendente.Visible = False
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox1.Image = My.Resources.Resources.LOGO_TRANSPARENTE
        Me.PictureBox1.Location = New System.Drawing.Point(53, 434)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(902, 124)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 77
        Me.PictureBox1.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.pnlMei)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(50, 561)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(908, 30)
        Me.Panel1.TabIndex = 76
        '
        'pnlMei
        '
        Me.pnlMei.BackColor = System.Drawing.Color.FromArgb(CType(CType(115, Byte), Integer), CType(CType(87, Byte), Integer), CType(CType(164, Byte), Integer))
        Me.pnlMei.Controls.Add(Me.Label1)
        Me.pnlMei.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMei.Location = New System.Drawing.Point(0, 0)
        Me.pnlMei.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlMei.Name = "pnlMei"
        Me.pnlMei.Size = New System.Drawing.Size(908, 30)
        Me.pnlMei.TabIndex = 84
        Me.pnlMei.Visible = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(115, Byte), Integer), CType(CType(87, Byte), Integer), CType(CType(164, Byte), Integer))
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 15.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Padding = New System.Windows.Forms.Padding(0, 4, 0, 0)
        Me.Label1.Size = New System.Drawing.Size(908, 30)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Microempreendedor Individual"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'tbLayDicaOffline
        '
        Me.tbLayDicaOffline.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.tbLayDicaOffline.ColumnCount = 1
        Me.tbLayDicaOffline.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 4.816514!))
        Me.tbLayDicaOffline.Controls.Add(Me.tbLayDicaOffline2, 0, 0)
        Me.tbLayDicaOffline.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbLayDicaOffline.Location = New System.Drawing.Point(53, 277)
        Me.tbLayDicaOffline.Name = "tbLayDicaOffline"
        Me.tbLayDicaOffline.Padding = New System.Windows.Forms.Padding(30, 0, 30, 0)
        Me.tbLayDicaOffline.RowCount = 1
        Me.tbLayDicaOffline.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tbLayDicaOffline.Size = New System.Drawing.Size(902, 48)
        Me.tbLayDicaOffline.TabIndex = 45
        Me.tbLayDicaOffline.Visible = False
        '
        'tbLayDicaOffline2
        '
        Me.tbLayDicaOffline2.ColumnCount = 2
        Me.tbLayDicaOffline2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 4.285714!))
        Me.tbLayDicaOffline2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 95.71429!))
        Me.tbLayDicaOffline2.Controls.Add(Me.pbDicaOffline, 0, 0)
        Me.tbLayDicaOffline2.Controls.Add(Me.lblErroConexao, 1, 0)
        Me.tbLayDicaOffline2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbLayDicaOffline2.Location = New System.Drawing.Point(34, 4)
        Me.tbLayDicaOffline2.Name = "tbLayDicaOffline2"
        Me.tbLayDicaOffline2.RowCount = 1
        Me.tbLayDicaOffline2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tbLayDicaOffline2.Size = New System.Drawing.Size(834, 40)
        Me.tbLayDicaOffline2.TabIndex = 0
        '
        'pbDicaOffline
        '
        Me.pbDicaOffline.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.pbDicaOffline.Image = My.Resources.Resources.Exclamation_Red
        Me.pbDicaOffline.Location = New System.Drawing.Point(0, 2)
        Me.pbDicaOffline.Margin = New System.Windows.Forms.Padding(0)
        Me.pbDicaOffline.Name = "pbDicaOffline"
        Me.pbDicaOffline.Size = New System.Drawing.Size(35, 35)
        Me.pbDicaOffline.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.pbDicaOffline.TabIndex = 85
        Me.pbDicaOffline.TabStop = False
        '
        'lblErroConexao
        '
        Me.lblErroConexao.AutoSize = True
        Me.lblErroConexao.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblErroConexao.Font = New System.Drawing.Font("Tahoma", 11.0!)
        Me.lblErroConexao.ForeColor = System.Drawing.Color.Red
        Me.lblErroConexao.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblErroConexao.Location = New System.Drawing.Point(38, 0)
        Me.lblErroConexao.Name = "lblErroConexao"
        Me.lblErroConexao.Padding = New System.Windows.Forms.Padding(30, 0, 30, 0)
        Me.lblErroConexao.Size = New System.Drawing.Size(793, 40)
        Me.lblErroConexao.TabIndex = 84
        Me.lblErroConexao.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbVersao
        '
        Me.lbVersao.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lbVersao.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbVersao.ForeColor = System.Drawing.Color.DimGray
        Me.lbVersao.Location = New System.Drawing.Point(0, 655)
        Me.lbVersao.Name = "lbVersao"
        Me.lbVersao.Size = New System.Drawing.Size(1008, 32)
        Me.lbVersao.TabIndex = 36
        Me.lbVersao.Text = "Carregando..."
        Me.lbVersao.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lbVersao_1
        '
        Me.lbVersao_1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lbVersao_1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbVersao_1.ForeColor = System.Drawing.Color.DimGray
        Me.lbVersao_1.Location = New System.Drawing.Point(0, 639)
        Me.lbVersao_1.Name = "lbVersao_1"
        Me.lbVersao_1.Size = New System.Drawing.Size(1008, 16)
        Me.lbVersao_1.TabIndex = 37
        Me.lbVersao_1.Text = "Carregando..."
        Me.lbVersao_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tmrAlertas
        '
        Me.tmrAlertas.Interval = 1000
        '
        'frmPrincipal
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1008, 687)
        Me.Controls.Add(Me.tbLayPrincipal)
        Me.Controls.Add(Me.lbVersao_1)
        Me.Controls.Add(Me.lbVersao)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MinimumSize = New System.Drawing.Size(1022, 687)
        Me.Name = "frmPrincipal"
        Me.Text = "Mireria Caixa"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.tbLayBotoes.ResumeLayout(False)
        Me.pnPix.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.pnbtnIniciarVenda.ResumeLayout(False)
        Me.pnbtnConsultar.ResumeLayout(False)
        Me.pnbtnGerenciarTef.ResumeLayout(False)
        Me.pnbtnClientes.ResumeLayout(False)
        Me.pnbtnMenuFiscal.ResumeLayout(False)
        Me.pnbtnFuncoes.ResumeLayout(False)
        Me.pnbtnTrocarUsuario.ResumeLayout(False)
        Me.pnbtnSair.ResumeLayout(False)
        Me.pnVendasMesas.ResumeLayout(False)
        Me.pnVendas.ResumeLayout(False)
        Me.tbLayNFCeDelivery.ResumeLayout(False)
        Me.pnbtnDelivery.ResumeLayout(False)
        Me.pnbtnNFCe.ResumeLayout(False)
        Me.tbLayPrincipal.ResumeLayout(False)
        Me.tbLayPrincipal.PerformLayout()
        Me.pnBriveVoStatus.ResumeLayout(False)
        CType(Me.imgKDS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbGerenciadorImpressao, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbLayInformacoesContingencia.ResumeLayout(False)
        Me.tbLayOffline.ResumeLayout(False)
        Me.tbLayOffline.PerformLayout()
        CType(Me.pbAlertSefazOffline, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbAlertBDOffline, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbLayNFCeContigencia.ResumeLayout(False)
        Me.tblLayoutDadosCertificado.ResumeLayout(False)
        Me.tblLayoutDadosCertificado.PerformLayout()
        Me.pnbtnExibirErro.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.pnbtnNFCePendente.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.pnlMei.ResumeLayout(False)
        Me.tbLayDicaOffline.ResumeLayout(False)
        Me.tbLayDicaOffline2.ResumeLayout(False)
        Me.tbLayDicaOffline2.PerformLayout()
        CType(Me.pbDicaOffline, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
