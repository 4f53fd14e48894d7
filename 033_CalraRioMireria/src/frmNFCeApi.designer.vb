Partial Class frmNFCeApi
    Inherits System.Windows.Forms.Form

    'NOTA: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmNFCeApi))
        Me.lbNFCeEnviadaStatus = New System.Windows.Forms.Label()
        Me.lb1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lbTituloPasso2 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lbMensagemPasso2 = New System.Windows.Forms.Label()
        Me.lbMensagemPasso3 = New System.Windows.Forms.Label()
        Me.lbTituloPasso3 = New System.Windows.Forms.Label()
        Me.lbPasso3 = New System.Windows.Forms.Label()
        Me.cmsBtnEnviar = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ConsultarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.dgNotas = New System.Windows.Forms.DataGridView()
        Me.cmsDetalhesItens = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ImprimirToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EnviarEMailToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InutilizarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CancelarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.barraTitulo = New Alrarel.BarraDeTitulo.BarraTitulo()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.btnFechar = New System.Windows.Forms.Button()
        Me.pnContent = New System.Windows.Forms.Panel()
        Me.btnImprimir = New System.Windows.Forms.Button()
        Me.btnEnviar = New ComponentOwl.BetterSplitButton.BetterSplitButton()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cbSituacaoFiltro = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnFiltrar = New System.Windows.Forms.Button()
        Me.txtSerie = New System.Windows.Forms.TextBox()
        Me.dtAte = New System.Windows.Forms.DateTimePicker()
        Me.dtDe = New System.Windows.Forms.DateTimePicker()
        Me.pnLegendaBotoes = New System.Windows.Forms.Panel()
        Me.lblQuantidade = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.pbDesconhecido = New System.Windows.Forms.PictureBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.pcCancelado = New System.Windows.Forms.PictureBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.pbRejeitado = New System.Windows.Forms.PictureBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.pbAutorizado = New System.Windows.Forms.PictureBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.pbPendenteEnvio = New System.Windows.Forms.PictureBox()
        Me.cellToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.gbFuncoes = New CalraRio.Mireria.GroupBoxComBorda()
        Me.btnAtualizarCadastros = New System.Windows.Forms.Button()
        Me.btnPendentesInutilizacao = New System.Windows.Forms.Button()
        Me.btnConsultarStatus = New System.Windows.Forms.Button()
        Me.btnEnviarArquivoNFCe = New System.Windows.Forms.Button()
        Me.btnAbrirConfig = New System.Windows.Forms.Button()
        Me.btnInutilizar = New System.Windows.Forms.Button()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ReimprimirFichaDeConsumoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsBtnEnviar.SuspendLayout()
        CType(Me.dgNotas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmsDetalhesItens.SuspendLayout()
        Me.pnContent.SuspendLayout()
        Me.pnLegendaBotoes.SuspendLayout()
        CType(Me.pbDesconhecido, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pcCancelado, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbRejeitado, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbAutorizado, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbPendenteEnvio, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbFuncoes.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbNFCeEnviadaStatus
        '
        Me.lbNFCeEnviadaStatus.AutoSize = True
        Me.lbNFCeEnviadaStatus.Location = New System.Drawing.Point(14, 505)
        Me.lbNFCeEnviadaStatus.Name = "lbNFCeEnviadaStatus"
        Me.lbNFCeEnviadaStatus.Size = New System.Drawing.Size(0, 13)
        Me.lbNFCeEnviadaStatus.TabIndex = 35
        '
        'lb1
        '
        Me.lb1.AutoSize = True
        Me.lb1.BackColor = System.Drawing.Color.Transparent
        Me.lb1.Font = New System.Drawing.Font("Tahoma", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb1.Location = New System.Drawing.Point(6, 35)
        Me.lb1.Name = "lb1"
        Me.lb1.Size = New System.Drawing.Size(40, 45)
        Me.lb1.TabIndex = 36
        Me.lb1.Text = "1"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(38, 51)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(311, 14)
        Me.Label2.TabIndex = 37
        Me.Label2.Text = "Informe os Filtros de pesquisa e clique em Buscar:"
        '
        'lbTituloPasso2
        '
        Me.lbTituloPasso2.AutoSize = True
        Me.lbTituloPasso2.BackColor = System.Drawing.Color.Transparent
        Me.lbTituloPasso2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTituloPasso2.Location = New System.Drawing.Point(39, 124)
        Me.lbTituloPasso2.Name = "lbTituloPasso2"
        Me.lbTituloPasso2.Size = New System.Drawing.Size(249, 14)
        Me.lbTituloPasso2.TabIndex = 44
        Me.lbTituloPasso2.Text = "Marque os pedidos que serão enviados:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(6, 117)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(40, 45)
        Me.Label8.TabIndex = 43
        Me.Label8.Text = "2"
        '
        'lbMensagemPasso2
        '
        Me.lbMensagemPasso2.AutoSize = True
        Me.lbMensagemPasso2.BackColor = System.Drawing.Color.Transparent
        Me.lbMensagemPasso2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbMensagemPasso2.Location = New System.Drawing.Point(39, 139)
        Me.lbMensagemPasso2.Name = "lbMensagemPasso2"
        Me.lbMensagemPasso2.Size = New System.Drawing.Size(398, 14)
        Me.lbMensagemPasso2.TabIndex = 45
        Me.lbMensagemPasso2.Text = "Caso queira realizar outro procedimento, temos a coluna Ações ao lado."
        '
        'lbMensagemPasso3
        '
        Me.lbMensagemPasso3.AutoSize = True
        Me.lbMensagemPasso3.BackColor = System.Drawing.Color.Transparent
        Me.lbMensagemPasso3.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbMensagemPasso3.Location = New System.Drawing.Point(38, 469)
        Me.lbMensagemPasso3.Name = "lbMensagemPasso3"
        Me.lbMensagemPasso3.Size = New System.Drawing.Size(441, 14)
        Me.lbMensagemPasso3.TabIndex = 60
        Me.lbMensagemPasso3.Text = "Caso apresente alguma rejeição, clique duas vezes na mensagem para visualizar."
        '
        'lbTituloPasso3
        '
        Me.lbTituloPasso3.AutoSize = True
        Me.lbTituloPasso3.BackColor = System.Drawing.Color.Transparent
        Me.lbTituloPasso3.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTituloPasso3.Location = New System.Drawing.Point(38, 454)
        Me.lbTituloPasso3.Name = "lbTituloPasso3"
        Me.lbTituloPasso3.Size = New System.Drawing.Size(551, 14)
        Me.lbTituloPasso3.TabIndex = 59
        Me.lbTituloPasso3.Text = "Clique em Enviar e aguarde o carregamento. Após isso, clique em imprimir caso deseja" &
    "do."
        '
        'lbPasso3
        '
        Me.lbPasso3.AutoSize = True
        Me.lbPasso3.BackColor = System.Drawing.Color.Transparent
        Me.lbPasso3.Font = New System.Drawing.Font("Tahoma", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbPasso3.Location = New System.Drawing.Point(6, 445)
        Me.lbPasso3.Name = "lbPasso3"
        Me.lbPasso3.Size = New System.Drawing.Size(40, 45)
        Me.lbPasso3.TabIndex = 58
        Me.lbPasso3.Text = "3"
        '
        'cmsBtnEnviar
        '
        Me.cmsBtnEnviar.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.cmsBtnEnviar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ConsultarToolStripMenuItem})
        Me.cmsBtnEnviar.Name = "cmsBtnEnviar"
        Me.cmsBtnEnviar.Size = New System.Drawing.Size(126, 26)
        '
        'ConsultarToolStripMenuItem
        '
        Me.ConsultarToolStripMenuItem.Name = "ConsultarToolStripMenuItem"
        Me.ConsultarToolStripMenuItem.Size = New System.Drawing.Size(125, 22)
        Me.ConsultarToolStripMenuItem.Text = "Consultar"
        '
        'dgNotas
        '
        Me.dgNotas.AllowUserToOrderColumns = True
        Me.dgNotas.AllowUserToResizeColumns = False
        Me.dgNotas.AllowUserToResizeRows = False
        DataGridViewCellStyle7.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgNotas.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle7
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgNotas.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle8
        Me.dgNotas.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgNotas.DefaultCellStyle = DataGridViewCellStyle9
        Me.dgNotas.Location = New System.Drawing.Point(14, 169)
        Me.dgNotas.Name = "dgNotas"
        Me.dgNotas.RowHeadersVisible = False
        Me.dgNotas.RowHeadersWidth = 62
        Me.dgNotas.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgNotas.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgNotas.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgNotas.Size = New System.Drawing.Size(993, 251)
        Me.dgNotas.TabIndex = 62
        '
        'cmsDetalhesItens
        '
        Me.cmsDetalhesItens.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.cmsDetalhesItens.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ImprimirToolStripMenuItem, Me.EnviarEMailToolStripMenuItem, Me.InutilizarToolStripMenuItem, Me.CancelarToolStripMenuItem, Me.ReimprimirFichaDeConsumoToolStripMenuItem})
        Me.cmsDetalhesItens.Name = "cmsDetalhesItens"
        Me.cmsDetalhesItens.Size = New System.Drawing.Size(236, 136)
        '
        'ImprimirToolStripMenuItem
        '
        Me.ImprimirToolStripMenuItem.Name = "ImprimirToolStripMenuItem"
        Me.ImprimirToolStripMenuItem.Size = New System.Drawing.Size(235, 22)
        Me.ImprimirToolStripMenuItem.Text = "Imprimir"
        '
        'EnviarEMailToolStripMenuItem
        '
        Me.EnviarEMailToolStripMenuItem.Name = "EnviarEMailToolStripMenuItem"
        Me.EnviarEMailToolStripMenuItem.Size = New System.Drawing.Size(235, 22)
        Me.EnviarEMailToolStripMenuItem.Text = "Enviar E-Mail"
        '
        'InutilizarToolStripMenuItem
        '
        Me.InutilizarToolStripMenuItem.Name = "InutilizarToolStripMenuItem"
        Me.InutilizarToolStripMenuItem.Size = New System.Drawing.Size(235, 22)
        Me.InutilizarToolStripMenuItem.Text = "Inutilizar"
        '
        'CancelarToolStripMenuItem
        '
        Me.CancelarToolStripMenuItem.Name = "CancelarToolStripMenuItem"
        Me.CancelarToolStripMenuItem.Size = New System.Drawing.Size(235, 22)
        Me.CancelarToolStripMenuItem.Text = "Cancelar"
        '
        'barraTitulo
        '
        Me.barraTitulo.BackColor = System.Drawing.Color.Black
        Me.barraTitulo.Dock = System.Windows.Forms.DockStyle.Top
        Me.barraTitulo.DragForm = Me
        Me.barraTitulo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barraTitulo.ForeColor = System.Drawing.Color.Black
        Me.barraTitulo.Icone = Nothing
        Me.barraTitulo.IdAjuda = ""
        Me.barraTitulo.IdVideo = ""
        Me.barraTitulo.Location = New System.Drawing.Point(0, 0)
        Me.barraTitulo.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.barraTitulo.MinimumSize = New System.Drawing.Size(0, 42)
        Me.barraTitulo.Name = "barraTitulo"
        Me.barraTitulo.Padding = New System.Windows.Forms.Padding(1)
        Me.barraTitulo.Size = New System.Drawing.Size(1020, 42)
        Me.barraTitulo.TabIndex = 135
        Me.barraTitulo.Titulo = "NFC-e"
        Me.barraTitulo.TituloVideo = ""
        Me.barraTitulo.VisibleAjuda = Alrarel.BarraDeTitulo.ViewOptions.Ocultar
        Me.barraTitulo.VisibleFechar = True
        Me.barraTitulo.VisibleIcone = False
        Me.barraTitulo.VisibleMaximizar = False
        Me.barraTitulo.VisibleVideo = Alrarel.BarraDeTitulo.ViewOptions.Ocultar
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.White
        Me.Label12.Location = New System.Drawing.Point(12, 6)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(68, 23)
        Me.Label12.TabIndex = 46
        Me.Label12.Text = "NFC-e"
        '
        'btnFechar
        '
        Me.btnFechar.BackColor = System.Drawing.Color.Transparent
        Me.btnFechar.BackgroundImage = CType(resources.GetObject("btnFechar.BackgroundImage"), System.Drawing.Image)
        Me.btnFechar.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnFechar.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnFechar.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnFechar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnFechar.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFechar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnFechar.Location = New System.Drawing.Point(86, 2)
        Me.btnFechar.Name = "btnFechar"
        Me.btnFechar.Size = New System.Drawing.Size(35, 35)
        Me.btnFechar.TabIndex = 40
        Me.btnFechar.TabStop = False
        Me.btnFechar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnFechar.UseVisualStyleBackColor = False
        '
        'pnContent
        '
        Me.pnContent.BackColor = System.Drawing.Color.Transparent
        Me.pnContent.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnContent.Controls.Add(Me.btnImprimir)
        Me.pnContent.Controls.Add(Me.btnEnviar)
        Me.pnContent.Controls.Add(Me.Label3)
        Me.pnContent.Controls.Add(Me.cbSituacaoFiltro)
        Me.pnContent.Controls.Add(Me.Label6)
        Me.pnContent.Controls.Add(Me.Label5)
        Me.pnContent.Controls.Add(Me.Label4)
        Me.pnContent.Controls.Add(Me.btnFiltrar)
        Me.pnContent.Controls.Add(Me.txtSerie)
        Me.pnContent.Controls.Add(Me.dtAte)
        Me.pnContent.Controls.Add(Me.dtDe)
        Me.pnContent.Controls.Add(Me.pnLegendaBotoes)
        Me.pnContent.Location = New System.Drawing.Point(0, 0)
        Me.pnContent.Name = "pnContent"
        Me.pnContent.Size = New System.Drawing.Size(1019, 553)
        Me.pnContent.TabIndex = 0
        Me.pnContent.TabStop = True
        '
        'btnImprimir
        '
        Me.btnImprimir.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnImprimir.Location = New System.Drawing.Point(527, 497)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(229, 36)
        Me.btnImprimir.TabIndex = 6
        Me.btnImprimir.Text = "Imprimir"
        Me.btnImprimir.UseVisualStyleBackColor = True
        '
        'btnEnviar
        '
        Me.btnEnviar.ContextMenuStrip = Me.cmsBtnEnviar
        Me.btnEnviar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEnviar.Location = New System.Drawing.Point(257, 497)
        Me.btnEnviar.Name = "btnEnviar"
        Me.btnEnviar.Size = New System.Drawing.Size(229, 36)
        Me.btnEnviar.TabIndex = 5
        Me.btnEnviar.Text = "Enviar"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(13, 79)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(53, 14)
        Me.Label3.TabIndex = 48
        Me.Label3.Text = "Situação"
        '
        'cbSituacaoFiltro
        '
        Me.cbSituacaoFiltro.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbSituacaoFiltro.FormattingEnabled = True
        Me.cbSituacaoFiltro.Items.AddRange(New Object() {"Todos", "Pendente de Envio", "Autorizado", "Cancelado", "Estornado", "Denegada"})
        Me.cbSituacaoFiltro.Location = New System.Drawing.Point(16, 94)
        Me.cbSituacaoFiltro.Name = "cbSituacaoFiltro"
        Me.cbSituacaoFiltro.Size = New System.Drawing.Size(121, 22)
        Me.cbSituacaoFiltro.TabIndex = 0
        Me.cbSituacaoFiltro.Text = "Todos"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(377, 78)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(34, 14)
        Me.Label6.TabIndex = 51
        Me.Label6.Text = "Série"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(260, 78)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(59, 14)
        Me.Label5.TabIndex = 50
        Me.Label5.Text = "Data Final"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(142, 78)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(65, 14)
        Me.Label4.TabIndex = 49
        Me.Label4.Text = "Data Inicial"
        '
        'btnFiltrar
        '
        Me.btnFiltrar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFiltrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnFiltrar.Location = New System.Drawing.Point(430, 95)
        Me.btnFiltrar.Name = "btnFiltrar"
        Me.btnFiltrar.Size = New System.Drawing.Size(87, 23)
        Me.btnFiltrar.TabIndex = 4
        Me.btnFiltrar.Text = "Buscar"
        Me.btnFiltrar.UseVisualStyleBackColor = True
        '
        'txtSerie
        '
        Me.txtSerie.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSerie.Location = New System.Drawing.Point(380, 95)
        Me.txtSerie.MaxLength = 5
        Me.txtSerie.Name = "txtSerie"
        Me.txtSerie.Size = New System.Drawing.Size(44, 22)
        Me.txtSerie.TabIndex = 3
        '
        'dtAte
        '
        Me.dtAte.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtAte.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtAte.Location = New System.Drawing.Point(263, 95)
        Me.dtAte.Name = "dtAte"
        Me.dtAte.Size = New System.Drawing.Size(111, 22)
        Me.dtAte.TabIndex = 2
        '
        'dtDe
        '
        Me.dtDe.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtDe.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtDe.Location = New System.Drawing.Point(145, 95)
        Me.dtDe.Name = "dtDe"
        Me.dtDe.Size = New System.Drawing.Size(111, 22)
        Me.dtDe.TabIndex = 1
        '
        'pnLegendaBotoes
        '
        Me.pnLegendaBotoes.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnLegendaBotoes.Controls.Add(Me.lblQuantidade)
        Me.pnLegendaBotoes.Controls.Add(Me.Label18)
        Me.pnLegendaBotoes.Controls.Add(Me.pbDesconhecido)
        Me.pnLegendaBotoes.Controls.Add(Me.Label17)
        Me.pnLegendaBotoes.Controls.Add(Me.pcCancelado)
        Me.pnLegendaBotoes.Controls.Add(Me.Label16)
        Me.pnLegendaBotoes.Controls.Add(Me.pbRejeitado)
        Me.pnLegendaBotoes.Controls.Add(Me.Label15)
        Me.pnLegendaBotoes.Controls.Add(Me.pbAutorizado)
        Me.pnLegendaBotoes.Controls.Add(Me.Label14)
        Me.pnLegendaBotoes.Controls.Add(Me.Label13)
        Me.pnLegendaBotoes.Controls.Add(Me.pbPendenteEnvio)
        Me.pnLegendaBotoes.Location = New System.Drawing.Point(13, 418)
        Me.pnLegendaBotoes.Name = "pnLegendaBotoes"
        Me.pnLegendaBotoes.Size = New System.Drawing.Size(993, 26)
        Me.pnLegendaBotoes.TabIndex = 0
        '
        'lblQuantidade
        '
        Me.lblQuantidade.AutoSize = True
        Me.lblQuantidade.BackColor = System.Drawing.Color.Transparent
        Me.lblQuantidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblQuantidade.Location = New System.Drawing.Point(83, 6)
        Me.lblQuantidade.Name = "lblQuantidade"
        Me.lblQuantidade.Size = New System.Drawing.Size(14, 13)
        Me.lblQuantidade.TabIndex = 76
        Me.lblQuantidade.Text = "0"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(898, 5)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(85, 13)
        Me.Label18.TabIndex = 75
        Me.Label18.Text = "Desconhecido"
        '
        'pbDesconhecido
        '
        Me.pbDesconhecido.Image = My.Resources.Resources.led_circle_blue_low
        Me.pbDesconhecido.Location = New System.Drawing.Point(870, 2)
        Me.pbDesconhecido.Name = "pbDesconhecido"
        Me.pbDesconhecido.Size = New System.Drawing.Size(22, 20)
        Me.pbDesconhecido.TabIndex = 74
        Me.pbDesconhecido.TabStop = False
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(733, 6)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(65, 13)
        Me.Label17.TabIndex = 73
        Me.Label17.Text = "Cancelado"
        '
        'pcCancelado
        '
        Me.pcCancelado.Image = My.Resources.Resources.led_circle_red_low
        Me.pcCancelado.Location = New System.Drawing.Point(705, 2)
        Me.pcCancelado.Name = "pcCancelado"
        Me.pcCancelado.Size = New System.Drawing.Size(22, 20)
        Me.pcCancelado.TabIndex = 72
        Me.pcCancelado.TabStop = False
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(558, 6)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(62, 13)
        Me.Label16.TabIndex = 71
        Me.Label16.Text = "Rejeitado"
        '
        'pbRejeitado
        '
        Me.pbRejeitado.Image = My.Resources.Resources.led_circle_yellow_low
        Me.pbRejeitado.Location = New System.Drawing.Point(530, 2)
        Me.pbRejeitado.Name = "pbRejeitado"
        Me.pbRejeitado.Size = New System.Drawing.Size(22, 20)
        Me.pbRejeitado.TabIndex = 70
        Me.pbRejeitado.TabStop = False
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(393, 6)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(69, 13)
        Me.Label15.TabIndex = 69
        Me.Label15.Text = "Autorizado"
        '
        'pbAutorizado
        '
        Me.pbAutorizado.Image = My.Resources.Resources.led_circle_green_low
        Me.pbAutorizado.Location = New System.Drawing.Point(365, 2)
        Me.pbAutorizado.Name = "pbAutorizado"
        Me.pbAutorizado.Size = New System.Drawing.Size(22, 20)
        Me.pbAutorizado.TabIndex = 68
        Me.pbAutorizado.TabStop = False
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(192, 6)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(111, 13)
        Me.Label14.TabIndex = 67
        Me.Label14.Text = "Pendente de Envio"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(3, 6)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(75, 13)
        Me.Label13.TabIndex = 66
        Me.Label13.Text = "Quantidade:"
        '
        'pbPendenteEnvio
        '
        Me.pbPendenteEnvio.Image = My.Resources.Resources.led_circle_grey_low
        Me.pbPendenteEnvio.Location = New System.Drawing.Point(164, 2)
        Me.pbPendenteEnvio.Name = "pbPendenteEnvio"
        Me.pbPendenteEnvio.Size = New System.Drawing.Size(22, 20)
        Me.pbPendenteEnvio.TabIndex = 0
        Me.pbPendenteEnvio.TabStop = False
        '
        'cellToolTip
        '
        Me.cellToolTip.StripAmpersands = True
        Me.cellToolTip.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.cellToolTip.ToolTipTitle = "Aviso"
        '
        'gbFuncoes
        '
        Me.gbFuncoes.BackColor = System.Drawing.Color.Transparent
        Me.gbFuncoes.Controls.Add(Me.btnAtualizarCadastros)
        Me.gbFuncoes.Controls.Add(Me.btnPendentesInutilizacao)
        Me.gbFuncoes.Controls.Add(Me.btnConsultarStatus)
        Me.gbFuncoes.Controls.Add(Me.btnEnviarArquivoNFCe)
        Me.gbFuncoes.Controls.Add(Me.btnAbrirConfig)
        Me.gbFuncoes.Controls.Add(Me.btnInutilizar)
        Me.gbFuncoes.CorDaBorda = System.Drawing.Color.Black
        Me.gbFuncoes.CorDeFundoDoTitulo = System.Drawing.Color.WhiteSmoke
        Me.gbFuncoes.Location = New System.Drawing.Point(641, 44)
        Me.gbFuncoes.Name = "gbFuncoes"
        Me.gbFuncoes.Size = New System.Drawing.Size(362, 116)
        Me.gbFuncoes.TabIndex = 45
        Me.gbFuncoes.TabStop = False
        Me.gbFuncoes.Text = "Funções"
        '
        'btnAtualizarCadastros
        '
        Me.btnAtualizarCadastros.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAtualizarCadastros.Location = New System.Drawing.Point(184, 81)
        Me.btnAtualizarCadastros.Name = "btnAtualizarCadastros"
        Me.btnAtualizarCadastros.Size = New System.Drawing.Size(172, 28)
        Me.btnAtualizarCadastros.TabIndex = 16
        Me.btnAtualizarCadastros.TabStop = False
        Me.btnAtualizarCadastros.Text = "Atualizar Cadastros"
        Me.btnAtualizarCadastros.UseVisualStyleBackColor = True
        '
        'btnPendentesInutilizacao
        '
        Me.btnPendentesInutilizacao.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPendentesInutilizacao.Location = New System.Drawing.Point(184, 13)
        Me.btnPendentesInutilizacao.Name = "btnPendentesInutilizacao"
        Me.btnPendentesInutilizacao.Size = New System.Drawing.Size(172, 28)
        Me.btnPendentesInutilizacao.TabIndex = 12
        Me.btnPendentesInutilizacao.TabStop = False
        Me.btnPendentesInutilizacao.Text = "Pendentes Inutilização"
        Me.btnPendentesInutilizacao.UseVisualStyleBackColor = True
        '
        'btnConsultarStatus
        '
        Me.btnConsultarStatus.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.btnConsultarStatus.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnConsultarStatus.Location = New System.Drawing.Point(6, 13)
        Me.btnConsultarStatus.Name = "btnConsultarStatus"
        Me.btnConsultarStatus.Size = New System.Drawing.Size(172, 28)
        Me.btnConsultarStatus.TabIndex = 11
        Me.btnConsultarStatus.TabStop = False
        Me.btnConsultarStatus.Text = "Status serviço"
        Me.btnConsultarStatus.UseVisualStyleBackColor = True
        '
        'btnEnviarArquivoNFCe
        '
        Me.btnEnviarArquivoNFCe.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.btnEnviarArquivoNFCe.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEnviarArquivoNFCe.Location = New System.Drawing.Point(6, 47)
        Me.btnEnviarArquivoNFCe.Name = "btnEnviarArquivoNFCe"
        Me.btnEnviarArquivoNFCe.Size = New System.Drawing.Size(172, 28)
        Me.btnEnviarArquivoNFCe.TabIndex = 13
        Me.btnEnviarArquivoNFCe.TabStop = False
        Me.btnEnviarArquivoNFCe.Text = "Enviar Notas para Contador"
        Me.btnEnviarArquivoNFCe.UseVisualStyleBackColor = True
        '
        'btnAbrirConfig
        '
        Me.btnAbrirConfig.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAbrirConfig.Location = New System.Drawing.Point(7, 81)
        Me.btnAbrirConfig.Name = "btnAbrirConfig"
        Me.btnAbrirConfig.Size = New System.Drawing.Size(171, 28)
        Me.btnAbrirConfig.TabIndex = 15
        Me.btnAbrirConfig.TabStop = False
        Me.btnAbrirConfig.Text = "Configuração"
        Me.btnAbrirConfig.UseVisualStyleBackColor = True
        '
        'btnInutilizar
        '
        Me.btnInutilizar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnInutilizar.Location = New System.Drawing.Point(184, 47)
        Me.btnInutilizar.Name = "btnInutilizar"
        Me.btnInutilizar.Size = New System.Drawing.Size(172, 28)
        Me.btnInutilizar.TabIndex = 14
        Me.btnInutilizar.TabStop = False
        Me.btnInutilizar.Text = "Inutilizar Avulso"
        Me.btnInutilizar.UseVisualStyleBackColor = True
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.HeaderText = "Pedido"
        Me.DataGridViewTextBoxColumn1.MinimumWidth = 8
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.DataGridViewTextBoxColumn1.Width = 70
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.HeaderText = "Cliente"
        Me.DataGridViewTextBoxColumn2.MinimumWidth = 8
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        Me.DataGridViewTextBoxColumn2.Width = 250
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.HeaderText = "Telefone"
        Me.DataGridViewTextBoxColumn3.MinimumWidth = 8
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        Me.DataGridViewTextBoxColumn3.Width = 120
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.HeaderText = "Valor Total"
        Me.DataGridViewTextBoxColumn4.MinimumWidth = 8
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        Me.DataGridViewTextBoxColumn4.Visible = False
        Me.DataGridViewTextBoxColumn4.Width = 120
        '
        'DataGridViewTextBoxColumn5
        '
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle12.Format = "N2"
        DataGridViewCellStyle12.NullValue = Nothing
        Me.DataGridViewTextBoxColumn5.DefaultCellStyle = DataGridViewCellStyle12
        Me.DataGridViewTextBoxColumn5.HeaderText = "Valor Total"
        Me.DataGridViewTextBoxColumn5.MinimumWidth = 8
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.ReadOnly = True
        Me.DataGridViewTextBoxColumn5.Width = 110
        '
        'DataGridViewTextBoxColumn6
        '
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle1.Format = "N2"
        DataGridViewCellStyle1.NullValue = Nothing
        Me.DataGridViewTextBoxColumn6.DefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridViewTextBoxColumn6.HeaderText = "Valor Total"
        Me.DataGridViewTextBoxColumn6.MinimumWidth = 8
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.ReadOnly = True
        Me.DataGridViewTextBoxColumn6.Width = 120
        '
        'DataGridViewTextBoxColumn7
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle2.Format = "N2"
        DataGridViewCellStyle2.NullValue = Nothing
        Me.DataGridViewTextBoxColumn7.DefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridViewTextBoxColumn7.HeaderText = "Valor Total"
        Me.DataGridViewTextBoxColumn7.MinimumWidth = 8
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.ReadOnly = True
        Me.DataGridViewTextBoxColumn7.Width = 120
        '
        'DataGridViewTextBoxColumn8
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle3.Format = "N2"
        DataGridViewCellStyle3.NullValue = Nothing
        Me.DataGridViewTextBoxColumn8.DefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridViewTextBoxColumn8.HeaderText = "Valor Total"
        Me.DataGridViewTextBoxColumn8.MinimumWidth = 8
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        Me.DataGridViewTextBoxColumn8.ReadOnly = True
        Me.DataGridViewTextBoxColumn8.Width = 120
        '
        'DataGridViewTextBoxColumn9
        '
        Me.DataGridViewTextBoxColumn9.HeaderText = "Situação SEFAZ"
        Me.DataGridViewTextBoxColumn9.MinimumWidth = 8
        Me.DataGridViewTextBoxColumn9.Name = "DataGridViewTextBoxColumn9"
        Me.DataGridViewTextBoxColumn9.ReadOnly = True
        Me.DataGridViewTextBoxColumn9.Width = 120
        '
        'ReimprimirFichaDeConsumoToolStripMenuItem
        '
        Me.ReimprimirFichaDeConsumoToolStripMenuItem.Name = "ReimprimirFichaDeConsumoToolStripMenuItem"
        Me.ReimprimirFichaDeConsumoToolStripMenuItem.Size = New System.Drawing.Size(235, 22)
        Me.ReimprimirFichaDeConsumoToolStripMenuItem.Text = "Reimprimir Ficha de Consumo"
        '
        'frmNFCeApi
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1020, 554)
        Me.Controls.Add(Me.barraTitulo)
        Me.Controls.Add(Me.dgNotas)
        Me.Controls.Add(Me.lbMensagemPasso3)
        Me.Controls.Add(Me.lbTituloPasso3)
        Me.Controls.Add(Me.lbPasso3)
        Me.Controls.Add(Me.gbFuncoes)
        Me.Controls.Add(Me.lbMensagemPasso2)
        Me.Controls.Add(Me.lbTituloPasso2)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lb1)
        Me.Controls.Add(Me.lbNFCeEnviadaStatus)
        Me.Controls.Add(Me.pnContent)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmNFCeApi"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "NFC-e"
        Me.cmsBtnEnviar.ResumeLayout(False)
        CType(Me.dgNotas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmsDetalhesItens.ResumeLayout(False)
        Me.pnContent.ResumeLayout(False)
        Me.pnContent.PerformLayout()
        Me.pnLegendaBotoes.ResumeLayout(False)
        Me.pnLegendaBotoes.PerformLayout()
        CType(Me.pbDesconhecido, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pcCancelado, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbRejeitado, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbAutorizado, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbPendenteEnvio, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbFuncoes.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
