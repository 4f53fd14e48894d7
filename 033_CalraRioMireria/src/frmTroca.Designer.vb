Imports Microsoft.VisualBasic.CompilerServices
Imports Alrarel.BarraDeTitulo

Partial Class frmTroca
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTroca))
        Me.cbTipoPesquisa = New System.Windows.Forms.ComboBox()
        Me.txtFiltro = New System.Windows.Forms.TextBox()
        Me.dgvVendidos = New System.Windows.Forms.DataGridView()
        Me.CodigoVendido = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ref = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DescricaoVendido = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Tamanho = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Cor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.QuantidadeVendido = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PrecoVendido = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Serial = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.IDVendido = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnSelecionarMercadoria = New System.Windows.Forms.Button()
        Me.txtQuantidade = New System.Windows.Forms.TextBox()
        Me.lbDescricaoMercadoria = New System.Windows.Forms.Label()
        Me.btnConfirmarMercadoria = New System.Windows.Forms.Button()
        Me.lbDataHora = New System.Windows.Forms.Label()
        Me.lbCliente = New System.Windows.Forms.Label()
        Me.lbVendedor = New System.Windows.Forms.Label()
        Me.lbPedidoValorTroca = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lbVendido = New System.Windows.Forms.Label()
        Me.pnlvalores = New System.Windows.Forms.Panel()
        Me.lbSaldo = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pnldevolvidos = New System.Windows.Forms.Panel()
        Me.lbF2Pesquisa = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtPesquisarMercadoriaVendida = New System.Windows.Forms.TextBox()
        Me.lbEdicao = New System.Windows.Forms.Label()
        Me.txtEdicao = New System.Windows.Forms.TextBox()
        Me.lbPreco = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.lbEstoqueMercadoria = New System.Windows.Forms.Label()
        Me.lbCorMercadoria = New System.Windows.Forms.Label()
        Me.lbTamMercadoria = New System.Windows.Forms.Label()
        Me.lbCor = New System.Windows.Forms.Label()
        Me.lbTam = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lbtipopesquisa = New System.Windows.Forms.Label()
        Me.btnPagarDiferenca = New System.Windows.Forms.Button()
        Me.btnSalvaCredito = New System.Windows.Forms.Button()
        Me.btnDevolverValor = New System.Windows.Forms.Button()
        Me.pnlAvulso = New System.Windows.Forms.Panel()
        Me.lbF1Pesquisa = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtPesquisarMercadoria = New System.Windows.Forms.TextBox()
        Me.lbAvulsoEdicao = New System.Windows.Forms.Label()
        Me.txtAvulsoEdicao = New System.Windows.Forms.TextBox()
        Me.lbAvulsoPreco = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.lbAvulsoEstoqueMercadoria = New System.Windows.Forms.Label()
        Me.lbAvulsoCorMercadoria = New System.Windows.Forms.Label()
        Me.lbAvulsoTamMercadoria = New System.Windows.Forms.Label()
        Me.lbAvulsoCor = New System.Windows.Forms.Label()
        Me.lbAvulsoTam = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.btnAvulsoSelecionarMercadoria = New System.Windows.Forms.Button()
        Me.lbAvulsoDescricaoMercadoria = New System.Windows.Forms.Label()
        Me.txtAvulsoQuantidade = New System.Windows.Forms.TextBox()
        Me.btnAvulsoConfirmarMercadoria = New System.Windows.Forms.Button()
        Me.pnlmain = New System.Windows.Forms.Panel()
        Me.dgvMercadorias = New System.Windows.Forms.DataGridView()
        Me.pnldadosvenda = New System.Windows.Forms.Panel()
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
        Me.CodigoMercadoria = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Referencia = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Mercadoria = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Quantidade = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.QtdDevolvida = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.QtdDevolver = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PrecoVenda = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Total = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TamanhoTrocado = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CorTrocado = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SerialTrocado = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.dgvVendidos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlvalores.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.pnldevolvidos.SuspendLayout()
        Me.pnlAvulso.SuspendLayout()
        Me.pnlmain.SuspendLayout()
        CType(Me.dgvMercadorias, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnldadosvenda.SuspendLayout()
        Me.SuspendLayout()
        '
        'cbTipoPesquisa
        '
        Me.cbTipoPesquisa.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbTipoPesquisa.Font = New System.Drawing.Font("Tahoma", 10.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbTipoPesquisa.FormattingEnabled = True
        Me.cbTipoPesquisa.Items.AddRange(New Object() {"PEDIDO", "CUPOM FISCAL", Global.CalraRio.Mireria.frmTroca.MODO_AVULSO})
        Me.cbTipoPesquisa.Location = New System.Drawing.Point(158, 5)
        Me.cbTipoPesquisa.Name = "cbTipoPesquisa"
        Me.cbTipoPesquisa.Size = New System.Drawing.Size(185, 25)
        Me.cbTipoPesquisa.TabIndex = 0
        '
        'txtFiltro
        '
        Me.txtFiltro.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFiltro.Font = New System.Drawing.Font("Tahoma", 10.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFiltro.Location = New System.Drawing.Point(349, 6)
        Me.txtFiltro.Name = "txtFiltro"
        Me.txtFiltro.Size = New System.Drawing.Size(139, 24)
        Me.txtFiltro.TabIndex = 1
        '
        'dgvVendidos
        '
        Me.dgvVendidos.AllowUserToAddRows = False
        Me.dgvVendidos.AllowUserToResizeColumns = False
        Me.dgvVendidos.AllowUserToResizeRows = False
        Me.dgvVendidos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvVendidos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CodigoVendido, Me.ref, Me.DescricaoVendido, Me.Tamanho, Me.Cor, Me.QuantidadeVendido, Me.PrecoVendido, Me.Serial, Me.IDVendido})
        Me.dgvVendidos.Location = New System.Drawing.Point(9, 382)
        Me.dgvVendidos.Name = "dgvVendidos"
        Me.dgvVendidos.ReadOnly = True
        Me.dgvVendidos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvVendidos.Size = New System.Drawing.Size(888, 189)
        Me.dgvVendidos.TabIndex = 100
        Me.dgvVendidos.TabStop = False
        '
        'CodigoVendido
        '
        Me.CodigoVendido.HeaderText = "Código"
        Me.CodigoVendido.Name = "CodigoVendido"
        Me.CodigoVendido.ReadOnly = True
        '
        'ref
        '
        Me.ref.HeaderText = "Referência"
        Me.ref.Name = "ref"
        Me.ref.ReadOnly = True
        '
        'DescricaoVendido
        '
        Me.DescricaoVendido.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DescricaoVendido.HeaderText = "Descrição"
        Me.DescricaoVendido.Name = "DescricaoVendido"
        Me.DescricaoVendido.ReadOnly = True
        '
        'Tamanho
        '
        Me.Tamanho.HeaderText = "Tamanho"
        Me.Tamanho.Name = "Tamanho"
        Me.Tamanho.ReadOnly = True
        Me.Tamanho.Visible = False
        '
        'Cor
        '
        Me.Cor.HeaderText = "Cor"
        Me.Cor.Name = "Cor"
        Me.Cor.ReadOnly = True
        Me.Cor.Visible = False
        '
        'QuantidadeVendido
        '
        Me.QuantidadeVendido.HeaderText = "Quantidade"
        Me.QuantidadeVendido.Name = "QuantidadeVendido"
        Me.QuantidadeVendido.ReadOnly = True
        '
        'PrecoVendido
        '
        DataGridViewCellStyle1.Format = "n2"
        Me.PrecoVendido.DefaultCellStyle = DataGridViewCellStyle1
        Me.PrecoVendido.HeaderText = "Preço"
        Me.PrecoVendido.Name = "PrecoVendido"
        Me.PrecoVendido.ReadOnly = True
        '
        'Serial
        '
        Me.Serial.HeaderText = "Serial/Edição"
        Me.Serial.Name = "Serial"
        Me.Serial.ReadOnly = True
        Me.Serial.Visible = False
        '
        'IDVendido
        '
        Me.IDVendido.HeaderText = "IDVendido"
        Me.IDVendido.Name = "IDVendido"
        Me.IDVendido.ReadOnly = True
        Me.IDVendido.Visible = False
        '
        'btnSelecionarMercadoria
        '
        Me.btnSelecionarMercadoria.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSelecionarMercadoria.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSelecionarMercadoria.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSelecionarMercadoria.Location = New System.Drawing.Point(743, 3)
        Me.btnSelecionarMercadoria.Name = "btnSelecionarMercadoria"
        Me.btnSelecionarMercadoria.Size = New System.Drawing.Size(134, 23)
        Me.btnSelecionarMercadoria.TabIndex = 100
        Me.btnSelecionarMercadoria.TabStop = False
        Me.btnSelecionarMercadoria.Text = "Pesquisa Mercadoria(F2)"
        Me.btnSelecionarMercadoria.UseVisualStyleBackColor = True
        Me.btnSelecionarMercadoria.Visible = False
        '
        'txtQuantidade
        '
        Me.txtQuantidade.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtQuantidade.Location = New System.Drawing.Point(638, 39)
        Me.txtQuantidade.Name = "txtQuantidade"
        Me.txtQuantidade.Size = New System.Drawing.Size(75, 21)
        Me.txtQuantidade.TabIndex = 9
        '
        'lbDescricaoMercadoria
        '
        Me.lbDescricaoMercadoria.AutoEllipsis = True
        Me.lbDescricaoMercadoria.AutoSize = True
        Me.lbDescricaoMercadoria.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lbDescricaoMercadoria.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbDescricaoMercadoria.Location = New System.Drawing.Point(7, 41)
        Me.lbDescricaoMercadoria.MaximumSize = New System.Drawing.Size(281, 19)
        Me.lbDescricaoMercadoria.Name = "lbDescricaoMercadoria"
        Me.lbDescricaoMercadoria.Size = New System.Drawing.Size(86, 14)
        Me.lbDescricaoMercadoria.TabIndex = 100
        Me.lbDescricaoMercadoria.Text = "Mercadoria..."
        '
        'btnConfirmarMercadoria
        '
        Me.btnConfirmarMercadoria.BackColor = System.Drawing.Color.FromArgb(CType(CType(88, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(110, Byte), Integer))
        Me.btnConfirmarMercadoria.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnConfirmarMercadoria.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnConfirmarMercadoria.ForeColor = System.Drawing.Color.White
        Me.btnConfirmarMercadoria.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnConfirmarMercadoria.Location = New System.Drawing.Point(743, 28)
        Me.btnConfirmarMercadoria.Name = "btnConfirmarMercadoria"
        Me.btnConfirmarMercadoria.Size = New System.Drawing.Size(134, 32)
        Me.btnConfirmarMercadoria.TabIndex = 10
        Me.btnConfirmarMercadoria.Text = "Confirmar"
        Me.btnConfirmarMercadoria.UseVisualStyleBackColor = False
        '
        'lbDataHora
        '
        Me.lbDataHora.AutoSize = True
        Me.lbDataHora.BackColor = System.Drawing.Color.Transparent
        Me.lbDataHora.Font = New System.Drawing.Font("Tahoma", 10.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbDataHora.ForeColor = System.Drawing.Color.Black
        Me.lbDataHora.Location = New System.Drawing.Point(4, 19)
        Me.lbDataHora.Name = "lbDataHora"
        Me.lbDataHora.Size = New System.Drawing.Size(13, 17)
        Me.lbDataHora.TabIndex = 100
        Me.lbDataHora.Text = ":"
        '
        'lbCliente
        '
        Me.lbCliente.AutoSize = True
        Me.lbCliente.BackColor = System.Drawing.Color.Transparent
        Me.lbCliente.Font = New System.Drawing.Font("Tahoma", 10.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbCliente.ForeColor = System.Drawing.Color.Black
        Me.lbCliente.Location = New System.Drawing.Point(210, 19)
        Me.lbCliente.Name = "lbCliente"
        Me.lbCliente.Size = New System.Drawing.Size(13, 17)
        Me.lbCliente.TabIndex = 100
        Me.lbCliente.Text = ":"
        '
        'lbVendedor
        '
        Me.lbVendedor.AutoSize = True
        Me.lbVendedor.BackColor = System.Drawing.Color.Transparent
        Me.lbVendedor.Font = New System.Drawing.Font("Tahoma", 10.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbVendedor.ForeColor = System.Drawing.Color.Black
        Me.lbVendedor.Location = New System.Drawing.Point(546, 19)
        Me.lbVendedor.Name = "lbVendedor"
        Me.lbVendedor.Size = New System.Drawing.Size(13, 17)
        Me.lbVendedor.TabIndex = 100
        Me.lbVendedor.Text = ":"
        '
        'lbPedidoValorTroca
        '
        Me.lbPedidoValorTroca.AutoSize = True
        Me.lbPedidoValorTroca.Font = New System.Drawing.Font("Tahoma", 10.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbPedidoValorTroca.ForeColor = System.Drawing.Color.Black
        Me.lbPedidoValorTroca.Location = New System.Drawing.Point(7, 23)
        Me.lbPedidoValorTroca.Name = "lbPedidoValorTroca"
        Me.lbPedidoValorTroca.Size = New System.Drawing.Size(39, 17)
        Me.lbPedidoValorTroca.TabIndex = 100
        Me.lbPedidoValorTroca.Text = "0,00"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(0, 2)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(63, 13)
        Me.Label3.TabIndex = 100
        Me.Label3.Text = "Devolvido"
        '
        'lbVendido
        '
        Me.lbVendido.AutoSize = True
        Me.lbVendido.BackColor = System.Drawing.Color.Transparent
        Me.lbVendido.Font = New System.Drawing.Font("Tahoma", 10.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbVendido.ForeColor = System.Drawing.Color.Black
        Me.lbVendido.Location = New System.Drawing.Point(3, 23)
        Me.lbVendido.Name = "lbVendido"
        Me.lbVendido.Size = New System.Drawing.Size(39, 17)
        Me.lbVendido.TabIndex = 100
        Me.lbVendido.Text = "0,00"
        '
        'pnlvalores
        '
        Me.pnlvalores.BackColor = System.Drawing.Color.Gold
        Me.pnlvalores.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlvalores.Controls.Add(Me.lbSaldo)
        Me.pnlvalores.Controls.Add(Me.Label5)
        Me.pnlvalores.Controls.Add(Me.Label3)
        Me.pnlvalores.Controls.Add(Me.lbPedidoValorTroca)
        Me.pnlvalores.Controls.Add(Me.Panel5)
        Me.pnlvalores.Location = New System.Drawing.Point(9, 576)
        Me.pnlvalores.Name = "pnlvalores"
        Me.pnlvalores.Size = New System.Drawing.Size(387, QUANTIDADE_CARACTERES)
        Me.pnlvalores.TabIndex = 100
        '
        'lbSaldo
        '
        Me.lbSaldo.AutoSize = True
        Me.lbSaldo.Font = New System.Drawing.Font("Tahoma", 10.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbSaldo.ForeColor = System.Drawing.Color.Black
        Me.lbSaldo.Location = New System.Drawing.Point(243, 23)
        Me.lbSaldo.Name = "lbSaldo"
        Me.lbSaldo.Size = New System.Drawing.Size(39, 17)
        Me.lbSaldo.TabIndex = 100
        Me.lbSaldo.Text = "0,00"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(243, 2)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(38, 13)
        Me.Label5.TabIndex = 100
        Me.Label5.Text = "Saldo"
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.Gold
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.Label1)
        Me.Panel5.Controls.Add(Me.lbVendido)
        Me.Panel5.ForeColor = System.Drawing.Color.Transparent
        Me.Panel5.Location = New System.Drawing.Point(109, -1)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(128, QUANTIDADE_CARACTERES)
        Me.Panel5.TabIndex = 21
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(0, 2)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(81, 13)
        Me.Label1.TabIndex = 100
        Me.Label1.Text = "Trocados por"
        '
        'pnldevolvidos
        '
        Me.pnldevolvidos.BackColor = System.Drawing.Color.White
        Me.pnldevolvidos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnldevolvidos.Controls.Add(Me.lbF2Pesquisa)
        Me.pnldevolvidos.Controls.Add(Me.Label8)
        Me.pnldevolvidos.Controls.Add(Me.txtPesquisarMercadoriaVendida)
        Me.pnldevolvidos.Controls.Add(Me.lbEdicao)
        Me.pnldevolvidos.Controls.Add(Me.txtEdicao)
        Me.pnldevolvidos.Controls.Add(Me.lbPreco)
        Me.pnldevolvidos.Controls.Add(Me.Label11)
        Me.pnldevolvidos.Controls.Add(Me.lbEstoqueMercadoria)
        Me.pnldevolvidos.Controls.Add(Me.lbCorMercadoria)
        Me.pnldevolvidos.Controls.Add(Me.lbTamMercadoria)
        Me.pnldevolvidos.Controls.Add(Me.lbCor)
        Me.pnldevolvidos.Controls.Add(Me.lbTam)
        Me.pnldevolvidos.Controls.Add(Me.Label6)
        Me.pnldevolvidos.Controls.Add(Me.Label4)
        Me.pnldevolvidos.Controls.Add(Me.btnSelecionarMercadoria)
        Me.pnldevolvidos.Controls.Add(Me.lbDescricaoMercadoria)
        Me.pnldevolvidos.Controls.Add(Me.txtQuantidade)
        Me.pnldevolvidos.Controls.Add(Me.btnConfirmarMercadoria)
        Me.pnldevolvidos.Enabled = False
        Me.pnldevolvidos.Location = New System.Drawing.Point(9, 312)
        Me.pnldevolvidos.Name = "pnldevolvidos"
        Me.pnldevolvidos.Size = New System.Drawing.Size(888, 66)
        Me.pnldevolvidos.TabIndex = 7
        Me.pnldevolvidos.TabStop = True
        '
        'lbF2Pesquisa
        '
        Me.lbF2Pesquisa.AutoSize = True
        Me.lbF2Pesquisa.BackColor = System.Drawing.Color.Transparent
        Me.lbF2Pesquisa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbF2Pesquisa.ForeColor = System.Drawing.Color.Black
        Me.lbF2Pesquisa.Location = New System.Drawing.Point(306, 0)
        Me.lbF2Pesquisa.Name = "lbF2Pesquisa"
        Me.lbF2Pesquisa.Size = New System.Drawing.Size(86, 13)
        Me.lbF2Pesquisa.TabIndex = 102
        Me.lbF2Pesquisa.Text = "F2 - Pesquisar"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(8, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(248, 13)
        Me.Label8.TabIndex = 21
        Me.Label8.Text = "Digite a Mercadoria que o cliente irá Levar:"
        '
        'txtPesquisarMercadoriaVendida
        '
        Me.txtPesquisarMercadoriaVendida.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPesquisarMercadoriaVendida.Font = New System.Drawing.Font("Tahoma", 10.25!)
        Me.txtPesquisarMercadoriaVendida.Location = New System.Drawing.Point(11, 15)
        Me.txtPesquisarMercadoriaVendida.Name = "txtPesquisarMercadoriaVendida"
        Me.txtPesquisarMercadoriaVendida.Size = New System.Drawing.Size(270, 24)
        Me.txtPesquisarMercadoriaVendida.TabIndex = 8
        '
        'lbEdicao
        '
        Me.lbEdicao.AutoSize = True
        Me.lbEdicao.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbEdicao.Location = New System.Drawing.Point(548, 23)
        Me.lbEdicao.Name = "lbEdicao"
        Me.lbEdicao.Size = New System.Drawing.Size(46, 14)
        Me.lbEdicao.TabIndex = 18
        Me.lbEdicao.Text = "Edição"
        Me.lbEdicao.Visible = False
        '
        'txtEdicao
        '
        Me.txtEdicao.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtEdicao.Location = New System.Drawing.Point(551, 39)
        Me.txtEdicao.Name = "txtEdicao"
        Me.txtEdicao.Size = New System.Drawing.Size(75, 21)
        Me.txtEdicao.TabIndex = 9
        Me.txtEdicao.Visible = False
        '
        'lbPreco
        '
        Me.lbPreco.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbPreco.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbPreco.Location = New System.Drawing.Point(488, 42)
        Me.lbPreco.Name = "lbPreco"
        Me.lbPreco.Size = New System.Drawing.Size(64, 19)
        Me.lbPreco.TabIndex = 100
        Me.lbPreco.Text = "0,00"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(488, 23)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(41, 14)
        Me.Label11.TabIndex = 15
        Me.Label11.Text = "Preço"
        '
        'lbEstoqueMercadoria
        '
        Me.lbEstoqueMercadoria.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbEstoqueMercadoria.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbEstoqueMercadoria.Location = New System.Drawing.Point(425, 42)
        Me.lbEstoqueMercadoria.Name = "lbEstoqueMercadoria"
        Me.lbEstoqueMercadoria.Size = New System.Drawing.Size(64, 19)
        Me.lbEstoqueMercadoria.TabIndex = 100
        Me.lbEstoqueMercadoria.Text = "0"
        '
        'lbCorMercadoria
        '
        Me.lbCorMercadoria.AutoEllipsis = True
        Me.lbCorMercadoria.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbCorMercadoria.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbCorMercadoria.Location = New System.Drawing.Point(357, 42)
        Me.lbCorMercadoria.Name = "lbCorMercadoria"
        Me.lbCorMercadoria.Size = New System.Drawing.Size(64, 19)
        Me.lbCorMercadoria.TabIndex = 100
        Me.lbCorMercadoria.Text = "Cor..."
        Me.lbCorMercadoria.Visible = False
        '
        'lbTamMercadoria
        '
        Me.lbTamMercadoria.AutoEllipsis = True
        Me.lbTamMercadoria.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTamMercadoria.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbTamMercadoria.Location = New System.Drawing.Point(288, 42)
        Me.lbTamMercadoria.Name = "lbTamMercadoria"
        Me.lbTamMercadoria.Size = New System.Drawing.Size(64, 19)
        Me.lbTamMercadoria.TabIndex = 100
        Me.lbTamMercadoria.Text = "Tam..."
        Me.lbTamMercadoria.Visible = False
        '
        'lbCor
        '
        Me.lbCor.AutoSize = True
        Me.lbCor.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbCor.Location = New System.Drawing.Point(358, 23)
        Me.lbCor.Name = "lbCor"
        Me.lbCor.Size = New System.Drawing.Size(28, 14)
        Me.lbCor.TabIndex = 11
        Me.lbCor.Text = "Cor"
        Me.lbCor.Visible = False
        '
        'lbTam
        '
        Me.lbTam.AutoSize = True
        Me.lbTam.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTam.Location = New System.Drawing.Point(289, 23)
        Me.lbTam.Name = "lbTam"
        Me.lbTam.Size = New System.Drawing.Size(63, 14)
        Me.lbTam.TabIndex = 10
        Me.lbTam.Text = "Tamanho"
        Me.lbTam.Visible = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(425, 23)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(57, 14)
        Me.Label6.TabIndex = 9
        Me.Label6.Text = "Estoque"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(635, 23)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(78, 14)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Quantidade"
        '
        'lbtipopesquisa
        '
        Me.lbtipopesquisa.AutoSize = True
        Me.lbtipopesquisa.BackColor = System.Drawing.Color.Transparent
        Me.lbtipopesquisa.Font = New System.Drawing.Font("Tahoma", 10.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbtipopesquisa.Location = New System.Drawing.Point(11, 7)
        Me.lbtipopesquisa.Name = "lbtipopesquisa"
        Me.lbtipopesquisa.Size = New System.Drawing.Size(123, 17)
        Me.lbtipopesquisa.TabIndex = 100
        Me.lbtipopesquisa.Text = "Tipo de pesquisa"
        '
        'btnPagarDiferenca
        '
        Me.btnPagarDiferenca.BackColor = System.Drawing.Color.FromArgb(CType(CType(88, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(110, Byte), Integer))
        Me.btnPagarDiferenca.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPagarDiferenca.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnPagarDiferenca.ForeColor = System.Drawing.Color.White
        Me.btnPagarDiferenca.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnPagarDiferenca.Location = New System.Drawing.Point(585, 576)
        Me.btnPagarDiferenca.Name = "btnPagarDiferenca"
        Me.btnPagarDiferenca.Size = New System.Drawing.Size(150, QUANTIDADE_CARACTERES)
        Me.btnPagarDiferenca.TabIndex = 12
        Me.btnPagarDiferenca.Text = "F9-Pagar Diferença"
        Me.btnPagarDiferenca.UseVisualStyleBackColor = False
        '
        'btnSalvaCredito
        '
        Me.btnSalvaCredito.BackColor = System.Drawing.Color.FromArgb(CType(CType(88, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(110, Byte), Integer))
        Me.btnSalvaCredito.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSalvaCredito.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSalvaCredito.ForeColor = System.Drawing.Color.White
        Me.btnSalvaCredito.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnSalvaCredito.Location = New System.Drawing.Point(747, 576)
        Me.btnSalvaCredito.Name = "btnSalvaCredito"
        Me.btnSalvaCredito.Size = New System.Drawing.Size(150, QUANTIDADE_CARACTERES)
        Me.btnSalvaCredito.TabIndex = 13
        Me.btnSalvaCredito.Text = "F7-Salvar Crédito"
        Me.btnSalvaCredito.UseVisualStyleBackColor = False
        '
        'btnDevolverValor
        '
        Me.btnDevolverValor.BackColor = System.Drawing.Color.FromArgb(CType(CType(88, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(110, Byte), Integer))
        Me.btnDevolverValor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDevolverValor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDevolverValor.ForeColor = System.Drawing.Color.White
        Me.btnDevolverValor.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnDevolverValor.Location = New System.Drawing.Point(420, 576)
        Me.btnDevolverValor.Name = "btnDevolverValor"
        Me.btnDevolverValor.Size = New System.Drawing.Size(150, QUANTIDADE_CARACTERES)
        Me.btnDevolverValor.TabIndex = 11
        Me.btnDevolverValor.Text = "F5-Devolver Valor Pago"
        Me.btnDevolverValor.UseVisualStyleBackColor = False
        '
        'pnlAvulso
        '
        Me.pnlAvulso.BackColor = System.Drawing.Color.Gainsboro
        Me.pnlAvulso.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlAvulso.Controls.Add(Me.lbF1Pesquisa)
        Me.pnlAvulso.Controls.Add(Me.Label7)
        Me.pnlAvulso.Controls.Add(Me.txtPesquisarMercadoria)
        Me.pnlAvulso.Controls.Add(Me.lbAvulsoEdicao)
        Me.pnlAvulso.Controls.Add(Me.txtAvulsoEdicao)
        Me.pnlAvulso.Controls.Add(Me.lbAvulsoPreco)
        Me.pnlAvulso.Controls.Add(Me.Label13)
        Me.pnlAvulso.Controls.Add(Me.lbAvulsoEstoqueMercadoria)
        Me.pnlAvulso.Controls.Add(Me.lbAvulsoCorMercadoria)
        Me.pnlAvulso.Controls.Add(Me.lbAvulsoTamMercadoria)
        Me.pnlAvulso.Controls.Add(Me.lbAvulsoCor)
        Me.pnlAvulso.Controls.Add(Me.lbAvulsoTam)
        Me.pnlAvulso.Controls.Add(Me.Label19)
        Me.pnlAvulso.Controls.Add(Me.Label20)
        Me.pnlAvulso.Controls.Add(Me.btnAvulsoSelecionarMercadoria)
        Me.pnlAvulso.Controls.Add(Me.lbAvulsoDescricaoMercadoria)
        Me.pnlAvulso.Controls.Add(Me.txtAvulsoQuantidade)
        Me.pnlAvulso.Controls.Add(Me.btnAvulsoConfirmarMercadoria)
        Me.pnlAvulso.Enabled = False
        Me.pnlAvulso.Location = New System.Drawing.Point(9, 83)
        Me.pnlAvulso.Name = "pnlAvulso"
        Me.pnlAvulso.Size = New System.Drawing.Size(888, 66)
        Me.pnlAvulso.TabIndex = 2
        Me.pnlAvulso.TabStop = True
        '
        'lbF1Pesquisa
        '
        Me.lbF1Pesquisa.AutoSize = True
        Me.lbF1Pesquisa.BackColor = System.Drawing.Color.Transparent
        Me.lbF1Pesquisa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbF1Pesquisa.ForeColor = System.Drawing.Color.Black
        Me.lbF1Pesquisa.Location = New System.Drawing.Point(306, 0)
        Me.lbF1Pesquisa.Name = "lbF1Pesquisa"
        Me.lbF1Pesquisa.Size = New System.Drawing.Size(86, 13)
        Me.lbF1Pesquisa.TabIndex = 101
        Me.lbF1Pesquisa.Text = "F1 - Pesquisar"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(8, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(292, 13)
        Me.Label7.TabIndex = 20
        Me.Label7.Text = "Digite a Mercadoria que o cliente está devolvendo:"
        '
        'txtPesquisarMercadoria
        '
        Me.txtPesquisarMercadoria.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPesquisarMercadoria.Font = New System.Drawing.Font("Tahoma", 10.25!)
        Me.txtPesquisarMercadoria.Location = New System.Drawing.Point(11, 15)
        Me.txtPesquisarMercadoria.Name = "txtPesquisarMercadoria"
        Me.txtPesquisarMercadoria.Size = New System.Drawing.Size(270, 24)
        Me.txtPesquisarMercadoria.TabIndex = 3
        '
        'lbAvulsoEdicao
        '
        Me.lbAvulsoEdicao.AutoSize = True
        Me.lbAvulsoEdicao.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbAvulsoEdicao.Location = New System.Drawing.Point(548, 23)
        Me.lbAvulsoEdicao.Name = "lbAvulsoEdicao"
        Me.lbAvulsoEdicao.Size = New System.Drawing.Size(46, 14)
        Me.lbAvulsoEdicao.TabIndex = 18
        Me.lbAvulsoEdicao.Text = "Edição"
        Me.lbAvulsoEdicao.Visible = False
        '
        'txtAvulsoEdicao
        '
        Me.txtAvulsoEdicao.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtAvulsoEdicao.Location = New System.Drawing.Point(551, 39)
        Me.txtAvulsoEdicao.Name = "txtAvulsoEdicao"
        Me.txtAvulsoEdicao.Size = New System.Drawing.Size(75, 21)
        Me.txtAvulsoEdicao.TabIndex = 4
        Me.txtAvulsoEdicao.Visible = False
        '
        'lbAvulsoPreco
        '
        Me.lbAvulsoPreco.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbAvulsoPreco.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbAvulsoPreco.Location = New System.Drawing.Point(488, 42)
        Me.lbAvulsoPreco.Name = "lbAvulsoPreco"
        Me.lbAvulsoPreco.Size = New System.Drawing.Size(64, 19)
        Me.lbAvulsoPreco.TabIndex = 100
        Me.lbAvulsoPreco.Text = "0,00"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(488, 23)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(41, 14)
        Me.Label13.TabIndex = 15
        Me.Label13.Text = "Preço"
        '
        'lbAvulsoEstoqueMercadoria
        '
        Me.lbAvulsoEstoqueMercadoria.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbAvulsoEstoqueMercadoria.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbAvulsoEstoqueMercadoria.Location = New System.Drawing.Point(425, 42)
        Me.lbAvulsoEstoqueMercadoria.Name = "lbAvulsoEstoqueMercadoria"
        Me.lbAvulsoEstoqueMercadoria.Size = New System.Drawing.Size(64, 19)
        Me.lbAvulsoEstoqueMercadoria.TabIndex = 100
        Me.lbAvulsoEstoqueMercadoria.Text = "0"
        '
        'lbAvulsoCorMercadoria
        '
        Me.lbAvulsoCorMercadoria.AutoEllipsis = True
        Me.lbAvulsoCorMercadoria.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbAvulsoCorMercadoria.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbAvulsoCorMercadoria.Location = New System.Drawing.Point(357, 42)
        Me.lbAvulsoCorMercadoria.Name = "lbAvulsoCorMercadoria"
        Me.lbAvulsoCorMercadoria.Size = New System.Drawing.Size(64, 19)
        Me.lbAvulsoCorMercadoria.TabIndex = 100
        Me.lbAvulsoCorMercadoria.Text = "Cor..."
        Me.lbAvulsoCorMercadoria.Visible = False
        '
        'lbAvulsoTamMercadoria
        '
        Me.lbAvulsoTamMercadoria.AutoEllipsis = True
        Me.lbAvulsoTamMercadoria.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbAvulsoTamMercadoria.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbAvulsoTamMercadoria.Location = New System.Drawing.Point(288, 42)
        Me.lbAvulsoTamMercadoria.Name = "lbAvulsoTamMercadoria"
        Me.lbAvulsoTamMercadoria.Size = New System.Drawing.Size(64, 19)
        Me.lbAvulsoTamMercadoria.TabIndex = 100
        Me.lbAvulsoTamMercadoria.Text = "Tam..."
        Me.lbAvulsoTamMercadoria.Visible = False
        '
        'lbAvulsoCor
        '
        Me.lbAvulsoCor.AutoSize = True
        Me.lbAvulsoCor.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbAvulsoCor.Location = New System.Drawing.Point(358, 23)
        Me.lbAvulsoCor.Name = "lbAvulsoCor"
        Me.lbAvulsoCor.Size = New System.Drawing.Size(28, 14)
        Me.lbAvulsoCor.TabIndex = 11
        Me.lbAvulsoCor.Text = "Cor"
        Me.lbAvulsoCor.Visible = False
        '
        'lbAvulsoTam
        '
        Me.lbAvulsoTam.AutoSize = True
        Me.lbAvulsoTam.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbAvulsoTam.Location = New System.Drawing.Point(289, 23)
        Me.lbAvulsoTam.Name = "lbAvulsoTam"
        Me.lbAvulsoTam.Size = New System.Drawing.Size(63, 14)
        Me.lbAvulsoTam.TabIndex = 10
        Me.lbAvulsoTam.Text = "Tamanho"
        Me.lbAvulsoTam.Visible = False
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(425, 23)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(57, 14)
        Me.Label19.TabIndex = 9
        Me.Label19.Text = "Estoque"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(635, 23)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(78, 14)
        Me.Label20.TabIndex = 8
        Me.Label20.Text = "Quantidade"
        '
        'btnAvulsoSelecionarMercadoria
        '
        Me.btnAvulsoSelecionarMercadoria.BackColor = System.Drawing.Color.White
        Me.btnAvulsoSelecionarMercadoria.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAvulsoSelecionarMercadoria.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAvulsoSelecionarMercadoria.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAvulsoSelecionarMercadoria.Location = New System.Drawing.Point(743, 1)
        Me.btnAvulsoSelecionarMercadoria.Name = "btnAvulsoSelecionarMercadoria"
        Me.btnAvulsoSelecionarMercadoria.Size = New System.Drawing.Size(134, 23)
        Me.btnAvulsoSelecionarMercadoria.TabIndex = 100
        Me.btnAvulsoSelecionarMercadoria.TabStop = False
        Me.btnAvulsoSelecionarMercadoria.Text = "Pesquisa Mercadoria(F1)"
        Me.btnAvulsoSelecionarMercadoria.UseVisualStyleBackColor = False
        Me.btnAvulsoSelecionarMercadoria.Visible = False
        '
        'lbAvulsoDescricaoMercadoria
        '
        Me.lbAvulsoDescricaoMercadoria.AutoEllipsis = True
        Me.lbAvulsoDescricaoMercadoria.AutoSize = True
        Me.lbAvulsoDescricaoMercadoria.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lbAvulsoDescricaoMercadoria.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbAvulsoDescricaoMercadoria.Location = New System.Drawing.Point(7, 41)
        Me.lbAvulsoDescricaoMercadoria.MaximumSize = New System.Drawing.Size(281, 19)
        Me.lbAvulsoDescricaoMercadoria.Name = "lbAvulsoDescricaoMercadoria"
        Me.lbAvulsoDescricaoMercadoria.Size = New System.Drawing.Size(86, 14)
        Me.lbAvulsoDescricaoMercadoria.TabIndex = 100
        Me.lbAvulsoDescricaoMercadoria.Text = "Mercadoria..."
        '
        'txtAvulsoQuantidade
        '
        Me.txtAvulsoQuantidade.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtAvulsoQuantidade.Location = New System.Drawing.Point(638, 39)
        Me.txtAvulsoQuantidade.Name = "txtAvulsoQuantidade"
        Me.txtAvulsoQuantidade.Size = New System.Drawing.Size(75, 21)
        Me.txtAvulsoQuantidade.TabIndex = 5
        '
        'btnAvulsoConfirmarMercadoria
        '
        Me.btnAvulsoConfirmarMercadoria.BackColor = System.Drawing.Color.FromArgb(CType(CType(88, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(110, Byte), Integer))
        Me.btnAvulsoConfirmarMercadoria.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAvulsoConfirmarMercadoria.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAvulsoConfirmarMercadoria.ForeColor = System.Drawing.Color.White
        Me.btnAvulsoConfirmarMercadoria.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnAvulsoConfirmarMercadoria.Location = New System.Drawing.Point(743, 29)
        Me.btnAvulsoConfirmarMercadoria.Name = "btnAvulsoConfirmarMercadoria"
        Me.btnAvulsoConfirmarMercadoria.Size = New System.Drawing.Size(134, 32)
        Me.btnAvulsoConfirmarMercadoria.TabIndex = 6
        Me.btnAvulsoConfirmarMercadoria.Text = "Confirmar"
        Me.btnAvulsoConfirmarMercadoria.UseVisualStyleBackColor = False
        '
        'pnlmain
        '
        Me.pnlmain.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlmain.Controls.Add(Me.dgvMercadorias)
        Me.pnlmain.Controls.Add(Me.btnPagarDiferenca)
        Me.pnlmain.Controls.Add(Me.pnlvalores)
        Me.pnlmain.Controls.Add(Me.btnSalvaCredito)
        Me.pnlmain.Controls.Add(Me.btnDevolverValor)
        Me.pnlmain.Controls.Add(Me.pnldadosvenda)
        Me.pnlmain.Controls.Add(Me.dgvVendidos)
        Me.pnlmain.Controls.Add(Me.cbTipoPesquisa)
        Me.pnlmain.Controls.Add(Me.txtFiltro)
        Me.pnlmain.Controls.Add(Me.pnldevolvidos)
        Me.pnlmain.Controls.Add(Me.lbtipopesquisa)
        Me.pnlmain.Controls.Add(Me.pnlAvulso)
        Me.pnlmain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlmain.Location = New System.Drawing.Point(0, 42)
        Me.pnlmain.Name = "pnlmain"
        Me.pnlmain.Size = New System.Drawing.Size(910, 637)
        Me.pnlmain.TabIndex = 100
        Me.pnlmain.TabStop = True
        '
        'dgvMercadorias
        '
        Me.dgvMercadorias.AllowUserToAddRows = False
        Me.dgvMercadorias.AllowUserToDeleteRows = False
        Me.dgvMercadorias.AllowUserToResizeColumns = False
        Me.dgvMercadorias.AllowUserToResizeRows = False
        Me.dgvMercadorias.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvMercadorias.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CodigoMercadoria, Me.Referencia, Me.Mercadoria, Me.Quantidade, Me.QtdDevolvida, Me.QtdDevolver, Me.PrecoVenda, Me.Total, Me.TamanhoTrocado, Me.CorTrocado, Me.SerialTrocado, Me.ID})
        Me.dgvMercadorias.Location = New System.Drawing.Point(9, 152)
        Me.dgvMercadorias.Name = "dgvMercadorias"
        Me.dgvMercadorias.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvMercadorias.Size = New System.Drawing.Size(888, 154)
        Me.dgvMercadorias.TabIndex = 101
        '
        'pnldadosvenda
        '
        Me.pnldadosvenda.BackColor = System.Drawing.Color.Gold
        Me.pnldadosvenda.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnldadosvenda.Controls.Add(Me.Label2)
        Me.pnldadosvenda.Controls.Add(Me.lbDataHora)
        Me.pnldadosvenda.Controls.Add(Me.lbVendedor)
        Me.pnldadosvenda.Controls.Add(Me.lbCliente)
        Me.pnldadosvenda.Location = New System.Drawing.Point(9, 36)
        Me.pnldadosvenda.Name = "pnldadosvenda"
        Me.pnldadosvenda.Size = New System.Drawing.Size(888, 43)
        Me.pnldadosvenda.TabIndex = 100
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(0, 2)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 13)
        Me.Label2.TabIndex = 100
        Me.Label2.Text = "Dados do pedido"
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
        Me.barraTitulo.Size = New System.Drawing.Size(910, 42)
        Me.barraTitulo.TabIndex = 100
        Me.barraTitulo.TabStop = False
        Me.barraTitulo.Titulo = "Troca"
        Me.barraTitulo.TituloVideo = ""
        Me.barraTitulo.VisibleAjuda = Alrarel.BarraDeTitulo.ViewOptions.Invisible
        Me.barraTitulo.VisibleIcone = True
        Me.barraTitulo.VisibleMaximizar = False
        Me.barraTitulo.VisibleVideo = Alrarel.BarraDeTitulo.ViewOptions.Invisible
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.HeaderText = "Código"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Width = 70
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.HeaderText = "Referência"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.HeaderText = "Descrição"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        Me.DataGridViewTextBoxColumn3.Width = 280
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.HeaderText = "Quantidade"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        Me.DataGridViewTextBoxColumn4.Visible = False
        Me.DataGridViewTextBoxColumn4.Width = 80
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.HeaderText = "Devolvida"
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.ReadOnly = True
        Me.DataGridViewTextBoxColumn5.Visible = False
        Me.DataGridViewTextBoxColumn5.Width = 80
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.HeaderText = "Devolver"
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.ReadOnly = True
        Me.DataGridViewTextBoxColumn6.Width = 80
        '
        'DataGridViewTextBoxColumn7
        '
        DataGridViewCellStyle2.Format = "N2"
        Me.DataGridViewTextBoxColumn7.DefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridViewTextBoxColumn7.HeaderText = "Preço"
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.ReadOnly = True
        Me.DataGridViewTextBoxColumn7.Width = 80
        '
        'DataGridViewTextBoxColumn8
        '
        DataGridViewCellStyle3.Format = "N2"
        Me.DataGridViewTextBoxColumn8.DefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridViewTextBoxColumn8.HeaderText = "Total"
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        Me.DataGridViewTextBoxColumn8.ReadOnly = True
        Me.DataGridViewTextBoxColumn8.Width = 75
        '
        'DataGridViewTextBoxColumn9
        '
        DataGridViewCellStyle4.Format = "N2"
        Me.DataGridViewTextBoxColumn9.DefaultCellStyle = DataGridViewCellStyle4
        Me.DataGridViewTextBoxColumn9.HeaderText = "Tamanho"
        Me.DataGridViewTextBoxColumn9.Name = "DataGridViewTextBoxColumn9"
        Me.DataGridViewTextBoxColumn9.ReadOnly = True
        Me.DataGridViewTextBoxColumn9.Width = 60
        '
        'DataGridViewTextBoxColumn10
        '
        DataGridViewCellStyle5.Format = "N2"
        Me.DataGridViewTextBoxColumn10.DefaultCellStyle = DataGridViewCellStyle5
        Me.DataGridViewTextBoxColumn10.HeaderText = "Cor"
        Me.DataGridViewTextBoxColumn10.Name = "DataGridViewTextBoxColumn10"
        Me.DataGridViewTextBoxColumn10.ReadOnly = True
        Me.DataGridViewTextBoxColumn10.Width = 80
        '
        'DataGridViewTextBoxColumn11
        '
        Me.DataGridViewTextBoxColumn11.HeaderText = "Serial/Edição"
        Me.DataGridViewTextBoxColumn11.Name = "DataGridViewTextBoxColumn11"
        Me.DataGridViewTextBoxColumn11.ReadOnly = True
        '
        'DataGridViewTextBoxColumn12
        '
        Me.DataGridViewTextBoxColumn12.HeaderText = "ID"
        Me.DataGridViewTextBoxColumn12.Name = "DataGridViewTextBoxColumn12"
        Me.DataGridViewTextBoxColumn12.Visible = False
        '
        'DataGridViewTextBoxColumn13
        '
        Me.DataGridViewTextBoxColumn13.HeaderText = "Código"
        Me.DataGridViewTextBoxColumn13.Name = "DataGridViewTextBoxColumn13"
        Me.DataGridViewTextBoxColumn13.ReadOnly = True
        '
        'DataGridViewTextBoxColumn14
        '
        Me.DataGridViewTextBoxColumn14.HeaderText = "Referência"
        Me.DataGridViewTextBoxColumn14.Name = "DataGridViewTextBoxColumn14"
        Me.DataGridViewTextBoxColumn14.ReadOnly = True
        '
        'DataGridViewTextBoxColumn15
        '
        Me.DataGridViewTextBoxColumn15.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn15.HeaderText = "Descrição"
        Me.DataGridViewTextBoxColumn15.Name = "DataGridViewTextBoxColumn15"
        Me.DataGridViewTextBoxColumn15.ReadOnly = True
        '
        'DataGridViewTextBoxColumn16
        '
        Me.DataGridViewTextBoxColumn16.HeaderText = "Quantidade"
        Me.DataGridViewTextBoxColumn16.Name = "DataGridViewTextBoxColumn16"
        Me.DataGridViewTextBoxColumn16.ReadOnly = True
        Me.DataGridViewTextBoxColumn16.Visible = False
        '
        'DataGridViewTextBoxColumn17
        '
        DataGridViewCellStyle6.Format = "n2"
        Me.DataGridViewTextBoxColumn17.DefaultCellStyle = DataGridViewCellStyle6
        Me.DataGridViewTextBoxColumn17.HeaderText = "Preço"
        Me.DataGridViewTextBoxColumn17.Name = "DataGridViewTextBoxColumn17"
        Me.DataGridViewTextBoxColumn17.ReadOnly = True
        Me.DataGridViewTextBoxColumn17.Visible = False
        '
        'DataGridViewTextBoxColumn18
        '
        Me.DataGridViewTextBoxColumn18.HeaderText = "Tamanho"
        Me.DataGridViewTextBoxColumn18.Name = "DataGridViewTextBoxColumn18"
        Me.DataGridViewTextBoxColumn18.ReadOnly = True
        Me.DataGridViewTextBoxColumn18.Visible = False
        '
        'DataGridViewTextBoxColumn19
        '
        DataGridViewCellStyle7.Format = "n2"
        Me.DataGridViewTextBoxColumn19.DefaultCellStyle = DataGridViewCellStyle7
        Me.DataGridViewTextBoxColumn19.HeaderText = "Cor"
        Me.DataGridViewTextBoxColumn19.Name = "DataGridViewTextBoxColumn19"
        Me.DataGridViewTextBoxColumn19.ReadOnly = True
        Me.DataGridViewTextBoxColumn19.Visible = False
        '
        'DataGridViewTextBoxColumn20
        '
        Me.DataGridViewTextBoxColumn20.HeaderText = "Serial/Edição"
        Me.DataGridViewTextBoxColumn20.Name = "DataGridViewTextBoxColumn20"
        Me.DataGridViewTextBoxColumn20.ReadOnly = True
        Me.DataGridViewTextBoxColumn20.Visible = False
        '
        'DataGridViewTextBoxColumn21
        '
        Me.DataGridViewTextBoxColumn21.HeaderText = "IDVendido"
        Me.DataGridViewTextBoxColumn21.Name = "DataGridViewTextBoxColumn21"
        Me.DataGridViewTextBoxColumn21.ReadOnly = True
        Me.DataGridViewTextBoxColumn21.Visible = False
        '
        'CodigoMercadoria
        '
        Me.CodigoMercadoria.HeaderText = "Código"
        Me.CodigoMercadoria.Name = "CodigoMercadoria"
        Me.CodigoMercadoria.ReadOnly = True
        Me.CodigoMercadoria.Width = 70
        '
        'Referencia
        '
        Me.Referencia.HeaderText = "Referência"
        Me.Referencia.Name = "Referencia"
        '
        'Mercadoria
        '
        Me.Mercadoria.HeaderText = "Descrição"
        Me.Mercadoria.Name = "Mercadoria"
        Me.Mercadoria.ReadOnly = True
        Me.Mercadoria.Width = 280
        '
        'Quantidade
        '
        Me.Quantidade.HeaderText = "Quantidade"
        Me.Quantidade.Name = "Quantidade"
        Me.Quantidade.ReadOnly = True
        Me.Quantidade.Width = 80
        '
        'QtdDevolvida
        '
        Me.QtdDevolvida.HeaderText = "Devolvida"
        Me.QtdDevolvida.Name = "QtdDevolvida"
        Me.QtdDevolvida.ReadOnly = True
        Me.QtdDevolvida.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.QtdDevolvida.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.QtdDevolvida.Width = 80
        '
        'QtdDevolver
        '
        Me.QtdDevolver.HeaderText = "Devolver"
        Me.QtdDevolver.Name = "QtdDevolver"
        Me.QtdDevolver.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.QtdDevolver.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.QtdDevolver.Width = 80
        '
        'PrecoVenda
        '
        DataGridViewCellStyle8.Format = "N2"
        Me.PrecoVenda.DefaultCellStyle = DataGridViewCellStyle8
        Me.PrecoVenda.HeaderText = "Preço"
        Me.PrecoVenda.Name = "PrecoVenda"
        Me.PrecoVenda.ReadOnly = True
        Me.PrecoVenda.Width = 80
        '
        'Total
        '
        DataGridViewCellStyle9.Format = "N2"
        Me.Total.DefaultCellStyle = DataGridViewCellStyle9
        Me.Total.HeaderText = "Total"
        Me.Total.Name = "Total"
        Me.Total.ReadOnly = True
        Me.Total.Width = 75
        '
        'TamanhoTrocado
        '
        Me.TamanhoTrocado.HeaderText = "Tamanho"
        Me.TamanhoTrocado.Name = "TamanhoTrocado"
        Me.TamanhoTrocado.ReadOnly = True
        Me.TamanhoTrocado.Visible = False
        Me.TamanhoTrocado.Width = 60
        '
        'CorTrocado
        '
        Me.CorTrocado.HeaderText = "Cor"
        Me.CorTrocado.Name = "CorTrocado"
        Me.CorTrocado.ReadOnly = True
        Me.CorTrocado.Visible = False
        Me.CorTrocado.Width = 80
        '
        'SerialTrocado
        '
        Me.SerialTrocado.HeaderText = "Serial/Edição"
        Me.SerialTrocado.Name = "SerialTrocado"
        Me.SerialTrocado.ReadOnly = True
        '
        'ID
        '
        Me.ID.HeaderText = "ID"
        Me.ID.Name = "ID"
        Me.ID.Visible = False
        '
        'frmTroca
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ClientSize = New System.Drawing.Size(910, 679)
        Me.Controls.Add(Me.pnlmain)
        Me.Controls.Add(Me.barraTitulo)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "frmTroca"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Troca"
        CType(Me.dgvVendidos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlvalores.ResumeLayout(False)
        Me.pnlvalores.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.pnldevolvidos.ResumeLayout(False)
        Me.pnldevolvidos.PerformLayout()
        Me.pnlAvulso.ResumeLayout(False)
        Me.pnlAvulso.PerformLayout()
        Me.pnlmain.ResumeLayout(False)
        Me.pnlmain.PerformLayout()
        CType(Me.dgvMercadorias, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnldadosvenda.ResumeLayout(False)
        Me.pnldadosvenda.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
