Partial Class frmClienteCadastro
    Inherits System.Windows.Forms.Form

    'NOTA: o procedimento abaixo é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmClienteCadastro))
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.pnLancamento = New System.Windows.Forms.Panel()
        Me.cbIndIEDest = New System.Windows.Forms.ComboBox()
        Me.lbIndIEDest = New System.Windows.Forms.Label()
        Me.lblTipoCliente = New System.Windows.Forms.Label()
        Me.txtInscricaoEstadual = New System.Windows.Forms.MaskedTextBox()
        Me.lblInscricaoEstadual = New System.Windows.Forms.Label()
        Me.cbVendedor = New System.Windows.Forms.ComboBox()
        Me.lblVendedor = New System.Windows.Forms.Label()
        Me.btnPesquisaCEP = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.btnNovo = New System.Windows.Forms.Button()
        Me.btnPesquisar = New System.Windows.Forms.Button()
        Me.btnPesquisaFone = New System.Windows.Forms.Button()
        Me.txtPesquisaFone = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.btnPesquisaCodigo = New System.Windows.Forms.Button()
        Me.txtPesquisaCodigo = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.cbTipoCliente = New System.Windows.Forms.ComboBox()
        Me.txtCPF = New System.Windows.Forms.MaskedTextBox()
        Me.cbTipoPessoa = New System.Windows.Forms.ComboBox()
        Me.lbTipoPessoa = New System.Windows.Forms.Label()
        Me.btnSalvar = New System.Windows.Forms.Button()
        Me.txtDTNascimento = New System.Windows.Forms.MaskedTextBox()
        Me.txtEmail = New System.Windows.Forms.TextBox()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lbDTNascimento = New System.Windows.Forms.Label()
        Me.txtTelefonePrincipal = New System.Windows.Forms.MaskedTextBox()
        Me.lbIdentificacaoCliente = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtReferencia = New System.Windows.Forms.TextBox()
        Me.cbUF = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cbCidade = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cbBairro = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtNumero = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtCEP = New System.Windows.Forms.MaskedTextBox()
        Me.lbTelefone = New System.Windows.Forms.Label()
        Me.txtNomeCliente = New System.Windows.Forms.TextBox()
        Me.txtEndereco = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lbEnderecoEntrega = New System.Windows.Forms.Label()
        Me.lbAtendenteNome = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.dgTelefonesCliente = New System.Windows.Forms.DataGridView()
        Me.id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NomeContato = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dddFone = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Fone = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tipo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnEditar = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.btnExcluir = New System.Windows.Forms.Button()
        Me.txtContato = New System.Windows.Forms.TextBox()
        Me.txtTelefone = New System.Windows.Forms.MaskedTextBox()
        Me.txtDDD = New System.Windows.Forms.MaskedTextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.btnSalvarTelefone = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.barraTitulo = New Alrarel.BarraDeTitulo.BarraTitulo()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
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
        Me.pnLancamento.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.dgTelefonesCliente, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnLancamento
        '
        Me.pnLancamento.BackColor = System.Drawing.Color.Transparent
        Me.pnLancamento.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.pnLancamento.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnLancamento.Controls.Add(Me.cbIndIEDest)
        Me.pnLancamento.Controls.Add(Me.lbIndIEDest)
        Me.pnLancamento.Controls.Add(Me.lblTipoCliente)
        Me.pnLancamento.Controls.Add(Me.txtInscricaoEstadual)
        Me.pnLancamento.Controls.Add(Me.lblInscricaoEstadual)
        Me.pnLancamento.Controls.Add(Me.cbVendedor)
        Me.pnLancamento.Controls.Add(Me.lblVendedor)
        Me.pnLancamento.Controls.Add(Me.btnPesquisaCEP)
        Me.pnLancamento.Controls.Add(Me.Panel2)
        Me.pnLancamento.Controls.Add(Me.cbTipoCliente)
        Me.pnLancamento.Controls.Add(Me.txtCPF)
        Me.pnLancamento.Controls.Add(Me.cbTipoPessoa)
        Me.pnLancamento.Controls.Add(Me.lbTipoPessoa)
        Me.pnLancamento.Controls.Add(Me.btnSalvar)
        Me.pnLancamento.Controls.Add(Me.txtDTNascimento)
        Me.pnLancamento.Controls.Add(Me.txtEmail)
        Me.pnLancamento.Controls.Add(Me.btnCancelar)
        Me.pnLancamento.Controls.Add(Me.Label10)
        Me.pnLancamento.Controls.Add(Me.lbDTNascimento)
        Me.pnLancamento.Controls.Add(Me.txtTelefonePrincipal)
        Me.pnLancamento.Controls.Add(Me.lbIdentificacaoCliente)
        Me.pnLancamento.Controls.Add(Me.Label9)
        Me.pnLancamento.Controls.Add(Me.Label7)
        Me.pnLancamento.Controls.Add(Me.txtReferencia)
        Me.pnLancamento.Controls.Add(Me.cbUF)
        Me.pnLancamento.Controls.Add(Me.Label6)
        Me.pnLancamento.Controls.Add(Me.cbCidade)
        Me.pnLancamento.Controls.Add(Me.Label5)
        Me.pnLancamento.Controls.Add(Me.cbBairro)
        Me.pnLancamento.Controls.Add(Me.Label4)
        Me.pnLancamento.Controls.Add(Me.txtNumero)
        Me.pnLancamento.Controls.Add(Me.Label3)
        Me.pnLancamento.Controls.Add(Me.txtCEP)
        Me.pnLancamento.Controls.Add(Me.lbTelefone)
        Me.pnLancamento.Controls.Add(Me.txtNomeCliente)
        Me.pnLancamento.Controls.Add(Me.txtEndereco)
        Me.pnLancamento.Controls.Add(Me.Label1)
        Me.pnLancamento.Controls.Add(Me.lbEnderecoEntrega)
        Me.pnLancamento.Controls.Add(Me.lbAtendenteNome)
        Me.pnLancamento.Controls.Add(Me.GroupBox1)
        Me.pnLancamento.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnLancamento.Location = New System.Drawing.Point(0, 42)
        Me.pnLancamento.Name = "pnLancamento"
        Me.pnLancamento.Size = New System.Drawing.Size(959, 501)
        Me.pnLancamento.TabIndex = 25
        '
        'cbIndIEDest
        '
        Me.cbIndIEDest.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbIndIEDest.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbIndIEDest.DisplayMember = """FISICA"""
        Me.cbIndIEDest.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cbIndIEDest.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.cbIndIEDest.FormattingEnabled = True
        Me.cbIndIEDest.Items.AddRange(New Object() {"FISICA", "JURIDICA", "ESTRANGEIRA"})
        Me.cbIndIEDest.Location = New System.Drawing.Point(121, 264)
        Me.cbIndIEDest.Name = "cbIndIEDest"
        Me.cbIndIEDest.Size = New System.Drawing.Size(276, 27)
        Me.cbIndIEDest.TabIndex = 16
        Me.cbIndIEDest.ValueMember = "9"
        '
        'lbIndIEDest
        '
        Me.lbIndIEDest.AutoSize = True
        Me.lbIndIEDest.BackColor = System.Drawing.Color.Transparent
        Me.lbIndIEDest.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbIndIEDest.Location = New System.Drawing.Point(11, 264)
        Me.lbIndIEDest.Name = "lbIndIEDest"
        Me.lbIndIEDest.Size = New System.Drawing.Size(111, 19)
        Me.lbIndIEDest.TabIndex = 138
        Me.lbIndIEDest.Text = "Contribuinte"
        '
        'lblTipoCliente
        '
        Me.lblTipoCliente.AutoSize = True
        Me.lblTipoCliente.BackColor = System.Drawing.Color.Transparent
        Me.lblTipoCliente.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTipoCliente.Location = New System.Drawing.Point(584, 200)
        Me.lblTipoCliente.Name = "lblTipoCliente"
        Me.lblTipoCliente.Size = New System.Drawing.Size(108, 19)
        Me.lblTipoCliente.TabIndex = 117
        Me.lblTipoCliente.Text = "Tipo Cliente"
        '
        'txtInscricaoEstadual
        '
        Me.txtInscricaoEstadual.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtInscricaoEstadual.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.txtInscricaoEstadual.Location = New System.Drawing.Point(755, 200)
        Me.txtInscricaoEstadual.Name = "txtInscricaoEstadual"
        Me.txtInscricaoEstadual.Size = New System.Drawing.Size(135, 27)
        Me.txtInscricaoEstadual.TabIndex = 12
        Me.txtInscricaoEstadual.Visible = False
        '
        'lblInscricaoEstadual
        '
        Me.lblInscricaoEstadual.AutoSize = True
        Me.lblInscricaoEstadual.BackColor = System.Drawing.Color.Transparent
        Me.lblInscricaoEstadual.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInscricaoEstadual.Location = New System.Drawing.Point(584, 200)
        Me.lblInscricaoEstadual.Name = "lblInscricaoEstadual"
        Me.lblInscricaoEstadual.Size = New System.Drawing.Size(157, 19)
        Me.lblInscricaoEstadual.TabIndex = 116
        Me.lblInscricaoEstadual.Text = "Inscrição Estadual"
        Me.lblInscricaoEstadual.Visible = False
        '
        'cbVendedor
        '
        Me.cbVendedor.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbVendedor.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbVendedor.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cbVendedor.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.cbVendedor.FormattingEnabled = True
        Me.cbVendedor.ItemHeight = 19
        Me.cbVendedor.Location = New System.Drawing.Point(755, 232)
        Me.cbVendedor.Name = "cbVendedor"
        Me.cbVendedor.Size = New System.Drawing.Size(191, 27)
        Me.cbVendedor.TabIndex = 15
        '
        'lblVendedor
        '
        Me.lblVendedor.AutoSize = True
        Me.lblVendedor.BackColor = System.Drawing.Color.Transparent
        Me.lblVendedor.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVendedor.Location = New System.Drawing.Point(584, 232)
        Me.lblVendedor.Name = "lblVendedor"
        Me.lblVendedor.Size = New System.Drawing.Size(87, 19)
        Me.lblVendedor.TabIndex = 114
        Me.lblVendedor.Text = "Vendedor"
        '
        'btnPesquisaCEP
        '
        Me.btnPesquisaCEP.BackgroundImage = CType(resources.GetObject("btnPesquisaCEP.BackgroundImage"), System.Drawing.Image)
        Me.btnPesquisaCEP.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.btnPesquisaCEP.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPesquisaCEP.ForeColor = System.Drawing.Color.White
        Me.btnPesquisaCEP.Location = New System.Drawing.Point(234, 104)
        Me.btnPesquisaCEP.Name = "btnPesquisaCEP"
        Me.btnPesquisaCEP.Size = New System.Drawing.Size(28, 27)
        Me.btnPesquisaCEP.TabIndex = 100
        Me.btnPesquisaCEP.TabStop = False
        Me.btnPesquisaCEP.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Gold
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.btnNovo)
        Me.Panel2.Controls.Add(Me.btnPesquisar)
        Me.Panel2.Controls.Add(Me.btnPesquisaFone)
        Me.Panel2.Controls.Add(Me.txtPesquisaFone)
        Me.Panel2.Controls.Add(Me.Label15)
        Me.Panel2.Controls.Add(Me.btnPesquisaCodigo)
        Me.Panel2.Controls.Add(Me.txtPesquisaCodigo)
        Me.Panel2.Controls.Add(Me.Label14)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(957, 52)
        Me.Panel2.TabIndex = 112
        '
        'btnNovo
        '
        Me.btnNovo.BackColor = System.Drawing.SystemColors.HotTrack
        Me.btnNovo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnNovo.ForeColor = System.Drawing.Color.White
        Me.btnNovo.Location = New System.Drawing.Point(584, 7)
        Me.btnNovo.Name = "btnNovo"
        Me.btnNovo.Size = New System.Drawing.Size(175, 39)
        Me.btnNovo.TabIndex = 120
        Me.btnNovo.TabStop = False
        Me.btnNovo.Text = "F5-Novo"
        Me.btnNovo.UseVisualStyleBackColor = False
        '
        'btnPesquisar
        '
        Me.btnPesquisar.BackColor = System.Drawing.SystemColors.HotTrack
        Me.btnPesquisar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnPesquisar.ForeColor = System.Drawing.Color.White
        Me.btnPesquisar.Location = New System.Drawing.Point(770, 7)
        Me.btnPesquisar.Name = "btnPesquisar"
        Me.btnPesquisar.Size = New System.Drawing.Size(175, 39)
        Me.btnPesquisar.TabIndex = 119
        Me.btnPesquisar.TabStop = False
        Me.btnPesquisar.Text = "F6-Pesquisar"
        Me.btnPesquisar.UseVisualStyleBackColor = False
        '
        'btnPesquisaFone
        '
        Me.btnPesquisaFone.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold)
        Me.btnPesquisaFone.Location = New System.Drawing.Point(380, 6)
        Me.btnPesquisaFone.Name = "btnPesquisaFone"
        Me.btnPesquisaFone.Size = New System.Drawing.Size(75, 26)
        Me.btnPesquisaFone.TabIndex = 118
        Me.btnPesquisaFone.TabStop = False
        Me.btnPesquisaFone.Text = "Filtrar"
        Me.btnPesquisaFone.UseVisualStyleBackColor = True
        Me.btnPesquisaFone.Visible = False
        '
        'txtPesquisaFone
        '
        Me.txtPesquisaFone.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPesquisaFone.Font = New System.Drawing.Font("Tahoma", 11.25!)
        Me.txtPesquisaFone.Location = New System.Drawing.Point(332, 5)
        Me.txtPesquisaFone.Name = "txtPesquisaFone"
        Me.txtPesquisaFone.Size = New System.Drawing.Size(42, 26)
        Me.txtPesquisaFone.TabIndex = 2
        Me.txtPesquisaFone.Visible = False
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(256, 9)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(69, 18)
        Me.Label15.TabIndex = 116
        Me.Label15.Text = "F2-Fone"
        Me.Label15.Visible = False
        '
        'btnPesquisaCodigo
        '
        Me.btnPesquisaCodigo.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold)
        Me.btnPesquisaCodigo.Location = New System.Drawing.Point(167, 7)
        Me.btnPesquisaCodigo.Name = "btnPesquisaCodigo"
        Me.btnPesquisaCodigo.Size = New System.Drawing.Size(75, 26)
        Me.btnPesquisaCodigo.TabIndex = 115
        Me.btnPesquisaCodigo.TabStop = False
        Me.btnPesquisaCodigo.Text = "Filtrar"
        Me.btnPesquisaCodigo.UseVisualStyleBackColor = True
        Me.btnPesquisaCodigo.Visible = False
        '
        'txtPesquisaCodigo
        '
        Me.txtPesquisaCodigo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPesquisaCodigo.Font = New System.Drawing.Font("Tahoma", 11.25!)
        Me.txtPesquisaCodigo.Location = New System.Drawing.Point(109, 5)
        Me.txtPesquisaCodigo.Name = "txtPesquisaCodigo"
        Me.txtPesquisaCodigo.Size = New System.Drawing.Size(49, 26)
        Me.txtPesquisaCodigo.TabIndex = 0
        Me.txtPesquisaCodigo.Visible = False
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(19, 11)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(84, 18)
        Me.Label14.TabIndex = 113
        Me.Label14.Text = "F1-Código"
        Me.Label14.Visible = False
        '
        'cbTipoCliente
        '
        Me.cbTipoCliente.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbTipoCliente.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbTipoCliente.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cbTipoCliente.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.cbTipoCliente.FormattingEnabled = True
        Me.cbTipoCliente.ItemHeight = 19
        Me.cbTipoCliente.Location = New System.Drawing.Point(755, 200)
        Me.cbTipoCliente.Name = "cbTipoCliente"
        Me.cbTipoCliente.Size = New System.Drawing.Size(191, 27)
        Me.cbTipoCliente.TabIndex = 13
        '
        'txtCPF
        '
        Me.txtCPF.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCPF.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.txtCPF.Location = New System.Drawing.Point(364, 200)
        Me.txtCPF.Name = "txtCPF"
        Me.txtCPF.Size = New System.Drawing.Size(203, 27)
        Me.txtCPF.TabIndex = 11
        '
        'cbTipoPessoa
        '
        Me.cbTipoPessoa.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbTipoPessoa.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbTipoPessoa.DisplayMember = """FISICA"""
        Me.cbTipoPessoa.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cbTipoPessoa.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.cbTipoPessoa.FormattingEnabled = True
        Me.cbTipoPessoa.Items.AddRange(New Object() {"FISICA", "JURIDICA", "ESTRANGEIRA"})
        Me.cbTipoPessoa.Location = New System.Drawing.Point(121, 200)
        Me.cbTipoPessoa.Name = "cbTipoPessoa"
        Me.cbTipoPessoa.Size = New System.Drawing.Size(141, 27)
        Me.cbTipoPessoa.TabIndex = 10
        Me.cbTipoPessoa.ValueMember = """FISICA"""
        '
        'lbTipoPessoa
        '
        Me.lbTipoPessoa.AutoSize = True
        Me.lbTipoPessoa.BackColor = System.Drawing.Color.Transparent
        Me.lbTipoPessoa.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTipoPessoa.Location = New System.Drawing.Point(11, 200)
        Me.lbTipoPessoa.Name = "lbTipoPessoa"
        Me.lbTipoPessoa.Size = New System.Drawing.Size(45, 19)
        Me.lbTipoPessoa.TabIndex = 109
        Me.lbTipoPessoa.Text = "Tipo"
        '
        'btnSalvar
        '
        Me.btnSalvar.BackColor = System.Drawing.Color.FromArgb(CType(CType(88, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(110, Byte), Integer))
        Me.btnSalvar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSalvar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnSalvar.ForeColor = System.Drawing.Color.White
        Me.btnSalvar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSalvar.Location = New System.Drawing.Point(771, 451)
        Me.btnSalvar.Name = "btnSalvar"
        Me.btnSalvar.Size = New System.Drawing.Size(175, 43)
        Me.btnSalvar.TabIndex = 17
        Me.btnSalvar.Text = "F3-Salvar"
        Me.btnSalvar.UseVisualStyleBackColor = False
        '
        'txtDTNascimento
        '
        Me.txtDTNascimento.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.txtDTNascimento.Location = New System.Drawing.Point(755, 168)
        Me.txtDTNascimento.Mask = "99/99/9999"
        Me.txtDTNascimento.Name = "txtDTNascimento"
        Me.txtDTNascimento.Size = New System.Drawing.Size(191, 27)
        Me.txtDTNascimento.TabIndex = 9
        '
        'txtEmail
        '
        Me.txtEmail.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtEmail.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.txtEmail.Location = New System.Drawing.Point(121, 232)
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(446, 27)
        Me.txtEmail.TabIndex = 14
        '
        'btnCancelar
        '
        Me.btnCancelar.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(78, Byte), Integer), CType(CType(50, Byte), Integer))
        Me.btnCancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancelar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancelar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnCancelar.ForeColor = System.Drawing.Color.White
        Me.btnCancelar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancelar.Location = New System.Drawing.Point(585, 451)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(175, 43)
        Me.btnCancelar.TabIndex = 20
        Me.btnCancelar.TabStop = False
        Me.btnCancelar.Text = "ESC-Cancelar"
        Me.btnCancelar.UseVisualStyleBackColor = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(11, 232)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(54, 19)
        Me.Label10.TabIndex = 107
        Me.Label10.Text = "Email"
        '
        'lbDTNascimento
        '
        Me.lbDTNascimento.AutoSize = True
        Me.lbDTNascimento.BackColor = System.Drawing.Color.Transparent
        Me.lbDTNascimento.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbDTNascimento.Location = New System.Drawing.Point(584, 168)
        Me.lbDTNascimento.Name = "lbDTNascimento"
        Me.lbDTNascimento.Size = New System.Drawing.Size(148, 19)
        Me.lbDTNascimento.TabIndex = 106
        Me.lbDTNascimento.Text = "Data Nascimento"
        '
        'txtTelefonePrincipal
        '
        Me.txtTelefonePrincipal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtTelefonePrincipal.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.txtTelefonePrincipal.Location = New System.Drawing.Point(121, 72)
        Me.txtTelefonePrincipal.Name = "txtTelefonePrincipal"
        Me.txtTelefonePrincipal.Size = New System.Drawing.Size(141, 27)
        Me.txtTelefonePrincipal.TabIndex = 0
        '
        'lbIdentificacaoCliente
        '
        Me.lbIdentificacaoCliente.AutoSize = True
        Me.lbIdentificacaoCliente.BackColor = System.Drawing.Color.Transparent
        Me.lbIdentificacaoCliente.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbIdentificacaoCliente.Location = New System.Drawing.Point(268, 200)
        Me.lbIdentificacaoCliente.Name = "lbIdentificacaoCliente"
        Me.lbIdentificacaoCliente.Size = New System.Drawing.Size(46, 19)
        Me.lbIdentificacaoCliente.TabIndex = 105
        Me.lbIdentificacaoCliente.Text = "CPF:"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(268, 72)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(56, 19)
        Me.Label9.TabIndex = 101
        Me.Label9.Text = "Nome"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(11, 168)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(97, 19)
        Me.Label7.TabIndex = 99
        Me.Label7.Text = "Referência"
        '
        'txtReferencia
        '
        Me.txtReferencia.AcceptsReturn = True
        Me.txtReferencia.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.txtReferencia.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.txtReferencia.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtReferencia.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtReferencia.Location = New System.Drawing.Point(121, 168)
        Me.txtReferencia.Multiline = True
        Me.txtReferencia.Name = "txtReferencia"
        Me.txtReferencia.Size = New System.Drawing.Size(446, 27)
        Me.txtReferencia.TabIndex = 8
        '
        'cbUF
        '
        Me.cbUF.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbUF.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbUF.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cbUF.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.cbUF.FormattingEnabled = True
        Me.cbUF.ItemHeight = 19
        Me.cbUF.Items.AddRange(New Object() {"AC", "AL", "AP", "AM", "BA", "CE", "DF", "ES", "GO", "MA", "MT", "MS", "MG", "PR", "PB", "PA", "PE", "PI", "RJ", "RN", "RS", "RO", "RR", "SC", "SE", "SP", "TO"})
        Me.cbUF.Location = New System.Drawing.Point(617, 136)
        Me.cbUF.Name = "cbUF"
        Me.cbUF.Size = New System.Drawing.Size(55, 27)
        Me.cbUF.TabIndex = 6
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(581, 136)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(30, 19)
        Me.Label6.TabIndex = 96
        Me.Label6.Text = "UF"
        '
        'cbCidade
        '
        Me.cbCidade.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbCidade.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbCidade.DropDownHeight = 400
        Me.cbCidade.DropDownWidth = 300
        Me.cbCidade.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cbCidade.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.cbCidade.FormattingEnabled = True
        Me.cbCidade.IntegralHeight = False
        Me.cbCidade.ItemHeight = 19
        Me.cbCidade.Location = New System.Drawing.Point(755, 136)
        Me.cbCidade.Name = "cbCidade"
        Me.cbCidade.Size = New System.Drawing.Size(191, 27)
        Me.cbCidade.TabIndex = 7
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(678, 136)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(65, 19)
        Me.Label5.TabIndex = 94
        Me.Label5.Text = "Cidade"
        '
        'cbBairro
        '
        Me.cbBairro.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbBairro.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbBairro.DropDownHeight = 400
        Me.cbBairro.DropDownWidth = 300
        Me.cbBairro.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cbBairro.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.cbBairro.FormattingEnabled = True
        Me.cbBairro.IntegralHeight = False
        Me.cbBairro.ItemHeight = 19
        Me.cbBairro.Location = New System.Drawing.Point(364, 136)
        Me.cbBairro.Name = "cbBairro"
        Me.cbBairro.Size = New System.Drawing.Size(203, 27)
        Me.cbBairro.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(268, 136)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(59, 19)
        Me.Label4.TabIndex = 89
        Me.Label4.Text = "Bairro"
        '
        'txtNumero
        '
        Me.txtNumero.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtNumero.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.txtNumero.Location = New System.Drawing.Point(121, 136)
        Me.txtNumero.Name = "txtNumero"
        Me.txtNumero.Size = New System.Drawing.Size(141, 27)
        Me.txtNumero.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(11, 136)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(73, 19)
        Me.Label3.TabIndex = 87
        Me.Label3.Text = "Número"
        '
        'txtCEP
        '
        Me.txtCEP.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCEP.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.txtCEP.Location = New System.Drawing.Point(121, 104)
        Me.txtCEP.Mask = "00000-000"
        Me.txtCEP.Name = "txtCEP"
        Me.txtCEP.Size = New System.Drawing.Size(94, 27)
        Me.txtCEP.TabIndex = 2
        '
        'lbTelefone
        '
        Me.lbTelefone.AutoSize = True
        Me.lbTelefone.BackColor = System.Drawing.Color.Transparent
        Me.lbTelefone.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTelefone.Location = New System.Drawing.Point(11, 72)
        Me.lbTelefone.Name = "lbTelefone"
        Me.lbTelefone.Size = New System.Drawing.Size(48, 19)
        Me.lbTelefone.TabIndex = 85
        Me.lbTelefone.Text = "Fone"
        '
        'txtNomeCliente
        '
        Me.txtNomeCliente.AcceptsReturn = True
        Me.txtNomeCliente.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.txtNomeCliente.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.txtNomeCliente.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtNomeCliente.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNomeCliente.Location = New System.Drawing.Point(364, 72)
        Me.txtNomeCliente.Name = "txtNomeCliente"
        Me.txtNomeCliente.Size = New System.Drawing.Size(582, 27)
        Me.txtNomeCliente.TabIndex = 1
        '
        'txtEndereco
        '
        Me.txtEndereco.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtEndereco.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.txtEndereco.Location = New System.Drawing.Point(364, 104)
        Me.txtEndereco.Name = "txtEndereco"
        Me.txtEndereco.Size = New System.Drawing.Size(582, 27)
        Me.txtEndereco.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(11, 104)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 19)
        Me.Label1.TabIndex = 75
        Me.Label1.Text = "CEP"
        '
        'lbEnderecoEntrega
        '
        Me.lbEnderecoEntrega.AutoSize = True
        Me.lbEnderecoEntrega.BackColor = System.Drawing.Color.Transparent
        Me.lbEnderecoEntrega.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbEnderecoEntrega.Location = New System.Drawing.Point(268, 104)
        Me.lbEnderecoEntrega.Name = "lbEnderecoEntrega"
        Me.lbEnderecoEntrega.Size = New System.Drawing.Size(84, 19)
        Me.lbEnderecoEntrega.TabIndex = 50
        Me.lbEnderecoEntrega.Text = "Endereço"
        '
        'lbAtendenteNome
        '
        Me.lbAtendenteNome.AutoSize = True
        Me.lbAtendenteNome.BackColor = System.Drawing.Color.Transparent
        Me.lbAtendenteNome.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbAtendenteNome.ForeColor = System.Drawing.Color.Blue
        Me.lbAtendenteNome.Location = New System.Drawing.Point(85, 108)
        Me.lbAtendenteNome.Name = "lbAtendenteNome"
        Me.lbAtendenteNome.Size = New System.Drawing.Size(0, 19)
        Me.lbAtendenteNome.TabIndex = 38
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.dgTelefonesCliente)
        Me.GroupBox1.Controls.Add(Me.btnEditar)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.btnExcluir)
        Me.GroupBox1.Controls.Add(Me.txtContato)
        Me.GroupBox1.Controls.Add(Me.txtTelefone)
        Me.GroupBox1.Controls.Add(Me.txtDDD)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.btnSalvarTelefone)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(15, 294)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(931, 144)
        Me.GroupBox1.TabIndex = 200
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Fones"
        '
        'dgTelefonesCliente
        '
        Me.dgTelefonesCliente.AllowUserToAddRows = False
        Me.dgTelefonesCliente.AllowUserToDeleteRows = False
        Me.dgTelefonesCliente.AllowUserToResizeColumns = False
        Me.dgTelefonesCliente.AllowUserToResizeRows = False
        Me.dgTelefonesCliente.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgTelefonesCliente.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.id, Me.NomeContato, Me.dddFone, Me.Fone, Me.tipo})
        Me.dgTelefonesCliente.Location = New System.Drawing.Point(10, 49)
        Me.dgTelefonesCliente.MultiSelect = False
        Me.dgTelefonesCliente.Name = "dgTelefonesCliente"
        Me.dgTelefonesCliente.ReadOnly = True
        Me.dgTelefonesCliente.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgTelefonesCliente.Size = New System.Drawing.Size(494, 81)
        Me.dgTelefonesCliente.TabIndex = 30
        '
        'id
        '
        Me.id.HeaderText = "id"
        Me.id.Name = "id"
        Me.id.ReadOnly = True
        Me.id.Visible = False
        '
        'NomeContato
        '
        Me.NomeContato.HeaderText = "Nome"
        Me.NomeContato.Name = "NomeContato"
        Me.NomeContato.ReadOnly = True
        Me.NomeContato.Width = 230
        '
        'dddFone
        '
        Me.dddFone.HeaderText = "DDD"
        Me.dddFone.Name = "dddFone"
        Me.dddFone.ReadOnly = True
        Me.dddFone.Width = 50
        '
        'Fone
        '
        Me.Fone.HeaderText = "Fone"
        Me.Fone.Name = "Fone"
        Me.Fone.ReadOnly = True
        Me.Fone.Width = 170
        '
        'tipo
        '
        Me.tipo.HeaderText = "tipo"
        Me.tipo.Name = "tipo"
        Me.tipo.ReadOnly = True
        Me.tipo.Visible = False
        '
        'btnEditar
        '
        Me.btnEditar.BackColor = System.Drawing.SystemColors.HotTrack
        Me.btnEditar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnEditar.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnEditar.ForeColor = System.Drawing.Color.White
        Me.btnEditar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEditar.Location = New System.Drawing.Point(510, 78)
        Me.btnEditar.Name = "btnEditar"
        Me.btnEditar.Size = New System.Drawing.Size(67, 23)
        Me.btnEditar.TabIndex = 204
        Me.btnEditar.TabStop = False
        Me.btnEditar.Text = "Editar"
        Me.btnEditar.UseVisualStyleBackColor = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(253, 18)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(87, 19)
        Me.Label11.TabIndex = 1
        Me.Label11.Text = "Telefone:"
        '
        'btnExcluir
        '
        Me.btnExcluir.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(78, Byte), Integer), CType(CType(50, Byte), Integer))
        Me.btnExcluir.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnExcluir.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExcluir.ForeColor = System.Drawing.Color.White
        Me.btnExcluir.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnExcluir.Location = New System.Drawing.Point(510, 107)
        Me.btnExcluir.Name = "btnExcluir"
        Me.btnExcluir.Size = New System.Drawing.Size(67, 23)
        Me.btnExcluir.TabIndex = 205
        Me.btnExcluir.TabStop = False
        Me.btnExcluir.Text = "Excluir"
        Me.btnExcluir.UseVisualStyleBackColor = False
        '
        'txtContato
        '
        Me.txtContato.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtContato.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.txtContato.Location = New System.Drawing.Point(106, 16)
        Me.txtContato.Name = "txtContato"
        Me.txtContato.Size = New System.Drawing.Size(141, 27)
        Me.txtContato.TabIndex = 200
        '
        'txtTelefone
        '
        Me.txtTelefone.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtTelefone.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.txtTelefone.Location = New System.Drawing.Point(416, 16)
        Me.txtTelefone.Mask = "000000000"
        Me.txtTelefone.Name = "txtTelefone"
        Me.txtTelefone.Size = New System.Drawing.Size(161, 27)
        Me.txtTelefone.TabIndex = 202
        '
        'txtDDD
        '
        Me.txtDDD.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDDD.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.txtDDD.Location = New System.Drawing.Point(349, 16)
        Me.txtDDD.Mask = "00"
        Me.txtDDD.Name = "txtDDD"
        Me.txtDDD.Size = New System.Drawing.Size(33, 27)
        Me.txtDDD.TabIndex = 201
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(362, 16)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(15, 19)
        Me.Label8.TabIndex = 89
        Me.Label8.Text = "-"
        '
        'btnSalvarTelefone
        '
        Me.btnSalvarTelefone.BackColor = System.Drawing.Color.FromArgb(CType(CType(88, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(110, Byte), Integer))
        Me.btnSalvarTelefone.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSalvarTelefone.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSalvarTelefone.ForeColor = System.Drawing.Color.White
        Me.btnSalvarTelefone.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSalvarTelefone.Location = New System.Drawing.Point(510, 49)
        Me.btnSalvarTelefone.Name = "btnSalvarTelefone"
        Me.btnSalvarTelefone.Size = New System.Drawing.Size(67, 23)
        Me.btnSalvarTelefone.TabIndex = 203
        Me.btnSalvarTelefone.Text = "Salvar"
        Me.btnSalvarTelefone.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(6, 18)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(74, 19)
        Me.Label2.TabIndex = 49
        Me.Label2.Text = "Contato"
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
        Me.barraTitulo.Size = New System.Drawing.Size(959, 42)
        Me.barraTitulo.TabIndex = 136
        Me.barraTitulo.TabStop = False
        Me.barraTitulo.Titulo = "Cadastro de Clientes"
        Me.barraTitulo.TituloVideo = ""
        Me.barraTitulo.VisibleAjuda = Alrarel.BarraDeTitulo.ViewOptions.Ocultar
        Me.barraTitulo.VisibleFechar = True
        Me.barraTitulo.VisibleIcone = True
        Me.barraTitulo.VisibleMaximizar = False
        Me.barraTitulo.VisibleVideo = Alrarel.BarraDeTitulo.ViewOptions.Ocultar
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.HeaderText = "Comanda"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn1.Visible = False
        Me.DataGridViewTextBoxColumn1.Width = 225
        '
        'DataGridViewTextBoxColumn2
        '
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle5.Format = "N2"
        Me.DataGridViewTextBoxColumn2.DefaultCellStyle = DataGridViewCellStyle5
        Me.DataGridViewTextBoxColumn2.FillWeight = 120.0!
        Me.DataGridViewTextBoxColumn2.HeaderText = "Valor"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        Me.DataGridViewTextBoxColumn2.Width = 150
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.HeaderText = "Cod"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        Me.DataGridViewTextBoxColumn3.Width = 70
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.HeaderText = "Descrição"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        Me.DataGridViewTextBoxColumn4.Width = 530
        '
        'DataGridViewTextBoxColumn5
        '
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DataGridViewTextBoxColumn5.DefaultCellStyle = DataGridViewCellStyle6
        Me.DataGridViewTextBoxColumn5.HeaderText = "Qtd"
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.ReadOnly = True
        Me.DataGridViewTextBoxColumn5.Visible = False
        '
        'DataGridViewTextBoxColumn6
        '
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DataGridViewTextBoxColumn6.DefaultCellStyle = DataGridViewCellStyle7
        Me.DataGridViewTextBoxColumn6.HeaderText = "Cod"
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.ReadOnly = True
        Me.DataGridViewTextBoxColumn6.Width = 70
        '
        'DataGridViewTextBoxColumn7
        '
        Me.DataGridViewTextBoxColumn7.HeaderText = "Descrição"
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.ReadOnly = True
        Me.DataGridViewTextBoxColumn7.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn7.Visible = False
        Me.DataGridViewTextBoxColumn7.Width = 530
        '
        'DataGridViewTextBoxColumn8
        '
        Me.DataGridViewTextBoxColumn8.HeaderText = "Qtd"
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        Me.DataGridViewTextBoxColumn8.ReadOnly = True
        Me.DataGridViewTextBoxColumn8.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn8.Visible = False
        Me.DataGridViewTextBoxColumn8.Width = 250
        '
        'DataGridViewTextBoxColumn9
        '
        Me.DataGridViewTextBoxColumn9.HeaderText = "Grupo"
        Me.DataGridViewTextBoxColumn9.Name = "DataGridViewTextBoxColumn9"
        Me.DataGridViewTextBoxColumn9.ReadOnly = True
        Me.DataGridViewTextBoxColumn9.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn9.Width = 220
        '
        'DataGridViewTextBoxColumn10
        '
        Me.DataGridViewTextBoxColumn10.HeaderText = "Descrição"
        Me.DataGridViewTextBoxColumn10.Name = "DataGridViewTextBoxColumn10"
        Me.DataGridViewTextBoxColumn10.ReadOnly = True
        Me.DataGridViewTextBoxColumn10.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn10.Width = 530
        '
        'DataGridViewTextBoxColumn11
        '
        Me.DataGridViewTextBoxColumn11.HeaderText = "Quantidade"
        Me.DataGridViewTextBoxColumn11.Name = "DataGridViewTextBoxColumn11"
        Me.DataGridViewTextBoxColumn11.ReadOnly = True
        Me.DataGridViewTextBoxColumn11.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'frmClienteCadastro
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CancelButton = Me.btnCancelar
        Me.ClientSize = New System.Drawing.Size(959, 543)
        Me.Controls.Add(Me.pnLancamento)
        Me.Controls.Add(Me.barraTitulo)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmClienteCadastro"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Cadastro de Clientes"
        Me.pnLancamento.ResumeLayout(False)
        Me.pnLancamento.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.dgTelefonesCliente, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
