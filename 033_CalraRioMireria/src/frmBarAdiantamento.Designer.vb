<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmBarAdiantamento
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBarAdiantamento))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.barraTitulo = New Alrarel.BarraDeTitulo.BarraTitulo()
        Me.pnControles = New System.Windows.Forms.Panel()
        Me.lblDica = New System.Windows.Forms.Label()
        Me.imgDica = New System.Windows.Forms.PictureBox()
        Me.lblDgvAdiantamentos = New System.Windows.Forms.Label()
        Me.lblValorRestante = New System.Windows.Forms.Label()
        Me.lbValorPago = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.btnCancelarCartao = New System.Windows.Forms.Button()
        Me.cbCartao = New System.Windows.Forms.ComboBox()
        Me.btnSalvar = New System.Windows.Forms.Button()
        Me.lbValorCartao = New System.Windows.Forms.Label()
        Me.txtValorAdiantamento = New System.Windows.Forms.TextBox()
        Me.cbForma = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lbClienteNome = New System.Windows.Forms.Label()
        Me.txtClienteNome = New System.Windows.Forms.TextBox()
        Me.lbTotalSaldo = New System.Windows.Forms.Label()
        Me.lbTotalCartao = New System.Windows.Forms.Label()
        Me.dgAdiantamentos = New System.Windows.Forms.DataGridView()
        Me.btnExcluir = New System.Windows.Forms.DataGridViewImageColumn()
        Me.lbTotalPagamento = New System.Windows.Forms.Label()
        Me.lbVlTotal = New System.Windows.Forms.Label()
        Me.lbIdentificadorMesa = New System.Windows.Forms.Label()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ClienteNome = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.pagamento = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Valor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.guidItem = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Panel1.SuspendLayout()
        Me.pnControles.SuspendLayout()
        CType(Me.imgDica, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgAdiantamentos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.barraTitulo)
        Me.Panel1.Controls.Add(Me.pnControles)
        Me.Panel1.Controls.Add(Me.lbVlTotal)
        Me.Panel1.Controls.Add(Me.lbIdentificadorMesa)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(507, 570)
        Me.Panel1.TabIndex = 1
        '
        'barraTitulo
        '
        Me.barraTitulo.BackColor = System.Drawing.Color.Black
        Me.barraTitulo.Dock = System.Windows.Forms.DockStyle.Top
        Me.barraTitulo.DragForm = Me
        Me.barraTitulo.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.barraTitulo.ForeColor = System.Drawing.Color.Black
        Me.barraTitulo.Icone = Nothing
        Me.barraTitulo.IdAjuda = ""
        Me.barraTitulo.IdVideo = ""
        Me.barraTitulo.Location = New System.Drawing.Point(0, 0)
        Me.barraTitulo.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.barraTitulo.MinimumSize = New System.Drawing.Size(0, 40)
        Me.barraTitulo.Name = "barraTitulo"
        Me.barraTitulo.Padding = New System.Windows.Forms.Padding(1)
        Me.barraTitulo.Size = New System.Drawing.Size(505, 40)
        Me.barraTitulo.TabIndex = 367
        Me.barraTitulo.Titulo = "Adiantamento"
        Me.barraTitulo.TituloVideo = ""
        Me.barraTitulo.VisibleAjuda = Alrarel.BarraDeTitulo.ViewOptions.NAO_PERMITIDO
        Me.barraTitulo.VisibleFechar = True
        Me.barraTitulo.VisibleIcone = True
        Me.barraTitulo.VisibleMaximizar = False
        Me.barraTitulo.VisibleVideo = Alrarel.BarraDeTitulo.ViewOptions.NAO_PERMITIDO
        '
        'pnControles
        '
        Me.pnControles.Controls.Add(Me.lblDica)
        Me.pnControles.Controls.Add(Me.imgDica)
        Me.pnControles.Controls.Add(Me.lblDgvAdiantamentos)
        Me.pnControles.Controls.Add(Me.lblValorRestante)
        Me.pnControles.Controls.Add(Me.lbValorPago)
        Me.pnControles.Controls.Add(Me.Label7)
        Me.pnControles.Controls.Add(Me.btnCancelarCartao)
        Me.pnControles.Controls.Add(Me.cbCartao)
        Me.pnControles.Controls.Add(Me.btnSalvar)
        Me.pnControles.Controls.Add(Me.lbValorCartao)
        Me.pnControles.Controls.Add(Me.txtValorAdiantamento)
        Me.pnControles.Controls.Add(Me.cbForma)
        Me.pnControles.Controls.Add(Me.Label5)
        Me.pnControles.Controls.Add(Me.lbClienteNome)
        Me.pnControles.Controls.Add(Me.txtClienteNome)
        Me.pnControles.Controls.Add(Me.lbTotalSaldo)
        Me.pnControles.Controls.Add(Me.lbTotalCartao)
        Me.pnControles.Controls.Add(Me.dgAdiantamentos)
        Me.pnControles.Controls.Add(Me.lbTotalPagamento)
        Me.pnControles.Location = New System.Drawing.Point(6, 88)
        Me.pnControles.Name = "pnControles"
        Me.pnControles.Size = New System.Drawing.Size(496, 477)
        Me.pnControles.TabIndex = 58
        '
        'lblDica
        '
        Me.lblDica.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblDica.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.lblDica.ForeColor = System.Drawing.Color.Black
        Me.lblDica.Location = New System.Drawing.Point(37, 380)
        Me.lblDica.Name = "lblDica"
        Me.lblDica.Size = New System.Drawing.Size(445, 16)
        Me.lblDica.TabIndex = 61
        Me.lblDica.Text = "Cancelar Adiantamento: Selecione e registro e pressione Delete."
        Me.lblDica.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'imgDica
        '
        Me.imgDica.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.imgDica.Image = My.Resources.Resources.icon_info_26x27
        Me.imgDica.Location = New System.Drawing.Point(10, 379)
        Me.imgDica.Margin = New System.Windows.Forms.Padding(0)
        Me.imgDica.Name = "imgDica"
        Me.imgDica.Size = New System.Drawing.Size(25, 18)
        Me.imgDica.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.imgDica.TabIndex = 60
        Me.imgDica.TabStop = False
        '
        'lblDgvAdiantamentos
        '
        Me.lblDgvAdiantamentos.BackColor = System.Drawing.Color.Transparent
        Me.lblDgvAdiantamentos.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDgvAdiantamentos.Location = New System.Drawing.Point(8, 153)
        Me.lblDgvAdiantamentos.Name = "lblDgvAdiantamentos"
        Me.lblDgvAdiantamentos.Size = New System.Drawing.Size(484, 16)
        Me.lblDgvAdiantamentos.TabIndex = 59
        Me.lblDgvAdiantamentos.Text = "Adiantamentos já realizados    ----------------------------------------------"
        '
        'lblValorRestante
        '
        Me.lblValorRestante.BackColor = System.Drawing.Color.Transparent
        Me.lblValorRestante.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblValorRestante.Location = New System.Drawing.Point(151, 438)
        Me.lblValorRestante.Name = "lblValorRestante"
        Me.lblValorRestante.Size = New System.Drawing.Size(329, 25)
        Me.lblValorRestante.TabIndex = 58
        Me.lblValorRestante.Text = "Valor Restante: 0,00"
        Me.lblValorRestante.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbValorPago
        '
        Me.lbValorPago.BackColor = System.Drawing.Color.Transparent
        Me.lbValorPago.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbValorPago.Location = New System.Drawing.Point(150, 413)
        Me.lbValorPago.Name = "lbValorPago"
        Me.lbValorPago.Size = New System.Drawing.Size(329, 25)
        Me.lbValorPago.TabIndex = 57
        Me.lbValorPago.Text = "Valor Pago: 0,00"
        Me.lbValorPago.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(275, 64)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(51, 16)
        Me.Label7.TabIndex = 44
        Me.Label7.Text = "Cartão"
        '
        'btnCancelarCartao
        '
        Me.btnCancelarCartao.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(78, Byte), Integer), CType(CType(50, Byte), Integer))
        Me.btnCancelarCartao.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancelarCartao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnCancelarCartao.ForeColor = System.Drawing.Color.White
        Me.btnCancelarCartao.Location = New System.Drawing.Point(277, 124)
        Me.btnCancelarCartao.Name = "btnCancelarCartao"
        Me.btnCancelarCartao.Size = New System.Drawing.Size(100, 26)
        Me.btnCancelarCartao.TabIndex = 9
        Me.btnCancelarCartao.Text = "Cancelar"
        Me.btnCancelarCartao.UseVisualStyleBackColor = False
        Me.btnCancelarCartao.Visible = False
        '
        'cbCartao
        '
        Me.cbCartao.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbCartao.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbCartao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbCartao.Enabled = False
        Me.cbCartao.Font = New System.Drawing.Font("Tahoma", 14.25!)
        Me.cbCartao.FormattingEnabled = True
        Me.cbCartao.ItemHeight = 23
        Me.cbCartao.Items.AddRange(New Object() {"AMEX", "HIPERCARD", "REDECARD", "VISA"})
        Me.cbCartao.Location = New System.Drawing.Point(278, 80)
        Me.cbCartao.Name = "cbCartao"
        Me.cbCartao.Size = New System.Drawing.Size(210, 31)
        Me.cbCartao.Sorted = True
        Me.cbCartao.TabIndex = 7
        '
        'btnSalvar
        '
        Me.btnSalvar.BackColor = System.Drawing.Color.FromArgb(CType(CType(88, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(110, Byte), Integer))
        Me.btnSalvar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSalvar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnSalvar.ForeColor = System.Drawing.Color.White
        Me.btnSalvar.Location = New System.Drawing.Point(383, 124)
        Me.btnSalvar.Name = "btnSalvar"
        Me.btnSalvar.Size = New System.Drawing.Size(105, 26)
        Me.btnSalvar.TabIndex = 8
        Me.btnSalvar.Text = "Confirmar"
        Me.btnSalvar.UseVisualStyleBackColor = False
        '
        'lbValorCartao
        '
        Me.lbValorCartao.AutoSize = True
        Me.lbValorCartao.BackColor = System.Drawing.Color.Transparent
        Me.lbValorCartao.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbValorCartao.Location = New System.Drawing.Point(280, 11)
        Me.lbValorCartao.Name = "lbValorCartao"
        Me.lbValorCartao.Size = New System.Drawing.Size(137, 16)
        Me.lbValorCartao.TabIndex = 50
        Me.lbValorCartao.Text = "Valor Adiantamento"
        '
        'txtValorAdiantamento
        '
        Me.txtValorAdiantamento.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtValorAdiantamento.Font = New System.Drawing.Font("Tahoma", 14.25!)
        Me.txtValorAdiantamento.Location = New System.Drawing.Point(278, 31)
        Me.txtValorAdiantamento.Name = "txtValorAdiantamento"
        Me.txtValorAdiantamento.Size = New System.Drawing.Size(210, 30)
        Me.txtValorAdiantamento.TabIndex = 5
        Me.txtValorAdiantamento.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cbForma
        '
        Me.cbForma.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbForma.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbForma.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbForma.Font = New System.Drawing.Font("Tahoma", 14.25!)
        Me.cbForma.FormattingEnabled = True
        Me.cbForma.ItemHeight = 23
        Me.cbForma.Items.AddRange(New Object() {"", "ESPÉCIE", "TEF", "POS", "PIX OFF"})
        Me.cbForma.Location = New System.Drawing.Point(7, 80)
        Me.cbForma.Name = "cbForma"
        Me.cbForma.Size = New System.Drawing.Size(265, 31)
        Me.cbForma.TabIndex = 6
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(6, 64)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(80, 16)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "Pagamento"
        '
        'lbClienteNome
        '
        Me.lbClienteNome.AutoSize = True
        Me.lbClienteNome.BackColor = System.Drawing.Color.Transparent
        Me.lbClienteNome.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbClienteNome.Location = New System.Drawing.Point(6, 12)
        Me.lbClienteNome.Name = "lbClienteNome"
        Me.lbClienteNome.Size = New System.Drawing.Size(110, 16)
        Me.lbClienteNome.TabIndex = 48
        Me.lbClienteNome.Text = "Nome do Cliente"
        '
        'txtClienteNome
        '
        Me.txtClienteNome.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtClienteNome.Font = New System.Drawing.Font("Tahoma", 14.25!)
        Me.txtClienteNome.Location = New System.Drawing.Point(7, 31)
        Me.txtClienteNome.Name = "txtClienteNome"
        Me.txtClienteNome.Size = New System.Drawing.Size(265, 30)
        Me.txtClienteNome.TabIndex = 4
        '
        'lbTotalSaldo
        '
        Me.lbTotalSaldo.AutoSize = True
        Me.lbTotalSaldo.BackColor = System.Drawing.Color.Transparent
        Me.lbTotalSaldo.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTotalSaldo.Location = New System.Drawing.Point(3, 312)
        Me.lbTotalSaldo.Name = "lbTotalSaldo"
        Me.lbTotalSaldo.Size = New System.Drawing.Size(0, 23)
        Me.lbTotalSaldo.TabIndex = 6
        '
        'lbTotalCartao
        '
        Me.lbTotalCartao.AutoSize = True
        Me.lbTotalCartao.BackColor = System.Drawing.Color.Transparent
        Me.lbTotalCartao.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTotalCartao.Location = New System.Drawing.Point(3, 282)
        Me.lbTotalCartao.Name = "lbTotalCartao"
        Me.lbTotalCartao.Size = New System.Drawing.Size(0, 23)
        Me.lbTotalCartao.TabIndex = 5
        '
        'dgAdiantamentos
        '
        Me.dgAdiantamentos.AllowUserToAddRows = False
        Me.dgAdiantamentos.AllowUserToDeleteRows = False
        Me.dgAdiantamentos.AllowUserToResizeColumns = False
        Me.dgAdiantamentos.AllowUserToResizeRows = False
        DataGridViewCellStyle12.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.dgAdiantamentos.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle12
        Me.dgAdiantamentos.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgAdiantamentos.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle13.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle13.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle13.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle13.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle13.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle13.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgAdiantamentos.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle13
        Me.dgAdiantamentos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgAdiantamentos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ClienteNome, Me.pagamento, Me.Valor, Me.guidItem, Me.btnExcluir})
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle10.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle10.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgAdiantamentos.DefaultCellStyle = DataGridViewCellStyle10
        Me.dgAdiantamentos.Location = New System.Drawing.Point(10, 172)
        Me.dgAdiantamentos.Name = "dgAdiantamentos"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle11.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle11.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle11.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle11.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgAdiantamentos.RowHeadersDefaultCellStyle = DataGridViewCellStyle11
        Me.dgAdiantamentos.RowHeadersVisible = False
        Me.dgAdiantamentos.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgAdiantamentos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgAdiantamentos.Size = New System.Drawing.Size(478, 204)
        Me.dgAdiantamentos.StandardTab = True
        Me.dgAdiantamentos.TabIndex = 10
        '
        'btnExcluir
        '
        Me.btnExcluir.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.btnExcluir.DataPropertyName = "btnExcluir"
        Me.btnExcluir.HeaderText = ""
        Me.btnExcluir.Image = My.Resources.Resources.menos_16
        Me.btnExcluir.Name = "btnExcluir"
        Me.btnExcluir.Width = 30
        '
        'lbTotalPagamento
        '
        Me.lbTotalPagamento.AutoSize = True
        Me.lbTotalPagamento.BackColor = System.Drawing.Color.Transparent
        Me.lbTotalPagamento.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTotalPagamento.Location = New System.Drawing.Point(3, 252)
        Me.lbTotalPagamento.Name = "lbTotalPagamento"
        Me.lbTotalPagamento.Size = New System.Drawing.Size(0, 23)
        Me.lbTotalPagamento.TabIndex = 3
        '
        'lbVlTotal
        '
        Me.lbVlTotal.BackColor = System.Drawing.Color.Transparent
        Me.lbVlTotal.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbVlTotal.Location = New System.Drawing.Point(202, 54)
        Me.lbVlTotal.Name = "lbVlTotal"
        Me.lbVlTotal.Size = New System.Drawing.Size(284, 25)
        Me.lbVlTotal.TabIndex = 56
        Me.lbVlTotal.Text = "Valor Total: 0,00"
        Me.lbVlTotal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbIdentificadorMesa
        '
        Me.lbIdentificadorMesa.AutoSize = True
        Me.lbIdentificadorMesa.BackColor = System.Drawing.Color.Transparent
        Me.lbIdentificadorMesa.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbIdentificadorMesa.Location = New System.Drawing.Point(12, 55)
        Me.lbIdentificadorMesa.Name = "lbIdentificadorMesa"
        Me.lbIdentificadorMesa.Size = New System.Drawing.Size(84, 23)
        Me.lbIdentificadorMesa.TabIndex = 55
        Me.lbIdentificadorMesa.Text = "Mesa: 1"
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.FillWeight = 108.3192!
        Me.DataGridViewTextBoxColumn1.HeaderText = "Comanda"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn1.Width = 225
        '
        'DataGridViewTextBoxColumn2
        '
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle1.Format = "N2"
        Me.DataGridViewTextBoxColumn2.DefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridViewTextBoxColumn2.FillWeight = 120.0!
        Me.DataGridViewTextBoxColumn2.HeaderText = "Valor"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        Me.DataGridViewTextBoxColumn2.Width = 150
        '
        'DataGridViewTextBoxColumn3
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle2.Format = "N2"
        Me.DataGridViewTextBoxColumn3.DefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridViewTextBoxColumn3.FillWeight = 108.3192!
        Me.DataGridViewTextBoxColumn3.HeaderText = "id"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        Me.DataGridViewTextBoxColumn3.Visible = False
        Me.DataGridViewTextBoxColumn3.Width = 120
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.HeaderText = "CodigoMercadoria"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.Visible = False
        '
        'ClienteNome
        '
        Me.ClienteNome.HeaderText = "Nome"
        Me.ClienteNome.Name = "ClienteNome"
        Me.ClienteNome.ReadOnly = True
        Me.ClienteNome.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'pagamento
        '
        Me.pagamento.FillWeight = 160.0!
        Me.pagamento.HeaderText = "Forma"
        Me.pagamento.Name = "pagamento"
        '
        'Valor
        '
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle5.Format = "N2"
        Me.Valor.DefaultCellStyle = DataGridViewCellStyle5
        Me.Valor.HeaderText = "Valor"
        Me.Valor.Name = "Valor"
        Me.Valor.ReadOnly = True
        '
        'guidItem
        '
        Me.guidItem.HeaderText = "guid"
        Me.guidItem.Name = "guidItem"
        Me.guidItem.Visible = False
        '
        'frmBarAdiantamento
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(507, 570)
        Me.Controls.Add(Me.Panel1)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmBarAdiantamento"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Cartão Presente"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.pnControles.ResumeLayout(False)
        Me.pnControles.PerformLayout()
        CType(Me.imgDica, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgAdiantamentos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents DataGridViewTextBoxColumn1 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As DataGridViewTextBoxColumn
    Friend WithEvents lbTotalPagamento As Label
    Friend WithEvents dgAdiantamentos As DataGridView
    Friend WithEvents lbTotalCartao As Label
    Friend WithEvents lbTotalSaldo As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents cbCartao As ComboBox
    Friend WithEvents Label5 As Label
    Friend WithEvents cbForma As ComboBox
    Friend WithEvents Panel1 As Panel
    Friend WithEvents DataGridViewTextBoxColumn3 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As DataGridViewTextBoxColumn
    Friend WithEvents lbValorCartao As Label
    Friend WithEvents txtValorAdiantamento As TextBox
    Friend WithEvents lbClienteNome As Label
    Friend WithEvents txtClienteNome As TextBox
    Friend WithEvents btnCancelarCartao As Button
    Friend WithEvents btnSalvar As Button
    Friend WithEvents pnControles As Panel
    Friend WithEvents lbVlTotal As Label
    Friend WithEvents lbIdentificadorMesa As Label
    Friend WithEvents lbValorPago As Label
    Friend WithEvents lblValorRestante As Label
    Friend WithEvents barraTitulo As Alrarel.BarraDeTitulo.BarraTitulo
    Friend WithEvents lblDgvAdiantamentos As Label
    Friend WithEvents BtnCancelar As DataGridViewButtonColumn
    Friend WithEvents ClienteNome As DataGridViewTextBoxColumn
    Friend WithEvents pagamento As DataGridViewTextBoxColumn
    Friend WithEvents Valor As DataGridViewTextBoxColumn
    Friend WithEvents guidItem As DataGridViewTextBoxColumn
    Friend WithEvents btnExcluir As DataGridViewImageColumn
    Friend WithEvents imgDica As PictureBox
    Friend WithEvents lblDica As Label
End Class
