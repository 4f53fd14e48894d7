Partial Class frmVendasCaixaFechamento
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmVendasCaixaFechamento))
        Me.pnlPagamento = New System.Windows.Forms.Panel()
        Me.lblAtalho = New System.Windows.Forms.Label()
        Me.TableLayoutPanelBotoesRodape = New System.Windows.Forms.TableLayoutPanel()
        Me.pnBotoesFinalizacao = New System.Windows.Forms.Panel()
        Me.btnFinalizar = New System.Windows.Forms.Button()
        Me.btnVoltar = New System.Windows.Forms.Button()
        Me.lbCbCartaoPOS = New System.Windows.Forms.Label()
        Me.cbCartaoPOS = New System.Windows.Forms.ComboBox()
        Me.txtParcelasCartao = New System.Windows.Forms.TextBox()
        Me.txtValorPagamento = New System.Windows.Forms.TextBox()
        Me.lbValorPagamento = New System.Windows.Forms.Label()
        Me.pnlDesconto = New System.Windows.Forms.Panel()
        Me.btnCupomDesconto = New System.Windows.Forms.Button()
        Me.btnQueroBonus = New System.Windows.Forms.Button()
        Me.lbTooltip = New System.Windows.Forms.Label()
        Me.lbSubTotal = New System.Windows.Forms.Label()
        Me.lbDesc3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtDescPercentual = New System.Windows.Forms.TextBox()
        Me.lbDesc2 = New System.Windows.Forms.Label()
        Me.txtDescValor = New System.Windows.Forms.TextBox()
        Me.lbDesc1 = New System.Windows.Forms.Label()
        Me.ToolTipDesconto = New System.Windows.Forms.ToolTip(Me.components)
        Me.pnLegendas = New System.Windows.Forms.Panel()
        Me.tbLegendasPagamentos = New System.Windows.Forms.TableLayoutPanel()
        Me.lbValorRestanteValor = New System.Windows.Forms.Label()
        Me.lblValorPago = New System.Windows.Forms.Label()
        Me.lbValorPagoValor = New System.Windows.Forms.Label()
        Me.lblValorRestante = New System.Windows.Forms.Label()
        Me.lblTaxaServico = New System.Windows.Forms.Label()
        Me.lblTaxaServicoValor = New System.Windows.Forms.Label()
        Me.pnTotaisCabecalho = New System.Windows.Forms.Panel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lbTroco = New System.Windows.Forms.Label()
        Me.lbTotal = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lbTEFApiStatus = New System.Windows.Forms.Label()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.lbModoPresente = New System.Windows.Forms.Label()
        Me.TableLayoutPanelPrincipal = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanelMeio = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanelValores = New System.Windows.Forms.TableLayoutPanel()
        Me.dgvPagamento = New CalraRio.Mireria.DataGridPagamento(Me.components)
        Me.ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Descricao = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ValorPago = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NomeCartao = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Parcelas = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NumeroDoc = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Prazo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Vencimento = New CalraRio.Mireria.Util.Controles.CalendarColumn()
        Me.Lacrar = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnPos = New CalraRio.Mireria.DataGridViewDisableButtonColumn()
        Me.pnValoresRodape = New System.Windows.Forms.Panel()
        Me.chkImprimirFichaConsumo = New JCS.ToggleSwitch()
        Me.lblImprimirFichaConsumo = New System.Windows.Forms.Label()
        Me.lbAcessoRemoto = New System.Windows.Forms.Label()
        Me.MeuTeclado = New CalraRio.Mireria.Teclado()
        Me.pnAtalhos = New System.Windows.Forms.Panel()
        Me.lbAtalhos = New System.Windows.Forms.Label()
        Me.TableLayoutPanelPagamentos = New System.Windows.Forms.TableLayoutPanel()
        Me.barraTitulo = New Alrarel.BarraDeTitulo.BarraTitulo()
        Me.painelAguarde = New System.Windows.Forms.Panel()
        Me.lblAguarde = New System.Windows.Forms.Label()
        Me.picLoading = New System.Windows.Forms.PictureBox()
        Me.bgwClienteSaldo = New System.ComponentModel.BackgroundWorker()
        Me.pnlPagamento.SuspendLayout()
        Me.TableLayoutPanelBotoesRodape.SuspendLayout()
        Me.pnBotoesFinalizacao.SuspendLayout()
        Me.pnlDesconto.SuspendLayout()
        Me.pnLegendas.SuspendLayout()
        Me.tbLegendasPagamentos.SuspendLayout()
        Me.pnTotaisCabecalho.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanelPrincipal.SuspendLayout()
        Me.TableLayoutPanelMeio.SuspendLayout()
        Me.TableLayoutPanelValores.SuspendLayout()
        CType(Me.dgvPagamento, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnValoresRodape.SuspendLayout()
        Me.pnAtalhos.SuspendLayout()
        Me.TableLayoutPanelPagamentos.SuspendLayout()
        Me.painelAguarde.SuspendLayout()
        CType(Me.picLoading, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlPagamento
        '
        Me.pnlPagamento.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.pnlPagamento.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlPagamento.Controls.Add(Me.lblAtalho)
        Me.pnlPagamento.Controls.Add(Me.TableLayoutPanelBotoesRodape)
        Me.pnlPagamento.Controls.Add(Me.lbCbCartaoPOS)
        Me.pnlPagamento.Controls.Add(Me.cbCartaoPOS)
        Me.pnlPagamento.Controls.Add(Me.txtParcelasCartao)
        Me.pnlPagamento.Controls.Add(Me.txtValorPagamento)
        Me.pnlPagamento.Controls.Add(Me.lbValorPagamento)
        Me.pnlPagamento.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlPagamento.Location = New System.Drawing.Point(0, 0)
        Me.pnlPagamento.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlPagamento.Name = "pnlPagamento"
        Me.pnlPagamento.Size = New System.Drawing.Size(413, 520)
        Me.pnlPagamento.TabIndex = 0
        Me.pnlPagamento.Tag = """PanelPagamento"""
        '
        'lblAtalho
        '
        Me.lblAtalho.AutoSize = True
        Me.lblAtalho.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAtalho.Location = New System.Drawing.Point(365, 9)
        Me.lblAtalho.Name = "lblAtalho"
        Me.lblAtalho.Size = New System.Drawing.Size(0, 17)
        Me.lblAtalho.TabIndex = 11
        '
        'TableLayoutPanelBotoesRodape
        '
        Me.TableLayoutPanelBotoesRodape.ColumnCount = 1
        Me.TableLayoutPanelBotoesRodape.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanelBotoesRodape.Controls.Add(Me.pnBotoesFinalizacao, 0, 0)
        Me.TableLayoutPanelBotoesRodape.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TableLayoutPanelBotoesRodape.Location = New System.Drawing.Point(0, 447)
        Me.TableLayoutPanelBotoesRodape.Name = "TableLayoutPanelBotoesRodape"
        Me.TableLayoutPanelBotoesRodape.RowCount = 1
        Me.TableLayoutPanelBotoesRodape.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanelBotoesRodape.Size = New System.Drawing.Size(411, 71)
        Me.TableLayoutPanelBotoesRodape.TabIndex = 10
        '
        'pnBotoesFinalizacao
        '
        Me.pnBotoesFinalizacao.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.pnBotoesFinalizacao.Controls.Add(Me.btnFinalizar)
        Me.pnBotoesFinalizacao.Controls.Add(Me.btnVoltar)
        Me.pnBotoesFinalizacao.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnBotoesFinalizacao.Location = New System.Drawing.Point(3, 0)
        Me.pnBotoesFinalizacao.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.pnBotoesFinalizacao.Name = "pnBotoesFinalizacao"
        Me.pnBotoesFinalizacao.Size = New System.Drawing.Size(405, 68)
        Me.pnBotoesFinalizacao.TabIndex = 1
        '
        'btnFinalizar
        '
        Me.btnFinalizar.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnFinalizar.BackColor = System.Drawing.Color.FromArgb(CType(CType(88, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(110, Byte), Integer))
        Me.btnFinalizar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnFinalizar.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFinalizar.ForeColor = System.Drawing.Color.White
        Me.btnFinalizar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnFinalizar.Location = New System.Drawing.Point(228, 17)
        Me.btnFinalizar.Name = "btnFinalizar"
        Me.btnFinalizar.Size = New System.Drawing.Size(153, 41)
        Me.btnFinalizar.TabIndex = 199
        Me.btnFinalizar.Text = "F9-Finalizar"
        Me.btnFinalizar.UseVisualStyleBackColor = False
        '
        'btnVoltar
        '
        Me.btnVoltar.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnVoltar.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(78, Byte), Integer), CType(CType(50, Byte), Integer))
        Me.btnVoltar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnVoltar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnVoltar.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnVoltar.ForeColor = System.Drawing.Color.White
        Me.btnVoltar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnVoltar.Location = New System.Drawing.Point(24, 17)
        Me.btnVoltar.Name = "btnVoltar"
        Me.btnVoltar.Size = New System.Drawing.Size(153, 41)
        Me.btnVoltar.TabIndex = 200
        Me.btnVoltar.TabStop = False
        Me.btnVoltar.Text = "Esc-Voltar"
        Me.btnVoltar.UseVisualStyleBackColor = False
        '
        'lbCbCartaoPOS
        '
        Me.lbCbCartaoPOS.AutoSize = True
        Me.lbCbCartaoPOS.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbCbCartaoPOS.Location = New System.Drawing.Point(2, 41)
        Me.lbCbCartaoPOS.Name = "lbCbCartaoPOS"
        Me.lbCbCartaoPOS.Size = New System.Drawing.Size(132, 27)
        Me.lbCbCartaoPOS.TabIndex = 9
        Me.lbCbCartaoPOS.Text = "BANDEIRA"
        Me.lbCbCartaoPOS.Visible = False
        '
        'cbCartaoPOS
        '
        Me.cbCartaoPOS.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cbCartaoPOS.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbCartaoPOS.DisplayMember = "CartãoCrédito"
        Me.cbCartaoPOS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbCartaoPOS.DropDownWidth = 270
        Me.cbCartaoPOS.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cbCartaoPOS.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbCartaoPOS.FormattingEnabled = True
        Me.cbCartaoPOS.Location = New System.Drawing.Point(176, 41)
        Me.cbCartaoPOS.Name = COMBO_POS
        Me.cbCartaoPOS.Size = New System.Drawing.Size(186, 33)
        Me.cbCartaoPOS.TabIndex = 1
        Me.cbCartaoPOS.Tag = ""
        Me.cbCartaoPOS.ValueMember = "CartãoCrédito"
        Me.cbCartaoPOS.Visible = False
        '
        'txtParcelasCartao
        '
        Me.txtParcelasCartao.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtParcelasCartao.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtParcelasCartao.Location = New System.Drawing.Point(368, 41)
        Me.txtParcelasCartao.MaxLength = 2
        Me.txtParcelasCartao.Name = CONTROLE_POS
        Me.txtParcelasCartao.Size = New System.Drawing.Size(36, 33)
        Me.txtParcelasCartao.TabIndex = 1
        Me.txtParcelasCartao.Visible = False
        '
        'txtValorPagamento
        '
        Me.txtValorPagamento.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtValorPagamento.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtValorPagamento.Location = New System.Drawing.Point(176, 2)
        Me.txtValorPagamento.Name = "txtValorPagamento"
        Me.txtValorPagamento.Size = New System.Drawing.Size(186, 33)
        Me.txtValorPagamento.TabIndex = 1
        Me.ToolTipDesconto.SetToolTip(Me.txtValorPagamento, "Use a tecla ""-"" para selecionar o valor")
        Me.txtValorPagamento.Visible = False
        '
        'lbValorPagamento
        '
        Me.lbValorPagamento.BackColor = System.Drawing.Color.Gray
        Me.lbValorPagamento.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbValorPagamento.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbValorPagamento.Location = New System.Drawing.Point(0, 2)
        Me.lbValorPagamento.Name = "lbValorPagamento"
        Me.lbValorPagamento.Size = New System.Drawing.Size(177, 33)
        Me.lbValorPagamento.TabIndex = 0
        Me.lbValorPagamento.Text = "[Forma]"
        Me.lbValorPagamento.Visible = False
        '
        'pnlDesconto
        '
        Me.pnlDesconto.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.pnlDesconto.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlDesconto.Controls.Add(Me.btnCupomDesconto)
        Me.pnlDesconto.Controls.Add(Me.btnQueroBonus)
        Me.pnlDesconto.Controls.Add(Me.lbTooltip)
        Me.pnlDesconto.Controls.Add(Me.lbSubTotal)
        Me.pnlDesconto.Controls.Add(Me.lbDesc3)
        Me.pnlDesconto.Controls.Add(Me.Label4)
        Me.pnlDesconto.Controls.Add(Me.txtDescPercentual)
        Me.pnlDesconto.Controls.Add(Me.lbDesc2)
        Me.pnlDesconto.Controls.Add(Me.txtDescValor)
        Me.pnlDesconto.Controls.Add(Me.lbDesc1)
        Me.pnlDesconto.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlDesconto.Location = New System.Drawing.Point(3, 0)
        Me.pnlDesconto.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.pnlDesconto.Name = "pnlDesconto"
        Me.pnlDesconto.Size = New System.Drawing.Size(597, 82)
        Me.pnlDesconto.TabIndex = 4
        '
        'btnCupomDesconto
        '
        Me.btnCupomDesconto.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.btnCupomDesconto.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCupomDesconto.Image = My.Resources.Resources.coupon_25
        Me.btnCupomDesconto.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCupomDesconto.Location = New System.Drawing.Point(416, 41)
        Me.btnCupomDesconto.Name = "btnCupomDesconto"
        Me.btnCupomDesconto.Size = New System.Drawing.Size(176, 36)
        Me.btnCupomDesconto.TabIndex = 9
        Me.btnCupomDesconto.Text = "F11 - Cupom de Desconto"
        Me.btnCupomDesconto.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCupomDesconto.UseVisualStyleBackColor = True
        Me.btnCupomDesconto.Visible = False
        '
        'btnQueroBonus
        '
        Me.btnQueroBonus.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.btnQueroBonus.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnQueroBonus.Image = My.Resources.Resources.bonus_25
        Me.btnQueroBonus.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnQueroBonus.Location = New System.Drawing.Point(416, 3)
        Me.btnQueroBonus.Name = "btnQueroBonus"
        Me.btnQueroBonus.Size = New System.Drawing.Size(176, 36)
        Me.btnQueroBonus.TabIndex = 8
        Me.btnQueroBonus.Text = "F8 - Quero Bônus Club"
        Me.btnQueroBonus.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnQueroBonus.UseVisualStyleBackColor = True
        Me.btnQueroBonus.Visible = False
        '
        'lbTooltip
        '
        Me.lbTooltip.AutoSize = True
        Me.lbTooltip.Location = New System.Drawing.Point(361, 31)
        Me.lbTooltip.Name = "lbTooltip"
        Me.lbTooltip.Size = New System.Drawing.Size(0, 13)
        Me.lbTooltip.TabIndex = 7
        '
        'lbSubTotal
        '
        Me.lbSubTotal.AutoSize = True
        Me.lbSubTotal.BackColor = System.Drawing.Color.Transparent
        Me.lbSubTotal.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lbSubTotal.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbSubTotal.Location = New System.Drawing.Point(97, 9)
        Me.lbSubTotal.Name = "lbSubTotal"
        Me.lbSubTotal.Size = New System.Drawing.Size(44, 19)
        Me.lbSubTotal.TabIndex = 6
        Me.lbSubTotal.Text = "0,00"
        '
        'lbDesc3
        '
        Me.lbDesc3.AutoSize = True
        Me.lbDesc3.BackColor = System.Drawing.Color.Transparent
        Me.lbDesc3.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbDesc3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbDesc3.Location = New System.Drawing.Point(235, 33)
        Me.lbDesc3.Name = "lbDesc3"
        Me.lbDesc3.Size = New System.Drawing.Size(28, 19)
        Me.lbDesc3.TabIndex = 4
        Me.lbDesc3.Text = "%"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(5, 9)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(89, 19)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "Sub-Total"
        '
        'txtDescPercentual
        '
        Me.txtDescPercentual.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDescPercentual.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDescPercentual.Location = New System.Drawing.Point(270, 31)
        Me.txtDescPercentual.Name = "txtDescPercentual"
        Me.txtDescPercentual.ShortcutsEnabled = False
        Me.txtDescPercentual.Size = New System.Drawing.Size(88, 27)
        Me.txtDescPercentual.TabIndex = 3
        Me.txtDescPercentual.TabStop = False
        Me.txtDescPercentual.Text = "0,00"
        '
        'lbDesc2
        '
        Me.lbDesc2.AutoSize = True
        Me.lbDesc2.BackColor = System.Drawing.Color.Transparent
        Me.lbDesc2.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbDesc2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbDesc2.Location = New System.Drawing.Point(115, 33)
        Me.lbDesc2.Name = "lbDesc2"
        Me.lbDesc2.Size = New System.Drawing.Size(19, 19)
        Me.lbDesc2.TabIndex = 2
        Me.lbDesc2.Text = "$"
        '
        'txtDescValor
        '
        Me.txtDescValor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDescValor.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDescValor.Location = New System.Drawing.Point(140, 31)
        Me.txtDescValor.Name = "txtDescValor"
        Me.txtDescValor.ShortcutsEnabled = False
        Me.txtDescValor.Size = New System.Drawing.Size(89, 27)
        Me.txtDescValor.TabIndex = 1
        Me.txtDescValor.TabStop = False
        Me.txtDescValor.Text = "0,00"
        '
        'lbDesc1
        '
        Me.lbDesc1.AutoSize = True
        Me.lbDesc1.BackColor = System.Drawing.Color.Transparent
        Me.lbDesc1.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbDesc1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbDesc1.Location = New System.Drawing.Point(5, 33)
        Me.lbDesc1.Name = "lbDesc1"
        Me.lbDesc1.Size = New System.Drawing.Size(84, 19)
        Me.lbDesc1.TabIndex = 0
        Me.lbDesc1.Text = "Desconto"
        '
        'ToolTipDesconto
        '
        Me.ToolTipDesconto.StripAmpersands = True
        Me.ToolTipDesconto.ToolTipIcon = System.Windows.Forms.ToolTipIcon.[Error]
        Me.ToolTipDesconto.ToolTipTitle = "Opa!"
        '
        'pnLegendas
        '
        Me.pnLegendas.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.pnLegendas.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnLegendas.Controls.Add(Me.tbLegendasPagamentos)
        Me.pnLegendas.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnLegendas.Location = New System.Drawing.Point(0, 0)
        Me.pnLegendas.Name = "pnLegendas"
        Me.pnLegendas.Size = New System.Drawing.Size(597, 27)
        Me.pnLegendas.TabIndex = 63
        '
        'tbLegendasPagamentos
        '
        Me.tbLegendasPagamentos.ColumnCount = 6
        Me.tbLegendasPagamentos.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tbLegendasPagamentos.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tbLegendasPagamentos.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tbLegendasPagamentos.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tbLegendasPagamentos.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tbLegendasPagamentos.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tbLegendasPagamentos.Controls.Add(Me.lbValorRestanteValor, 5, 0)
        Me.tbLegendasPagamentos.Controls.Add(Me.lblValorPago, 2, 0)
        Me.tbLegendasPagamentos.Controls.Add(Me.lbValorPagoValor, 3, 0)
        Me.tbLegendasPagamentos.Controls.Add(Me.lblValorRestante, 4, 0)
        Me.tbLegendasPagamentos.Controls.Add(Me.lblTaxaServico, 0, 0)
        Me.tbLegendasPagamentos.Controls.Add(Me.lblTaxaServicoValor, 1, 0)
        Me.tbLegendasPagamentos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbLegendasPagamentos.Location = New System.Drawing.Point(0, 0)
        Me.tbLegendasPagamentos.Name = "tbLegendasPagamentos"
        Me.tbLegendasPagamentos.RowCount = 1
        Me.tbLegendasPagamentos.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tbLegendasPagamentos.Size = New System.Drawing.Size(595, 25)
        Me.tbLegendasPagamentos.TabIndex = 11
        '
        'lbValorRestanteValor
        '
        Me.lbValorRestanteValor.AutoSize = True
        Me.lbValorRestanteValor.BackColor = System.Drawing.Color.Transparent
        Me.lbValorRestanteValor.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold)
        Me.lbValorRestanteValor.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbValorRestanteValor.Location = New System.Drawing.Point(421, 0)
        Me.lbValorRestanteValor.Name = "lbValorRestanteValor"
        Me.lbValorRestanteValor.Size = New System.Drawing.Size(57, 16)
        Me.lbValorRestanteValor.TabIndex = 10
        Me.lbValorRestanteValor.Text = "R$ 0,00"
        '
        'lblValorPago
        '
        Me.lblValorPago.AutoSize = True
        Me.lblValorPago.BackColor = System.Drawing.Color.Transparent
        Me.lblValorPago.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold)
        Me.lblValorPago.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblValorPago.Location = New System.Drawing.Point(162, 0)
        Me.lblValorPago.Name = "lblValorPago"
        Me.lblValorPago.Size = New System.Drawing.Size(78, 16)
        Me.lblValorPago.TabIndex = 7
        Me.lblValorPago.Text = "Valor Pago"
        '
        'lbValorPagoValor
        '
        Me.lbValorPagoValor.AutoSize = True
        Me.lbValorPagoValor.BackColor = System.Drawing.Color.Transparent
        Me.lbValorPagoValor.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold)
        Me.lbValorPagoValor.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbValorPagoValor.Location = New System.Drawing.Point(246, 0)
        Me.lbValorPagoValor.Name = "lbValorPagoValor"
        Me.lbValorPagoValor.Size = New System.Drawing.Size(57, 16)
        Me.lbValorPagoValor.TabIndex = 8
        Me.lbValorPagoValor.Text = "R$ 0,00"
        '
        'lblValorRestante
        '
        Me.lblValorRestante.AutoSize = True
        Me.lblValorRestante.BackColor = System.Drawing.Color.Transparent
        Me.lblValorRestante.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold)
        Me.lblValorRestante.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblValorRestante.Location = New System.Drawing.Point(309, 0)
        Me.lblValorRestante.Name = "lblValorRestante"
        Me.lblValorRestante.Size = New System.Drawing.Size(106, 16)
        Me.lblValorRestante.TabIndex = 9
        Me.lblValorRestante.Text = "Valor Restante"
        '
        'lblTaxaServico
        '
        Me.lblTaxaServico.AutoSize = True
        Me.lblTaxaServico.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTaxaServico.Location = New System.Drawing.Point(3, 0)
        Me.lblTaxaServico.Name = "lblTaxaServico"
        Me.lblTaxaServico.Size = New System.Drawing.Size(90, 16)
        Me.lblTaxaServico.TabIndex = 11
        Me.lblTaxaServico.Text = "Taxa Serviço"
        '
        'lblTaxaServicoValor
        '
        Me.lblTaxaServicoValor.AutoSize = True
        Me.lblTaxaServicoValor.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTaxaServicoValor.Location = New System.Drawing.Point(98, 0)
        Me.lblTaxaServicoValor.Name = "lblTaxaServicoValor"
        Me.lblTaxaServicoValor.Size = New System.Drawing.Size(57, 16)
        Me.lblTaxaServicoValor.TabIndex = 12
        Me.lblTaxaServicoValor.Text = "R$ 0,00"
        '
        'pnTotaisCabecalho
        '
        Me.pnTotaisCabecalho.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.pnTotaisCabecalho.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnTotaisCabecalho.Controls.Add(Me.Label6)
        Me.pnTotaisCabecalho.Controls.Add(Me.lbTroco)
        Me.pnTotaisCabecalho.Controls.Add(Me.lbTotal)
        Me.pnTotaisCabecalho.Controls.Add(Me.Label5)
        Me.pnTotaisCabecalho.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnTotaisCabecalho.Location = New System.Drawing.Point(3, 3)
        Me.pnTotaisCabecalho.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.pnTotaisCabecalho.Name = "pnTotaisCabecalho"
        Me.pnTotaisCabecalho.Size = New System.Drawing.Size(1016, 117)
        Me.pnTotaisCabecalho.TabIndex = 1
        '
        'Label6
        '
        Me.Label6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.DarkOrange
        Me.Label6.Location = New System.Drawing.Point(3, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(59, 23)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "Total"
        '
        'lbTroco
        '
        Me.lbTroco.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbTroco.AutoSize = True
        Me.lbTroco.BackColor = System.Drawing.Color.Transparent
        Me.lbTroco.Font = New System.Drawing.Font("Tahoma", 48.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTroco.ForeColor = System.Drawing.Color.Gold
        Me.lbTroco.Location = New System.Drawing.Point(551, 25)
        Me.lbTroco.Name = "lbTroco"
        Me.lbTroco.Size = New System.Drawing.Size(176, 77)
        Me.lbTroco.TabIndex = 6
        Me.lbTroco.Text = "0,00"
        '
        'lbTotal
        '
        Me.lbTotal.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lbTotal.AutoSize = True
        Me.lbTotal.BackColor = System.Drawing.Color.Transparent
        Me.lbTotal.Font = New System.Drawing.Font("Tahoma", 48.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTotal.ForeColor = System.Drawing.Color.DarkOrange
        Me.lbTotal.Location = New System.Drawing.Point(-6, 25)
        Me.lbTotal.Name = "lbTotal"
        Me.lbTotal.Size = New System.Drawing.Size(176, 77)
        Me.lbTotal.TabIndex = 5
        Me.lbTotal.Text = "0,00"
        '
        'Label5
        '
        Me.Label5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Gold
        Me.Label5.Location = New System.Drawing.Point(560, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(64, 23)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "Troco"
        '
        'lbTEFApiStatus
        '
        Me.lbTEFApiStatus.AutoSize = True
        Me.lbTEFApiStatus.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTEFApiStatus.Location = New System.Drawing.Point(111, 144)
        Me.lbTEFApiStatus.Name = "lbTEFApiStatus"
        Me.lbTEFApiStatus.Size = New System.Drawing.Size(0, 25)
        Me.lbTEFApiStatus.TabIndex = 101
        '
        'PictureBox2
        '
        Me.PictureBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox2.Image = My.Resources.Resources.LOGO_TRANSPARENTE
        Me.PictureBox2.Location = New System.Drawing.Point(319, 167)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(264, 88)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox2.TabIndex = 102
        Me.PictureBox2.TabStop = False
        '
        'lbModoPresente
        '
        Me.lbModoPresente.AutoSize = True
        Me.lbModoPresente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbModoPresente.Location = New System.Drawing.Point(329, 89)
        Me.lbModoPresente.Name = "lbModoPresente"
        Me.lbModoPresente.Size = New System.Drawing.Size(112, 13)
        Me.lbModoPresente.TabIndex = 68
        Me.lbModoPresente.Text = "ALT + P - Presente"
        Me.lbModoPresente.Visible = False
        '
        'TableLayoutPanelPrincipal
        '
        Me.TableLayoutPanelPrincipal.BackColor = System.Drawing.Color.White
        Me.TableLayoutPanelPrincipal.ColumnCount = 1
        Me.TableLayoutPanelPrincipal.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanelPrincipal.Controls.Add(Me.pnTotaisCabecalho, 0, 0)
        Me.TableLayoutPanelPrincipal.Controls.Add(Me.TableLayoutPanelMeio, 0, 1)
        Me.TableLayoutPanelPrincipal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanelPrincipal.Location = New System.Drawing.Point(1, 43)
        Me.TableLayoutPanelPrincipal.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanelPrincipal.Name = "TableLayoutPanelPrincipal"
        Me.TableLayoutPanelPrincipal.RowCount = 2
        Me.TableLayoutPanelPrincipal.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 120.0!))
        Me.TableLayoutPanelPrincipal.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanelPrincipal.Size = New System.Drawing.Size(1022, 646)
        Me.TableLayoutPanelPrincipal.TabIndex = 106
        '
        'TableLayoutPanelMeio
        '
        Me.TableLayoutPanelMeio.ColumnCount = 2
        Me.TableLayoutPanelMeio.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 413.0!))
        Me.TableLayoutPanelMeio.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanelMeio.Controls.Add(Me.TableLayoutPanelValores, 1, 0)
        Me.TableLayoutPanelMeio.Controls.Add(Me.TableLayoutPanelPagamentos, 0, 0)
        Me.TableLayoutPanelMeio.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanelMeio.Location = New System.Drawing.Point(3, 123)
        Me.TableLayoutPanelMeio.Name = "TableLayoutPanelMeio"
        Me.TableLayoutPanelMeio.RowCount = 1
        Me.TableLayoutPanelMeio.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanelMeio.Size = New System.Drawing.Size(1016, 520)
        Me.TableLayoutPanelMeio.TabIndex = 2
        '
        'TableLayoutPanelValores
        '
        Me.TableLayoutPanelValores.ColumnCount = 1
        Me.TableLayoutPanelValores.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanelValores.Controls.Add(Me.pnlDesconto, 0, 0)
        Me.TableLayoutPanelValores.Controls.Add(Me.dgvPagamento, 0, 1)
        Me.TableLayoutPanelValores.Controls.Add(Me.pnValoresRodape, 0, 2)
        Me.TableLayoutPanelValores.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanelValores.Location = New System.Drawing.Point(413, 0)
        Me.TableLayoutPanelValores.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanelValores.Name = "TableLayoutPanelValores"
        Me.TableLayoutPanelValores.RowCount = 3
        Me.TableLayoutPanelValores.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 82.0!))
        Me.TableLayoutPanelValores.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanelValores.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 271.0!))
        Me.TableLayoutPanelValores.Size = New System.Drawing.Size(603, 520)
        Me.TableLayoutPanelValores.TabIndex = 0
        '
        'dgvPagamento
        '
        Me.dgvPagamento.AllowUserToAddRows = False
        Me.dgvPagamento.AllowUserToResizeColumns = False
        Me.dgvPagamento.AllowUserToResizeRows = False
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Tahoma", 15.0!)
        Me.dgvPagamento.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle5
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvPagamento.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.dgvPagamento.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvPagamento.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ID, Me.Descricao, Me.ValorPago, Me.NomeCartao, Me.Parcelas, Me.NumeroDoc, Me.Prazo, Me.Vencimento, Me.Lacrar, Me.btnPos})
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Tahoma", 15.0!)
        DataGridViewCellStyle7.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvPagamento.DefaultCellStyle = DataGridViewCellStyle7
        Me.dgvPagamento.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvPagamento.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.dgvPagamento.Location = New System.Drawing.Point(3, 85)
        Me.dgvPagamento.MultiSelect = False
        Me.dgvPagamento.Name = "dgvPagamento"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvPagamento.RowHeadersDefaultCellStyle = DataGridViewCellStyle8
        Me.dgvPagamento.RowTemplate.Height = 25
        Me.dgvPagamento.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvPagamento.Size = New System.Drawing.Size(597, 161)
        Me.dgvPagamento.StandardTab = True
        Me.dgvPagamento.TabIndex = 5
        Me.dgvPagamento.TabStop = False
        '
        'ID
        '
        Me.ID.DataPropertyName = "ID"
        Me.ID.HeaderText = "Nro."
        Me.ID.Name = "ID"
        Me.ID.ReadOnly = True
        Me.ID.Width = 37
        '
        'Descricao
        '
        Me.Descricao.DataPropertyName = "Descricao"
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Descricao.DefaultCellStyle = DataGridViewCellStyle1
        Me.Descricao.HeaderText = "Pagamento"
        Me.Descricao.Name = "Descricao"
        Me.Descricao.ReadOnly = True
        Me.Descricao.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Descricao.Width = 130
        '
        'ValorPago
        '
        Me.ValorPago.DataPropertyName = "ValorPago"
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.Format = "N2"
        DataGridViewCellStyle2.NullValue = "0,00"
        Me.ValorPago.DefaultCellStyle = DataGridViewCellStyle2
        Me.ValorPago.HeaderText = "Valor"
        Me.ValorPago.Name = "ValorPago"
        Me.ValorPago.ReadOnly = True
        Me.ValorPago.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ValorPago.Width = 75
        '
        'NomeCartao
        '
        Me.NomeCartao.DataPropertyName = "StatusTransacao"
        Me.NomeCartao.HeaderText = "Cartão"
        Me.NomeCartao.Name = "NomeCartao"
        Me.NomeCartao.ReadOnly = True
        '
        'Parcelas
        '
        Me.Parcelas.DataPropertyName = "NumeroParcelas"
        Me.Parcelas.HeaderText = "Parcelas"
        Me.Parcelas.Name = "Parcelas"
        Me.Parcelas.ReadOnly = True
        Me.Parcelas.Width = 50
        '
        'NumeroDoc
        '
        Me.NumeroDoc.DataPropertyName = "NumeroDocumento"
        Me.NumeroDoc.HeaderText = "Nº Doc"
        Me.NumeroDoc.Name = "NumeroDoc"
        Me.NumeroDoc.ReadOnly = True
        Me.NumeroDoc.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.NumeroDoc.Visible = False
        Me.NumeroDoc.Width = 30
        '
        'Prazo
        '
        Me.Prazo.DataPropertyName = "Prazo"
        Me.Prazo.HeaderText = "Prazo"
        Me.Prazo.Name = "Prazo"
        Me.Prazo.Width = 50
        '
        'Vencimento
        '
        Me.Vencimento.DataPropertyName = "Vencimento"
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Vencimento.DefaultCellStyle = DataGridViewCellStyle3
        Me.Vencimento.HeaderText = "Vencimento"
        Me.Vencimento.Name = "Vencimento"
        Me.Vencimento.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Vencimento.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.Vencimento.Width = 125
        '
        'Lacrar
        '
        Me.Lacrar.DataPropertyName = "Lacrar"
        Me.Lacrar.HeaderText = "Lacrar"
        Me.Lacrar.Name = "Lacrar"
        Me.Lacrar.Visible = False
        '
        'btnPos
        '
        Me.btnPos.DataPropertyName = "Vencimento"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Tahoma", 15.0!)
        Me.btnPos.DefaultCellStyle = DataGridViewCellStyle4
        Me.btnPos.HeaderText = ""
        Me.btnPos.Name = "btnPos"
        Me.btnPos.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.btnPos.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.btnPos.Text = NOME_FORMA_POS
        Me.btnPos.UseColumnTextForButtonValue = True
        Me.btnPos.Width = 60
        '
        'pnValoresRodape
        '
        Me.pnValoresRodape.Controls.Add(Me.chkImprimirFichaConsumo)
        Me.pnValoresRodape.Controls.Add(Me.lblImprimirFichaConsumo)
        Me.pnValoresRodape.Controls.Add(Me.lbAcessoRemoto)
        Me.pnValoresRodape.Controls.Add(Me.lbModoPresente)
        Me.pnValoresRodape.Controls.Add(Me.pnLegendas)
        Me.pnValoresRodape.Controls.Add(Me.MeuTeclado)
        Me.pnValoresRodape.Controls.Add(Me.PictureBox2)
        Me.pnValoresRodape.Controls.Add(Me.lbTEFApiStatus)
        Me.pnValoresRodape.Controls.Add(Me.pnAtalhos)
        Me.pnValoresRodape.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnValoresRodape.Location = New System.Drawing.Point(3, 249)
        Me.pnValoresRodape.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.pnValoresRodape.Name = "pnValoresRodape"
        Me.pnValoresRodape.Size = New System.Drawing.Size(597, 268)
        Me.pnValoresRodape.TabIndex = 6
        '
        'chkImprimirFichaConsumo
        '
        Me.chkImprimirFichaConsumo.Location = New System.Drawing.Point(548, 33)
        Me.chkImprimirFichaConsumo.Name = "chkImprimirFichaConsumo"
        Me.chkImprimirFichaConsumo.OffFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkImprimirFichaConsumo.OnFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkImprimirFichaConsumo.Size = New System.Drawing.Size(45, 20)
        Me.chkImprimirFichaConsumo.Style = JCS.ToggleSwitch.ToggleSwitchStyle.IOS5
        Me.chkImprimirFichaConsumo.TabIndex = 108
        Me.chkImprimirFichaConsumo.UseAnimation = False
        '
        'lblImprimirFichaConsumo
        '
        Me.lblImprimirFichaConsumo.AutoSize = True
        Me.lblImprimirFichaConsumo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblImprimirFichaConsumo.ForeColor = System.Drawing.Color.Black
        Me.lblImprimirFichaConsumo.Location = New System.Drawing.Point(381, 38)
        Me.lblImprimirFichaConsumo.Name = "lblImprimirFichaConsumo"
        Me.lblImprimirFichaConsumo.Size = New System.Drawing.Size(161, 13)
        Me.lblImprimirFichaConsumo.TabIndex = 109
        Me.lblImprimirFichaConsumo.Text = "Imprimir Ficha de Consumo"
        '
        'lbAcessoRemoto
        '
        Me.lbAcessoRemoto.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbAcessoRemoto.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbAcessoRemoto.Font = New System.Drawing.Font("Tahoma", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbAcessoRemoto.ForeColor = System.Drawing.Color.Black
        Me.lbAcessoRemoto.Location = New System.Drawing.Point(4, 255)
        Me.lbAcessoRemoto.Name = "lbAcessoRemoto"
        Me.lbAcessoRemoto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbAcessoRemoto.Size = New System.Drawing.Size(592, 14)
        Me.lbAcessoRemoto.TabIndex = 107
        Me.lbAcessoRemoto.Text = "Permitir Acesso Remoto do Suporte"
        Me.lbAcessoRemoto.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'MeuTeclado
        '
        Me.MeuTeclado.AllowDecimals = True
        Me.MeuTeclado.AllowDivide = False
        Me.MeuTeclado.AllowDown = True
        Me.MeuTeclado.AllowMultiply = False
        Me.MeuTeclado.AllowUp = True
        Me.MeuTeclado.Data = ""
        Me.MeuTeclado.Location = New System.Drawing.Point(2, 241)
        Me.MeuTeclado.Name = "MeuTeclado"
        Me.MeuTeclado.Size = New System.Drawing.Size(140, 28)
        Me.MeuTeclado.TabIndex = 64
        Me.MeuTeclado.TabStop = False
        Me.MeuTeclado.Visible = False
        '
        'pnAtalhos
        '
        Me.pnAtalhos.BackColor = System.Drawing.Color.Transparent
        Me.pnAtalhos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnAtalhos.Controls.Add(Me.lbAtalhos)
        Me.pnAtalhos.Location = New System.Drawing.Point(10, 38)
        Me.pnAtalhos.Name = "pnAtalhos"
        Me.pnAtalhos.Size = New System.Drawing.Size(293, 172)
        Me.pnAtalhos.TabIndex = 106
        '
        'lbAtalhos
        '
        Me.lbAtalhos.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lbAtalhos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbAtalhos.Location = New System.Drawing.Point(5, 5)
        Me.lbAtalhos.Name = "lbAtalhos"
        Me.lbAtalhos.Size = New System.Drawing.Size(280, 162)
        Me.lbAtalhos.TabIndex = 105
        Me.lbAtalhos.Text = "Label11"
        '
        'TableLayoutPanelPagamentos
        '
        Me.TableLayoutPanelPagamentos.ColumnCount = 1
        Me.TableLayoutPanelPagamentos.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanelPagamentos.Controls.Add(Me.pnlPagamento, 0, 0)
        Me.TableLayoutPanelPagamentos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanelPagamentos.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanelPagamentos.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanelPagamentos.Name = "TableLayoutPanelPagamentos"
        Me.TableLayoutPanelPagamentos.RowCount = 1
        Me.TableLayoutPanelPagamentos.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 74.61539!))
        Me.TableLayoutPanelPagamentos.Size = New System.Drawing.Size(413, 520)
        Me.TableLayoutPanelPagamentos.TabIndex = 1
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
        Me.barraTitulo.Location = New System.Drawing.Point(1, 1)
        Me.barraTitulo.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.barraTitulo.MinimumSize = New System.Drawing.Size(0, 42)
        Me.barraTitulo.Name = "barraTitulo"
        Me.barraTitulo.Padding = New System.Windows.Forms.Padding(1)
        Me.barraTitulo.Size = New System.Drawing.Size(1022, 42)
        Me.barraTitulo.TabIndex = 136
        Me.barraTitulo.Titulo = "Pagamento | F7 - Detalhar Descontos"
        Me.barraTitulo.TituloVideo = ""
        Me.barraTitulo.VisibleAjuda = Alrarel.BarraDeTitulo.ViewOptions.Invisible
        Me.barraTitulo.VisibleFechar = True
        Me.barraTitulo.VisibleIcone = False
        Me.barraTitulo.VisibleMaximizar = False
        Me.barraTitulo.VisibleVideo = Alrarel.BarraDeTitulo.ViewOptions.Invisible
        '
        'painelAguarde
        '
        Me.painelAguarde.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.painelAguarde.BackColor = System.Drawing.Color.White
        Me.painelAguarde.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.painelAguarde.Controls.Add(Me.lblAguarde)
        Me.painelAguarde.Controls.Add(Me.picLoading)
        Me.painelAguarde.Location = New System.Drawing.Point(425, 263)
        Me.painelAguarde.Name = "painelAguarde"
        Me.painelAguarde.Size = New System.Drawing.Size(175, 165)
        Me.painelAguarde.TabIndex = 141
        Me.painelAguarde.Visible = False
        '
        'lblAguarde
        '
        Me.lblAguarde.AutoSize = True
        Me.lblAguarde.BackColor = System.Drawing.Color.White
        Me.lblAguarde.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAguarde.ForeColor = System.Drawing.Color.Black
        Me.lblAguarde.Location = New System.Drawing.Point(3, 132)
        Me.lblAguarde.Name = "lblAguarde"
        Me.lblAguarde.Size = New System.Drawing.Size(169, 13)
        Me.lblAguarde.TabIndex = 139
        Me.lblAguarde.Text = "Verificando Limite de Crédito"
        '
        'picLoading
        '
        Me.picLoading.Image = My.Resources.Resources.loading
        Me.picLoading.Location = New System.Drawing.Point(32, 10)
        Me.picLoading.Name = "picLoading"
        Me.picLoading.Size = New System.Drawing.Size(108, 106)
        Me.picLoading.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picLoading.TabIndex = 12
        Me.picLoading.TabStop = False
        '
        'bgwClienteSaldo
        '
        Me.bgwClienteSaldo.WorkerReportsProgress = True
        Me.bgwClienteSaldo.WorkerSupportsCancellation = True
        '
        'frmVendasCaixaFechamento
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(1024, 690)
        Me.Controls.Add(Me.painelAguarde)
        Me.Controls.Add(Me.TableLayoutPanelPrincipal)
        Me.Controls.Add(Me.barraTitulo)
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(1024, 690)
        Me.Name = "frmVendasCaixaFechamento"
        Me.Padding = New System.Windows.Forms.Padding(1)
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Pagamento"
        Me.pnlPagamento.ResumeLayout(False)
        Me.pnlPagamento.PerformLayout()
        Me.TableLayoutPanelBotoesRodape.ResumeLayout(False)
        Me.pnBotoesFinalizacao.ResumeLayout(False)
        Me.pnlDesconto.ResumeLayout(False)
        Me.pnlDesconto.PerformLayout()
        Me.pnLegendas.ResumeLayout(False)
        Me.tbLegendasPagamentos.ResumeLayout(False)
        Me.tbLegendasPagamentos.PerformLayout()
        Me.pnTotaisCabecalho.ResumeLayout(False)
        Me.pnTotaisCabecalho.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanelPrincipal.ResumeLayout(False)
        Me.TableLayoutPanelMeio.ResumeLayout(False)
        Me.TableLayoutPanelValores.ResumeLayout(False)
        CType(Me.dgvPagamento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnValoresRodape.ResumeLayout(False)
        Me.pnValoresRodape.PerformLayout()
        Me.pnAtalhos.ResumeLayout(False)
        Me.TableLayoutPanelPagamentos.ResumeLayout(False)
        Me.painelAguarde.ResumeLayout(False)
        Me.painelAguarde.PerformLayout()
        CType(Me.picLoading, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
