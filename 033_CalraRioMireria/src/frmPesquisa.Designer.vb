Partial Class frmPesquisa
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim ComponentResourceManager1 As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPesquisa))
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle42 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle44 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle45 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle47 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle48 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle46 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle49 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle50 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle51 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle52 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle53 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle54 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle55 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle56 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle22 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle23 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle24 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle25 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle43 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle26 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle27 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle28 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.txtFDescricao = New System.Windows.Forms.TextBox()
        Me.dgvMercadorias = New System.Windows.Forms.DataGridView()
        Me.IDMercadoria = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Referência = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DescricaoMercadoria = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Fabricante = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PrecoVendaMercadoria = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VendaA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ClasseTerapeuticaDescricao = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VendaB = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VendaC = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Estoque = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.EAN = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Medida = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Situação = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.IAT = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.IPPT = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PromocaoPreco = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.txtFReferencia = New System.Windows.Forms.TextBox()
        Me.lblReferencia = New System.Windows.Forms.Label()
        Me.lbdescricao2 = New System.Windows.Forms.Label()
        Me.dgvGrade = New System.Windows.Forms.DataGridView()
        Me.ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Referencia = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DescricaoMercadoriaGrade = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Tamanho = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Cor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn36 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PrecoVendaMercadoriaGrade = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VendaAGrade = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VendaBGrade = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VendaCGrade = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.EstoqueGrade = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Barras = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MedidaGrade = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SituacaoGrade = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.IATGrade = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.IPPTGrade = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.pnlprecos = New System.Windows.Forms.Panel()
        Me.lbPromocaoTipo = New System.Windows.Forms.TextBox()
        Me.lbPorPreco = New System.Windows.Forms.TextBox()
        Me.labelPromocaoEconomize = New System.Windows.Forms.TextBox()
        Me.labelPromocaoPor = New System.Windows.Forms.TextBox()
        Me.lbPromocaoPor = New System.Windows.Forms.TextBox()
        Me.lbPromocaoEconomize = New System.Windows.Forms.TextBox()
        Me.txtPreco = New System.Windows.Forms.TextBox()
        Me.lbDescricao = New System.Windows.Forms.Label()
        Me.lbcodigo = New System.Windows.Forms.Label()
        Me.txtFCodigo = New System.Windows.Forms.TextBox()
        Me.lbcodigobarras = New System.Windows.Forms.Label()
        Me.txtFBarras = New System.Windows.Forms.TextBox()
        Me.pnlheader = New System.Windows.Forms.Panel()
        Me.barraTitulo = New Alrarel.BarraDeTitulo.BarraTitulo()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.txtCor = New System.Windows.Forms.TextBox()
        Me.lblCor = New System.Windows.Forms.Label()
        Me.txtTamanho = New System.Windows.Forms.TextBox()
        Me.lblTamanho = New System.Windows.Forms.Label()
        Me.lbAvisoCombo = New System.Windows.Forms.Label()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn12 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn13 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn14 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn15 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn16 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn17 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn18 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn19 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn20 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn21 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn22 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn23 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn24 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn25 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn26 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn27 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn28 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn29 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn30 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn31 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn32 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn33 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.dgvMercadorias, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvGrade, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlprecos.SuspendLayout()
        Me.pnlheader.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtFDescricao
        '
        Me.txtFDescricao.BackColor = System.Drawing.SystemColors.Window
        Me.txtFDescricao.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFDescricao.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFDescricao.Location = New System.Drawing.Point(190, 40)
        Me.txtFDescricao.Name = "txtFDescricao"
        Me.txtFDescricao.Size = New System.Drawing.Size(222, 29)
        Me.txtFDescricao.TabIndex = 1
        '
        'dgvMercadorias
        '
        Me.dgvMercadorias.AllowUserToAddRows = False
        Me.dgvMercadorias.AllowUserToDeleteRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.Black
        Me.dgvMercadorias.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvMercadorias.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvMercadorias.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgvMercadorias.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvMercadorias.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.IDMercadoria, Me.Referência, Me.DescricaoMercadoria, Me.Fabricante, Me.PrecoVendaMercadoria, Me.VendaA, Me.ClasseTerapeuticaDescricao, Me.VendaB, Me.VendaC, Me.Estoque, Me.EAN, Me.Medida, Me.Situação, Me.IAT, Me.IPPT, Me.PromocaoPreco})
        Me.dgvMercadorias.GridColor = System.Drawing.Color.White
        Me.dgvMercadorias.Location = New System.Drawing.Point(5, 267)
        Me.dgvMercadorias.MultiSelect = False
        Me.dgvMercadorias.Name = "dgvMercadorias"
        Me.dgvMercadorias.ReadOnly = True
        Me.dgvMercadorias.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvMercadorias.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgvMercadorias.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgvMercadorias.RowsDefaultCellStyle = DataGridViewCellStyle4
        Me.dgvMercadorias.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvMercadorias.Size = New System.Drawing.Size(999, 370)
        Me.dgvMercadorias.TabIndex = 1
        Me.dgvMercadorias.TabStop = False
        '
        'IDMercadoria
        '
        Me.IDMercadoria.DataPropertyName = cID
        Me.IDMercadoria.HeaderText = "Código"
        Me.IDMercadoria.Name = "IDMercadoria"
        Me.IDMercadoria.ReadOnly = True
        Me.IDMercadoria.Width = 60
        '
        'Referência
        '
        Me.Referência.DataPropertyName = cReferencia
        Me.Referência.HeaderText = "Referência"
        Me.Referência.Name = "Referência"
        Me.Referência.ReadOnly = True
        '
        'DescricaoMercadoria
        '
        Me.DescricaoMercadoria.DataPropertyName = cDescricao
        Me.DescricaoMercadoria.HeaderText = "Mercadoria"
        Me.DescricaoMercadoria.Name = "DescricaoMercadoria"
        Me.DescricaoMercadoria.ReadOnly = True
        Me.DescricaoMercadoria.Width = 200
        '
        'Fabricante
        '
        Me.Fabricante.DataPropertyName = cFabricante
        Me.Fabricante.HeaderText = cFabricante
        Me.Fabricante.Name = cFabricante
        Me.Fabricante.ReadOnly = True
        Me.Fabricante.Width = 90
        '
        'PrecoVendaMercadoria
        '
        Me.PrecoVendaMercadoria.DataPropertyName = cPrecoVenda
        DataGridViewCellStyle5.Format = "0.00##"
        DataGridViewCellStyle5.NullValue = "0.00"
        Me.PrecoVendaMercadoria.DefaultCellStyle = DataGridViewCellStyle5
        Me.PrecoVendaMercadoria.HeaderText = "Preço Venda"
        Me.PrecoVendaMercadoria.Name = "PrecoVendaMercadoria"
        Me.PrecoVendaMercadoria.ReadOnly = True
        '
        'VendaA
        '
        Me.VendaA.DataPropertyName = "PrecoA"
        DataGridViewCellStyle6.Format = "0.00##"
        DataGridViewCellStyle6.NullValue = "0.00"
        Me.VendaA.DefaultCellStyle = DataGridViewCellStyle6
        Me.VendaA.HeaderText = "Preço"
        Me.VendaA.Name = "VendaA"
        Me.VendaA.ReadOnly = True
        Me.VendaA.Visible = False
        '
        'ClasseTerapeuticaDescricao
        '
        Me.ClasseTerapeuticaDescricao.DataPropertyName = "ClasseTerapeuticaDescricao"
        Me.ClasseTerapeuticaDescricao.HeaderText = "Classe Terapêutica"
        Me.ClasseTerapeuticaDescricao.Name = "ClasseTerapeuticaDescricao"
        Me.ClasseTerapeuticaDescricao.ReadOnly = True
        Me.ClasseTerapeuticaDescricao.Visible = False
        Me.ClasseTerapeuticaDescricao.Width = 110
        '
        'VendaB
        '
        Me.VendaB.DataPropertyName = "PrecoB"
        DataGridViewCellStyle7.Format = "0.00##"
        DataGridViewCellStyle7.NullValue = "0.00"
        Me.VendaB.DefaultCellStyle = DataGridViewCellStyle7
        Me.VendaB.HeaderText = "Preço"
        Me.VendaB.Name = "VendaB"
        Me.VendaB.ReadOnly = True
        Me.VendaB.Visible = False
        '
        'VendaC
        '
        Me.VendaC.DataPropertyName = "PrecoC"
        DataGridViewCellStyle8.Format = "0.00##"
        DataGridViewCellStyle8.NullValue = "0.00"
        Me.VendaC.DefaultCellStyle = DataGridViewCellStyle8
        Me.VendaC.HeaderText = "Preço"
        Me.VendaC.Name = "VendaC"
        Me.VendaC.ReadOnly = True
        Me.VendaC.Visible = False
        '
        'Estoque
        '
        Me.Estoque.DataPropertyName = "Estoque"
        Me.Estoque.HeaderText = "Estoque"
        Me.Estoque.Name = "Estoque"
        Me.Estoque.ReadOnly = True
        '
        'EAN
        '
        Me.EAN.DataPropertyName = "CodigoBarra"
        Me.EAN.HeaderText = "EAN"
        Me.EAN.Name = "EAN"
        Me.EAN.ReadOnly = True
        Me.EAN.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.EAN.Width = 130
        '
        'Medida
        '
        Me.Medida.DataPropertyName = cUnidade
        Me.Medida.HeaderText = "Und. Medida"
        Me.Medida.Name = "Medida"
        Me.Medida.ReadOnly = True
        '
        'Situação
        '
        Me.Situação.DataPropertyName = cAliquotaCodigo
        Me.Situação.HeaderText = "Sit. Tributária"
        Me.Situação.Name = "Situação"
        Me.Situação.ReadOnly = True
        '
        'IAT
        '
        Me.IAT.DataPropertyName = cIAT
        Me.IAT.HeaderText = cIAT
        Me.IAT.Name = cIAT
        Me.IAT.ReadOnly = True
        Me.IAT.Visible = False
        '
        'IPPT
        '
        Me.IPPT.DataPropertyName = cIPPT
        Me.IPPT.HeaderText = cIPPT
        Me.IPPT.Name = cIPPT
        Me.IPPT.ReadOnly = True
        Me.IPPT.Visible = False
        '
        'PromocaoPreco
        '
        Me.PromocaoPreco.DataPropertyName = cPromocaoPreco
        DataGridViewCellStyle9.Format = "0.00##"
        DataGridViewCellStyle9.NullValue = "0.00"
        Me.PromocaoPreco.DefaultCellStyle = DataGridViewCellStyle9
        Me.PromocaoPreco.HeaderText = "Promoção"
        Me.PromocaoPreco.Name = cPromocaoPreco
        Me.PromocaoPreco.ReadOnly = True
        '
        'txtFReferencia
        '
        Me.txtFReferencia.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFReferencia.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFReferencia.Location = New System.Drawing.Point(190, 5)
        Me.txtFReferencia.Name = "txtFReferencia"
        Me.txtFReferencia.Size = New System.Drawing.Size(222, 29)
        Me.txtFReferencia.TabIndex = 0
        '
        'lblReferencia
        '
        Me.lblReferencia.AutoSize = True
        Me.lblReferencia.BackColor = System.Drawing.Color.Transparent
        Me.lblReferencia.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReferencia.Location = New System.Drawing.Point(11, 7)
        Me.lblReferencia.Name = "lblReferencia"
        Me.lblReferencia.Size = New System.Drawing.Size(111, 23)
        Me.lblReferencia.TabIndex = 43
        Me.lblReferencia.Text = "Referência"
        '
        'lbdescricao2
        '
        Me.lbdescricao2.AutoSize = True
        Me.lbdescricao2.BackColor = System.Drawing.Color.Transparent
        Me.lbdescricao2.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbdescricao2.Location = New System.Drawing.Point(11, 42)
        Me.lbdescricao2.Name = "lbdescricao2"
        Me.lbdescricao2.Size = New System.Drawing.Size(102, 23)
        Me.lbdescricao2.TabIndex = 44
        Me.lbdescricao2.Text = "Descrição"
        '
        'dgvGrade
        '
        Me.dgvGrade.AllowUserToAddRows = False
        Me.dgvGrade.AllowUserToDeleteRows = False
        DataGridViewCellStyle10.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgvGrade.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle10
        Me.dgvGrade.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle11.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle11.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle11.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle11.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle11.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvGrade.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle11
        Me.dgvGrade.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvGrade.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ID, Me.Referencia, Me.DescricaoMercadoriaGrade, Me.Tamanho, Me.Cor, Me.DataGridViewTextBoxColumn36, Me.PrecoVendaMercadoriaGrade, Me.VendaAGrade, Me.VendaBGrade, Me.VendaCGrade, Me.EstoqueGrade, Me.Barras, Me.MedidaGrade, Me.SituacaoGrade, Me.IATGrade, Me.IPPTGrade, Me.DataGridViewTextBoxColumn1})
        Me.dgvGrade.GridColor = System.Drawing.Color.White
        Me.dgvGrade.Location = New System.Drawing.Point(5, 267)
        Me.dgvGrade.MultiSelect = False
        Me.dgvGrade.Name = "dgvGrade"
        Me.dgvGrade.ReadOnly = True
        Me.dgvGrade.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle12.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle12.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle12.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle12.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle12.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle12.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvGrade.RowHeadersDefaultCellStyle = DataGridViewCellStyle12
        Me.dgvGrade.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle13.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgvGrade.RowsDefaultCellStyle = DataGridViewCellStyle13
        Me.dgvGrade.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvGrade.Size = New System.Drawing.Size(997, 370)
        Me.dgvGrade.TabIndex = 45
        Me.dgvGrade.TabStop = False
        Me.dgvGrade.Visible = False
        '
        'ID
        '
        Me.ID.DataPropertyName = cID
        Me.ID.HeaderText = "Código"
        Me.ID.Name = cID
        Me.ID.ReadOnly = True
        Me.ID.Width = 60
        '
        'Referencia
        '
        Me.Referencia.DataPropertyName = cReferencia
        Me.Referencia.HeaderText = "Referência"
        Me.Referencia.Name = cReferencia
        Me.Referencia.ReadOnly = True
        Me.Referencia.Width = 90
        '
        'DescricaoMercadoriaGrade
        '
        Me.DescricaoMercadoriaGrade.DataPropertyName = cDescricao
        Me.DescricaoMercadoriaGrade.HeaderText = "Mercadoria"
        Me.DescricaoMercadoriaGrade.Name = "DescricaoMercadoriaGrade"
        Me.DescricaoMercadoriaGrade.ReadOnly = True
        Me.DescricaoMercadoriaGrade.Width = 270
        '
        'Tamanho
        '
        Me.Tamanho.DataPropertyName = "Tam"
        Me.Tamanho.HeaderText = cTam
        Me.Tamanho.Name = cTam
        Me.Tamanho.ReadOnly = True
        Me.Tamanho.Width = 85
        '
        'Cor
        '
        Me.Cor.DataPropertyName = "Cores"
        Me.Cor.HeaderText = cCores
        Me.Cor.Name = cCores
        Me.Cor.ReadOnly = True
        '
        'DataGridViewTextBoxColumn36
        '
        Me.DataGridViewTextBoxColumn36.DataPropertyName = cFabricante
        Me.DataGridViewTextBoxColumn36.HeaderText = cFabricante
        Me.DataGridViewTextBoxColumn36.Name = "DataGridViewTextBoxColumn36"
        Me.DataGridViewTextBoxColumn36.ReadOnly = True
        Me.DataGridViewTextBoxColumn36.Width = 90
        '
        'PrecoVendaMercadoriaGrade
        '
        Me.PrecoVendaMercadoriaGrade.DataPropertyName = cPrecoVenda
        DataGridViewCellStyle14.Format = "0.00##"
        DataGridViewCellStyle14.NullValue = "0.00"
        Me.PrecoVendaMercadoriaGrade.DefaultCellStyle = DataGridViewCellStyle14
        Me.PrecoVendaMercadoriaGrade.HeaderText = "Preço"
        Me.PrecoVendaMercadoriaGrade.Name = "PrecoVendaMercadoriaGrade"
        Me.PrecoVendaMercadoriaGrade.ReadOnly = True
        Me.PrecoVendaMercadoriaGrade.Width = 70
        '
        'VendaAGrade
        '
        Me.VendaAGrade.DataPropertyName = "PrecoA"
        DataGridViewCellStyle15.Format = "0.00##"
        DataGridViewCellStyle15.NullValue = "0.00"
        Me.VendaAGrade.DefaultCellStyle = DataGridViewCellStyle15
        Me.VendaAGrade.HeaderText = "Preço"
        Me.VendaAGrade.Name = "VendaAGrade"
        Me.VendaAGrade.ReadOnly = True
        Me.VendaAGrade.Visible = False
        Me.VendaAGrade.Width = 70
        '
        'VendaBGrade
        '
        Me.VendaBGrade.DataPropertyName = "PrecoB"
        DataGridViewCellStyle16.Format = "0.00##"
        DataGridViewCellStyle16.NullValue = "0.00"
        Me.VendaBGrade.DefaultCellStyle = DataGridViewCellStyle16
        Me.VendaBGrade.HeaderText = "Preço"
        Me.VendaBGrade.Name = "VendaBGrade"
        Me.VendaBGrade.ReadOnly = True
        Me.VendaBGrade.Visible = False
        Me.VendaBGrade.Width = 70
        '
        'VendaCGrade
        '
        Me.VendaCGrade.DataPropertyName = "PrecoC"
        DataGridViewCellStyle17.Format = "0.00##"
        DataGridViewCellStyle17.NullValue = "0.00"
        Me.VendaCGrade.DefaultCellStyle = DataGridViewCellStyle17
        Me.VendaCGrade.HeaderText = "Preço"
        Me.VendaCGrade.Name = "VendaCGrade"
        Me.VendaCGrade.ReadOnly = True
        Me.VendaCGrade.Visible = False
        Me.VendaCGrade.Width = 70
        '
        'EstoqueGrade
        '
        Me.EstoqueGrade.DataPropertyName = "Estoque"
        Me.EstoqueGrade.HeaderText = "Estoque"
        Me.EstoqueGrade.Name = "EstoqueGrade"
        Me.EstoqueGrade.ReadOnly = True
        '
        'Barras
        '
        Me.Barras.DataPropertyName = "CodigoBarra"
        Me.Barras.HeaderText = "Barras"
        Me.Barras.Name = "Barras"
        Me.Barras.ReadOnly = True
        '
        'MedidaGrade
        '
        Me.MedidaGrade.DataPropertyName = cUnidade
        Me.MedidaGrade.HeaderText = "Und. Medida"
        Me.MedidaGrade.Name = "MedidaGrade"
        Me.MedidaGrade.ReadOnly = True
        '
        'SituacaoGrade
        '
        Me.SituacaoGrade.DataPropertyName = cAliquotaCodigo
        Me.SituacaoGrade.HeaderText = "Sit. Tributária"
        Me.SituacaoGrade.Name = "SituacaoGrade"
        Me.SituacaoGrade.ReadOnly = True
        '
        'IATGrade
        '
        Me.IATGrade.DataPropertyName = cIAT
        Me.IATGrade.HeaderText = cIAT
        Me.IATGrade.Name = "IATGrade"
        Me.IATGrade.ReadOnly = True
        Me.IATGrade.Visible = False
        Me.IATGrade.Width = 50
        '
        'IPPTGrade
        '
        Me.IPPTGrade.DataPropertyName = cIPPT
        Me.IPPTGrade.HeaderText = cIPPT
        Me.IPPTGrade.Name = "IPPTGrade"
        Me.IPPTGrade.ReadOnly = True
        Me.IPPTGrade.Visible = False
        Me.IPPTGrade.Width = 50
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.DataPropertyName = cPromocaoPreco
        DataGridViewCellStyle18.Format = "N2"
        Me.DataGridViewTextBoxColumn1.DefaultCellStyle = DataGridViewCellStyle18
        Me.DataGridViewTextBoxColumn1.HeaderText = "Promoção"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Width = 80
        '
        'pnlprecos
        '
        Me.pnlprecos.BackColor = System.Drawing.Color.Black
        Me.pnlprecos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlprecos.Controls.Add(Me.lbPromocaoTipo)
        Me.pnlprecos.Controls.Add(Me.lbPorPreco)
        Me.pnlprecos.Controls.Add(Me.labelPromocaoEconomize)
        Me.pnlprecos.Controls.Add(Me.labelPromocaoPor)
        Me.pnlprecos.Controls.Add(Me.lbPromocaoPor)
        Me.pnlprecos.Controls.Add(Me.lbPromocaoEconomize)
        Me.pnlprecos.Controls.Add(Me.txtPreco)
        Me.pnlprecos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pnlprecos.Location = New System.Drawing.Point(418, 5)
        Me.pnlprecos.Name = "pnlprecos"
        Me.pnlprecos.Size = New System.Drawing.Size(584, 134)
        Me.pnlprecos.TabIndex = 46
        '
        'lbPromocaoTipo
        '
        Me.lbPromocaoTipo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lbPromocaoTipo.BackColor = System.Drawing.Color.Black
        Me.lbPromocaoTipo.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lbPromocaoTipo.Font = New System.Drawing.Font("Tahoma", 15.0!)
        Me.lbPromocaoTipo.ForeColor = System.Drawing.Color.Gold
        Me.lbPromocaoTipo.Location = New System.Drawing.Point(3, 3)
        Me.lbPromocaoTipo.Multiline = True
        Me.lbPromocaoTipo.Name = "lbPromocaoTipo"
        Me.lbPromocaoTipo.ReadOnly = True
        Me.lbPromocaoTipo.Size = New System.Drawing.Size(274, 126)
        Me.lbPromocaoTipo.TabIndex = 47
        Me.lbPromocaoTipo.TabStop = False
        Me.lbPromocaoTipo.Text = "Leve 1 pague 2: "
        Me.lbPromocaoTipo.Visible = False
        '
        'lbPorPreco
        '
        Me.lbPorPreco.BackColor = System.Drawing.Color.Black
        Me.lbPorPreco.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lbPorPreco.Font = New System.Drawing.Font("Tahoma", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbPorPreco.ForeColor = System.Drawing.Color.Gold
        Me.lbPorPreco.Location = New System.Drawing.Point(269, 41)
        Me.lbPorPreco.Multiline = True
        Me.lbPorPreco.Name = "lbPorPreco"
        Me.lbPorPreco.ReadOnly = True
        Me.lbPorPreco.Size = New System.Drawing.Size(70, 32)
        Me.lbPorPreco.TabIndex = 49
        Me.lbPorPreco.TabStop = False
        Me.lbPorPreco.Text = "Por:"
        Me.lbPorPreco.Visible = False
        '
        'labelPromocaoEconomize
        '
        Me.labelPromocaoEconomize.BackColor = System.Drawing.Color.Black
        Me.labelPromocaoEconomize.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.labelPromocaoEconomize.Font = New System.Drawing.Font("Tahoma", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelPromocaoEconomize.ForeColor = System.Drawing.Color.Gold
        Me.labelPromocaoEconomize.Location = New System.Drawing.Point(-7, 67)
        Me.labelPromocaoEconomize.Name = "labelPromocaoEconomize"
        Me.labelPromocaoEconomize.ReadOnly = True
        Me.labelPromocaoEconomize.Size = New System.Drawing.Size(158, 36)
        Me.labelPromocaoEconomize.TabIndex = 48
        Me.labelPromocaoEconomize.TabStop = False
        Me.labelPromocaoEconomize.Text = "Economize"
        Me.labelPromocaoEconomize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.labelPromocaoEconomize.Visible = False
        '
        'labelPromocaoPor
        '
        Me.labelPromocaoPor.BackColor = System.Drawing.Color.Black
        Me.labelPromocaoPor.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.labelPromocaoPor.Font = New System.Drawing.Font("Tahoma", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelPromocaoPor.ForeColor = System.Drawing.Color.Gold
        Me.labelPromocaoPor.Location = New System.Drawing.Point(269, -1)
        Me.labelPromocaoPor.Multiline = True
        Me.labelPromocaoPor.Name = "labelPromocaoPor"
        Me.labelPromocaoPor.ReadOnly = True
        Me.labelPromocaoPor.Size = New System.Drawing.Size(70, 32)
        Me.labelPromocaoPor.TabIndex = 46
        Me.labelPromocaoPor.TabStop = False
        Me.labelPromocaoPor.Text = "De:"
        Me.labelPromocaoPor.Visible = False
        '
        'lbPromocaoPor
        '
        Me.lbPromocaoPor.BackColor = System.Drawing.Color.Black
        Me.lbPromocaoPor.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lbPromocaoPor.Font = New System.Drawing.Font("Tahoma", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbPromocaoPor.ForeColor = System.Drawing.Color.Gold
        Me.lbPromocaoPor.Location = New System.Drawing.Point(464, 0)
        Me.lbPromocaoPor.Name = "lbPromocaoPor"
        Me.lbPromocaoPor.ReadOnly = True
        Me.lbPromocaoPor.Size = New System.Drawing.Size(112, 39)
        Me.lbPromocaoPor.TabIndex = 43
        Me.lbPromocaoPor.TabStop = False
        Me.lbPromocaoPor.Text = "0,00 "
        Me.lbPromocaoPor.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lbPromocaoPor.Visible = False
        '
        'lbPromocaoEconomize
        '
        Me.lbPromocaoEconomize.BackColor = System.Drawing.Color.Black
        Me.lbPromocaoEconomize.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lbPromocaoEconomize.Font = New System.Drawing.Font("Tahoma", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbPromocaoEconomize.ForeColor = System.Drawing.Color.Gold
        Me.lbPromocaoEconomize.Location = New System.Drawing.Point(154, 68)
        Me.lbPromocaoEconomize.Name = "lbPromocaoEconomize"
        Me.lbPromocaoEconomize.ReadOnly = True
        Me.lbPromocaoEconomize.Size = New System.Drawing.Size(112, 39)
        Me.lbPromocaoEconomize.TabIndex = 44
        Me.lbPromocaoEconomize.TabStop = False
        Me.lbPromocaoEconomize.Text = "0,00 "
        Me.lbPromocaoEconomize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lbPromocaoEconomize.Visible = False
        '
        'txtPreco
        '
        Me.txtPreco.BackColor = System.Drawing.Color.Black
        Me.txtPreco.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtPreco.Font = New System.Drawing.Font("Tahoma", 45.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPreco.ForeColor = System.Drawing.Color.Gold
        Me.txtPreco.Location = New System.Drawing.Point(17, 30)
        Me.txtPreco.Name = "txtPreco"
        Me.txtPreco.ReadOnly = True
        Me.txtPreco.Size = New System.Drawing.Size(560, 73)
        Me.txtPreco.TabIndex = 0
        Me.txtPreco.TabStop = False
        Me.txtPreco.Text = "0,00"
        Me.txtPreco.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lbDescricao
        '
        Me.lbDescricao.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lbDescricao.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbDescricao.Font = New System.Drawing.Font("Tahoma", 27.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbDescricao.Location = New System.Drawing.Point(5, 166)
        Me.lbDescricao.MaximumSize = New System.Drawing.Size(999, 100)
        Me.lbDescricao.MinimumSize = New System.Drawing.Size(999, 100)
        Me.lbDescricao.Name = "lbDescricao"
        Me.lbDescricao.Size = New System.Drawing.Size(999, 100)
        Me.lbDescricao.TabIndex = 47
        Me.lbDescricao.Text = "Selecione uma Mercadoria"
        '
        'lbcodigo
        '
        Me.lbcodigo.AutoSize = True
        Me.lbcodigo.BackColor = System.Drawing.Color.Transparent
        Me.lbcodigo.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbcodigo.Location = New System.Drawing.Point(11, 77)
        Me.lbcodigo.Name = "lbcodigo"
        Me.lbcodigo.Size = New System.Drawing.Size(77, 23)
        Me.lbcodigo.TabIndex = 49
        Me.lbcodigo.Text = "Código"
        '
        'txtFCodigo
        '
        Me.txtFCodigo.BackColor = System.Drawing.SystemColors.Window
        Me.txtFCodigo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFCodigo.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFCodigo.Location = New System.Drawing.Point(190, 75)
        Me.txtFCodigo.Name = "txtFCodigo"
        Me.txtFCodigo.Size = New System.Drawing.Size(222, 29)
        Me.txtFCodigo.TabIndex = 2
        '
        'lbcodigobarras
        '
        Me.lbcodigobarras.AutoSize = True
        Me.lbcodigobarras.BackColor = System.Drawing.Color.Transparent
        Me.lbcodigobarras.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbcodigobarras.Location = New System.Drawing.Point(11, 112)
        Me.lbcodigobarras.Name = "lbcodigobarras"
        Me.lbcodigobarras.Size = New System.Drawing.Size(173, 23)
        Me.lbcodigobarras.TabIndex = 56
        Me.lbcodigobarras.Text = "Código de Barras"
        '
        'txtFBarras
        '
        Me.txtFBarras.BackColor = System.Drawing.SystemColors.Window
        Me.txtFBarras.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFBarras.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFBarras.Location = New System.Drawing.Point(190, 110)
        Me.txtFBarras.Name = "txtFBarras"
        Me.txtFBarras.Size = New System.Drawing.Size(222, 29)
        Me.txtFBarras.TabIndex = 3
        '
        'pnlheader
        '
        Me.pnlheader.BackColor = System.Drawing.Color.Black
        Me.pnlheader.Controls.Add(Me.barraTitulo)
        Me.pnlheader.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlheader.Location = New System.Drawing.Point(0, 0)
        Me.pnlheader.Name = "pnlheader"
        Me.pnlheader.Size = New System.Drawing.Size(1011, 45)
        Me.pnlheader.TabIndex = 58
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
        Me.barraTitulo.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.barraTitulo.MinimumSize = New System.Drawing.Size(0, 42)
        Me.barraTitulo.Name = "barraTitulo"
        Me.barraTitulo.Padding = New System.Windows.Forms.Padding(1)
        Me.barraTitulo.Size = New System.Drawing.Size(1011, 45)
        Me.barraTitulo.TabIndex = 142
        Me.barraTitulo.Titulo = "Pesquisa de mercadorias     F1-Para vender | F6-Nova pesquisa     |     Seta para " & _
    "baixo/cima selecionar | Seta esquerda voltar"
        Me.barraTitulo.TituloVideo = ""
        Me.barraTitulo.VisibleAjuda = Alrarel.BarraDeTitulo.ViewOptions.ocultar
        Me.barraTitulo.VisibleFechar = True
        Me.barraTitulo.VisibleIcone = True
        Me.barraTitulo.VisibleMaximizar = False
        Me.barraTitulo.VisibleVideo = Alrarel.BarraDeTitulo.ViewOptions.ocultar
        '
        'Panel5
        '
        Me.Panel5.BackgroundImage = CType(ComponentResourceManager1.GetObject("Panel5.BackgroundImage"), System.Drawing.Image)
        Me.Panel5.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.txtCor)
        Me.Panel5.Controls.Add(Me.lblCor)
        Me.Panel5.Controls.Add(Me.txtTamanho)
        Me.Panel5.Controls.Add(Me.lblTamanho)
        Me.Panel5.Controls.Add(Me.lbAvisoCombo)
        Me.Panel5.Controls.Add(Me.lbDescricao)
        Me.Panel5.Controls.Add(Me.txtFBarras)
        Me.Panel5.Controls.Add(Me.txtFCodigo)
        Me.Panel5.Controls.Add(Me.txtFReferencia)
        Me.Panel5.Controls.Add(Me.txtFDescricao)
        Me.Panel5.Controls.Add(Me.pnlprecos)
        Me.Panel5.Controls.Add(Me.lbcodigo)
        Me.Panel5.Controls.Add(Me.lbcodigobarras)
        Me.Panel5.Controls.Add(Me.dgvMercadorias)
        Me.Panel5.Controls.Add(Me.dgvGrade)
        Me.Panel5.Controls.Add(Me.lbdescricao2)
        Me.Panel5.Controls.Add(Me.lblReferencia)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel5.Location = New System.Drawing.Point(0, 45)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(1011, 644)
        Me.Panel5.TabIndex = 59
        '
        'txtCor
        '
        Me.txtCor.BackColor = System.Drawing.SystemColors.Window
        Me.txtCor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCor.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCor.Location = New System.Drawing.Point(191, 164)
        Me.txtCor.Name = "txtCor"
        Me.txtCor.Size = New System.Drawing.Size(222, 26)
        Me.txtCor.TabIndex = 5
        Me.txtCor.Visible = False
        '
        'lblCor
        '
        Me.lblCor.AutoSize = True
        Me.lblCor.BackColor = System.Drawing.Color.Transparent
        Me.lblCor.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCor.Location = New System.Drawing.Point(12, 166)
        Me.lblCor.Name = "lblCor"
        Me.lblCor.Size = New System.Drawing.Size(37, 19)
        Me.lblCor.TabIndex = 61
        Me.lblCor.Text = cCores
        Me.lblCor.Visible = False
        '
        'txtTamanho
        '
        Me.txtTamanho.BackColor = System.Drawing.SystemColors.Window
        Me.txtTamanho.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtTamanho.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTamanho.Location = New System.Drawing.Point(190, 132)
        Me.txtTamanho.Name = "txtTamanho"
        Me.txtTamanho.Size = New System.Drawing.Size(222, 26)
        Me.txtTamanho.TabIndex = 4
        Me.txtTamanho.Visible = False
        '
        'lblTamanho
        '
        Me.lblTamanho.AutoSize = True
        Me.lblTamanho.BackColor = System.Drawing.Color.Transparent
        Me.lblTamanho.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTamanho.Location = New System.Drawing.Point(11, 134)
        Me.lblTamanho.Name = "lblTamanho"
        Me.lblTamanho.Size = New System.Drawing.Size(85, 19)
        Me.lblTamanho.TabIndex = 59
        Me.lblTamanho.Text = cTam
        Me.lblTamanho.Visible = False
        '
        'lbAvisoCombo
        '
        Me.lbAvisoCombo.AutoSize = True
        Me.lbAvisoCombo.BackColor = System.Drawing.Color.Transparent
        Me.lbAvisoCombo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbAvisoCombo.ForeColor = System.Drawing.Color.Red
        Me.lbAvisoCombo.Location = New System.Drawing.Point(188, 144)
        Me.lbAvisoCombo.Name = "lbAvisoCombo"
        Me.lbAvisoCombo.Size = New System.Drawing.Size(549, 13)
        Me.lbAvisoCombo.TabIndex = 57
        Me.lbAvisoCombo.Text = "Este produto é um combo. Seu preço final pode variar conforme os itens do combo se" & _
    "lecionados."
        Me.lbAvisoCombo.Visible = False
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.DataPropertyName = "Cód Fabricante"
        Me.DataGridViewTextBoxColumn2.HeaderText = "Referência"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        Me.DataGridViewTextBoxColumn2.Width = 80
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.DataPropertyName = "Tam"
        DataGridViewCellStyle19.Format = "N2"
        Me.DataGridViewTextBoxColumn3.DefaultCellStyle = DataGridViewCellStyle19
        Me.DataGridViewTextBoxColumn3.HeaderText = cTam
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        Me.DataGridViewTextBoxColumn3.Width = 75
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.DataPropertyName = "Cores"
        Me.DataGridViewTextBoxColumn4.HeaderText = "Cores"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        Me.DataGridViewTextBoxColumn4.Width = 75
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.DataPropertyName = "Mercadoria"
        DataGridViewCellStyle20.Format = "0.00##"
        DataGridViewCellStyle20.NullValue = "0.00"
        Me.DataGridViewTextBoxColumn5.DefaultCellStyle = DataGridViewCellStyle20
        Me.DataGridViewTextBoxColumn5.HeaderText = "Mercadoria"
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.ReadOnly = True
        Me.DataGridViewTextBoxColumn5.Width = 270
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.DataPropertyName = cFabricante
        DataGridViewCellStyle21.Format = "0.00##"
        DataGridViewCellStyle21.NullValue = "0.00"
        Me.DataGridViewTextBoxColumn6.DefaultCellStyle = DataGridViewCellStyle21
        Me.DataGridViewTextBoxColumn6.HeaderText = cFabricante
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.ReadOnly = True
        Me.DataGridViewTextBoxColumn6.Visible = False
        Me.DataGridViewTextBoxColumn6.Width = 90
        '
        'DataGridViewTextBoxColumn7
        '
        Me.DataGridViewTextBoxColumn7.DataPropertyName = "Preço de Venda"
        DataGridViewCellStyle42.Format = "N2"
        DataGridViewCellStyle42.NullValue = Nothing
        Me.DataGridViewTextBoxColumn7.DefaultCellStyle = DataGridViewCellStyle42
        Me.DataGridViewTextBoxColumn7.HeaderText = "Preço"
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.ReadOnly = True
        Me.DataGridViewTextBoxColumn7.Visible = False
        Me.DataGridViewTextBoxColumn7.Width = 70
        '
        'DataGridViewTextBoxColumn8
        '
        Me.DataGridViewTextBoxColumn8.DataPropertyName = cPrecoGrade
        DataGridViewCellStyle44.Format = "N2"
        Me.DataGridViewTextBoxColumn8.DefaultCellStyle = DataGridViewCellStyle44
        Me.DataGridViewTextBoxColumn8.HeaderText = "Preço"
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        Me.DataGridViewTextBoxColumn8.ReadOnly = True
        Me.DataGridViewTextBoxColumn8.Visible = False
        Me.DataGridViewTextBoxColumn8.Width = 70
        '
        'DataGridViewTextBoxColumn9
        '
        Me.DataGridViewTextBoxColumn9.DataPropertyName = "Estoque"
        DataGridViewCellStyle45.Format = "N2"
        Me.DataGridViewTextBoxColumn9.DefaultCellStyle = DataGridViewCellStyle45
        Me.DataGridViewTextBoxColumn9.HeaderText = "Estoque"
        Me.DataGridViewTextBoxColumn9.Name = "DataGridViewTextBoxColumn9"
        Me.DataGridViewTextBoxColumn9.ReadOnly = True
        Me.DataGridViewTextBoxColumn9.Visible = False
        Me.DataGridViewTextBoxColumn9.Width = 120
        '
        'DataGridViewTextBoxColumn10
        '
        Me.DataGridViewTextBoxColumn10.DataPropertyName = "CodBarras"
        DataGridViewCellStyle47.Format = "N2"
        Me.DataGridViewTextBoxColumn10.DefaultCellStyle = DataGridViewCellStyle47
        Me.DataGridViewTextBoxColumn10.HeaderText = "Barras"
        Me.DataGridViewTextBoxColumn10.Name = "DataGridViewTextBoxColumn10"
        Me.DataGridViewTextBoxColumn10.ReadOnly = True
        Me.DataGridViewTextBoxColumn10.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn10.Visible = False
        Me.DataGridViewTextBoxColumn10.Width = 120
        '
        'DataGridViewTextBoxColumn11
        '
        Me.DataGridViewTextBoxColumn11.DataPropertyName = "Medida"
        DataGridViewCellStyle48.Format = "N2"
        Me.DataGridViewTextBoxColumn11.DefaultCellStyle = DataGridViewCellStyle48
        Me.DataGridViewTextBoxColumn11.HeaderText = "Und. Medida"
        Me.DataGridViewTextBoxColumn11.Name = "DataGridViewTextBoxColumn11"
        Me.DataGridViewTextBoxColumn11.ReadOnly = True
        Me.DataGridViewTextBoxColumn11.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn11.Visible = False
        Me.DataGridViewTextBoxColumn11.Width = 60
        '
        'DataGridViewTextBoxColumn12
        '
        Me.DataGridViewTextBoxColumn12.DataPropertyName = "Situação"
        Me.DataGridViewTextBoxColumn12.HeaderText = "Sit. Tributária"
        Me.DataGridViewTextBoxColumn12.Name = "DataGridViewTextBoxColumn12"
        Me.DataGridViewTextBoxColumn12.ReadOnly = True
        Me.DataGridViewTextBoxColumn12.Width = 50
        '
        'DataGridViewTextBoxColumn13
        '
        Me.DataGridViewTextBoxColumn13.DataPropertyName = cIAT
        Me.DataGridViewTextBoxColumn13.HeaderText = cIAT
        Me.DataGridViewTextBoxColumn13.Name = "DataGridViewTextBoxColumn13"
        Me.DataGridViewTextBoxColumn13.ReadOnly = True
        Me.DataGridViewTextBoxColumn13.Visible = False
        Me.DataGridViewTextBoxColumn13.Width = 50
        '
        'DataGridViewTextBoxColumn14
        '
        Me.DataGridViewTextBoxColumn14.DataPropertyName = cIPPT
        Me.DataGridViewTextBoxColumn14.HeaderText = cIPPT
        Me.DataGridViewTextBoxColumn14.Name = "DataGridViewTextBoxColumn14"
        Me.DataGridViewTextBoxColumn14.ReadOnly = True
        Me.DataGridViewTextBoxColumn14.Visible = False
        Me.DataGridViewTextBoxColumn14.Width = 50
        '
        'DataGridViewTextBoxColumn15
        '
        Me.DataGridViewTextBoxColumn15.DataPropertyName = cPromocaoPreco
        DataGridViewCellStyle46.Format = "N2"
        Me.DataGridViewTextBoxColumn15.DefaultCellStyle = DataGridViewCellStyle46
        Me.DataGridViewTextBoxColumn15.HeaderText = "Promoção"
        Me.DataGridViewTextBoxColumn15.Name = "DataGridViewTextBoxColumn15"
        Me.DataGridViewTextBoxColumn15.ReadOnly = True
        Me.DataGridViewTextBoxColumn15.Visible = False
        Me.DataGridViewTextBoxColumn15.Width = 50
        '
        'DataGridViewTextBoxColumn16
        '
        Me.DataGridViewTextBoxColumn16.DataPropertyName = "Código da Mercadoria"
        DataGridViewCellStyle49.Format = "0.00##"
        DataGridViewCellStyle49.NullValue = "0.00"
        Me.DataGridViewTextBoxColumn16.DefaultCellStyle = DataGridViewCellStyle49
        Me.DataGridViewTextBoxColumn16.HeaderText = "Código"
        Me.DataGridViewTextBoxColumn16.Name = "DataGridViewTextBoxColumn16"
        Me.DataGridViewTextBoxColumn16.ReadOnly = True
        Me.DataGridViewTextBoxColumn16.Width = 60
        '
        'DataGridViewTextBoxColumn17
        '
        Me.DataGridViewTextBoxColumn17.DataPropertyName = "Cód Fabricante"
        DataGridViewCellStyle50.Format = "N2"
        Me.DataGridViewTextBoxColumn17.DefaultCellStyle = DataGridViewCellStyle50
        Me.DataGridViewTextBoxColumn17.HeaderText = "Referência"
        Me.DataGridViewTextBoxColumn17.Name = "DataGridViewTextBoxColumn17"
        Me.DataGridViewTextBoxColumn17.ReadOnly = True
        Me.DataGridViewTextBoxColumn17.Visible = False
        Me.DataGridViewTextBoxColumn17.Width = 110
        '
        'DataGridViewTextBoxColumn18
        '
        Me.DataGridViewTextBoxColumn18.DataPropertyName = "Mercadoria"
        DataGridViewCellStyle51.Format = "N2"
        Me.DataGridViewTextBoxColumn18.DefaultCellStyle = DataGridViewCellStyle51
        Me.DataGridViewTextBoxColumn18.HeaderText = "Mercadoria"
        Me.DataGridViewTextBoxColumn18.Name = "DataGridViewTextBoxColumn18"
        Me.DataGridViewTextBoxColumn18.ReadOnly = True
        Me.DataGridViewTextBoxColumn18.Visible = False
        Me.DataGridViewTextBoxColumn18.Width = 340
        '
        'DataGridViewTextBoxColumn19
        '
        Me.DataGridViewTextBoxColumn19.DataPropertyName = cFabricante
        DataGridViewCellStyle52.Format = "N2"
        Me.DataGridViewTextBoxColumn19.DefaultCellStyle = DataGridViewCellStyle52
        Me.DataGridViewTextBoxColumn19.HeaderText = cFabricante
        Me.DataGridViewTextBoxColumn19.Name = "DataGridViewTextBoxColumn19"
        Me.DataGridViewTextBoxColumn19.ReadOnly = True
        Me.DataGridViewTextBoxColumn19.Visible = False
        Me.DataGridViewTextBoxColumn19.Width = 80
        '
        'DataGridViewTextBoxColumn20
        '
        Me.DataGridViewTextBoxColumn20.DataPropertyName = "Preço de Venda"
        DataGridViewCellStyle53.Format = "N2"
        DataGridViewCellStyle53.NullValue = "0"
        Me.DataGridViewTextBoxColumn20.DefaultCellStyle = DataGridViewCellStyle53
        Me.DataGridViewTextBoxColumn20.HeaderText = "Preço"
        Me.DataGridViewTextBoxColumn20.Name = "DataGridViewTextBoxColumn20"
        Me.DataGridViewTextBoxColumn20.ReadOnly = True
        Me.DataGridViewTextBoxColumn20.Visible = False
        Me.DataGridViewTextBoxColumn20.Width = 70
        '
        'DataGridViewTextBoxColumn21
        '
        Me.DataGridViewTextBoxColumn21.DataPropertyName = "VendaA"
        DataGridViewCellStyle54.Format = "N2"
        Me.DataGridViewTextBoxColumn21.DefaultCellStyle = DataGridViewCellStyle54
        Me.DataGridViewTextBoxColumn21.HeaderText = "Preço"
        Me.DataGridViewTextBoxColumn21.Name = "DataGridViewTextBoxColumn21"
        Me.DataGridViewTextBoxColumn21.ReadOnly = True
        Me.DataGridViewTextBoxColumn21.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn21.Visible = False
        Me.DataGridViewTextBoxColumn21.Width = 130
        '
        'DataGridViewTextBoxColumn22
        '
        Me.DataGridViewTextBoxColumn22.DataPropertyName = "VendaB"
        DataGridViewCellStyle55.Format = "N2"
        Me.DataGridViewTextBoxColumn22.DefaultCellStyle = DataGridViewCellStyle55
        Me.DataGridViewTextBoxColumn22.HeaderText = "Preço"
        Me.DataGridViewTextBoxColumn22.Name = "DataGridViewTextBoxColumn22"
        Me.DataGridViewTextBoxColumn22.ReadOnly = True
        Me.DataGridViewTextBoxColumn22.Visible = False
        Me.DataGridViewTextBoxColumn22.Width = 70
        '
        'DataGridViewTextBoxColumn23
        '
        Me.DataGridViewTextBoxColumn23.DataPropertyName = "VendaC"
        DataGridViewCellStyle56.Format = "N2"
        Me.DataGridViewTextBoxColumn23.DefaultCellStyle = DataGridViewCellStyle56
        Me.DataGridViewTextBoxColumn23.HeaderText = "Preço"
        Me.DataGridViewTextBoxColumn23.Name = "DataGridViewTextBoxColumn23"
        Me.DataGridViewTextBoxColumn23.ReadOnly = True
        Me.DataGridViewTextBoxColumn23.Visible = False
        Me.DataGridViewTextBoxColumn23.Width = 120
        '
        'DataGridViewTextBoxColumn24
        '
        Me.DataGridViewTextBoxColumn24.DataPropertyName = "Unidades em Estoque"
        DataGridViewCellStyle22.Format = "0.00##"
        DataGridViewCellStyle22.NullValue = "0.00"
        Me.DataGridViewTextBoxColumn24.DefaultCellStyle = DataGridViewCellStyle22
        Me.DataGridViewTextBoxColumn24.HeaderText = "Estoque"
        Me.DataGridViewTextBoxColumn24.Name = "DataGridViewTextBoxColumn24"
        Me.DataGridViewTextBoxColumn24.ReadOnly = True
        Me.DataGridViewTextBoxColumn24.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn24.Visible = False
        Me.DataGridViewTextBoxColumn24.Width = 120
        '
        'DataGridViewTextBoxColumn25
        '
        Me.DataGridViewTextBoxColumn25.DataPropertyName = "Cód Barra"
        DataGridViewCellStyle23.Format = "0.00##"
        DataGridViewCellStyle23.NullValue = "0.00"
        Me.DataGridViewTextBoxColumn25.DefaultCellStyle = DataGridViewCellStyle23
        Me.DataGridViewTextBoxColumn25.HeaderText = "EAN"
        Me.DataGridViewTextBoxColumn25.Name = "DataGridViewTextBoxColumn25"
        Me.DataGridViewTextBoxColumn25.ReadOnly = True
        Me.DataGridViewTextBoxColumn25.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn25.Visible = False
        Me.DataGridViewTextBoxColumn25.Width = 130
        '
        'DataGridViewTextBoxColumn26
        '
        Me.DataGridViewTextBoxColumn26.DataPropertyName = "Medida"
        DataGridViewCellStyle24.Format = "0.00##"
        DataGridViewCellStyle24.NullValue = "0.00"
        Me.DataGridViewTextBoxColumn26.DefaultCellStyle = DataGridViewCellStyle24
        Me.DataGridViewTextBoxColumn26.HeaderText = "Und. Medida"
        Me.DataGridViewTextBoxColumn26.Name = "DataGridViewTextBoxColumn26"
        Me.DataGridViewTextBoxColumn26.ReadOnly = True
        Me.DataGridViewTextBoxColumn26.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn26.Visible = False
        Me.DataGridViewTextBoxColumn26.Width = 130
        '
        'DataGridViewTextBoxColumn27
        '
        Me.DataGridViewTextBoxColumn27.DataPropertyName = "Situação"
        Me.DataGridViewTextBoxColumn27.HeaderText = "Sit. Tributária"
        Me.DataGridViewTextBoxColumn27.Name = "DataGridViewTextBoxColumn27"
        Me.DataGridViewTextBoxColumn27.ReadOnly = True
        Me.DataGridViewTextBoxColumn27.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn27.Width = 130
        '
        'DataGridViewTextBoxColumn28
        '
        Me.DataGridViewTextBoxColumn28.DataPropertyName = cIAT
        Me.DataGridViewTextBoxColumn28.HeaderText = cIAT
        Me.DataGridViewTextBoxColumn28.Name = "DataGridViewTextBoxColumn28"
        Me.DataGridViewTextBoxColumn28.ReadOnly = True
        '
        'DataGridViewTextBoxColumn29
        '
        Me.DataGridViewTextBoxColumn29.DataPropertyName = cIPPT
        DataGridViewCellStyle25.Format = "0.00##"
        DataGridViewCellStyle25.NullValue = "0.00"
        Me.DataGridViewTextBoxColumn29.DefaultCellStyle = DataGridViewCellStyle25
        Me.DataGridViewTextBoxColumn29.HeaderText = cIPPT
        Me.DataGridViewTextBoxColumn29.Name = "DataGridViewTextBoxColumn29"
        Me.DataGridViewTextBoxColumn29.ReadOnly = True
        '
        'DataGridViewTextBoxColumn30
        '
        Me.DataGridViewTextBoxColumn30.DataPropertyName = cPromocaoPreco
        DataGridViewCellStyle43.Format = "N2"
        Me.DataGridViewTextBoxColumn30.DefaultCellStyle = DataGridViewCellStyle43
        Me.DataGridViewTextBoxColumn30.HeaderText = "Promoção"
        Me.DataGridViewTextBoxColumn30.Name = "DataGridViewTextBoxColumn30"
        Me.DataGridViewTextBoxColumn30.ReadOnly = True
        Me.DataGridViewTextBoxColumn30.Visible = False
        Me.DataGridViewTextBoxColumn30.Width = 50
        '
        'DataGridViewTextBoxColumn31
        '
        Me.DataGridViewTextBoxColumn31.DataPropertyName = cIPPT
        DataGridViewCellStyle26.Format = "0.00##"
        DataGridViewCellStyle26.NullValue = "0.00"
        Me.DataGridViewTextBoxColumn31.DefaultCellStyle = DataGridViewCellStyle26
        Me.DataGridViewTextBoxColumn31.HeaderText = cIPPT
        Me.DataGridViewTextBoxColumn31.Name = "DataGridViewTextBoxColumn31"
        Me.DataGridViewTextBoxColumn31.ReadOnly = True
        Me.DataGridViewTextBoxColumn31.Visible = False
        Me.DataGridViewTextBoxColumn31.Width = 50
        '
        'DataGridViewTextBoxColumn32
        '
        Me.DataGridViewTextBoxColumn32.DataPropertyName = cPromocaoPreco
        DataGridViewCellStyle27.Format = "0.00##"
        DataGridViewCellStyle27.NullValue = "0.00"
        Me.DataGridViewTextBoxColumn32.DefaultCellStyle = DataGridViewCellStyle27
        Me.DataGridViewTextBoxColumn32.HeaderText = "Promoção"
        Me.DataGridViewTextBoxColumn32.Name = "DataGridViewTextBoxColumn32"
        Me.DataGridViewTextBoxColumn32.ReadOnly = True
        Me.DataGridViewTextBoxColumn32.Visible = False
        Me.DataGridViewTextBoxColumn32.Width = 80
        '
        'DataGridViewTextBoxColumn33
        '
        Me.DataGridViewTextBoxColumn33.DataPropertyName = cPromocaoPreco
        DataGridViewCellStyle28.Format = "N2"
        Me.DataGridViewTextBoxColumn33.DefaultCellStyle = DataGridViewCellStyle28
        Me.DataGridViewTextBoxColumn33.HeaderText = "Promoção"
        Me.DataGridViewTextBoxColumn33.Name = "DataGridViewTextBoxColumn33"
        Me.DataGridViewTextBoxColumn33.ReadOnly = True
        Me.DataGridViewTextBoxColumn33.Width = 80
        '
        'frmPesquisa
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.ClientSize = New System.Drawing.Size(1011, 689)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel5)
        Me.Controls.Add(Me.pnlheader)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(ComponentResourceManager1.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximumSize = New System.Drawing.Size(1024, 728)
        Me.Name = "frmPesquisa"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Mireria - Pesquisa"
        CType(Me.dgvMercadorias, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvGrade, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlprecos.ResumeLayout(False)
        Me.pnlprecos.PerformLayout()
        Me.pnlheader.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
