Partial Class frmBarDelivery
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it by using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBarDelivery))
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.pnLancamento = New System.Windows.Forms.Panel()
        Me.txtPontoReferencia = New System.Windows.Forms.TextBox()
        Me.txtCliente = New System.Windows.Forms.TextBox()
        Me.txtEndenrecoEntrega = New System.Windows.Forms.TextBox()
        Me.txtTelefone = New System.Windows.Forms.TextBox()
        Me.lbAtendenteNome = New System.Windows.Forms.Label()
        Me.txtAtendente = New System.Windows.Forms.TextBox()
        Me.gbIdentificacao = New System.Windows.Forms.GroupBox()
        Me.lbTabelaPreco = New System.Windows.Forms.Label()
        Me.cbTabelaPreco = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lbEnderecoEntrega = New System.Windows.Forms.Label()
        Me.lbCliente = New System.Windows.Forms.Label()
        Me.lbAtendente = New System.Windows.Forms.Label()
        Me.pnUltimoPedido = New System.Windows.Forms.Panel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.dgUltimoPedido = New System.Windows.Forms.DataGridView()
        Me.codMercadoria = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.descr = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.qtde = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.pnFiltros = New System.Windows.Forms.Panel()
        Me.dgLigacoesRecebidas = New System.Windows.Forms.DataGridView()
        Me.telefone = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnLigar = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtFoneIdentificador = New System.Windows.Forms.TextBox()
        Me.txtBinaLOG = New System.Windows.Forms.TextBox()
        Me.pnBotoes = New System.Windows.Forms.Panel()
        Me.btnClienteEditar = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.cbEntregador = New System.Windows.Forms.ComboBox()
        Me.cbTipoPagamento = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtFechamentoValorPago = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.btnFinalizarPedido = New System.Windows.Forms.Button()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.gboxReimpressoes = New System.Windows.Forms.GroupBox()
        Me.btnViaBarCozinha = New System.Windows.Forms.Button()
        Me.btnViaDelivery = New System.Windows.Forms.Button()
        Me.btnRepetirUltimoPedido = New System.Windows.Forms.Button()
        Me.btnConsultaPreco = New System.Windows.Forms.Button()
        Me.btnCancelarItem = New System.Windows.Forms.Button()
        Me.lbTotalaPagar = New System.Windows.Forms.Label()
        Me.pnMercadorias = New System.Windows.Forms.Panel()
        Me.dgMercadorias = New System.Windows.Forms.DataGridView()
        Me.id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Cod = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Descricao = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Quantidade = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Preco = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ValorTotal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Cancelado = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.btnAddAdicional = New System.Windows.Forms.DataGridViewImageColumn()
        Me.GUIDItem = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.observacao = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtObservacao = New System.Windows.Forms.TextBox()
        Me.txtMercadoria = New System.Windows.Forms.TextBox()
        Me.lbSubTotal = New System.Windows.Forms.Label()
        Me.lbTotalDescontoPromocao = New System.Windows.Forms.Label()
        Me.lbValorItem = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtTaxadeEntrega = New System.Windows.Forms.TextBox()
        Me.chClienteVemRetirar = New System.Windows.Forms.CheckBox()
        Me.txtQuantidade = New System.Windows.Forms.TextBox()
        Me.lbQuantidade = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.chTaxadeEntrega = New System.Windows.Forms.CheckBox()
        Me.BgWorkerTelefoneChamado = New System.ComponentModel.BackgroundWorker()
        Me.ligacaoRecebidaNotify = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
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
        Me.pnlPrincipal = New System.Windows.Forms.Panel()
        Me.barraTitulo = New Alrarel.BarraDeTitulo.BarraTitulo()
        Me.pnLancamento.SuspendLayout()
        Me.gbIdentificacao.SuspendLayout()
        Me.pnUltimoPedido.SuspendLayout()
        CType(Me.dgUltimoPedido, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnFiltros.SuspendLayout()
        CType(Me.dgLigacoesRecebidas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnBotoes.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.gboxReimpressoes.SuspendLayout()
        Me.pnMercadorias.SuspendLayout()
        CType(Me.dgMercadorias, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.pnlPrincipal.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnLancamento
        '
        Me.pnLancamento.BackColor = System.Drawing.Color.Transparent
        Me.pnLancamento.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnLancamento.Controls.Add(Me.txtPontoReferencia)
        Me.pnLancamento.Controls.Add(Me.txtCliente)
        Me.pnLancamento.Controls.Add(Me.txtEndenrecoEntrega)
        Me.pnLancamento.Controls.Add(Me.txtTelefone)
        Me.pnLancamento.Controls.Add(Me.lbAtendenteNome)
        Me.pnLancamento.Controls.Add(Me.txtAtendente)
        Me.pnLancamento.Controls.Add(Me.gbIdentificacao)
        Me.pnLancamento.Location = New System.Drawing.Point(3, 3)
        Me.pnLancamento.Name = "pnLancamento"
        Me.pnLancamento.Size = New System.Drawing.Size(772, 170)
        Me.pnLancamento.TabIndex = 25
        '
        'txtPontoReferencia
        '
        Me.txtPontoReferencia.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPontoReferencia.Location = New System.Drawing.Point(12, 133)
        Me.txtPontoReferencia.Name = "txtPontoReferencia"
        Me.txtPontoReferencia.Size = New System.Drawing.Size(612, 26)
        Me.txtPontoReferencia.TabIndex = 74
        '
        'txtCliente
        '
        Me.txtCliente.AcceptsReturn = True
        Me.txtCliente.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.txtCliente.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.txtCliente.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCliente.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.txtCliente.Location = New System.Drawing.Point(349, 37)
        Me.txtCliente.Name = "txtCliente"
        Me.txtCliente.Size = New System.Drawing.Size(410, 26)
        Me.txtCliente.TabIndex = 3
        '
        'txtEndenrecoEntrega
        '
        Me.txtEndenrecoEntrega.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEndenrecoEntrega.Location = New System.Drawing.Point(12, 86)
        Me.txtEndenrecoEntrega.Name = "txtEndenrecoEntrega"
        Me.txtEndenrecoEntrega.Size = New System.Drawing.Size(747, 26)
        Me.txtEndenrecoEntrega.TabIndex = 4
        '
        'txtTelefone
        '
        Me.txtTelefone.AcceptsReturn = True
        Me.txtTelefone.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.txtTelefone.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.txtTelefone.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTelefone.Location = New System.Drawing.Point(211, 37)
        Me.txtTelefone.Name = "txtTelefone"
        Me.txtTelefone.Size = New System.Drawing.Size(132, 26)
        Me.txtTelefone.TabIndex = 2
        Me.txtTelefone.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lbAtendenteNome
        '
        Me.lbAtendenteNome.AutoSize = True
        Me.lbAtendenteNome.BackColor = System.Drawing.Color.Transparent
        Me.lbAtendenteNome.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbAtendenteNome.ForeColor = System.Drawing.Color.Blue
        Me.lbAtendenteNome.Location = New System.Drawing.Point(85, 40)
        Me.lbAtendenteNome.Name = "lbAtendenteNome"
        Me.lbAtendenteNome.Size = New System.Drawing.Size(0, 19)
        Me.lbAtendenteNome.TabIndex = 38
        '
        'txtAtendente
        '
        Me.txtAtendente.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAtendente.Location = New System.Drawing.Point(12, 37)
        Me.txtAtendente.Name = "txtAtendente"
        Me.txtAtendente.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtAtendente.Size = New System.Drawing.Size(67, 26)
        Me.txtAtendente.TabIndex = 1
        '
        'gbIdentificacao
        '
        Me.gbIdentificacao.Controls.Add(Me.lbTabelaPreco)
        Me.gbIdentificacao.Controls.Add(Me.cbTabelaPreco)
        Me.gbIdentificacao.Controls.Add(Me.Label13)
        Me.gbIdentificacao.Controls.Add(Me.Label1)
        Me.gbIdentificacao.Controls.Add(Me.lbEnderecoEntrega)
        Me.gbIdentificacao.Controls.Add(Me.lbCliente)
        Me.gbIdentificacao.Controls.Add(Me.lbAtendente)
        Me.gbIdentificacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbIdentificacao.Location = New System.Drawing.Point(4, 6)
        Me.gbIdentificacao.Name = "gbIdentificacao"
        Me.gbIdentificacao.Size = New System.Drawing.Size(761, 162)
        Me.gbIdentificacao.TabIndex = 82
        Me.gbIdentificacao.TabStop = False
        Me.gbIdentificacao.Text = "Dados do cliente"
        '
        'lbTabelaPreco
        '
        Me.lbTabelaPreco.AutoSize = True
        Me.lbTabelaPreco.BackColor = System.Drawing.Color.Transparent
        Me.lbTabelaPreco.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTabelaPreco.Location = New System.Drawing.Point(623, 106)
        Me.lbTabelaPreco.Name = "lbTabelaPreco"
        Me.lbTabelaPreco.Size = New System.Drawing.Size(111, 16)
        Me.lbTabelaPreco.TabIndex = 85
        Me.lbTabelaPreco.Text = "Tabela de Preço"
        '
        'cbTabelaPreco
        '
        Me.cbTabelaPreco.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cbTabelaPreco.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbTabelaPreco.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbTabelaPreco.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbTabelaPreco.FormattingEnabled = True
        Me.cbTabelaPreco.ItemHeight = 18
        Me.cbTabelaPreco.Items.AddRange(New Object() {"PADRAO", "A", "B", "C"})
        Me.cbTabelaPreco.Location = New System.Drawing.Point(626, 127)
        Me.cbTabelaPreco.Name = "cbTabelaPreco"
        Me.cbTabelaPreco.Size = New System.Drawing.Size(129, 26)
        Me.cbTabelaPreco.TabIndex = 84
        Me.cbTabelaPreco.TabStop = False
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(203, 11)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(63, 16)
        Me.Label13.TabIndex = 83
        Me.Label13.Text = "Telefone"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(6, 106)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(137, 16)
        Me.Label1.TabIndex = 75
        Me.Label1.Text = "Ponto de referência"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbEnderecoEntrega
        '
        Me.lbEnderecoEntrega.AutoSize = True
        Me.lbEnderecoEntrega.BackColor = System.Drawing.Color.Transparent
        Me.lbEnderecoEntrega.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbEnderecoEntrega.Location = New System.Drawing.Point(6, 58)
        Me.lbEnderecoEntrega.Name = "lbEnderecoEntrega"
        Me.lbEnderecoEntrega.Size = New System.Drawing.Size(124, 16)
        Me.lbEnderecoEntrega.TabIndex = 50
        Me.lbEnderecoEntrega.Text = "Endereço entrega"
        Me.lbEnderecoEntrega.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbCliente
        '
        Me.lbCliente.AutoSize = True
        Me.lbCliente.BackColor = System.Drawing.Color.Transparent
        Me.lbCliente.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbCliente.Location = New System.Drawing.Point(342, 11)
        Me.lbCliente.Name = "lbCliente"
        Me.lbCliente.Size = New System.Drawing.Size(52, 16)
        Me.lbCliente.TabIndex = 42
        Me.lbCliente.Text = "Cliente"
        '
        'lbAtendente
        '
        Me.lbAtendente.AutoSize = True
        Me.lbAtendente.BackColor = System.Drawing.Color.Transparent
        Me.lbAtendente.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbAtendente.Location = New System.Drawing.Point(6, 11)
        Me.lbAtendente.Name = "lbAtendente"
        Me.lbAtendente.Size = New System.Drawing.Size(78, 16)
        Me.lbAtendente.TabIndex = 37
        Me.lbAtendente.Text = "Atendente"
        Me.lbAtendente.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnUltimoPedido
        '
        Me.pnUltimoPedido.BackColor = System.Drawing.Color.Transparent
        Me.pnUltimoPedido.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnUltimoPedido.Controls.Add(Me.Label4)
        Me.pnUltimoPedido.Controls.Add(Me.dgUltimoPedido)
        Me.pnUltimoPedido.Location = New System.Drawing.Point(3, 547)
        Me.pnUltimoPedido.Name = "pnUltimoPedido"
        Me.pnUltimoPedido.Size = New System.Drawing.Size(772, 127)
        Me.pnUltimoPedido.TabIndex = 36
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label4.Location = New System.Drawing.Point(8, 9)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(143, 13)
        Me.Label4.TabIndex = 50
        Me.Label4.Text = "Último pedido do cliente"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dgUltimoPedido
        '
        Me.dgUltimoPedido.AllowUserToAddRows = False
        Me.dgUltimoPedido.AllowUserToDeleteRows = False
        Me.dgUltimoPedido.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgUltimoPedido.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.codMercadoria, Me.descr, Me.qtde})
        Me.dgUltimoPedido.Location = New System.Drawing.Point(11, 25)
        Me.dgUltimoPedido.Name = "dgUltimoPedido"
        Me.dgUltimoPedido.ReadOnly = True
        Me.dgUltimoPedido.RowHeadersVisible = False
        Me.dgUltimoPedido.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgUltimoPedido.Size = New System.Drawing.Size(754, 90)
        Me.dgUltimoPedido.TabIndex = 1
        Me.dgUltimoPedido.TabStop = False
        '
        'codMercadoria
        '
        Me.codMercadoria.HeaderText = "Código"
        Me.codMercadoria.Name = "codMercadoria"
        Me.codMercadoria.ReadOnly = True
        Me.codMercadoria.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.codMercadoria.Width = 70
        '
        'descr
        '
        Me.descr.HeaderText = "Descrição"
        Me.descr.Name = "descr"
        Me.descr.ReadOnly = True
        Me.descr.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.descr.Width = 590
        '
        'qtde
        '
        Me.qtde.HeaderText = "Quantidade"
        Me.qtde.Name = "qtde"
        Me.qtde.ReadOnly = True
        Me.qtde.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.qtde.Width = 70
        '
        'pnFiltros
        '
        Me.pnFiltros.AccessibleRole = System.Windows.Forms.AccessibleRole.ScrollBar
        Me.pnFiltros.BackColor = System.Drawing.Color.Transparent
        Me.pnFiltros.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnFiltros.Controls.Add(Me.dgLigacoesRecebidas)
        Me.pnFiltros.Controls.Add(Me.btnLigar)
        Me.pnFiltros.Controls.Add(Me.Label6)
        Me.pnFiltros.Controls.Add(Me.txtFoneIdentificador)
        Me.pnFiltros.Controls.Add(Me.txtBinaLOG)
        Me.pnFiltros.Location = New System.Drawing.Point(782, 3)
        Me.pnFiltros.Name = "pnFiltros"
        Me.pnFiltros.Size = New System.Drawing.Size(206, 195)
        Me.pnFiltros.TabIndex = 37
        '
        'dgLigacoesRecebidas
        '
        Me.dgLigacoesRecebidas.AllowUserToDeleteRows = False
        Me.dgLigacoesRecebidas.AllowUserToOrderColumns = True
        Me.dgLigacoesRecebidas.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgLigacoesRecebidas.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.telefone})
        Me.dgLigacoesRecebidas.Location = New System.Drawing.Point(10, 64)
        Me.dgLigacoesRecebidas.MultiSelect = False
        Me.dgLigacoesRecebidas.Name = "dgLigacoesRecebidas"
        Me.dgLigacoesRecebidas.RowHeadersVisible = False
        Me.dgLigacoesRecebidas.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgLigacoesRecebidas.Size = New System.Drawing.Size(180, 114)
        Me.dgLigacoesRecebidas.TabIndex = 85
        Me.dgLigacoesRecebidas.TabStop = False
        '
        'telefone
        '
        Me.telefone.Frozen = True
        Me.telefone.HeaderText = "Lista de Chamadas"
        Me.telefone.Name = "telefone"
        Me.telefone.ReadOnly = True
        Me.telefone.Width = 168
        '
        'btnLigar
        '
        Me.btnLigar.BackColor = System.Drawing.Color.White
        Me.btnLigar.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnLigar.Image = CType(resources.GetObject("btnLigar.Image"), System.Drawing.Image)
        Me.btnLigar.Location = New System.Drawing.Point(156, 24)
        Me.btnLigar.Name = "btnLigar"
        Me.btnLigar.Size = New System.Drawing.Size(34, 28)
        Me.btnLigar.TabIndex = 75
        Me.btnLigar.TabStop = False
        Me.btnLigar.UseVisualStyleBackColor = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(7, 6)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(181, 16)
        Me.Label6.TabIndex = 42
        Me.Label6.Text = "Identificador de Chamadas"
        '
        'txtFoneIdentificador
        '
        Me.txtFoneIdentificador.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFoneIdentificador.Location = New System.Drawing.Point(10, 25)
        Me.txtFoneIdentificador.Name = "txtFoneIdentificador"
        Me.txtFoneIdentificador.Size = New System.Drawing.Size(135, 27)
        Me.txtFoneIdentificador.TabIndex = 41
        Me.txtFoneIdentificador.TabStop = False
        '
        'txtBinaLOG
        '
        Me.txtBinaLOG.Font = New System.Drawing.Font("Tahoma", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBinaLOG.Location = New System.Drawing.Point(3, 58)
        Me.txtBinaLOG.Multiline = True
        Me.txtBinaLOG.Name = "txtBinaLOG"
        Me.txtBinaLOG.Size = New System.Drawing.Size(193, 132)
        Me.txtBinaLOG.TabIndex = 86
        Me.txtBinaLOG.Visible = False
        Me.txtBinaLOG.WordWrap = False
        '
        'pnBotoes
        '
        Me.pnBotoes.BackColor = System.Drawing.Color.Transparent
        Me.pnBotoes.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnBotoes.Controls.Add(Me.btnClienteEditar)
        Me.pnBotoes.Controls.Add(Me.GroupBox2)
        Me.pnBotoes.Controls.Add(Me.gboxReimpressoes)
        Me.pnBotoes.Controls.Add(Me.btnRepetirUltimoPedido)
        Me.pnBotoes.Controls.Add(Me.btnConsultaPreco)
        Me.pnBotoes.Controls.Add(Me.btnCancelarItem)
        Me.pnBotoes.Location = New System.Drawing.Point(782, 204)
        Me.pnBotoes.Name = "pnBotoes"
        Me.pnBotoes.Size = New System.Drawing.Size(206, 470)
        Me.pnBotoes.TabIndex = 38
        '
        'btnClienteEditar
        '
        Me.btnClienteEditar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClienteEditar.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnClienteEditar.Image = CType(resources.GetObject("btnClienteEditar.Image"), System.Drawing.Image)
        Me.btnClienteEditar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClienteEditar.Location = New System.Drawing.Point(21, 20)
        Me.btnClienteEditar.Name = "btnClienteEditar"
        Me.btnClienteEditar.Size = New System.Drawing.Size(164, 38)
        Me.btnClienteEditar.TabIndex = 81
        Me.btnClienteEditar.TabStop = False
        Me.btnClienteEditar.Text = "  Editar Cliente"
        Me.btnClienteEditar.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.cbEntregador)
        Me.GroupBox2.Controls.Add(Me.cbTipoPagamento)
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.txtFechamentoValorPago)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.btnFinalizarPedido)
        Me.GroupBox2.Controls.Add(Me.btnCancelar)
        Me.GroupBox2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(14, 177)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(176, 211)
        Me.GroupBox2.TabIndex = 42
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Fechamento"
        '
        'cbEntregador
        '
        Me.cbEntregador.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbEntregador.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbEntregador.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbEntregador.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.cbEntregador.FormattingEnabled = True
        Me.cbEntregador.Location = New System.Drawing.Point(7, 99)
        Me.cbEntregador.Name = "cbEntregador"
        Me.cbEntregador.Size = New System.Drawing.Size(165, 27)
        Me.cbEntregador.TabIndex = 45
        '
        'cbTipoPagamento
        '
        Me.cbTipoPagamento.AutoCompleteCustomSource.AddRange(New String() {"1", "2"})
        Me.cbTipoPagamento.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cbTipoPagamento.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbTipoPagamento.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.cbTipoPagamento.FormattingEnabled = True
        Me.cbTipoPagamento.Items.AddRange(New Object() {"1", "2"})
        Me.cbTipoPagamento.Location = New System.Drawing.Point(9, 49)
        Me.cbTipoPagamento.Name = "cbTipoPagamento"
        Me.cbTipoPagamento.Size = New System.Drawing.Size(58, 27)
        Me.cbTipoPagamento.TabIndex = 43
        Me.cbTipoPagamento.Text = "1"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(5, 76)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(93, 19)
        Me.Label12.TabIndex = 99
        Me.Label12.Text = "Entregador:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(6, 13)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(62, 13)
        Me.Label7.TabIndex = 98
        Me.Label7.Text = "1 - Dinheiro"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(80, 24)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(92, 19)
        Me.Label9.TabIndex = 97
        Me.Label9.Text = "Troco Para:"
        '
        'txtFechamentoValorPago
        '
        Me.txtFechamentoValorPago.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFechamentoValorPago.Location = New System.Drawing.Point(73, 49)
        Me.txtFechamentoValorPago.Name = "txtFechamentoValorPago"
        Me.txtFechamentoValorPago.Size = New System.Drawing.Size(96, 27)
        Me.txtFechamentoValorPago.TabIndex = 44
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(6, 29)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(56, 13)
        Me.Label8.TabIndex = 95
        Me.Label8.Text = "2 - Cartão"
        '
        'btnFinalizarPedido
        '
        Me.btnFinalizarPedido.BackColor = System.Drawing.Color.FromArgb(CType(CType(88, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(110, Byte), Integer))
        Me.btnFinalizarPedido.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnFinalizarPedido.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnFinalizarPedido.ForeColor = System.Drawing.Color.White
        Me.btnFinalizarPedido.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnFinalizarPedido.Location = New System.Drawing.Point(7, 128)
        Me.btnFinalizarPedido.Name = "btnFinalizarPedido"
        Me.btnFinalizarPedido.Size = New System.Drawing.Size(164, 38)
        Me.btnFinalizarPedido.TabIndex = 46
        Me.btnFinalizarPedido.Text = "F3 - Finalizar Pedido"
        Me.btnFinalizarPedido.UseVisualStyleBackColor = False
        '
        'btnCancelar
        '
        Me.btnCancelar.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(78, Byte), Integer), CType(CType(50, Byte), Integer))
        Me.btnCancelar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancelar.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnCancelar.ForeColor = System.Drawing.Color.White
        Me.btnCancelar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancelar.Location = New System.Drawing.Point(7, 167)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(164, 38)
        Me.btnCancelar.TabIndex = 47
        Me.btnCancelar.TabStop = False
        Me.btnCancelar.Text = "[ALT + F4] - Cancelar Pedido"
        Me.btnCancelar.UseVisualStyleBackColor = False
        '
        'gboxReimpressoes
        '
        Me.gboxReimpressoes.Controls.Add(Me.btnViaBarCozinha)
        Me.gboxReimpressoes.Controls.Add(Me.btnViaDelivery)
        Me.gboxReimpressoes.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gboxReimpressoes.Location = New System.Drawing.Point(14, 389)
        Me.gboxReimpressoes.Name = "gboxReimpressoes"
        Me.gboxReimpressoes.Size = New System.Drawing.Size(176, 63)
        Me.gboxReimpressoes.TabIndex = 79
        Me.gboxReimpressoes.TabStop = False
        Me.gboxReimpressoes.Text = "Reimpressão"
        '
        'btnViaBarCozinha
        '
        Me.btnViaBarCozinha.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnViaBarCozinha.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnViaBarCozinha.Image = CType(resources.GetObject("btnViaBarCozinha.Image"), System.Drawing.Image)
        Me.btnViaBarCozinha.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnViaBarCozinha.Location = New System.Drawing.Point(90, 16)
        Me.btnViaBarCozinha.Name = "btnViaBarCozinha"
        Me.btnViaBarCozinha.Size = New System.Drawing.Size(81, 38)
        Me.btnViaBarCozinha.TabIndex = 80
        Me.btnViaBarCozinha.TabStop = False
        Me.btnViaBarCozinha.Text = "   Itens"
        Me.btnViaBarCozinha.UseVisualStyleBackColor = True
        '
        'btnViaDelivery
        '
        Me.btnViaDelivery.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnViaDelivery.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnViaDelivery.Image = CType(resources.GetObject("btnViaDelivery.Image"), System.Drawing.Image)
        Me.btnViaDelivery.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnViaDelivery.Location = New System.Drawing.Point(6, 16)
        Me.btnViaDelivery.Name = "btnViaDelivery"
        Me.btnViaDelivery.Size = New System.Drawing.Size(81, 38)
        Me.btnViaDelivery.TabIndex = 79
        Me.btnViaDelivery.TabStop = False
        Me.btnViaDelivery.Text = "Delivery"
        Me.btnViaDelivery.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnViaDelivery.UseVisualStyleBackColor = True
        '
        'btnRepetirUltimoPedido
        '
        Me.btnRepetirUltimoPedido.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRepetirUltimoPedido.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnRepetirUltimoPedido.Image = CType(resources.GetObject("btnRepetirUltimoPedido.Image"), System.Drawing.Image)
        Me.btnRepetirUltimoPedido.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRepetirUltimoPedido.Location = New System.Drawing.Point(21, 98)
        Me.btnRepetirUltimoPedido.Name = "btnRepetirUltimoPedido"
        Me.btnRepetirUltimoPedido.Size = New System.Drawing.Size(164, 38)
        Me.btnRepetirUltimoPedido.TabIndex = 77
        Me.btnRepetirUltimoPedido.TabStop = False
        Me.btnRepetirUltimoPedido.Text = "  &Repetir Último Pedido"
        Me.btnRepetirUltimoPedido.UseVisualStyleBackColor = True
        '
        'btnConsultaPreco
        '
        Me.btnConsultaPreco.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnConsultaPreco.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnConsultaPreco.Image = CType(resources.GetObject("btnConsultaPreco.Image"), System.Drawing.Image)
        Me.btnConsultaPreco.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnConsultaPreco.Location = New System.Drawing.Point(21, 59)
        Me.btnConsultaPreco.Name = "btnConsultaPreco"
        Me.btnConsultaPreco.Size = New System.Drawing.Size(164, 38)
        Me.btnConsultaPreco.TabIndex = 75
        Me.btnConsultaPreco.TabStop = False
        Me.btnConsultaPreco.Text = "     F7 - Consultar Produtos"
        Me.btnConsultaPreco.UseVisualStyleBackColor = True
        '
        'btnCancelarItem
        '
        Me.btnCancelarItem.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancelarItem.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnCancelarItem.Image = CType(resources.GetObject("btnCancelarItem.Image"), System.Drawing.Image)
        Me.btnCancelarItem.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancelarItem.Location = New System.Drawing.Point(21, 137)
        Me.btnCancelarItem.Name = "btnCancelarItem"
        Me.btnCancelarItem.Size = New System.Drawing.Size(164, 38)
        Me.btnCancelarItem.TabIndex = 74
        Me.btnCancelarItem.TabStop = False
        Me.btnCancelarItem.Text = "Cancelar Item"
        Me.btnCancelarItem.UseVisualStyleBackColor = True
        '
        'lbTotalaPagar
        '
        Me.lbTotalaPagar.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lbTotalaPagar.BackColor = System.Drawing.Color.Transparent
        Me.lbTotalaPagar.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTotalaPagar.Location = New System.Drawing.Point(536, 327)
        Me.lbTotalaPagar.Name = "lbTotalaPagar"
        Me.lbTotalaPagar.Size = New System.Drawing.Size(209, 19)
        Me.lbTotalaPagar.TabIndex = 50
        Me.lbTotalaPagar.Text = "Total a pagar 0,00"
        Me.lbTotalaPagar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pnMercadorias
        '
        Me.pnMercadorias.BackColor = System.Drawing.Color.Transparent
        Me.pnMercadorias.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnMercadorias.Controls.Add(Me.dgMercadorias)
        Me.pnMercadorias.Controls.Add(Me.GroupBox1)
        Me.pnMercadorias.Location = New System.Drawing.Point(3, 179)
        Me.pnMercadorias.Name = "pnMercadorias"
        Me.pnMercadorias.Size = New System.Drawing.Size(772, 360)
        Me.pnMercadorias.TabIndex = 35
        Me.pnMercadorias.TabStop = True
        '
        'dgMercadorias
        '
        Me.dgMercadorias.AllowUserToAddRows = False
        Me.dgMercadorias.AllowUserToDeleteRows = False
        Me.dgMercadorias.AllowUserToResizeColumns = False
        Me.dgMercadorias.AllowUserToResizeRows = False
        Me.dgMercadorias.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgMercadorias.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.id, Me.Cod, Me.Descricao, Me.Quantidade, Me.Preco, Me.ValorTotal, Me.Cancelado, Me.btnAddAdicional, Me.GUIDItem, Me.observacao})
        Me.dgMercadorias.Location = New System.Drawing.Point(12, 123)
        Me.dgMercadorias.MultiSelect = False
        Me.dgMercadorias.Name = "dgMercadorias"
        Me.dgMercadorias.ReadOnly = True
        Me.dgMercadorias.RowHeadersVisible = False
        Me.dgMercadorias.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgMercadorias.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgMercadorias.Size = New System.Drawing.Size(747, 148)
        Me.dgMercadorias.TabIndex = 0
        '
        'id
        '
        Me.id.HeaderText = "id"
        Me.id.Name = "id"
        Me.id.ReadOnly = True
        Me.id.Visible = False
        '
        'Cod
        '
        Me.Cod.HeaderText = "Código"
        Me.Cod.Name = "Cod"
        Me.Cod.ReadOnly = True
        Me.Cod.Width = 70
        '
        'Descricao
        '
        Me.Descricao.HeaderText = "Descrição"
        Me.Descricao.Name = "Descricao"
        Me.Descricao.ReadOnly = True
        Me.Descricao.Width = 355
        '
        'Quantidade
        '
        Me.Quantidade.HeaderText = "Quantidade"
        Me.Quantidade.Name = "Quantidade"
        Me.Quantidade.ReadOnly = True
        Me.Quantidade.Width = 70
        '
        'Preco
        '
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Preco.DefaultCellStyle = DataGridViewCellStyle5
        Me.Preco.HeaderText = "Preço"
        Me.Preco.Name = "Preco"
        Me.Preco.ReadOnly = True
        Me.Preco.Width = 80
        '
        'ValorTotal
        '
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.ValorTotal.DefaultCellStyle = DataGridViewCellStyle6
        Me.ValorTotal.HeaderText = "Valor Total"
        Me.ValorTotal.Name = "ValorTotal"
        Me.ValorTotal.ReadOnly = True
        Me.ValorTotal.Width = 90
        '
        'Cancelado
        '
        Me.Cancelado.HeaderText = "Cancelado"
        Me.Cancelado.Name = "Cancelado"
        Me.Cancelado.ReadOnly = True
        Me.Cancelado.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Cancelado.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.Cancelado.Width = 65
        '
        'btnAddAdicional
        '
        Me.btnAddAdicional.HeaderText = "Adic."
        Me.btnAddAdicional.Image = My.Resources.Resources.mais_16
        Me.btnAddAdicional.Name = "btnAddAdicional"
        Me.btnAddAdicional.ReadOnly = True
        Me.btnAddAdicional.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.btnAddAdicional.ToolTipText = "Adicionais"
        Me.btnAddAdicional.Visible = False
        Me.btnAddAdicional.Width = 35
        '
        'GUIDItem
        '
        Me.GUIDItem.HeaderText = "GUID"
        Me.GUIDItem.Name = "GUIDItem"
        Me.GUIDItem.ReadOnly = True
        Me.GUIDItem.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.GUIDItem.Visible = False
        '
        'observacao
        '
        Me.observacao.HeaderText = "Observação"
        Me.observacao.Name = "observacao"
        Me.observacao.ReadOnly = True
        Me.observacao.Width = 250
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.txtObservacao)
        Me.GroupBox1.Controls.Add(Me.txtMercadoria)
        Me.GroupBox1.Controls.Add(Me.lbSubTotal)
        Me.GroupBox1.Controls.Add(Me.lbTotalDescontoPromocao)
        Me.GroupBox1.Controls.Add(Me.lbValorItem)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.txtTaxadeEntrega)
        Me.GroupBox1.Controls.Add(Me.chClienteVemRetirar)
        Me.GroupBox1.Controls.Add(Me.lbTotalaPagar)
        Me.GroupBox1.Controls.Add(Me.txtQuantidade)
        Me.GroupBox1.Controls.Add(Me.lbQuantidade)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.chTaxadeEntrega)
        Me.GroupBox1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.GroupBox1.Location = New System.Drawing.Point(4, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(761, 352)
        Me.GroupBox1.TabIndex = 39
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Lançamento de Itens"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.Label10.ForeColor = System.Drawing.Color.MidnightBlue
        Me.Label10.Location = New System.Drawing.Point(670, 60)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(75, 13)
        Me.Label10.TabIndex = 178
        Me.Label10.Text = "F5 - Balança"
        '
        'txtObservacao
        '
        Me.txtObservacao.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtObservacao.Location = New System.Drawing.Point(9, 82)
        Me.txtObservacao.Name = "txtObservacao"
        Me.txtObservacao.Size = New System.Drawing.Size(746, 26)
        Me.txtObservacao.TabIndex = 110
        '
        'txtMercadoria
        '
        Me.txtMercadoria.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.txtMercadoria.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.txtMercadoria.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMercadoria.Location = New System.Drawing.Point(9, 34)
        Me.txtMercadoria.Name = "txtMercadoria"
        Me.txtMercadoria.Size = New System.Drawing.Size(548, 26)
        Me.txtMercadoria.TabIndex = 108
        '
        'lbSubTotal
        '
        Me.lbSubTotal.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lbSubTotal.BackColor = System.Drawing.Color.Transparent
        Me.lbSubTotal.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbSubTotal.Location = New System.Drawing.Point(5, 327)
        Me.lbSubTotal.Name = "lbSubTotal"
        Me.lbSubTotal.Size = New System.Drawing.Size(219, 19)
        Me.lbSubTotal.TabIndex = 177
        Me.lbSubTotal.Text = "Sub Total:  0,00"
        Me.lbSubTotal.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbTotalDescontoPromocao
        '
        Me.lbTotalDescontoPromocao.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lbTotalDescontoPromocao.BackColor = System.Drawing.Color.Transparent
        Me.lbTotalDescontoPromocao.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTotalDescontoPromocao.Location = New System.Drawing.Point(249, 327)
        Me.lbTotalDescontoPromocao.Name = "lbTotalDescontoPromocao"
        Me.lbTotalDescontoPromocao.Size = New System.Drawing.Size(281, 19)
        Me.lbTotalDescontoPromocao.TabIndex = 176
        Me.lbTotalDescontoPromocao.Text = "Desconto Promoção (-): 0,00"
        Me.lbTotalDescontoPromocao.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbValorItem
        '
        Me.lbValorItem.Font = New System.Drawing.Font("Tahoma", 12.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbValorItem.Location = New System.Drawing.Point(567, 37)
        Me.lbValorItem.Name = "lbValorItem"
        Me.lbValorItem.Size = New System.Drawing.Size(78, 23)
        Me.lbValorItem.TabIndex = 175
        Me.lbValorItem.Text = "0,00"
        Me.lbValorItem.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(4, 61)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(97, 18)
        Me.Label5.TabIndex = 113
        Me.Label5.Text = "Observação"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(550, 292)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(106, 18)
        Me.Label11.TabIndex = 104
        Me.Label11.Text = "Taxa Entrega"
        '
        'txtTaxadeEntrega
        '
        Me.txtTaxadeEntrega.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTaxadeEntrega.Location = New System.Drawing.Point(678, 288)
        Me.txtTaxadeEntrega.Name = "txtTaxadeEntrega"
        Me.txtTaxadeEntrega.Size = New System.Drawing.Size(67, 27)
        Me.txtTaxadeEntrega.TabIndex = 103
        Me.txtTaxadeEntrega.Text = "0,00"
        '
        'chClienteVemRetirar
        '
        Me.chClienteVemRetirar.AutoSize = True
        Me.chClienteVemRetirar.Location = New System.Drawing.Point(7, 298)
        Me.chClienteVemRetirar.Name = "chClienteVemRetirar"
        Me.chClienteVemRetirar.Size = New System.Drawing.Size(143, 17)
        Me.chClienteVemRetirar.TabIndex = 106
        Me.chClienteVemRetirar.Text = "Retirada pelo cliente"
        Me.chClienteVemRetirar.UseVisualStyleBackColor = True
        '
        'txtQuantidade
        '
        Me.txtQuantidade.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtQuantidade.Location = New System.Drawing.Point(656, 34)
        Me.txtQuantidade.Name = "txtQuantidade"
        Me.txtQuantidade.Size = New System.Drawing.Size(99, 26)
        Me.txtQuantidade.TabIndex = 109
        Me.txtQuantidade.Text = "1"
        Me.txtQuantidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lbQuantidade
        '
        Me.lbQuantidade.AutoSize = True
        Me.lbQuantidade.BackColor = System.Drawing.Color.Transparent
        Me.lbQuantidade.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbQuantidade.Location = New System.Drawing.Point(651, 13)
        Me.lbQuantidade.Name = "lbQuantidade"
        Me.lbQuantidade.Size = New System.Drawing.Size(94, 18)
        Me.lbQuantidade.TabIndex = 112
        Me.lbQuantidade.Text = "Quantidade"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(561, 13)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(84, 18)
        Me.Label2.TabIndex = 174
        Me.Label2.Text = "Preço"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(6, 13)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(67, 18)
        Me.Label3.TabIndex = 111
        Me.Label3.Text = "Produto"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chTaxadeEntrega
        '
        Me.chTaxadeEntrega.AutoSize = True
        Me.chTaxadeEntrega.Location = New System.Drawing.Point(7, 278)
        Me.chTaxadeEntrega.Name = "chTaxadeEntrega"
        Me.chTaxadeEntrega.Size = New System.Drawing.Size(181, 17)
        Me.chTaxadeEntrega.TabIndex = 102
        Me.chTaxadeEntrega.Text = "Não cobrar taxa de entrega"
        Me.chTaxadeEntrega.UseVisualStyleBackColor = True
        '
        'BgWorkerTelefoneChamado
        '
        '
        'ligacaoRecebidaNotify
        '
        Me.ligacaoRecebidaNotify.BalloonTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.ligacaoRecebidaNotify.BalloonTipText = "Teste notificacao"
        Me.ligacaoRecebidaNotify.BalloonTipTitle = "Teste"
        Me.ligacaoRecebidaNotify.Icon = CType(resources.GetObject("ligacaoRecebidaNotify.Icon"), System.Drawing.Icon)
        Me.ligacaoRecebidaNotify.Text = "NotifyIcon1"
        Me.ligacaoRecebidaNotify.Visible = True
        '
        'Timer1
        '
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
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DataGridViewTextBoxColumn5.DefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridViewTextBoxColumn5.HeaderText = "Qtd"
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.ReadOnly = True
        Me.DataGridViewTextBoxColumn5.Width = 80
        '
        'DataGridViewTextBoxColumn6
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DataGridViewTextBoxColumn6.DefaultCellStyle = DataGridViewCellStyle3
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
        Me.DataGridViewTextBoxColumn11.Width = 70
        '
        'DataGridViewTextBoxColumn12
        '
        Me.DataGridViewTextBoxColumn12.Frozen = True
        Me.DataGridViewTextBoxColumn12.HeaderText = "Telefone"
        Me.DataGridViewTextBoxColumn12.Name = "DataGridViewTextBoxColumn12"
        Me.DataGridViewTextBoxColumn12.ReadOnly = True
        Me.DataGridViewTextBoxColumn12.Width = 110
        '
        'pnlPrincipal
        '
        Me.pnlPrincipal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlPrincipal.Controls.Add(Me.pnLancamento)
        Me.pnlPrincipal.Controls.Add(Me.pnBotoes)
        Me.pnlPrincipal.Controls.Add(Me.pnMercadorias)
        Me.pnlPrincipal.Controls.Add(Me.pnFiltros)
        Me.pnlPrincipal.Controls.Add(Me.pnUltimoPedido)
        Me.pnlPrincipal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlPrincipal.Location = New System.Drawing.Point(0, 42)
        Me.pnlPrincipal.Name = "pnlPrincipal"
        Me.pnlPrincipal.Size = New System.Drawing.Size(995, 674)
        Me.pnlPrincipal.TabIndex = 39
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
        Me.barraTitulo.Size = New System.Drawing.Size(995, 42)
        Me.barraTitulo.TabIndex = 136
        Me.barraTitulo.Titulo = "Pedido Delivery - F6: Atualizar Cadastros | F10: Observações | F11: Acompanhament" &
    "os | F12: Gerenciamento Delivery | Alt+B: Bairros"
        Me.barraTitulo.TituloVideo = ""
        Me.barraTitulo.VisibleAjuda = Alrarel.BarraDeTitulo.ViewOptions.Automatic
        Me.barraTitulo.VisibleIcone = False
        Me.barraTitulo.VisibleMaximizar = False
        Me.barraTitulo.VisibleVideo = Alrarel.BarraDeTitulo.ViewOptions.Automatic
        '
        'frmBarDelivery
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(995, 716)
        Me.Controls.Add(Me.pnlPrincipal)
        Me.Controls.Add(Me.barraTitulo)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmBarDelivery"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Pedido Delivery - F6: Atualizar Cadastros | F10: Observações | F11: Acompanhame" &
    "ntos | F12: Gerenciamento Delivery | Alt + B: Bairros"
        Me.pnLancamento.ResumeLayout(False)
        Me.pnLancamento.PerformLayout()
        Me.gbIdentificacao.ResumeLayout(False)
        Me.gbIdentificacao.PerformLayout()
        Me.pnUltimoPedido.ResumeLayout(False)
        Me.pnUltimoPedido.PerformLayout()
        CType(Me.dgUltimoPedido, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnFiltros.ResumeLayout(False)
        Me.pnFiltros.PerformLayout()
        CType(Me.dgLigacoesRecebidas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnBotoes.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.gboxReimpressoes.ResumeLayout(False)
        Me.pnMercadorias.ResumeLayout(False)
        CType(Me.dgMercadorias, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.pnlPrincipal.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
