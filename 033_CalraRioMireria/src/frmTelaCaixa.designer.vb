Partial Class frmTelaCaixa
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTelaCaixa))
        Me.dgvMercadorias = New System.Windows.Forms.DataGridView()
        Me.menuStripDgvMercadorias = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.MenuItemAlterarQuantidade = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItemExcluirItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.txtPesquisarCodigo = New System.Windows.Forms.TextBox()
        Me.txtValorTotal = New System.Windows.Forms.TextBox()
        Me.txtValorSubTotal = New System.Windows.Forms.TextBox()
        Me.txtVolumes = New System.Windows.Forms.TextBox()
        Me.txtItens = New System.Windows.Forms.TextBox()
        Me.lblTotal = New System.Windows.Forms.Label()
        Me.lblSubTotal = New System.Windows.Forms.Label()
        Me.lblVolumes = New System.Windows.Forms.Label()
        Me.lblItens = New System.Windows.Forms.Label()
        Me.pnlTotalValues = New System.Windows.Forms.Panel()
        Me.txtAcrescimoValor = New System.Windows.Forms.TextBox()
        Me.lblAcrescimoReal = New System.Windows.Forms.Label()
        Me.lblDescontoPercentual = New System.Windows.Forms.Label()
        Me.txtDescontoValor = New System.Windows.Forms.TextBox()
        Me.lblDescontoReal = New System.Windows.Forms.Label()
        Me.txtDescontoPerc = New System.Windows.Forms.TextBox()
        Me.lbPesquisa = New System.Windows.Forms.Label()
        Me.pnlHeader = New System.Windows.Forms.Panel()
        Me.btnVisualizar = New System.Windows.Forms.Button()
        Me.lbCodigo = New System.Windows.Forms.Label()
        Me.cbOrigem = New System.Windows.Forms.ComboBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.lbNomeCliente = New System.Windows.Forms.Label()
        Me.lbVendedor = New System.Windows.Forms.Label()
        Me.lbHoraVenda = New System.Windows.Forms.Label()
        Me.lbDataVenda = New System.Windows.Forms.Label()
        Me.lbCodigoPedido = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.btnFechar = New System.Windows.Forms.Button()
        Me.btnCalc = New System.Windows.Forms.Button()
        Me.btnAbrirGaveta = New System.Windows.Forms.Button()
        Me.btnMenuFiscal = New System.Windows.Forms.Button()
        Me.btnFinalizar = New System.Windows.Forms.Button()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.tblLayoutButtons = New System.Windows.Forms.TableLayoutPanel()
        Me.tblLayoutBody = New System.Windows.Forms.TableLayoutPanel()
        Me.pnlDicaLancamentoAvulso = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.tblLayoutConferencia = New System.Windows.Forms.TableLayoutPanel()
        Me.pnlDicas = New System.Windows.Forms.Panel()
        Me.lblConferenciaDica = New System.Windows.Forms.Label()
        Me.imgConferenciaDica = New System.Windows.Forms.PictureBox()
        Me.pnlConferenciaControles = New System.Windows.Forms.Panel()
        Me.barraTitulo = New Alrarel.BarraDeTitulo.BarraTitulo()
        Me.menuStripDgvMercadoriasConferencia = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.MenuItemRefazerConferenciaItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.grpLancamentoAvulso = New CalraRio.Mireria.GroupBoxComBorda()
        Me.imgLancamentoAvulsoPrecoUnitarioAjuda = New System.Windows.Forms.PictureBox()
        Me.imgLancamentoAvulsoQuantidadeAjuda = New System.Windows.Forms.PictureBox()
        Me.txtLancamentoAvulsoTotalItem = New System.Windows.Forms.TextBox()
        Me.lblLancamentoAvulsoTotalItem = New System.Windows.Forms.Label()
        Me.txtLancamentoAvulsoPrecoUnitario = New System.Windows.Forms.TextBox()
        Me.lblLancamentoAvulsoPrecoUnitario = New System.Windows.Forms.Label()
        Me.txtLancamentoAvulsoQuantidade = New System.Windows.Forms.TextBox()
        Me.lblLancamentoAvulsoQuantidade = New System.Windows.Forms.Label()
        Me.txtLancamentoAvulsoPesquisa = New System.Windows.Forms.TextBox()
        Me.lblLancamentoAvulsoPesquisa = New System.Windows.Forms.Label()
        Me.grpConferenciaStatus = New CalraRio.Mireria.GroupBoxComBorda()
        Me.lblConferenciaLancamentoAvulso = New System.Windows.Forms.Label()
        Me.lblConferenciaDivergente = New System.Windows.Forms.Label()
        Me.lblConferenciaConferido = New System.Windows.Forms.Label()
        Me.lblConferenciaNaoConferido = New System.Windows.Forms.Label()
        Me.imgConferenciaLedLaranja = New System.Windows.Forms.PictureBox()
        Me.imgConferenciaLedVermelho = New System.Windows.Forms.PictureBox()
        Me.imgConferenciaLedVerde = New System.Windows.Forms.PictureBox()
        Me.imgConferenciaLedCinza = New System.Windows.Forms.PictureBox()
        Me.grpConferenciaCheckoutProdutos = New CalraRio.Mireria.GroupBoxComBorda()
        Me.txtConferenciaQuantidade = New System.Windows.Forms.TextBox()
        Me.lblConferenciaQuantidade = New System.Windows.Forms.Label()
        Me.txtConferenciaCodigoBarras = New System.Windows.Forms.TextBox()
        Me.lblConferenciaCodigoBarras = New System.Windows.Forms.Label()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.dgvMercadorias, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.menuStripDgvMercadorias.SuspendLayout()
        Me.pnlTotalValues.SuspendLayout()
        Me.pnlHeader.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.tblLayoutButtons.SuspendLayout()
        Me.tblLayoutBody.SuspendLayout()
        Me.pnlDicaLancamentoAvulso.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tblLayoutConferencia.SuspendLayout()
        Me.pnlDicas.SuspendLayout()
        CType(Me.imgConferenciaDica, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlConferenciaControles.SuspendLayout()
        Me.menuStripDgvMercadoriasConferencia.SuspendLayout()
        Me.grpLancamentoAvulso.SuspendLayout()
        CType(Me.imgLancamentoAvulsoPrecoUnitarioAjuda, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgLancamentoAvulsoQuantidadeAjuda, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpConferenciaStatus.SuspendLayout()
        CType(Me.imgConferenciaLedLaranja, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgConferenciaLedVermelho, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgConferenciaLedVerde, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgConferenciaLedCinza, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpConferenciaCheckoutProdutos.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgvMercadorias
        '
        Me.dgvMercadorias.AllowUserToAddRows = False
        Me.dgvMercadorias.AllowUserToDeleteRows = False
        Me.dgvMercadorias.AllowUserToResizeColumns = False
        Me.dgvMercadorias.AllowUserToResizeRows = False
        Me.dgvMercadorias.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgvMercadorias.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvMercadorias.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvMercadorias.Location = New System.Drawing.Point(0, 90)
        Me.dgvMercadorias.Margin = New System.Windows.Forms.Padding(0)
        Me.dgvMercadorias.MultiSelect = False
        Me.dgvMercadorias.Name = "dgvMercadorias"
        Me.dgvMercadorias.ReadOnly = True
        Me.dgvMercadorias.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgvMercadorias.RowHeadersVisible = False
        Me.dgvMercadorias.RowHeadersWidth = 51
        Me.dgvMercadorias.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvMercadorias.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgvMercadorias.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvMercadorias.Size = New System.Drawing.Size(898, 153)
        Me.dgvMercadorias.TabIndex = 0
        Me.dgvMercadorias.TabStop = False
        '
        'menuStripDgvMercadorias
        '
        Me.menuStripDgvMercadorias.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.menuStripDgvMercadorias.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItemAlterarQuantidade, Me.MenuItemExcluirItem})
        Me.menuStripDgvMercadorias.Name = "menuStripDgvMercadorias"
        Me.menuStripDgvMercadorias.Size = New System.Drawing.Size(175, 48)
        '
        'MenuItemAlterarQuantidade
        '
        Me.MenuItemAlterarQuantidade.Name = "MenuItemAlterarQuantidade"
        Me.MenuItemAlterarQuantidade.Size = New System.Drawing.Size(174, 22)
        Me.MenuItemAlterarQuantidade.Text = "Alterar Quantidade"
        '
        'MenuItemExcluirItem
        '
        Me.MenuItemExcluirItem.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.MenuItemExcluirItem.Name = "MenuItemExcluirItem"
        Me.MenuItemExcluirItem.Size = New System.Drawing.Size(174, 22)
        Me.MenuItemExcluirItem.Text = "Excluir Produto"
        '
        'txtPesquisarCodigo
        '
        Me.txtPesquisarCodigo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtPesquisarCodigo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPesquisarCodigo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPesquisarCodigo.Location = New System.Drawing.Point(284, 9)
        Me.txtPesquisarCodigo.Name = "txtPesquisarCodigo"
        Me.txtPesquisarCodigo.Size = New System.Drawing.Size(119, 21)
        Me.txtPesquisarCodigo.TabIndex = 0
        '
        'txtValorTotal
        '
        Me.txtValorTotal.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtValorTotal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtValorTotal.Font = New System.Drawing.Font("Tahoma", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtValorTotal.Location = New System.Drawing.Point(579, 31)
        Me.txtValorTotal.Name = "txtValorTotal"
        Me.txtValorTotal.ReadOnly = True
        Me.txtValorTotal.Size = New System.Drawing.Size(292, 56)
        Me.txtValorTotal.TabIndex = 2
        Me.txtValorTotal.TabStop = False
        '
        'txtValorSubTotal
        '
        Me.txtValorSubTotal.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtValorSubTotal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtValorSubTotal.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtValorSubTotal.Location = New System.Drawing.Point(110, 32)
        Me.txtValorSubTotal.Name = "txtValorSubTotal"
        Me.txtValorSubTotal.ReadOnly = True
        Me.txtValorSubTotal.Size = New System.Drawing.Size(207, 27)
        Me.txtValorSubTotal.TabIndex = 3
        Me.txtValorSubTotal.TabStop = False
        '
        'txtVolumes
        '
        Me.txtVolumes.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtVolumes.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtVolumes.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVolumes.Location = New System.Drawing.Point(241, 6)
        Me.txtVolumes.Name = "txtVolumes"
        Me.txtVolumes.ReadOnly = True
        Me.txtVolumes.Size = New System.Drawing.Size(76, 20)
        Me.txtVolumes.TabIndex = 4
        Me.txtVolumes.TabStop = False
        '
        'txtItens
        '
        Me.txtItens.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtItens.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtItens.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtItens.Location = New System.Drawing.Point(110, 6)
        Me.txtItens.Name = "txtItens"
        Me.txtItens.ReadOnly = True
        Me.txtItens.Size = New System.Drawing.Size(61, 20)
        Me.txtItens.TabIndex = 5
        Me.txtItens.TabStop = False
        '
        'lblTotal
        '
        Me.lblTotal.AutoSize = True
        Me.lblTotal.BackColor = System.Drawing.Color.Transparent
        Me.lblTotal.Font = New System.Drawing.Font("Tahoma", 30.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotal.Location = New System.Drawing.Point(448, 35)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(123, 48)
        Me.lblTotal.TabIndex = 6
        Me.lblTotal.Text = "Total"
        '
        'lblSubTotal
        '
        Me.lblSubTotal.AutoSize = True
        Me.lblSubTotal.BackColor = System.Drawing.Color.Transparent
        Me.lblSubTotal.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSubTotal.Location = New System.Drawing.Point(3, 34)
        Me.lblSubTotal.Name = "lblSubTotal"
        Me.lblSubTotal.Size = New System.Drawing.Size(87, 19)
        Me.lblSubTotal.TabIndex = 7
        Me.lblSubTotal.Text = "Sub Total"
        '
        'lblVolumes
        '
        Me.lblVolumes.AutoSize = True
        Me.lblVolumes.BackColor = System.Drawing.Color.Transparent
        Me.lblVolumes.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVolumes.Location = New System.Drawing.Point(177, 8)
        Me.lblVolumes.Name = "lblVolumes"
        Me.lblVolumes.Size = New System.Drawing.Size(55, 13)
        Me.lblVolumes.TabIndex = 8
        Me.lblVolumes.Text = "Volumes"
        '
        'lblItens
        '
        Me.lblItens.AutoSize = True
        Me.lblItens.BackColor = System.Drawing.Color.Transparent
        Me.lblItens.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblItens.Location = New System.Drawing.Point(4, 8)
        Me.lblItens.Name = "lblItens"
        Me.lblItens.Size = New System.Drawing.Size(37, 13)
        Me.lblItens.TabIndex = 9
        Me.lblItens.Text = "Itens"
        '
        'pnlTotalValues
        '
        Me.pnlTotalValues.BackColor = System.Drawing.Color.Gold
        Me.pnlTotalValues.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlTotalValues.Controls.Add(Me.txtAcrescimoValor)
        Me.pnlTotalValues.Controls.Add(Me.lblAcrescimoReal)
        Me.pnlTotalValues.Controls.Add(Me.lblDescontoPercentual)
        Me.pnlTotalValues.Controls.Add(Me.txtDescontoValor)
        Me.pnlTotalValues.Controls.Add(Me.lblDescontoReal)
        Me.pnlTotalValues.Controls.Add(Me.txtDescontoPerc)
        Me.pnlTotalValues.Controls.Add(Me.lblSubTotal)
        Me.pnlTotalValues.Controls.Add(Me.lblVolumes)
        Me.pnlTotalValues.Controls.Add(Me.lblTotal)
        Me.pnlTotalValues.Controls.Add(Me.lblItens)
        Me.pnlTotalValues.Controls.Add(Me.txtValorTotal)
        Me.pnlTotalValues.Controls.Add(Me.txtValorSubTotal)
        Me.pnlTotalValues.Controls.Add(Me.txtVolumes)
        Me.pnlTotalValues.Controls.Add(Me.txtItens)
        Me.pnlTotalValues.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTotalValues.Location = New System.Drawing.Point(0, 383)
        Me.pnlTotalValues.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlTotalValues.Name = "pnlTotalValues"
        Me.pnlTotalValues.Size = New System.Drawing.Size(898, 126)
        Me.pnlTotalValues.TabIndex = 11
        '
        'txtAcrescimoValor
        '
        Me.txtAcrescimoValor.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtAcrescimoValor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtAcrescimoValor.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAcrescimoValor.Location = New System.Drawing.Point(110, 94)
        Me.txtAcrescimoValor.Name = "txtAcrescimoValor"
        Me.txtAcrescimoValor.ReadOnly = True
        Me.txtAcrescimoValor.Size = New System.Drawing.Size(76, 23)
        Me.txtAcrescimoValor.TabIndex = 17
        Me.txtAcrescimoValor.TabStop = False
        '
        'lblAcrescimoReal
        '
        Me.lblAcrescimoReal.AutoSize = True
        Me.lblAcrescimoReal.BackColor = System.Drawing.Color.Transparent
        Me.lblAcrescimoReal.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAcrescimoReal.Location = New System.Drawing.Point(4, 96)
        Me.lblAcrescimoReal.Name = "lblAcrescimoReal"
        Me.lblAcrescimoReal.Size = New System.Drawing.Size(95, 16)
        Me.lblAcrescimoReal.TabIndex = 14
        Me.lblAcrescimoReal.Text = "Acrescimo R$"
        '
        'lblDescontoPercentual
        '
        Me.lblDescontoPercentual.AutoSize = True
        Me.lblDescontoPercentual.BackColor = System.Drawing.Color.Transparent
        Me.lblDescontoPercentual.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescontoPercentual.Location = New System.Drawing.Point(206, 67)
        Me.lblDescontoPercentual.Name = "lblDescontoPercentual"
        Me.lblDescontoPercentual.Size = New System.Drawing.Size(21, 16)
        Me.lblDescontoPercentual.TabIndex = 13
        Me.lblDescontoPercentual.Text = "%"
        '
        'txtDescontoValor
        '
        Me.txtDescontoValor.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtDescontoValor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDescontoValor.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDescontoValor.Location = New System.Drawing.Point(110, 65)
        Me.txtDescontoValor.Name = "txtDescontoValor"
        Me.txtDescontoValor.ReadOnly = True
        Me.txtDescontoValor.Size = New System.Drawing.Size(76, 23)
        Me.txtDescontoValor.TabIndex = 12
        Me.txtDescontoValor.TabStop = False
        '
        'lblDescontoReal
        '
        Me.lblDescontoReal.AutoSize = True
        Me.lblDescontoReal.BackColor = System.Drawing.Color.Transparent
        Me.lblDescontoReal.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescontoReal.Location = New System.Drawing.Point(4, 67)
        Me.lblDescontoReal.Name = "lblDescontoReal"
        Me.lblDescontoReal.Size = New System.Drawing.Size(89, 16)
        Me.lblDescontoReal.TabIndex = 11
        Me.lblDescontoReal.Text = "Desconto R$"
        '
        'txtDescontoPerc
        '
        Me.txtDescontoPerc.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtDescontoPerc.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDescontoPerc.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDescontoPerc.Location = New System.Drawing.Point(256, 65)
        Me.txtDescontoPerc.Name = "txtDescontoPerc"
        Me.txtDescontoPerc.ReadOnly = True
        Me.txtDescontoPerc.Size = New System.Drawing.Size(61, 23)
        Me.txtDescontoPerc.TabIndex = 10
        Me.txtDescontoPerc.TabStop = False
        '
        'lbPesquisa
        '
        Me.lbPesquisa.AutoSize = True
        Me.lbPesquisa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbPesquisa.Location = New System.Drawing.Point(12, 13)
        Me.lbPesquisa.Name = "lbPesquisa"
        Me.lbPesquisa.Size = New System.Drawing.Size(34, 13)
        Me.lbPesquisa.TabIndex = 10
        Me.lbPesquisa.Text = "Tipo:"
        '
        'pnlHeader
        '
        Me.pnlHeader.BackColor = System.Drawing.Color.White
        Me.pnlHeader.Controls.Add(Me.btnVisualizar)
        Me.pnlHeader.Controls.Add(Me.grpLancamentoAvulso)
        Me.pnlHeader.Controls.Add(Me.lbCodigo)
        Me.pnlHeader.Controls.Add(Me.cbOrigem)
        Me.pnlHeader.Controls.Add(Me.Panel3)
        Me.pnlHeader.Controls.Add(Me.txtPesquisarCodigo)
        Me.pnlHeader.Controls.Add(Me.lbPesquisa)
        Me.pnlHeader.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlHeader.Location = New System.Drawing.Point(0, 0)
        Me.pnlHeader.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlHeader.Name = "pnlHeader"
        Me.pnlHeader.Size = New System.Drawing.Size(898, 90)
        Me.pnlHeader.TabIndex = 12
        '
        'btnVisualizar
        '
        Me.btnVisualizar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnVisualizar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnVisualizar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnVisualizar.Location = New System.Drawing.Point(411, 9)
        Me.btnVisualizar.Name = "btnVisualizar"
        Me.btnVisualizar.Size = New System.Drawing.Size(99, 21)
        Me.btnVisualizar.TabIndex = 14
        Me.btnVisualizar.Text = "Visualizar"
        Me.btnVisualizar.UseVisualStyleBackColor = True
        '
        'lbCodigo
        '
        Me.lbCodigo.AutoSize = True
        Me.lbCodigo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbCodigo.Location = New System.Drawing.Point(213, 13)
        Me.lbCodigo.Name = "lbCodigo"
        Me.lbCodigo.Size = New System.Drawing.Size(48, 13)
        Me.lbCodigo.TabIndex = 18
        Me.lbCodigo.Text = "Código:"
        '
        'cbOrigem
        '
        Me.cbOrigem.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbOrigem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbOrigem.FormattingEnabled = True
        Me.cbOrigem.Items.AddRange(New Object() {"VENDA", "ORÇAMENTO"})
        Me.cbOrigem.Location = New System.Drawing.Point(83, 8)
        Me.cbOrigem.Name = "cbOrigem"
        Me.cbOrigem.Size = New System.Drawing.Size(120, 21)
        Me.cbOrigem.TabIndex = 1
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.lbNomeCliente)
        Me.Panel3.Controls.Add(Me.lbVendedor)
        Me.Panel3.Controls.Add(Me.lbHoraVenda)
        Me.Panel3.Controls.Add(Me.lbDataVenda)
        Me.Panel3.Controls.Add(Me.lbCodigoPedido)
        Me.Panel3.Controls.Add(Me.Label11)
        Me.Panel3.Controls.Add(Me.Label12)
        Me.Panel3.Controls.Add(Me.Label10)
        Me.Panel3.Controls.Add(Me.Label9)
        Me.Panel3.Controls.Add(Me.Label8)
        Me.Panel3.Location = New System.Drawing.Point(516, 7)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(376, 79)
        Me.Panel3.TabIndex = 11
        '
        'lbNomeCliente
        '
        Me.lbNomeCliente.AutoSize = True
        Me.lbNomeCliente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbNomeCliente.Location = New System.Drawing.Point(72, 59)
        Me.lbNomeCliente.Name = "lbNomeCliente"
        Me.lbNomeCliente.Size = New System.Drawing.Size(14, 13)
        Me.lbNomeCliente.TabIndex = 19
        Me.lbNomeCliente.Text = "_"
        '
        'lbVendedor
        '
        Me.lbVendedor.AutoSize = True
        Me.lbVendedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbVendedor.Location = New System.Drawing.Point(72, 41)
        Me.lbVendedor.Name = "lbVendedor"
        Me.lbVendedor.Size = New System.Drawing.Size(14, 13)
        Me.lbVendedor.TabIndex = 18
        Me.lbVendedor.Text = "_"
        '
        'lbHoraVenda
        '
        Me.lbHoraVenda.AutoSize = True
        Me.lbHoraVenda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbHoraVenda.Location = New System.Drawing.Point(210, 22)
        Me.lbHoraVenda.Name = "lbHoraVenda"
        Me.lbHoraVenda.Size = New System.Drawing.Size(14, 13)
        Me.lbHoraVenda.TabIndex = 17
        Me.lbHoraVenda.Text = "_"
        '
        'lbDataVenda
        '
        Me.lbDataVenda.AutoSize = True
        Me.lbDataVenda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbDataVenda.Location = New System.Drawing.Point(72, 22)
        Me.lbDataVenda.Name = "lbDataVenda"
        Me.lbDataVenda.Size = New System.Drawing.Size(14, 13)
        Me.lbDataVenda.TabIndex = 16
        Me.lbDataVenda.Text = "_"
        '
        'lbCodigoPedido
        '
        Me.lbCodigoPedido.AutoSize = True
        Me.lbCodigoPedido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbCodigoPedido.Location = New System.Drawing.Point(72, 5)
        Me.lbCodigoPedido.Name = "lbCodigoPedido"
        Me.lbCodigoPedido.Size = New System.Drawing.Size(14, 13)
        Me.lbCodigoPedido.TabIndex = 15
        Me.lbCodigoPedido.Text = "_"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(4, 41)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(61, 13)
        Me.Label11.TabIndex = 12
        Me.Label11.Text = "Vendedor"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(4, 59)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(46, 13)
        Me.Label12.TabIndex = 14
        Me.Label12.Text = "Cliente"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(164, 22)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(34, 13)
        Me.Label10.TabIndex = 13
        Me.Label10.Text = "Hora"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(4, 22)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(34, 13)
        Me.Label9.TabIndex = 12
        Me.Label9.Text = "Data"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(4, 5)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(20, 13)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Nº"
        '
        'btnFechar
        '
        Me.btnFechar.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(78, Byte), Integer), CType(CType(50, Byte), Integer))
        Me.btnFechar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnFechar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnFechar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFechar.ForeColor = System.Drawing.Color.White
        Me.btnFechar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnFechar.Location = New System.Drawing.Point(716, 8)
        Me.btnFechar.Name = "btnFechar"
        Me.btnFechar.Size = New System.Drawing.Size(174, 40)
        Me.btnFechar.TabIndex = 16
        Me.btnFechar.TabStop = False
        Me.btnFechar.Text = "F12-Fecha&r"
        Me.btnFechar.UseVisualStyleBackColor = False
        '
        'btnCalc
        '
        Me.btnCalc.BackColor = System.Drawing.Color.FromArgb(CType(CType(88, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(110, Byte), Integer))
        Me.btnCalc.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnCalc.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCalc.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCalc.ForeColor = System.Drawing.Color.White
        Me.btnCalc.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCalc.Location = New System.Drawing.Point(539, 8)
        Me.btnCalc.Name = "btnCalc"
        Me.btnCalc.Size = New System.Drawing.Size(171, 40)
        Me.btnCalc.TabIndex = 15
        Me.btnCalc.TabStop = False
        Me.btnCalc.Text = "&Calculadora"
        Me.btnCalc.UseVisualStyleBackColor = False
        '
        'btnAbrirGaveta
        '
        Me.btnAbrirGaveta.BackColor = System.Drawing.Color.FromArgb(CType(CType(88, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(110, Byte), Integer))
        Me.btnAbrirGaveta.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnAbrirGaveta.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAbrirGaveta.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAbrirGaveta.ForeColor = System.Drawing.Color.White
        Me.btnAbrirGaveta.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAbrirGaveta.Location = New System.Drawing.Point(362, 8)
        Me.btnAbrirGaveta.Name = "btnAbrirGaveta"
        Me.btnAbrirGaveta.Size = New System.Drawing.Size(171, 40)
        Me.btnAbrirGaveta.TabIndex = 14
        Me.btnAbrirGaveta.TabStop = False
        Me.btnAbrirGaveta.Text = "F8-&Abre " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Gaveta"
        Me.btnAbrirGaveta.UseVisualStyleBackColor = False
        '
        'btnMenuFiscal
        '
        Me.btnMenuFiscal.BackColor = System.Drawing.Color.FromArgb(CType(CType(88, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(110, Byte), Integer))
        Me.btnMenuFiscal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnMenuFiscal.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMenuFiscal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMenuFiscal.ForeColor = System.Drawing.Color.White
        Me.btnMenuFiscal.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnMenuFiscal.Location = New System.Drawing.Point(185, 8)
        Me.btnMenuFiscal.Name = "btnMenuFiscal"
        Me.btnMenuFiscal.Size = New System.Drawing.Size(171, 40)
        Me.btnMenuFiscal.TabIndex = 13
        Me.btnMenuFiscal.TabStop = False
        Me.btnMenuFiscal.Text = "F11-Fu&nções"
        Me.btnMenuFiscal.UseVisualStyleBackColor = False
        '
        'btnFinalizar
        '
        Me.btnFinalizar.BackColor = System.Drawing.Color.FromArgb(CType(CType(88, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(110, Byte), Integer))
        Me.btnFinalizar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnFinalizar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnFinalizar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFinalizar.ForeColor = System.Drawing.Color.White
        Me.btnFinalizar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnFinalizar.Location = New System.Drawing.Point(8, 8)
        Me.btnFinalizar.Name = "btnFinalizar"
        Me.btnFinalizar.Size = New System.Drawing.Size(171, 40)
        Me.btnFinalizar.TabIndex = 10
        Me.btnFinalizar.TabStop = False
        Me.btnFinalizar.Text = "F9-&Finalizar"
        Me.btnFinalizar.UseVisualStyleBackColor = False
        '
        'Panel4
        '
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.tblLayoutButtons)
        Me.Panel4.Controls.Add(Me.tblLayoutBody)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel4.Location = New System.Drawing.Point(0, 40)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(900, 570)
        Me.Panel4.TabIndex = 17
        '
        'tblLayoutButtons
        '
        Me.tblLayoutButtons.ColumnCount = 5
        Me.tblLayoutButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.tblLayoutButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.tblLayoutButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.tblLayoutButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.tblLayoutButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.tblLayoutButtons.Controls.Add(Me.btnFinalizar, 0, 0)
        Me.tblLayoutButtons.Controls.Add(Me.btnMenuFiscal, 1, 0)
        Me.tblLayoutButtons.Controls.Add(Me.btnFechar, 4, 0)
        Me.tblLayoutButtons.Controls.Add(Me.btnAbrirGaveta, 2, 0)
        Me.tblLayoutButtons.Controls.Add(Me.btnCalc, 3, 0)
        Me.tblLayoutButtons.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.tblLayoutButtons.Location = New System.Drawing.Point(0, 512)
        Me.tblLayoutButtons.Name = "tblLayoutButtons"
        Me.tblLayoutButtons.Padding = New System.Windows.Forms.Padding(5)
        Me.tblLayoutButtons.RowCount = 1
        Me.tblLayoutButtons.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 46.0!))
        Me.tblLayoutButtons.Size = New System.Drawing.Size(898, 56)
        Me.tblLayoutButtons.TabIndex = 18
        '
        'tblLayoutBody
        '
        Me.tblLayoutBody.ColumnCount = 1
        Me.tblLayoutBody.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblLayoutBody.Controls.Add(Me.pnlDicaLancamentoAvulso, 0, 2)
        Me.tblLayoutBody.Controls.Add(Me.pnlHeader, 0, 0)
        Me.tblLayoutBody.Controls.Add(Me.dgvMercadorias, 0, 1)
        Me.tblLayoutBody.Controls.Add(Me.pnlTotalValues, 0, 4)
        Me.tblLayoutBody.Controls.Add(Me.tblLayoutConferencia, 0, 3)
        Me.tblLayoutBody.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tblLayoutBody.Location = New System.Drawing.Point(0, 0)
        Me.tblLayoutBody.Margin = New System.Windows.Forms.Padding(0)
        Me.tblLayoutBody.Name = "tblLayoutBody"
        Me.tblLayoutBody.RowCount = 6
        Me.tblLayoutBody.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 90.0!))
        Me.tblLayoutBody.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblLayoutBody.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblLayoutBody.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblLayoutBody.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 126.0!))
        Me.tblLayoutBody.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 59.0!))
        Me.tblLayoutBody.Size = New System.Drawing.Size(898, 568)
        Me.tblLayoutBody.TabIndex = 17
        '
        'pnlDicaLancamentoAvulso
        '
        Me.pnlDicaLancamentoAvulso.BackColor = System.Drawing.Color.White
        Me.pnlDicaLancamentoAvulso.Controls.Add(Me.Label1)
        Me.pnlDicaLancamentoAvulso.Controls.Add(Me.PictureBox1)
        Me.pnlDicaLancamentoAvulso.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlDicaLancamentoAvulso.Location = New System.Drawing.Point(0, 243)
        Me.pnlDicaLancamentoAvulso.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlDicaLancamentoAvulso.Name = "pnlDicaLancamentoAvulso"
        Me.pnlDicaLancamentoAvulso.Size = New System.Drawing.Size(898, 30)
        Me.pnlDicaLancamentoAvulso.TabIndex = 14
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(28, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(608, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Se houver algum erro no lançamento avulso de um item, reinicie o processo e faça " &
    "o carregamento da pré-venda novamente."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PictureBox1
        '
        Me.PictureBox1.Dock = System.Windows.Forms.DockStyle.Left
        Me.PictureBox1.Image = My.Resources.Resources.Capturar_removebg_preview
        Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox1.Margin = New System.Windows.Forms.Padding(0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(25, 30)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 1
        Me.PictureBox1.TabStop = False
        '
        'tblLayoutConferencia
        '
        Me.tblLayoutConferencia.ColumnCount = 1
        Me.tblLayoutConferencia.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblLayoutConferencia.Controls.Add(Me.pnlDicas, 0, 1)
        Me.tblLayoutConferencia.Controls.Add(Me.pnlConferenciaControles, 0, 0)
        Me.tblLayoutConferencia.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tblLayoutConferencia.Location = New System.Drawing.Point(0, 273)
        Me.tblLayoutConferencia.Margin = New System.Windows.Forms.Padding(0)
        Me.tblLayoutConferencia.Name = "tblLayoutConferencia"
        Me.tblLayoutConferencia.RowCount = 2
        Me.tblLayoutConferencia.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblLayoutConferencia.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tblLayoutConferencia.Size = New System.Drawing.Size(898, 110)
        Me.tblLayoutConferencia.TabIndex = 13
        '
        'pnlDicas
        '
        Me.pnlDicas.BackColor = System.Drawing.Color.White
        Me.pnlDicas.Controls.Add(Me.lblConferenciaDica)
        Me.pnlDicas.Controls.Add(Me.imgConferenciaDica)
        Me.pnlDicas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlDicas.Location = New System.Drawing.Point(0, 80)
        Me.pnlDicas.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlDicas.Name = "pnlDicas"
        Me.pnlDicas.Size = New System.Drawing.Size(898, 30)
        Me.pnlDicas.TabIndex = 1
        '
        'lblConferenciaDica
        '
        Me.lblConferenciaDica.AutoSize = True
        Me.lblConferenciaDica.ForeColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblConferenciaDica.Location = New System.Drawing.Point(28, 8)
        Me.lblConferenciaDica.Name = "lblConferenciaDica"
        Me.lblConferenciaDica.Size = New System.Drawing.Size(336, 13)
        Me.lblConferenciaDica.TabIndex = 0
        Me.lblConferenciaDica.Text = "A conferência só é realizada sobre os itens originados na pré-venda."
        Me.lblConferenciaDica.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'imgConferenciaDica
        '
        Me.imgConferenciaDica.Dock = System.Windows.Forms.DockStyle.Left
        Me.imgConferenciaDica.Image = My.Resources.Resources.Capturar_removebg_preview
        Me.imgConferenciaDica.Location = New System.Drawing.Point(0, 0)
        Me.imgConferenciaDica.Margin = New System.Windows.Forms.Padding(0)
        Me.imgConferenciaDica.Name = "imgConferenciaDica"
        Me.imgConferenciaDica.Size = New System.Drawing.Size(25, 30)
        Me.imgConferenciaDica.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.imgConferenciaDica.TabIndex = 1
        Me.imgConferenciaDica.TabStop = False
        '
        'pnlConferenciaControles
        '
        Me.pnlConferenciaControles.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlConferenciaControles.Controls.Add(Me.grpConferenciaStatus)
        Me.pnlConferenciaControles.Controls.Add(Me.grpConferenciaCheckoutProdutos)
        Me.pnlConferenciaControles.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlConferenciaControles.Location = New System.Drawing.Point(0, 0)
        Me.pnlConferenciaControles.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlConferenciaControles.Name = "pnlConferenciaControles"
        Me.pnlConferenciaControles.Size = New System.Drawing.Size(898, 80)
        Me.pnlConferenciaControles.TabIndex = 0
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
        Me.barraTitulo.MinimumSize = New System.Drawing.Size(0, 40)
        Me.barraTitulo.Name = "barraTitulo"
        Me.barraTitulo.Padding = New System.Windows.Forms.Padding(1)
        Me.barraTitulo.Size = New System.Drawing.Size(900, 40)
        Me.barraTitulo.TabIndex = 136
        Me.barraTitulo.Titulo = "Mireria Vendas | F4-Pré-Vendas | F5 - Pesquisa Preço | F6-Atualizar Cadastros"
        Me.barraTitulo.TituloVideo = ""
        Me.barraTitulo.VisibleAjuda = Alrarel.BarraDeTitulo.ViewOptions.Visible
        Me.barraTitulo.VisibleFechar = True
        Me.barraTitulo.VisibleIcone = True
        Me.barraTitulo.VisibleMaximizar = False
        Me.barraTitulo.VisibleVideo = Alrarel.BarraDeTitulo.ViewOptions.Visible
        '
        'menuStripDgvMercadoriasConferencia
        '
        Me.menuStripDgvMercadoriasConferencia.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.menuStripDgvMercadoriasConferencia.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItemRefazerConferenciaItem})
        Me.menuStripDgvMercadoriasConferencia.Name = "menuStripDgvMercadorias"
        Me.menuStripDgvMercadoriasConferencia.Size = New System.Drawing.Size(261, 30)
        '
        'MenuItemRefazerConferenciaItem
        '
        Me.MenuItemRefazerConferenciaItem.Image = My.Resources.Resources.btnRefazer
        Me.MenuItemRefazerConferenciaItem.Name = "MenuItemRefazerConferenciaItem"
        Me.MenuItemRefazerConferenciaItem.Size = New System.Drawing.Size(260, 26)
        Me.MenuItemRefazerConferenciaItem.Text = "Refazer conferência da mercadoria"
        '
        'grpLancamentoAvulso
        '
        Me.grpLancamentoAvulso.Controls.Add(Me.imgLancamentoAvulsoPrecoUnitarioAjuda)
        Me.grpLancamentoAvulso.Controls.Add(Me.imgLancamentoAvulsoQuantidadeAjuda)
        Me.grpLancamentoAvulso.Controls.Add(Me.txtLancamentoAvulsoTotalItem)
        Me.grpLancamentoAvulso.Controls.Add(Me.lblLancamentoAvulsoTotalItem)
        Me.grpLancamentoAvulso.Controls.Add(Me.txtLancamentoAvulsoPrecoUnitario)
        Me.grpLancamentoAvulso.Controls.Add(Me.lblLancamentoAvulsoPrecoUnitario)
        Me.grpLancamentoAvulso.Controls.Add(Me.txtLancamentoAvulsoQuantidade)
        Me.grpLancamentoAvulso.Controls.Add(Me.lblLancamentoAvulsoQuantidade)
        Me.grpLancamentoAvulso.Controls.Add(Me.txtLancamentoAvulsoPesquisa)
        Me.grpLancamentoAvulso.Controls.Add(Me.lblLancamentoAvulsoPesquisa)
        Me.grpLancamentoAvulso.CorDaBorda = System.Drawing.Color.Black
        Me.grpLancamentoAvulso.CorDeFundoDoTitulo = System.Drawing.Color.Transparent
        Me.grpLancamentoAvulso.Location = New System.Drawing.Point(15, 30)
        Me.grpLancamentoAvulso.Name = "grpLancamentoAvulso"
        Me.grpLancamentoAvulso.Size = New System.Drawing.Size(495, 57)
        Me.grpLancamentoAvulso.TabIndex = 19
        Me.grpLancamentoAvulso.TabStop = False
        Me.grpLancamentoAvulso.Text = "Lançamento avulso"
        '
        'imgLancamentoAvulsoPrecoUnitarioAjuda
        '
        Me.imgLancamentoAvulsoPrecoUnitarioAjuda.Image = My.Resources.Resources.help_16
        Me.imgLancamentoAvulsoPrecoUnitarioAjuda.Location = New System.Drawing.Point(345, 12)
        Me.imgLancamentoAvulsoPrecoUnitarioAjuda.Margin = New System.Windows.Forms.Padding(0)
        Me.imgLancamentoAvulsoPrecoUnitarioAjuda.Name = "imgLancamentoAvulsoPrecoUnitarioAjuda"
        Me.imgLancamentoAvulsoPrecoUnitarioAjuda.Size = New System.Drawing.Size(16, 16)
        Me.imgLancamentoAvulsoPrecoUnitarioAjuda.TabIndex = 28
        Me.imgLancamentoAvulsoPrecoUnitarioAjuda.TabStop = False
        '
        'imgLancamentoAvulsoQuantidadeAjuda
        '
        Me.imgLancamentoAvulsoQuantidadeAjuda.Image = My.Resources.Resources.help_16
        Me.imgLancamentoAvulsoQuantidadeAjuda.Location = New System.Drawing.Point(199, 12)
        Me.imgLancamentoAvulsoQuantidadeAjuda.Margin = New System.Windows.Forms.Padding(0)
        Me.imgLancamentoAvulsoQuantidadeAjuda.Name = "imgLancamentoAvulsoQuantidadeAjuda"
        Me.imgLancamentoAvulsoQuantidadeAjuda.Size = New System.Drawing.Size(16, 16)
        Me.imgLancamentoAvulsoQuantidadeAjuda.TabIndex = 27
        Me.imgLancamentoAvulsoQuantidadeAjuda.TabStop = False
        '
        'txtLancamentoAvulsoTotalItem
        '
        Me.txtLancamentoAvulsoTotalItem.BackColor = System.Drawing.Color.White
        Me.txtLancamentoAvulsoTotalItem.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtLancamentoAvulsoTotalItem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLancamentoAvulsoTotalItem.Location = New System.Drawing.Point(388, 30)
        Me.txtLancamentoAvulsoTotalItem.Name = "txtLancamentoAvulsoTotalItem"
        Me.txtLancamentoAvulsoTotalItem.ReadOnly = True
        Me.txtLancamentoAvulsoTotalItem.Size = New System.Drawing.Size(99, 21)
        Me.txtLancamentoAvulsoTotalItem.TabIndex = 25
        Me.txtLancamentoAvulsoTotalItem.TabStop = False
        Me.txtLancamentoAvulsoTotalItem.Text = "0,00"
        Me.txtLancamentoAvulsoTotalItem.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblLancamentoAvulsoTotalItem
        '
        Me.lblLancamentoAvulsoTotalItem.AutoSize = True
        Me.lblLancamentoAvulsoTotalItem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLancamentoAvulsoTotalItem.Location = New System.Drawing.Point(385, 15)
        Me.lblLancamentoAvulsoTotalItem.Name = "lblLancamentoAvulsoTotalItem"
        Me.lblLancamentoAvulsoTotalItem.Size = New System.Drawing.Size(67, 13)
        Me.lblLancamentoAvulsoTotalItem.TabIndex = 26
        Me.lblLancamentoAvulsoTotalItem.Text = "Total Item"
        '
        'txtLancamentoAvulsoPrecoUnitario
        '
        Me.txtLancamentoAvulsoPrecoUnitario.BackColor = System.Drawing.Color.White
        Me.txtLancamentoAvulsoPrecoUnitario.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtLancamentoAvulsoPrecoUnitario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLancamentoAvulsoPrecoUnitario.Location = New System.Drawing.Point(260, 30)
        Me.txtLancamentoAvulsoPrecoUnitario.Name = "txtLancamentoAvulsoPrecoUnitario"
        Me.txtLancamentoAvulsoPrecoUnitario.ReadOnly = True
        Me.txtLancamentoAvulsoPrecoUnitario.Size = New System.Drawing.Size(99, 21)
        Me.txtLancamentoAvulsoPrecoUnitario.TabIndex = 23
        Me.txtLancamentoAvulsoPrecoUnitario.TabStop = False
        Me.txtLancamentoAvulsoPrecoUnitario.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblLancamentoAvulsoPrecoUnitario
        '
        Me.lblLancamentoAvulsoPrecoUnitario.AutoSize = True
        Me.lblLancamentoAvulsoPrecoUnitario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLancamentoAvulsoPrecoUnitario.Location = New System.Drawing.Point(257, 15)
        Me.lblLancamentoAvulsoPrecoUnitario.Name = "lblLancamentoAvulsoPrecoUnitario"
        Me.lblLancamentoAvulsoPrecoUnitario.Size = New System.Drawing.Size(87, 13)
        Me.lblLancamentoAvulsoPrecoUnitario.TabIndex = 24
        Me.lblLancamentoAvulsoPrecoUnitario.Text = "Preço Unitário"
        '
        'txtLancamentoAvulsoQuantidade
        '
        Me.txtLancamentoAvulsoQuantidade.BackColor = System.Drawing.Color.White
        Me.txtLancamentoAvulsoQuantidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLancamentoAvulsoQuantidade.Location = New System.Drawing.Point(132, 30)
        Me.txtLancamentoAvulsoQuantidade.Name = "txtLancamentoAvulsoQuantidade"
        Me.txtLancamentoAvulsoQuantidade.ReadOnly = True
        Me.txtLancamentoAvulsoQuantidade.Size = New System.Drawing.Size(99, 21)
        Me.txtLancamentoAvulsoQuantidade.TabIndex = 21
        Me.txtLancamentoAvulsoQuantidade.TabStop = False
        Me.txtLancamentoAvulsoQuantidade.Text = "1"
        '
        'lblLancamentoAvulsoQuantidade
        '
        Me.lblLancamentoAvulsoQuantidade.AutoSize = True
        Me.lblLancamentoAvulsoQuantidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLancamentoAvulsoQuantidade.Location = New System.Drawing.Point(129, 15)
        Me.lblLancamentoAvulsoQuantidade.Name = "lblLancamentoAvulsoQuantidade"
        Me.lblLancamentoAvulsoQuantidade.Size = New System.Drawing.Size(72, 13)
        Me.lblLancamentoAvulsoQuantidade.TabIndex = 22
        Me.lblLancamentoAvulsoQuantidade.Text = "Quantidade"
        '
        'txtLancamentoAvulsoPesquisa
        '
        Me.txtLancamentoAvulsoPesquisa.BackColor = System.Drawing.Color.White
        Me.txtLancamentoAvulsoPesquisa.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtLancamentoAvulsoPesquisa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLancamentoAvulsoPesquisa.Location = New System.Drawing.Point(7, 30)
        Me.txtLancamentoAvulsoPesquisa.Name = "txtLancamentoAvulsoPesquisa"
        Me.txtLancamentoAvulsoPesquisa.Size = New System.Drawing.Size(99, 21)
        Me.txtLancamentoAvulsoPesquisa.TabIndex = 0
        '
        'lblLancamentoAvulsoPesquisa
        '
        Me.lblLancamentoAvulsoPesquisa.AutoSize = True
        Me.lblLancamentoAvulsoPesquisa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLancamentoAvulsoPesquisa.Location = New System.Drawing.Point(4, 15)
        Me.lblLancamentoAvulsoPesquisa.Name = "lblLancamentoAvulsoPesquisa"
        Me.lblLancamentoAvulsoPesquisa.Size = New System.Drawing.Size(102, 13)
        Me.lblLancamentoAvulsoPesquisa.TabIndex = 20
        Me.lblLancamentoAvulsoPesquisa.Text = "Código de Barras"
        '
        'grpConferenciaStatus
        '
        Me.grpConferenciaStatus.Controls.Add(Me.lblConferenciaLancamentoAvulso)
        Me.grpConferenciaStatus.Controls.Add(Me.lblConferenciaDivergente)
        Me.grpConferenciaStatus.Controls.Add(Me.lblConferenciaConferido)
        Me.grpConferenciaStatus.Controls.Add(Me.lblConferenciaNaoConferido)
        Me.grpConferenciaStatus.Controls.Add(Me.imgConferenciaLedLaranja)
        Me.grpConferenciaStatus.Controls.Add(Me.imgConferenciaLedVermelho)
        Me.grpConferenciaStatus.Controls.Add(Me.imgConferenciaLedVerde)
        Me.grpConferenciaStatus.Controls.Add(Me.imgConferenciaLedCinza)
        Me.grpConferenciaStatus.CorDaBorda = System.Drawing.Color.Black
        Me.grpConferenciaStatus.CorDeFundoDoTitulo = System.Drawing.Color.Gainsboro
        Me.grpConferenciaStatus.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.grpConferenciaStatus.Location = New System.Drawing.Point(586, 3)
        Me.grpConferenciaStatus.Name = "grpConferenciaStatus"
        Me.grpConferenciaStatus.Size = New System.Drawing.Size(301, 67)
        Me.grpConferenciaStatus.TabIndex = 12
        Me.grpConferenciaStatus.TabStop = False
        Me.grpConferenciaStatus.Text = "Status:"
        '
        'lblConferenciaLancamentoAvulso
        '
        Me.lblConferenciaLancamentoAvulso.AutoSize = True
        Me.lblConferenciaLancamentoAvulso.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblConferenciaLancamentoAvulso.Location = New System.Drawing.Point(175, 48)
        Me.lblConferenciaLancamentoAvulso.Name = "lblConferenciaLancamentoAvulso"
        Me.lblConferenciaLancamentoAvulso.Size = New System.Drawing.Size(118, 13)
        Me.lblConferenciaLancamentoAvulso.TabIndex = 9
        Me.lblConferenciaLancamentoAvulso.Text = "Lançamento Avulso"
        '
        'lblConferenciaDivergente
        '
        Me.lblConferenciaDivergente.AutoSize = True
        Me.lblConferenciaDivergente.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblConferenciaDivergente.Location = New System.Drawing.Point(175, 26)
        Me.lblConferenciaDivergente.Name = "lblConferenciaDivergente"
        Me.lblConferenciaDivergente.Size = New System.Drawing.Size(70, 13)
        Me.lblConferenciaDivergente.TabIndex = 8
        Me.lblConferenciaDivergente.Text = "Divergente"
        '
        'lblConferenciaConferido
        '
        Me.lblConferenciaConferido.AutoSize = True
        Me.lblConferenciaConferido.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblConferenciaConferido.Location = New System.Drawing.Point(31, 48)
        Me.lblConferenciaConferido.Name = "lblConferenciaConferido"
        Me.lblConferenciaConferido.Size = New System.Drawing.Size(61, 13)
        Me.lblConferenciaConferido.TabIndex = 7
        Me.lblConferenciaConferido.Text = "Conferido"
        '
        'lblConferenciaNaoConferido
        '
        Me.lblConferenciaNaoConferido.AutoSize = True
        Me.lblConferenciaNaoConferido.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblConferenciaNaoConferido.Location = New System.Drawing.Point(31, 26)
        Me.lblConferenciaNaoConferido.Name = "lblConferenciaNaoConferido"
        Me.lblConferenciaNaoConferido.Size = New System.Drawing.Size(85, 13)
        Me.lblConferenciaNaoConferido.TabIndex = 6
        Me.lblConferenciaNaoConferido.Text = "Não Conferido"
        '
        'imgConferenciaLedLaranja
        '
        Me.imgConferenciaLedLaranja.Image = My.Resources.Resources.led_circle_blue_low
        Me.imgConferenciaLedLaranja.Location = New System.Drawing.Point(148, 42)
        Me.imgConferenciaLedLaranja.Margin = New System.Windows.Forms.Padding(0)
        Me.imgConferenciaLedLaranja.Name = "imgConferenciaLedLaranja"
        Me.imgConferenciaLedLaranja.Size = New System.Drawing.Size(24, 22)
        Me.imgConferenciaLedLaranja.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.imgConferenciaLedLaranja.TabIndex = 5
        Me.imgConferenciaLedLaranja.TabStop = False
        '
        'imgConferenciaLedVermelho
        '
        Me.imgConferenciaLedVermelho.Image = My.Resources.Resources.led_circle_red_low
        Me.imgConferenciaLedVermelho.Location = New System.Drawing.Point(148, 20)
        Me.imgConferenciaLedVermelho.Margin = New System.Windows.Forms.Padding(0)
        Me.imgConferenciaLedVermelho.Name = "imgConferenciaLedVermelho"
        Me.imgConferenciaLedVermelho.Size = New System.Drawing.Size(24, 22)
        Me.imgConferenciaLedVermelho.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.imgConferenciaLedVermelho.TabIndex = 4
        Me.imgConferenciaLedVermelho.TabStop = False
        '
        'imgConferenciaLedVerde
        '
        Me.imgConferenciaLedVerde.Image = My.Resources.Resources.led_circle_green_low
        Me.imgConferenciaLedVerde.Location = New System.Drawing.Point(4, 42)
        Me.imgConferenciaLedVerde.Margin = New System.Windows.Forms.Padding(0)
        Me.imgConferenciaLedVerde.Name = "imgConferenciaLedVerde"
        Me.imgConferenciaLedVerde.Size = New System.Drawing.Size(24, 22)
        Me.imgConferenciaLedVerde.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.imgConferenciaLedVerde.TabIndex = 3
        Me.imgConferenciaLedVerde.TabStop = False
        '
        'imgConferenciaLedCinza
        '
        Me.imgConferenciaLedCinza.Image = My.Resources.Resources.led_circle_grey_low
        Me.imgConferenciaLedCinza.Location = New System.Drawing.Point(4, 20)
        Me.imgConferenciaLedCinza.Margin = New System.Windows.Forms.Padding(0)
        Me.imgConferenciaLedCinza.Name = "imgConferenciaLedCinza"
        Me.imgConferenciaLedCinza.Size = New System.Drawing.Size(24, 22)
        Me.imgConferenciaLedCinza.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.imgConferenciaLedCinza.TabIndex = 2
        Me.imgConferenciaLedCinza.TabStop = False
        '
        'grpConferenciaCheckoutProdutos
        '
        Me.grpConferenciaCheckoutProdutos.Controls.Add(Me.txtConferenciaQuantidade)
        Me.grpConferenciaCheckoutProdutos.Controls.Add(Me.lblConferenciaQuantidade)
        Me.grpConferenciaCheckoutProdutos.Controls.Add(Me.txtConferenciaCodigoBarras)
        Me.grpConferenciaCheckoutProdutos.Controls.Add(Me.lblConferenciaCodigoBarras)
        Me.grpConferenciaCheckoutProdutos.CorDaBorda = System.Drawing.Color.Black
        Me.grpConferenciaCheckoutProdutos.CorDeFundoDoTitulo = System.Drawing.Color.Gainsboro
        Me.grpConferenciaCheckoutProdutos.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.grpConferenciaCheckoutProdutos.Location = New System.Drawing.Point(3, 3)
        Me.grpConferenciaCheckoutProdutos.Name = "grpConferenciaCheckoutProdutos"
        Me.grpConferenciaCheckoutProdutos.Size = New System.Drawing.Size(584, 67)
        Me.grpConferenciaCheckoutProdutos.TabIndex = 0
        Me.grpConferenciaCheckoutProdutos.TabStop = False
        Me.grpConferenciaCheckoutProdutos.Text = "Checkout das mercadorias:"
        '
        'txtConferenciaQuantidade
        '
        Me.txtConferenciaQuantidade.Location = New System.Drawing.Point(474, 32)
        Me.txtConferenciaQuantidade.Name = "txtConferenciaQuantidade"
        Me.txtConferenciaQuantidade.Size = New System.Drawing.Size(83, 24)
        Me.txtConferenciaQuantidade.TabIndex = 1
        Me.txtConferenciaQuantidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblConferenciaQuantidade
        '
        Me.lblConferenciaQuantidade.AutoSize = True
        Me.lblConferenciaQuantidade.BackColor = System.Drawing.Color.Transparent
        Me.lblConferenciaQuantidade.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConferenciaQuantidade.Location = New System.Drawing.Point(359, 32)
        Me.lblConferenciaQuantidade.Name = "lblConferenciaQuantidade"
        Me.lblConferenciaQuantidade.Size = New System.Drawing.Size(109, 19)
        Me.lblConferenciaQuantidade.TabIndex = 10
        Me.lblConferenciaQuantidade.Text = "Quantidade:"
        '
        'txtConferenciaCodigoBarras
        '
        Me.txtConferenciaCodigoBarras.Location = New System.Drawing.Point(175, 32)
        Me.txtConferenciaCodigoBarras.Name = "txtConferenciaCodigoBarras"
        Me.txtConferenciaCodigoBarras.Size = New System.Drawing.Size(175, 24)
        Me.txtConferenciaCodigoBarras.TabIndex = 0
        '
        'lblConferenciaCodigoBarras
        '
        Me.lblConferenciaCodigoBarras.AutoSize = True
        Me.lblConferenciaCodigoBarras.BackColor = System.Drawing.Color.Transparent
        Me.lblConferenciaCodigoBarras.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConferenciaCodigoBarras.Location = New System.Drawing.Point(5, 32)
        Me.lblConferenciaCodigoBarras.Name = "lblConferenciaCodigoBarras"
        Me.lblConferenciaCodigoBarras.Size = New System.Drawing.Size(154, 19)
        Me.lblConferenciaCodigoBarras.TabIndex = 8
        Me.lblConferenciaCodigoBarras.Text = "Código de Barras:"
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.HeaderText = "Código"
        Me.DataGridViewTextBoxColumn1.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn1.Width = 60
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.HeaderText = "Referência"
        Me.DataGridViewTextBoxColumn2.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        Me.DataGridViewTextBoxColumn2.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn2.Visible = False
        Me.DataGridViewTextBoxColumn2.Width = 125
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.HeaderText = "Mercadoria"
        Me.DataGridViewTextBoxColumn3.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        Me.DataGridViewTextBoxColumn3.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn3.Width = 280
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.HeaderText = "Und Medida"
        Me.DataGridViewTextBoxColumn4.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        Me.DataGridViewTextBoxColumn4.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn4.Width = 125
        '
        'DataGridViewTextBoxColumn5
        '
        DataGridViewCellStyle1.Format = "N3"
        DataGridViewCellStyle1.NullValue = Nothing
        Me.DataGridViewTextBoxColumn5.DefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridViewTextBoxColumn5.HeaderText = "Quantidade"
        Me.DataGridViewTextBoxColumn5.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.ReadOnly = True
        Me.DataGridViewTextBoxColumn5.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn5.Width = 80
        '
        'DataGridViewTextBoxColumn6
        '
        DataGridViewCellStyle2.Format = "N2"
        Me.DataGridViewTextBoxColumn6.DefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridViewTextBoxColumn6.HeaderText = "Desc./Acres."
        Me.DataGridViewTextBoxColumn6.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.ReadOnly = True
        Me.DataGridViewTextBoxColumn6.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn6.Width = 125
        '
        'DataGridViewTextBoxColumn7
        '
        DataGridViewCellStyle3.Format = "N2"
        DataGridViewCellStyle3.NullValue = Nothing
        Me.DataGridViewTextBoxColumn7.DefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridViewTextBoxColumn7.HeaderText = "Preço"
        Me.DataGridViewTextBoxColumn7.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.ReadOnly = True
        Me.DataGridViewTextBoxColumn7.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn7.Width = 70
        '
        'DataGridViewTextBoxColumn8
        '
        DataGridViewCellStyle4.Format = "N2"
        DataGridViewCellStyle4.NullValue = Nothing
        Me.DataGridViewTextBoxColumn8.DefaultCellStyle = DataGridViewCellStyle4
        Me.DataGridViewTextBoxColumn8.HeaderText = "Total"
        Me.DataGridViewTextBoxColumn8.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        Me.DataGridViewTextBoxColumn8.ReadOnly = True
        Me.DataGridViewTextBoxColumn8.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn8.Width = 80
        '
        'DataGridViewTextBoxColumn9
        '
        DataGridViewCellStyle5.Format = "N2"
        Me.DataGridViewTextBoxColumn9.DefaultCellStyle = DataGridViewCellStyle5
        Me.DataGridViewTextBoxColumn9.HeaderText = "Preço"
        Me.DataGridViewTextBoxColumn9.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn9.Name = "DataGridViewTextBoxColumn9"
        Me.DataGridViewTextBoxColumn9.ReadOnly = True
        Me.DataGridViewTextBoxColumn9.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn9.Visible = False
        Me.DataGridViewTextBoxColumn9.Width = 125
        '
        'frmTelaCaixa
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(900, 610)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.barraTitulo)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximumSize = New System.Drawing.Size(900, 610)
        Me.MinimumSize = New System.Drawing.Size(810, 610)
        Me.Name = "frmTelaCaixa"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Mireria Vendas | F6-Atualizar cadastros"
        CType(Me.dgvMercadorias, System.ComponentModel.ISupportInitialize).EndInit()
        Me.menuStripDgvMercadorias.ResumeLayout(False)
        Me.pnlTotalValues.ResumeLayout(False)
        Me.pnlTotalValues.PerformLayout()
        Me.pnlHeader.ResumeLayout(False)
        Me.pnlHeader.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.tblLayoutButtons.ResumeLayout(False)
        Me.tblLayoutBody.ResumeLayout(False)
        Me.pnlDicaLancamentoAvulso.ResumeLayout(False)
        Me.pnlDicaLancamentoAvulso.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tblLayoutConferencia.ResumeLayout(False)
        Me.pnlDicas.ResumeLayout(False)
        Me.pnlDicas.PerformLayout()
        CType(Me.imgConferenciaDica, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlConferenciaControles.ResumeLayout(False)
        Me.menuStripDgvMercadoriasConferencia.ResumeLayout(False)
        Me.grpLancamentoAvulso.ResumeLayout(False)
        Me.grpLancamentoAvulso.PerformLayout()
        CType(Me.imgLancamentoAvulsoPrecoUnitarioAjuda, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgLancamentoAvulsoQuantidadeAjuda, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpConferenciaStatus.ResumeLayout(False)
        Me.grpConferenciaStatus.PerformLayout()
        CType(Me.imgConferenciaLedLaranja, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgConferenciaLedVermelho, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgConferenciaLedVerde, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgConferenciaLedCinza, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpConferenciaCheckoutProdutos.ResumeLayout(False)
        Me.grpConferenciaCheckoutProdutos.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
