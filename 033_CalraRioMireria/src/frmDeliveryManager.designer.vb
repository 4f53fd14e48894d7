Partial Class frmDeliveryManager
    Inherits System.Windows.Forms.Form

    'NOTA: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDeliveryManager))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnStatusAberturaIfood = New System.Windows.Forms.LinkLabel()
        Me.btnNomeEntregador = New System.Windows.Forms.LinkLabel()
        Me.btnVerObservacao = New System.Windows.Forms.Button()
        Me.lbTaxaExtraValor = New System.Windows.Forms.Label()
        Me.lbTaxaExtra = New System.Windows.Forms.Label()
        Me.btnPesquisaStatusEntrega = New System.Windows.Forms.Button()
        Me.btnPesquisa = New System.Windows.Forms.Button()
        Me.TableLayoutMain = New System.Windows.Forms.TableLayoutPanel()
        Me.barraTitulo = New Alrarel.BarraDeTitulo.BarraTitulo()
        Me.TableLayoutContent = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutColunas = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutColunaEsquerda = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutFiltros = New System.Windows.Forms.TableLayoutPanel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtFiltro = New System.Windows.Forms.TextBox()
        Me.cbFiltroStatus = New System.Windows.Forms.ComboBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.cbFiltroStatusEntrega = New System.Windows.Forms.ComboBox()
        Me.lblStatusEntregaFiltro = New System.Windows.Forms.Label()
        Me.DeliveryListControl1 = New CalraRio.Mireria.DeliveryListControl()
        Me.TableLayoutColunaDireita = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutDetalhesRodape = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutRodapePagamentosTotais = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutRodapePagamento = New System.Windows.Forms.TableLayoutPanel()
        Me.lbCodigoColeta = New System.Windows.Forms.Label()
        Me.lbNumeroCodigoColeta = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.lblRetiradaCliente = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.lblNumeroLocalizador = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.lblStatusEntrega = New System.Windows.Forms.Label()
        Me.tblLayoutStatusEntrega = New System.Windows.Forms.TableLayoutPanel()
        Me.imgStatusProblema = New System.Windows.Forms.PictureBox()
        Me.lblStatusEntregaValue = New System.Windows.Forms.Label()
        Me.imgStatusEntrega = New System.Windows.Forms.PictureBox()
        Me.lblFormaPagamento = New System.Windows.Forms.Label()
        Me.TableLayoutRodapeTotais = New System.Windows.Forms.TableLayoutPanel()
        Me.lbTaxaPedidoPequenoValor = New System.Windows.Forms.Label()
        Me.lbTaxaPedidoPequeno = New System.Windows.Forms.Label()
        Me.lblTaxaEntrega = New System.Windows.Forms.Label()
        Me.lblSubtotal = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.lblTroco = New System.Windows.Forms.Label()
        Me.lblTrocoValor = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.lblTotal = New System.Windows.Forms.Label()
        Me.lblDesconto = New System.Windows.Forms.Label()
        Me.lblDescontoValor = New System.Windows.Forms.Label()
        Me.TableLayoutRodapeBotoes = New System.Windows.Forms.TableLayoutPanel()
        Me.FlowLayoutRodapeBotoesDireita = New System.Windows.Forms.FlowLayoutPanel()
        Me.btnReimprimir = New System.Windows.Forms.Button()
        Me.btnEditar = New System.Windows.Forms.Button()
        Me.FlowLayoutRodapeBotoesEsquerda = New System.Windows.Forms.FlowLayoutPanel()
        Me.btnFinalizar = New System.Windows.Forms.Button()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.lblDetalhes = New System.Windows.Forms.Label()
        Me.TableLayoutDetalhesTopo = New System.Windows.Forms.TableLayoutPanel()
        Me.lbObservacao = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.lblTelefone = New System.Windows.Forms.Label()
        Me.lblCpf = New System.Windows.Forms.Label()
        Me.lblCliente = New System.Windows.Forms.Label()
        Me.lblCodigo = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TableLayoutDetalhesTopoStatusOrigem = New System.Windows.Forms.TableLayoutPanel()
        Me.iconOrigem = New System.Windows.Forms.PictureBox()
        Me.TableLayoutDetalhesTopoStatus = New System.Windows.Forms.TableLayoutPanel()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.lblPrevisto = New System.Windows.Forms.Label()
        Me.lblHora = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblCep = New System.Windows.Forms.Label()
        Me.lblEndereco = New System.Windows.Forms.Label()
        Me.lblComplemento = New System.Windows.Forms.Label()
        Me.lblPontoReferencia = New System.Windows.Forms.Label()
        Me.lbPedidoUsuario = New System.Windows.Forms.Label()
        Me.lblClienteDica = New System.Windows.Forms.Label()
        Me.DataGridItens = New System.Windows.Forms.DataGridView()
        Me.pnObservacao = New System.Windows.Forms.FlowLayoutPanel()
        Me.btnNovoDelivery = New System.Windows.Forms.Button()
        Me.btnCatalogo = New System.Windows.Forms.Button()
        Me.btnCardapio = New System.Windows.Forms.Button()
        Me.btnLancamentoAntigo = New System.Windows.Forms.Button()
        Me.btnCardapioQueroDelivery = New System.Windows.Forms.Button()
        Me.btnCardapioPedeai = New System.Windows.Forms.Button()
        Me.btnCardapioQuadeRix = New System.Windows.Forms.Button()
        Me.cmsAcoesItemDelivery = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmDetalhesItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmReimprimirVia = New System.Windows.Forms.ToolStripMenuItem()
        Me.TableLayoutMain.SuspendLayout()
        Me.TableLayoutContent.SuspendLayout()
        Me.TableLayoutColunas.SuspendLayout()
        Me.TableLayoutColunaEsquerda.SuspendLayout()
        Me.TableLayoutFiltros.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutColunaDireita.SuspendLayout()
        Me.TableLayoutDetalhesRodape.SuspendLayout()
        Me.TableLayoutRodapePagamentosTotais.SuspendLayout()
        Me.TableLayoutRodapePagamento.SuspendLayout()
        Me.tblLayoutStatusEntrega.SuspendLayout()
        CType(Me.imgStatusProblema, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgStatusEntrega, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutRodapeTotais.SuspendLayout()
        Me.TableLayoutRodapeBotoes.SuspendLayout()
        Me.FlowLayoutRodapeBotoesDireita.SuspendLayout()
        Me.FlowLayoutRodapeBotoesEsquerda.SuspendLayout()
        Me.TableLayoutDetalhesTopo.SuspendLayout()
        Me.TableLayoutDetalhesTopoStatusOrigem.SuspendLayout()
        CType(Me.iconOrigem, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutDetalhesTopoStatus.SuspendLayout()
        CType(Me.DataGridItens, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnObservacao.SuspendLayout()
        Me.cmsAcoesItemDelivery.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnStatusAberturaIfood
        '
        Me.btnStatusAberturaIfood.AutoSize = True
        Me.btnStatusAberturaIfood.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnStatusAberturaIfood.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.btnStatusAberturaIfood.Location = New System.Drawing.Point(4, 604)
        Me.btnStatusAberturaIfood.Name = "btnStatusAberturaIfood"
        Me.btnStatusAberturaIfood.Padding = New System.Windows.Forms.Padding(3)
        Me.btnStatusAberturaIfood.Size = New System.Drawing.Size(139, 19)
        Me.btnStatusAberturaIfood.TabIndex = 2
        Me.btnStatusAberturaIfood.TabStop = True
        Me.btnStatusAberturaIfood.Text = "Definir Status de Abertura"
        Me.btnStatusAberturaIfood.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.btnStatusAberturaIfood, "Definir o status de abertura do restaurante:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Aberto / Fechado")
        '
        'btnNomeEntregador
        '
        Me.btnNomeEntregador.AutoSize = True
        Me.btnNomeEntregador.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnNomeEntregador.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.btnNomeEntregador.Location = New System.Drawing.Point(140, 64)
        Me.btnNomeEntregador.Margin = New System.Windows.Forms.Padding(3)
        Me.btnNomeEntregador.Name = "btnNomeEntregador"
        Me.btnNomeEntregador.Size = New System.Drawing.Size(106, 13)
        Me.btnNomeEntregador.TabIndex = 119
        Me.btnNomeEntregador.TabStop = True
        Me.btnNomeEntregador.Text = "Nome do Entregador"
        Me.btnNomeEntregador.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.btnNomeEntregador, "[F2] - Alterar Entregador")
        '
        'btnVerObservacao
        '
        Me.btnVerObservacao.BackColor = System.Drawing.SystemColors.Control
        Me.btnVerObservacao.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnVerObservacao.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnVerObservacao.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnVerObservacao.ForeColor = System.Drawing.SystemColors.Control
        Me.btnVerObservacao.Image = CType(resources.GetObject("btnVerObservacao.Image"), System.Drawing.Image)
        Me.btnVerObservacao.Location = New System.Drawing.Point(560, 147)
        Me.btnVerObservacao.Margin = New System.Windows.Forms.Padding(1)
        Me.btnVerObservacao.Name = "btnVerObservacao"
        Me.btnVerObservacao.Size = New System.Drawing.Size(20, 22)
        Me.btnVerObservacao.TabIndex = 124
        Me.ToolTip1.SetToolTip(Me.btnVerObservacao, "Filtrar")
        Me.btnVerObservacao.UseVisualStyleBackColor = False
        '
        'lbTaxaExtraValor
        '
        Me.lbTaxaExtraValor.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lbTaxaExtraValor.AutoSize = True
        Me.lbTaxaExtraValor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTaxaExtraValor.Location = New System.Drawing.Point(181, 46)
        Me.lbTaxaExtraValor.Margin = New System.Windows.Forms.Padding(0, 0, 13, 0)
        Me.lbTaxaExtraValor.Name = "lbTaxaExtraValor"
        Me.lbTaxaExtraValor.Size = New System.Drawing.Size(29, 13)
        Me.lbTaxaExtraValor.TabIndex = 124
        Me.lbTaxaExtraValor.Text = "0,00"
        Me.lbTaxaExtraValor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lbTaxaExtraValor, "Valor extra para ser pago pelo usuário")
        Me.lbTaxaExtraValor.Visible = False
        '
        'lbTaxaExtra
        '
        Me.lbTaxaExtra.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lbTaxaExtra.AutoSize = True
        Me.lbTaxaExtra.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTaxaExtra.Location = New System.Drawing.Point(45, 46)
        Me.lbTaxaExtra.Margin = New System.Windows.Forms.Padding(0, 0, 2, 0)
        Me.lbTaxaExtra.Name = "lbTaxaExtra"
        Me.lbTaxaExtra.Size = New System.Drawing.Size(92, 13)
        Me.lbTaxaExtra.TabIndex = 125
        Me.lbTaxaExtra.Text = "Taxa Adicional:"
        Me.lbTaxaExtra.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lbTaxaExtra, "Valor extra para ser pago pelo usuário")
        Me.lbTaxaExtra.Visible = False
        '
        'btnPesquisaStatusEntrega
        '
        Me.btnPesquisaStatusEntrega.BackColor = System.Drawing.Color.White
        Me.btnPesquisaStatusEntrega.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnPesquisaStatusEntrega.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPesquisaStatusEntrega.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnPesquisaStatusEntrega.ForeColor = System.Drawing.Color.White
        Me.btnPesquisaStatusEntrega.Image = My.Resources.Resources.delivery_pesquisa_21
        Me.btnPesquisaStatusEntrega.Location = New System.Drawing.Point(383, 14)
        Me.btnPesquisaStatusEntrega.Margin = New System.Windows.Forms.Padding(1)
        Me.btnPesquisaStatusEntrega.Name = "btnPesquisaStatusEntrega"
        Me.btnPesquisaStatusEntrega.Size = New System.Drawing.Size(36, 24)
        Me.btnPesquisaStatusEntrega.TabIndex = 109
        Me.ToolTip1.SetToolTip(Me.btnPesquisaStatusEntrega, "Filtrar")
        Me.btnPesquisaStatusEntrega.UseVisualStyleBackColor = False
        Me.btnPesquisaStatusEntrega.Visible = False
        '
        'btnPesquisa
        '
        Me.btnPesquisa.BackColor = System.Drawing.Color.White
        Me.btnPesquisa.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnPesquisa.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPesquisa.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnPesquisa.ForeColor = System.Drawing.Color.White
        Me.btnPesquisa.Image = My.Resources.Resources.delivery_pesquisa_21
        Me.btnPesquisa.Location = New System.Drawing.Point(382, 23)
        Me.btnPesquisa.Margin = New System.Windows.Forms.Padding(1)
        Me.btnPesquisa.Name = "btnPesquisa"
        Me.btnPesquisa.Size = New System.Drawing.Size(38, 24)
        Me.btnPesquisa.TabIndex = 110
        Me.ToolTip1.SetToolTip(Me.btnPesquisa, "Filtrar")
        Me.btnPesquisa.UseVisualStyleBackColor = False
        '
        'TableLayoutMain
        '
        Me.TableLayoutMain.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.TableLayoutMain.ColumnCount = 1
        Me.TableLayoutMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutMain.Controls.Add(Me.barraTitulo, 0, 0)
        Me.TableLayoutMain.Controls.Add(Me.TableLayoutContent, 0, 1)
        Me.TableLayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutMain.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutMain.Name = "TableLayoutMain"
        Me.TableLayoutMain.RowCount = 2
        Me.TableLayoutMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutMain.Size = New System.Drawing.Size(1024, 720)
        Me.TableLayoutMain.TabIndex = 1
        '
        'barraTitulo
        '
        Me.barraTitulo.BackColor = System.Drawing.Color.Transparent
        Me.barraTitulo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.barraTitulo.Dock = System.Windows.Forms.DockStyle.Top
        Me.barraTitulo.DragForm = Me
        Me.barraTitulo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barraTitulo.ForeColor = System.Drawing.Color.Black
        Me.barraTitulo.Icone = Nothing
        Me.barraTitulo.IdAjuda = ""
        Me.barraTitulo.IdVideo = ""
        Me.barraTitulo.Location = New System.Drawing.Point(1, 1)
        Me.barraTitulo.Margin = New System.Windows.Forms.Padding(0)
        Me.barraTitulo.MinimumSize = New System.Drawing.Size(0, 40)
        Me.barraTitulo.Name = "barraTitulo"
        Me.barraTitulo.Padding = New System.Windows.Forms.Padding(1)
        Me.barraTitulo.Size = New System.Drawing.Size(1022, 40)
        Me.barraTitulo.TabIndex = 139
        Me.barraTitulo.Titulo = "Gerenciamento Delivery"
        Me.barraTitulo.TituloVideo = ""
        Me.barraTitulo.VisibleAjuda = Alrarel.BarraDeTitulo.ViewOptions.Ocultar
        Me.barraTitulo.VisibleFechar = True
        Me.barraTitulo.VisibleIcone = True
        Me.barraTitulo.VisibleMaximizar = False
        Me.barraTitulo.VisibleVideo = Alrarel.BarraDeTitulo.ViewOptions.Ocultar
        '
        'TableLayoutContent
        '
        Me.TableLayoutContent.ColumnCount = 1
        Me.TableLayoutContent.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutContent.Controls.Add(Me.TableLayoutColunas, 0, 1)
        Me.TableLayoutContent.Controls.Add(Me.pnObservacao, 0, 0)
        Me.TableLayoutContent.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutContent.Location = New System.Drawing.Point(4, 45)
        Me.TableLayoutContent.Name = "TableLayoutContent"
        Me.TableLayoutContent.RowCount = 2
        Me.TableLayoutContent.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutContent.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutContent.Size = New System.Drawing.Size(1016, 671)
        Me.TableLayoutContent.TabIndex = 140
        '
        'TableLayoutColunas
        '
        Me.TableLayoutColunas.ColumnCount = 2
        Me.TableLayoutColunas.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 41.69068!))
        Me.TableLayoutColunas.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 58.30932!))
        Me.TableLayoutColunas.Controls.Add(Me.TableLayoutColunaEsquerda, 0, 0)
        Me.TableLayoutColunas.Controls.Add(Me.TableLayoutColunaDireita, 1, 0)
        Me.TableLayoutColunas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutColunas.Location = New System.Drawing.Point(3, 38)
        Me.TableLayoutColunas.Name = "TableLayoutColunas"
        Me.TableLayoutColunas.RowCount = 1
        Me.TableLayoutColunas.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutColunas.Size = New System.Drawing.Size(1010, 630)
        Me.TableLayoutColunas.TabIndex = 0
        '
        'TableLayoutColunaEsquerda
        '
        Me.TableLayoutColunaEsquerda.AutoSize = True
        Me.TableLayoutColunaEsquerda.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.TableLayoutColunaEsquerda.ColumnCount = 1
        Me.TableLayoutColunaEsquerda.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutColunaEsquerda.Controls.Add(Me.TableLayoutFiltros, 0, 0)
        Me.TableLayoutColunaEsquerda.Controls.Add(Me.btnStatusAberturaIfood, 0, 2)
        Me.TableLayoutColunaEsquerda.Controls.Add(Me.TableLayoutPanel1, 0, 1)
        Me.TableLayoutColunaEsquerda.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutColunaEsquerda.Location = New System.Drawing.Point(0, 3)
        Me.TableLayoutColunaEsquerda.Margin = New System.Windows.Forms.Padding(0, 3, 0, 3)
        Me.TableLayoutColunaEsquerda.Name = "TableLayoutColunaEsquerda"
        Me.TableLayoutColunaEsquerda.RowCount = 3
        Me.TableLayoutColunaEsquerda.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 49.0!))
        Me.TableLayoutColunaEsquerda.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutColunaEsquerda.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutColunaEsquerda.Size = New System.Drawing.Size(421, 624)
        Me.TableLayoutColunaEsquerda.TabIndex = 0
        '
        'TableLayoutFiltros
        '
        Me.TableLayoutFiltros.AutoSize = True
        Me.TableLayoutFiltros.ColumnCount = 3
        Me.TableLayoutFiltros.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutFiltros.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutFiltros.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.TableLayoutFiltros.Controls.Add(Me.btnPesquisa, 2, 3)
        Me.TableLayoutFiltros.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutFiltros.Controls.Add(Me.Label2, 1, 0)
        Me.TableLayoutFiltros.Controls.Add(Me.txtFiltro, 0, 1)
        Me.TableLayoutFiltros.Controls.Add(Me.cbFiltroStatus, 1, 1)
        Me.TableLayoutFiltros.Location = New System.Drawing.Point(2, 2)
        Me.TableLayoutFiltros.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.TableLayoutFiltros.Name = "TableLayoutFiltros"
        Me.TableLayoutFiltros.RowCount = 4
        Me.TableLayoutFiltros.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutFiltros.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutFiltros.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutFiltros.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutFiltros.Size = New System.Drawing.Size(421, 48)
        Me.TableLayoutFiltros.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(3, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(168, 13)
        Me.Label1.TabIndex = 102
        Me.Label1.Text = "Filtrar por Pedido/Nome/CPF"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(284, 3)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(44, 13)
        Me.Label2.TabIndex = 103
        Me.Label2.Text = "Status"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtFiltro
        '
        Me.txtFiltro.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtFiltro.Location = New System.Drawing.Point(3, 23)
        Me.txtFiltro.Name = "txtFiltro"
        Me.txtFiltro.Size = New System.Drawing.Size(275, 21)
        Me.txtFiltro.TabIndex = 104
        '
        'cbFiltroStatus
        '
        Me.cbFiltroStatus.Dock = System.Windows.Forms.DockStyle.Top
        Me.cbFiltroStatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbFiltroStatus.FormattingEnabled = True
        Me.cbFiltroStatus.Items.AddRange(New Object() {"TODOS", "PENDENTE", "COZINHA", "DESPACHADO", "AGENDADO", "RETIRADA", "CANCELANDO"})
        Me.cbFiltroStatus.Location = New System.Drawing.Point(284, 23)
        Me.cbFiltroStatus.Name = "cbFiltroStatus"
        Me.cbFiltroStatus.Size = New System.Drawing.Size(94, 21)
        Me.cbFiltroStatus.TabIndex = 105
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 38.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.btnPesquisaStatusEntrega, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.cbFiltroStatusEntrega, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblStatusEntregaFiltro, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.DeliveryListControl1, 0, 2)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(1, 51)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(420, 552)
        Me.TableLayoutPanel1.TabIndex = 3
        '
        'cbFiltroStatusEntrega
        '
        Me.cbFiltroStatusEntrega.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbFiltroStatusEntrega.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbFiltroStatusEntrega.FormattingEnabled = True
        Me.cbFiltroStatusEntrega.Items.AddRange(New Object() {"TODOS", "PENDENTE", "COZINHA", "DESPACHADO", "AGENDADO", "RETIRADA", "CANCELANDO"})
        Me.cbFiltroStatusEntrega.Location = New System.Drawing.Point(3, 16)
        Me.cbFiltroStatusEntrega.Name = "cbFiltroStatusEntrega"
        Me.cbFiltroStatusEntrega.Size = New System.Drawing.Size(357, 21)
        Me.cbFiltroStatusEntrega.TabIndex = 108
        Me.cbFiltroStatusEntrega.Visible = False
        '
        'lblStatusEntregaFiltro
        '
        Me.lblStatusEntregaFiltro.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblStatusEntregaFiltro.AutoSize = True
        Me.lblStatusEntregaFiltro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatusEntregaFiltro.Location = New System.Drawing.Point(3, 0)
        Me.lblStatusEntregaFiltro.Name = "lblStatusEntregaFiltro"
        Me.lblStatusEntregaFiltro.Size = New System.Drawing.Size(108, 13)
        Me.lblStatusEntregaFiltro.TabIndex = 107
        Me.lblStatusEntregaFiltro.Text = "Status da Entrega"
        Me.lblStatusEntregaFiltro.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblStatusEntregaFiltro.Visible = False
        '
        'DeliveryListControl1
        '
        Me.DeliveryListControl1.AutoScroll = True
        Me.DeliveryListControl1.AutoSize = True
        Me.DeliveryListControl1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.DeliveryListControl1.BackColor = System.Drawing.Color.White
        Me.TableLayoutPanel1.SetColumnSpan(Me.DeliveryListControl1, 2)
        Me.DeliveryListControl1.DataSource = Nothing
        Me.DeliveryListControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DeliveryListControl1.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.DeliveryListControl1.Location = New System.Drawing.Point(3, 43)
        Me.DeliveryListControl1.Name = "DeliveryListControl1"
        Me.DeliveryListControl1.Size = New System.Drawing.Size(414, 506)
        Me.DeliveryListControl1.TabIndex = 110
        Me.DeliveryListControl1.WrapContents = False
        '
        'TableLayoutColunaDireita
        '
        Me.TableLayoutColunaDireita.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.TableLayoutColunaDireita.ColumnCount = 1
        Me.TableLayoutColunaDireita.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutColunaDireita.Controls.Add(Me.TableLayoutDetalhesRodape, 0, 3)
        Me.TableLayoutColunaDireita.Controls.Add(Me.lblDetalhes, 0, 0)
        Me.TableLayoutColunaDireita.Controls.Add(Me.TableLayoutDetalhesTopo, 0, 1)
        Me.TableLayoutColunaDireita.Controls.Add(Me.DataGridItens, 0, 2)
        Me.TableLayoutColunaDireita.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutColunaDireita.Location = New System.Drawing.Point(424, 3)
        Me.TableLayoutColunaDireita.Name = "TableLayoutColunaDireita"
        Me.TableLayoutColunaDireita.RowCount = 4
        Me.TableLayoutColunaDireita.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutColunaDireita.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 170.0!))
        Me.TableLayoutColunaDireita.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutColunaDireita.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 180.0!))
        Me.TableLayoutColunaDireita.Size = New System.Drawing.Size(583, 624)
        Me.TableLayoutColunaDireita.TabIndex = 1
        '
        'TableLayoutDetalhesRodape
        '
        Me.TableLayoutDetalhesRodape.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.TableLayoutDetalhesRodape.ColumnCount = 1
        Me.TableLayoutDetalhesRodape.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutDetalhesRodape.Controls.Add(Me.TableLayoutRodapePagamentosTotais, 0, 0)
        Me.TableLayoutDetalhesRodape.Controls.Add(Me.TableLayoutRodapeBotoes, 0, 2)
        Me.TableLayoutDetalhesRodape.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutDetalhesRodape.Location = New System.Drawing.Point(1, 443)
        Me.TableLayoutDetalhesRodape.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutDetalhesRodape.Name = "TableLayoutDetalhesRodape"
        Me.TableLayoutDetalhesRodape.RowCount = 3
        Me.TableLayoutDetalhesRodape.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutDetalhesRodape.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 15.0!))
        Me.TableLayoutDetalhesRodape.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutDetalhesRodape.Size = New System.Drawing.Size(581, 180)
        Me.TableLayoutDetalhesRodape.TabIndex = 105
        '
        'TableLayoutRodapePagamentosTotais
        '
        Me.TableLayoutRodapePagamentosTotais.ColumnCount = 2
        Me.TableLayoutRodapePagamentosTotais.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 366.0!))
        Me.TableLayoutRodapePagamentosTotais.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 264.0!))
        Me.TableLayoutRodapePagamentosTotais.Controls.Add(Me.TableLayoutRodapePagamento, 0, 0)
        Me.TableLayoutRodapePagamentosTotais.Controls.Add(Me.TableLayoutRodapeTotais, 1, 0)
        Me.TableLayoutRodapePagamentosTotais.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutRodapePagamentosTotais.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutRodapePagamentosTotais.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutRodapePagamentosTotais.Name = "TableLayoutRodapePagamentosTotais"
        Me.TableLayoutRodapePagamentosTotais.RowCount = 1
        Me.TableLayoutRodapePagamentosTotais.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutRodapePagamentosTotais.Size = New System.Drawing.Size(581, 121)
        Me.TableLayoutRodapePagamentosTotais.TabIndex = 6
        '
        'TableLayoutRodapePagamento
        '
        Me.TableLayoutRodapePagamento.ColumnCount = 2
        Me.TableLayoutRodapePagamento.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutRodapePagamento.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutRodapePagamento.Controls.Add(Me.lbCodigoColeta, 0, 5)
        Me.TableLayoutRodapePagamento.Controls.Add(Me.lbNumeroCodigoColeta, 0, 5)
        Me.TableLayoutRodapePagamento.Controls.Add(Me.btnNomeEntregador, 1, 3)
        Me.TableLayoutRodapePagamento.Controls.Add(Me.Label11, 0, 0)
        Me.TableLayoutRodapePagamento.Controls.Add(Me.Label12, 0, 1)
        Me.TableLayoutRodapePagamento.Controls.Add(Me.lblRetiradaCliente, 1, 1)
        Me.TableLayoutRodapePagamento.Controls.Add(Me.Label14, 0, 4)
        Me.TableLayoutRodapePagamento.Controls.Add(Me.lblNumeroLocalizador, 1, 4)
        Me.TableLayoutRodapePagamento.Controls.Add(Me.Label13, 0, 3)
        Me.TableLayoutRodapePagamento.Controls.Add(Me.lblStatusEntrega, 0, 2)
        Me.TableLayoutRodapePagamento.Controls.Add(Me.tblLayoutStatusEntrega, 1, 2)
        Me.TableLayoutRodapePagamento.Controls.Add(Me.lblFormaPagamento, 1, 0)
        Me.TableLayoutRodapePagamento.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutRodapePagamento.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutRodapePagamento.Name = "TableLayoutRodapePagamento"
        Me.TableLayoutRodapePagamento.RowCount = 6
        Me.TableLayoutRodapePagamento.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutRodapePagamento.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutRodapePagamento.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutRodapePagamento.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutRodapePagamento.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutRodapePagamento.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutRodapePagamento.Size = New System.Drawing.Size(360, 115)
        Me.TableLayoutRodapePagamento.TabIndex = 8
        '
        'lbCodigoColeta
        '
        Me.lbCodigoColeta.AutoSize = True
        Me.lbCodigoColeta.Dock = System.Windows.Forms.DockStyle.Left
        Me.lbCodigoColeta.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbCodigoColeta.Location = New System.Drawing.Point(3, 103)
        Me.lbCodigoColeta.Margin = New System.Windows.Forms.Padding(3)
        Me.lbCodigoColeta.Name = "lbCodigoColeta"
        Me.lbCodigoColeta.Size = New System.Drawing.Size(84, 14)
        Me.lbCodigoColeta.TabIndex = 122
        Me.lbCodigoColeta.Text = "Código Coleta"
        '
        'lbNumeroCodigoColeta
        '
        Me.lbNumeroCodigoColeta.AutoSize = True
        Me.lbNumeroCodigoColeta.Dock = System.Windows.Forms.DockStyle.Left
        Me.lbNumeroCodigoColeta.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbNumeroCodigoColeta.Location = New System.Drawing.Point(140, 103)
        Me.lbNumeroCodigoColeta.Margin = New System.Windows.Forms.Padding(3)
        Me.lbNumeroCodigoColeta.Name = "lbNumeroCodigoColeta"
        Me.lbNumeroCodigoColeta.Size = New System.Drawing.Size(0, 14)
        Me.lbNumeroCodigoColeta.TabIndex = 123
        '
        'Label11
        '
        Me.Label11.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(3, 3)
        Me.Label11.Margin = New System.Windows.Forms.Padding(3)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(131, 13)
        Me.Label11.TabIndex = 111
        Me.Label11.Text = "Forma de Pagamento:"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label12
        '
        Me.Label12.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(3, 22)
        Me.Label12.Margin = New System.Windows.Forms.Padding(3)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(128, 13)
        Me.Label12.TabIndex = 112
        Me.Label12.Text = "Retirada pelo Cliente:"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblRetiradaCliente
        '
        Me.lblRetiradaCliente.AutoSize = True
        Me.lblRetiradaCliente.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblRetiradaCliente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRetiradaCliente.Location = New System.Drawing.Point(140, 22)
        Me.lblRetiradaCliente.Margin = New System.Windows.Forms.Padding(3)
        Me.lblRetiradaCliente.Name = "lblRetiradaCliente"
        Me.lblRetiradaCliente.Size = New System.Drawing.Size(52, 13)
        Me.lblRetiradaCliente.TabIndex = 116
        Me.lblRetiradaCliente.Text = "Sim / Não"
        Me.lblRetiradaCliente.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(3, 83)
        Me.Label14.Margin = New System.Windows.Forms.Padding(3)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(121, 14)
        Me.Label14.TabIndex = 114
        Me.Label14.Text = "Número Localizador:"
        '
        'lblNumeroLocalizador
        '
        Me.lblNumeroLocalizador.AutoSize = True
        Me.lblNumeroLocalizador.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblNumeroLocalizador.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumeroLocalizador.Location = New System.Drawing.Point(140, 83)
        Me.lblNumeroLocalizador.Margin = New System.Windows.Forms.Padding(3)
        Me.lblNumeroLocalizador.Name = "lblNumeroLocalizador"
        Me.lblNumeroLocalizador.Size = New System.Drawing.Size(55, 14)
        Me.lblNumeroLocalizador.TabIndex = 118
        Me.lblNumeroLocalizador.Text = "00000000"
        '
        'Label13
        '
        Me.Label13.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(3, 64)
        Me.Label13.Margin = New System.Windows.Forms.Padding(3)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(125, 13)
        Me.Label13.TabIndex = 113
        Me.Label13.Text = "Nome do Entregador:"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblStatusEntrega
        '
        Me.lblStatusEntrega.AutoSize = True
        Me.lblStatusEntrega.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblStatusEntrega.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblStatusEntrega.Location = New System.Drawing.Point(3, 38)
        Me.lblStatusEntrega.Name = "lblStatusEntrega"
        Me.lblStatusEntrega.Size = New System.Drawing.Size(111, 23)
        Me.lblStatusEntrega.TabIndex = 121
        Me.lblStatusEntrega.Text = "Status da Entrega:"
        Me.lblStatusEntrega.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tblLayoutStatusEntrega
        '
        Me.tblLayoutStatusEntrega.ColumnCount = 3
        Me.tblLayoutStatusEntrega.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tblLayoutStatusEntrega.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tblLayoutStatusEntrega.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblLayoutStatusEntrega.Controls.Add(Me.imgStatusProblema, 0, 0)
        Me.tblLayoutStatusEntrega.Controls.Add(Me.lblStatusEntregaValue, 1, 0)
        Me.tblLayoutStatusEntrega.Controls.Add(Me.imgStatusEntrega, 2, 0)
        Me.tblLayoutStatusEntrega.Dock = System.Windows.Forms.DockStyle.Left
        Me.tblLayoutStatusEntrega.Location = New System.Drawing.Point(137, 38)
        Me.tblLayoutStatusEntrega.Margin = New System.Windows.Forms.Padding(0)
        Me.tblLayoutStatusEntrega.Name = "tblLayoutStatusEntrega"
        Me.tblLayoutStatusEntrega.RowCount = 1
        Me.tblLayoutStatusEntrega.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblLayoutStatusEntrega.Size = New System.Drawing.Size(223, 23)
        Me.tblLayoutStatusEntrega.TabIndex = 120
        '
        'imgStatusProblema
        '
        Me.imgStatusProblema.Cursor = System.Windows.Forms.Cursors.Hand
        Me.imgStatusProblema.Dock = System.Windows.Forms.DockStyle.Left
        Me.imgStatusProblema.Image = My.Resources.Resources.Exclamation_Red
        Me.imgStatusProblema.Location = New System.Drawing.Point(0, 0)
        Me.imgStatusProblema.Margin = New System.Windows.Forms.Padding(0)
        Me.imgStatusProblema.Name = "imgStatusProblema"
        Me.imgStatusProblema.Size = New System.Drawing.Size(22, 23)
        Me.imgStatusProblema.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgStatusProblema.TabIndex = 2
        Me.imgStatusProblema.TabStop = False
        Me.imgStatusProblema.Visible = False
        '
        'lblStatusEntregaValue
        '
        Me.lblStatusEntregaValue.AutoSize = True
        Me.lblStatusEntregaValue.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblStatusEntregaValue.Location = New System.Drawing.Point(23, 0)
        Me.lblStatusEntregaValue.Margin = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.lblStatusEntregaValue.Name = "lblStatusEntregaValue"
        Me.lblStatusEntregaValue.Size = New System.Drawing.Size(168, 23)
        Me.lblStatusEntregaValue.TabIndex = 0
        Me.lblStatusEntregaValue.Text = "Nenhuma entrega em Andamento"
        Me.lblStatusEntregaValue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'imgStatusEntrega
        '
        Me.imgStatusEntrega.Cursor = System.Windows.Forms.Cursors.Hand
        Me.imgStatusEntrega.Dock = System.Windows.Forms.DockStyle.Left
        Me.imgStatusEntrega.Image = My.Resources.Resources.delivery_item_detalhes_21_space
        Me.imgStatusEntrega.Location = New System.Drawing.Point(192, 3)
        Me.imgStatusEntrega.Margin = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.imgStatusEntrega.Name = "imgStatusEntrega"
        Me.imgStatusEntrega.Size = New System.Drawing.Size(20, 20)
        Me.imgStatusEntrega.TabIndex = 1
        Me.imgStatusEntrega.TabStop = False
        Me.imgStatusEntrega.Visible = False
        '
        'lblFormaPagamento
        '
        Me.lblFormaPagamento.AutoSize = True
        Me.lblFormaPagamento.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblFormaPagamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFormaPagamento.Location = New System.Drawing.Point(140, 3)
        Me.lblFormaPagamento.Margin = New System.Windows.Forms.Padding(3)
        Me.lblFormaPagamento.MaximumSize = New System.Drawing.Size(217, 0)
        Me.lblFormaPagamento.Name = "lblFormaPagamento"
        Me.lblFormaPagamento.Size = New System.Drawing.Size(154, 13)
        Me.lblFormaPagamento.TabIndex = 115
        Me.lblFormaPagamento.Text = "Nome da Forma de Pagamento"
        Me.lblFormaPagamento.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TableLayoutRodapeTotais
        '
        Me.TableLayoutRodapeTotais.ColumnCount = 2
        Me.TableLayoutRodapeTotais.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 139.0!))
        Me.TableLayoutRodapeTotais.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutRodapeTotais.Controls.Add(Me.lbTaxaPedidoPequenoValor, 1, 2)
        Me.TableLayoutRodapeTotais.Controls.Add(Me.lbTaxaPedidoPequeno, 0, 2)
        Me.TableLayoutRodapeTotais.Controls.Add(Me.lblTaxaEntrega, 1, 1)
        Me.TableLayoutRodapeTotais.Controls.Add(Me.lblSubtotal, 1, 0)
        Me.TableLayoutRodapeTotais.Controls.Add(Me.Label15, 0, 0)
        Me.TableLayoutRodapeTotais.Controls.Add(Me.Label16, 0, 1)
        Me.TableLayoutRodapeTotais.Controls.Add(Me.lblTroco, 0, 6)
        Me.TableLayoutRodapeTotais.Controls.Add(Me.lblTrocoValor, 1, 6)
        Me.TableLayoutRodapeTotais.Controls.Add(Me.Label17, 0, 5)
        Me.TableLayoutRodapeTotais.Controls.Add(Me.lblTotal, 1, 5)
        Me.TableLayoutRodapeTotais.Controls.Add(Me.lblDesconto, 0, 4)
        Me.TableLayoutRodapeTotais.Controls.Add(Me.lblDescontoValor, 1, 4)
        Me.TableLayoutRodapeTotais.Controls.Add(Me.lbTaxaExtra, 0, 3)
        Me.TableLayoutRodapeTotais.Controls.Add(Me.lbTaxaExtraValor, 1, 3)
        Me.TableLayoutRodapeTotais.Dock = System.Windows.Forms.DockStyle.Left
        Me.TableLayoutRodapeTotais.Location = New System.Drawing.Point(369, 3)
        Me.TableLayoutRodapeTotais.Name = "TableLayoutRodapeTotais"
        Me.TableLayoutRodapeTotais.RowCount = 7
        Me.TableLayoutRodapeTotais.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 13.26531!))
        Me.TableLayoutRodapeTotais.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 13.26531!))
        Me.TableLayoutRodapeTotais.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 13.26531!))
        Me.TableLayoutRodapeTotais.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 13.26531!))
        Me.TableLayoutRodapeTotais.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 13.26531!))
        Me.TableLayoutRodapeTotais.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.40816!))
        Me.TableLayoutRodapeTotais.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 13.26531!))
        Me.TableLayoutRodapeTotais.Size = New System.Drawing.Size(223, 115)
        Me.TableLayoutRodapeTotais.TabIndex = 7
        '
        'lbTaxaPedidoPequenoValor
        '
        Me.lbTaxaPedidoPequenoValor.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lbTaxaPedidoPequenoValor.AutoSize = True
        Me.lbTaxaPedidoPequenoValor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTaxaPedidoPequenoValor.Location = New System.Drawing.Point(181, 31)
        Me.lbTaxaPedidoPequenoValor.Margin = New System.Windows.Forms.Padding(0, 0, 13, 0)
        Me.lbTaxaPedidoPequenoValor.Name = "lbTaxaPedidoPequenoValor"
        Me.lbTaxaPedidoPequenoValor.Size = New System.Drawing.Size(29, 13)
        Me.lbTaxaPedidoPequenoValor.TabIndex = 122
        Me.lbTaxaPedidoPequenoValor.Text = "0,00"
        Me.lbTaxaPedidoPequenoValor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbTaxaPedidoPequeno
        '
        Me.lbTaxaPedidoPequeno.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lbTaxaPedidoPequeno.AutoSize = True
        Me.lbTaxaPedidoPequeno.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTaxaPedidoPequeno.Location = New System.Drawing.Point(6, 31)
        Me.lbTaxaPedidoPequeno.Margin = New System.Windows.Forms.Padding(0, 0, 2, 0)
        Me.lbTaxaPedidoPequeno.Name = "lbTaxaPedidoPequeno"
        Me.lbTaxaPedidoPequeno.Size = New System.Drawing.Size(131, 13)
        Me.lbTaxaPedidoPequeno.TabIndex = 121
        Me.lbTaxaPedidoPequeno.Text = "Taxa Pedido Pequeno:"
        Me.lbTaxaPedidoPequeno.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTaxaEntrega
        '
        Me.lblTaxaEntrega.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblTaxaEntrega.AutoSize = True
        Me.lblTaxaEntrega.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTaxaEntrega.Location = New System.Drawing.Point(181, 16)
        Me.lblTaxaEntrega.Margin = New System.Windows.Forms.Padding(0, 0, 13, 0)
        Me.lblTaxaEntrega.Name = "lblTaxaEntrega"
        Me.lblTaxaEntrega.Size = New System.Drawing.Size(29, 13)
        Me.lblTaxaEntrega.TabIndex = 115
        Me.lblTaxaEntrega.Text = "0,00"
        Me.lblTaxaEntrega.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSubtotal
        '
        Me.lblSubtotal.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblSubtotal.AutoSize = True
        Me.lblSubtotal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSubtotal.Location = New System.Drawing.Point(181, 1)
        Me.lblSubtotal.Margin = New System.Windows.Forms.Padding(0, 0, 13, 0)
        Me.lblSubtotal.Name = "lblSubtotal"
        Me.lblSubtotal.Size = New System.Drawing.Size(29, 13)
        Me.lblSubtotal.TabIndex = 114
        Me.lblSubtotal.Text = "0,00"
        Me.lblSubtotal.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label15
        '
        Me.Label15.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(79, 1)
        Me.Label15.Margin = New System.Windows.Forms.Padding(0, 0, 2, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(58, 13)
        Me.Label15.TabIndex = 111
        Me.Label15.Text = "Subtotal:"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label16
        '
        Me.Label16.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(35, 16)
        Me.Label16.Margin = New System.Windows.Forms.Padding(0, 0, 2, 0)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(102, 13)
        Me.Label16.TabIndex = 112
        Me.Label16.Text = "Taxa de Entrega:"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTroco
        '
        Me.lblTroco.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblTroco.AutoSize = True
        Me.lblTroco.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTroco.Location = New System.Drawing.Point(95, 100)
        Me.lblTroco.Margin = New System.Windows.Forms.Padding(0, 0, 2, 0)
        Me.lblTroco.Name = "lblTroco"
        Me.lblTroco.Size = New System.Drawing.Size(42, 13)
        Me.lblTroco.TabIndex = 119
        Me.lblTroco.Text = "Troco:"
        Me.lblTroco.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTrocoValor
        '
        Me.lblTrocoValor.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblTrocoValor.AutoSize = True
        Me.lblTrocoValor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTrocoValor.ForeColor = System.Drawing.Color.Blue
        Me.lblTrocoValor.Location = New System.Drawing.Point(181, 100)
        Me.lblTrocoValor.Margin = New System.Windows.Forms.Padding(0, 0, 13, 0)
        Me.lblTrocoValor.Name = "lblTrocoValor"
        Me.lblTrocoValor.Size = New System.Drawing.Size(29, 13)
        Me.lblTrocoValor.TabIndex = 120
        Me.lblTrocoValor.Text = "0,00"
        Me.lblTrocoValor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label17
        '
        Me.Label17.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(89, 78)
        Me.Label17.Margin = New System.Windows.Forms.Padding(0, 0, 2, 0)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(48, 17)
        Me.Label17.TabIndex = 113
        Me.Label17.Text = "Total:"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTotal
        '
        Me.lblTotal.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblTotal.AutoSize = True
        Me.lblTotal.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotal.ForeColor = System.Drawing.Color.Green
        Me.lblTotal.Location = New System.Drawing.Point(171, 78)
        Me.lblTotal.Margin = New System.Windows.Forms.Padding(0, 0, 13, 0)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(39, 17)
        Me.lblTotal.TabIndex = 116
        Me.lblTotal.Text = "0,00"
        Me.lblTotal.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDesconto
        '
        Me.lblDesconto.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblDesconto.AutoSize = True
        Me.lblDesconto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDesconto.Location = New System.Drawing.Point(74, 61)
        Me.lblDesconto.Margin = New System.Windows.Forms.Padding(0, 0, 2, 0)
        Me.lblDesconto.Name = "lblDesconto"
        Me.lblDesconto.Size = New System.Drawing.Size(63, 13)
        Me.lblDesconto.TabIndex = 117
        Me.lblDesconto.Text = "Desconto:"
        Me.lblDesconto.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDescontoValor
        '
        Me.lblDescontoValor.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblDescontoValor.AutoSize = True
        Me.lblDescontoValor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescontoValor.ForeColor = System.Drawing.Color.Red
        Me.lblDescontoValor.Location = New System.Drawing.Point(181, 61)
        Me.lblDescontoValor.Margin = New System.Windows.Forms.Padding(0, 0, 13, 0)
        Me.lblDescontoValor.Name = "lblDescontoValor"
        Me.lblDescontoValor.Size = New System.Drawing.Size(29, 13)
        Me.lblDescontoValor.TabIndex = 118
        Me.lblDescontoValor.Text = "0,00"
        Me.lblDescontoValor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TableLayoutRodapeBotoes
        '
        Me.TableLayoutRodapeBotoes.AutoSize = True
        Me.TableLayoutRodapeBotoes.ColumnCount = 2
        Me.TableLayoutRodapeBotoes.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutRodapeBotoes.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutRodapeBotoes.Controls.Add(Me.FlowLayoutRodapeBotoesDireita, 0, 0)
        Me.TableLayoutRodapeBotoes.Controls.Add(Me.FlowLayoutRodapeBotoesEsquerda, 1, 0)
        Me.TableLayoutRodapeBotoes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutRodapeBotoes.Location = New System.Drawing.Point(3, 139)
        Me.TableLayoutRodapeBotoes.Name = "TableLayoutRodapeBotoes"
        Me.TableLayoutRodapeBotoes.RowCount = 1
        Me.TableLayoutRodapeBotoes.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutRodapeBotoes.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 38.0!))
        Me.TableLayoutRodapeBotoes.Size = New System.Drawing.Size(575, 38)
        Me.TableLayoutRodapeBotoes.TabIndex = 5
        '
        'FlowLayoutRodapeBotoesDireita
        '
        Me.FlowLayoutRodapeBotoesDireita.AutoSize = True
        Me.FlowLayoutRodapeBotoesDireita.Controls.Add(Me.btnReimprimir)
        Me.FlowLayoutRodapeBotoesDireita.Controls.Add(Me.btnEditar)
        Me.FlowLayoutRodapeBotoesDireita.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutRodapeBotoesDireita.Location = New System.Drawing.Point(0, 0)
        Me.FlowLayoutRodapeBotoesDireita.Margin = New System.Windows.Forms.Padding(0)
        Me.FlowLayoutRodapeBotoesDireita.Name = "FlowLayoutRodapeBotoesDireita"
        Me.FlowLayoutRodapeBotoesDireita.Size = New System.Drawing.Size(287, 38)
        Me.FlowLayoutRodapeBotoesDireita.TabIndex = 9
        Me.FlowLayoutRodapeBotoesDireita.WrapContents = False
        '
        'btnReimprimir
        '
        Me.btnReimprimir.BackColor = System.Drawing.Color.White
        Me.btnReimprimir.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnReimprimir.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnReimprimir.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnReimprimir.Image = My.Resources.Resources.delivery_imprimir_pedido1
        Me.btnReimprimir.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnReimprimir.Location = New System.Drawing.Point(3, 3)
        Me.btnReimprimir.Name = "btnReimprimir"
        Me.btnReimprimir.Size = New System.Drawing.Size(132, 32)
        Me.btnReimprimir.TabIndex = 3
        Me.btnReimprimir.Text = "  Reimprimir"
        Me.btnReimprimir.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnReimprimir.UseVisualStyleBackColor = False
        '
        'btnEditar
        '
        Me.btnEditar.BackColor = System.Drawing.Color.White
        Me.btnEditar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnEditar.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnEditar.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnEditar.Image = My.Resources.Resources.delivery_editar_pedido1
        Me.btnEditar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEditar.Location = New System.Drawing.Point(141, 3)
        Me.btnEditar.Name = "btnEditar"
        Me.btnEditar.Size = New System.Drawing.Size(132, 32)
        Me.btnEditar.TabIndex = 4
        Me.btnEditar.Text = "  Editar"
        Me.btnEditar.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnEditar.UseVisualStyleBackColor = False
        '
        'FlowLayoutRodapeBotoesEsquerda
        '
        Me.FlowLayoutRodapeBotoesEsquerda.AutoSize = True
        Me.FlowLayoutRodapeBotoesEsquerda.Controls.Add(Me.btnFinalizar)
        Me.FlowLayoutRodapeBotoesEsquerda.Controls.Add(Me.btnCancelar)
        Me.FlowLayoutRodapeBotoesEsquerda.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutRodapeBotoesEsquerda.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.FlowLayoutRodapeBotoesEsquerda.Location = New System.Drawing.Point(287, 0)
        Me.FlowLayoutRodapeBotoesEsquerda.Margin = New System.Windows.Forms.Padding(0)
        Me.FlowLayoutRodapeBotoesEsquerda.Name = "FlowLayoutRodapeBotoesEsquerda"
        Me.FlowLayoutRodapeBotoesEsquerda.Size = New System.Drawing.Size(288, 38)
        Me.FlowLayoutRodapeBotoesEsquerda.TabIndex = 8
        Me.FlowLayoutRodapeBotoesEsquerda.WrapContents = False
        '
        'btnFinalizar
        '
        Me.btnFinalizar.BackColor = System.Drawing.Color.FromArgb(CType(CType(88, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(110, Byte), Integer))
        Me.btnFinalizar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnFinalizar.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnFinalizar.ForeColor = System.Drawing.Color.White
        Me.btnFinalizar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnFinalizar.Location = New System.Drawing.Point(153, 3)
        Me.btnFinalizar.Name = "btnFinalizar"
        Me.btnFinalizar.Size = New System.Drawing.Size(132, 32)
        Me.btnFinalizar.TabIndex = 3
        Me.btnFinalizar.Text = "F3 - Finalizar"
        Me.btnFinalizar.UseVisualStyleBackColor = False
        '
        'btnCancelar
        '
        Me.btnCancelar.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(78, Byte), Integer), CType(CType(50, Byte), Integer))
        Me.btnCancelar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancelar.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnCancelar.ForeColor = System.Drawing.Color.White
        Me.btnCancelar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancelar.Location = New System.Drawing.Point(15, 3)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(132, 32)
        Me.btnCancelar.TabIndex = 4
        Me.btnCancelar.Text = "F7 - Cancelar"
        Me.btnCancelar.UseVisualStyleBackColor = False
        '
        'lblDetalhes
        '
        Me.lblDetalhes.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblDetalhes.AutoSize = True
        Me.lblDetalhes.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDetalhes.Location = New System.Drawing.Point(4, 4)
        Me.lblDetalhes.Name = "lblDetalhes"
        Me.lblDetalhes.Size = New System.Drawing.Size(60, 14)
        Me.lblDetalhes.TabIndex = 101
        Me.lblDetalhes.Text = "Detalhes"
        Me.lblDetalhes.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TableLayoutDetalhesTopo
        '
        Me.TableLayoutDetalhesTopo.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.TableLayoutDetalhesTopo.ColumnCount = 6
        Me.TableLayoutDetalhesTopo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutDetalhesTopo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutDetalhesTopo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 116.0!))
        Me.TableLayoutDetalhesTopo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 91.0!))
        Me.TableLayoutDetalhesTopo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 120.0!))
        Me.TableLayoutDetalhesTopo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.TableLayoutDetalhesTopo.Controls.Add(Me.btnVerObservacao, 5, 7)
        Me.TableLayoutDetalhesTopo.Controls.Add(Me.lbObservacao, 0, 7)
        Me.TableLayoutDetalhesTopo.Controls.Add(Me.Label20, 0, 6)
        Me.TableLayoutDetalhesTopo.Controls.Add(Me.lblTelefone, 3, 1)
        Me.TableLayoutDetalhesTopo.Controls.Add(Me.lblCpf, 2, 1)
        Me.TableLayoutDetalhesTopo.Controls.Add(Me.lblCliente, 1, 1)
        Me.TableLayoutDetalhesTopo.Controls.Add(Me.lblCodigo, 0, 1)
        Me.TableLayoutDetalhesTopo.Controls.Add(Me.Label3, 0, 0)
        Me.TableLayoutDetalhesTopo.Controls.Add(Me.Label4, 1, 0)
        Me.TableLayoutDetalhesTopo.Controls.Add(Me.Label5, 2, 0)
        Me.TableLayoutDetalhesTopo.Controls.Add(Me.Label7, 0, 2)
        Me.TableLayoutDetalhesTopo.Controls.Add(Me.Label8, 1, 2)
        Me.TableLayoutDetalhesTopo.Controls.Add(Me.Label9, 0, 4)
        Me.TableLayoutDetalhesTopo.Controls.Add(Me.Label10, 1, 4)
        Me.TableLayoutDetalhesTopo.Controls.Add(Me.TableLayoutDetalhesTopoStatusOrigem, 4, 0)
        Me.TableLayoutDetalhesTopo.Controls.Add(Me.Label6, 3, 0)
        Me.TableLayoutDetalhesTopo.Controls.Add(Me.lblCep, 0, 3)
        Me.TableLayoutDetalhesTopo.Controls.Add(Me.lblEndereco, 1, 3)
        Me.TableLayoutDetalhesTopo.Controls.Add(Me.lblComplemento, 0, 5)
        Me.TableLayoutDetalhesTopo.Controls.Add(Me.lblPontoReferencia, 1, 5)
        Me.TableLayoutDetalhesTopo.Controls.Add(Me.lbPedidoUsuario, 4, 6)
        Me.TableLayoutDetalhesTopo.Controls.Add(Me.lblClienteDica, 1, 6)
        Me.TableLayoutDetalhesTopo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutDetalhesTopo.Location = New System.Drawing.Point(1, 22)
        Me.TableLayoutDetalhesTopo.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutDetalhesTopo.Name = "TableLayoutDetalhesTopo"
        Me.TableLayoutDetalhesTopo.RowCount = 8
        Me.TableLayoutDetalhesTopo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutDetalhesTopo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutDetalhesTopo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutDetalhesTopo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutDetalhesTopo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutDetalhesTopo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutDetalhesTopo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutDetalhesTopo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.TableLayoutDetalhesTopo.Size = New System.Drawing.Size(581, 170)
        Me.TableLayoutDetalhesTopo.TabIndex = 102
        '
        'lbObservacao
        '
        Me.lbObservacao.AutoSize = True
        Me.TableLayoutDetalhesTopo.SetColumnSpan(Me.lbObservacao, 5)
        Me.lbObservacao.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbObservacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbObservacao.Location = New System.Drawing.Point(3, 146)
        Me.lbObservacao.Name = "lbObservacao"
        Me.lbObservacao.Size = New System.Drawing.Size(553, 24)
        Me.lbObservacao.TabIndex = 123
        Me.lbObservacao.Text = "Observação"
        Me.lbObservacao.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label20
        '
        Me.Label20.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(3, 129)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(74, 13)
        Me.Label20.TabIndex = 121
        Me.Label20.Text = "Observação"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTelefone
        '
        Me.lblTelefone.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblTelefone.AutoSize = True
        Me.lblTelefone.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTelefone.Location = New System.Drawing.Point(351, 24)
        Me.lblTelefone.Name = "lblTelefone"
        Me.lblTelefone.Size = New System.Drawing.Size(82, 13)
        Me.lblTelefone.TabIndex = 116
        Me.lblTelefone.Text = "(00) 0000-0000"
        Me.lblTelefone.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCpf
        '
        Me.lblCpf.AutoSize = True
        Me.lblCpf.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblCpf.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCpf.Location = New System.Drawing.Point(235, 20)
        Me.lblCpf.Name = "lblCpf"
        Me.lblCpf.Size = New System.Drawing.Size(110, 22)
        Me.lblCpf.TabIndex = 115
        Me.lblCpf.Text = "00.000.000/0000-00"
        Me.lblCpf.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCliente
        '
        Me.lblCliente.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblCliente.AutoSize = True
        Me.lblCliente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCliente.Location = New System.Drawing.Point(103, 24)
        Me.lblCliente.Name = "lblCliente"
        Me.lblCliente.Size = New System.Drawing.Size(85, 13)
        Me.lblCliente.TabIndex = 114
        Me.lblCliente.Text = "Nome do Cliente"
        Me.lblCliente.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCodigo
        '
        Me.lblCodigo.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblCodigo.AutoSize = True
        Me.lblCodigo.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblCodigo.Location = New System.Drawing.Point(3, 24)
        Me.lblCodigo.Name = "lblCodigo"
        Me.lblCodigo.Size = New System.Drawing.Size(39, 14)
        Me.lblCodigo.TabIndex = 113
        Me.lblCodigo.Text = "0000"
        Me.lblCodigo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(3, 3)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(61, 13)
        Me.Label3.TabIndex = 104
        Me.Label3.Text = "Pedido Nº"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(103, 3)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(67, 13)
        Me.Label4.TabIndex = 105
        Me.Label4.Text = "Solicitante"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(235, 3)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(60, 13)
        Me.Label5.TabIndex = 106
        Me.Label5.Text = "CPF/CNPJ"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(3, 45)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(27, 13)
        Me.Label7.TabIndex = 108
        Me.Label7.Text = "CEP"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(103, 45)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(59, 13)
        Me.Label8.TabIndex = 109
        Me.Label8.Text = "Endereço"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label9
        '
        Me.Label9.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(3, 87)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(86, 13)
        Me.Label9.TabIndex = 110
        Me.Label9.Text = "Complemento"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label10
        '
        Me.Label10.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(103, 87)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(121, 13)
        Me.Label10.TabIndex = 111
        Me.Label10.Text = "Ponto de Referência"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TableLayoutDetalhesTopoStatusOrigem
        '
        Me.TableLayoutDetalhesTopoStatusOrigem.ColumnCount = 1
        Me.TableLayoutDetalhesTopo.SetColumnSpan(Me.TableLayoutDetalhesTopoStatusOrigem, 2)
        Me.TableLayoutDetalhesTopoStatusOrigem.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutDetalhesTopoStatusOrigem.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutDetalhesTopoStatusOrigem.Controls.Add(Me.iconOrigem, 0, 1)
        Me.TableLayoutDetalhesTopoStatusOrigem.Controls.Add(Me.TableLayoutDetalhesTopoStatus, 0, 0)
        Me.TableLayoutDetalhesTopoStatusOrigem.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutDetalhesTopoStatusOrigem.Location = New System.Drawing.Point(442, 3)
        Me.TableLayoutDetalhesTopoStatusOrigem.Name = "TableLayoutDetalhesTopoStatusOrigem"
        Me.TableLayoutDetalhesTopoStatusOrigem.RowCount = 2
        Me.TableLayoutDetalhesTopo.SetRowSpan(Me.TableLayoutDetalhesTopoStatusOrigem, 6)
        Me.TableLayoutDetalhesTopoStatusOrigem.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutDetalhesTopoStatusOrigem.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutDetalhesTopoStatusOrigem.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutDetalhesTopoStatusOrigem.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutDetalhesTopoStatusOrigem.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutDetalhesTopoStatusOrigem.Size = New System.Drawing.Size(136, 120)
        Me.TableLayoutDetalhesTopoStatusOrigem.TabIndex = 112
        '
        'iconOrigem
        '
        Me.iconOrigem.Dock = System.Windows.Forms.DockStyle.Fill
        Me.iconOrigem.Image = My.Resources.Resources.delivery_origem_alrarel
        Me.iconOrigem.Location = New System.Drawing.Point(3, 53)
        Me.iconOrigem.Name = "iconOrigem"
        Me.TableLayoutDetalhesTopoStatusOrigem.SetRowSpan(Me.iconOrigem, 2)
        Me.iconOrigem.Size = New System.Drawing.Size(130, 64)
        Me.iconOrigem.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.iconOrigem.TabIndex = 119
        Me.iconOrigem.TabStop = False
        '
        'TableLayoutDetalhesTopoStatus
        '
        Me.TableLayoutDetalhesTopoStatus.ColumnCount = 2
        Me.TableLayoutDetalhesTopoStatusOrigem.SetColumnSpan(Me.TableLayoutDetalhesTopoStatus, 3)
        Me.TableLayoutDetalhesTopoStatus.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 38.23529!))
        Me.TableLayoutDetalhesTopoStatus.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 61.76471!))
        Me.TableLayoutDetalhesTopoStatus.Controls.Add(Me.Label19, 0, 2)
        Me.TableLayoutDetalhesTopoStatus.Controls.Add(Me.lblStatus, 0, 0)
        Me.TableLayoutDetalhesTopoStatus.Controls.Add(Me.lblPrevisto, 1, 2)
        Me.TableLayoutDetalhesTopoStatus.Controls.Add(Me.lblHora, 1, 1)
        Me.TableLayoutDetalhesTopoStatus.Controls.Add(Me.Label18, 0, 1)
        Me.TableLayoutDetalhesTopoStatus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutDetalhesTopoStatus.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutDetalhesTopoStatus.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutDetalhesTopoStatus.Name = "TableLayoutDetalhesTopoStatus"
        Me.TableLayoutDetalhesTopoStatus.RowCount = 3
        Me.TableLayoutDetalhesTopoStatus.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 32.89473!))
        Me.TableLayoutDetalhesTopoStatus.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 35.52632!))
        Me.TableLayoutDetalhesTopoStatus.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 31.57895!))
        Me.TableLayoutDetalhesTopoStatus.Size = New System.Drawing.Size(136, 50)
        Me.TableLayoutDetalhesTopoStatus.TabIndex = 120
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(2, 35)
        Me.Label19.Margin = New System.Windows.Forms.Padding(2, 2, 0, 2)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(42, 13)
        Me.Label19.TabIndex = 109
        Me.Label19.Text = "Previsto:"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblStatus
        '
        Me.lblStatus.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblStatus.AutoSize = True
        Me.lblStatus.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.TableLayoutDetalhesTopoStatus.SetColumnSpan(Me.lblStatus, 2)
        Me.lblStatus.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatus.ForeColor = System.Drawing.Color.White
        Me.lblStatus.Location = New System.Drawing.Point(0, 0)
        Me.lblStatus.Margin = New System.Windows.Forms.Padding(0)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(136, 16)
        Me.lblStatus.TabIndex = 105
        Me.lblStatus.Text = "EM TRÂNSITO"
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPrevisto
        '
        Me.lblPrevisto.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblPrevisto.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrevisto.Location = New System.Drawing.Point(52, 35)
        Me.lblPrevisto.Margin = New System.Windows.Forms.Padding(1, 2, 2, 2)
        Me.lblPrevisto.Name = "lblPrevisto"
        Me.lblPrevisto.Size = New System.Drawing.Size(82, 13)
        Me.lblPrevisto.TabIndex = 107
        Me.lblPrevisto.Text = "00:00"
        Me.lblPrevisto.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblHora
        '
        Me.lblHora.AutoSize = True
        Me.lblHora.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblHora.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHora.Location = New System.Drawing.Point(52, 18)
        Me.lblHora.Margin = New System.Windows.Forms.Padding(1, 2, 2, 2)
        Me.lblHora.Name = "lblHora"
        Me.lblHora.Size = New System.Drawing.Size(82, 13)
        Me.lblHora.TabIndex = 106
        Me.lblHora.Text = "00:00"
        Me.lblHora.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(2, 18)
        Me.Label18.Margin = New System.Windows.Forms.Padding(2, 2, 0, 2)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(47, 13)
        Me.Label18.TabIndex = 108
        Me.Label18.Text = "Solicitado:"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(351, 3)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(56, 13)
        Me.Label6.TabIndex = 107
        Me.Label6.Text = "Telefone"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCep
        '
        Me.lblCep.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblCep.AutoSize = True
        Me.lblCep.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCep.Location = New System.Drawing.Point(3, 66)
        Me.lblCep.Name = "lblCep"
        Me.lblCep.Size = New System.Drawing.Size(59, 13)
        Me.lblCep.TabIndex = 117
        Me.lblCep.Text = "00000-000"
        Me.lblCep.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblEndereco
        '
        Me.lblEndereco.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblEndereco.AutoSize = True
        Me.TableLayoutDetalhesTopo.SetColumnSpan(Me.lblEndereco, 3)
        Me.lblEndereco.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEndereco.Location = New System.Drawing.Point(103, 66)
        Me.lblEndereco.Name = "lblEndereco"
        Me.lblEndereco.Size = New System.Drawing.Size(108, 13)
        Me.lblEndereco.TabIndex = 118
        Me.lblEndereco.Text = "Endereço de Entrega"
        Me.lblEndereco.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblComplemento
        '
        Me.lblComplemento.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblComplemento.AutoSize = True
        Me.lblComplemento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblComplemento.Location = New System.Drawing.Point(3, 108)
        Me.lblComplemento.Name = "lblComplemento"
        Me.lblComplemento.Size = New System.Drawing.Size(72, 13)
        Me.lblComplemento.TabIndex = 119
        Me.lblComplemento.Text = "Complemento"
        Me.lblComplemento.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblPontoReferencia
        '
        Me.lblPontoReferencia.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblPontoReferencia.AutoSize = True
        Me.TableLayoutDetalhesTopo.SetColumnSpan(Me.lblPontoReferencia, 3)
        Me.lblPontoReferencia.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPontoReferencia.Location = New System.Drawing.Point(103, 108)
        Me.lblPontoReferencia.Name = "lblPontoReferencia"
        Me.lblPontoReferencia.Size = New System.Drawing.Size(168, 13)
        Me.lblPontoReferencia.TabIndex = 120
        Me.lblPontoReferencia.Text = "Ponto de Referência do Endereço"
        Me.lblPontoReferencia.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbPedidoUsuario
        '
        Me.lbPedidoUsuario.AutoSize = True
        Me.lbPedidoUsuario.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbPedidoUsuario.Location = New System.Drawing.Point(442, 126)
        Me.lbPedidoUsuario.Name = "lbPedidoUsuario"
        Me.lbPedidoUsuario.Size = New System.Drawing.Size(114, 20)
        Me.lbPedidoUsuario.TabIndex = 125
        Me.lbPedidoUsuario.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblClienteDica
        '
        Me.lblClienteDica.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblClienteDica.AutoSize = True
        Me.TableLayoutDetalhesTopo.SetColumnSpan(Me.lblClienteDica, 3)
        Me.lblClienteDica.Location = New System.Drawing.Point(103, 129)
        Me.lblClienteDica.Name = "lblClienteDica"
        Me.lblClienteDica.Size = New System.Drawing.Size(95, 13)
        Me.lblClienteDica.TabIndex = 126
        Me.lblClienteDica.Text = "Dica para o cliente"
        '
        'DataGridItens
        '
        Me.DataGridItens.AllowUserToAddRows = False
        Me.DataGridItens.AllowUserToDeleteRows = False
        Me.DataGridItens.AllowUserToResizeRows = False
        Me.DataGridItens.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DataGridItens.BackgroundColor = System.Drawing.Color.White
        Me.DataGridItens.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DataGridItens.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.DataGridItens.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridItens.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridItens.GridColor = System.Drawing.Color.Gray
        Me.DataGridItens.Location = New System.Drawing.Point(1, 193)
        Me.DataGridItens.Margin = New System.Windows.Forms.Padding(0)
        Me.DataGridItens.MultiSelect = False
        Me.DataGridItens.Name = "DataGridItens"
        Me.DataGridItens.ReadOnly = True
        Me.DataGridItens.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.DataGridItens.RowHeadersVisible = False
        Me.DataGridItens.RowHeadersWidth = 51
        Me.DataGridItens.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.DataGridItens.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridItens.Size = New System.Drawing.Size(581, 249)
        Me.DataGridItens.TabIndex = 104
        '
        'pnObservacao
        '
        Me.pnObservacao.AutoSize = True
        Me.pnObservacao.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.pnObservacao.Controls.Add(Me.btnNovoDelivery)
        Me.pnObservacao.Controls.Add(Me.btnCatalogo)
        Me.pnObservacao.Controls.Add(Me.btnCardapio)
        Me.pnObservacao.Controls.Add(Me.btnLancamentoAntigo)
        Me.pnObservacao.Controls.Add(Me.btnCardapioQueroDelivery)
        Me.pnObservacao.Controls.Add(Me.btnCardapioPedeai)
        Me.pnObservacao.Controls.Add(Me.btnCardapioQuadeRix)
        Me.pnObservacao.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnObservacao.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.pnObservacao.Location = New System.Drawing.Point(0, 0)
        Me.pnObservacao.Margin = New System.Windows.Forms.Padding(0)
        Me.pnObservacao.Name = "pnObservacao"
        Me.pnObservacao.Size = New System.Drawing.Size(1016, 35)
        Me.pnObservacao.TabIndex = 1
        '
        'btnNovoDelivery
        '
        Me.btnNovoDelivery.BackColor = System.Drawing.Color.FromArgb(CType(CType(88, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(110, Byte), Integer))
        Me.btnNovoDelivery.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnNovoDelivery.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnNovoDelivery.ForeColor = System.Drawing.Color.White
        Me.btnNovoDelivery.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNovoDelivery.Location = New System.Drawing.Point(884, 3)
        Me.btnNovoDelivery.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.btnNovoDelivery.Name = "btnNovoDelivery"
        Me.btnNovoDelivery.Size = New System.Drawing.Size(129, 32)
        Me.btnNovoDelivery.TabIndex = 3
        Me.btnNovoDelivery.Text = "F1 - Novo Delivery"
        Me.btnNovoDelivery.UseVisualStyleBackColor = False
        '
        'btnCatalogo
        '
        Me.btnCatalogo.BackColor = System.Drawing.Color.FromArgb(CType(CType(88, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(110, Byte), Integer))
        Me.btnCatalogo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCatalogo.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnCatalogo.ForeColor = System.Drawing.Color.White
        Me.btnCatalogo.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCatalogo.Location = New System.Drawing.Point(749, 3)
        Me.btnCatalogo.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.btnCatalogo.Name = "btnCatalogo"
        Me.btnCatalogo.Size = New System.Drawing.Size(129, 32)
        Me.btnCatalogo.TabIndex = 6
        Me.btnCatalogo.Text = "F6 - Catálogo Online"
        Me.btnCatalogo.UseVisualStyleBackColor = False
        '
        'btnCardapio
        '
        Me.btnCardapio.BackColor = System.Drawing.Color.FromArgb(CType(CType(88, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(110, Byte), Integer))
        Me.btnCardapio.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCardapio.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnCardapio.ForeColor = System.Drawing.Color.White
        Me.btnCardapio.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCardapio.Location = New System.Drawing.Point(614, 3)
        Me.btnCardapio.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.btnCardapio.Name = "btnCardapio"
        Me.btnCardapio.Size = New System.Drawing.Size(129, 32)
        Me.btnCardapio.TabIndex = 4
        Me.btnCardapio.Text = "F5 - Cardápio IFood"
        Me.btnCardapio.UseVisualStyleBackColor = False
        '
        'btnLancamentoAntigo
        '
        Me.btnLancamentoAntigo.BackColor = System.Drawing.Color.FromArgb(CType(CType(88, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(110, Byte), Integer))
        Me.btnLancamentoAntigo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnLancamentoAntigo.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnLancamentoAntigo.ForeColor = System.Drawing.Color.White
        Me.btnLancamentoAntigo.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnLancamentoAntigo.Location = New System.Drawing.Point(479, 3)
        Me.btnLancamentoAntigo.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.btnLancamentoAntigo.Name = "btnLancamentoAntigo"
        Me.btnLancamentoAntigo.Size = New System.Drawing.Size(129, 32)
        Me.btnLancamentoAntigo.TabIndex = 5
        Me.btnLancamentoAntigo.Text = "Lancamento Antigo"
        Me.btnLancamentoAntigo.UseVisualStyleBackColor = False
        Me.btnLancamentoAntigo.Visible = False
        '
        'btnCardapioQueroDelivery
        '
        Me.btnCardapioQueroDelivery.BackColor = System.Drawing.Color.FromArgb(CType(CType(88, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(110, Byte), Integer))
        Me.btnCardapioQueroDelivery.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCardapioQueroDelivery.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnCardapioQueroDelivery.ForeColor = System.Drawing.Color.White
        Me.btnCardapioQueroDelivery.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCardapioQueroDelivery.Location = New System.Drawing.Point(321, 3)
        Me.btnCardapioQueroDelivery.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.btnCardapioQueroDelivery.Name = "btnCardapioQueroDelivery"
        Me.btnCardapioQueroDelivery.Size = New System.Drawing.Size(152, 32)
        Me.btnCardapioQueroDelivery.TabIndex = 7
        Me.btnCardapioQueroDelivery.Text = "F8 - Quero Delivery"
        Me.btnCardapioQueroDelivery.UseVisualStyleBackColor = False
        '
        'btnCardapioPedeai
        '
        Me.btnCardapioPedeai.BackColor = System.Drawing.Color.FromArgb(CType(CType(88, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(110, Byte), Integer))
        Me.btnCardapioPedeai.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCardapioPedeai.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnCardapioPedeai.ForeColor = System.Drawing.Color.White
        Me.btnCardapioPedeai.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCardapioPedeai.Location = New System.Drawing.Point(163, 3)
        Me.btnCardapioPedeai.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.btnCardapioPedeai.Name = "btnCardapioPedeai"
        Me.btnCardapioPedeai.Size = New System.Drawing.Size(152, 32)
        Me.btnCardapioPedeai.TabIndex = 8
        Me.btnCardapioPedeai.Text = "F4 - Cardápio pede.ai"
        Me.btnCardapioPedeai.UseVisualStyleBackColor = False
        '
        'btnCardapioQuadeRix
        '
        Me.btnCardapioQuadeRix.BackColor = System.Drawing.Color.FromArgb(CType(CType(88, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(110, Byte), Integer))
        Me.btnCardapioQuadeRix.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCardapioQuadeRix.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnCardapioQuadeRix.ForeColor = System.Drawing.Color.White
        Me.btnCardapioQuadeRix.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCardapioQuadeRix.Location = New System.Drawing.Point(5, 3)
        Me.btnCardapioQuadeRix.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.btnCardapioQuadeRix.Name = "btnCardapioQuadeRix"
        Me.btnCardapioQuadeRix.Size = New System.Drawing.Size(152, 32)
        Me.btnCardapioQuadeRix.TabIndex = 9
        Me.btnCardapioQuadeRix.Text = "F9 - Cardápio QuadeRix"
        Me.btnCardapioQuadeRix.UseVisualStyleBackColor = False
        '
        'cmsAcoesItemDelivery
        '
        Me.cmsAcoesItemDelivery.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmDetalhesItem, Me.tsmReimprimirVia})
        Me.cmsAcoesItemDelivery.Name = "ContextMenuStrip1"
        Me.cmsAcoesItemDelivery.Size = New System.Drawing.Size(164, 48)
        '
        'tsmDetalhesItem
        '
        Me.tsmDetalhesItem.Name = "tsmDetalhesItem"
        Me.tsmDetalhesItem.Size = New System.Drawing.Size(163, 22)
        Me.tsmDetalhesItem.Text = "Detalhes do Item"
        '
        'tsmReimprimirVia
        '
        Me.tsmReimprimirVia.Name = "tsmReimprimirVia"
        Me.tsmReimprimirVia.Size = New System.Drawing.Size(163, 22)
        Me.tsmReimprimirVia.Text = "Reimprimir Via"
        '
        'frmDeliveryManager
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1024, 720)
        Me.Controls.Add(Me.TableLayoutMain)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDeliveryManager"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Gerenciamento Delivery"
        Me.TableLayoutMain.ResumeLayout(False)
        Me.TableLayoutContent.ResumeLayout(False)
        Me.TableLayoutContent.PerformLayout()
        Me.TableLayoutColunas.ResumeLayout(False)
        Me.TableLayoutColunas.PerformLayout()
        Me.TableLayoutColunaEsquerda.ResumeLayout(False)
        Me.TableLayoutColunaEsquerda.PerformLayout()
        Me.TableLayoutFiltros.ResumeLayout(False)
        Me.TableLayoutFiltros.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.TableLayoutColunaDireita.ResumeLayout(False)
        Me.TableLayoutColunaDireita.PerformLayout()
        Me.TableLayoutDetalhesRodape.ResumeLayout(False)
        Me.TableLayoutDetalhesRodape.PerformLayout()
        Me.TableLayoutRodapePagamentosTotais.ResumeLayout(False)
        Me.TableLayoutRodapePagamento.ResumeLayout(False)
        Me.TableLayoutRodapePagamento.PerformLayout()
        Me.tblLayoutStatusEntrega.ResumeLayout(False)
        Me.tblLayoutStatusEntrega.PerformLayout()
        CType(Me.imgStatusProblema, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgStatusEntrega, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutRodapeTotais.ResumeLayout(False)
        Me.TableLayoutRodapeTotais.PerformLayout()
        Me.TableLayoutRodapeBotoes.ResumeLayout(False)
        Me.TableLayoutRodapeBotoes.PerformLayout()
        Me.FlowLayoutRodapeBotoesDireita.ResumeLayout(False)
        Me.FlowLayoutRodapeBotoesEsquerda.ResumeLayout(False)
        Me.TableLayoutDetalhesTopo.ResumeLayout(False)
        Me.TableLayoutDetalhesTopo.PerformLayout()
        Me.TableLayoutDetalhesTopoStatusOrigem.ResumeLayout(False)
        CType(Me.iconOrigem, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutDetalhesTopoStatus.ResumeLayout(False)
        Me.TableLayoutDetalhesTopoStatus.PerformLayout()
        CType(Me.DataGridItens, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnObservacao.ResumeLayout(False)
        Me.cmsAcoesItemDelivery.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
