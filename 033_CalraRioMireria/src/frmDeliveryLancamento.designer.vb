Partial Class frmDeliveryLancamento
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDeliveryLancamento))
        Me.menuItemEditar = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuAcoesProduto = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.menuItemDetalhes = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuItemExcluir = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuItemCancelar = New System.Windows.Forms.ToolStripMenuItem()
        Me.barraTitulo = New Alrarel.BarraDeTitulo.BarraTitulo()
        Me.TableLayoutContent = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutCliente = New System.Windows.Forms.TableLayoutPanel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TableLayoutClienteContent = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutClienteEndereco = New System.Windows.Forms.TableLayoutPanel()
        Me.pnLabelReferenciaObservacao = New System.Windows.Forms.Panel()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.pnReferenciaObservacao = New System.Windows.Forms.Panel()
        Me.TextObservacao = New System.Windows.Forms.TextBox()
        Me.txtClientePontoReferencia = New System.Windows.Forms.TextBox()
        Me.btnEditarEntrega = New System.Windows.Forms.Button()
        Me.txtClienteEndereco = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TableLayoutClienteDados = New System.Windows.Forms.TableLayoutPanel()
        Me.btnClientePesquisar = New System.Windows.Forms.Button()
        Me.btnClienteEditar = New System.Windows.Forms.Button()
        Me.btnClienteNovo = New System.Windows.Forms.Button()
        Me.txtClienteNome = New System.Windows.Forms.TextBox()
        Me.txtClienteCpf = New System.Windows.Forms.TextBox()
        Me.lblClienteCpf = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TableLayoutItens = New System.Windows.Forms.TableLayoutPanel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TableLayoutItensContent = New System.Windows.Forms.TableLayoutPanel()
        Me.dataGridItens = New System.Windows.Forms.DataGridView()
        Me.TableLayoutItensProduto = New System.Windows.Forms.TableLayoutPanel()
        Me.txtProdutoCodigo = New System.Windows.Forms.TextBox()
        Me.lblCodigoExibicao = New System.Windows.Forms.Label()
        Me.cbxProdutoTabelaPreco = New System.Windows.Forms.ComboBox()
        Me.lblProdutoTabelaPreco = New System.Windows.Forms.Label()
        Me.btnBalanca = New System.Windows.Forms.Button()
        Me.btnUltimoPedido = New System.Windows.Forms.Button()
        Me.btnProdutoPesquisa = New System.Windows.Forms.Button()
        Me.txtProduto = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtProdutoPreco = New CalraRio.Mireria.NumberTextBox()
        Me.txtProdutoQuantidade = New CalraRio.Mireria.NumberTextBox()
        Me.lblTara = New System.Windows.Forms.Label()
        Me.txtTara = New System.Windows.Forms.TextBox()
        Me.TableLayoutFechamento = New System.Windows.Forms.TableLayoutPanel()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.TableLayoutFechamentoContent = New System.Windows.Forms.TableLayoutPanel()
        Me.FlowLayoutFechamentoBotoes = New System.Windows.Forms.FlowLayoutPanel()
        Me.btnFinalizar = New System.Windows.Forms.Button()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.TableLayoutFechamentoTotais = New System.Windows.Forms.TableLayoutPanel()
        Me.btnTaxaEntrega = New System.Windows.Forms.Button()
        Me.lblTroco = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtTrocoPara = New CalraRio.Mireria.NumberTextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.checkBoxRetirada = New System.Windows.Forms.CheckBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.lblTotal = New System.Windows.Forms.Label()
        Me.lblDesconto = New System.Windows.Forms.Label()
        Me.lblSubTotal = New System.Windows.Forms.Label()
        Me.checkBoxTaxaEntrega = New System.Windows.Forms.CheckBox()
        Me.txtTaxaEntregaValor = New CalraRio.Mireria.NumberTextBox()
        Me.cbxFormaPagamento = New System.Windows.Forms.ComboBox()
        Me.TableLayoutAtendente = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutAtendenteContent = New System.Windows.Forms.TableLayoutPanel()
        Me.txtAtendenteCodigo = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.lblAtentendenteNome = New System.Windows.Forms.Label()
        Me.lblDataHora = New System.Windows.Forms.Label()
        Me.lblNumeroPedido = New System.Windows.Forms.Label()
        Me.TableLayoutMain = New System.Windows.Forms.TableLayoutPanel()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtClienteTelefone = New System.Windows.Forms.MaskedTextBox()
        Me.ContextMenuAcoesProduto.SuspendLayout()
        Me.TableLayoutContent.SuspendLayout()
        Me.TableLayoutCliente.SuspendLayout()
        Me.TableLayoutClienteContent.SuspendLayout()
        Me.TableLayoutClienteEndereco.SuspendLayout()
        Me.pnLabelReferenciaObservacao.SuspendLayout()
        Me.pnReferenciaObservacao.SuspendLayout()
        Me.TableLayoutClienteDados.SuspendLayout()
        Me.TableLayoutItens.SuspendLayout()
        Me.TableLayoutItensContent.SuspendLayout()
        CType(Me.dataGridItens, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutItensProduto.SuspendLayout()
        Me.TableLayoutFechamento.SuspendLayout()
        Me.TableLayoutFechamentoContent.SuspendLayout()
        Me.FlowLayoutFechamentoBotoes.SuspendLayout()
        Me.TableLayoutFechamentoTotais.SuspendLayout()
        Me.TableLayoutAtendente.SuspendLayout()
        Me.TableLayoutAtendenteContent.SuspendLayout()
        Me.TableLayoutMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'menuItemEditar
        '
        Me.menuItemEditar.Name = "menuItemEditar"
        Me.menuItemEditar.Size = New System.Drawing.Size(156, 22)
        Me.menuItemEditar.Text = "[F10] - Editar"
        '
        'ContextMenuAcoesProduto
        '
        Me.ContextMenuAcoesProduto.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ContextMenuAcoesProduto.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuItemDetalhes, Me.menuItemEditar, Me.menuItemExcluir, Me.menuItemCancelar})
        Me.ContextMenuAcoesProduto.Name = "cmsDetalhesItens"
        Me.ContextMenuAcoesProduto.Size = New System.Drawing.Size(157, 92)
        '
        'menuItemDetalhes
        '
        Me.menuItemDetalhes.Name = "menuItemDetalhes"
        Me.menuItemDetalhes.Size = New System.Drawing.Size(156, 22)
        Me.menuItemDetalhes.Text = "[F11] - Detalhes"
        '
        'menuItemExcluir
        '
        Me.menuItemExcluir.Name = "menuItemExcluir"
        Me.menuItemExcluir.Size = New System.Drawing.Size(156, 22)
        Me.menuItemExcluir.Text = "[-] - Excluir"
        '
        'menuItemCancelar
        '
        Me.menuItemCancelar.Name = "menuItemCancelar"
        Me.menuItemCancelar.Size = New System.Drawing.Size(156, 22)
        Me.menuItemCancelar.Text = "[-] - Cancelar"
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
        Me.barraTitulo.Size = New System.Drawing.Size(860, 40)
        Me.barraTitulo.TabIndex = 1
        Me.barraTitulo.TabStop = False
        Me.barraTitulo.Titulo = "Pedido Delivery - F6 - Atualizar Cadastro | Alt+N: Cadastrar Cliente | Alt+C: Edi" &
    "tar Cliente | Alt + D: Desconto"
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
        Me.TableLayoutContent.Controls.Add(Me.TableLayoutCliente, 0, 1)
        Me.TableLayoutContent.Controls.Add(Me.TableLayoutItens, 0, 2)
        Me.TableLayoutContent.Controls.Add(Me.TableLayoutFechamento, 0, 3)
        Me.TableLayoutContent.Controls.Add(Me.TableLayoutAtendente, 0, 0)
        Me.TableLayoutContent.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutContent.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TableLayoutContent.Location = New System.Drawing.Point(4, 45)
        Me.TableLayoutContent.Name = "TableLayoutContent"
        Me.TableLayoutContent.RowCount = 4
        Me.TableLayoutContent.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutContent.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutContent.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutContent.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutContent.Size = New System.Drawing.Size(854, 611)
        Me.TableLayoutContent.TabIndex = 1
        '
        'TableLayoutCliente
        '
        Me.TableLayoutCliente.AutoSize = True
        Me.TableLayoutCliente.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.TableLayoutCliente.ColumnCount = 1
        Me.TableLayoutCliente.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutCliente.Controls.Add(Me.Label3, 0, 0)
        Me.TableLayoutCliente.Controls.Add(Me.TableLayoutClienteContent, 0, 1)
        Me.TableLayoutCliente.Dock = System.Windows.Forms.DockStyle.Top
        Me.TableLayoutCliente.Location = New System.Drawing.Point(3, 41)
        Me.TableLayoutCliente.Name = "TableLayoutCliente"
        Me.TableLayoutCliente.RowCount = 2
        Me.TableLayoutCliente.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 18.0!))
        Me.TableLayoutCliente.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutCliente.Size = New System.Drawing.Size(848, 167)
        Me.TableLayoutCliente.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Silver
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(1, 1)
        Me.Label3.Margin = New System.Windows.Forms.Padding(0)
        Me.Label3.Name = "Label3"
        Me.Label3.Padding = New System.Windows.Forms.Padding(5, 0, 0, 2)
        Me.Label3.Size = New System.Drawing.Size(846, 18)
        Me.Label3.TabIndex = 120
        Me.Label3.Text = "(1) - Dados do Cliente"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TableLayoutClienteContent
        '
        Me.TableLayoutClienteContent.AutoSize = True
        Me.TableLayoutClienteContent.ColumnCount = 1
        Me.TableLayoutClienteContent.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutClienteContent.Controls.Add(Me.TableLayoutClienteEndereco, 0, 1)
        Me.TableLayoutClienteContent.Controls.Add(Me.TableLayoutClienteDados, 0, 0)
        Me.TableLayoutClienteContent.Dock = System.Windows.Forms.DockStyle.Top
        Me.TableLayoutClienteContent.Location = New System.Drawing.Point(2, 21)
        Me.TableLayoutClienteContent.Margin = New System.Windows.Forms.Padding(1)
        Me.TableLayoutClienteContent.Name = "TableLayoutClienteContent"
        Me.TableLayoutClienteContent.RowCount = 2
        Me.TableLayoutClienteContent.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutClienteContent.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutClienteContent.Size = New System.Drawing.Size(844, 144)
        Me.TableLayoutClienteContent.TabIndex = 1
        '
        'TableLayoutClienteEndereco
        '
        Me.TableLayoutClienteEndereco.AutoSize = True
        Me.TableLayoutClienteEndereco.ColumnCount = 2
        Me.TableLayoutClienteEndereco.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutClienteEndereco.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutClienteEndereco.Controls.Add(Me.pnLabelReferenciaObservacao, 0, 2)
        Me.TableLayoutClienteEndereco.Controls.Add(Me.pnReferenciaObservacao, 0, 3)
        Me.TableLayoutClienteEndereco.Controls.Add(Me.btnEditarEntrega, 1, 1)
        Me.TableLayoutClienteEndereco.Controls.Add(Me.txtClienteEndereco, 0, 1)
        Me.TableLayoutClienteEndereco.Controls.Add(Me.Label9, 0, 0)
        Me.TableLayoutClienteEndereco.Dock = System.Windows.Forms.DockStyle.Top
        Me.TableLayoutClienteEndereco.Location = New System.Drawing.Point(2, 50)
        Me.TableLayoutClienteEndereco.Margin = New System.Windows.Forms.Padding(2, 1, 2, 2)
        Me.TableLayoutClienteEndereco.Name = "TableLayoutClienteEndereco"
        Me.TableLayoutClienteEndereco.RowCount = 4
        Me.TableLayoutClienteEndereco.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 18.0!))
        Me.TableLayoutClienteEndereco.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutClienteEndereco.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 18.0!))
        Me.TableLayoutClienteEndereco.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutClienteEndereco.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutClienteEndereco.Size = New System.Drawing.Size(840, 92)
        Me.TableLayoutClienteEndereco.TabIndex = 2
        '
        'pnLabelReferenciaObservacao
        '
        Me.TableLayoutClienteEndereco.SetColumnSpan(Me.pnLabelReferenciaObservacao, 2)
        Me.pnLabelReferenciaObservacao.Controls.Add(Me.Label7)
        Me.pnLabelReferenciaObservacao.Controls.Add(Me.Label20)
        Me.pnLabelReferenciaObservacao.Location = New System.Drawing.Point(0, 46)
        Me.pnLabelReferenciaObservacao.Margin = New System.Windows.Forms.Padding(0)
        Me.pnLabelReferenciaObservacao.Name = "pnLabelReferenciaObservacao"
        Me.pnLabelReferenciaObservacao.Size = New System.Drawing.Size(840, 18)
        Me.pnLabelReferenciaObservacao.TabIndex = 3
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(495, 3)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(135, 13)
        Me.Label7.TabIndex = 116
        Me.Label7.Text = "Observação do pedido:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label20
        '
        Me.Label20.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(1, 1)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(124, 13)
        Me.Label20.TabIndex = 115
        Me.Label20.Text = "Ponto de Referência:"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnReferenciaObservacao
        '
        Me.TableLayoutClienteEndereco.SetColumnSpan(Me.pnReferenciaObservacao, 2)
        Me.pnReferenciaObservacao.Controls.Add(Me.TextObservacao)
        Me.pnReferenciaObservacao.Controls.Add(Me.txtClientePontoReferencia)
        Me.pnReferenciaObservacao.Location = New System.Drawing.Point(0, 64)
        Me.pnReferenciaObservacao.Margin = New System.Windows.Forms.Padding(0)
        Me.pnReferenciaObservacao.Name = "pnReferenciaObservacao"
        Me.pnReferenciaObservacao.Size = New System.Drawing.Size(840, 24)
        Me.pnReferenciaObservacao.TabIndex = 3
        Me.pnReferenciaObservacao.TabStop = True
        '
        'TextObservacao
        '
        Me.TextObservacao.Cursor = System.Windows.Forms.Cursors.Default
        Me.TextObservacao.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextObservacao.Location = New System.Drawing.Point(498, 2)
        Me.TextObservacao.Margin = New System.Windows.Forms.Padding(0)
        Me.TextObservacao.Name = "TextObservacao"
        Me.TextObservacao.Size = New System.Drawing.Size(339, 22)
        Me.TextObservacao.TabIndex = 5
        '
        'txtClientePontoReferencia
        '
        Me.txtClientePontoReferencia.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtClientePontoReferencia.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtClientePontoReferencia.Location = New System.Drawing.Point(4, 2)
        Me.txtClientePontoReferencia.Margin = New System.Windows.Forms.Padding(0)
        Me.txtClientePontoReferencia.Name = "txtClientePontoReferencia"
        Me.txtClientePontoReferencia.Size = New System.Drawing.Size(487, 22)
        Me.txtClientePontoReferencia.TabIndex = 4
        '
        'btnEditarEntrega
        '
        Me.btnEditarEntrega.BackColor = System.Drawing.Color.White
        Me.btnEditarEntrega.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnEditarEntrega.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnEditarEntrega.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnEditarEntrega.ForeColor = System.Drawing.Color.White
        Me.btnEditarEntrega.Image = My.Resources.Resources.delivery_editar_pedido1
        Me.btnEditarEntrega.Location = New System.Drawing.Point(811, 18)
        Me.btnEditarEntrega.Margin = New System.Windows.Forms.Padding(0, 0, 1, 1)
        Me.btnEditarEntrega.Name = "btnEditarEntrega"
        Me.btnEditarEntrega.Size = New System.Drawing.Size(28, 26)
        Me.btnEditarEntrega.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.btnEditarEntrega, "[Alt+E] - Editar Endereço de Entrega")
        Me.btnEditarEntrega.UseVisualStyleBackColor = False
        '
        'txtClienteEndereco
        '
        Me.txtClienteEndereco.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtClienteEndereco.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtClienteEndereco.Location = New System.Drawing.Point(3, 21)
        Me.txtClienteEndereco.Name = "txtClienteEndereco"
        Me.txtClienteEndereco.ReadOnly = True
        Me.txtClienteEndereco.Size = New System.Drawing.Size(805, 22)
        Me.txtClienteEndereco.TabIndex = 1
        Me.txtClienteEndereco.TabStop = False
        '
        'Label9
        '
        Me.Label9.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(3, 5)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(170, 13)
        Me.Label9.TabIndex = 113
        Me.Label9.Text = "Endereço de Entrega (Alt+E):"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TableLayoutClienteDados
        '
        Me.TableLayoutClienteDados.AutoSize = True
        Me.TableLayoutClienteDados.ColumnCount = 6
        Me.TableLayoutClienteDados.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutClienteDados.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutClienteDados.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutClienteDados.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutClienteDados.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutClienteDados.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutClienteDados.Controls.Add(Me.btnClientePesquisar, 3, 1)
        Me.TableLayoutClienteDados.Controls.Add(Me.btnClienteEditar, 4, 1)
        Me.TableLayoutClienteDados.Controls.Add(Me.btnClienteNovo, 5, 1)
        Me.TableLayoutClienteDados.Controls.Add(Me.txtClienteNome, 2, 1)
        Me.TableLayoutClienteDados.Controls.Add(Me.txtClienteCpf, 0, 1)
        Me.TableLayoutClienteDados.Controls.Add(Me.lblClienteCpf, 0, 0)
        Me.TableLayoutClienteDados.Controls.Add(Me.Label2, 1, 0)
        Me.TableLayoutClienteDados.Controls.Add(Me.Label6, 2, 0)
        Me.TableLayoutClienteDados.Controls.Add(Me.txtClienteTelefone, 1, 1)
        Me.TableLayoutClienteDados.Dock = System.Windows.Forms.DockStyle.Top
        Me.TableLayoutClienteDados.Location = New System.Drawing.Point(2, 2)
        Me.TableLayoutClienteDados.Margin = New System.Windows.Forms.Padding(2, 2, 2, 1)
        Me.TableLayoutClienteDados.Name = "TableLayoutClienteDados"
        Me.TableLayoutClienteDados.RowCount = 2
        Me.TableLayoutClienteDados.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 18.0!))
        Me.TableLayoutClienteDados.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutClienteDados.Size = New System.Drawing.Size(840, 46)
        Me.TableLayoutClienteDados.TabIndex = 1
        '
        'btnClientePesquisar
        '
        Me.btnClientePesquisar.BackColor = System.Drawing.Color.White
        Me.btnClientePesquisar.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnClientePesquisar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClientePesquisar.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnClientePesquisar.ForeColor = System.Drawing.Color.White
        Me.btnClientePesquisar.Image = My.Resources.Resources.delivery_pesquisa_21_space
        Me.btnClientePesquisar.Location = New System.Drawing.Point(755, 18)
        Me.btnClientePesquisar.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.btnClientePesquisar.Name = "btnClientePesquisar"
        Me.btnClientePesquisar.Size = New System.Drawing.Size(28, 25)
        Me.btnClientePesquisar.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.btnClientePesquisar, "[Alt+P] - Pesquisar Cliente")
        Me.btnClientePesquisar.UseVisualStyleBackColor = False
        '
        'btnClienteEditar
        '
        Me.btnClienteEditar.BackColor = System.Drawing.Color.White
        Me.btnClienteEditar.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnClienteEditar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClienteEditar.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnClienteEditar.ForeColor = System.Drawing.Color.White
        Me.btnClienteEditar.Image = My.Resources.Resources.delivery_cliente_edit_21
        Me.btnClienteEditar.Location = New System.Drawing.Point(783, 18)
        Me.btnClienteEditar.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.btnClienteEditar.Name = "btnClienteEditar"
        Me.btnClienteEditar.Size = New System.Drawing.Size(28, 25)
        Me.btnClienteEditar.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.btnClienteEditar, "[Alt+C] - Editar Cliente")
        Me.btnClienteEditar.UseVisualStyleBackColor = False
        '
        'btnClienteNovo
        '
        Me.btnClienteNovo.BackColor = System.Drawing.Color.White
        Me.btnClienteNovo.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnClienteNovo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClienteNovo.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnClienteNovo.ForeColor = System.Drawing.Color.White
        Me.btnClienteNovo.Image = My.Resources.Resources.delivery_novo_21
        Me.btnClienteNovo.Location = New System.Drawing.Point(811, 18)
        Me.btnClienteNovo.Margin = New System.Windows.Forms.Padding(0, 0, 1, 1)
        Me.btnClienteNovo.Name = "btnClienteNovo"
        Me.btnClienteNovo.Size = New System.Drawing.Size(28, 25)
        Me.btnClienteNovo.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.btnClienteNovo, "[Alt+N] - Novo Cliente")
        Me.btnClienteNovo.UseVisualStyleBackColor = False
        '
        'txtClienteNome
        '
        Me.txtClienteNome.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtClienteNome.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtClienteNome.Location = New System.Drawing.Point(271, 21)
        Me.txtClienteNome.Name = "txtClienteNome"
        Me.txtClienteNome.ReadOnly = True
        Me.txtClienteNome.Size = New System.Drawing.Size(481, 22)
        Me.txtClienteNome.TabIndex = 3
        '
        'txtClienteCpf
        '
        Me.txtClienteCpf.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtClienteCpf.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtClienteCpf.Location = New System.Drawing.Point(3, 21)
        Me.txtClienteCpf.Name = "txtClienteCpf"
        Me.txtClienteCpf.ReadOnly = True
        Me.txtClienteCpf.Size = New System.Drawing.Size(115, 22)
        Me.txtClienteCpf.TabIndex = 1
        Me.txtClienteCpf.TabStop = False
        '
        'lblClienteCpf
        '
        Me.lblClienteCpf.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblClienteCpf.AutoSize = True
        Me.lblClienteCpf.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblClienteCpf.Location = New System.Drawing.Point(3, 5)
        Me.lblClienteCpf.Name = "lblClienteCpf"
        Me.lblClienteCpf.Size = New System.Drawing.Size(30, 13)
        Me.lblClienteCpf.TabIndex = 109
        Me.lblClienteCpf.Text = "CPF:"
        Me.lblClienteCpf.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(124, 5)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(59, 13)
        Me.Label2.TabIndex = 112
        Me.Label2.Text = "Telefone:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(271, 5)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(94, 13)
        Me.Label6.TabIndex = 117
        Me.Label6.Text = "Cliente (Alt+P):"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TableLayoutItens
        '
        Me.TableLayoutItens.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.TableLayoutItens.ColumnCount = 1
        Me.TableLayoutItens.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutItens.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutItens.Controls.Add(Me.Label4, 0, 0)
        Me.TableLayoutItens.Controls.Add(Me.TableLayoutItensContent, 0, 1)
        Me.TableLayoutItens.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutItens.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TableLayoutItens.Location = New System.Drawing.Point(3, 214)
        Me.TableLayoutItens.Name = "TableLayoutItens"
        Me.TableLayoutItens.RowCount = 2
        Me.TableLayoutItens.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 18.0!))
        Me.TableLayoutItens.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutItens.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutItens.Size = New System.Drawing.Size(848, 219)
        Me.TableLayoutItens.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Silver
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(1, 1)
        Me.Label4.Margin = New System.Windows.Forms.Padding(0)
        Me.Label4.Name = "Label4"
        Me.Label4.Padding = New System.Windows.Forms.Padding(5, 0, 0, 2)
        Me.Label4.Size = New System.Drawing.Size(846, 18)
        Me.Label4.TabIndex = 121
        Me.Label4.Text = "(2) - Itens do Pedido"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TableLayoutItensContent
        '
        Me.TableLayoutItensContent.ColumnCount = 1
        Me.TableLayoutItensContent.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutItensContent.Controls.Add(Me.dataGridItens, 0, 1)
        Me.TableLayoutItensContent.Controls.Add(Me.TableLayoutItensProduto, 0, 0)
        Me.TableLayoutItensContent.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutItensContent.Location = New System.Drawing.Point(1, 21)
        Me.TableLayoutItensContent.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.TableLayoutItensContent.Name = "TableLayoutItensContent"
        Me.TableLayoutItensContent.RowCount = 2
        Me.TableLayoutItensContent.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutItensContent.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutItensContent.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutItensContent.Size = New System.Drawing.Size(846, 196)
        Me.TableLayoutItensContent.TabIndex = 1
        '
        'dataGridItens
        '
        Me.dataGridItens.AllowUserToAddRows = False
        Me.dataGridItens.AllowUserToDeleteRows = False
        Me.dataGridItens.AllowUserToResizeRows = False
        Me.dataGridItens.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dataGridItens.BackgroundColor = System.Drawing.Color.White
        Me.dataGridItens.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dataGridItens.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dataGridItens.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dataGridItens.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dataGridItens.GridColor = System.Drawing.Color.Gray
        Me.dataGridItens.Location = New System.Drawing.Point(0, 50)
        Me.dataGridItens.Margin = New System.Windows.Forms.Padding(0)
        Me.dataGridItens.MultiSelect = False
        Me.dataGridItens.Name = "dataGridItens"
        Me.dataGridItens.ReadOnly = True
        Me.dataGridItens.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dataGridItens.RowHeadersVisible = False
        Me.dataGridItens.RowHeadersWidth = 51
        Me.dataGridItens.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dataGridItens.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dataGridItens.Size = New System.Drawing.Size(846, 146)
        Me.dataGridItens.TabIndex = 2
        '
        'TableLayoutItensProduto
        '
        Me.TableLayoutItensProduto.AutoSize = True
        Me.TableLayoutItensProduto.ColumnCount = 9
        Me.TableLayoutItensProduto.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutItensProduto.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.TableLayoutItensProduto.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutItensProduto.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutItensProduto.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutItensProduto.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.TableLayoutItensProduto.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutItensProduto.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutItensProduto.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutItensProduto.Controls.Add(Me.txtProdutoCodigo, 1, 1)
        Me.TableLayoutItensProduto.Controls.Add(Me.lblCodigoExibicao, 1, 0)
        Me.TableLayoutItensProduto.Controls.Add(Me.cbxProdutoTabelaPreco, 0, 1)
        Me.TableLayoutItensProduto.Controls.Add(Me.lblProdutoTabelaPreco, 0, 0)
        Me.TableLayoutItensProduto.Controls.Add(Me.btnBalanca, 6, 1)
        Me.TableLayoutItensProduto.Controls.Add(Me.btnUltimoPedido, 4, 1)
        Me.TableLayoutItensProduto.Controls.Add(Me.btnProdutoPesquisa, 3, 1)
        Me.TableLayoutItensProduto.Controls.Add(Me.txtProduto, 2, 1)
        Me.TableLayoutItensProduto.Controls.Add(Me.Label1, 2, 0)
        Me.TableLayoutItensProduto.Controls.Add(Me.Label5, 8, 0)
        Me.TableLayoutItensProduto.Controls.Add(Me.Label8, 7, 0)
        Me.TableLayoutItensProduto.Controls.Add(Me.txtProdutoPreco, 8, 1)
        Me.TableLayoutItensProduto.Controls.Add(Me.txtProdutoQuantidade, 7, 1)
        Me.TableLayoutItensProduto.Controls.Add(Me.lblTara, 5, 0)
        Me.TableLayoutItensProduto.Controls.Add(Me.txtTara, 5, 1)
        Me.TableLayoutItensProduto.Dock = System.Windows.Forms.DockStyle.Top
        Me.TableLayoutItensProduto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TableLayoutItensProduto.Location = New System.Drawing.Point(3, 2)
        Me.TableLayoutItensProduto.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.TableLayoutItensProduto.Name = "TableLayoutItensProduto"
        Me.TableLayoutItensProduto.RowCount = 2
        Me.TableLayoutItensProduto.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 18.0!))
        Me.TableLayoutItensProduto.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutItensProduto.Size = New System.Drawing.Size(840, 46)
        Me.TableLayoutItensProduto.TabIndex = 1
        '
        'txtProdutoCodigo
        '
        Me.txtProdutoCodigo.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtProdutoCodigo.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtProdutoCodigo.Location = New System.Drawing.Point(131, 21)
        Me.txtProdutoCodigo.Name = "txtProdutoCodigo"
        Me.txtProdutoCodigo.Size = New System.Drawing.Size(74, 22)
        Me.txtProdutoCodigo.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.txtProdutoCodigo, "*Digite o código ou parte da descrição do produto e dê enter." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "*Digite um" &
        "a quantidade em seguida a tecla [*] para alterar a quantidade." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "[F7] - Pesquisar Produto")
        '
        'lblCodigoExibicao
        '
        Me.lblCodigoExibicao.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblCodigoExibicao.AutoSize = True
        Me.lblCodigoExibicao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCodigoExibicao.Location = New System.Drawing.Point(131, 5)
        Me.lblCodigoExibicao.Name = "lblCodigoExibicao"
        Me.lblCodigoExibicao.Size = New System.Drawing.Size(48, 13)
        Me.lblCodigoExibicao.TabIndex = 125
        Me.lblCodigoExibicao.Text = "Código:"
        Me.lblCodigoExibicao.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbxProdutoTabelaPreco
        '
        Me.cbxProdutoTabelaPreco.Dock = System.Windows.Forms.DockStyle.Top
        Me.cbxProdutoTabelaPreco.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxProdutoTabelaPreco.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbxProdutoTabelaPreco.FormattingEnabled = True
        Me.cbxProdutoTabelaPreco.Items.AddRange(New Object() {"A - Preço A", "B - Preço B", "C - Preço C"})
        Me.cbxProdutoTabelaPreco.Location = New System.Drawing.Point(3, 21)
        Me.cbxProdutoTabelaPreco.Name = "cbxProdutoTabelaPreco"
        Me.cbxProdutoTabelaPreco.Size = New System.Drawing.Size(122, 22)
        Me.cbxProdutoTabelaPreco.TabIndex = 1
        '
        'lblProdutoTabelaPreco
        '
        Me.lblProdutoTabelaPreco.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblProdutoTabelaPreco.AutoSize = True
        Me.lblProdutoTabelaPreco.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProdutoTabelaPreco.Location = New System.Drawing.Point(3, 5)
        Me.lblProdutoTabelaPreco.Name = "lblProdutoTabelaPreco"
        Me.lblProdutoTabelaPreco.Size = New System.Drawing.Size(100, 13)
        Me.lblProdutoTabelaPreco.TabIndex = 124
        Me.lblProdutoTabelaPreco.Text = "Tabela de Preço:"
        Me.lblProdutoTabelaPreco.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnBalanca
        '
        Me.btnBalanca.BackColor = System.Drawing.Color.White
        Me.btnBalanca.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnBalanca.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnBalanca.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnBalanca.ForeColor = System.Drawing.Color.White
        Me.btnBalanca.Image = My.Resources.Resources.delivery_balanca_21
        Me.btnBalanca.Location = New System.Drawing.Point(621, 18)
        Me.btnBalanca.Margin = New System.Windows.Forms.Padding(0, 0, 1, 1)
        Me.btnBalanca.Name = "btnBalanca"
        Me.btnBalanca.Size = New System.Drawing.Size(28, 25)
        Me.btnBalanca.TabIndex = 7
        Me.btnBalanca.TabStop = False
        Me.ToolTip1.SetToolTip(Me.btnBalanca, "[F5] - Capturar Peso da Balança")
        Me.btnBalanca.UseVisualStyleBackColor = False
        '
        'btnUltimoPedido
        '
        Me.btnUltimoPedido.BackColor = System.Drawing.Color.White
        Me.btnUltimoPedido.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnUltimoPedido.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnUltimoPedido.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnUltimoPedido.ForeColor = System.Drawing.Color.White
        Me.btnUltimoPedido.Image = My.Resources.Resources.delivery_prancheta_21
        Me.btnUltimoPedido.Location = New System.Drawing.Point(512, 18)
        Me.btnUltimoPedido.Margin = New System.Windows.Forms.Padding(0, 0, 1, 1)
        Me.btnUltimoPedido.Name = "btnUltimoPedido"
        Me.btnUltimoPedido.Size = New System.Drawing.Size(28, 25)
        Me.btnUltimoPedido.TabIndex = 5
        Me.btnUltimoPedido.TabStop = False
        Me.ToolTip1.SetToolTip(Me.btnUltimoPedido, "[Alt+U] - Carregar Último Pedido")
        Me.btnUltimoPedido.UseVisualStyleBackColor = False
        '
        'btnProdutoPesquisa
        '
        Me.btnProdutoPesquisa.BackColor = System.Drawing.Color.White
        Me.btnProdutoPesquisa.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnProdutoPesquisa.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnProdutoPesquisa.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnProdutoPesquisa.ForeColor = System.Drawing.Color.White
        Me.btnProdutoPesquisa.Image = My.Resources.Resources.delivery_pesquisa_21_space
        Me.btnProdutoPesquisa.Location = New System.Drawing.Point(484, 18)
        Me.btnProdutoPesquisa.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.btnProdutoPesquisa.Name = "btnProdutoPesquisa"
        Me.btnProdutoPesquisa.Size = New System.Drawing.Size(28, 25)
        Me.btnProdutoPesquisa.TabIndex = 4
        Me.btnProdutoPesquisa.TabStop = False
        Me.ToolTip1.SetToolTip(Me.btnProdutoPesquisa, "[F7] - Pesquisar Produto")
        Me.btnProdutoPesquisa.UseVisualStyleBackColor = False
        '
        'txtProduto
        '
        Me.txtProduto.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtProduto.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtProduto.Location = New System.Drawing.Point(211, 21)
        Me.txtProduto.Name = "txtProduto"
        Me.txtProduto.ReadOnly = True
        Me.txtProduto.Size = New System.Drawing.Size(270, 22)
        Me.txtProduto.TabIndex = 3
        Me.txtProduto.TabStop = False
        Me.ToolTip1.SetToolTip(Me.txtProduto, "[F7] - Pesquisar Produto")
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(211, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(78, 13)
        Me.Label1.TabIndex = 113
        Me.Label1.Text = "Produto(F7):"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(795, 5)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(42, 13)
        Me.Label5.TabIndex = 114
        Me.Label5.Text = "Preço:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label8
        '
        Me.Label8.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(653, 5)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(98, 13)
        Me.Label8.TabIndex = 115
        Me.Label8.Text = "Quantidade(F5):"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtProdutoPreco
        '
        Me.txtProdutoPreco.AllowComma = False
        Me.txtProdutoPreco.CurrencyDigits = 2
        Me.txtProdutoPreco.DefaultValue = Nothing
        Me.txtProdutoPreco.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtProdutoPreco.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtProdutoPreco.Location = New System.Drawing.Point(757, 21)
        Me.txtProdutoPreco.MaxLength = 8
        Me.txtProdutoPreco.Name = "txtProdutoPreco"
        Me.txtProdutoPreco.ReadOnly = True
        Me.txtProdutoPreco.Size = New System.Drawing.Size(80, 22)
        Me.txtProdutoPreco.TabIndex = 8
        Me.txtProdutoPreco.TabStop = False
        Me.txtProdutoPreco.Text = "0,00"
        Me.txtProdutoPreco.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtProdutoPreco.TypeMasked = CalraRio.Mireria.NumberTextBox.TypeMasked_Enum.Currency
        '
        'txtProdutoQuantidade
        '
        Me.txtProdutoQuantidade.AllowComma = True
        Me.txtProdutoQuantidade.CurrencyDigits = 3
        Me.txtProdutoQuantidade.DefaultValue = "1"
        Me.txtProdutoQuantidade.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtProdutoQuantidade.Location = New System.Drawing.Point(653, 21)
        Me.txtProdutoQuantidade.MaxLength = 7
        Me.txtProdutoQuantidade.Name = "txtProdutoQuantidade"
        Me.txtProdutoQuantidade.Size = New System.Drawing.Size(80, 22)
        Me.txtProdutoQuantidade.TabIndex = 6
        Me.txtProdutoQuantidade.Text = "1"
        Me.txtProdutoQuantidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtProdutoQuantidade.TypeMasked = CalraRio.Mireria.NumberTextBox.TypeMasked_Enum.Number
        '
        'lblTara
        '
        Me.lblTara.AutoSize = True
        Me.lblTara.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTara.Location = New System.Drawing.Point(544, 0)
        Me.lblTara.Name = "lblTara"
        Me.lblTara.Size = New System.Drawing.Size(33, 13)
        Me.lblTara.TabIndex = 126
        Me.lblTara.Text = "Tara"
        '
        'txtTara
        '
        Me.txtTara.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTara.Location = New System.Drawing.Point(544, 21)
        Me.txtTara.Name = "txtTara"
        Me.txtTara.ReadOnly = True
        Me.txtTara.Size = New System.Drawing.Size(74, 22)
        Me.txtTara.TabIndex = 127
        Me.txtTara.TabStop = False
        '
        'TableLayoutFechamento
        '
        Me.TableLayoutFechamento.AutoSize = True
        Me.TableLayoutFechamento.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.TableLayoutFechamento.ColumnCount = 1
        Me.TableLayoutFechamento.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutFechamento.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutFechamento.Controls.Add(Me.Label19, 0, 0)
        Me.TableLayoutFechamento.Controls.Add(Me.TableLayoutFechamentoContent, 0, 1)
        Me.TableLayoutFechamento.Dock = System.Windows.Forms.DockStyle.Top
        Me.TableLayoutFechamento.Location = New System.Drawing.Point(3, 439)
        Me.TableLayoutFechamento.Name = "TableLayoutFechamento"
        Me.TableLayoutFechamento.RowCount = 2
        Me.TableLayoutFechamento.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 18.0!))
        Me.TableLayoutFechamento.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutFechamento.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutFechamento.Size = New System.Drawing.Size(848, 169)
        Me.TableLayoutFechamento.TabIndex = 4
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.Color.Silver
        Me.Label19.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(1, 1)
        Me.Label19.Margin = New System.Windows.Forms.Padding(0)
        Me.Label19.Name = "Label19"
        Me.Label19.Padding = New System.Windows.Forms.Padding(5, 0, 0, 2)
        Me.Label19.Size = New System.Drawing.Size(846, 18)
        Me.Label19.TabIndex = 122
        Me.Label19.Text = "(3) - Fechamento do Pedido"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TableLayoutFechamentoContent
        '
        Me.TableLayoutFechamentoContent.AutoSize = True
        Me.TableLayoutFechamentoContent.ColumnCount = 1
        Me.TableLayoutFechamentoContent.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutFechamentoContent.Controls.Add(Me.FlowLayoutFechamentoBotoes, 0, 1)
        Me.TableLayoutFechamentoContent.Controls.Add(Me.TableLayoutFechamentoTotais, 0, 0)
        Me.TableLayoutFechamentoContent.Dock = System.Windows.Forms.DockStyle.Top
        Me.TableLayoutFechamentoContent.Location = New System.Drawing.Point(2, 21)
        Me.TableLayoutFechamentoContent.Margin = New System.Windows.Forms.Padding(1)
        Me.TableLayoutFechamentoContent.Name = "TableLayoutFechamentoContent"
        Me.TableLayoutFechamentoContent.RowCount = 3
        Me.TableLayoutFechamentoContent.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutFechamentoContent.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutFechamentoContent.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutFechamentoContent.Size = New System.Drawing.Size(844, 146)
        Me.TableLayoutFechamentoContent.TabIndex = 1
        '
        'FlowLayoutFechamentoBotoes
        '
        Me.FlowLayoutFechamentoBotoes.AutoSize = True
        Me.FlowLayoutFechamentoBotoes.Controls.Add(Me.btnFinalizar)
        Me.FlowLayoutFechamentoBotoes.Controls.Add(Me.btnCancelar)
        Me.FlowLayoutFechamentoBotoes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutFechamentoBotoes.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.FlowLayoutFechamentoBotoes.Location = New System.Drawing.Point(0, 88)
        Me.FlowLayoutFechamentoBotoes.Margin = New System.Windows.Forms.Padding(0)
        Me.FlowLayoutFechamentoBotoes.Name = "FlowLayoutFechamentoBotoes"
        Me.FlowLayoutFechamentoBotoes.Size = New System.Drawing.Size(844, 38)
        Me.FlowLayoutFechamentoBotoes.TabIndex = 2
        Me.FlowLayoutFechamentoBotoes.WrapContents = False
        '
        'btnFinalizar
        '
        Me.btnFinalizar.BackColor = System.Drawing.Color.FromArgb(CType(CType(88, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(110, Byte), Integer))
        Me.btnFinalizar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnFinalizar.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnFinalizar.ForeColor = System.Drawing.Color.White
        Me.btnFinalizar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnFinalizar.Location = New System.Drawing.Point(709, 3)
        Me.btnFinalizar.Name = "btnFinalizar"
        Me.btnFinalizar.Size = New System.Drawing.Size(132, 32)
        Me.btnFinalizar.TabIndex = 1
        Me.btnFinalizar.Text = "F3-Finalizar"
        Me.ToolTip1.SetToolTip(Me.btnFinalizar, "[F3] - Finalizar")
        Me.btnFinalizar.UseVisualStyleBackColor = False
        '
        'btnCancelar
        '
        Me.btnCancelar.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(78, Byte), Integer), CType(CType(50, Byte), Integer))
        Me.btnCancelar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancelar.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnCancelar.ForeColor = System.Drawing.Color.White
        Me.btnCancelar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancelar.Location = New System.Drawing.Point(571, 3)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(132, 32)
        Me.btnCancelar.TabIndex = 2
        Me.btnCancelar.Text = "F4-Cancelar"
        Me.ToolTip1.SetToolTip(Me.btnCancelar, "[Alt+F4] - Cancelar")
        Me.btnCancelar.UseVisualStyleBackColor = False
        '
        'TableLayoutFechamentoTotais
        '
        Me.TableLayoutFechamentoTotais.AutoSize = True
        Me.TableLayoutFechamentoTotais.ColumnCount = 8
        Me.TableLayoutFechamentoTotais.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutFechamentoTotais.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutFechamentoTotais.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutFechamentoTotais.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutFechamentoTotais.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutFechamentoTotais.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutFechamentoTotais.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutFechamentoTotais.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutFechamentoTotais.Controls.Add(Me.btnTaxaEntrega, 5, 1)
        Me.TableLayoutFechamentoTotais.Controls.Add(Me.lblTroco, 7, 2)
        Me.TableLayoutFechamentoTotais.Controls.Add(Me.Label15, 0, 2)
        Me.TableLayoutFechamentoTotais.Controls.Add(Me.txtTrocoPara, 4, 2)
        Me.TableLayoutFechamentoTotais.Controls.Add(Me.Label21, 6, 2)
        Me.TableLayoutFechamentoTotais.Controls.Add(Me.checkBoxRetirada, 0, 0)
        Me.TableLayoutFechamentoTotais.Controls.Add(Me.Label10, 3, 0)
        Me.TableLayoutFechamentoTotais.Controls.Add(Me.Label11, 3, 1)
        Me.TableLayoutFechamentoTotais.Controls.Add(Me.Label12, 6, 0)
        Me.TableLayoutFechamentoTotais.Controls.Add(Me.Label14, 3, 2)
        Me.TableLayoutFechamentoTotais.Controls.Add(Me.Label16, 6, 1)
        Me.TableLayoutFechamentoTotais.Controls.Add(Me.lblTotal, 7, 1)
        Me.TableLayoutFechamentoTotais.Controls.Add(Me.lblDesconto, 7, 0)
        Me.TableLayoutFechamentoTotais.Controls.Add(Me.lblSubTotal, 4, 0)
        Me.TableLayoutFechamentoTotais.Controls.Add(Me.checkBoxTaxaEntrega, 0, 1)
        Me.TableLayoutFechamentoTotais.Controls.Add(Me.txtTaxaEntregaValor, 4, 1)
        Me.TableLayoutFechamentoTotais.Controls.Add(Me.cbxFormaPagamento, 1, 2)
        Me.TableLayoutFechamentoTotais.Dock = System.Windows.Forms.DockStyle.Top
        Me.TableLayoutFechamentoTotais.Location = New System.Drawing.Point(2, 2)
        Me.TableLayoutFechamentoTotais.Margin = New System.Windows.Forms.Padding(2)
        Me.TableLayoutFechamentoTotais.Name = "TableLayoutFechamentoTotais"
        Me.TableLayoutFechamentoTotais.RowCount = 3
        Me.TableLayoutFechamentoTotais.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutFechamentoTotais.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutFechamentoTotais.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutFechamentoTotais.Size = New System.Drawing.Size(840, 84)
        Me.TableLayoutFechamentoTotais.TabIndex = 1
        '
        'btnTaxaEntrega
        '
        Me.btnTaxaEntrega.BackColor = System.Drawing.Color.White
        Me.btnTaxaEntrega.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnTaxaEntrega.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnTaxaEntrega.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnTaxaEntrega.ForeColor = System.Drawing.Color.White
        Me.btnTaxaEntrega.Image = My.Resources.Resources.delivery_taxa_entrega_21
        Me.btnTaxaEntrega.Location = New System.Drawing.Point(691, 28)
        Me.btnTaxaEntrega.Margin = New System.Windows.Forms.Padding(0, 0, 1, 1)
        Me.btnTaxaEntrega.Name = "btnTaxaEntrega"
        Me.btnTaxaEntrega.Size = New System.Drawing.Size(28, 25)
        Me.btnTaxaEntrega.TabIndex = 4
        Me.btnTaxaEntrega.TabStop = False
        Me.ToolTip1.SetToolTip(Me.btnTaxaEntrega, "[Alt + B] - Exibir Taxas de Entrega")
        Me.btnTaxaEntrega.UseVisualStyleBackColor = False
        '
        'lblTroco
        '
        Me.lblTroco.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblTroco.AutoSize = True
        Me.lblTroco.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTroco.Location = New System.Drawing.Point(802, 63)
        Me.lblTroco.Name = "lblTroco"
        Me.lblTroco.Size = New System.Drawing.Size(35, 14)
        Me.lblTroco.TabIndex = 139
        Me.lblTroco.Text = "0,00"
        Me.lblTroco.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label15
        '
        Me.Label15.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(3, 63)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(141, 14)
        Me.Label15.TabIndex = 135
        Me.Label15.Text = "Forma de Pagamento:"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTrocoPara
        '
        Me.txtTrocoPara.AllowComma = False
        Me.txtTrocoPara.CurrencyDigits = 2
        Me.txtTrocoPara.DefaultValue = Nothing
        Me.txtTrocoPara.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtTrocoPara.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTrocoPara.Location = New System.Drawing.Point(618, 59)
        Me.txtTrocoPara.MaxLength = 6
        Me.txtTrocoPara.Name = "txtTrocoPara"
        Me.txtTrocoPara.Size = New System.Drawing.Size(70, 22)
        Me.txtTrocoPara.TabIndex = 6
        Me.txtTrocoPara.Text = "0,00"
        Me.txtTrocoPara.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtTrocoPara, "[Alt + B] - Definir Taxa de Entrega")
        Me.txtTrocoPara.TypeMasked = CalraRio.Mireria.NumberTextBox.TypeMasked_Enum.Currency
        '
        'Label21
        '
        Me.Label21.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(747, 63)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(45, 14)
        Me.Label21.TabIndex = 138
        Me.Label21.Text = "Troco:"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'checkBoxRetirada
        '
        Me.checkBoxRetirada.AutoSize = True
        Me.TableLayoutFechamentoTotais.SetColumnSpan(Me.checkBoxRetirada, 2)
        Me.checkBoxRetirada.Dock = System.Windows.Forms.DockStyle.Left
        Me.checkBoxRetirada.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.checkBoxRetirada.Location = New System.Drawing.Point(3, 3)
        Me.checkBoxRetirada.Name = "checkBoxRetirada"
        Me.checkBoxRetirada.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.checkBoxRetirada.Size = New System.Drawing.Size(155, 22)
        Me.checkBoxRetirada.TabIndex = 1
        Me.checkBoxRetirada.Text = "Retirada pelo cliente"
        Me.checkBoxRetirada.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(542, 7)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(70, 14)
        Me.Label10.TabIndex = 115
        Me.Label10.Text = "Sub Total:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label11
        '
        Me.Label11.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(471, 35)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(141, 14)
        Me.Label11.TabIndex = 116
        Me.Label11.Text = "Taxa Entrega (Alt+B):"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label12
        '
        Me.Label12.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(723, 7)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(69, 14)
        Me.Label12.TabIndex = 117
        Me.Label12.Text = "Desconto:"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label14
        '
        Me.Label14.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(536, 63)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(76, 14)
        Me.Label14.TabIndex = 134
        Me.Label14.Text = "Troco Para:"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label16
        '
        Me.Label16.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(744, 33)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(48, 17)
        Me.Label16.TabIndex = 118
        Me.Label16.Text = "Total:"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTotal
        '
        Me.lblTotal.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblTotal.AutoSize = True
        Me.lblTotal.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotal.Location = New System.Drawing.Point(798, 33)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(39, 17)
        Me.lblTotal.TabIndex = 120
        Me.lblTotal.Text = "0,00"
        Me.lblTotal.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDesconto
        '
        Me.lblDesconto.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblDesconto.AutoSize = True
        Me.lblDesconto.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDesconto.Location = New System.Drawing.Point(802, 7)
        Me.lblDesconto.Name = "lblDesconto"
        Me.lblDesconto.Size = New System.Drawing.Size(35, 14)
        Me.lblDesconto.TabIndex = 121
        Me.lblDesconto.Text = "0,00"
        Me.lblDesconto.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSubTotal
        '
        Me.lblSubTotal.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblSubTotal.AutoSize = True
        Me.lblSubTotal.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSubTotal.Location = New System.Drawing.Point(653, 7)
        Me.lblSubTotal.Name = "lblSubTotal"
        Me.lblSubTotal.Size = New System.Drawing.Size(35, 14)
        Me.lblSubTotal.TabIndex = 122
        Me.lblSubTotal.Text = "0,00"
        Me.lblSubTotal.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'checkBoxTaxaEntrega
        '
        Me.checkBoxTaxaEntrega.AutoSize = True
        Me.TableLayoutFechamentoTotais.SetColumnSpan(Me.checkBoxTaxaEntrega, 2)
        Me.checkBoxTaxaEntrega.Dock = System.Windows.Forms.DockStyle.Left
        Me.checkBoxTaxaEntrega.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.checkBoxTaxaEntrega.Location = New System.Drawing.Point(3, 31)
        Me.checkBoxTaxaEntrega.Name = "checkBoxTaxaEntrega"
        Me.checkBoxTaxaEntrega.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.checkBoxTaxaEntrega.Size = New System.Drawing.Size(200, 22)
        Me.checkBoxTaxaEntrega.TabIndex = 2
        Me.checkBoxTaxaEntrega.Text = "Não Cobrar Taxa de Entrega"
        Me.checkBoxTaxaEntrega.UseVisualStyleBackColor = True
        '
        'txtTaxaEntregaValor
        '
        Me.txtTaxaEntregaValor.AllowComma = False
        Me.txtTaxaEntregaValor.CurrencyDigits = 2
        Me.txtTaxaEntregaValor.DefaultValue = Nothing
        Me.txtTaxaEntregaValor.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtTaxaEntregaValor.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTaxaEntregaValor.Location = New System.Drawing.Point(618, 31)
        Me.txtTaxaEntregaValor.MaxLength = 6
        Me.txtTaxaEntregaValor.Name = "txtTaxaEntregaValor"
        Me.txtTaxaEntregaValor.Size = New System.Drawing.Size(70, 22)
        Me.txtTaxaEntregaValor.TabIndex = 3
        Me.txtTaxaEntregaValor.Text = "0,00"
        Me.txtTaxaEntregaValor.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtTaxaEntregaValor, "[Alt + B] - Definir Taxa de Entrega")
        Me.txtTaxaEntregaValor.TypeMasked = CalraRio.Mireria.NumberTextBox.TypeMasked_Enum.Currency
        '
        'cbxFormaPagamento
        '
        Me.cbxFormaPagamento.Dock = System.Windows.Forms.DockStyle.Top
        Me.cbxFormaPagamento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxFormaPagamento.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbxFormaPagamento.FormattingEnabled = True
        Me.cbxFormaPagamento.Location = New System.Drawing.Point(150, 59)
        Me.cbxFormaPagamento.Name = "cbxFormaPagamento"
        Me.cbxFormaPagamento.Size = New System.Drawing.Size(120, 22)
        Me.cbxFormaPagamento.TabIndex = 5
        '
        'TableLayoutAtendente
        '
        Me.TableLayoutAtendente.AutoSize = True
        Me.TableLayoutAtendente.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.TableLayoutAtendente.ColumnCount = 1
        Me.TableLayoutAtendente.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutAtendente.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutAtendente.Controls.Add(Me.TableLayoutAtendenteContent, 0, 0)
        Me.TableLayoutAtendente.Dock = System.Windows.Forms.DockStyle.Top
        Me.TableLayoutAtendente.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutAtendente.Name = "TableLayoutAtendente"
        Me.TableLayoutAtendente.RowCount = 1
        Me.TableLayoutAtendente.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutAtendente.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 31.0!))
        Me.TableLayoutAtendente.Size = New System.Drawing.Size(848, 32)
        Me.TableLayoutAtendente.TabIndex = 1
        '
        'TableLayoutAtendenteContent
        '
        Me.TableLayoutAtendenteContent.AutoSize = True
        Me.TableLayoutAtendenteContent.ColumnCount = 9
        Me.TableLayoutAtendenteContent.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutAtendenteContent.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutAtendenteContent.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutAtendenteContent.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutAtendenteContent.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutAtendenteContent.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutAtendenteContent.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutAtendenteContent.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutAtendenteContent.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutAtendenteContent.Controls.Add(Me.txtAtendenteCodigo, 1, 0)
        Me.TableLayoutAtendenteContent.Controls.Add(Me.Label13, 0, 0)
        Me.TableLayoutAtendenteContent.Controls.Add(Me.Label17, 4, 0)
        Me.TableLayoutAtendenteContent.Controls.Add(Me.Label18, 7, 0)
        Me.TableLayoutAtendenteContent.Controls.Add(Me.lblAtentendenteNome, 2, 0)
        Me.TableLayoutAtendenteContent.Controls.Add(Me.lblDataHora, 5, 0)
        Me.TableLayoutAtendenteContent.Controls.Add(Me.lblNumeroPedido, 8, 0)
        Me.TableLayoutAtendenteContent.Dock = System.Windows.Forms.DockStyle.Top
        Me.TableLayoutAtendenteContent.Location = New System.Drawing.Point(2, 2)
        Me.TableLayoutAtendenteContent.Margin = New System.Windows.Forms.Padding(1)
        Me.TableLayoutAtendenteContent.Name = "TableLayoutAtendenteContent"
        Me.TableLayoutAtendenteContent.RowCount = 1
        Me.TableLayoutAtendenteContent.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutAtendenteContent.Size = New System.Drawing.Size(844, 28)
        Me.TableLayoutAtendenteContent.TabIndex = 1
        '
        'txtAtendenteCodigo
        '
        Me.txtAtendenteCodigo.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtAtendenteCodigo.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAtendenteCodigo.Location = New System.Drawing.Point(79, 3)
        Me.txtAtendenteCodigo.MaxLength = 6
        Me.txtAtendenteCodigo.Name = "txtAtendenteCodigo"
        Me.txtAtendenteCodigo.Size = New System.Drawing.Size(60, 22)
        Me.txtAtendenteCodigo.TabIndex = 1
        Me.txtAtendenteCodigo.Text = "000"
        Me.txtAtendenteCodigo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txtAtendenteCodigo, "[F1] - Código do Atendente")
        Me.txtAtendenteCodigo.UseSystemPasswordChar = True
        '
        'Label13
        '
        Me.Label13.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(3, 7)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(70, 13)
        Me.Label13.TabIndex = 110
        Me.Label13.Text = "Atendente:"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label17
        '
        Me.Label17.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(525, 7)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(70, 13)
        Me.Label17.TabIndex = 111
        Me.Label17.Text = "Data/Hora:"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label18
        '
        Me.Label18.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(721, 7)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(64, 13)
        Me.Label18.TabIndex = 112
        Me.Label18.Text = "Nº Pedido:"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblAtentendenteNome
        '
        Me.lblAtentendenteNome.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblAtentendenteNome.AutoSize = True
        Me.lblAtentendenteNome.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAtentendenteNome.Location = New System.Drawing.Point(145, 7)
        Me.lblAtentendenteNome.Name = "lblAtentendenteNome"
        Me.lblAtentendenteNome.Size = New System.Drawing.Size(97, 13)
        Me.lblAtentendenteNome.TabIndex = 119
        Me.lblAtentendenteNome.Text = "NOME ATENDENTE"
        Me.lblAtentendenteNome.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDataHora
        '
        Me.lblDataHora.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblDataHora.AutoSize = True
        Me.lblDataHora.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDataHora.Location = New System.Drawing.Point(601, 7)
        Me.lblDataHora.Name = "lblDataHora"
        Me.lblDataHora.Size = New System.Drawing.Size(94, 13)
        Me.lblDataHora.TabIndex = 121
        Me.lblDataHora.Text = "00/00/0000 00:00"
        Me.lblDataHora.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNumeroPedido
        '
        Me.lblNumeroPedido.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblNumeroPedido.AutoSize = True
        Me.lblNumeroPedido.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumeroPedido.Location = New System.Drawing.Point(791, 5)
        Me.lblNumeroPedido.Name = "lblNumeroPedido"
        Me.lblNumeroPedido.Size = New System.Drawing.Size(50, 17)
        Me.lblNumeroPedido.TabIndex = 122
        Me.lblNumeroPedido.Text = "#0000"
        Me.lblNumeroPedido.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TableLayoutMain
        '
        Me.TableLayoutMain.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.TableLayoutMain.ColumnCount = 1
        Me.TableLayoutMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutMain.Controls.Add(Me.barraTitulo, 0, 0)
        Me.TableLayoutMain.Controls.Add(Me.TableLayoutContent, 0, 1)
        Me.TableLayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutMain.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TableLayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutMain.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutMain.Name = "TableLayoutMain"
        Me.TableLayoutMain.RowCount = 2
        Me.TableLayoutMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutMain.Size = New System.Drawing.Size(862, 660)
        Me.TableLayoutMain.TabIndex = 1
        '
        'txtClienteTelefone
        '
        Me.txtClienteTelefone.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtClienteTelefone.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtClienteTelefone.Location = New System.Drawing.Point(124, 21)
        Me.txtClienteTelefone.Name = "txtClienteTelefone"
        Me.txtClienteTelefone.Size = New System.Drawing.Size(141, 22)
        Me.txtClienteTelefone.TabIndex = 2
        '
        'frmDeliveryLancamento
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(862, 660)
        Me.Controls.Add(Me.TableLayoutMain)
        Me.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDeliveryLancamento"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Pedido Delivery"
        Me.ContextMenuAcoesProduto.ResumeLayout(False)
        Me.TableLayoutContent.ResumeLayout(False)
        Me.TableLayoutContent.PerformLayout()
        Me.TableLayoutCliente.ResumeLayout(False)
        Me.TableLayoutCliente.PerformLayout()
        Me.TableLayoutClienteContent.ResumeLayout(False)
        Me.TableLayoutClienteContent.PerformLayout()
        Me.TableLayoutClienteEndereco.ResumeLayout(False)
        Me.TableLayoutClienteEndereco.PerformLayout()
        Me.pnLabelReferenciaObservacao.ResumeLayout(False)
        Me.pnLabelReferenciaObservacao.PerformLayout()
        Me.pnReferenciaObservacao.ResumeLayout(False)
        Me.pnReferenciaObservacao.PerformLayout()
        Me.TableLayoutClienteDados.ResumeLayout(False)
        Me.TableLayoutClienteDados.PerformLayout()
        Me.TableLayoutItens.ResumeLayout(False)
        Me.TableLayoutItens.PerformLayout()
        Me.TableLayoutItensContent.ResumeLayout(False)
        Me.TableLayoutItensContent.PerformLayout()
        CType(Me.dataGridItens, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutItensProduto.ResumeLayout(False)
        Me.TableLayoutItensProduto.PerformLayout()
        Me.TableLayoutFechamento.ResumeLayout(False)
        Me.TableLayoutFechamento.PerformLayout()
        Me.TableLayoutFechamentoContent.ResumeLayout(False)
        Me.TableLayoutFechamentoContent.PerformLayout()
        Me.FlowLayoutFechamentoBotoes.ResumeLayout(False)
        Me.TableLayoutFechamentoTotais.ResumeLayout(False)
        Me.TableLayoutFechamentoTotais.PerformLayout()
        Me.TableLayoutAtendente.ResumeLayout(False)
        Me.TableLayoutAtendente.PerformLayout()
        Me.TableLayoutAtendenteContent.ResumeLayout(False)
        Me.TableLayoutAtendenteContent.PerformLayout()
        Me.TableLayoutMain.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub


End Class
