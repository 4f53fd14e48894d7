Namespace KDS
Partial Class frmKDSPainel
    Inherits System.Windows.Forms.Form

    'NOTA: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmKDSPainel))
        Me.pnlTilesPedidos = New System.Windows.Forms.FlowLayoutPanel()
        Me.tblLayoutMain = New System.Windows.Forms.TableLayoutPanel()
        Me.pnlFooter = New System.Windows.Forms.Panel()
        Me.grpNavegacao = New System.Windows.Forms.GroupBox()
        Me.tblLayoutNavegacao = New System.Windows.Forms.TableLayoutPanel()
        Me.lblDataHoraAtual = New System.Windows.Forms.Label()
        Me.btnNavegacaoUltima = New System.Windows.Forms.Button()
        Me.btnNavegacaoPaginaAnterior = New System.Windows.Forms.Button()
        Me.btnNavegacaoInicio = New System.Windows.Forms.Button()
        Me.btnNavegacaoPaginaProxima = New System.Windows.Forms.Button()
        Me.lblPagina = New System.Windows.Forms.Label()
        Me.grpOpcoes = New System.Windows.Forms.GroupBox()
        Me.tblLayoutOpcoes = New System.Windows.Forms.TableLayoutPanel()
        Me.btnOpcoesConfigurar = New System.Windows.Forms.Button()
        Me.btnOpcoesImprimir = New System.Windows.Forms.Button()
        Me.btnOpcoesLimparTela = New System.Windows.Forms.Button()
        Me.btnOpcoesEntregues = New System.Windows.Forms.Button()
        Me.btnOpcoesPriorizar = New System.Windows.Forms.Button()
        Me.ctxMenuPriorizar = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.DespriorizarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnOpcoesCancelados = New System.Windows.Forms.Button()
        Me.grpOrdenar = New System.Windows.Forms.GroupBox()
        Me.tblLayoutOrdenar = New System.Windows.Forms.TableLayoutPanel()
        Me.btnOrdenarPriorizados = New System.Windows.Forms.Button()
        Me.btnOrdenarAtrasados = New System.Windows.Forms.Button()
        Me.btnOrdenarPadrao = New System.Windows.Forms.Button()
        Me.btnOrdenarMaiorTempo = New System.Windows.Forms.Button()
        Me.grpStatus = New System.Windows.Forms.GroupBox()
        Me.lblStatusPriorizado = New System.Windows.Forms.Label()
        Me.lblStatusCancelado = New System.Windows.Forms.Label()
        Me.lblStatusEntregue = New System.Windows.Forms.Label()
        Me.lblStatusPronto = New System.Windows.Forms.Label()
        Me.lblStatusAtrasado = New System.Windows.Forms.Label()
        Me.lblStatusEmPreparo = New System.Windows.Forms.Label()
        Me.lblStatusEmEspera = New System.Windows.Forms.Label()
        Me.imgStatusRoxo = New System.Windows.Forms.PictureBox()
        Me.imgStatusVermelho = New System.Windows.Forms.PictureBox()
        Me.imgStatusAzul = New System.Windows.Forms.PictureBox()
        Me.imgStatusVerde = New System.Windows.Forms.PictureBox()
        Me.imgStatusAmarelo = New System.Windows.Forms.PictureBox()
        Me.imgStatusLaranja = New System.Windows.Forms.PictureBox()
        Me.imgStatusCinza = New System.Windows.Forms.PictureBox()
        Me.timerAtualizarPainel = New System.Windows.Forms.Timer(Me.components)
        Me.timerAtualizarDataHora = New System.Windows.Forms.Timer(Me.components)
        Me.barraTitulo = New Alrarel.BarraDeTitulo.BarraTitulo()
        Me.tblLayoutMain.SuspendLayout()
        Me.pnlFooter.SuspendLayout()
        Me.grpNavegacao.SuspendLayout()
        Me.tblLayoutNavegacao.SuspendLayout()
        Me.grpOpcoes.SuspendLayout()
        Me.tblLayoutOpcoes.SuspendLayout()
        Me.ctxMenuPriorizar.SuspendLayout()
        Me.grpOrdenar.SuspendLayout()
        Me.tblLayoutOrdenar.SuspendLayout()
        Me.grpStatus.SuspendLayout()
        CType(Me.imgStatusRoxo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgStatusVermelho, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgStatusAzul, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgStatusVerde, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgStatusAmarelo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgStatusLaranja, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgStatusCinza, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlTilesPedidos
        '
        Me.pnlTilesPedidos.BackColor = System.Drawing.Color.Black
        Me.pnlTilesPedidos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTilesPedidos.Location = New System.Drawing.Point(0, 40)
        Me.pnlTilesPedidos.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlTilesPedidos.Name = "pnlTilesPedidos"
        Me.pnlTilesPedidos.Size = New System.Drawing.Size(1366, 630)
        Me.pnlTilesPedidos.TabIndex = 0
        '
        'tblLayoutMain
        '
        Me.tblLayoutMain.BackColor = System.Drawing.Color.Black
        Me.tblLayoutMain.ColumnCount = 1
        Me.tblLayoutMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblLayoutMain.Controls.Add(Me.barraTitulo, 0, 0)
        Me.tblLayoutMain.Controls.Add(Me.pnlTilesPedidos, 0, 1)
        Me.tblLayoutMain.Controls.Add(Me.pnlFooter, 0, 2)
        Me.tblLayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tblLayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.tblLayoutMain.Margin = New System.Windows.Forms.Padding(0)
        Me.tblLayoutMain.Name = "tblLayoutMain"
        Me.tblLayoutMain.RowCount = 3
        Me.tblLayoutMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.tblLayoutMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblLayoutMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.tblLayoutMain.Size = New System.Drawing.Size(1366, 750)
        Me.tblLayoutMain.TabIndex = 139
        '
        'pnlFooter
        '
        Me.pnlFooter.Controls.Add(Me.grpNavegacao)
        Me.pnlFooter.Controls.Add(Me.grpOpcoes)
        Me.pnlFooter.Controls.Add(Me.grpOrdenar)
        Me.pnlFooter.Controls.Add(Me.grpStatus)
        Me.pnlFooter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlFooter.Location = New System.Drawing.Point(0, 673)
        Me.pnlFooter.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.pnlFooter.Name = "pnlFooter"
        Me.pnlFooter.Size = New System.Drawing.Size(1363, 74)
        Me.pnlFooter.TabIndex = 139
        '
        'grpNavegacao
        '
        Me.grpNavegacao.BackColor = System.Drawing.Color.FromArgb(CType(CType(112, Byte), Integer), CType(CType(112, Byte), Integer), CType(CType(112, Byte), Integer))
        Me.grpNavegacao.Controls.Add(Me.tblLayoutNavegacao)
        Me.grpNavegacao.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.grpNavegacao.ForeColor = System.Drawing.Color.White
        Me.grpNavegacao.Location = New System.Drawing.Point(1069, 4)
        Me.grpNavegacao.Name = "grpNavegacao"
        Me.grpNavegacao.Size = New System.Drawing.Size(279, 66)
        Me.grpNavegacao.TabIndex = 3
        Me.grpNavegacao.TabStop = False
        Me.grpNavegacao.Text = "Navegação"
        '
        'tblLayoutNavegacao
        '
        Me.tblLayoutNavegacao.ColumnCount = 5
        Me.tblLayoutNavegacao.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 18.0!))
        Me.tblLayoutNavegacao.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 18.0!))
        Me.tblLayoutNavegacao.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 28.0!))
        Me.tblLayoutNavegacao.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 18.0!))
        Me.tblLayoutNavegacao.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 18.0!))
        Me.tblLayoutNavegacao.Controls.Add(Me.lblDataHoraAtual, 0, 1)
        Me.tblLayoutNavegacao.Controls.Add(Me.btnNavegacaoUltima, 4, 0)
        Me.tblLayoutNavegacao.Controls.Add(Me.btnNavegacaoPaginaAnterior, 1, 0)
        Me.tblLayoutNavegacao.Controls.Add(Me.btnNavegacaoInicio, 0, 0)
        Me.tblLayoutNavegacao.Controls.Add(Me.btnNavegacaoPaginaProxima, 3, 0)
        Me.tblLayoutNavegacao.Controls.Add(Me.lblPagina, 2, 0)
        Me.tblLayoutNavegacao.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tblLayoutNavegacao.Location = New System.Drawing.Point(3, 17)
        Me.tblLayoutNavegacao.Name = "tblLayoutNavegacao"
        Me.tblLayoutNavegacao.RowCount = 2
        Me.tblLayoutNavegacao.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tblLayoutNavegacao.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tblLayoutNavegacao.Size = New System.Drawing.Size(273, 46)
        Me.tblLayoutNavegacao.TabIndex = 1
        '
        'lblDataHoraAtual
        '
        Me.lblDataHoraAtual.AutoSize = True
        Me.tblLayoutNavegacao.SetColumnSpan(Me.lblDataHoraAtual, 5)
        Me.lblDataHoraAtual.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblDataHoraAtual.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Bold)
        Me.lblDataHoraAtual.Location = New System.Drawing.Point(3, 23)
        Me.lblDataHoraAtual.Name = "lblDataHoraAtual"
        Me.lblDataHoraAtual.Size = New System.Drawing.Size(267, 23)
        Me.lblDataHoraAtual.TabIndex = 5
        Me.lblDataHoraAtual.Text = "25/10/2024 11:08:02"
        Me.lblDataHoraAtual.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnNavegacaoUltima
        '
        Me.btnNavegacaoUltima.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnNavegacaoUltima.ForeColor = System.Drawing.Color.Black
        Me.btnNavegacaoUltima.Image = My.Resources.Resources.SetaUltimoRegistro
        Me.btnNavegacaoUltima.Location = New System.Drawing.Point(223, 0)
        Me.btnNavegacaoUltima.Margin = New System.Windows.Forms.Padding(0)
        Me.btnNavegacaoUltima.Name = "btnNavegacaoUltima"
        Me.btnNavegacaoUltima.Size = New System.Drawing.Size(50, 23)
        Me.btnNavegacaoUltima.TabIndex = 4
        Me.btnNavegacaoUltima.UseVisualStyleBackColor = True
        '
        'btnNavegacaoPaginaAnterior
        '
        Me.btnNavegacaoPaginaAnterior.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnNavegacaoPaginaAnterior.ForeColor = System.Drawing.Color.Black
        Me.btnNavegacaoPaginaAnterior.Image = My.Resources.Resources.SetaRegistroAnterior
        Me.btnNavegacaoPaginaAnterior.Location = New System.Drawing.Point(49, 0)
        Me.btnNavegacaoPaginaAnterior.Margin = New System.Windows.Forms.Padding(0)
        Me.btnNavegacaoPaginaAnterior.Name = "btnNavegacaoPaginaAnterior"
        Me.btnNavegacaoPaginaAnterior.Size = New System.Drawing.Size(49, 23)
        Me.btnNavegacaoPaginaAnterior.TabIndex = 2
        Me.btnNavegacaoPaginaAnterior.Text = "<"
        Me.btnNavegacaoPaginaAnterior.UseVisualStyleBackColor = True
        '
        'btnNavegacaoInicio
        '
        Me.btnNavegacaoInicio.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnNavegacaoInicio.ForeColor = System.Drawing.Color.Black
        Me.btnNavegacaoInicio.Image = My.Resources.Resources.SetaPrimeiroRegistro
        Me.btnNavegacaoInicio.Location = New System.Drawing.Point(0, 0)
        Me.btnNavegacaoInicio.Margin = New System.Windows.Forms.Padding(0)
        Me.btnNavegacaoInicio.Name = "btnNavegacaoInicio"
        Me.btnNavegacaoInicio.Size = New System.Drawing.Size(49, 23)
        Me.btnNavegacaoInicio.TabIndex = 0
        Me.btnNavegacaoInicio.UseVisualStyleBackColor = True
        '
        'btnNavegacaoPaginaProxima
        '
        Me.btnNavegacaoPaginaProxima.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnNavegacaoPaginaProxima.ForeColor = System.Drawing.Color.Black
        Me.btnNavegacaoPaginaProxima.Image = My.Resources.Resources.SetaRegistroProximo
        Me.btnNavegacaoPaginaProxima.Location = New System.Drawing.Point(174, 0)
        Me.btnNavegacaoPaginaProxima.Margin = New System.Windows.Forms.Padding(0)
        Me.btnNavegacaoPaginaProxima.Name = "btnNavegacaoPaginaProxima"
        Me.btnNavegacaoPaginaProxima.Size = New System.Drawing.Size(49, 23)
        Me.btnNavegacaoPaginaProxima.TabIndex = 1
        Me.btnNavegacaoPaginaProxima.Text = ">"
        Me.btnNavegacaoPaginaProxima.UseVisualStyleBackColor = True
        '
        'lblPagina
        '
        Me.lblPagina.AutoSize = True
        Me.lblPagina.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblPagina.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblPagina.Location = New System.Drawing.Point(101, 0)
        Me.lblPagina.Name = "lblPagina"
        Me.lblPagina.Size = New System.Drawing.Size(70, 23)
        Me.lblPagina.TabIndex = 3
        Me.lblPagina.Text = "1/1"
        Me.lblPagina.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grpOpcoes
        '
        Me.grpOpcoes.BackColor = System.Drawing.Color.FromArgb(CType(CType(112, Byte), Integer), CType(CType(112, Byte), Integer), CType(CType(112, Byte), Integer))
        Me.grpOpcoes.Controls.Add(Me.tblLayoutOpcoes)
        Me.grpOpcoes.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.grpOpcoes.ForeColor = System.Drawing.Color.White
        Me.grpOpcoes.Location = New System.Drawing.Point(704, 4)
        Me.grpOpcoes.Name = "grpOpcoes"
        Me.grpOpcoes.Size = New System.Drawing.Size(358, 66)
        Me.grpOpcoes.TabIndex = 2
        Me.grpOpcoes.TabStop = False
        Me.grpOpcoes.Text = "Opções"
        '
        'tblLayoutOpcoes
        '
        Me.tblLayoutOpcoes.ColumnCount = 3
        Me.tblLayoutOpcoes.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33!))
        Me.tblLayoutOpcoes.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33!))
        Me.tblLayoutOpcoes.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.34!))
        Me.tblLayoutOpcoes.Controls.Add(Me.btnOpcoesConfigurar, 2, 0)
        Me.tblLayoutOpcoes.Controls.Add(Me.btnOpcoesImprimir, 0, 1)
        Me.tblLayoutOpcoes.Controls.Add(Me.btnOpcoesLimparTela, 2, 1)
        Me.tblLayoutOpcoes.Controls.Add(Me.btnOpcoesEntregues, 1, 0)
        Me.tblLayoutOpcoes.Controls.Add(Me.btnOpcoesPriorizar, 0, 0)
        Me.tblLayoutOpcoes.Controls.Add(Me.btnOpcoesCancelados, 1, 1)
        Me.tblLayoutOpcoes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tblLayoutOpcoes.Location = New System.Drawing.Point(3, 17)
        Me.tblLayoutOpcoes.Name = "tblLayoutOpcoes"
        Me.tblLayoutOpcoes.RowCount = 2
        Me.tblLayoutOpcoes.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tblLayoutOpcoes.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tblLayoutOpcoes.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tblLayoutOpcoes.Size = New System.Drawing.Size(352, 46)
        Me.tblLayoutOpcoes.TabIndex = 1
        '
        'btnOpcoesConfigurar
        '
        Me.btnOpcoesConfigurar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnOpcoesConfigurar.ForeColor = System.Drawing.Color.Black
        Me.btnOpcoesConfigurar.Location = New System.Drawing.Point(234, 0)
        Me.btnOpcoesConfigurar.Margin = New System.Windows.Forms.Padding(0)
        Me.btnOpcoesConfigurar.Name = "btnOpcoesConfigurar"
        Me.btnOpcoesConfigurar.Size = New System.Drawing.Size(118, 23)
        Me.btnOpcoesConfigurar.TabIndex = 5
        Me.btnOpcoesConfigurar.Text = "Alt+S Configurar"
        Me.btnOpcoesConfigurar.UseVisualStyleBackColor = True
        '
        'btnOpcoesImprimir
        '
        Me.btnOpcoesImprimir.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnOpcoesImprimir.ForeColor = System.Drawing.Color.Black
        Me.btnOpcoesImprimir.Location = New System.Drawing.Point(0, 23)
        Me.btnOpcoesImprimir.Margin = New System.Windows.Forms.Padding(0)
        Me.btnOpcoesImprimir.Name = "btnOpcoesImprimir"
        Me.btnOpcoesImprimir.Size = New System.Drawing.Size(117, 23)
        Me.btnOpcoesImprimir.TabIndex = 4
        Me.btnOpcoesImprimir.Text = "Alt+P Imprimir"
        Me.btnOpcoesImprimir.UseVisualStyleBackColor = True
        '
        'btnOpcoesLimparTela
        '
        Me.btnOpcoesLimparTela.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnOpcoesLimparTela.ForeColor = System.Drawing.Color.Black
        Me.btnOpcoesLimparTela.Location = New System.Drawing.Point(234, 23)
        Me.btnOpcoesLimparTela.Margin = New System.Windows.Forms.Padding(0)
        Me.btnOpcoesLimparTela.Name = "btnOpcoesLimparTela"
        Me.btnOpcoesLimparTela.Size = New System.Drawing.Size(118, 23)
        Me.btnOpcoesLimparTela.TabIndex = 3
        Me.btnOpcoesLimparTela.Text = "Alt+X Limpar Tela"
        Me.btnOpcoesLimparTela.UseVisualStyleBackColor = True
        '
        'btnOpcoesEntregues
        '
        Me.btnOpcoesEntregues.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnOpcoesEntregues.ForeColor = System.Drawing.Color.Black
        Me.btnOpcoesEntregues.Location = New System.Drawing.Point(117, 0)
        Me.btnOpcoesEntregues.Margin = New System.Windows.Forms.Padding(0)
        Me.btnOpcoesEntregues.Name = "btnOpcoesEntregues"
        Me.btnOpcoesEntregues.Size = New System.Drawing.Size(117, 23)
        Me.btnOpcoesEntregues.TabIndex = 2
        Me.btnOpcoesEntregues.Text = "Alt+E Entregues"
        Me.btnOpcoesEntregues.UseVisualStyleBackColor = True
        '
        'btnOpcoesPriorizar
        '
        Me.btnOpcoesPriorizar.ContextMenuStrip = Me.ctxMenuPriorizar
        Me.btnOpcoesPriorizar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnOpcoesPriorizar.ForeColor = System.Drawing.Color.Black
        Me.btnOpcoesPriorizar.Location = New System.Drawing.Point(0, 0)
        Me.btnOpcoesPriorizar.Margin = New System.Windows.Forms.Padding(0)
        Me.btnOpcoesPriorizar.Name = "btnOpcoesPriorizar"
        Me.btnOpcoesPriorizar.Size = New System.Drawing.Size(117, 23)
        Me.btnOpcoesPriorizar.TabIndex = 0
        Me.btnOpcoesPriorizar.Text = "Alt+J Priorizar"
        Me.btnOpcoesPriorizar.UseVisualStyleBackColor = True
        '
        'ctxMenuPriorizar
        '
        Me.ctxMenuPriorizar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DespriorizarToolStripMenuItem})
        Me.ctxMenuPriorizar.Name = "ctxMenuPriorizar"
        Me.ctxMenuPriorizar.Size = New System.Drawing.Size(137, 26)
        '
        'DespriorizarToolStripMenuItem
        '
        Me.DespriorizarToolStripMenuItem.Name = "DespriorizarToolStripMenuItem"
        Me.DespriorizarToolStripMenuItem.Size = New System.Drawing.Size(136, 22)
        Me.DespriorizarToolStripMenuItem.Text = "Despriorizar"
        '
        'btnOpcoesCancelados
        '
        Me.btnOpcoesCancelados.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnOpcoesCancelados.ForeColor = System.Drawing.Color.Black
        Me.btnOpcoesCancelados.Location = New System.Drawing.Point(117, 23)
        Me.btnOpcoesCancelados.Margin = New System.Windows.Forms.Padding(0)
        Me.btnOpcoesCancelados.Name = "btnOpcoesCancelados"
        Me.btnOpcoesCancelados.Size = New System.Drawing.Size(117, 23)
        Me.btnOpcoesCancelados.TabIndex = 1
        Me.btnOpcoesCancelados.Text = "Alt+C Cancelados"
        Me.btnOpcoesCancelados.UseVisualStyleBackColor = True
        '
        'grpOrdenar
        '
        Me.grpOrdenar.BackColor = System.Drawing.Color.FromArgb(CType(CType(112, Byte), Integer), CType(CType(112, Byte), Integer), CType(CType(112, Byte), Integer))
        Me.grpOrdenar.Controls.Add(Me.tblLayoutOrdenar)
        Me.grpOrdenar.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.grpOrdenar.ForeColor = System.Drawing.Color.White
        Me.grpOrdenar.Location = New System.Drawing.Point(461, 4)
        Me.grpOrdenar.Name = "grpOrdenar"
        Me.grpOrdenar.Size = New System.Drawing.Size(237, 66)
        Me.grpOrdenar.TabIndex = 1
        Me.grpOrdenar.TabStop = False
        Me.grpOrdenar.Text = "Ordenar"
        '
        'tblLayoutOrdenar
        '
        Me.tblLayoutOrdenar.ColumnCount = 2
        Me.tblLayoutOrdenar.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tblLayoutOrdenar.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tblLayoutOrdenar.Controls.Add(Me.btnOrdenarPriorizados, 1, 1)
        Me.tblLayoutOrdenar.Controls.Add(Me.btnOrdenarAtrasados, 1, 0)
        Me.tblLayoutOrdenar.Controls.Add(Me.btnOrdenarPadrao, 0, 0)
        Me.tblLayoutOrdenar.Controls.Add(Me.btnOrdenarMaiorTempo, 0, 1)
        Me.tblLayoutOrdenar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tblLayoutOrdenar.Location = New System.Drawing.Point(3, 17)
        Me.tblLayoutOrdenar.Name = "tblLayoutOrdenar"
        Me.tblLayoutOrdenar.RowCount = 2
        Me.tblLayoutOrdenar.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tblLayoutOrdenar.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tblLayoutOrdenar.Size = New System.Drawing.Size(231, 46)
        Me.tblLayoutOrdenar.TabIndex = 0
        '
        'btnOrdenarPriorizados
        '
        Me.btnOrdenarPriorizados.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnOrdenarPriorizados.ForeColor = System.Drawing.Color.Black
        Me.btnOrdenarPriorizados.Location = New System.Drawing.Point(115, 23)
        Me.btnOrdenarPriorizados.Margin = New System.Windows.Forms.Padding(0)
        Me.btnOrdenarPriorizados.Name = "btnOrdenarPriorizados"
        Me.btnOrdenarPriorizados.Size = New System.Drawing.Size(116, 23)
        Me.btnOrdenarPriorizados.TabIndex = 3
        Me.btnOrdenarPriorizados.Text = "Alt+K Priorizados"
        Me.btnOrdenarPriorizados.UseVisualStyleBackColor = True
        '
        'btnOrdenarAtrasados
        '
        Me.btnOrdenarAtrasados.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnOrdenarAtrasados.ForeColor = System.Drawing.Color.Black
        Me.btnOrdenarAtrasados.Location = New System.Drawing.Point(115, 0)
        Me.btnOrdenarAtrasados.Margin = New System.Windows.Forms.Padding(0)
        Me.btnOrdenarAtrasados.Name = "btnOrdenarAtrasados"
        Me.btnOrdenarAtrasados.Size = New System.Drawing.Size(116, 23)
        Me.btnOrdenarAtrasados.TabIndex = 2
        Me.btnOrdenarAtrasados.Text = "Alt+G Atrasados"
        Me.btnOrdenarAtrasados.UseVisualStyleBackColor = True
        '
        'btnOrdenarPadrao
        '
        Me.btnOrdenarPadrao.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnOrdenarPadrao.ForeColor = System.Drawing.Color.Black
        Me.btnOrdenarPadrao.Location = New System.Drawing.Point(0, 0)
        Me.btnOrdenarPadrao.Margin = New System.Windows.Forms.Padding(0)
        Me.btnOrdenarPadrao.Name = "btnOrdenarPadrao"
        Me.btnOrdenarPadrao.Size = New System.Drawing.Size(115, 23)
        Me.btnOrdenarPadrao.TabIndex = 0
        Me.btnOrdenarPadrao.Text = "Alt+A Padrão"
        Me.btnOrdenarPadrao.UseVisualStyleBackColor = True
        '
        'btnOrdenarMaiorTempo
        '
        Me.btnOrdenarMaiorTempo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnOrdenarMaiorTempo.ForeColor = System.Drawing.Color.Black
        Me.btnOrdenarMaiorTempo.Location = New System.Drawing.Point(0, 23)
        Me.btnOrdenarMaiorTempo.Margin = New System.Windows.Forms.Padding(0)
        Me.btnOrdenarMaiorTempo.Name = "btnOrdenarMaiorTempo"
        Me.btnOrdenarMaiorTempo.Size = New System.Drawing.Size(115, 23)
        Me.btnOrdenarMaiorTempo.TabIndex = 1
        Me.btnOrdenarMaiorTempo.Text = "Alt+M Maior Tempo"
        Me.btnOrdenarMaiorTempo.UseVisualStyleBackColor = True
        '
        'grpStatus
        '
        Me.grpStatus.BackColor = System.Drawing.Color.FromArgb(CType(CType(112, Byte), Integer), CType(CType(112, Byte), Integer), CType(CType(112, Byte), Integer))
        Me.grpStatus.Controls.Add(Me.lblStatusPriorizado)
        Me.grpStatus.Controls.Add(Me.lblStatusCancelado)
        Me.grpStatus.Controls.Add(Me.lblStatusEntregue)
        Me.grpStatus.Controls.Add(Me.lblStatusPronto)
        Me.grpStatus.Controls.Add(Me.lblStatusAtrasado)
        Me.grpStatus.Controls.Add(Me.lblStatusEmPreparo)
        Me.grpStatus.Controls.Add(Me.lblStatusEmEspera)
        Me.grpStatus.Controls.Add(Me.imgStatusRoxo)
        Me.grpStatus.Controls.Add(Me.imgStatusVermelho)
        Me.grpStatus.Controls.Add(Me.imgStatusAzul)
        Me.grpStatus.Controls.Add(Me.imgStatusVerde)
        Me.grpStatus.Controls.Add(Me.imgStatusAmarelo)
        Me.grpStatus.Controls.Add(Me.imgStatusLaranja)
        Me.grpStatus.Controls.Add(Me.imgStatusCinza)
        Me.grpStatus.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.grpStatus.ForeColor = System.Drawing.Color.White
        Me.grpStatus.Location = New System.Drawing.Point(5, 5)
        Me.grpStatus.Name = "grpStatus"
        Me.grpStatus.Size = New System.Drawing.Size(448, 66)
        Me.grpStatus.TabIndex = 0
        Me.grpStatus.TabStop = False
        Me.grpStatus.Text = "Status"
        '
        'lblStatusPriorizado
        '
        Me.lblStatusPriorizado.AutoSize = True
        Me.lblStatusPriorizado.BackColor = System.Drawing.Color.Transparent
        Me.lblStatusPriorizado.Location = New System.Drawing.Point(370, 22)
        Me.lblStatusPriorizado.Name = "lblStatusPriorizado"
        Me.lblStatusPriorizado.Size = New System.Drawing.Size(77, 13)
        Me.lblStatusPriorizado.TabIndex = 13
        Me.lblStatusPriorizado.Text = "Priorizado ( 0 )"
        '
        'lblStatusCancelado
        '
        Me.lblStatusCancelado.AutoSize = True
        Me.lblStatusCancelado.Location = New System.Drawing.Point(257, 46)
        Me.lblStatusCancelado.Name = "lblStatusCancelado"
        Me.lblStatusCancelado.Size = New System.Drawing.Size(80, 13)
        Me.lblStatusCancelado.TabIndex = 12
        Me.lblStatusCancelado.Text = "Cancelado ( 0 )"
        '
        'lblStatusEntregue
        '
        Me.lblStatusEntregue.AutoSize = True
        Me.lblStatusEntregue.Location = New System.Drawing.Point(257, 22)
        Me.lblStatusEntregue.Name = "lblStatusEntregue"
        Me.lblStatusEntregue.Size = New System.Drawing.Size(74, 13)
        Me.lblStatusEntregue.TabIndex = 11
        Me.lblStatusEntregue.Text = "Entregue ( 0 )"
        '
        'lblStatusPronto
        '
        Me.lblStatusPronto.AutoSize = True
        Me.lblStatusPronto.Location = New System.Drawing.Point(145, 46)
        Me.lblStatusPronto.Name = "lblStatusPronto"
        Me.lblStatusPronto.Size = New System.Drawing.Size(62, 13)
        Me.lblStatusPronto.TabIndex = 10
        Me.lblStatusPronto.Text = "Pronto ( 0 )"
        '
        'lblStatusAtrasado
        '
        Me.lblStatusAtrasado.AutoSize = True
        Me.lblStatusAtrasado.Location = New System.Drawing.Point(145, 22)
        Me.lblStatusAtrasado.Name = "lblStatusAtrasado"
        Me.lblStatusAtrasado.Size = New System.Drawing.Size(74, 13)
        Me.lblStatusAtrasado.TabIndex = 9
        Me.lblStatusAtrasado.Text = "Atrasado ( 0 )"
        '
        'lblStatusEmPreparo
        '
        Me.lblStatusEmPreparo.AutoSize = True
        Me.lblStatusEmPreparo.Location = New System.Drawing.Point(28, 46)
        Me.lblStatusEmPreparo.Name = "lblStatusEmPreparo"
        Me.lblStatusEmPreparo.Size = New System.Drawing.Size(85, 13)
        Me.lblStatusEmPreparo.TabIndex = 8
        Me.lblStatusEmPreparo.Text = "Em Preparo ( 0 )"
        '
        'lblStatusEmEspera
        '
        Me.lblStatusEmEspera.AutoSize = True
        Me.lblStatusEmEspera.Location = New System.Drawing.Point(28, 22)
        Me.lblStatusEmEspera.Name = "lblStatusEmEspera"
        Me.lblStatusEmEspera.Size = New System.Drawing.Size(80, 13)
        Me.lblStatusEmEspera.TabIndex = 7
        Me.lblStatusEmEspera.Text = "Em Espera ( 0 )"
        '
        'imgStatusRoxo
        '
        Me.imgStatusRoxo.Image = My.Resources.Resources.led_circle_purple_dark_hi
        Me.imgStatusRoxo.Location = New System.Drawing.Point(346, 16)
        Me.imgStatusRoxo.Name = "imgStatusRoxo"
        Me.imgStatusRoxo.Size = New System.Drawing.Size(21, 21)
        Me.imgStatusRoxo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgStatusRoxo.TabIndex = 6
        Me.imgStatusRoxo.TabStop = False
        '
        'imgStatusVermelho
        '
        Me.imgStatusVermelho.Image = My.Resources.Resources.led_circle_red_low
        Me.imgStatusVermelho.Location = New System.Drawing.Point(234, 40)
        Me.imgStatusVermelho.Name = "imgStatusVermelho"
        Me.imgStatusVermelho.Size = New System.Drawing.Size(20, 20)
        Me.imgStatusVermelho.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgStatusVermelho.TabIndex = 5
        Me.imgStatusVermelho.TabStop = False
        '
        'imgStatusAzul
        '
        Me.imgStatusAzul.Image = My.Resources.Resources.led_circle_blue_dark_low
        Me.imgStatusAzul.Location = New System.Drawing.Point(234, 15)
        Me.imgStatusAzul.Name = "imgStatusAzul"
        Me.imgStatusAzul.Size = New System.Drawing.Size(21, 21)
        Me.imgStatusAzul.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgStatusAzul.TabIndex = 4
        Me.imgStatusAzul.TabStop = False
        '
        'imgStatusVerde
        '
        Me.imgStatusVerde.Image = My.Resources.Resources.led_circle_green_low
        Me.imgStatusVerde.Location = New System.Drawing.Point(123, 40)
        Me.imgStatusVerde.Name = "imgStatusVerde"
        Me.imgStatusVerde.Size = New System.Drawing.Size(20, 20)
        Me.imgStatusVerde.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgStatusVerde.TabIndex = 3
        Me.imgStatusVerde.TabStop = False
        '
        'imgStatusAmarelo
        '
        Me.imgStatusAmarelo.Image = My.Resources.Resources.led_circle_yellow_low
        Me.imgStatusAmarelo.Location = New System.Drawing.Point(123, 15)
        Me.imgStatusAmarelo.Name = "imgStatusAmarelo"
        Me.imgStatusAmarelo.Size = New System.Drawing.Size(20, 20)
        Me.imgStatusAmarelo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgStatusAmarelo.TabIndex = 2
        Me.imgStatusAmarelo.TabStop = False
        '
        'imgStatusLaranja
        '
        Me.imgStatusLaranja.Image = My.Resources.Resources.led_circle_orange_hi
        Me.imgStatusLaranja.Location = New System.Drawing.Point(6, 40)
        Me.imgStatusLaranja.Name = "imgStatusLaranja"
        Me.imgStatusLaranja.Size = New System.Drawing.Size(20, 20)
        Me.imgStatusLaranja.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgStatusLaranja.TabIndex = 1
        Me.imgStatusLaranja.TabStop = False
        '
        'imgStatusCinza
        '
        Me.imgStatusCinza.Image = My.Resources.Resources.led_circle_grey_low
        Me.imgStatusCinza.Location = New System.Drawing.Point(6, 15)
        Me.imgStatusCinza.Name = "imgStatusCinza"
        Me.imgStatusCinza.Size = New System.Drawing.Size(20, 20)
        Me.imgStatusCinza.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgStatusCinza.TabIndex = 0
        Me.imgStatusCinza.TabStop = False
        '
        'timerAtualizarPainel
        '
        Me.timerAtualizarPainel.Interval = 5000
        '
        'timerAtualizarDataHora
        '
        Me.timerAtualizarDataHora.Enabled = True
        Me.timerAtualizarDataHora.Interval = 1000
        '
        'barraTitulo
        '
        Me.barraTitulo.BackColor = System.Drawing.Color.Black
        Me.barraTitulo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.barraTitulo.DragForm = Me
        Me.barraTitulo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barraTitulo.ForeColor = System.Drawing.Color.Black
        Me.barraTitulo.Icone = Nothing
        Me.barraTitulo.IdAjuda = ""
        Me.barraTitulo.IdVideo = ""
        Me.barraTitulo.Location = New System.Drawing.Point(0, 0)
        Me.barraTitulo.Margin = New System.Windows.Forms.Padding(0)
        Me.barraTitulo.MinimumSize = New System.Drawing.Size(0, 38)
        Me.barraTitulo.Name = "barraTitulo"
        Me.barraTitulo.Padding = New System.Windows.Forms.Padding(1)
        Me.barraTitulo.Size = New System.Drawing.Size(1366, 40)
        Me.barraTitulo.TabIndex = 138
        Me.barraTitulo.Titulo = "frmKDSPainel"
        Me.barraTitulo.TituloVideo = ""
        Me.barraTitulo.VisibleAjuda = Alrarel.BarraDeTitulo.ViewOptions.Invisible
        Me.barraTitulo.VisibleFechar = True
        Me.barraTitulo.VisibleIcone = True
        Me.barraTitulo.VisibleMaximizar = True
        Me.barraTitulo.VisibleVideo = Alrarel.BarraDeTitulo.ViewOptions.Invisible
        '
        'frmKDSPainel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1366, 750)
        Me.Controls.Add(Me.tblLayoutMain)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(1366, 750)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(1358, 705)
        Me.Name = "frmKDSPainel"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmKDSPainel"
        Me.tblLayoutMain.ResumeLayout(False)
        Me.pnlFooter.ResumeLayout(False)
        Me.grpNavegacao.ResumeLayout(False)
        Me.tblLayoutNavegacao.ResumeLayout(False)
        Me.tblLayoutNavegacao.PerformLayout()
        Me.grpOpcoes.ResumeLayout(False)
        Me.tblLayoutOpcoes.ResumeLayout(False)
        Me.ctxMenuPriorizar.ResumeLayout(False)
        Me.grpOrdenar.ResumeLayout(False)
        Me.tblLayoutOrdenar.ResumeLayout(False)
        Me.grpStatus.ResumeLayout(False)
        Me.grpStatus.PerformLayout()
        CType(Me.imgStatusRoxo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgStatusVermelho, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgStatusAzul, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgStatusVerde, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgStatusAmarelo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgStatusLaranja, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgStatusCinza, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
