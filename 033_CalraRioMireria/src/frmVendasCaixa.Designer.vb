Partial Class frmVendasCaixa
    Inherits System.Windows.Forms.Form

    'NOTA: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmVendasCaixa))
        Me.TableLayoutPanelPrincipal = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanelMid = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanelMidChild = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanelPromocao = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lbDescricaoPromocao = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnPromocaoRemover = New System.Windows.Forms.Button()
        Me.lbQuantidadeAtual = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnPromocaoAdicionar = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lbPrecoAtual = New System.Windows.Forms.Label()
        Me.TableLayoutPanelValores = New System.Windows.Forms.TableLayoutPanel()
        Me.pnTotal = New System.Windows.Forms.Panel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.pnVolumes = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.txtTotal = New System.Windows.Forms.TextBox()
        Me.txtLateralValorDescontos = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblDescontos = New System.Windows.Forms.Label()
        Me.txtLateralValorMercadorias = New System.Windows.Forms.TextBox()
        Me.lblMercadorias = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtVolumes = New System.Windows.Forms.TextBox()
        Me.TableLayoutPanelItens = New System.Windows.Forms.TableLayoutPanel()
        Me.lvwMercadorias = New System.Windows.Forms.ListView()
        Me.Coluna = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.pnAvisoReceituario = New System.Windows.Forms.Panel()
        Me.lbAvisoReceituarioLegenda = New System.Windows.Forms.Label()
        Me.pbAvisoReceituario = New System.Windows.Forms.PictureBox()
        Me.pnTotaisRodape = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.txtSubTotal = New System.Windows.Forms.Label()
        Me.txtVolumes2 = New System.Windows.Forms.Label()
        Me.txtTotalDesconto = New System.Windows.Forms.Label()
        Me.txtTotal2 = New System.Windows.Forms.Label()
        Me.pnLegendas = New System.Windows.Forms.Panel()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.pbAvisoCombo = New System.Windows.Forms.PictureBox()
        Me.TableLayoutPanelBot = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.lbCPFConsumidor = New System.Windows.Forms.Label()
        Me.lbClienteCPF = New System.Windows.Forms.Label()
        Me.lbNomeConsumidor = New System.Windows.Forms.Label()
        Me.lbCliente = New System.Windows.Forms.Label()
        Me.txtHora = New System.Windows.Forms.TextBox()
        Me.txtData = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.lblAtalhoF1 = New System.Windows.Forms.Label()
        Me.lblAtalhoF2 = New System.Windows.Forms.Label()
        Me.lblAtalhoF3 = New System.Windows.Forms.Label()
        Me.lblAtalhoF4 = New System.Windows.Forms.Label()
        Me.lblAtalhoF5 = New System.Windows.Forms.Label()
        Me.lblAtalhoF8 = New System.Windows.Forms.Label()
        Me.lblAtalhoF10 = New System.Windows.Forms.Label()
        Me.lblAtalhoF11 = New System.Windows.Forms.Label()
        Me.lblAtalhoF12 = New System.Windows.Forms.Label()
        Me.TableLayoutPanelTop = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanelInformacaoItens = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanelInformacaoItensEntradas = New System.Windows.Forms.TableLayoutPanel()
        Me.lbCodigoPesquisa = New System.Windows.Forms.Label()
        Me.pntxtCodigo = New System.Windows.Forms.Panel()
        Me.txtCodigo = New System.Windows.Forms.TextBox()
        Me.pntxtQuantidade = New System.Windows.Forms.Panel()
        Me.txtQuantidade = New System.Windows.Forms.TextBox()
        Me.pntxtPreco = New System.Windows.Forms.Panel()
        Me.txtPreco = New System.Windows.Forms.TextBox()
        Me.tblLayoutLblQuantidade = New System.Windows.Forms.TableLayoutPanel()
        Me.lblQuantidade = New System.Windows.Forms.Label()
        Me.picAjudaQuantidade = New System.Windows.Forms.PictureBox()
        Me.tblLayoutPrecoUnitario = New System.Windows.Forms.TableLayoutPanel()
        Me.picAjudaPrecoUnitario = New System.Windows.Forms.PictureBox()
        Me.lblPrecoUnitario = New System.Windows.Forms.Label()
        Me.lbTabelaPreco = New System.Windows.Forms.Label()
        Me.pnTabelaPrecoItem = New System.Windows.Forms.Panel()
        Me.cbTabelaPrecoItem = New System.Windows.Forms.ComboBox()
        Me.lblTara = New System.Windows.Forms.Label()
        Me.txtTara = New System.Windows.Forms.TextBox()
        Me.pnDescricaoMercadoria = New System.Windows.Forms.Panel()
        Me.lbDescricao = New System.Windows.Forms.Label()
        Me.TableLayoutPanelTotalItem = New System.Windows.Forms.TableLayoutPanel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.pntxtTotalItem = New System.Windows.Forms.Panel()
        Me.txtTotalItem = New System.Windows.Forms.Label()
        Me.lbAvisoCombo = New System.Windows.Forms.Label()
        Me.barraTitulo = New Alrarel.BarraDeTitulo.BarraTitulo()
        Me.TableLayoutPanelPrincipal.SuspendLayout()
        Me.TableLayoutPanelMid.SuspendLayout()
        Me.TableLayoutPanelMidChild.SuspendLayout()
        Me.TableLayoutPanelPromocao.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanelValores.SuspendLayout()
        Me.pnTotal.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnVolumes.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.TableLayoutPanelItens.SuspendLayout()
        Me.pnAvisoReceituario.SuspendLayout()
        CType(Me.pbAvisoReceituario, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnTotaisRodape.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        Me.pnLegendas.SuspendLayout()
        CType(Me.pbAvisoCombo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanelBot.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanelTop.SuspendLayout()
        Me.TableLayoutPanelInformacaoItens.SuspendLayout()
        Me.TableLayoutPanelInformacaoItensEntradas.SuspendLayout()
        Me.pntxtCodigo.SuspendLayout()
        Me.pntxtQuantidade.SuspendLayout()
        Me.pntxtPreco.SuspendLayout()
        Me.tblLayoutLblQuantidade.SuspendLayout()
        CType(Me.picAjudaQuantidade, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tblLayoutPrecoUnitario.SuspendLayout()
        CType(Me.picAjudaPrecoUnitario, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnTabelaPrecoItem.SuspendLayout()
        Me.pnDescricaoMercadoria.SuspendLayout()
        Me.TableLayoutPanelTotalItem.SuspendLayout()
        Me.pntxtTotalItem.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanelPrincipal
        '
        Me.TableLayoutPanelPrincipal.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanelPrincipal.ColumnCount = 1
        Me.TableLayoutPanelPrincipal.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanelPrincipal.Controls.Add(Me.TableLayoutPanelMid, 0, 1)
        Me.TableLayoutPanelPrincipal.Controls.Add(Me.TableLayoutPanelBot, 0, 2)
        Me.TableLayoutPanelPrincipal.Controls.Add(Me.TableLayoutPanelTop, 0, 0)
        Me.TableLayoutPanelPrincipal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanelPrincipal.Location = New System.Drawing.Point(0, 40)
        Me.TableLayoutPanelPrincipal.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanelPrincipal.Name = "TableLayoutPanelPrincipal"
        Me.TableLayoutPanelPrincipal.RowCount = 3
        Me.TableLayoutPanelPrincipal.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 116.0!))
        Me.TableLayoutPanelPrincipal.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanelPrincipal.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 77.0!))
        Me.TableLayoutPanelPrincipal.Size = New System.Drawing.Size(1024, 592)
        Me.TableLayoutPanelPrincipal.TabIndex = 12
        '
        'TableLayoutPanelMid
        '
        Me.TableLayoutPanelMid.ColumnCount = 2
        Me.TableLayoutPanelMid.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.53057!))
        Me.TableLayoutPanelMid.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 66.46943!))
        Me.TableLayoutPanelMid.Controls.Add(Me.TableLayoutPanelMidChild, 0, 1)
        Me.TableLayoutPanelMid.Controls.Add(Me.TableLayoutPanelItens, 1, 1)
        Me.TableLayoutPanelMid.Controls.Add(Me.pnLegendas, 1, 0)
        Me.TableLayoutPanelMid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanelMid.Location = New System.Drawing.Point(0, 116)
        Me.TableLayoutPanelMid.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanelMid.Name = "TableLayoutPanelMid"
        Me.TableLayoutPanelMid.Padding = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.TableLayoutPanelMid.RowCount = 1
        Me.TableLayoutPanelMid.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 13.0!))
        Me.TableLayoutPanelMid.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanelMid.Size = New System.Drawing.Size(1024, 399)
        Me.TableLayoutPanelMid.TabIndex = 0
        '
        'TableLayoutPanelMidChild
        '
        Me.TableLayoutPanelMidChild.ColumnCount = 2
        Me.TableLayoutPanelMidChild.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 0.0!))
        Me.TableLayoutPanelMidChild.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanelMidChild.Controls.Add(Me.TableLayoutPanelPromocao, 0, 0)
        Me.TableLayoutPanelMidChild.Controls.Add(Me.TableLayoutPanelValores, 1, 0)
        Me.TableLayoutPanelMidChild.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanelMidChild.Location = New System.Drawing.Point(5, 13)
        Me.TableLayoutPanelMidChild.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanelMidChild.Name = "TableLayoutPanelMidChild"
        Me.TableLayoutPanelMidChild.RowCount = 1
        Me.TableLayoutPanelMidChild.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanelMidChild.Size = New System.Drawing.Size(340, 386)
        Me.TableLayoutPanelMidChild.TabIndex = 16
        '
        'TableLayoutPanelPromocao
        '
        Me.TableLayoutPanelPromocao.BackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.TableLayoutPanelPromocao.ColumnCount = 1
        Me.TableLayoutPanelPromocao.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanelPromocao.Controls.Add(Me.Panel1, 0, 0)
        Me.TableLayoutPanelPromocao.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanelPromocao.Location = New System.Drawing.Point(0, 3)
        Me.TableLayoutPanelPromocao.Margin = New System.Windows.Forms.Padding(0, 3, 0, 3)
        Me.TableLayoutPanelPromocao.Name = "TableLayoutPanelPromocao"
        Me.TableLayoutPanelPromocao.RowCount = 1
        Me.TableLayoutPanelPromocao.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 38.17204!))
        Me.TableLayoutPanelPromocao.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 380.0!))
        Me.TableLayoutPanelPromocao.Size = New System.Drawing.Size(1, 380)
        Me.TableLayoutPanelPromocao.TabIndex = 14
        Me.TableLayoutPanelPromocao.Visible = False
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Location = New System.Drawing.Point(2, 2)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1, 256)
        Me.Panel1.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.TableLayoutPanel2)
        Me.Panel2.Controls.Add(Me.TableLayoutPanel1)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1, 256)
        Me.Panel2.TabIndex = 0
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 1
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lbDescricaoPromocao, 0, 1)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 2
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(1, 282)
        Me.TableLayoutPanel2.TabIndex = 12
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(3, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(1, 30)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Item em promoção"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbDescricaoPromocao
        '
        Me.lbDescricaoPromocao.BackColor = System.Drawing.Color.Transparent
        Me.lbDescricaoPromocao.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbDescricaoPromocao.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbDescricaoPromocao.ForeColor = System.Drawing.Color.White
        Me.lbDescricaoPromocao.Location = New System.Drawing.Point(3, 30)
        Me.lbDescricaoPromocao.Name = "lbDescricaoPromocao"
        Me.lbDescricaoPromocao.Size = New System.Drawing.Size(1, 252)
        Me.lbDescricaoPromocao.TabIndex = 6
        Me.lbDescricaoPromocao.Text = "texto"
        Me.lbDescricaoPromocao.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 4
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 111.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.btnPromocaoRemover, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lbQuantidadeAtual, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label2, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnPromocaoAdicionar, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label3, 3, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lbPrecoAtual, 3, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 131)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(1, 125)
        Me.TableLayoutPanel1.TabIndex = 11
        '
        'btnPromocaoRemover
        '
        Me.btnPromocaoRemover.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPromocaoRemover.Font = New System.Drawing.Font("Tahoma", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPromocaoRemover.Location = New System.Drawing.Point(2, 32)
        Me.btnPromocaoRemover.Margin = New System.Windows.Forms.Padding(2)
        Me.btnPromocaoRemover.Name = "btnPromocaoRemover"
        Me.btnPromocaoRemover.Size = New System.Drawing.Size(1, 45)
        Me.btnPromocaoRemover.TabIndex = 4
        Me.btnPromocaoRemover.Text = "-"
        Me.btnPromocaoRemover.UseVisualStyleBackColor = True
        '
        'lbQuantidadeAtual
        '
        Me.lbQuantidadeAtual.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbQuantidadeAtual.BackColor = System.Drawing.Color.Transparent
        Me.lbQuantidadeAtual.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbQuantidadeAtual.ForeColor = System.Drawing.Color.White
        Me.lbQuantidadeAtual.Location = New System.Drawing.Point(-92, 35)
        Me.lbQuantidadeAtual.Name = "lbQuantidadeAtual"
        Me.lbQuantidadeAtual.Size = New System.Drawing.Size(74, 38)
        Me.lbQuantidadeAtual.TabIndex = 7
        Me.lbQuantidadeAtual.Text = "1000"
        Me.lbQuantidadeAtual.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel1.SetColumnSpan(Me.Label2, 3)
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(3, 7)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(1, 23)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Quantidade Atual:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnPromocaoAdicionar
        '
        Me.btnPromocaoAdicionar.Font = New System.Drawing.Font("Tahoma", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPromocaoAdicionar.Location = New System.Drawing.Point(-13, 32)
        Me.btnPromocaoAdicionar.Margin = New System.Windows.Forms.Padding(2)
        Me.btnPromocaoAdicionar.Name = "btnPromocaoAdicionar"
        Me.btnPromocaoAdicionar.Size = New System.Drawing.Size(1, 45)
        Me.btnPromocaoAdicionar.TabIndex = 5
        Me.btnPromocaoAdicionar.Text = "+"
        Me.btnPromocaoAdicionar.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(-104, 7)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(102, 23)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "Preço R$:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbPrecoAtual
        '
        Me.lbPrecoAtual.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lbPrecoAtual.AutoSize = True
        Me.lbPrecoAtual.BackColor = System.Drawing.Color.Transparent
        Me.lbPrecoAtual.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbPrecoAtual.ForeColor = System.Drawing.Color.White
        Me.lbPrecoAtual.Location = New System.Drawing.Point(-99, 42)
        Me.lbPrecoAtual.Name = "lbPrecoAtual"
        Me.lbPrecoAtual.Size = New System.Drawing.Size(97, 25)
        Me.lbPrecoAtual.TabIndex = 9
        Me.lbPrecoAtual.Text = "9999,99"
        Me.lbPrecoAtual.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TableLayoutPanelValores
        '
        Me.TableLayoutPanelValores.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.TableLayoutPanelValores.ColumnCount = 1
        Me.TableLayoutPanelValores.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanelValores.Controls.Add(Me.pnTotal, 0, 1)
        Me.TableLayoutPanelValores.Controls.Add(Me.pnVolumes, 0, 0)
        Me.TableLayoutPanelValores.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanelValores.Location = New System.Drawing.Point(0, 3)
        Me.TableLayoutPanelValores.Margin = New System.Windows.Forms.Padding(0, 3, 0, 3)
        Me.TableLayoutPanelValores.Name = "TableLayoutPanelValores"
        Me.TableLayoutPanelValores.RowCount = 2
        Me.TableLayoutPanelValores.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 64.73684!))
        Me.TableLayoutPanelValores.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 35.26316!))
        Me.TableLayoutPanelValores.Size = New System.Drawing.Size(340, 380)
        Me.TableLayoutPanelValores.TabIndex = 11
        '
        'pnTotal
        '
        Me.pnTotal.Controls.Add(Me.PictureBox1)
        Me.pnTotal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnTotal.Location = New System.Drawing.Point(3, 248)
        Me.pnTotal.Name = "pnTotal"
        Me.pnTotal.Padding = New System.Windows.Forms.Padding(5, 0, 5, 5)
        Me.pnTotal.Size = New System.Drawing.Size(334, 129)
        Me.pnTotal.TabIndex = 14
        '
        'PictureBox1
        '
        Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.PictureBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PictureBox1.Image = My.Resources.Resources.LOGO_TRANSPARENTE_TEXTO_BRANCO
        Me.PictureBox1.Location = New System.Drawing.Point(5, 0)
        Me.PictureBox1.Margin = New System.Windows.Forms.Padding(10)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(324, 110)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 16
        Me.PictureBox1.TabStop = False
        '
        'pnVolumes
        '
        Me.pnVolumes.Controls.Add(Me.TableLayoutPanel3)
        Me.pnVolumes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnVolumes.Location = New System.Drawing.Point(3, 3)
        Me.pnVolumes.Name = "pnVolumes"
        Me.pnVolumes.Padding = New System.Windows.Forms.Padding(5, 0, 5, 5)
        Me.pnVolumes.Size = New System.Drawing.Size(334, 239)
        Me.pnVolumes.TabIndex = 22
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.ColumnCount = 2
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.txtTotal, 0, 5)
        Me.TableLayoutPanel3.Controls.Add(Me.txtLateralValorDescontos, 1, 3)
        Me.TableLayoutPanel3.Controls.Add(Me.Label5, 0, 4)
        Me.TableLayoutPanel3.Controls.Add(Me.lblDescontos, 1, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.txtLateralValorMercadorias, 0, 3)
        Me.TableLayoutPanel3.Controls.Add(Me.lblMercadorias, 0, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.Label4, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.txtVolumes, 0, 1)
        Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(5, 0)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 6
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(324, 234)
        Me.TableLayoutPanel3.TabIndex = 14
        '
        'txtTotal
        '
        Me.txtTotal.BackColor = System.Drawing.SystemColors.WindowText
        Me.txtTotal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TableLayoutPanel3.SetColumnSpan(Me.txtTotal, 2)
        Me.txtTotal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtTotal.Font = New System.Drawing.Font("Tahoma", 44.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotal.ForeColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(166, Byte), Integer), CType(CType(1, Byte), Integer))
        Me.txtTotal.Location = New System.Drawing.Point(3, 153)
        Me.txtTotal.Name = "txtTotal"
        Me.txtTotal.ReadOnly = True
        Me.txtTotal.Size = New System.Drawing.Size(318, 78)
        Me.txtTotal.TabIndex = 15
        Me.txtTotal.TabStop = False
        '
        'txtLateralValorDescontos
        '
        Me.txtLateralValorDescontos.BackColor = System.Drawing.SystemColors.WindowText
        Me.txtLateralValorDescontos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtLateralValorDescontos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtLateralValorDescontos.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLateralValorDescontos.ForeColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(166, Byte), Integer), CType(CType(1, Byte), Integer))
        Me.txtLateralValorDescontos.Location = New System.Drawing.Point(165, 90)
        Me.txtLateralValorDescontos.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.txtLateralValorDescontos.Name = "txtLateralValorDescontos"
        Me.txtLateralValorDescontos.ReadOnly = True
        Me.txtLateralValorDescontos.Size = New System.Drawing.Size(156, 27)
        Me.txtLateralValorDescontos.TabIndex = 17
        Me.txtLateralValorDescontos.TabStop = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(166, Byte), Integer), CType(CType(1, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(3, 120)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(155, 25)
        Me.Label5.TabIndex = 14
        Me.Label5.Text = "Subtotal (R$)"
        '
        'lblDescontos
        '
        Me.lblDescontos.AutoSize = True
        Me.lblDescontos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblDescontos.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescontos.ForeColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(166, Byte), Integer), CType(CType(1, Byte), Integer))
        Me.lblDescontos.Location = New System.Drawing.Point(165, 66)
        Me.lblDescontos.Margin = New System.Windows.Forms.Padding(3, 6, 3, 0)
        Me.lblDescontos.Name = "lblDescontos"
        Me.lblDescontos.Size = New System.Drawing.Size(156, 24)
        Me.lblDescontos.TabIndex = 16
        Me.lblDescontos.Text = "Descontos (R$)"
        '
        'txtLateralValorMercadorias
        '
        Me.txtLateralValorMercadorias.BackColor = System.Drawing.SystemColors.WindowText
        Me.txtLateralValorMercadorias.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtLateralValorMercadorias.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtLateralValorMercadorias.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLateralValorMercadorias.ForeColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(166, Byte), Integer), CType(CType(1, Byte), Integer))
        Me.txtLateralValorMercadorias.Location = New System.Drawing.Point(3, 90)
        Me.txtLateralValorMercadorias.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.txtLateralValorMercadorias.Name = "txtLateralValorMercadorias"
        Me.txtLateralValorMercadorias.ReadOnly = True
        Me.txtLateralValorMercadorias.Size = New System.Drawing.Size(156, 27)
        Me.txtLateralValorMercadorias.TabIndex = 15
        Me.txtLateralValorMercadorias.TabStop = False
        '
        'lblMercadorias
        '
        Me.lblMercadorias.AutoSize = True
        Me.lblMercadorias.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMercadorias.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMercadorias.ForeColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(166, Byte), Integer), CType(CType(1, Byte), Integer))
        Me.lblMercadorias.Location = New System.Drawing.Point(3, 66)
        Me.lblMercadorias.Margin = New System.Windows.Forms.Padding(3, 6, 3, 0)
        Me.lblMercadorias.Name = "lblMercadorias"
        Me.lblMercadorias.Size = New System.Drawing.Size(156, 24)
        Me.lblMercadorias.TabIndex = 14
        Me.lblMercadorias.Text = "Mercadorias (R$)"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(166, Byte), Integer), CType(CType(1, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(3, 6)
        Me.Label4.Margin = New System.Windows.Forms.Padding(3, 6, 3, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(156, 24)
        Me.Label4.TabIndex = 13
        Me.Label4.Text = "Volumes"
        '
        'txtVolumes
        '
        Me.txtVolumes.BackColor = System.Drawing.SystemColors.WindowText
        Me.txtVolumes.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TableLayoutPanel3.SetColumnSpan(Me.txtVolumes, 2)
        Me.txtVolumes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtVolumes.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVolumes.ForeColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(166, Byte), Integer), CType(CType(1, Byte), Integer))
        Me.txtVolumes.Location = New System.Drawing.Point(3, 30)
        Me.txtVolumes.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.txtVolumes.Name = "txtVolumes"
        Me.txtVolumes.ReadOnly = True
        Me.txtVolumes.Size = New System.Drawing.Size(318, 27)
        Me.txtVolumes.TabIndex = 12
        Me.txtVolumes.TabStop = False
        '
        'TableLayoutPanelItens
        '
        Me.TableLayoutPanelItens.BackColor = System.Drawing.Color.Black
        Me.TableLayoutPanelItens.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.TableLayoutPanelItens.ColumnCount = 2
        Me.TableLayoutPanelItens.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 0.0!))
        Me.TableLayoutPanelItens.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanelItens.Controls.Add(Me.lvwMercadorias, 0, 0)
        Me.TableLayoutPanelItens.Controls.Add(Me.pnAvisoReceituario, 1, 1)
        Me.TableLayoutPanelItens.Controls.Add(Me.pnTotaisRodape, 1, 2)
        Me.TableLayoutPanelItens.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanelItens.Location = New System.Drawing.Point(348, 16)
        Me.TableLayoutPanelItens.Name = "TableLayoutPanelItens"
        Me.TableLayoutPanelItens.RowCount = 3
        Me.TableLayoutPanelItens.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanelItens.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.TableLayoutPanelItens.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.TableLayoutPanelItens.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanelItens.Size = New System.Drawing.Size(668, 380)
        Me.TableLayoutPanelItens.TabIndex = 17
        '
        'lvwMercadorias
        '
        Me.lvwMercadorias.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lvwMercadorias.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.Coluna})
        Me.TableLayoutPanelItens.SetColumnSpan(Me.lvwMercadorias, 2)
        Me.lvwMercadorias.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvwMercadorias.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold)
        Me.lvwMercadorias.FullRowSelect = True
        Me.lvwMercadorias.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lvwMercadorias.HideSelection = False
        Me.lvwMercadorias.Location = New System.Drawing.Point(1, 1)
        Me.lvwMercadorias.Margin = New System.Windows.Forms.Padding(0)
        Me.lvwMercadorias.Name = "lvwMercadorias"
        Me.lvwMercadorias.Size = New System.Drawing.Size(666, 296)
        Me.lvwMercadorias.TabIndex = 14
        Me.lvwMercadorias.UseCompatibleStateImageBehavior = False
        Me.lvwMercadorias.View = System.Windows.Forms.View.Details
        '
        'Coluna
        '
        Me.Coluna.Width = 645
        '
        'pnAvisoReceituario
        '
        Me.pnAvisoReceituario.BackColor = System.Drawing.Color.White
        Me.pnAvisoReceituario.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnAvisoReceituario.Controls.Add(Me.lbAvisoReceituarioLegenda)
        Me.pnAvisoReceituario.Controls.Add(Me.pbAvisoReceituario)
        Me.pnAvisoReceituario.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnAvisoReceituario.ForeColor = System.Drawing.Color.Red
        Me.pnAvisoReceituario.Location = New System.Drawing.Point(2, 298)
        Me.pnAvisoReceituario.Margin = New System.Windows.Forms.Padding(0)
        Me.pnAvisoReceituario.Name = "pnAvisoReceituario"
        Me.pnAvisoReceituario.Size = New System.Drawing.Size(665, 40)
        Me.pnAvisoReceituario.TabIndex = 15
        '
        'lbAvisoReceituarioLegenda
        '
        Me.lbAvisoReceituarioLegenda.AutoSize = True
        Me.lbAvisoReceituarioLegenda.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold)
        Me.lbAvisoReceituarioLegenda.Location = New System.Drawing.Point(45, 10)
        Me.lbAvisoReceituarioLegenda.Name = "lbAvisoReceituarioLegenda"
        Me.lbAvisoReceituarioLegenda.Size = New System.Drawing.Size(421, 18)
        Me.lbAvisoReceituarioLegenda.TabIndex = 1
        Me.lbAvisoReceituarioLegenda.Text = "SOLICITAR RECEITUÁRIO PARA O(S) ITEM(NS) [2 e 2]"
        '
        'pbAvisoReceituario
        '
        Me.pbAvisoReceituario.BackgroundImage = My.Resources.Resources.exclamation_white
        Me.pbAvisoReceituario.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.pbAvisoReceituario.Location = New System.Drawing.Point(4, 3)
        Me.pbAvisoReceituario.Margin = New System.Windows.Forms.Padding(0, 5, 0, 0)
        Me.pbAvisoReceituario.Name = "pbAvisoReceituario"
        Me.pbAvisoReceituario.Size = New System.Drawing.Size(38, 32)
        Me.pbAvisoReceituario.TabIndex = 0
        Me.pbAvisoReceituario.TabStop = False
        '
        'pnTotaisRodape
        '
        Me.pnTotaisRodape.Controls.Add(Me.TableLayoutPanel4)
        Me.pnTotaisRodape.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnTotaisRodape.Location = New System.Drawing.Point(2, 339)
        Me.pnTotaisRodape.Margin = New System.Windows.Forms.Padding(0)
        Me.pnTotaisRodape.Name = "pnTotaisRodape"
        Me.pnTotaisRodape.Size = New System.Drawing.Size(665, 40)
        Me.pnTotaisRodape.TabIndex = 16
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.ColumnCount = 4
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel4.Controls.Add(Me.txtSubTotal, 3, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.txtVolumes2, 0, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.txtTotalDesconto, 2, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.txtTotal2, 1, 0)
        Me.TableLayoutPanel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel4.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowCount = 1
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(665, 40)
        Me.TableLayoutPanel4.TabIndex = 34
        '
        'txtSubTotal
        '
        Me.txtSubTotal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSubTotal.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.txtSubTotal.ForeColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(166, Byte), Integer), CType(CType(1, Byte), Integer))
        Me.txtSubTotal.Location = New System.Drawing.Point(501, 0)
        Me.txtSubTotal.Name = "txtSubTotal"
        Me.txtSubTotal.Size = New System.Drawing.Size(161, 40)
        Me.txtSubTotal.TabIndex = 33
        Me.txtSubTotal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtVolumes2
        '
        Me.txtVolumes2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtVolumes2.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.txtVolumes2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(166, Byte), Integer), CType(CType(1, Byte), Integer))
        Me.txtVolumes2.Location = New System.Drawing.Point(3, 0)
        Me.txtVolumes2.Name = "txtVolumes2"
        Me.txtVolumes2.Size = New System.Drawing.Size(160, 40)
        Me.txtVolumes2.TabIndex = 30
        Me.txtVolumes2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTotalDesconto
        '
        Me.txtTotalDesconto.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtTotalDesconto.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.txtTotalDesconto.ForeColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(166, Byte), Integer), CType(CType(1, Byte), Integer))
        Me.txtTotalDesconto.Location = New System.Drawing.Point(335, 0)
        Me.txtTotalDesconto.Name = "txtTotalDesconto"
        Me.txtTotalDesconto.Size = New System.Drawing.Size(160, 40)
        Me.txtTotalDesconto.TabIndex = 32
        Me.txtTotalDesconto.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtTotal2
        '
        Me.txtTotal2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtTotal2.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.txtTotal2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(166, Byte), Integer), CType(CType(1, Byte), Integer))
        Me.txtTotal2.Location = New System.Drawing.Point(169, 0)
        Me.txtTotal2.Name = "txtTotal2"
        Me.txtTotal2.Size = New System.Drawing.Size(160, 40)
        Me.txtTotal2.TabIndex = 31
        Me.txtTotal2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnLegendas
        '
        Me.pnLegendas.Controls.Add(Me.Label8)
        Me.pnLegendas.Controls.Add(Me.pbAvisoCombo)
        Me.pnLegendas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnLegendas.Location = New System.Drawing.Point(345, 0)
        Me.pnLegendas.Margin = New System.Windows.Forms.Padding(0)
        Me.pnLegendas.Name = "pnLegendas"
        Me.pnLegendas.Size = New System.Drawing.Size(674, 13)
        Me.pnLegendas.TabIndex = 18
        Me.pnLegendas.Visible = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label8.Location = New System.Drawing.Point(15, -3)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(701, 13)
        Me.Label8.TabIndex = 4
        Me.Label8.Text = "Para editar as opções de itens do combo/acompanhamento, adicionais ou observaçã" & _
    "o, clique duas vezes no item desejado."
        '
        'pbAvisoCombo
        '
        Me.pbAvisoCombo.Image = My.Resources.Resources.icon_indo
        Me.pbAvisoCombo.Location = New System.Drawing.Point(-3, -2)
        Me.pbAvisoCombo.Name = "pbAvisoCombo"
        Me.pbAvisoCombo.Size = New System.Drawing.Size(23, 11)
        Me.pbAvisoCombo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pbAvisoCombo.TabIndex = 3
        Me.pbAvisoCombo.TabStop = False
        '
        'TableLayoutPanelBot
        '
        Me.TableLayoutPanelBot.ColumnCount = 2
        Me.TableLayoutPanelBot.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 38.42975!))
        Me.TableLayoutPanelBot.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 61.57025!))
        Me.TableLayoutPanelBot.Controls.Add(Me.Panel4, 0, 0)
        Me.TableLayoutPanelBot.Controls.Add(Me.FlowLayoutPanel1, 1, 0)
        Me.TableLayoutPanelBot.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanelBot.Location = New System.Drawing.Point(0, 515)
        Me.TableLayoutPanelBot.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanelBot.Name = "TableLayoutPanelBot"
        Me.TableLayoutPanelBot.RowCount = 1
        Me.TableLayoutPanelBot.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanelBot.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 77.0!))
        Me.TableLayoutPanelBot.Size = New System.Drawing.Size(1024, 77)
        Me.TableLayoutPanelBot.TabIndex = 6
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.lbCPFConsumidor)
        Me.Panel4.Controls.Add(Me.lbClienteCPF)
        Me.Panel4.Controls.Add(Me.lbNomeConsumidor)
        Me.Panel4.Controls.Add(Me.lbCliente)
        Me.Panel4.Controls.Add(Me.txtHora)
        Me.Panel4.Controls.Add(Me.txtData)
        Me.Panel4.Controls.Add(Me.Label7)
        Me.Panel4.Location = New System.Drawing.Point(0, 0)
        Me.Panel4.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(344, 77)
        Me.Panel4.TabIndex = 6
        '
        'lbCPFConsumidor
        '
        Me.lbCPFConsumidor.AutoSize = True
        Me.lbCPFConsumidor.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbCPFConsumidor.Location = New System.Drawing.Point(69, 50)
        Me.lbCPFConsumidor.Name = "lbCPFConsumidor"
        Me.lbCPFConsumidor.Size = New System.Drawing.Size(0, 18)
        Me.lbCPFConsumidor.TabIndex = 8
        '
        'lbClienteCPF
        '
        Me.lbClienteCPF.AutoSize = True
        Me.lbClienteCPF.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbClienteCPF.Location = New System.Drawing.Point(3, 50)
        Me.lbClienteCPF.Name = "lbClienteCPF"
        Me.lbClienteCPF.Size = New System.Drawing.Size(42, 18)
        Me.lbClienteCPF.TabIndex = 7
        Me.lbClienteCPF.Text = "CPF:"
        '
        'lbNomeConsumidor
        '
        Me.lbNomeConsumidor.AutoSize = True
        Me.lbNomeConsumidor.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbNomeConsumidor.Location = New System.Drawing.Point(69, 29)
        Me.lbNomeConsumidor.Name = "lbNomeConsumidor"
        Me.lbNomeConsumidor.Size = New System.Drawing.Size(96, 18)
        Me.lbNomeConsumidor.TabIndex = 6
        Me.lbNomeConsumidor.Text = "Consumidor"
        '
        'lbCliente
        '
        Me.lbCliente.AutoSize = True
        Me.lbCliente.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbCliente.Location = New System.Drawing.Point(3, 29)
        Me.lbCliente.Name = "lbCliente"
        Me.lbCliente.Size = New System.Drawing.Size(66, 18)
        Me.lbCliente.TabIndex = 5
        Me.lbCliente.Text = "Cliente:"
        '
        'txtHora
        '
        Me.txtHora.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtHora.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHora.Location = New System.Drawing.Point(191, 2)
        Me.txtHora.Name = "txtHora"
        Me.txtHora.ReadOnly = True
        Me.txtHora.Size = New System.Drawing.Size(96, 23)
        Me.txtHora.TabIndex = 4
        Me.txtHora.TabStop = False
        '
        'txtData
        '
        Me.txtData.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtData.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtData.Location = New System.Drawing.Point(72, 2)
        Me.txtData.Name = "txtData"
        Me.txtData.ReadOnly = True
        Me.txtData.Size = New System.Drawing.Size(116, 23)
        Me.txtData.TabIndex = 3
        Me.txtData.TabStop = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(3, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(48, 18)
        Me.Label7.TabIndex = 1
        Me.Label7.Text = "Data:"
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Controls.Add(Me.lblAtalhoF1)
        Me.FlowLayoutPanel1.Controls.Add(Me.lblAtalhoF2)
        Me.FlowLayoutPanel1.Controls.Add(Me.lblAtalhoF3)
        Me.FlowLayoutPanel1.Controls.Add(Me.lblAtalhoF4)
        Me.FlowLayoutPanel1.Controls.Add(Me.lblAtalhoF5)
        Me.FlowLayoutPanel1.Controls.Add(Me.lblAtalhoF8)
        Me.FlowLayoutPanel1.Controls.Add(Me.lblAtalhoF10)
        Me.FlowLayoutPanel1.Controls.Add(Me.lblAtalhoF11)
        Me.FlowLayoutPanel1.Controls.Add(Me.lblAtalhoF12)
        Me.FlowLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel1.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(396, 3)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(625, 71)
        Me.FlowLayoutPanel1.TabIndex = 7
        '
        'lblAtalhoF1
        '
        Me.lblAtalhoF1.AutoSize = True
        Me.lblAtalhoF1.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold)
        Me.lblAtalhoF1.Location = New System.Drawing.Point(12, 2)
        Me.lblAtalhoF1.Margin = New System.Windows.Forms.Padding(12, 2, 12, 2)
        Me.lblAtalhoF1.Name = "lblAtalhoF1"
        Me.lblAtalhoF1.Size = New System.Drawing.Size(177, 18)
        Me.lblAtalhoF1.TabIndex = 9
        Me.lblAtalhoF1.Text = "F1 CONSULTA RÁPIDA"
        Me.lblAtalhoF1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblAtalhoF2
        '
        Me.lblAtalhoF2.AutoSize = True
        Me.lblAtalhoF2.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold)
        Me.lblAtalhoF2.Location = New System.Drawing.Point(12, 24)
        Me.lblAtalhoF2.Margin = New System.Windows.Forms.Padding(12, 2, 12, 2)
        Me.lblAtalhoF2.Name = "lblAtalhoF2"
        Me.lblAtalhoF2.Size = New System.Drawing.Size(179, 18)
        Me.lblAtalhoF2.TabIndex = 12
        Me.lblAtalhoF2.Text = "F2 RECUPERAR VENDA"
        Me.lblAtalhoF2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblAtalhoF3
        '
        Me.lblAtalhoF3.AutoSize = True
        Me.lblAtalhoF3.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold)
        Me.lblAtalhoF3.Location = New System.Drawing.Point(12, 46)
        Me.lblAtalhoF3.Margin = New System.Windows.Forms.Padding(12, 2, 12, 2)
        Me.lblAtalhoF3.Name = "lblAtalhoF3"
        Me.lblAtalhoF3.Size = New System.Drawing.Size(147, 18)
        Me.lblAtalhoF3.TabIndex = 17
        Me.lblAtalhoF3.Text = "F3 FECHAR VENDA"
        Me.lblAtalhoF3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblAtalhoF4
        '
        Me.lblAtalhoF4.AutoSize = True
        Me.lblAtalhoF4.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold)
        Me.lblAtalhoF4.Location = New System.Drawing.Point(215, 2)
        Me.lblAtalhoF4.Margin = New System.Windows.Forms.Padding(12, 2, 12, 2)
        Me.lblAtalhoF4.Name = "lblAtalhoF4"
        Me.lblAtalhoF4.Size = New System.Drawing.Size(186, 18)
        Me.lblAtalhoF4.TabIndex = 10
        Me.lblAtalhoF4.Text = "F4 DESCONTO NO ITEM"
        Me.lblAtalhoF4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblAtalhoF5
        '
        Me.lblAtalhoF5.AutoSize = True
        Me.lblAtalhoF5.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold)
        Me.lblAtalhoF5.Location = New System.Drawing.Point(215, 24)
        Me.lblAtalhoF5.Margin = New System.Windows.Forms.Padding(12, 2, 12, 2)
        Me.lblAtalhoF5.Name = "lblAtalhoF5"
        Me.lblAtalhoF5.Size = New System.Drawing.Size(168, 18)
        Me.lblAtalhoF5.TabIndex = 13
        Me.lblAtalhoF5.Text = "F5 TABELA DE PREÇO"
        Me.lblAtalhoF5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblAtalhoF8
        '
        Me.lblAtalhoF8.AutoSize = True
        Me.lblAtalhoF8.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold)
        Me.lblAtalhoF8.Location = New System.Drawing.Point(215, 46)
        Me.lblAtalhoF8.Margin = New System.Windows.Forms.Padding(12, 2, 12, 2)
        Me.lblAtalhoF8.Name = "lblAtalhoF8"
        Me.lblAtalhoF8.Size = New System.Drawing.Size(90, 18)
        Me.lblAtalhoF8.TabIndex = 16
        Me.lblAtalhoF8.Text = "F8 GAVETA"
        Me.lblAtalhoF8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblAtalhoF10
        '
        Me.lblAtalhoF10.AutoSize = True
        Me.lblAtalhoF10.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold)
        Me.lblAtalhoF10.Location = New System.Drawing.Point(425, 2)
        Me.lblAtalhoF10.Margin = New System.Windows.Forms.Padding(12, 2, 12, 2)
        Me.lblAtalhoF10.Name = "lblAtalhoF10"
        Me.lblAtalhoF10.Size = New System.Drawing.Size(178, 18)
        Me.lblAtalhoF10.TabIndex = 11
        Me.lblAtalhoF10.Text = "F10 CANCELAR VENDA"
        Me.lblAtalhoF10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblAtalhoF11
        '
        Me.lblAtalhoF11.AutoSize = True
        Me.lblAtalhoF11.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold)
        Me.lblAtalhoF11.Location = New System.Drawing.Point(425, 24)
        Me.lblAtalhoF11.Margin = New System.Windows.Forms.Padding(12, 2, 12, 2)
        Me.lblAtalhoF11.Name = "lblAtalhoF11"
        Me.lblAtalhoF11.Size = New System.Drawing.Size(164, 18)
        Me.lblAtalhoF11.TabIndex = 14
        Me.lblAtalhoF11.Text = "F11 CANCELAR ITEM"
        Me.lblAtalhoF11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblAtalhoF12
        '
        Me.lblAtalhoF12.AutoSize = True
        Me.lblAtalhoF12.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold)
        Me.lblAtalhoF12.Location = New System.Drawing.Point(425, 46)
        Me.lblAtalhoF12.Margin = New System.Windows.Forms.Padding(12, 2, 12, 2)
        Me.lblAtalhoF12.Name = "lblAtalhoF12"
        Me.lblAtalhoF12.Size = New System.Drawing.Size(112, 18)
        Me.lblAtalhoF12.TabIndex = 15
        Me.lblAtalhoF12.Text = "F12 BALANÇA"
        Me.lblAtalhoF12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TableLayoutPanelTop
        '
        Me.TableLayoutPanelTop.ColumnCount = 2
        Me.TableLayoutPanelTop.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 67.77547!))
        Me.TableLayoutPanelTop.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 32.22453!))
        Me.TableLayoutPanelTop.Controls.Add(Me.TableLayoutPanelInformacaoItens, 0, 0)
        Me.TableLayoutPanelTop.Controls.Add(Me.TableLayoutPanelTotalItem, 1, 0)
        Me.TableLayoutPanelTop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanelTop.Location = New System.Drawing.Point(0, 3)
        Me.TableLayoutPanelTop.Margin = New System.Windows.Forms.Padding(0, 3, 3, 0)
        Me.TableLayoutPanelTop.Name = "TableLayoutPanelTop"
        Me.TableLayoutPanelTop.RowCount = 1
        Me.TableLayoutPanelTop.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanelTop.Size = New System.Drawing.Size(1021, 113)
        Me.TableLayoutPanelTop.TabIndex = 7
        '
        'TableLayoutPanelInformacaoItens
        '
        Me.TableLayoutPanelInformacaoItens.ColumnCount = 1
        Me.TableLayoutPanelInformacaoItens.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 61.88341!))
        Me.TableLayoutPanelInformacaoItens.Controls.Add(Me.TableLayoutPanelInformacaoItensEntradas, 0, 0)
        Me.TableLayoutPanelInformacaoItens.Controls.Add(Me.pnDescricaoMercadoria, 0, 1)
        Me.TableLayoutPanelInformacaoItens.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanelInformacaoItens.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanelInformacaoItens.Name = "TableLayoutPanelInformacaoItens"
        Me.TableLayoutPanelInformacaoItens.RowCount = 2
        Me.TableLayoutPanelInformacaoItens.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 55.14019!))
        Me.TableLayoutPanelInformacaoItens.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 44.85981!))
        Me.TableLayoutPanelInformacaoItens.Size = New System.Drawing.Size(685, 107)
        Me.TableLayoutPanelInformacaoItens.TabIndex = 0
        '
        'TableLayoutPanelInformacaoItensEntradas
        '
        Me.TableLayoutPanelInformacaoItensEntradas.ColumnCount = 5
        Me.TableLayoutPanelInformacaoItensEntradas.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 148.0!))
        Me.TableLayoutPanelInformacaoItensEntradas.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 29.9727!))
        Me.TableLayoutPanelInformacaoItensEntradas.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 29.97199!))
        Me.TableLayoutPanelInformacaoItensEntradas.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 40.05531!))
        Me.TableLayoutPanelInformacaoItensEntradas.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 227.0!))
        Me.TableLayoutPanelInformacaoItensEntradas.Controls.Add(Me.lbCodigoPesquisa, 1, 0)
        Me.TableLayoutPanelInformacaoItensEntradas.Controls.Add(Me.pntxtCodigo, 1, 1)
        Me.TableLayoutPanelInformacaoItensEntradas.Controls.Add(Me.pntxtQuantidade, 3, 1)
        Me.TableLayoutPanelInformacaoItensEntradas.Controls.Add(Me.pntxtPreco, 4, 1)
        Me.TableLayoutPanelInformacaoItensEntradas.Controls.Add(Me.tblLayoutLblQuantidade, 3, 0)
        Me.TableLayoutPanelInformacaoItensEntradas.Controls.Add(Me.tblLayoutPrecoUnitario, 4, 0)
        Me.TableLayoutPanelInformacaoItensEntradas.Controls.Add(Me.lbTabelaPreco, 0, 0)
        Me.TableLayoutPanelInformacaoItensEntradas.Controls.Add(Me.pnTabelaPrecoItem, 0, 1)
        Me.TableLayoutPanelInformacaoItensEntradas.Controls.Add(Me.lblTara, 2, 0)
        Me.TableLayoutPanelInformacaoItensEntradas.Controls.Add(Me.txtTara, 2, 1)
        Me.TableLayoutPanelInformacaoItensEntradas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanelInformacaoItensEntradas.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanelInformacaoItensEntradas.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.TableLayoutPanelInformacaoItensEntradas.Name = "TableLayoutPanelInformacaoItensEntradas"
        Me.TableLayoutPanelInformacaoItensEntradas.RowCount = 2
        Me.TableLayoutPanelInformacaoItensEntradas.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 41.50943!))
        Me.TableLayoutPanelInformacaoItensEntradas.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 58.49057!))
        Me.TableLayoutPanelInformacaoItensEntradas.Size = New System.Drawing.Size(679, 56)
        Me.TableLayoutPanelInformacaoItensEntradas.TabIndex = 0
        '
        'lbCodigoPesquisa
        '
        Me.lbCodigoPesquisa.BackColor = System.Drawing.Color.Transparent
        Me.lbCodigoPesquisa.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbCodigoPesquisa.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbCodigoPesquisa.Location = New System.Drawing.Point(151, 0)
        Me.lbCodigoPesquisa.Name = "lbCodigoPesquisa"
        Me.lbCodigoPesquisa.Size = New System.Drawing.Size(85, 23)
        Me.lbCodigoPesquisa.TabIndex = 2
        Me.lbCodigoPesquisa.Text = "Código"
        '
        'pntxtCodigo
        '
        Me.pntxtCodigo.Controls.Add(Me.txtCodigo)
        Me.pntxtCodigo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pntxtCodigo.Location = New System.Drawing.Point(151, 26)
        Me.pntxtCodigo.Name = "pntxtCodigo"
        Me.pntxtCodigo.Size = New System.Drawing.Size(85, 27)
        Me.pntxtCodigo.TabIndex = 9
        '
        'txtCodigo
        '
        Me.txtCodigo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCodigo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtCodigo.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodigo.Location = New System.Drawing.Point(0, 0)
        Me.txtCodigo.Name = "txtCodigo"
        Me.txtCodigo.Size = New System.Drawing.Size(85, 27)
        Me.txtCodigo.TabIndex = 1
        '
        'pntxtQuantidade
        '
        Me.pntxtQuantidade.Controls.Add(Me.txtQuantidade)
        Me.pntxtQuantidade.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pntxtQuantidade.Location = New System.Drawing.Point(333, 26)
        Me.pntxtQuantidade.Name = "pntxtQuantidade"
        Me.pntxtQuantidade.Size = New System.Drawing.Size(115, 27)
        Me.pntxtQuantidade.TabIndex = 10
        '
        'txtQuantidade
        '
        Me.txtQuantidade.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtQuantidade.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtQuantidade.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtQuantidade.Location = New System.Drawing.Point(0, 0)
        Me.txtQuantidade.Name = "txtQuantidade"
        Me.txtQuantidade.Size = New System.Drawing.Size(115, 27)
        Me.txtQuantidade.TabIndex = 2
        Me.txtQuantidade.TabStop = False
        Me.txtQuantidade.Text = "1"
        '
        'pntxtPreco
        '
        Me.pntxtPreco.Controls.Add(Me.txtPreco)
        Me.pntxtPreco.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pntxtPreco.Location = New System.Drawing.Point(454, 26)
        Me.pntxtPreco.Margin = New System.Windows.Forms.Padding(3, 3, 0, 3)
        Me.pntxtPreco.Name = "pntxtPreco"
        Me.pntxtPreco.Size = New System.Drawing.Size(225, 27)
        Me.pntxtPreco.TabIndex = 11
        '
        'txtPreco
        '
        Me.txtPreco.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPreco.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtPreco.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPreco.Location = New System.Drawing.Point(0, 0)
        Me.txtPreco.Name = "txtPreco"
        Me.txtPreco.Size = New System.Drawing.Size(225, 27)
        Me.txtPreco.TabIndex = 9
        Me.txtPreco.TabStop = False
        Me.txtPreco.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tblLayoutLblQuantidade
        '
        Me.tblLayoutLblQuantidade.ColumnCount = 2
        Me.tblLayoutLblQuantidade.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 105.0!))
        Me.tblLayoutLblQuantidade.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblLayoutLblQuantidade.Controls.Add(Me.lblQuantidade, 0, 0)
        Me.tblLayoutLblQuantidade.Controls.Add(Me.picAjudaQuantidade, 1, 0)
        Me.tblLayoutLblQuantidade.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tblLayoutLblQuantidade.Location = New System.Drawing.Point(330, 0)
        Me.tblLayoutLblQuantidade.Margin = New System.Windows.Forms.Padding(0)
        Me.tblLayoutLblQuantidade.Name = "tblLayoutLblQuantidade"
        Me.tblLayoutLblQuantidade.RowCount = 1
        Me.tblLayoutLblQuantidade.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblLayoutLblQuantidade.Size = New System.Drawing.Size(121, 23)
        Me.tblLayoutLblQuantidade.TabIndex = 12
        '
        'lblQuantidade
        '
        Me.lblQuantidade.AutoSize = True
        Me.lblQuantidade.BackColor = System.Drawing.Color.Transparent
        Me.lblQuantidade.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblQuantidade.Location = New System.Drawing.Point(0, 0)
        Me.lblQuantidade.Margin = New System.Windows.Forms.Padding(0)
        Me.lblQuantidade.Name = "lblQuantidade"
        Me.lblQuantidade.Size = New System.Drawing.Size(103, 19)
        Me.lblQuantidade.TabIndex = 3
        Me.lblQuantidade.Text = "Quantidade"
        '
        'picAjudaQuantidade
        '
        Me.picAjudaQuantidade.Dock = System.Windows.Forms.DockStyle.Left
        Me.picAjudaQuantidade.Image = My.Resources.Resources.help_16
        Me.picAjudaQuantidade.Location = New System.Drawing.Point(105, 0)
        Me.picAjudaQuantidade.Margin = New System.Windows.Forms.Padding(0)
        Me.picAjudaQuantidade.Name = "picAjudaQuantidade"
        Me.picAjudaQuantidade.Size = New System.Drawing.Size(16, 23)
        Me.picAjudaQuantidade.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picAjudaQuantidade.TabIndex = 4
        Me.picAjudaQuantidade.TabStop = False
        '
        'tblLayoutPrecoUnitario
        '
        Me.tblLayoutPrecoUnitario.ColumnCount = 2
        Me.tblLayoutPrecoUnitario.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 128.0!))
        Me.tblLayoutPrecoUnitario.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblLayoutPrecoUnitario.Controls.Add(Me.picAjudaPrecoUnitario, 0, 0)
        Me.tblLayoutPrecoUnitario.Controls.Add(Me.lblPrecoUnitario, 0, 0)
        Me.tblLayoutPrecoUnitario.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tblLayoutPrecoUnitario.Location = New System.Drawing.Point(451, 0)
        Me.tblLayoutPrecoUnitario.Margin = New System.Windows.Forms.Padding(0)
        Me.tblLayoutPrecoUnitario.Name = "tblLayoutPrecoUnitario"
        Me.tblLayoutPrecoUnitario.RowCount = 1
        Me.tblLayoutPrecoUnitario.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblLayoutPrecoUnitario.Size = New System.Drawing.Size(228, 23)
        Me.tblLayoutPrecoUnitario.TabIndex = 13
        '
        'picAjudaPrecoUnitario
        '
        Me.picAjudaPrecoUnitario.Dock = System.Windows.Forms.DockStyle.Left
        Me.picAjudaPrecoUnitario.Image = My.Resources.Resources.help_16
        Me.picAjudaPrecoUnitario.Location = New System.Drawing.Point(128, 0)
        Me.picAjudaPrecoUnitario.Margin = New System.Windows.Forms.Padding(0)
        Me.picAjudaPrecoUnitario.Name = "picAjudaPrecoUnitario"
        Me.picAjudaPrecoUnitario.Size = New System.Drawing.Size(16, 23)
        Me.picAjudaPrecoUnitario.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picAjudaPrecoUnitario.TabIndex = 5
        Me.picAjudaPrecoUnitario.TabStop = False
        Me.picAjudaPrecoUnitario.Visible = False
        '
        'lblPrecoUnitario
        '
        Me.lblPrecoUnitario.AutoSize = True
        Me.lblPrecoUnitario.BackColor = System.Drawing.Color.Transparent
        Me.lblPrecoUnitario.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrecoUnitario.Location = New System.Drawing.Point(0, 0)
        Me.lblPrecoUnitario.Margin = New System.Windows.Forms.Padding(0)
        Me.lblPrecoUnitario.Name = "lblPrecoUnitario"
        Me.lblPrecoUnitario.Size = New System.Drawing.Size(126, 19)
        Me.lblPrecoUnitario.TabIndex = 4
        Me.lblPrecoUnitario.Text = "Preço Unitário"
        '
        'lbTabelaPreco
        '
        Me.lbTabelaPreco.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lbTabelaPreco.Location = New System.Drawing.Point(3, 0)
        Me.lbTabelaPreco.Name = "lbTabelaPreco"
        Me.lbTabelaPreco.Size = New System.Drawing.Size(141, 23)
        Me.lbTabelaPreco.TabIndex = 15
        Me.lbTabelaPreco.Text = "Tabela de Preço"
        '
        'pnTabelaPrecoItem
        '
        Me.pnTabelaPrecoItem.Controls.Add(Me.cbTabelaPrecoItem)
        Me.pnTabelaPrecoItem.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnTabelaPrecoItem.Location = New System.Drawing.Point(3, 26)
        Me.pnTabelaPrecoItem.Name = "pnTabelaPrecoItem"
        Me.pnTabelaPrecoItem.Size = New System.Drawing.Size(142, 27)
        Me.pnTabelaPrecoItem.TabIndex = 16
        Me.pnTabelaPrecoItem.TabStop = True
        '
        'cbTabelaPrecoItem
        '
        Me.cbTabelaPrecoItem.AutoCompleteCustomSource.AddRange(New String() {"A", "B", "C", "PADRAO"})
        Me.cbTabelaPrecoItem.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbTabelaPrecoItem.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.cbTabelaPrecoItem.FormattingEnabled = True
        Me.cbTabelaPrecoItem.Items.AddRange(New Object() {"A", "B", "C", "PADRAO"})
        Me.cbTabelaPrecoItem.Location = New System.Drawing.Point(0, 0)
        Me.cbTabelaPrecoItem.Name = "cbTabelaPrecoItem"
        Me.cbTabelaPrecoItem.Size = New System.Drawing.Size(141, 27)
        Me.cbTabelaPrecoItem.TabIndex = 16
        Me.cbTabelaPrecoItem.TabStop = False
        '
        'lblTara
        '
        Me.lblTara.AutoSize = True
        Me.lblTara.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTara.Location = New System.Drawing.Point(242, 0)
        Me.lblTara.Name = "lblTara"
        Me.lblTara.Size = New System.Drawing.Size(47, 19)
        Me.lblTara.TabIndex = 17
        Me.lblTara.Text = "Tara"
        '
        'txtTara
        '
        Me.txtTara.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtTara.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTara.Location = New System.Drawing.Point(242, 26)
        Me.txtTara.Name = "txtTara"
        Me.txtTara.ReadOnly = True
        Me.txtTara.Size = New System.Drawing.Size(85, 27)
        Me.txtTara.TabIndex = 18
        Me.txtTara.TabStop = False
        '
        'pnDescricaoMercadoria
        '
        Me.pnDescricaoMercadoria.Controls.Add(Me.lbDescricao)
        Me.pnDescricaoMercadoria.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnDescricaoMercadoria.Location = New System.Drawing.Point(3, 62)
        Me.pnDescricaoMercadoria.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.pnDescricaoMercadoria.Name = "pnDescricaoMercadoria"
        Me.pnDescricaoMercadoria.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.pnDescricaoMercadoria.Size = New System.Drawing.Size(679, 45)
        Me.pnDescricaoMercadoria.TabIndex = 1
        '
        'lbDescricao
        '
        Me.lbDescricao.BackColor = System.Drawing.Color.Cornsilk
        Me.lbDescricao.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbDescricao.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbDescricao.Font = New System.Drawing.Font("Tahoma", 26.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbDescricao.Location = New System.Drawing.Point(3, 0)
        Me.lbDescricao.Name = "lbDescricao"
        Me.lbDescricao.Size = New System.Drawing.Size(676, 45)
        Me.lbDescricao.TabIndex = 11
        Me.lbDescricao.Visible = False
        '
        'TableLayoutPanelTotalItem
        '
        Me.TableLayoutPanelTotalItem.ColumnCount = 1
        Me.TableLayoutPanelTotalItem.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanelTotalItem.Controls.Add(Me.Label6, 0, 0)
        Me.TableLayoutPanelTotalItem.Controls.Add(Me.pntxtTotalItem, 0, 1)
        Me.TableLayoutPanelTotalItem.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanelTotalItem.Location = New System.Drawing.Point(691, 3)
        Me.TableLayoutPanelTotalItem.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.TableLayoutPanelTotalItem.Name = "TableLayoutPanelTotalItem"
        Me.TableLayoutPanelTotalItem.RowCount = 2
        Me.TableLayoutPanelTotalItem.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 24.03846!))
        Me.TableLayoutPanelTotalItem.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 75.96154!))
        Me.TableLayoutPanelTotalItem.Size = New System.Drawing.Size(327, 107)
        Me.TableLayoutPanelTotalItem.TabIndex = 1
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(3, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(96, 19)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "Total Item"
        '
        'pntxtTotalItem
        '
        Me.pntxtTotalItem.Controls.Add(Me.txtTotalItem)
        Me.pntxtTotalItem.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pntxtTotalItem.Location = New System.Drawing.Point(0, 28)
        Me.pntxtTotalItem.Margin = New System.Windows.Forms.Padding(0, 3, 3, 0)
        Me.pntxtTotalItem.Name = "pntxtTotalItem"
        Me.pntxtTotalItem.Size = New System.Drawing.Size(324, 79)
        Me.pntxtTotalItem.TabIndex = 11
        '
        'txtTotalItem
        '
        Me.txtTotalItem.BackColor = System.Drawing.Color.White
        Me.txtTotalItem.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtTotalItem.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtTotalItem.Font = New System.Drawing.Font("Tahoma", 27.75!, System.Drawing.FontStyle.Bold)
        Me.txtTotalItem.Location = New System.Drawing.Point(0, 0)
        Me.txtTotalItem.Name = "txtTotalItem"
        Me.txtTotalItem.Size = New System.Drawing.Size(324, 79)
        Me.txtTotalItem.TabIndex = 0
        Me.txtTotalItem.Text = "0,00"
        '
        'lbAvisoCombo
        '
        Me.lbAvisoCombo.BackColor = System.Drawing.Color.White
        Me.lbAvisoCombo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbAvisoCombo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbAvisoCombo.Font = New System.Drawing.Font("Tahoma", 27.75!, System.Drawing.FontStyle.Bold)
        Me.lbAvisoCombo.Location = New System.Drawing.Point(0, 0)
        Me.lbAvisoCombo.Name = "lbAvisoCombo"
        Me.lbAvisoCombo.Size = New System.Drawing.Size(324, 79)
        Me.lbAvisoCombo.TabIndex = 0
        Me.lbAvisoCombo.Text = "0,00"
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
        Me.barraTitulo.MinimumSize = New System.Drawing.Size(0, 38)
        Me.barraTitulo.Name = "barraTitulo"
        Me.barraTitulo.Padding = New System.Windows.Forms.Padding(1)
        Me.barraTitulo.Size = New System.Drawing.Size(1024, 40)
        Me.barraTitulo.TabIndex = 136
        Me.barraTitulo.Titulo = "Vendas | F6 - Atualizar Cadastros | ESC - Cancelar"
        Me.barraTitulo.TituloVideo = ""
        Me.barraTitulo.VisibleAjuda = Alrarel.BarraDeTitulo.ViewOptions.Default
        Me.barraTitulo.VisibleFechar = True
        Me.barraTitulo.VisibleIcone = True
        Me.barraTitulo.VisibleMaximizar = True
        Me.barraTitulo.VisibleVideo = Alrarel.BarraDeTitulo.ViewOptions.Default
        '
        'frmVendasCaixa
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Gold
        Me.ClientSize = New System.Drawing.Size(1024, 632)
        Me.Controls.Add(Me.TableLayoutPanelPrincipal)
        Me.Controls.Add(Me.barraTitulo)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MinimumSize = New System.Drawing.Size(852, 447)
        Me.Name = "frmVendasCaixa"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Mireria - Vendas | F6 - Atualizar Cadastros"
        Me.TableLayoutPanelPrincipal.ResumeLayout(False)
        Me.TableLayoutPanelMid.ResumeLayout(False)
        Me.TableLayoutPanelMidChild.ResumeLayout(False)
        Me.TableLayoutPanelPromocao.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.TableLayoutPanelValores.ResumeLayout(False)
        Me.pnTotal.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnVolumes.ResumeLayout(False)
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        Me.TableLayoutPanelItens.ResumeLayout(False)
        Me.pnAvisoReceituario.ResumeLayout(False)
        Me.pnAvisoReceituario.PerformLayout()
        CType(Me.pbAvisoReceituario, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnTotaisRodape.ResumeLayout(False)
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.pnLegendas.ResumeLayout(False)
        Me.pnLegendas.PerformLayout()
        CType(Me.pbAvisoCombo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanelBot.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.TableLayoutPanelTop.ResumeLayout(False)
        Me.TableLayoutPanelInformacaoItens.ResumeLayout(False)
        Me.TableLayoutPanelInformacaoItensEntradas.ResumeLayout(False)
        Me.TableLayoutPanelInformacaoItensEntradas.PerformLayout()
        Me.pntxtCodigo.ResumeLayout(False)
        Me.pntxtCodigo.PerformLayout()
        Me.pntxtQuantidade.ResumeLayout(False)
        Me.pntxtQuantidade.PerformLayout()
        Me.pntxtPreco.ResumeLayout(False)
        Me.pntxtPreco.PerformLayout()
        Me.tblLayoutLblQuantidade.ResumeLayout(False)
        Me.tblLayoutLblQuantidade.PerformLayout()
        CType(Me.picAjudaQuantidade, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tblLayoutPrecoUnitario.ResumeLayout(False)
        Me.tblLayoutPrecoUnitario.PerformLayout()
        CType(Me.picAjudaPrecoUnitario, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnTabelaPrecoItem.ResumeLayout(False)
        Me.pnDescricaoMercadoria.ResumeLayout(False)
        Me.TableLayoutPanelTotalItem.ResumeLayout(False)
        Me.TableLayoutPanelTotalItem.PerformLayout()
        Me.pntxtTotalItem.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
