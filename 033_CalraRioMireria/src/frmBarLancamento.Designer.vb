Partial Class frmBarLancamento
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBarLancamento))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.pnUltimoPedido = New System.Windows.Forms.Panel()
        Me.lbContaSolicitada = New System.Windows.Forms.Label()
        Me.lbClienteSelecionado = New System.Windows.Forms.Label()
        Me.lbTotalSubTotal = New System.Windows.Forms.Label()
        Me.lbTotalDesconto = New System.Windows.Forms.Label()
        Me.lbTotalPromocao = New System.Windows.Forms.Label()
        Me.gboxReimpressoes = New System.Windows.Forms.GroupBox()
        Me.btnLiberarMesa = New System.Windows.Forms.Button()
        Me.btnConta = New System.Windows.Forms.Button()
        Me.btnViaBarCozinha = New System.Windows.Forms.Button()
        Me.dgMercadoriasNaMesa = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn12 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn13 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn14 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.QuantidadeVendidaCell = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn16 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn17 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CanceladoItemNaMesa = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.QuantidadeCancelada = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Atendente = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn19 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GUIDItemMesa = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.lbItensMesa = New System.Windows.Forms.Label()
        Me.lbTotalaPagar = New System.Windows.Forms.Label()
        Me.pnlCabecalho = New System.Windows.Forms.Panel()
        Me.tblInfoAtendenteMesaObs = New System.Windows.Forms.TableLayoutPanel()
        Me.lbAtendente = New System.Windows.Forms.Label()
        Me.lblObsPedido = New System.Windows.Forms.Label()
        Me.txtAtendente = New System.Windows.Forms.TextBox()
        Me.txtNumeroPessoas = New System.Windows.Forms.TextBox()
        Me.txtAtendenteSenha = New System.Windows.Forms.TextBox()
        Me.lbNumeroMesa = New System.Windows.Forms.Label()
        Me.lbAtendenteSenha = New System.Windows.Forms.Label()
        Me.lbAtendenteNome = New System.Windows.Forms.Label()
        Me.txtMesa = New System.Windows.Forms.TextBox()
        Me.lbID = New System.Windows.Forms.Label()
        Me.lbMesa = New System.Windows.Forms.Label()
        Me.txtID = New System.Windows.Forms.TextBox()
        Me.txtObsPedido = New System.Windows.Forms.TextBox()
        Me.lbLogo = New System.Windows.Forms.PictureBox()
        Me.DataGridViewImageColumn1 = New System.Windows.Forms.DataGridViewImageColumn()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.pnContent = New System.Windows.Forms.Panel()
        Me.barraTitulo = New Alrarel.BarraDeTitulo.BarraTitulo()
        Me.pnMercadorias = New System.Windows.Forms.Panel()
        Me.tblInbfoProduto = New System.Windows.Forms.TableLayoutPanel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtPesquisarMercadoria = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtMercadoria = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lbValorItem = New System.Windows.Forms.Label()
        Me.lbQuantidade = New System.Windows.Forms.Label()
        Me.txtQuantidade = New System.Windows.Forms.TextBox()
        Me.lblTara = New System.Windows.Forms.Label()
        Me.txtTara = New System.Windows.Forms.TextBox()
        Me.btnLogout = New System.Windows.Forms.Button()
        Me.lbTara = New System.Windows.Forms.Label()
        Me.btnFinalizarPedido = New System.Windows.Forms.Button()
        Me.lbDescontoTara = New System.Windows.Forms.Label()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.btnConsultaPreco = New System.Windows.Forms.Button()
        Me.lbItensAtual = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtObservacao = New System.Windows.Forms.TextBox()
        Me.dgMercadorias = New System.Windows.Forms.DataGridView()
        Me.id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Cod = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Descricao = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Quantidade = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Preco = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ValorTotal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.observacao = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Cancelado = New System.Windows.Forms.DataGridViewImageColumn()
        Me.GUIDItem = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnAdd = New System.Windows.Forms.DataGridViewImageColumn()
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
        Me.DataGridViewTextBoxColumn15 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn18 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.pnUltimoPedido.SuspendLayout()
        Me.gboxReimpressoes.SuspendLayout()
        CType(Me.dgMercadoriasNaMesa, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlCabecalho.SuspendLayout()
        Me.tblInfoAtendenteMesaObs.SuspendLayout()
        CType(Me.lbLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnContent.SuspendLayout()
        Me.pnMercadorias.SuspendLayout()
        Me.tblInbfoProduto.SuspendLayout()
        CType(Me.dgMercadorias, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnUltimoPedido
        '
        Me.pnUltimoPedido.BackColor = System.Drawing.Color.Transparent
        Me.pnUltimoPedido.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnUltimoPedido.Controls.Add(Me.lbContaSolicitada)
        Me.pnUltimoPedido.Controls.Add(Me.lbClienteSelecionado)
        Me.pnUltimoPedido.Controls.Add(Me.lbTotalSubTotal)
        Me.pnUltimoPedido.Controls.Add(Me.lbTotalDesconto)
        Me.pnUltimoPedido.Controls.Add(Me.lbTotalPromocao)
        Me.pnUltimoPedido.Controls.Add(Me.gboxReimpressoes)
        Me.pnUltimoPedido.Controls.Add(Me.dgMercadoriasNaMesa)
        Me.pnUltimoPedido.Controls.Add(Me.lbItensMesa)
        Me.pnUltimoPedido.Controls.Add(Me.lbTotalaPagar)
        Me.pnUltimoPedido.Location = New System.Drawing.Point(6, 471)
        Me.pnUltimoPedido.Name = "pnUltimoPedido"
        Me.pnUltimoPedido.Size = New System.Drawing.Size(1012, 257)
        Me.pnUltimoPedido.TabIndex = 36
        '
        'lbContaSolicitada
        '
        Me.lbContaSolicitada.Image = My.Resources.Resources.cliente_solicitou_conta
        Me.lbContaSolicitada.Location = New System.Drawing.Point(535, 180)
        Me.lbContaSolicitada.Name = "lbContaSolicitada"
        Me.lbContaSolicitada.Size = New System.Drawing.Size(203, 59)
        Me.lbContaSolicitada.TabIndex = 184
        Me.lbContaSolicitada.Visible = False
        '
        'lbClienteSelecionado
        '
        Me.lbClienteSelecionado.BackColor = System.Drawing.Color.Transparent
        Me.lbClienteSelecionado.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbClienteSelecionado.Location = New System.Drawing.Point(361, 4)
        Me.lbClienteSelecionado.Name = "lbClienteSelecionado"
        Me.lbClienteSelecionado.Size = New System.Drawing.Size(647, 19)
        Me.lbClienteSelecionado.TabIndex = 183
        '
        'lbTotalSubTotal
        '
        Me.lbTotalSubTotal.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lbTotalSubTotal.BackColor = System.Drawing.Color.Transparent
        Me.lbTotalSubTotal.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTotalSubTotal.Location = New System.Drawing.Point(667, 171)
        Me.lbTotalSubTotal.Name = "lbTotalSubTotal"
        Me.lbTotalSubTotal.Size = New System.Drawing.Size(325, 19)
        Me.lbTotalSubTotal.TabIndex = 101
        Me.lbTotalSubTotal.Text = "Sub Total 0,00"
        Me.lbTotalSubTotal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbTotalDesconto
        '
        Me.lbTotalDesconto.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lbTotalDesconto.BackColor = System.Drawing.Color.Transparent
        Me.lbTotalDesconto.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTotalDesconto.Location = New System.Drawing.Point(667, 189)
        Me.lbTotalDesconto.Name = "lbTotalDesconto"
        Me.lbTotalDesconto.Size = New System.Drawing.Size(325, 19)
        Me.lbTotalDesconto.TabIndex = 100
        Me.lbTotalDesconto.Text = "Desconto % (-) 0,00"
        Me.lbTotalDesconto.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbTotalPromocao
        '
        Me.lbTotalPromocao.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lbTotalPromocao.BackColor = System.Drawing.Color.Transparent
        Me.lbTotalPromocao.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTotalPromocao.Location = New System.Drawing.Point(667, 208)
        Me.lbTotalPromocao.Name = "lbTotalPromocao"
        Me.lbTotalPromocao.Size = New System.Drawing.Size(325, 19)
        Me.lbTotalPromocao.TabIndex = 99
        Me.lbTotalPromocao.Text = "Promoção (-) 0,00"
        Me.lbTotalPromocao.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'gboxReimpressoes
        '
        Me.gboxReimpressoes.Controls.Add(Me.btnLiberarMesa)
        Me.gboxReimpressoes.Controls.Add(Me.btnConta)
        Me.gboxReimpressoes.Controls.Add(Me.btnViaBarCozinha)
        Me.gboxReimpressoes.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gboxReimpressoes.Location = New System.Drawing.Point(11, 176)
        Me.gboxReimpressoes.Name = "gboxReimpressoes"
        Me.gboxReimpressoes.Size = New System.Drawing.Size(346, 60)
        Me.gboxReimpressoes.TabIndex = 98
        Me.gboxReimpressoes.TabStop = False
        Me.gboxReimpressoes.Text = "Outras opções:"
        '
        'btnLiberarMesa
        '
        Me.btnLiberarMesa.BackColor = System.Drawing.Color.DarkOrange
        Me.btnLiberarMesa.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnLiberarMesa.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnLiberarMesa.ForeColor = System.Drawing.Color.White
        Me.btnLiberarMesa.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnLiberarMesa.Location = New System.Drawing.Point(346, 15)
        Me.btnLiberarMesa.Name = "btnLiberarMesa"
        Me.btnLiberarMesa.Size = New System.Drawing.Size(164, 38)
        Me.btnLiberarMesa.TabIndex = 80
        Me.btnLiberarMesa.TabStop = False
        Me.btnLiberarMesa.Text = "Alt+L Liberar Mesa"
        Me.btnLiberarMesa.UseVisualStyleBackColor = False
        '
        'btnConta
        '
        Me.btnConta.BackColor = System.Drawing.Color.DarkOrange
        Me.btnConta.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnConta.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnConta.ForeColor = System.Drawing.Color.White
        Me.btnConta.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnConta.Location = New System.Drawing.Point(176, 15)
        Me.btnConta.Name = "btnConta"
        Me.btnConta.Size = New System.Drawing.Size(164, 38)
        Me.btnConta.TabIndex = 80
        Me.btnConta.TabStop = False
        Me.btnConta.Text = "Conta"
        Me.btnConta.UseVisualStyleBackColor = False
        '
        'btnViaBarCozinha
        '
        Me.btnViaBarCozinha.BackColor = System.Drawing.Color.DarkOrange
        Me.btnViaBarCozinha.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnViaBarCozinha.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnViaBarCozinha.ForeColor = System.Drawing.Color.White
        Me.btnViaBarCozinha.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnViaBarCozinha.Location = New System.Drawing.Point(6, 15)
        Me.btnViaBarCozinha.Name = "btnViaBarCozinha"
        Me.btnViaBarCozinha.Size = New System.Drawing.Size(164, 38)
        Me.btnViaBarCozinha.TabIndex = 80
        Me.btnViaBarCozinha.TabStop = False
        Me.btnViaBarCozinha.Text = "Bar/Cozinha"
        Me.btnViaBarCozinha.UseVisualStyleBackColor = False
        '
        'dgMercadoriasNaMesa
        '
        Me.dgMercadoriasNaMesa.AllowUserToAddRows = False
        Me.dgMercadoriasNaMesa.AllowUserToDeleteRows = False
        Me.dgMercadoriasNaMesa.AllowUserToResizeColumns = False
        Me.dgMercadoriasNaMesa.AllowUserToResizeRows = False
        Me.dgMercadoriasNaMesa.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgMercadoriasNaMesa.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn12, Me.DataGridViewTextBoxColumn13, Me.DataGridViewTextBoxColumn14, Me.QuantidadeVendidaCell, Me.DataGridViewTextBoxColumn16, Me.DataGridViewTextBoxColumn17, Me.CanceladoItemNaMesa, Me.QuantidadeCancelada, Me.Atendente, Me.DataGridViewTextBoxColumn19, Me.GUIDItemMesa})
        Me.dgMercadoriasNaMesa.Location = New System.Drawing.Point(11, 26)
        Me.dgMercadoriasNaMesa.MultiSelect = False
        Me.dgMercadoriasNaMesa.Name = "dgMercadoriasNaMesa"
        Me.dgMercadoriasNaMesa.RowHeadersVisible = False
        Me.dgMercadoriasNaMesa.RowHeadersWidth = 51
        Me.dgMercadoriasNaMesa.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgMercadoriasNaMesa.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgMercadoriasNaMesa.Size = New System.Drawing.Size(986, 142)
        Me.dgMercadoriasNaMesa.TabIndex = 51
        Me.dgMercadoriasNaMesa.TabStop = False
        '
        'DataGridViewTextBoxColumn12
        '
        Me.DataGridViewTextBoxColumn12.HeaderText = "id"
        Me.DataGridViewTextBoxColumn12.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn12.Name = "DataGridViewTextBoxColumn12"
        Me.DataGridViewTextBoxColumn12.ReadOnly = True
        Me.DataGridViewTextBoxColumn12.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn12.Visible = False
        Me.DataGridViewTextBoxColumn12.Width = 50
        '
        'DataGridViewTextBoxColumn13
        '
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.BottomLeft
        Me.DataGridViewTextBoxColumn13.DefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridViewTextBoxColumn13.HeaderText = "Código"
        Me.DataGridViewTextBoxColumn13.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn13.Name = "DataGridViewTextBoxColumn13"
        Me.DataGridViewTextBoxColumn13.ReadOnly = True
        Me.DataGridViewTextBoxColumn13.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn13.Width = 70
        '
        'DataGridViewTextBoxColumn14
        '
        Me.DataGridViewTextBoxColumn14.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DataGridViewTextBoxColumn14.DefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridViewTextBoxColumn14.HeaderText = "Descrição"
        Me.DataGridViewTextBoxColumn14.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn14.Name = "DataGridViewTextBoxColumn14"
        Me.DataGridViewTextBoxColumn14.ReadOnly = True
        Me.DataGridViewTextBoxColumn14.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn14.Width = 275
        '
        'QuantidadeVendidaCell
        '
        Me.QuantidadeVendidaCell.HeaderText = "Qtde"
        Me.QuantidadeVendidaCell.MinimumWidth = 6
        Me.QuantidadeVendidaCell.Name = "QuantidadeVendidaCell"
        Me.QuantidadeVendidaCell.ReadOnly = True
        Me.QuantidadeVendidaCell.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.QuantidadeVendidaCell.Width = 50
        '
        'DataGridViewTextBoxColumn16
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DataGridViewTextBoxColumn16.DefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridViewTextBoxColumn16.HeaderText = "Preço"
        Me.DataGridViewTextBoxColumn16.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn16.Name = "DataGridViewTextBoxColumn16"
        Me.DataGridViewTextBoxColumn16.ReadOnly = True
        Me.DataGridViewTextBoxColumn16.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn16.Width = 75
        '
        'DataGridViewTextBoxColumn17
        '
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DataGridViewTextBoxColumn17.DefaultCellStyle = DataGridViewCellStyle4
        Me.DataGridViewTextBoxColumn17.HeaderText = "Valor Total"
        Me.DataGridViewTextBoxColumn17.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn17.Name = "DataGridViewTextBoxColumn17"
        Me.DataGridViewTextBoxColumn17.ReadOnly = True
        Me.DataGridViewTextBoxColumn17.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn17.Width = 75
        '
        'CanceladoItemNaMesa
        '
        Me.CanceladoItemNaMesa.HeaderText = "Cancelado"
        Me.CanceladoItemNaMesa.MinimumWidth = 6
        Me.CanceladoItemNaMesa.Name = "CanceladoItemNaMesa"
        Me.CanceladoItemNaMesa.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.CanceladoItemNaMesa.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.CanceladoItemNaMesa.Width = 60
        '
        'QuantidadeCancelada
        '
        Me.QuantidadeCancelada.HeaderText = "Qtde. Cancelada"
        Me.QuantidadeCancelada.MinimumWidth = 6
        Me.QuantidadeCancelada.Name = "QuantidadeCancelada"
        Me.QuantidadeCancelada.ReadOnly = True
        Me.QuantidadeCancelada.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.QuantidadeCancelada.Width = 70
        '
        'Atendente
        '
        Me.Atendente.HeaderText = "Atendente"
        Me.Atendente.MinimumWidth = 6
        Me.Atendente.Name = "Atendente"
        Me.Atendente.ReadOnly = True
        Me.Atendente.Width = 125
        '
        'DataGridViewTextBoxColumn19
        '
        Me.DataGridViewTextBoxColumn19.HeaderText = "Observação"
        Me.DataGridViewTextBoxColumn19.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn19.Name = "DataGridViewTextBoxColumn19"
        Me.DataGridViewTextBoxColumn19.ReadOnly = True
        Me.DataGridViewTextBoxColumn19.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn19.Width = 243
        '
        'GUIDItemMesa
        '
        Me.GUIDItemMesa.HeaderText = "GUID"
        Me.GUIDItemMesa.MinimumWidth = 6
        Me.GUIDItemMesa.Name = "GUIDItemMesa"
        Me.GUIDItemMesa.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.GUIDItemMesa.Visible = False
        Me.GUIDItemMesa.Width = 125
        '
        'lbItensMesa
        '
        Me.lbItensMesa.AutoSize = True
        Me.lbItensMesa.BackColor = System.Drawing.Color.Transparent
        Me.lbItensMesa.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbItensMesa.Location = New System.Drawing.Point(6, 3)
        Me.lbItensMesa.Name = "lbItensMesa"
        Me.lbItensMesa.Size = New System.Drawing.Size(114, 19)
        Me.lbItensMesa.TabIndex = 50
        Me.lbItensMesa.Text = "Itens na mesa:"
        '
        'lbTotalaPagar
        '
        Me.lbTotalaPagar.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lbTotalaPagar.BackColor = System.Drawing.Color.Transparent
        Me.lbTotalaPagar.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTotalaPagar.Location = New System.Drawing.Point(669, 227)
        Me.lbTotalaPagar.Name = "lbTotalaPagar"
        Me.lbTotalaPagar.Size = New System.Drawing.Size(325, 19)
        Me.lbTotalaPagar.TabIndex = 50
        Me.lbTotalaPagar.Text = "Total a pagar 0,00"
        Me.lbTotalaPagar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pnlCabecalho
        '
        Me.pnlCabecalho.BackColor = System.Drawing.Color.Transparent
        Me.pnlCabecalho.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlCabecalho.Controls.Add(Me.tblInfoAtendenteMesaObs)
        Me.pnlCabecalho.Controls.Add(Me.lbLogo)
        Me.pnlCabecalho.Location = New System.Drawing.Point(5, 48)
        Me.pnlCabecalho.Name = "pnlCabecalho"
        Me.pnlCabecalho.Size = New System.Drawing.Size(1012, 68)
        Me.pnlCabecalho.TabIndex = 0
        Me.pnlCabecalho.TabStop = True
        '
        'tblInfoAtendenteMesaObs
        '
        Me.tblInfoAtendenteMesaObs.ColumnCount = 7
        Me.tblInfoAtendenteMesaObs.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tblInfoAtendenteMesaObs.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tblInfoAtendenteMesaObs.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tblInfoAtendenteMesaObs.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tblInfoAtendenteMesaObs.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tblInfoAtendenteMesaObs.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tblInfoAtendenteMesaObs.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tblInfoAtendenteMesaObs.Controls.Add(Me.lbAtendente, 0, 0)
        Me.tblInfoAtendenteMesaObs.Controls.Add(Me.lblObsPedido, 6, 0)
        Me.tblInfoAtendenteMesaObs.Controls.Add(Me.txtAtendente, 0, 1)
        Me.tblInfoAtendenteMesaObs.Controls.Add(Me.txtNumeroPessoas, 5, 1)
        Me.tblInfoAtendenteMesaObs.Controls.Add(Me.txtAtendenteSenha, 1, 1)
        Me.tblInfoAtendenteMesaObs.Controls.Add(Me.lbNumeroMesa, 5, 0)
        Me.tblInfoAtendenteMesaObs.Controls.Add(Me.lbAtendenteSenha, 1, 0)
        Me.tblInfoAtendenteMesaObs.Controls.Add(Me.lbAtendenteNome, 2, 1)
        Me.tblInfoAtendenteMesaObs.Controls.Add(Me.txtMesa, 4, 1)
        Me.tblInfoAtendenteMesaObs.Controls.Add(Me.lbID, 3, 0)
        Me.tblInfoAtendenteMesaObs.Controls.Add(Me.lbMesa, 4, 0)
        Me.tblInfoAtendenteMesaObs.Controls.Add(Me.txtID, 3, 1)
        Me.tblInfoAtendenteMesaObs.Controls.Add(Me.txtObsPedido, 6, 1)
        Me.tblInfoAtendenteMesaObs.Location = New System.Drawing.Point(9, 8)
        Me.tblInfoAtendenteMesaObs.Name = "tblInfoAtendenteMesaObs"
        Me.tblInfoAtendenteMesaObs.RowCount = 2
        Me.tblInfoAtendenteMesaObs.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 38.23529!))
        Me.tblInfoAtendenteMesaObs.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 61.76471!))
        Me.tblInfoAtendenteMesaObs.Size = New System.Drawing.Size(855, 51)
        Me.tblInfoAtendenteMesaObs.TabIndex = 0
        '
        'lbAtendente
        '
        Me.lbAtendente.AutoSize = True
        Me.lbAtendente.BackColor = System.Drawing.Color.Transparent
        Me.lbAtendente.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbAtendente.Location = New System.Drawing.Point(3, 0)
        Me.lbAtendente.Name = "lbAtendente"
        Me.lbAtendente.Size = New System.Drawing.Size(101, 19)
        Me.lbAtendente.TabIndex = 113
        Me.lbAtendente.Text = "Atendente:"
        '
        'lblObsPedido
        '
        Me.lblObsPedido.AutoSize = True
        Me.lblObsPedido.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblObsPedido.Location = New System.Drawing.Point(641, 0)
        Me.lblObsPedido.Name = "lblObsPedido"
        Me.lblObsPedido.Size = New System.Drawing.Size(170, 19)
        Me.lblObsPedido.TabIndex = 123
        Me.lblObsPedido.Text = "Observação Pedido:"
        '
        'txtAtendente
        '
        Me.txtAtendente.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.txtAtendente.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.txtAtendente.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtAtendente.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAtendente.Location = New System.Drawing.Point(3, 22)
        Me.txtAtendente.Name = "txtAtendente"
        Me.txtAtendente.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtAtendente.Size = New System.Drawing.Size(102, 27)
        Me.txtAtendente.TabIndex = 0
        '
        'txtNumeroPessoas
        '
        Me.txtNumeroPessoas.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.txtNumeroPessoas.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.txtNumeroPessoas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtNumeroPessoas.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNumeroPessoas.Location = New System.Drawing.Point(526, 22)
        Me.txtNumeroPessoas.Name = "txtNumeroPessoas"
        Me.txtNumeroPessoas.Size = New System.Drawing.Size(109, 27)
        Me.txtNumeroPessoas.TabIndex = 4
        Me.txtNumeroPessoas.Text = "1"
        '
        'txtAtendenteSenha
        '
        Me.txtAtendenteSenha.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.txtAtendenteSenha.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.txtAtendenteSenha.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtAtendenteSenha.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAtendenteSenha.Location = New System.Drawing.Point(111, 22)
        Me.txtAtendenteSenha.Name = "txtAtendenteSenha"
        Me.txtAtendenteSenha.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtAtendenteSenha.Size = New System.Drawing.Size(102, 27)
        Me.txtAtendenteSenha.TabIndex = 1
        Me.txtAtendenteSenha.WordWrap = False
        '
        'lbNumeroMesa
        '
        Me.lbNumeroMesa.AutoSize = True
        Me.lbNumeroMesa.BackColor = System.Drawing.Color.Transparent
        Me.lbNumeroMesa.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbNumeroMesa.Location = New System.Drawing.Point(526, 0)
        Me.lbNumeroMesa.Name = "lbNumeroMesa"
        Me.lbNumeroMesa.Size = New System.Drawing.Size(109, 19)
        Me.lbNumeroMesa.TabIndex = 120
        Me.lbNumeroMesa.Text = "Nr. Pessoas:"
        '
        'lbAtendenteSenha
        '
        Me.lbAtendenteSenha.AutoSize = True
        Me.lbAtendenteSenha.BackColor = System.Drawing.Color.Transparent
        Me.lbAtendenteSenha.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbAtendenteSenha.Location = New System.Drawing.Point(111, 0)
        Me.lbAtendenteSenha.Name = "lbAtendenteSenha"
        Me.lbAtendenteSenha.Size = New System.Drawing.Size(65, 19)
        Me.lbAtendenteSenha.TabIndex = 122
        Me.lbAtendenteSenha.Text = "Senha:"
        '
        'lbAtendenteNome
        '
        Me.lbAtendenteNome.BackColor = System.Drawing.Color.Transparent
        Me.lbAtendenteNome.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbAtendenteNome.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbAtendenteNome.Location = New System.Drawing.Point(219, 19)
        Me.lbAtendenteNome.Name = "lbAtendenteNome"
        Me.lbAtendenteNome.Size = New System.Drawing.Size(121, 32)
        Me.lbAtendenteNome.TabIndex = 114
        Me.lbAtendenteNome.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtMesa
        '
        Me.txtMesa.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.txtMesa.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.txtMesa.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtMesa.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMesa.Location = New System.Drawing.Point(443, 22)
        Me.txtMesa.Name = "txtMesa"
        Me.txtMesa.Size = New System.Drawing.Size(77, 27)
        Me.txtMesa.TabIndex = 3
        '
        'lbID
        '
        Me.lbID.AutoSize = True
        Me.lbID.BackColor = System.Drawing.Color.Transparent
        Me.lbID.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbID.Location = New System.Drawing.Point(346, 0)
        Me.lbID.Name = "lbID"
        Me.lbID.Size = New System.Drawing.Size(91, 19)
        Me.lbID.TabIndex = 116
        Me.lbID.Text = "Comanda:"
        '
        'lbMesa
        '
        Me.lbMesa.AutoSize = True
        Me.lbMesa.BackColor = System.Drawing.Color.Transparent
        Me.lbMesa.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbMesa.Location = New System.Drawing.Point(443, 0)
        Me.lbMesa.Name = "lbMesa"
        Me.lbMesa.Size = New System.Drawing.Size(57, 19)
        Me.lbMesa.TabIndex = 118
        Me.lbMesa.Text = "Mesa:"
        '
        'txtID
        '
        Me.txtID.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.txtID.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.txtID.BackColor = System.Drawing.SystemColors.Window
        Me.txtID.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtID.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtID.Location = New System.Drawing.Point(346, 22)
        Me.txtID.Name = "txtID"
        Me.txtID.Size = New System.Drawing.Size(91, 27)
        Me.txtID.TabIndex = 2
        '
        'txtObsPedido
        '
        Me.txtObsPedido.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtObsPedido.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.txtObsPedido.Location = New System.Drawing.Point(641, 22)
        Me.txtObsPedido.Name = "txtObsPedido"
        Me.txtObsPedido.Size = New System.Drawing.Size(211, 27)
        Me.txtObsPedido.TabIndex = 5
        Me.txtObsPedido.TabStop = False
        '
        'lbLogo
        '
        Me.lbLogo.Image = My.Resources.Resources.LOGO_TRANSPARENTE
        Me.lbLogo.Location = New System.Drawing.Point(870, -1)
        Me.lbLogo.Name = "lbLogo"
        Me.lbLogo.Size = New System.Drawing.Size(137, 68)
        Me.lbLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.lbLogo.TabIndex = 85
        Me.lbLogo.TabStop = False
        '
        'DataGridViewImageColumn1
        '
        Me.DataGridViewImageColumn1.HeaderText = ""
        Me.DataGridViewImageColumn1.Image = My.Resources.Resources.menos_16
        Me.DataGridViewImageColumn1.MinimumWidth = 6
        Me.DataGridViewImageColumn1.Name = "DataGridViewImageColumn1"
        Me.DataGridViewImageColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewImageColumn1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.DataGridViewImageColumn1.Width = 20
        '
        'pnContent
        '
        Me.pnContent.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnContent.Controls.Add(Me.barraTitulo)
        Me.pnContent.Controls.Add(Me.pnlCabecalho)
        Me.pnContent.Controls.Add(Me.pnMercadorias)
        Me.pnContent.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnContent.Location = New System.Drawing.Point(0, 0)
        Me.pnContent.Name = "pnContent"
        Me.pnContent.Size = New System.Drawing.Size(1024, 734)
        Me.pnContent.TabIndex = 181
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
        Me.barraTitulo.Size = New System.Drawing.Size(1022, 40)
        Me.barraTitulo.TabIndex = 367
        Me.barraTitulo.TabStop = False
        Me.barraTitulo.Titulo = "Tela de Apoio | F6: Atualizar Cadastros | F10: Observações | F11: Acompanhamentos" &
    " | F12: Capturar Peso | Alt + T: Tara | F1: Selecionar Atendente | F9 - Selecio" &
    "nar Cliente"
        Me.barraTitulo.TituloVideo = ""
        Me.barraTitulo.VisibleAjuda = Alrarel.BarraDeTitulo.ViewOptions.Hidden
        Me.barraTitulo.VisibleFechar = True
        Me.barraTitulo.VisibleIcone = True
        Me.barraTitulo.VisibleMaximizar = False
        Me.barraTitulo.VisibleVideo = Alrarel.BarraDeTitulo.ViewOptions.Hidden
        '
        'pnMercadorias
        '
        Me.pnMercadorias.BackColor = System.Drawing.Color.Transparent
        Me.pnMercadorias.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnMercadorias.Controls.Add(Me.tblInbfoProduto)
        Me.pnMercadorias.Controls.Add(Me.btnLogout)
        Me.pnMercadorias.Controls.Add(Me.lbTara)
        Me.pnMercadorias.Controls.Add(Me.btnFinalizarPedido)
        Me.pnMercadorias.Controls.Add(Me.lbDescontoTara)
        Me.pnMercadorias.Controls.Add(Me.btnCancelar)
        Me.pnMercadorias.Controls.Add(Me.btnConsultaPreco)
        Me.pnMercadorias.Controls.Add(Me.lbItensAtual)
        Me.pnMercadorias.Controls.Add(Me.Label5)
        Me.pnMercadorias.Controls.Add(Me.txtObservacao)
        Me.pnMercadorias.Controls.Add(Me.dgMercadorias)
        Me.pnMercadorias.Location = New System.Drawing.Point(7, 122)
        Me.pnMercadorias.Name = "pnMercadorias"
        Me.pnMercadorias.Size = New System.Drawing.Size(1012, 342)
        Me.pnMercadorias.TabIndex = 1
        '
        'tblInbfoProduto
        '
        Me.tblInbfoProduto.ColumnCount = 5
        Me.tblInbfoProduto.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 10.82996!))
        Me.tblInbfoProduto.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 64.0821!))
        Me.tblInbfoProduto.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 11.97263!))
        Me.tblInbfoProduto.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 13.17297!))
        Me.tblInbfoProduto.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 127.0!))
        Me.tblInbfoProduto.Controls.Add(Me.Label4, 0, 0)
        Me.tblInbfoProduto.Controls.Add(Me.txtPesquisarMercadoria, 0, 1)
        Me.tblInbfoProduto.Controls.Add(Me.Label3, 1, 0)
        Me.tblInbfoProduto.Controls.Add(Me.txtMercadoria, 1, 1)
        Me.tblInbfoProduto.Controls.Add(Me.Label1, 4, 0)
        Me.tblInbfoProduto.Controls.Add(Me.lbValorItem, 4, 1)
        Me.tblInbfoProduto.Controls.Add(Me.lbQuantidade, 3, 0)
        Me.tblInbfoProduto.Controls.Add(Me.txtQuantidade, 3, 1)
        Me.tblInbfoProduto.Controls.Add(Me.lblTara, 2, 0)
        Me.tblInbfoProduto.Controls.Add(Me.txtTara, 2, 1)
        Me.tblInbfoProduto.Location = New System.Drawing.Point(9, 3)
        Me.tblInbfoProduto.Name = "tblInbfoProduto"
        Me.tblInbfoProduto.RowCount = 2
        Me.tblInbfoProduto.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 42.62295!))
        Me.tblInbfoProduto.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 57.37705!))
        Me.tblInbfoProduto.Size = New System.Drawing.Size(994, 57)
        Me.tblInbfoProduto.TabIndex = 6
        Me.tblInbfoProduto.TabStop = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(3, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(65, 19)
        Me.Label4.TabIndex = 180
        Me.Label4.Text = "Código"
        '
        'txtPesquisarMercadoria
        '
        Me.txtPesquisarMercadoria.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPesquisarMercadoria.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtPesquisarMercadoria.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.txtPesquisarMercadoria.Location = New System.Drawing.Point(3, 27)
        Me.txtPesquisarMercadoria.Name = "txtPesquisarMercadoria"
        Me.txtPesquisarMercadoria.Size = New System.Drawing.Size(87, 27)
        Me.txtPesquisarMercadoria.TabIndex = 6
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(96, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(80, 19)
        Me.Label3.TabIndex = 111
        Me.Label3.Text = "Produto:"
        '
        'txtMercadoria
        '
        Me.txtMercadoria.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.txtMercadoria.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.txtMercadoria.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtMercadoria.Enabled = False
        Me.txtMercadoria.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMercadoria.Location = New System.Drawing.Point(96, 27)
        Me.txtMercadoria.Name = "txtMercadoria"
        Me.txtMercadoria.Size = New System.Drawing.Size(549, 27)
        Me.txtMercadoria.TabIndex = 7
        Me.txtMercadoria.TabStop = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(868, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(84, 18)
        Me.Label1.TabIndex = 176
        Me.Label1.Text = "Preço:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbValorItem
        '
        Me.lbValorItem.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbValorItem.Font = New System.Drawing.Font("Tahoma", 14.25!)
        Me.lbValorItem.Location = New System.Drawing.Point(868, 24)
        Me.lbValorItem.Name = "lbValorItem"
        Me.lbValorItem.Size = New System.Drawing.Size(123, 33)
        Me.lbValorItem.TabIndex = 177
        Me.lbValorItem.Text = "0,00"
        Me.lbValorItem.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbQuantidade
        '
        Me.lbQuantidade.AutoSize = True
        Me.lbQuantidade.BackColor = System.Drawing.Color.Transparent
        Me.lbQuantidade.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbQuantidade.Location = New System.Drawing.Point(754, 0)
        Me.lbQuantidade.Name = "lbQuantidade"
        Me.lbQuantidade.Size = New System.Drawing.Size(103, 24)
        Me.lbQuantidade.TabIndex = 112
        Me.lbQuantidade.Text = "Quantidade:"
        '
        'txtQuantidade
        '
        Me.txtQuantidade.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtQuantidade.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtQuantidade.Location = New System.Drawing.Point(754, 27)
        Me.txtQuantidade.Name = "txtQuantidade"
        Me.txtQuantidade.Size = New System.Drawing.Size(108, 27)
        Me.txtQuantidade.TabIndex = 9
        Me.txtQuantidade.Text = "1"
        Me.txtQuantidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblTara
        '
        Me.lblTara.AutoSize = True
        Me.lblTara.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblTara.Location = New System.Drawing.Point(651, 0)
        Me.lblTara.Name = "lblTara"
        Me.lblTara.Size = New System.Drawing.Size(47, 19)
        Me.lblTara.TabIndex = 181
        Me.lblTara.Text = "Tara"
        '
        'txtTara
        '
        Me.txtTara.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtTara.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.txtTara.Location = New System.Drawing.Point(651, 27)
        Me.txtTara.Name = "txtTara"
        Me.txtTara.ReadOnly = True
        Me.txtTara.Size = New System.Drawing.Size(97, 27)
        Me.txtTara.TabIndex = 8
        Me.txtTara.TabStop = False
        '
        'btnLogout
        '
        Me.btnLogout.BackColor = System.Drawing.Color.DarkOrange
        Me.btnLogout.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnLogout.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnLogout.ForeColor = System.Drawing.Color.White
        Me.btnLogout.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnLogout.Location = New System.Drawing.Point(521, 294)
        Me.btnLogout.Name = "btnLogout"
        Me.btnLogout.Size = New System.Drawing.Size(164, 38)
        Me.btnLogout.TabIndex = 178
        Me.btnLogout.Text = "F4 - Logout"
        Me.btnLogout.UseVisualStyleBackColor = False
        '
        'lbTara
        '
        Me.lbTara.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTara.ForeColor = System.Drawing.Color.Red
        Me.lbTara.Location = New System.Drawing.Point(877, 62)
        Me.lbTara.Name = "lbTara"
        Me.lbTara.Size = New System.Drawing.Size(48, 14)
        Me.lbTara.TabIndex = 169
        Me.lbTara.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnFinalizarPedido
        '
        Me.btnFinalizarPedido.BackColor = System.Drawing.Color.ForestGreen
        Me.btnFinalizarPedido.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnFinalizarPedido.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnFinalizarPedido.ForeColor = System.Drawing.Color.White
        Me.btnFinalizarPedido.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnFinalizarPedido.Location = New System.Drawing.Point(351, 294)
        Me.btnFinalizarPedido.Name = "btnFinalizarPedido"
        Me.btnFinalizarPedido.Size = New System.Drawing.Size(164, 38)
        Me.btnFinalizarPedido.TabIndex = 99
        Me.btnFinalizarPedido.Text = "F3 - Finalizar Pedido"
        Me.btnFinalizarPedido.UseVisualStyleBackColor = False
        '
        'lbDescontoTara
        '
        Me.lbDescontoTara.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbDescontoTara.ForeColor = System.Drawing.Color.Red
        Me.lbDescontoTara.Location = New System.Drawing.Point(923, 63)
        Me.lbDescontoTara.Name = "lbDescontoTara"
        Me.lbDescontoTara.Size = New System.Drawing.Size(48, 14)
        Me.lbDescontoTara.TabIndex = 168
        Me.lbDescontoTara.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnCancelar
        '
        Me.btnCancelar.BackColor = System.Drawing.Color.Red
        Me.btnCancelar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancelar.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnCancelar.ForeColor = System.Drawing.Color.White
        Me.btnCancelar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancelar.Location = New System.Drawing.Point(181, 294)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(164, 38)
        Me.btnCancelar.TabIndex = 98
        Me.btnCancelar.TabStop = False
        Me.btnCancelar.Text = "[ALT + F4] - Cancelar Pedido"
        Me.btnCancelar.UseVisualStyleBackColor = False
        '
        'btnConsultaPreco
        '
        Me.btnConsultaPreco.BackColor = System.Drawing.Color.DarkOrange
        Me.btnConsultaPreco.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnConsultaPreco.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnConsultaPreco.ForeColor = System.Drawing.Color.White
        Me.btnConsultaPreco.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnConsultaPreco.Location = New System.Drawing.Point(11, 294)
        Me.btnConsultaPreco.Name = "btnConsultaPreco"
        Me.btnConsultaPreco.Size = New System.Drawing.Size(164, 38)
        Me.btnConsultaPreco.TabIndex = 96
        Me.btnConsultaPreco.TabStop = False
        Me.btnConsultaPreco.Text = "F7 - Consulta Preço"
        Me.btnConsultaPreco.UseVisualStyleBackColor = False
        '
        'lbItensAtual
        '
        Me.lbItensAtual.AutoSize = True
        Me.lbItensAtual.BackColor = System.Drawing.Color.Transparent
        Me.lbItensAtual.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbItensAtual.Location = New System.Drawing.Point(12, 114)
        Me.lbItensAtual.Name = "lbItensAtual"
        Me.lbItensAtual.Size = New System.Drawing.Size(142, 19)
        Me.lbItensAtual.TabIndex = 114
        Me.lbItensAtual.Text = "Lançamento Atual:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(11, 59)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(109, 19)
        Me.Label5.TabIndex = 113
        Me.Label5.Text = "Observação:"
        '
        'txtObservacao
        '
        Me.txtObservacao.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtObservacao.Location = New System.Drawing.Point(12, 81)
        Me.txtObservacao.Margin = New System.Windows.Forms.Padding(0)
        Me.txtObservacao.Name = "txtObservacao"
        Me.txtObservacao.Size = New System.Drawing.Size(986, 27)
        Me.txtObservacao.TabIndex = 10
        '
        'dgMercadorias
        '
        Me.dgMercadorias.AllowUserToAddRows = False
        Me.dgMercadorias.AllowUserToDeleteRows = False
        Me.dgMercadorias.AllowUserToResizeColumns = False
        Me.dgMercadorias.AllowUserToResizeRows = False
        Me.dgMercadorias.ColumnHeadersHeight = 29
        Me.dgMercadorias.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgMercadorias.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.id, Me.Cod, Me.Descricao, Me.Quantidade, Me.Preco, Me.ValorTotal, Me.observacao, Me.Cancelado, Me.GUIDItem, Me.btnAdd})
        Me.dgMercadorias.Location = New System.Drawing.Point(11, 136)
        Me.dgMercadorias.MultiSelect = False
        Me.dgMercadorias.Name = "dgMercadorias"
        Me.dgMercadorias.RowHeadersVisible = False
        Me.dgMercadorias.RowHeadersWidth = 51
        Me.dgMercadorias.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgMercadorias.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgMercadorias.Size = New System.Drawing.Size(986, 151)
        Me.dgMercadorias.TabIndex = 11
        Me.dgMercadorias.TabStop = False
        '
        'id
        '
        Me.id.HeaderText = "id"
        Me.id.MinimumWidth = 6
        Me.id.Name = "id"
        Me.id.ReadOnly = True
        Me.id.Visible = False
        Me.id.Width = 125
        '
        'Cod
        '
        Me.Cod.HeaderText = "Código"
        Me.Cod.MinimumWidth = 6
        Me.Cod.Name = "Cod"
        Me.Cod.ReadOnly = True
        Me.Cod.Width = 70
        '
        'Descricao
        '
        Me.Descricao.HeaderText = "Descrição"
        Me.Descricao.MinimumWidth = 6
        Me.Descricao.Name = "Descricao"
        Me.Descricao.ReadOnly = True
        Me.Descricao.Width = 335
        '
        'Quantidade
        '
        Me.Quantidade.HeaderText = "Qtde"
        Me.Quantidade.MinimumWidth = 6
        Me.Quantidade.Name = "Quantidade"
        Me.Quantidade.ReadOnly = True
        Me.Quantidade.Width = 50
        '
        'Preco
        '
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Preco.DefaultCellStyle = DataGridViewCellStyle5
        Me.Preco.HeaderText = "Preço"
        Me.Preco.MinimumWidth = 6
        Me.Preco.Name = "Preco"
        Me.Preco.ReadOnly = True
        Me.Preco.Width = 70
        '
        'ValorTotal
        '
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.ValorTotal.DefaultCellStyle = DataGridViewCellStyle6
        Me.ValorTotal.HeaderText = "Valor Total"
        Me.ValorTotal.MinimumWidth = 6
        Me.ValorTotal.Name = "ValorTotal"
        Me.ValorTotal.ReadOnly = True
        Me.ValorTotal.Width = 125
        '
        'observacao
        '
        Me.observacao.HeaderText = "Observação"
        Me.observacao.MinimumWidth = 6
        Me.observacao.Name = "observacao"
        Me.observacao.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.observacao.Width = 260
        '
        'Cancelado
        '
        Me.Cancelado.HeaderText = "Cancelar"
        Me.Cancelado.Image = My.Resources.Resources.menos_16
        Me.Cancelado.MinimumWidth = 6
        Me.Cancelado.Name = "Cancelado"
        Me.Cancelado.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Cancelado.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.Cancelado.Width = 55
        '
        'GUIDItem
        '
        Me.GUIDItem.HeaderText = "GUID"
        Me.GUIDItem.MinimumWidth = 6
        Me.GUIDItem.Name = "GUIDItem"
        Me.GUIDItem.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.GUIDItem.Visible = False
        Me.GUIDItem.Width = 125
        '
        'btnAdd
        '
        Me.btnAdd.HeaderText = "Adic."
        Me.btnAdd.Image = My.Resources.Resources.mais_16
        Me.btnAdd.MinimumWidth = 6
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.btnAdd.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.btnAdd.Visible = False
        Me.btnAdd.Width = 35
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.HeaderText = "Comanda"
        Me.DataGridViewTextBoxColumn1.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn1.Visible = False
        Me.DataGridViewTextBoxColumn1.Width = 225
        '
        'DataGridViewTextBoxColumn2
        '
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle7.Format = "N2"
        Me.DataGridViewTextBoxColumn2.DefaultCellStyle = DataGridViewCellStyle7
        Me.DataGridViewTextBoxColumn2.FillWeight = 120.0!
        Me.DataGridViewTextBoxColumn2.HeaderText = "Valor"
        Me.DataGridViewTextBoxColumn2.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        Me.DataGridViewTextBoxColumn2.Width = 150
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.HeaderText = "Cod"
        Me.DataGridViewTextBoxColumn3.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        Me.DataGridViewTextBoxColumn3.Width = 70
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.HeaderText = "Descrição"
        Me.DataGridViewTextBoxColumn4.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        Me.DataGridViewTextBoxColumn4.Width = 530
        '
        'DataGridViewTextBoxColumn5
        '
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DataGridViewTextBoxColumn5.DefaultCellStyle = DataGridViewCellStyle8
        Me.DataGridViewTextBoxColumn5.HeaderText = "Qtd"
        Me.DataGridViewTextBoxColumn5.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.ReadOnly = True
        Me.DataGridViewTextBoxColumn5.Width = 70
        '
        'DataGridViewTextBoxColumn6
        '
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DataGridViewTextBoxColumn6.DefaultCellStyle = DataGridViewCellStyle9
        Me.DataGridViewTextBoxColumn6.HeaderText = "Cod"
        Me.DataGridViewTextBoxColumn6.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.ReadOnly = True
        Me.DataGridViewTextBoxColumn6.Width = 70
        '
        'DataGridViewTextBoxColumn7
        '
        Me.DataGridViewTextBoxColumn7.HeaderText = "Descrição"
        Me.DataGridViewTextBoxColumn7.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.ReadOnly = True
        Me.DataGridViewTextBoxColumn7.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn7.Visible = False
        Me.DataGridViewTextBoxColumn7.Width = 530
        '
        'DataGridViewTextBoxColumn8
        '
        Me.DataGridViewTextBoxColumn8.HeaderText = "Qtd"
        Me.DataGridViewTextBoxColumn8.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        Me.DataGridViewTextBoxColumn8.ReadOnly = True
        Me.DataGridViewTextBoxColumn8.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn8.Visible = False
        Me.DataGridViewTextBoxColumn8.Width = 250
        '
        'DataGridViewTextBoxColumn9
        '
        Me.DataGridViewTextBoxColumn9.HeaderText = "Grupo"
        Me.DataGridViewTextBoxColumn9.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn9.Name = "DataGridViewTextBoxColumn9"
        Me.DataGridViewTextBoxColumn9.ReadOnly = True
        Me.DataGridViewTextBoxColumn9.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn9.Visible = False
        Me.DataGridViewTextBoxColumn9.Width = 220
        '
        'DataGridViewTextBoxColumn10
        '
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DataGridViewTextBoxColumn10.DefaultCellStyle = DataGridViewCellStyle10
        Me.DataGridViewTextBoxColumn10.HeaderText = "Descrição"
        Me.DataGridViewTextBoxColumn10.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn10.Name = "DataGridViewTextBoxColumn10"
        Me.DataGridViewTextBoxColumn10.ReadOnly = True
        Me.DataGridViewTextBoxColumn10.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn10.Visible = False
        Me.DataGridViewTextBoxColumn10.Width = 530
        '
        'DataGridViewTextBoxColumn11
        '
        Me.DataGridViewTextBoxColumn11.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DataGridViewTextBoxColumn11.DefaultCellStyle = DataGridViewCellStyle11
        Me.DataGridViewTextBoxColumn11.HeaderText = "Quantidade"
        Me.DataGridViewTextBoxColumn11.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn11.Name = "DataGridViewTextBoxColumn11"
        Me.DataGridViewTextBoxColumn11.ReadOnly = True
        Me.DataGridViewTextBoxColumn11.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn11.Visible = False
        Me.DataGridViewTextBoxColumn11.Width = 324
        '
        'DataGridViewTextBoxColumn15
        '
        Me.DataGridViewTextBoxColumn15.HeaderText = "Qtde Can"
        Me.DataGridViewTextBoxColumn15.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn15.Name = "DataGridViewTextBoxColumn15"
        Me.DataGridViewTextBoxColumn15.ReadOnly = True
        Me.DataGridViewTextBoxColumn15.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn15.Width = 70
        '
        'DataGridViewTextBoxColumn18
        '
        Me.DataGridViewTextBoxColumn18.HeaderText = "GUID"
        Me.DataGridViewTextBoxColumn18.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn18.Name = "DataGridViewTextBoxColumn18"
        Me.DataGridViewTextBoxColumn18.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn18.Visible = False
        Me.DataGridViewTextBoxColumn18.Width = 125
        '
        'frmBarLancamento
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1024, 734)
        Me.Controls.Add(Me.pnUltimoPedido)
        Me.Controls.Add(Me.pnContent)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmBarLancamento"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Tela de Apoio | F6: Atualizar Cadastros | F10: Observações | F11: Acompanhamen" &
    "tos | F12: Capturar Peso | Alt + T: Tara | F1: Selecionar Atendente | Alt + F4:" &
    " Fechar tela"
        Me.pnUltimoPedido.ResumeLayout(False)
        Me.pnUltimoPedido.PerformLayout()
        Me.gboxReimpressoes.ResumeLayout(False)
        CType(Me.dgMercadoriasNaMesa, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlCabecalho.ResumeLayout(False)
        Me.tblInfoAtendenteMesaObs.ResumeLayout(False)
        Me.tblInfoAtendenteMesaObs.PerformLayout()
        CType(Me.lbLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnContent.ResumeLayout(False)
        Me.pnMercadorias.ResumeLayout(False)
        Me.pnMercadorias.PerformLayout()
        Me.tblInbfoProduto.ResumeLayout(False)
        Me.tblInbfoProduto.PerformLayout()
        CType(Me.dgMercadorias, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
