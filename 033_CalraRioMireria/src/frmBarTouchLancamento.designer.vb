Partial Class frmBarTouchLancamento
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
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBarTouchLancamento))
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle22 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.TableLayoutPrincipal = New System.Windows.Forms.TableLayoutPanel()
        Me.pnControles = New System.Windows.Forms.Panel()
        Me.lblTara = New System.Windows.Forms.Label()
        Me.txtComandaMesa = New System.Windows.Forms.Label()
        Me.lbComandaMesa = New System.Windows.Forms.Label()
        Me.lbVolumes = New System.Windows.Forms.Label()
        Me.lbQuantidadeVolumesItensLancados = New System.Windows.Forms.Label()
        Me.lbQuantidadeItensLancados = New System.Windows.Forms.Label()
        Me.pnTotais = New System.Windows.Forms.Panel()
        Me.lbValorServicoItensLancados = New System.Windows.Forms.Label()
        Me.lbValorDescontoItensLancados = New System.Windows.Forms.Label()
        Me.lbValorDesconto = New System.Windows.Forms.Label()
        Me.lbValorServico = New System.Windows.Forms.Label()
        Me.lbValorSubTotalItensLancados = New System.Windows.Forms.Label()
        Me.lbSubTotalLegenda = New System.Windows.Forms.Label()
        Me.lbValorTotalLegenda = New System.Windows.Forms.Label()
        Me.lbValorTotalItensLancados = New System.Windows.Forms.Label()
        Me.lbLancamentoAtual = New System.Windows.Forms.Label()
        Me.dgItensMesa = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn20 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn21 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn22 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn23 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn24 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn25 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn26 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewCheckBoxColumn1 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.guiditemMesa = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.lbItensLancados = New System.Windows.Forms.Label()
        Me.pbLogo = New System.Windows.Forms.PictureBox()
        Me.dgItensLancados = New System.Windows.Forms.DataGridView()
        Me.IDItem = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.IDMercadoria = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CodigoPesquisa = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Decricao = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Quantidade = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PrecoVenda = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ValorTotal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cancelado = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.guiditem = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.txtQuantidade = New System.Windows.Forms.TextBox()
        Me.txtMercadoriaPesquisa = New System.Windows.Forms.TextBox()
        Me.lbQuantidade = New System.Windows.Forms.Label()
        Me.lbProduto = New System.Windows.Forms.Label()
        Me.lgQtdePessoas = New System.Windows.Forms.Label()
        Me.lbID = New System.Windows.Forms.Label()
        Me.lbPessoas = New System.Windows.Forms.Label()
        Me.lbMesa = New System.Windows.Forms.Label()
        Me.TableLayoutOperacoesBotoes = New System.Windows.Forms.TableLayoutPanel()
        Me.btnCancelarItem = New CalraRio.Mireria.Util.Controles.BotaoSemFoco()
        Me.btnDesbloquearLancamento = New CalraRio.Mireria.Util.Controles.BotaoSemFoco()
        Me.btnQuantidadePessoas = New CalraRio.Mireria.Util.Controles.BotaoSemFoco()
        Me.btnItensAdicionarQuantidade = New CalraRio.Mireria.Util.Controles.BotaoSemFoco()
        Me.btnItensLancadosNavegacaoProximo = New CalraRio.Mireria.Util.Controles.BotaoSemFoco()
        Me.btnItensLancadosNavegacaoAnterior = New CalraRio.Mireria.Util.Controles.BotaoSemFoco()
        Me.btnItensDiminuirQuantidade = New CalraRio.Mireria.Util.Controles.BotaoSemFoco()
        Me.btnRemoverTaxaServico = New CalraRio.Mireria.Util.Controles.BotaoSemFoco()
        Me.gpListaProdutos = New System.Windows.Forms.Panel()
        Me.TableLayoutItens = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutBotoesPrincipais = New System.Windows.Forms.TableLayoutPanel()
        Me.btnFinalizarPedido = New CalraRio.Mireria.Util.Controles.BotaoSemFoco()
        Me.brnDesconto = New CalraRio.Mireria.Util.Controles.BotaoSemFoco()
        Me.btnFuncoes = New CalraRio.Mireria.Util.Controles.BotaoSemFoco()
        Me.btnCancelarPedido = New CalraRio.Mireria.Util.Controles.BotaoSemFoco()
        Me.TableLayoutItesnMaster = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutItensPedido = New System.Windows.Forms.TableLayoutPanel()
        Me.BotaoGrupoMercadoria24 = New CalraRio.Mireria.BotaoGrupoMercadoria()
        Me.BotaoGrupoMercadoria9 = New CalraRio.Mireria.BotaoGrupoMercadoria()
        Me.BotaoGrupoMercadoria10 = New CalraRio.Mireria.BotaoGrupoMercadoria()
        Me.BotaoGrupoMercadoria11 = New CalraRio.Mireria.BotaoGrupoMercadoria()
        Me.BotaoGrupoMercadoria12 = New CalraRio.Mireria.BotaoGrupoMercadoria()
        Me.BotaoGrupoMercadoria13 = New CalraRio.Mireria.BotaoGrupoMercadoria()
        Me.BotaoGrupoMercadoria14 = New CalraRio.Mireria.BotaoGrupoMercadoria()
        Me.BotaoGrupoMercadoria15 = New CalraRio.Mireria.BotaoGrupoMercadoria()
        Me.BotaoGrupoMercadoria16 = New CalraRio.Mireria.BotaoGrupoMercadoria()
        Me.BotaoGrupoMercadoria17 = New CalraRio.Mireria.BotaoGrupoMercadoria()
        Me.BotaoGrupoMercadoria18 = New CalraRio.Mireria.BotaoGrupoMercadoria()
        Me.BotaoGrupoMercadoria19 = New CalraRio.Mireria.BotaoGrupoMercadoria()
        Me.BotaoGrupoMercadoria20 = New CalraRio.Mireria.BotaoGrupoMercadoria()
        Me.BotaoGrupoMercadoria21 = New CalraRio.Mireria.BotaoGrupoMercadoria()
        Me.BotaoGrupoMercadoria22 = New CalraRio.Mireria.BotaoGrupoMercadoria()
        Me.BotaoGrupoMercadoria23 = New CalraRio.Mireria.BotaoGrupoMercadoria()
        Me.TableLayoutINavegacaotensPedido = New System.Windows.Forms.TableLayoutPanel()
        Me.btnPaginacaoMercadoriaAnterior = New CalraRio.Mireria.Util.Controles.BotaoSemFoco()
        Me.btnPaginacaoMercadoriaProxima = New CalraRio.Mireria.Util.Controles.BotaoSemFoco()
        Me.TableLayoutGrupos = New System.Windows.Forms.TableLayoutPanel()
        Me.BotaoGrupoMercadoria4 = New CalraRio.Mireria.BotaoGrupoMercadoria()
        Me.BotaoGrupoMercadoria3 = New CalraRio.Mireria.BotaoGrupoMercadoria()
        Me.BotaoGrupoMercadoria2 = New CalraRio.Mireria.BotaoGrupoMercadoria()
        Me.BotaoGrupoMercadoria1 = New CalraRio.Mireria.BotaoGrupoMercadoria()
        Me.BotaoGrupoMercadoria5 = New CalraRio.Mireria.BotaoGrupoMercadoria()
        Me.BotaoGrupoMercadoria6 = New CalraRio.Mireria.BotaoGrupoMercadoria()
        Me.BotaoGrupoMercadoria7 = New CalraRio.Mireria.BotaoGrupoMercadoria()
        Me.BotaoGrupoMercadoria8 = New CalraRio.Mireria.BotaoGrupoMercadoria()
        Me.btnPaginacaoGrupoAnterior = New CalraRio.Mireria.Util.Controles.BotaoSemFoco()
        Me.btnPaginacaoGrupoProxima = New CalraRio.Mireria.Util.Controles.BotaoSemFoco()
        Me.lbGrupoProdutos = New System.Windows.Forms.Label()
        Me.lv = New System.Windows.Forms.Label()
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
        Me.TableLayoutPrincipal.SuspendLayout()
        Me.pnControles.SuspendLayout()
        Me.pnTotais.SuspendLayout()
        CType(Me.dgItensMesa, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgItensLancados, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutOperacoesBotoes.SuspendLayout()
        Me.gpListaProdutos.SuspendLayout()
        Me.TableLayoutItens.SuspendLayout()
        Me.TableLayoutBotoesPrincipais.SuspendLayout()
        Me.TableLayoutItesnMaster.SuspendLayout()
        Me.TableLayoutItensPedido.SuspendLayout()
        Me.TableLayoutINavegacaotensPedido.SuspendLayout()
        Me.TableLayoutGrupos.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPrincipal
        '
        Me.TableLayoutPrincipal.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPrincipal.ColumnCount = 2
        Me.TableLayoutPrincipal.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 427.0!))
        Me.TableLayoutPrincipal.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPrincipal.Controls.Add(Me.pnControles, 0, 0)
        Me.TableLayoutPrincipal.Controls.Add(Me.gpListaProdutos, 1, 0)
        Me.TableLayoutPrincipal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPrincipal.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPrincipal.Name = "TableLayoutPrincipal"
        Me.TableLayoutPrincipal.RowCount = 1
        Me.TableLayoutPrincipal.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPrincipal.Size = New System.Drawing.Size(1008, 681)
        Me.TableLayoutPrincipal.TabIndex = 0
        '
        'pnControles
        '
        Me.pnControles.BackColor = System.Drawing.Color.Transparent
        Me.pnControles.Controls.Add(Me.lblTara)
        Me.pnControles.Controls.Add(Me.txtComandaMesa)
        Me.pnControles.Controls.Add(Me.lbComandaMesa)
        Me.pnControles.Controls.Add(Me.lbVolumes)
        Me.pnControles.Controls.Add(Me.lbQuantidadeVolumesItensLancados)
        Me.pnControles.Controls.Add(Me.lbQuantidadeItensLancados)
        Me.pnControles.Controls.Add(Me.pnTotais)
        Me.pnControles.Controls.Add(Me.lbLancamentoAtual)
        Me.pnControles.Controls.Add(Me.dgItensMesa)
        Me.pnControles.Controls.Add(Me.lbItensLancados)
        Me.pnControles.Controls.Add(Me.pbLogo)
        Me.pnControles.Controls.Add(Me.dgItensLancados)
        Me.pnControles.Controls.Add(Me.txtQuantidade)
        Me.pnControles.Controls.Add(Me.txtMercadoriaPesquisa)
        Me.pnControles.Controls.Add(Me.lbQuantidade)
        Me.pnControles.Controls.Add(Me.lbProduto)
        Me.pnControles.Controls.Add(Me.lgQtdePessoas)
        Me.pnControles.Controls.Add(Me.lbID)
        Me.pnControles.Controls.Add(Me.lbPessoas)
        Me.pnControles.Controls.Add(Me.lbMesa)
        Me.pnControles.Controls.Add(Me.TableLayoutOperacoesBotoes)
        Me.pnControles.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnControles.Location = New System.Drawing.Point(3, 3)
        Me.pnControles.Name = "pnControles"
        Me.pnControles.Padding = New System.Windows.Forms.Padding(10)
        Me.pnControles.Size = New System.Drawing.Size(421, 675)
        Me.pnControles.TabIndex = 0
        '
        'lblTara
        '
        Me.lblTara.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTara.Location = New System.Drawing.Point(308, 110)
        Me.lblTara.Name = "lblTara"
        Me.lblTara.Size = New System.Drawing.Size(100, 20)
        Me.lblTara.TabIndex = 43
        Me.lblTara.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblTara.Visible = False
        '
        'txtComandaMesa
        '
        Me.txtComandaMesa.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtComandaMesa.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.txtComandaMesa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtComandaMesa.Location = New System.Drawing.Point(344, 31)
        Me.txtComandaMesa.Name = "txtComandaMesa"
        Me.txtComandaMesa.Size = New System.Drawing.Size(62, 23)
        Me.txtComandaMesa.TabIndex = 42
        Me.txtComandaMesa.Text = "0"
        Me.txtComandaMesa.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbComandaMesa
        '
        Me.lbComandaMesa.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbComandaMesa.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lbComandaMesa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbComandaMesa.Location = New System.Drawing.Point(344, 8)
        Me.lbComandaMesa.Name = "lbComandaMesa"
        Me.lbComandaMesa.Size = New System.Drawing.Size(62, 23)
        Me.lbComandaMesa.TabIndex = 41
        Me.lbComandaMesa.Text = "Mesa"
        Me.lbComandaMesa.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbVolumes
        '
        Me.lbVolumes.AutoSize = True
        Me.lbVolumes.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbVolumes.Location = New System.Drawing.Point(17, 458)
        Me.lbVolumes.Name = "lbVolumes"
        Me.lbVolumes.Size = New System.Drawing.Size(61, 14)
        Me.lbVolumes.TabIndex = 39
        Me.lbVolumes.Text = "Volumes: "
        Me.lbVolumes.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbQuantidadeVolumesItensLancados
        '
        Me.lbQuantidadeVolumesItensLancados.AutoSize = True
        Me.lbQuantidadeVolumesItensLancados.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbQuantidadeVolumesItensLancados.Location = New System.Drawing.Point(94, 458)
        Me.lbQuantidadeVolumesItensLancados.Name = "lbQuantidadeVolumesItensLancados"
        Me.lbQuantidadeVolumesItensLancados.Size = New System.Drawing.Size(13, 13)
        Me.lbQuantidadeVolumesItensLancados.TabIndex = 40
        Me.lbQuantidadeVolumesItensLancados.Text = "0"
        Me.lbQuantidadeVolumesItensLancados.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbQuantidadeItensLancados
        '
        Me.lbQuantidadeItensLancados.AutoSize = True
        Me.lbQuantidadeItensLancados.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbQuantidadeItensLancados.Location = New System.Drawing.Point(355, 458)
        Me.lbQuantidadeItensLancados.Name = "lbQuantidadeItensLancados"
        Me.lbQuantidadeItensLancados.Size = New System.Drawing.Size(50, 14)
        Me.lbQuantidadeItensLancados.TabIndex = 38
        Me.lbQuantidadeItensLancados.Text = "Itens: 0"
        Me.lbQuantidadeItensLancados.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnTotais
        '
        Me.pnTotais.BackColor = System.Drawing.Color.Black
        Me.pnTotais.Controls.Add(Me.lbValorServicoItensLancados)
        Me.pnTotais.Controls.Add(Me.lbValorDescontoItensLancados)
        Me.pnTotais.Controls.Add(Me.lbValorDesconto)
        Me.pnTotais.Controls.Add(Me.lbValorServico)
        Me.pnTotais.Controls.Add(Me.lbValorSubTotalItensLancados)
        Me.pnTotais.Controls.Add(Me.lbSubTotalLegenda)
        Me.pnTotais.Controls.Add(Me.lbValorTotalLegenda)
        Me.pnTotais.Controls.Add(Me.lbValorTotalItensLancados)
        Me.pnTotais.Location = New System.Drawing.Point(-3, 477)
        Me.pnTotais.Name = "pnTotais"
        Me.pnTotais.Size = New System.Drawing.Size(424, 74)
        Me.pnTotais.TabIndex = 35
        '
        'lbValorServicoItensLancados
        '
        Me.lbValorServicoItensLancados.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lbValorServicoItensLancados.AutoSize = True
        Me.lbValorServicoItensLancados.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbValorServicoItensLancados.ForeColor = System.Drawing.Color.White
        Me.lbValorServicoItensLancados.Location = New System.Drawing.Point(100, 16)
        Me.lbValorServicoItensLancados.Name = "lbValorServicoItensLancados"
        Me.lbValorServicoItensLancados.Size = New System.Drawing.Size(29, 13)
        Me.lbValorServicoItensLancados.TabIndex = 22
        Me.lbValorServicoItensLancados.Text = "0,00"
        Me.lbValorServicoItensLancados.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbValorDescontoItensLancados
        '
        Me.lbValorDescontoItensLancados.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lbValorDescontoItensLancados.AutoSize = True
        Me.lbValorDescontoItensLancados.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbValorDescontoItensLancados.ForeColor = System.Drawing.Color.White
        Me.lbValorDescontoItensLancados.Location = New System.Drawing.Point(101, 42)
        Me.lbValorDescontoItensLancados.Name = "lbValorDescontoItensLancados"
        Me.lbValorDescontoItensLancados.Size = New System.Drawing.Size(29, 13)
        Me.lbValorDescontoItensLancados.TabIndex = 21
        Me.lbValorDescontoItensLancados.Text = "0,00"
        Me.lbValorDescontoItensLancados.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbValorDesconto
        '
        Me.lbValorDesconto.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lbValorDesconto.AutoSize = True
        Me.lbValorDesconto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbValorDesconto.ForeColor = System.Drawing.Color.White
        Me.lbValorDesconto.Location = New System.Drawing.Point(17, 42)
        Me.lbValorDesconto.Name = "lbValorDesconto"
        Me.lbValorDesconto.Size = New System.Drawing.Size(83, 13)
        Me.lbValorDesconto.TabIndex = 19
        Me.lbValorDesconto.Text = "DESCONTO(-):"
        Me.lbValorDesconto.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbValorServico
        '
        Me.lbValorServico.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lbValorServico.AutoSize = True
        Me.lbValorServico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbValorServico.ForeColor = System.Drawing.Color.White
        Me.lbValorServico.Location = New System.Drawing.Point(19, 16)
        Me.lbValorServico.Name = "lbValorServico"
        Me.lbValorServico.Size = New System.Drawing.Size(77, 13)
        Me.lbValorServico.TabIndex = 20
        Me.lbValorServico.Text = "SERVIÇO(+):"
        Me.lbValorServico.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbValorSubTotalItensLancados
        '
        Me.lbValorSubTotalItensLancados.AccessibleDescription = ""
        Me.lbValorSubTotalItensLancados.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lbValorSubTotalItensLancados.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbValorSubTotalItensLancados.ForeColor = System.Drawing.Color.White
        Me.lbValorSubTotalItensLancados.Location = New System.Drawing.Point(255, 9)
        Me.lbValorSubTotalItensLancados.Name = "lbValorSubTotalItensLancados"
        Me.lbValorSubTotalItensLancados.Size = New System.Drawing.Size(160, 23)
        Me.lbValorSubTotalItensLancados.TabIndex = 17
        Me.lbValorSubTotalItensLancados.Text = "0,00"
        Me.lbValorSubTotalItensLancados.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbSubTotalLegenda
        '
        Me.lbSubTotalLegenda.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lbSubTotalLegenda.AutoSize = True
        Me.lbSubTotalLegenda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbSubTotalLegenda.ForeColor = System.Drawing.Color.White
        Me.lbSubTotalLegenda.Location = New System.Drawing.Point(172, 16)
        Me.lbSubTotalLegenda.Name = "lbSubTotalLegenda"
        Me.lbSubTotalLegenda.Size = New System.Drawing.Size(71, 13)
        Me.lbSubTotalLegenda.TabIndex = 16
        Me.lbSubTotalLegenda.Text = "SUB TOTAL:"
        Me.lbSubTotalLegenda.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbValorTotalLegenda
        '
        Me.lbValorTotalLegenda.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lbValorTotalLegenda.AutoSize = True
        Me.lbValorTotalLegenda.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbValorTotalLegenda.ForeColor = System.Drawing.Color.White
        Me.lbValorTotalLegenda.Location = New System.Drawing.Point(170, 40)
        Me.lbValorTotalLegenda.Name = "lbValorTotalLegenda"
        Me.lbValorTotalLegenda.Size = New System.Drawing.Size(100, 16)
        Me.lbValorTotalLegenda.TabIndex = 7
        Me.lbValorTotalLegenda.Text = "VALOR TOTAL:"
        Me.lbValorTotalLegenda.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbValorTotalItensLancados
        '
        Me.lbValorTotalItensLancados.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lbValorTotalItensLancados.Font = New System.Drawing.Font("Tahoma", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbValorTotalItensLancados.ForeColor = System.Drawing.Color.White
        Me.lbValorTotalItensLancados.Location = New System.Drawing.Point(167, 25)
        Me.lbValorTotalItensLancados.Name = "lbValorTotalItensLancados"
        Me.lbValorTotalItensLancados.Size = New System.Drawing.Size(254, 39)
        Me.lbValorTotalItensLancados.TabIndex = 8
        Me.lbValorTotalItensLancados.Text = "0,00"
        Me.lbValorTotalItensLancados.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbLancamentoAtual
        '
        Me.lbLancamentoAtual.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lbLancamentoAtual.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbLancamentoAtual.Location = New System.Drawing.Point(17, 107)
        Me.lbLancamentoAtual.Name = "lbLancamentoAtual"
        Me.lbLancamentoAtual.Size = New System.Drawing.Size(131, 23)
        Me.lbLancamentoAtual.TabIndex = 34
        Me.lbLancamentoAtual.Text = "LANÇAMENTO ATUAL:"
        Me.lbLancamentoAtual.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dgItensMesa
        '
        Me.dgItensMesa.AllowUserToAddRows = False
        Me.dgItensMesa.AllowUserToDeleteRows = False
        Me.dgItensMesa.AllowUserToResizeColumns = False
        Me.dgItensMesa.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.dgItensMesa.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgItensMesa.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgItensMesa.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgItensMesa.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgItensMesa.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn20, Me.DataGridViewTextBoxColumn21, Me.DataGridViewTextBoxColumn22, Me.DataGridViewTextBoxColumn23, Me.DataGridViewTextBoxColumn24, Me.DataGridViewTextBoxColumn25, Me.DataGridViewTextBoxColumn26, Me.DataGridViewCheckBoxColumn1, Me.guiditemMesa})
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgItensMesa.DefaultCellStyle = DataGridViewCellStyle3
        Me.dgItensMesa.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgItensMesa.Location = New System.Drawing.Point(18, 348)
        Me.dgItensMesa.MultiSelect = False
        Me.dgItensMesa.Name = "dgItensMesa"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgItensMesa.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.dgItensMesa.RowHeadersVisible = False
        Me.dgItensMesa.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgItensMesa.Size = New System.Drawing.Size(388, 107)
        Me.dgItensMesa.TabIndex = 33
        Me.dgItensMesa.TabStop = False
        '
        'DataGridViewTextBoxColumn20
        '
        Me.DataGridViewTextBoxColumn20.HeaderText = "IDItem"
        Me.DataGridViewTextBoxColumn20.Name = "DataGridViewTextBoxColumn20"
        Me.DataGridViewTextBoxColumn20.Visible = False
        '
        'DataGridViewTextBoxColumn21
        '
        Me.DataGridViewTextBoxColumn21.HeaderText = ""
        Me.DataGridViewTextBoxColumn21.Name = "DataGridViewTextBoxColumn21"
        Me.DataGridViewTextBoxColumn21.ReadOnly = True
        Me.DataGridViewTextBoxColumn21.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn21.Visible = False
        '
        'DataGridViewTextBoxColumn22
        '
        Me.DataGridViewTextBoxColumn22.FillWeight = 62.94416!
        Me.DataGridViewTextBoxColumn22.HeaderText = "COD"
        Me.DataGridViewTextBoxColumn22.Name = "DataGridViewTextBoxColumn22"
        Me.DataGridViewTextBoxColumn22.ReadOnly = True
        Me.DataGridViewTextBoxColumn22.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'DataGridViewTextBoxColumn23
        '
        Me.DataGridViewTextBoxColumn23.FillWeight = 120.0!
        Me.DataGridViewTextBoxColumn23.HeaderText = "Produto"
        Me.DataGridViewTextBoxColumn23.Name = "DataGridViewTextBoxColumn23"
        Me.DataGridViewTextBoxColumn23.ReadOnly = True
        Me.DataGridViewTextBoxColumn23.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'DataGridViewTextBoxColumn24
        '
        Me.DataGridViewTextBoxColumn24.FillWeight = 45.75108!
        Me.DataGridViewTextBoxColumn24.HeaderText = "Qtde"
        Me.DataGridViewTextBoxColumn24.Name = "DataGridViewTextBoxColumn24"
        Me.DataGridViewTextBoxColumn24.ReadOnly = True
        Me.DataGridViewTextBoxColumn24.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn24.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn25
        '
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle5.Format = "N2"
        Me.DataGridViewTextBoxColumn25.DefaultCellStyle = DataGridViewCellStyle5
        Me.DataGridViewTextBoxColumn25.FillWeight = 50.0!
        Me.DataGridViewTextBoxColumn25.HeaderText = "Preço"
        Me.DataGridViewTextBoxColumn25.Name = "DataGridViewTextBoxColumn25"
        Me.DataGridViewTextBoxColumn25.ReadOnly = True
        Me.DataGridViewTextBoxColumn25.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'DataGridViewTextBoxColumn26
        '
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle6.Format = "N2"
        Me.DataGridViewTextBoxColumn26.DefaultCellStyle = DataGridViewCellStyle6
        Me.DataGridViewTextBoxColumn26.FillWeight = 50.0!
        Me.DataGridViewTextBoxColumn26.HeaderText = "Total"
        Me.DataGridViewTextBoxColumn26.Name = "DataGridViewTextBoxColumn26"
        Me.DataGridViewTextBoxColumn26.ReadOnly = True
        Me.DataGridViewTextBoxColumn26.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'DataGridViewCheckBoxColumn1
        '
        Me.DataGridViewCheckBoxColumn1.HeaderText = "cancelado"
        Me.DataGridViewCheckBoxColumn1.Name = "DataGridViewCheckBoxColumn1"
        Me.DataGridViewCheckBoxColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewCheckBoxColumn1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.DataGridViewCheckBoxColumn1.Visible = False
        '
        'guiditemMesa
        '
        Me.guiditemMesa.HeaderText = "guiditem"
        Me.guiditemMesa.Name = "guiditemMesa"
        Me.guiditemMesa.Visible = False
        '
        'lbItensLancados
        '
        Me.lbItensLancados.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lbItensLancados.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbItensLancados.Location = New System.Drawing.Point(16, 325)
        Me.lbItensLancados.Name = "lbItensLancados"
        Me.lbItensLancados.Size = New System.Drawing.Size(389, 23)
        Me.lbItensLancados.TabIndex = 32
        Me.lbItensLancados.Text = "ITENS LANÇADOS NA {0}:"
        Me.lbItensLancados.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pbLogo
        '
        Me.pbLogo.BackColor = System.Drawing.Color.Transparent
        Me.pbLogo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbLogo.Image = Global.CalraRio.Mireria.My.Resources.Resources.LOGO_TRANSPARENTE
        Me.pbLogo.Location = New System.Drawing.Point(15, 8)
        Me.pbLogo.Margin = New System.Windows.Forms.Padding(5)
        Me.pbLogo.Name = "pbLogo"
        Me.pbLogo.Padding = New System.Windows.Forms.Padding(5)
        Me.pbLogo.Size = New System.Drawing.Size(198, 47)
        Me.pbLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pbLogo.TabIndex = 22
        Me.pbLogo.TabStop = False
        '
        'dgItensLancados
        '
        Me.dgItensLancados.AllowUserToAddRows = False
        Me.dgItensLancados.AllowUserToDeleteRows = False
        Me.dgItensLancados.AllowUserToResizeColumns = False
        Me.dgItensLancados.AllowUserToResizeRows = False
        DataGridViewCellStyle7.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.dgItensLancados.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle7
        Me.dgItensLancados.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgItensLancados.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle8
        Me.dgItensLancados.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgItensLancados.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.IDItem, Me.IDMercadoria, Me.CodigoPesquisa, Me.Decricao, Me.Quantidade, Me.PrecoVenda, Me.ValorTotal, Me.cancelado, Me.guiditem})
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle17.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle17.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle17.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle17.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle17.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgItensLancados.DefaultCellStyle = DataGridViewCellStyle17
        Me.dgItensLancados.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgItensLancados.Location = New System.Drawing.Point(18, 132)
        Me.dgItensLancados.MultiSelect = False
        Me.dgItensLancados.Name = "dgItensLancados"
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle18.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle18.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle18.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle18.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle18.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgItensLancados.RowHeadersDefaultCellStyle = DataGridViewCellStyle18
        Me.dgItensLancados.RowHeadersVisible = False
        Me.dgItensLancados.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgItensLancados.Size = New System.Drawing.Size(388, 191)
        Me.dgItensLancados.TabIndex = 31
        Me.dgItensLancados.TabStop = False
        '
        'IDItem
        '
        Me.IDItem.HeaderText = "IDItem"
        Me.IDItem.Name = "IDItem"
        Me.IDItem.Visible = False
        '
        'IDMercadoria
        '
        Me.IDMercadoria.HeaderText = ""
        Me.IDMercadoria.Name = "IDMercadoria"
        Me.IDMercadoria.ReadOnly = True
        Me.IDMercadoria.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.IDMercadoria.Visible = False
        '
        'CodigoPesquisa
        '
        Me.CodigoPesquisa.FillWeight = 62.94416!
        Me.CodigoPesquisa.HeaderText = "COD"
        Me.CodigoPesquisa.Name = "CodigoPesquisa"
        Me.CodigoPesquisa.ReadOnly = True
        Me.CodigoPesquisa.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'Decricao
        '
        Me.Decricao.FillWeight = 120.0!
        Me.Decricao.HeaderText = "Produto"
        Me.Decricao.Name = "Decricao"
        Me.Decricao.ReadOnly = True
        Me.Decricao.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'Quantidade
        '
        Me.Quantidade.FillWeight = 45.75108!
        Me.Quantidade.HeaderText = "Qtde"
        Me.Quantidade.Name = "Quantidade"
        Me.Quantidade.ReadOnly = True
        Me.Quantidade.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Quantidade.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'PrecoVenda
        '
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle19.Format = "N2"
        Me.PrecoVenda.DefaultCellStyle = DataGridViewCellStyle19
        Me.PrecoVenda.FillWeight = 50.0!
        Me.PrecoVenda.HeaderText = "Preço"
        Me.PrecoVenda.Name = "PrecoVenda"
        Me.PrecoVenda.ReadOnly = True
        Me.PrecoVenda.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'ValorTotal
        '
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle20.Format = "N2"
        Me.ValorTotal.DefaultCellStyle = DataGridViewCellStyle20
        Me.ValorTotal.FillWeight = 50.0!
        Me.ValorTotal.HeaderText = "Total"
        Me.ValorTotal.Name = "ValorTotal"
        Me.ValorTotal.ReadOnly = True
        Me.ValorTotal.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'cancelado
        '
        Me.cancelado.HeaderText = "cancelado"
        Me.cancelado.Name = "cancelado"
        Me.cancelado.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.cancelado.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.cancelado.Visible = False
        '
        'guiditem
        '
        Me.guiditem.HeaderText = "guiditem"
        Me.guiditem.Name = "guiditem"
        Me.guiditem.Visible = False
        '
        'txtQuantidade
        '
        Me.txtQuantidade.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtQuantidade.Location = New System.Drawing.Point(301, 80)
        Me.txtQuantidade.Name = "txtQuantidade"
        Me.txtQuantidade.Size = New System.Drawing.Size(105, 26)
        Me.txtQuantidade.TabIndex = 30
        Me.txtQuantidade.Text = "1"
        Me.txtQuantidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtMercadoriaPesquisa
        '
        Me.txtMercadoriaPesquisa.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.txtMercadoriaPesquisa.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.txtMercadoriaPesquisa.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMercadoriaPesquisa.Location = New System.Drawing.Point(15, 80)
        Me.txtMercadoriaPesquisa.Name = "txtMercadoriaPesquisa"
        Me.txtMercadoriaPesquisa.Size = New System.Drawing.Size(286, 26)
        Me.txtMercadoriaPesquisa.TabIndex = 29
        '
        'lbQuantidade
        '
        Me.lbQuantidade.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbQuantidade.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lbQuantidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbQuantidade.Location = New System.Drawing.Point(301, 54)
        Me.lbQuantidade.Name = "lbQuantidade"
        Me.lbQuantidade.Size = New System.Drawing.Size(105, 23)
        Me.lbQuantidade.TabIndex = 28
        Me.lbQuantidade.Text = "Quantidade"
        Me.lbQuantidade.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbProduto
        '
        Me.lbProduto.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbProduto.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lbProduto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbProduto.Location = New System.Drawing.Point(15, 54)
        Me.lbProduto.Name = "lbProduto"
        Me.lbProduto.Size = New System.Drawing.Size(286, 23)
        Me.lbProduto.TabIndex = 27
        Me.lbProduto.Text = "Produto"
        Me.lbProduto.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lgQtdePessoas
        '
        Me.lgQtdePessoas.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lgQtdePessoas.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lgQtdePessoas.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lgQtdePessoas.Location = New System.Drawing.Point(282, 31)
        Me.lgQtdePessoas.Name = "lgQtdePessoas"
        Me.lgQtdePessoas.Size = New System.Drawing.Size(62, 23)
        Me.lgQtdePessoas.TabIndex = 26
        Me.lgQtdePessoas.Text = "0"
        Me.lgQtdePessoas.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbID
        '
        Me.lbID.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbID.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lbID.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbID.Location = New System.Drawing.Point(212, 31)
        Me.lbID.Name = "lbID"
        Me.lbID.Size = New System.Drawing.Size(70, 23)
        Me.lbID.TabIndex = 25
        Me.lbID.Text = "0"
        Me.lbID.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbPessoas
        '
        Me.lbPessoas.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbPessoas.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lbPessoas.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbPessoas.Location = New System.Drawing.Point(282, 8)
        Me.lbPessoas.Name = "lbPessoas"
        Me.lbPessoas.Size = New System.Drawing.Size(62, 23)
        Me.lbPessoas.TabIndex = 24
        Me.lbPessoas.Text = "Pessoas"
        Me.lbPessoas.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbMesa
        '
        Me.lbMesa.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbMesa.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lbMesa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbMesa.Location = New System.Drawing.Point(212, 8)
        Me.lbMesa.Name = "lbMesa"
        Me.lbMesa.Size = New System.Drawing.Size(70, 23)
        Me.lbMesa.TabIndex = 23
        Me.lbMesa.Text = "Mesa"
        Me.lbMesa.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TableLayoutOperacoesBotoes
        '
        Me.TableLayoutOperacoesBotoes.ColumnCount = 4
        Me.TableLayoutOperacoesBotoes.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutOperacoesBotoes.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutOperacoesBotoes.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutOperacoesBotoes.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutOperacoesBotoes.Controls.Add(Me.btnCancelarItem, 0, 1)
        Me.TableLayoutOperacoesBotoes.Controls.Add(Me.btnDesbloquearLancamento, 0, 1)
        Me.TableLayoutOperacoesBotoes.Controls.Add(Me.btnQuantidadePessoas, 0, 1)
        Me.TableLayoutOperacoesBotoes.Controls.Add(Me.btnItensAdicionarQuantidade, 3, 0)
        Me.TableLayoutOperacoesBotoes.Controls.Add(Me.btnItensLancadosNavegacaoProximo, 1, 0)
        Me.TableLayoutOperacoesBotoes.Controls.Add(Me.btnItensLancadosNavegacaoAnterior, 0, 0)
        Me.TableLayoutOperacoesBotoes.Controls.Add(Me.btnItensDiminuirQuantidade, 2, 0)
        Me.TableLayoutOperacoesBotoes.Controls.Add(Me.btnRemoverTaxaServico, 0, 1)
        Me.TableLayoutOperacoesBotoes.Location = New System.Drawing.Point(11, 555)
        Me.TableLayoutOperacoesBotoes.Margin = New System.Windows.Forms.Padding(3, 3, 6, 3)
        Me.TableLayoutOperacoesBotoes.Name = "TableLayoutOperacoesBotoes"
        Me.TableLayoutOperacoesBotoes.RowCount = 2
        Me.TableLayoutOperacoesBotoes.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutOperacoesBotoes.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutOperacoesBotoes.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutOperacoesBotoes.Size = New System.Drawing.Size(398, 118)
        Me.TableLayoutOperacoesBotoes.TabIndex = 19
        '
        'btnCancelarItem
        '
        Me.btnCancelarItem.BackColor = System.Drawing.Color.DarkOrange
        Me.btnCancelarItem.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancelarItem.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnCancelarItem.Image = Global.CalraRio.Mireria.My.Resources.Resources.cancel1
        Me.btnCancelarItem.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnCancelarItem.Location = New System.Drawing.Point(297, 59)
        Me.btnCancelarItem.Margin = New System.Windows.Forms.Padding(0)
        Me.btnCancelarItem.Name = "btnCancelarItem"
        Me.btnCancelarItem.Size = New System.Drawing.Size(101, 59)
        Me.btnCancelarItem.TabIndex = 68
        Me.btnCancelarItem.Text = "Cancelar Item"
        Me.btnCancelarItem.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCancelarItem.UseVisualStyleBackColor = False
        '
        'btnDesbloquearLancamento
        '
        Me.btnDesbloquearLancamento.BackColor = System.Drawing.Color.DarkOrange
        Me.btnDesbloquearLancamento.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnDesbloquearLancamento.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDesbloquearLancamento.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnDesbloquearLancamento.Image = Global.CalraRio.Mireria.My.Resources.Resources.lock_unlocked_128
        Me.btnDesbloquearLancamento.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnDesbloquearLancamento.Location = New System.Drawing.Point(99, 59)
        Me.btnDesbloquearLancamento.Margin = New System.Windows.Forms.Padding(0)
        Me.btnDesbloquearLancamento.Name = "btnDesbloquearLancamento"
        Me.btnDesbloquearLancamento.Padding = New System.Windows.Forms.Padding(3)
        Me.btnDesbloquearLancamento.Size = New System.Drawing.Size(99, 59)
        Me.btnDesbloquearLancamento.TabIndex = 67
        Me.btnDesbloquearLancamento.Text = "Liberar"
        Me.btnDesbloquearLancamento.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnDesbloquearLancamento.UseVisualStyleBackColor = False
        '
        'btnQuantidadePessoas
        '
        Me.btnQuantidadePessoas.BackColor = System.Drawing.Color.DarkOrange
        Me.btnQuantidadePessoas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnQuantidadePessoas.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnQuantidadePessoas.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnQuantidadePessoas.Image = Global.CalraRio.Mireria.My.Resources.Resources._2000px_Group_font_awesome_svg
        Me.btnQuantidadePessoas.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnQuantidadePessoas.Location = New System.Drawing.Point(198, 59)
        Me.btnQuantidadePessoas.Margin = New System.Windows.Forms.Padding(0)
        Me.btnQuantidadePessoas.Name = "btnQuantidadePessoas"
        Me.btnQuantidadePessoas.Padding = New System.Windows.Forms.Padding(3)
        Me.btnQuantidadePessoas.Size = New System.Drawing.Size(99, 59)
        Me.btnQuantidadePessoas.TabIndex = 63
        Me.btnQuantidadePessoas.Text = "Alterar"
        Me.btnQuantidadePessoas.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnQuantidadePessoas.UseVisualStyleBackColor = False
        '
        'btnItensAdicionarQuantidade
        '
        Me.btnItensAdicionarQuantidade.BackColor = System.Drawing.Color.DarkOrange
        Me.btnItensAdicionarQuantidade.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnItensAdicionarQuantidade.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnItensAdicionarQuantidade.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnItensAdicionarQuantidade.Location = New System.Drawing.Point(297, 0)
        Me.btnItensAdicionarQuantidade.Margin = New System.Windows.Forms.Padding(0)
        Me.btnItensAdicionarQuantidade.Name = "btnItensAdicionarQuantidade"
        Me.btnItensAdicionarQuantidade.Padding = New System.Windows.Forms.Padding(3)
        Me.btnItensAdicionarQuantidade.Size = New System.Drawing.Size(101, 59)
        Me.btnItensAdicionarQuantidade.TabIndex = 5
        Me.btnItensAdicionarQuantidade.Text = "+1"
        Me.btnItensAdicionarQuantidade.UseVisualStyleBackColor = False
        '
        'btnItensLancadosNavegacaoProximo
        '
        Me.btnItensLancadosNavegacaoProximo.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnItensLancadosNavegacaoProximo.BackColor = System.Drawing.Color.DarkOrange
        Me.btnItensLancadosNavegacaoProximo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnItensLancadosNavegacaoProximo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnItensLancadosNavegacaoProximo.Image = CType(resources.GetObject("btnItensLancadosNavegacaoProximo.Image"), System.Drawing.Image)
        Me.btnItensLancadosNavegacaoProximo.Location = New System.Drawing.Point(99, 0)
        Me.btnItensLancadosNavegacaoProximo.Margin = New System.Windows.Forms.Padding(0)
        Me.btnItensLancadosNavegacaoProximo.Name = "btnItensLancadosNavegacaoProximo"
        Me.btnItensLancadosNavegacaoProximo.Padding = New System.Windows.Forms.Padding(3)
        Me.btnItensLancadosNavegacaoProximo.Size = New System.Drawing.Size(99, 59)
        Me.btnItensLancadosNavegacaoProximo.TabIndex = 3
        Me.btnItensLancadosNavegacaoProximo.UseVisualStyleBackColor = False
        '
        'btnItensLancadosNavegacaoAnterior
        '
        Me.btnItensLancadosNavegacaoAnterior.BackColor = System.Drawing.Color.DarkOrange
        Me.btnItensLancadosNavegacaoAnterior.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnItensLancadosNavegacaoAnterior.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnItensLancadosNavegacaoAnterior.Image = CType(resources.GetObject("btnItensLancadosNavegacaoAnterior.Image"), System.Drawing.Image)
        Me.btnItensLancadosNavegacaoAnterior.Location = New System.Drawing.Point(0, 0)
        Me.btnItensLancadosNavegacaoAnterior.Margin = New System.Windows.Forms.Padding(0)
        Me.btnItensLancadosNavegacaoAnterior.Name = "btnItensLancadosNavegacaoAnterior"
        Me.btnItensLancadosNavegacaoAnterior.Padding = New System.Windows.Forms.Padding(3)
        Me.btnItensLancadosNavegacaoAnterior.Size = New System.Drawing.Size(99, 59)
        Me.btnItensLancadosNavegacaoAnterior.TabIndex = 1
        Me.btnItensLancadosNavegacaoAnterior.UseVisualStyleBackColor = False
        '
        'btnItensDiminuirQuantidade
        '
        Me.btnItensDiminuirQuantidade.BackColor = System.Drawing.Color.DarkOrange
        Me.btnItensDiminuirQuantidade.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnItensDiminuirQuantidade.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnItensDiminuirQuantidade.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnItensDiminuirQuantidade.Location = New System.Drawing.Point(198, 0)
        Me.btnItensDiminuirQuantidade.Margin = New System.Windows.Forms.Padding(0)
        Me.btnItensDiminuirQuantidade.Name = "btnItensDiminuirQuantidade"
        Me.btnItensDiminuirQuantidade.Padding = New System.Windows.Forms.Padding(3)
        Me.btnItensDiminuirQuantidade.Size = New System.Drawing.Size(99, 59)
        Me.btnItensDiminuirQuantidade.TabIndex = 4
        Me.btnItensDiminuirQuantidade.Text = "-1"
        Me.btnItensDiminuirQuantidade.UseVisualStyleBackColor = False
        '
        'btnRemoverTaxaServico
        '
        Me.btnRemoverTaxaServico.BackColor = System.Drawing.Color.DarkOrange
        Me.btnRemoverTaxaServico.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRemoverTaxaServico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRemoverTaxaServico.Image = CType(resources.GetObject("btnRemoverTaxaServico.Image"), System.Drawing.Image)
        Me.btnRemoverTaxaServico.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnRemoverTaxaServico.Location = New System.Drawing.Point(0, 59)
        Me.btnRemoverTaxaServico.Margin = New System.Windows.Forms.Padding(0)
        Me.btnRemoverTaxaServico.Name = "btnRemoverTaxaServico"
        Me.btnRemoverTaxaServico.Size = New System.Drawing.Size(99, 59)
        Me.btnRemoverTaxaServico.TabIndex = 62
        Me.btnRemoverTaxaServico.TabStop = False
        Me.btnRemoverTaxaServico.Text = "Remover Taxa Serviço"
        Me.btnRemoverTaxaServico.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnRemoverTaxaServico.UseVisualStyleBackColor = False
        '
        'gpListaProdutos
        '
        Me.gpListaProdutos.BackColor = System.Drawing.Color.Transparent
        Me.gpListaProdutos.Controls.Add(Me.TableLayoutItens)
        Me.gpListaProdutos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gpListaProdutos.Location = New System.Drawing.Point(427, 0)
        Me.gpListaProdutos.Margin = New System.Windows.Forms.Padding(0)
        Me.gpListaProdutos.Name = "gpListaProdutos"
        Me.gpListaProdutos.Padding = New System.Windows.Forms.Padding(0, 10, 10, 10)
        Me.gpListaProdutos.Size = New System.Drawing.Size(581, 681)
        Me.gpListaProdutos.TabIndex = 1
        '
        'TableLayoutItens
        '
        Me.TableLayoutItens.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutItens.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.TableLayoutItens.ColumnCount = 1
        Me.TableLayoutItens.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutItens.Controls.Add(Me.TableLayoutBotoesPrincipais, 0, 4)
        Me.TableLayoutItens.Controls.Add(Me.TableLayoutItesnMaster, 0, 3)
        Me.TableLayoutItens.Controls.Add(Me.TableLayoutGrupos, 0, 1)
        Me.TableLayoutItens.Controls.Add(Me.lbGrupoProdutos, 0, 0)
        Me.TableLayoutItens.Controls.Add(Me.lv, 0, 2)
        Me.TableLayoutItens.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutItens.Location = New System.Drawing.Point(0, 10)
        Me.TableLayoutItens.Name = "TableLayoutItens"
        Me.TableLayoutItens.RowCount = 5
        Me.TableLayoutItens.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 5.0!))
        Me.TableLayoutItens.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutItens.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 5.0!))
        Me.TableLayoutItens.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 57.72727!))
        Me.TableLayoutItens.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 12.42424!))
        Me.TableLayoutItens.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutItens.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutItens.Size = New System.Drawing.Size(571, 661)
        Me.TableLayoutItens.TabIndex = 0
        '
        'TableLayoutBotoesPrincipais
        '
        Me.TableLayoutBotoesPrincipais.ColumnCount = 4
        Me.TableLayoutBotoesPrincipais.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutBotoesPrincipais.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutBotoesPrincipais.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutBotoesPrincipais.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutBotoesPrincipais.Controls.Add(Me.btnFinalizarPedido, 3, 0)
        Me.TableLayoutBotoesPrincipais.Controls.Add(Me.brnDesconto, 1, 0)
        Me.TableLayoutBotoesPrincipais.Controls.Add(Me.btnFuncoes, 0, 0)
        Me.TableLayoutBotoesPrincipais.Controls.Add(Me.btnCancelarPedido, 2, 0)
        Me.TableLayoutBotoesPrincipais.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TableLayoutBotoesPrincipais.Location = New System.Drawing.Point(4, 582)
        Me.TableLayoutBotoesPrincipais.Name = "TableLayoutBotoesPrincipais"
        Me.TableLayoutBotoesPrincipais.RowCount = 1
        Me.TableLayoutBotoesPrincipais.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutBotoesPrincipais.Size = New System.Drawing.Size(563, 75)
        Me.TableLayoutBotoesPrincipais.TabIndex = 14
        '
        'btnFinalizarPedido
        '
        Me.btnFinalizarPedido.BackColor = System.Drawing.Color.Gold
        Me.btnFinalizarPedido.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnFinalizarPedido.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnFinalizarPedido.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFinalizarPedido.Image = Global.CalraRio.Mireria.My.Resources.Resources.pencil_and_paper_5121
        Me.btnFinalizarPedido.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnFinalizarPedido.Location = New System.Drawing.Point(420, 0)
        Me.btnFinalizarPedido.Margin = New System.Windows.Forms.Padding(0)
        Me.btnFinalizarPedido.Name = "btnFinalizarPedido"
        Me.btnFinalizarPedido.Padding = New System.Windows.Forms.Padding(3)
        Me.btnFinalizarPedido.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnFinalizarPedido.Size = New System.Drawing.Size(143, 75)
        Me.btnFinalizarPedido.TabIndex = 5
        Me.btnFinalizarPedido.Text = "      Finalizar Pedido"
        Me.btnFinalizarPedido.UseVisualStyleBackColor = False
        '
        'brnDesconto
        '
        Me.brnDesconto.BackColor = System.Drawing.Color.Gold
        Me.brnDesconto.Dock = System.Windows.Forms.DockStyle.Fill
        Me.brnDesconto.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.brnDesconto.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.brnDesconto.Image = Global.CalraRio.Mireria.My.Resources.Resources.discount_5121
        Me.brnDesconto.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.brnDesconto.Location = New System.Drawing.Point(140, 0)
        Me.brnDesconto.Margin = New System.Windows.Forms.Padding(0)
        Me.brnDesconto.Name = "brnDesconto"
        Me.brnDesconto.Padding = New System.Windows.Forms.Padding(3)
        Me.brnDesconto.Size = New System.Drawing.Size(140, 75)
        Me.brnDesconto.TabIndex = 3
        Me.brnDesconto.Text = "            Desconto"
        Me.brnDesconto.UseVisualStyleBackColor = False
        '
        'btnFuncoes
        '
        Me.btnFuncoes.BackColor = System.Drawing.Color.Gold
        Me.btnFuncoes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnFuncoes.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnFuncoes.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFuncoes.Image = CType(resources.GetObject("btnFuncoes.Image"), System.Drawing.Image)
        Me.btnFuncoes.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnFuncoes.Location = New System.Drawing.Point(0, 0)
        Me.btnFuncoes.Margin = New System.Windows.Forms.Padding(0)
        Me.btnFuncoes.Name = "btnFuncoes"
        Me.btnFuncoes.Padding = New System.Windows.Forms.Padding(3)
        Me.btnFuncoes.Size = New System.Drawing.Size(140, 75)
        Me.btnFuncoes.TabIndex = 1
        Me.btnFuncoes.Text = "            Funções"
        Me.btnFuncoes.UseVisualStyleBackColor = False
        '
        'btnCancelarPedido
        '
        Me.btnCancelarPedido.BackColor = System.Drawing.Color.Gold
        Me.btnCancelarPedido.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnCancelarPedido.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancelarPedido.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold)
        Me.btnCancelarPedido.Image = Global.CalraRio.Mireria.My.Resources.Resources.cancel
        Me.btnCancelarPedido.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancelarPedido.Location = New System.Drawing.Point(280, 0)
        Me.btnCancelarPedido.Margin = New System.Windows.Forms.Padding(0)
        Me.btnCancelarPedido.Name = "btnCancelarPedido"
        Me.btnCancelarPedido.Padding = New System.Windows.Forms.Padding(3)
        Me.btnCancelarPedido.Size = New System.Drawing.Size(140, 75)
        Me.btnCancelarPedido.TabIndex = 4
        Me.btnCancelarPedido.Text = "             Cancelar      Pedido"
        Me.btnCancelarPedido.UseVisualStyleBackColor = False
        '
        'TableLayoutItesnMaster
        '
        Me.TableLayoutItesnMaster.ColumnCount = 2
        Me.TableLayoutItesnMaster.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 89.93123!))
        Me.TableLayoutItesnMaster.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 10.06877!))
        Me.TableLayoutItesnMaster.Controls.Add(Me.TableLayoutItensPedido, 0, 0)
        Me.TableLayoutItesnMaster.Controls.Add(Me.TableLayoutINavegacaotensPedido, 1, 0)
        Me.TableLayoutItesnMaster.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutItesnMaster.Location = New System.Drawing.Point(1, 198)
        Me.TableLayoutItesnMaster.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutItesnMaster.Name = "TableLayoutItesnMaster"
        Me.TableLayoutItesnMaster.RowCount = 1
        Me.TableLayoutItesnMaster.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutItesnMaster.Size = New System.Drawing.Size(569, 377)
        Me.TableLayoutItesnMaster.TabIndex = 4
        '
        'TableLayoutItensPedido
        '
        Me.TableLayoutItensPedido.ColumnCount = 4
        Me.TableLayoutItensPedido.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutItensPedido.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutItensPedido.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutItensPedido.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutItensPedido.Controls.Add(Me.BotaoGrupoMercadoria24, 0, 3)
        Me.TableLayoutItensPedido.Controls.Add(Me.BotaoGrupoMercadoria9, 0, 0)
        Me.TableLayoutItensPedido.Controls.Add(Me.BotaoGrupoMercadoria10, 1, 0)
        Me.TableLayoutItensPedido.Controls.Add(Me.BotaoGrupoMercadoria11, 2, 0)
        Me.TableLayoutItensPedido.Controls.Add(Me.BotaoGrupoMercadoria12, 3, 0)
        Me.TableLayoutItensPedido.Controls.Add(Me.BotaoGrupoMercadoria13, 0, 1)
        Me.TableLayoutItensPedido.Controls.Add(Me.BotaoGrupoMercadoria14, 1, 1)
        Me.TableLayoutItensPedido.Controls.Add(Me.BotaoGrupoMercadoria15, 2, 1)
        Me.TableLayoutItensPedido.Controls.Add(Me.BotaoGrupoMercadoria16, 3, 1)
        Me.TableLayoutItensPedido.Controls.Add(Me.BotaoGrupoMercadoria17, 0, 2)
        Me.TableLayoutItensPedido.Controls.Add(Me.BotaoGrupoMercadoria18, 1, 2)
        Me.TableLayoutItensPedido.Controls.Add(Me.BotaoGrupoMercadoria19, 2, 2)
        Me.TableLayoutItensPedido.Controls.Add(Me.BotaoGrupoMercadoria20, 3, 2)
        Me.TableLayoutItensPedido.Controls.Add(Me.BotaoGrupoMercadoria21, 0, 3)
        Me.TableLayoutItensPedido.Controls.Add(Me.BotaoGrupoMercadoria22, 1, 3)
        Me.TableLayoutItensPedido.Controls.Add(Me.BotaoGrupoMercadoria23, 2, 3)
        Me.TableLayoutItensPedido.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutItensPedido.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutItensPedido.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutItensPedido.Name = "TableLayoutItensPedido"
        Me.TableLayoutItensPedido.RowCount = 4
        Me.TableLayoutItensPedido.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutItensPedido.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutItensPedido.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutItensPedido.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutItensPedido.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutItensPedido.Size = New System.Drawing.Size(511, 377)
        Me.TableLayoutItensPedido.TabIndex = 4
        '
        'BotaoGrupoMercadoria24
        '
        Me.BotaoGrupoMercadoria24.Ativar = False
        Me.BotaoGrupoMercadoria24.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.BotaoGrupoMercadoria24.Cor = System.Drawing.Color.Empty
        Me.BotaoGrupoMercadoria24.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BotaoGrupoMercadoria24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BotaoGrupoMercadoria24.Grupo = Nothing
        Me.BotaoGrupoMercadoria24.Location = New System.Drawing.Point(127, 282)
        Me.BotaoGrupoMercadoria24.Loja = Nothing
        Me.BotaoGrupoMercadoria24.Margin = New System.Windows.Forms.Padding(0)
        Me.BotaoGrupoMercadoria24.Mercadoria = Nothing
        Me.BotaoGrupoMercadoria24.Name = "BotaoGrupoMercadoria24"
        Me.BotaoGrupoMercadoria24.Numero = 24
        Me.BotaoGrupoMercadoria24.Padding = New System.Windows.Forms.Padding(3)
        Me.BotaoGrupoMercadoria24.Size = New System.Drawing.Size(127, 95)
        Me.BotaoGrupoMercadoria24.TabIndex = 17
        '
        'BotaoGrupoMercadoria9
        '
        Me.BotaoGrupoMercadoria9.Ativar = False
        Me.BotaoGrupoMercadoria9.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.BotaoGrupoMercadoria9.Cor = System.Drawing.Color.Empty
        Me.BotaoGrupoMercadoria9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BotaoGrupoMercadoria9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BotaoGrupoMercadoria9.Grupo = Nothing
        Me.BotaoGrupoMercadoria9.Location = New System.Drawing.Point(0, 0)
        Me.BotaoGrupoMercadoria9.Loja = Nothing
        Me.BotaoGrupoMercadoria9.Margin = New System.Windows.Forms.Padding(0)
        Me.BotaoGrupoMercadoria9.Mercadoria = Nothing
        Me.BotaoGrupoMercadoria9.Name = "BotaoGrupoMercadoria9"
        Me.BotaoGrupoMercadoria9.Numero = 11
        Me.BotaoGrupoMercadoria9.Padding = New System.Windows.Forms.Padding(3)
        Me.BotaoGrupoMercadoria9.Size = New System.Drawing.Size(127, 94)
        Me.BotaoGrupoMercadoria9.TabIndex = 0
        '
        'BotaoGrupoMercadoria10
        '
        Me.BotaoGrupoMercadoria10.Ativar = False
        Me.BotaoGrupoMercadoria10.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.BotaoGrupoMercadoria10.Cor = System.Drawing.Color.Empty
        Me.BotaoGrupoMercadoria10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BotaoGrupoMercadoria10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BotaoGrupoMercadoria10.Grupo = Nothing
        Me.BotaoGrupoMercadoria10.Location = New System.Drawing.Point(127, 0)
        Me.BotaoGrupoMercadoria10.Loja = Nothing
        Me.BotaoGrupoMercadoria10.Margin = New System.Windows.Forms.Padding(0)
        Me.BotaoGrupoMercadoria10.Mercadoria = Nothing
        Me.BotaoGrupoMercadoria10.Name = "BotaoGrupoMercadoria10"
        Me.BotaoGrupoMercadoria10.Numero = 12
        Me.BotaoGrupoMercadoria10.Padding = New System.Windows.Forms.Padding(3)
        Me.BotaoGrupoMercadoria10.Size = New System.Drawing.Size(127, 94)
        Me.BotaoGrupoMercadoria10.TabIndex = 1
        '
        'BotaoGrupoMercadoria11
        '
        Me.BotaoGrupoMercadoria11.Ativar = False
        Me.BotaoGrupoMercadoria11.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.BotaoGrupoMercadoria11.Cor = System.Drawing.Color.Empty
        Me.BotaoGrupoMercadoria11.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BotaoGrupoMercadoria11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BotaoGrupoMercadoria11.Grupo = Nothing
        Me.BotaoGrupoMercadoria11.Location = New System.Drawing.Point(254, 0)
        Me.BotaoGrupoMercadoria11.Loja = Nothing
        Me.BotaoGrupoMercadoria11.Margin = New System.Windows.Forms.Padding(0)
        Me.BotaoGrupoMercadoria11.Mercadoria = Nothing
        Me.BotaoGrupoMercadoria11.Name = "BotaoGrupoMercadoria11"
        Me.BotaoGrupoMercadoria11.Numero = 13
        Me.BotaoGrupoMercadoria11.Padding = New System.Windows.Forms.Padding(3)
        Me.BotaoGrupoMercadoria11.Size = New System.Drawing.Size(127, 94)
        Me.BotaoGrupoMercadoria11.TabIndex = 2
        '
        'BotaoGrupoMercadoria12
        '
        Me.BotaoGrupoMercadoria12.Ativar = False
        Me.BotaoGrupoMercadoria12.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.BotaoGrupoMercadoria12.Cor = System.Drawing.Color.Empty
        Me.BotaoGrupoMercadoria12.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BotaoGrupoMercadoria12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BotaoGrupoMercadoria12.Grupo = Nothing
        Me.BotaoGrupoMercadoria12.Location = New System.Drawing.Point(381, 0)
        Me.BotaoGrupoMercadoria12.Loja = Nothing
        Me.BotaoGrupoMercadoria12.Margin = New System.Windows.Forms.Padding(0)
        Me.BotaoGrupoMercadoria12.Mercadoria = Nothing
        Me.BotaoGrupoMercadoria12.Name = "BotaoGrupoMercadoria12"
        Me.BotaoGrupoMercadoria12.Numero = 14
        Me.BotaoGrupoMercadoria12.Padding = New System.Windows.Forms.Padding(3)
        Me.BotaoGrupoMercadoria12.Size = New System.Drawing.Size(130, 94)
        Me.BotaoGrupoMercadoria12.TabIndex = 3
        '
        'BotaoGrupoMercadoria13
        '
        Me.BotaoGrupoMercadoria13.Ativar = False
        Me.BotaoGrupoMercadoria13.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.BotaoGrupoMercadoria13.Cor = System.Drawing.Color.Empty
        Me.BotaoGrupoMercadoria13.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BotaoGrupoMercadoria13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BotaoGrupoMercadoria13.Grupo = Nothing
        Me.BotaoGrupoMercadoria13.Location = New System.Drawing.Point(0, 94)
        Me.BotaoGrupoMercadoria13.Loja = Nothing
        Me.BotaoGrupoMercadoria13.Margin = New System.Windows.Forms.Padding(0)
        Me.BotaoGrupoMercadoria13.Mercadoria = Nothing
        Me.BotaoGrupoMercadoria13.Name = "BotaoGrupoMercadoria13"
        Me.BotaoGrupoMercadoria13.Numero = 15
        Me.BotaoGrupoMercadoria13.Padding = New System.Windows.Forms.Padding(3)
        Me.BotaoGrupoMercadoria13.Size = New System.Drawing.Size(127, 94)
        Me.BotaoGrupoMercadoria13.TabIndex = 4
        '
        'BotaoGrupoMercadoria14
        '
        Me.BotaoGrupoMercadoria14.Ativar = False
        Me.BotaoGrupoMercadoria14.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.BotaoGrupoMercadoria14.Cor = System.Drawing.Color.Empty
        Me.BotaoGrupoMercadoria14.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BotaoGrupoMercadoria14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BotaoGrupoMercadoria14.Grupo = Nothing
        Me.BotaoGrupoMercadoria14.Location = New System.Drawing.Point(127, 94)
        Me.BotaoGrupoMercadoria14.Loja = Nothing
        Me.BotaoGrupoMercadoria14.Margin = New System.Windows.Forms.Padding(0)
        Me.BotaoGrupoMercadoria14.Mercadoria = Nothing
        Me.BotaoGrupoMercadoria14.Name = "BotaoGrupoMercadoria14"
        Me.BotaoGrupoMercadoria14.Numero = 16
        Me.BotaoGrupoMercadoria14.Padding = New System.Windows.Forms.Padding(3)
        Me.BotaoGrupoMercadoria14.Size = New System.Drawing.Size(127, 94)
        Me.BotaoGrupoMercadoria14.TabIndex = 5
        '
        'BotaoGrupoMercadoria15
        '
        Me.BotaoGrupoMercadoria15.Ativar = False
        Me.BotaoGrupoMercadoria15.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.BotaoGrupoMercadoria15.Cor = System.Drawing.Color.Empty
        Me.BotaoGrupoMercadoria15.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BotaoGrupoMercadoria15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BotaoGrupoMercadoria15.Grupo = Nothing
        Me.BotaoGrupoMercadoria15.Location = New System.Drawing.Point(254, 94)
        Me.BotaoGrupoMercadoria15.Loja = Nothing
        Me.BotaoGrupoMercadoria15.Margin = New System.Windows.Forms.Padding(0)
        Me.BotaoGrupoMercadoria15.Mercadoria = Nothing
        Me.BotaoGrupoMercadoria15.Name = "BotaoGrupoMercadoria15"
        Me.BotaoGrupoMercadoria15.Numero = 17
        Me.BotaoGrupoMercadoria15.Padding = New System.Windows.Forms.Padding(3)
        Me.BotaoGrupoMercadoria15.Size = New System.Drawing.Size(127, 94)
        Me.BotaoGrupoMercadoria15.TabIndex = 6
        '
        'BotaoGrupoMercadoria16
        '
        Me.BotaoGrupoMercadoria16.Ativar = False
        Me.BotaoGrupoMercadoria16.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.BotaoGrupoMercadoria16.Cor = System.Drawing.Color.Empty
        Me.BotaoGrupoMercadoria16.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BotaoGrupoMercadoria16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BotaoGrupoMercadoria16.Grupo = Nothing
        Me.BotaoGrupoMercadoria16.Location = New System.Drawing.Point(381, 94)
        Me.BotaoGrupoMercadoria16.Loja = Nothing
        Me.BotaoGrupoMercadoria16.Margin = New System.Windows.Forms.Padding(0)
        Me.BotaoGrupoMercadoria16.Mercadoria = Nothing
        Me.BotaoGrupoMercadoria16.Name = "BotaoGrupoMercadoria16"
        Me.BotaoGrupoMercadoria16.Numero = 18
        Me.BotaoGrupoMercadoria16.Padding = New System.Windows.Forms.Padding(3)
        Me.BotaoGrupoMercadoria16.Size = New System.Drawing.Size(130, 94)
        Me.BotaoGrupoMercadoria16.TabIndex = 7
        '
        'BotaoGrupoMercadoria17
        '
        Me.BotaoGrupoMercadoria17.Ativar = False
        Me.BotaoGrupoMercadoria17.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.BotaoGrupoMercadoria17.Cor = System.Drawing.Color.Empty
        Me.BotaoGrupoMercadoria17.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BotaoGrupoMercadoria17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BotaoGrupoMercadoria17.Grupo = Nothing
        Me.BotaoGrupoMercadoria17.Location = New System.Drawing.Point(0, 188)
        Me.BotaoGrupoMercadoria17.Loja = Nothing
        Me.BotaoGrupoMercadoria17.Margin = New System.Windows.Forms.Padding(0)
        Me.BotaoGrupoMercadoria17.Mercadoria = Nothing
        Me.BotaoGrupoMercadoria17.Name = "BotaoGrupoMercadoria17"
        Me.BotaoGrupoMercadoria17.Numero = 19
        Me.BotaoGrupoMercadoria17.Padding = New System.Windows.Forms.Padding(3)
        Me.BotaoGrupoMercadoria17.Size = New System.Drawing.Size(127, 94)
        Me.BotaoGrupoMercadoria17.TabIndex = 8
        '
        'BotaoGrupoMercadoria18
        '
        Me.BotaoGrupoMercadoria18.Ativar = False
        Me.BotaoGrupoMercadoria18.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.BotaoGrupoMercadoria18.Cor = System.Drawing.Color.Empty
        Me.BotaoGrupoMercadoria18.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BotaoGrupoMercadoria18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BotaoGrupoMercadoria18.Grupo = Nothing
        Me.BotaoGrupoMercadoria18.Location = New System.Drawing.Point(127, 188)
        Me.BotaoGrupoMercadoria18.Loja = Nothing
        Me.BotaoGrupoMercadoria18.Margin = New System.Windows.Forms.Padding(0)
        Me.BotaoGrupoMercadoria18.Mercadoria = Nothing
        Me.BotaoGrupoMercadoria18.Name = "BotaoGrupoMercadoria18"
        Me.BotaoGrupoMercadoria18.Numero = 20
        Me.BotaoGrupoMercadoria18.Padding = New System.Windows.Forms.Padding(3)
        Me.BotaoGrupoMercadoria18.Size = New System.Drawing.Size(127, 94)
        Me.BotaoGrupoMercadoria18.TabIndex = 9
        '
        'BotaoGrupoMercadoria19
        '
        Me.BotaoGrupoMercadoria19.Ativar = False
        Me.BotaoGrupoMercadoria19.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.BotaoGrupoMercadoria19.Cor = System.Drawing.Color.Empty
        Me.BotaoGrupoMercadoria19.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BotaoGrupoMercadoria19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BotaoGrupoMercadoria19.Grupo = Nothing
        Me.BotaoGrupoMercadoria19.Location = New System.Drawing.Point(254, 188)
        Me.BotaoGrupoMercadoria19.Loja = Nothing
        Me.BotaoGrupoMercadoria19.Margin = New System.Windows.Forms.Padding(0)
        Me.BotaoGrupoMercadoria19.Mercadoria = Nothing
        Me.BotaoGrupoMercadoria19.Name = "BotaoGrupoMercadoria19"
        Me.BotaoGrupoMercadoria19.Numero = 21
        Me.BotaoGrupoMercadoria19.Padding = New System.Windows.Forms.Padding(3)
        Me.BotaoGrupoMercadoria19.Size = New System.Drawing.Size(127, 94)
        Me.BotaoGrupoMercadoria19.TabIndex = 10
        '
        'BotaoGrupoMercadoria20
        '
        Me.BotaoGrupoMercadoria20.Ativar = False
        Me.BotaoGrupoMercadoria20.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.BotaoGrupoMercadoria20.Cor = System.Drawing.Color.Empty
        Me.BotaoGrupoMercadoria20.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BotaoGrupoMercadoria20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BotaoGrupoMercadoria20.Grupo = Nothing
        Me.BotaoGrupoMercadoria20.Location = New System.Drawing.Point(381, 188)
        Me.BotaoGrupoMercadoria20.Loja = Nothing
        Me.BotaoGrupoMercadoria20.Margin = New System.Windows.Forms.Padding(0)
        Me.BotaoGrupoMercadoria20.Mercadoria = Nothing
        Me.BotaoGrupoMercadoria20.Name = "BotaoGrupoMercadoria20"
        Me.BotaoGrupoMercadoria20.Numero = 22
        Me.BotaoGrupoMercadoria20.Padding = New System.Windows.Forms.Padding(3)
        Me.BotaoGrupoMercadoria20.Size = New System.Drawing.Size(130, 94)
        Me.BotaoGrupoMercadoria20.TabIndex = 11
        '
        'BotaoGrupoMercadoria21
        '
        Me.BotaoGrupoMercadoria21.Ativar = False
        Me.BotaoGrupoMercadoria21.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.BotaoGrupoMercadoria21.Cor = System.Drawing.Color.Empty
        Me.BotaoGrupoMercadoria21.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BotaoGrupoMercadoria21.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BotaoGrupoMercadoria21.Grupo = Nothing
        Me.BotaoGrupoMercadoria21.Location = New System.Drawing.Point(0, 282)
        Me.BotaoGrupoMercadoria21.Loja = Nothing
        Me.BotaoGrupoMercadoria21.Margin = New System.Windows.Forms.Padding(0)
        Me.BotaoGrupoMercadoria21.Mercadoria = Nothing
        Me.BotaoGrupoMercadoria21.Name = "BotaoGrupoMercadoria21"
        Me.BotaoGrupoMercadoria21.Numero = 23
        Me.BotaoGrupoMercadoria21.Padding = New System.Windows.Forms.Padding(3)
        Me.BotaoGrupoMercadoria21.Size = New System.Drawing.Size(127, 95)
        Me.BotaoGrupoMercadoria21.TabIndex = 12
        '
        'BotaoGrupoMercadoria22
        '
        Me.BotaoGrupoMercadoria22.Ativar = False
        Me.BotaoGrupoMercadoria22.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.BotaoGrupoMercadoria22.Cor = System.Drawing.Color.Empty
        Me.BotaoGrupoMercadoria22.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BotaoGrupoMercadoria22.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BotaoGrupoMercadoria22.Grupo = Nothing
        Me.BotaoGrupoMercadoria22.Location = New System.Drawing.Point(254, 282)
        Me.BotaoGrupoMercadoria22.Loja = Nothing
        Me.BotaoGrupoMercadoria22.Margin = New System.Windows.Forms.Padding(0)
        Me.BotaoGrupoMercadoria22.Mercadoria = Nothing
        Me.BotaoGrupoMercadoria22.Name = "BotaoGrupoMercadoria22"
        Me.BotaoGrupoMercadoria22.Numero = 25
        Me.BotaoGrupoMercadoria22.Padding = New System.Windows.Forms.Padding(3)
        Me.BotaoGrupoMercadoria22.Size = New System.Drawing.Size(127, 95)
        Me.BotaoGrupoMercadoria22.TabIndex = 13
        '
        'BotaoGrupoMercadoria23
        '
        Me.BotaoGrupoMercadoria23.Ativar = False
        Me.BotaoGrupoMercadoria23.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.BotaoGrupoMercadoria23.Cor = System.Drawing.Color.Empty
        Me.BotaoGrupoMercadoria23.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BotaoGrupoMercadoria23.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BotaoGrupoMercadoria23.Grupo = Nothing
        Me.BotaoGrupoMercadoria23.Location = New System.Drawing.Point(381, 282)
        Me.BotaoGrupoMercadoria23.Loja = Nothing
        Me.BotaoGrupoMercadoria23.Margin = New System.Windows.Forms.Padding(0)
        Me.BotaoGrupoMercadoria23.Mercadoria = Nothing
        Me.BotaoGrupoMercadoria23.Name = "BotaoGrupoMercadoria23"
        Me.BotaoGrupoMercadoria23.Numero = 26
        Me.BotaoGrupoMercadoria23.Padding = New System.Windows.Forms.Padding(3)
        Me.BotaoGrupoMercadoria23.Size = New System.Drawing.Size(130, 95)
        Me.BotaoGrupoMercadoria23.TabIndex = 14
        '
        'TableLayoutINavegacaotensPedido
        '
        Me.TableLayoutINavegacaotensPedido.ColumnCount = 1
        Me.TableLayoutINavegacaotensPedido.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutINavegacaotensPedido.Controls.Add(Me.btnPaginacaoMercadoriaAnterior, 0, 0)
        Me.TableLayoutINavegacaotensPedido.Controls.Add(Me.btnPaginacaoMercadoriaProxima, 0, 1)
        Me.TableLayoutINavegacaotensPedido.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutINavegacaotensPedido.Location = New System.Drawing.Point(514, 3)
        Me.TableLayoutINavegacaotensPedido.Name = "TableLayoutINavegacaotensPedido"
        Me.TableLayoutINavegacaotensPedido.RowCount = 2
        Me.TableLayoutINavegacaotensPedido.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutINavegacaotensPedido.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutINavegacaotensPedido.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutINavegacaotensPedido.Size = New System.Drawing.Size(52, 371)
        Me.TableLayoutINavegacaotensPedido.TabIndex = 1
        '
        'btnPaginacaoMercadoriaAnterior
        '
        Me.btnPaginacaoMercadoriaAnterior.BackColor = System.Drawing.Color.Gold
        Me.btnPaginacaoMercadoriaAnterior.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnPaginacaoMercadoriaAnterior.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPaginacaoMercadoriaAnterior.Image = Global.CalraRio.Mireria.My.Resources.Resources.setaAcimaMenor
        Me.btnPaginacaoMercadoriaAnterior.Location = New System.Drawing.Point(0, 0)
        Me.btnPaginacaoMercadoriaAnterior.Margin = New System.Windows.Forms.Padding(0)
        Me.btnPaginacaoMercadoriaAnterior.Name = "btnPaginacaoMercadoriaAnterior"
        Me.btnPaginacaoMercadoriaAnterior.Padding = New System.Windows.Forms.Padding(3)
        Me.btnPaginacaoMercadoriaAnterior.Size = New System.Drawing.Size(52, 185)
        Me.btnPaginacaoMercadoriaAnterior.TabIndex = 0
        Me.btnPaginacaoMercadoriaAnterior.UseVisualStyleBackColor = False
        '
        'btnPaginacaoMercadoriaProxima
        '
        Me.btnPaginacaoMercadoriaProxima.BackColor = System.Drawing.Color.Gold
        Me.btnPaginacaoMercadoriaProxima.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnPaginacaoMercadoriaProxima.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPaginacaoMercadoriaProxima.Image = Global.CalraRio.Mireria.My.Resources.Resources.setaAbaixoMenor
        Me.btnPaginacaoMercadoriaProxima.Location = New System.Drawing.Point(0, 185)
        Me.btnPaginacaoMercadoriaProxima.Margin = New System.Windows.Forms.Padding(0)
        Me.btnPaginacaoMercadoriaProxima.Name = "btnPaginacaoMercadoriaProxima"
        Me.btnPaginacaoMercadoriaProxima.Padding = New System.Windows.Forms.Padding(3)
        Me.btnPaginacaoMercadoriaProxima.Size = New System.Drawing.Size(52, 186)
        Me.btnPaginacaoMercadoriaProxima.TabIndex = 1
        Me.btnPaginacaoMercadoriaProxima.UseVisualStyleBackColor = False
        '
        'TableLayoutGrupos
        '
        Me.TableLayoutGrupos.ColumnCount = 5
        Me.TableLayoutGrupos.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 22.72727!))
        Me.TableLayoutGrupos.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 22.72727!))
        Me.TableLayoutGrupos.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 22.72727!))
        Me.TableLayoutGrupos.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 22.72727!))
        Me.TableLayoutGrupos.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 9.090909!))
        Me.TableLayoutGrupos.Controls.Add(Me.BotaoGrupoMercadoria4, 3, 0)
        Me.TableLayoutGrupos.Controls.Add(Me.BotaoGrupoMercadoria3, 2, 0)
        Me.TableLayoutGrupos.Controls.Add(Me.BotaoGrupoMercadoria2, 1, 0)
        Me.TableLayoutGrupos.Controls.Add(Me.BotaoGrupoMercadoria1, 0, 0)
        Me.TableLayoutGrupos.Controls.Add(Me.BotaoGrupoMercadoria5, 0, 1)
        Me.TableLayoutGrupos.Controls.Add(Me.BotaoGrupoMercadoria6, 1, 1)
        Me.TableLayoutGrupos.Controls.Add(Me.BotaoGrupoMercadoria7, 2, 1)
        Me.TableLayoutGrupos.Controls.Add(Me.BotaoGrupoMercadoria8, 3, 1)
        Me.TableLayoutGrupos.Controls.Add(Me.btnPaginacaoGrupoAnterior, 4, 0)
        Me.TableLayoutGrupos.Controls.Add(Me.btnPaginacaoGrupoProxima, 4, 1)
        Me.TableLayoutGrupos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutGrupos.Location = New System.Drawing.Point(4, 37)
        Me.TableLayoutGrupos.Name = "TableLayoutGrupos"
        Me.TableLayoutGrupos.RowCount = 2
        Me.TableLayoutGrupos.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.46729!))
        Me.TableLayoutGrupos.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 49.53271!))
        Me.TableLayoutGrupos.Size = New System.Drawing.Size(563, 124)
        Me.TableLayoutGrupos.TabIndex = 0
        '
        'BotaoGrupoMercadoria4
        '
        Me.BotaoGrupoMercadoria4.Ativar = False
        Me.BotaoGrupoMercadoria4.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BotaoGrupoMercadoria4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.BotaoGrupoMercadoria4.Cor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BotaoGrupoMercadoria4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BotaoGrupoMercadoria4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BotaoGrupoMercadoria4.Grupo = Nothing
        Me.BotaoGrupoMercadoria4.Location = New System.Drawing.Point(381, 0)
        Me.BotaoGrupoMercadoria4.Loja = Nothing
        Me.BotaoGrupoMercadoria4.Margin = New System.Windows.Forms.Padding(0)
        Me.BotaoGrupoMercadoria4.Mercadoria = Nothing
        Me.BotaoGrupoMercadoria4.Name = "BotaoGrupoMercadoria4"
        Me.BotaoGrupoMercadoria4.Numero = 4
        Me.BotaoGrupoMercadoria4.Padding = New System.Windows.Forms.Padding(3)
        Me.BotaoGrupoMercadoria4.Size = New System.Drawing.Size(127, 62)
        Me.BotaoGrupoMercadoria4.TabIndex = 3
        '
        'BotaoGrupoMercadoria3
        '
        Me.BotaoGrupoMercadoria3.Ativar = False
        Me.BotaoGrupoMercadoria3.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.BotaoGrupoMercadoria3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.BotaoGrupoMercadoria3.Cor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.BotaoGrupoMercadoria3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BotaoGrupoMercadoria3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BotaoGrupoMercadoria3.Grupo = Nothing
        Me.BotaoGrupoMercadoria3.Location = New System.Drawing.Point(254, 0)
        Me.BotaoGrupoMercadoria3.Loja = Nothing
        Me.BotaoGrupoMercadoria3.Margin = New System.Windows.Forms.Padding(0)
        Me.BotaoGrupoMercadoria3.Mercadoria = Nothing
        Me.BotaoGrupoMercadoria3.Name = "BotaoGrupoMercadoria3"
        Me.BotaoGrupoMercadoria3.Numero = 3
        Me.BotaoGrupoMercadoria3.Padding = New System.Windows.Forms.Padding(3)
        Me.BotaoGrupoMercadoria3.Size = New System.Drawing.Size(127, 62)
        Me.BotaoGrupoMercadoria3.TabIndex = 2
        '
        'BotaoGrupoMercadoria2
        '
        Me.BotaoGrupoMercadoria2.Ativar = False
        Me.BotaoGrupoMercadoria2.BackColor = System.Drawing.Color.FromArgb(CType(CType(162, Byte), Integer), CType(CType(222, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.BotaoGrupoMercadoria2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.BotaoGrupoMercadoria2.Cor = System.Drawing.Color.FromArgb(CType(CType(162, Byte), Integer), CType(CType(222, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.BotaoGrupoMercadoria2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BotaoGrupoMercadoria2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BotaoGrupoMercadoria2.Grupo = Nothing
        Me.BotaoGrupoMercadoria2.Location = New System.Drawing.Point(127, 0)
        Me.BotaoGrupoMercadoria2.Loja = Nothing
        Me.BotaoGrupoMercadoria2.Margin = New System.Windows.Forms.Padding(0)
        Me.BotaoGrupoMercadoria2.Mercadoria = Nothing
        Me.BotaoGrupoMercadoria2.Name = "BotaoGrupoMercadoria2"
        Me.BotaoGrupoMercadoria2.Numero = 2
        Me.BotaoGrupoMercadoria2.Padding = New System.Windows.Forms.Padding(3)
        Me.BotaoGrupoMercadoria2.Size = New System.Drawing.Size(127, 62)
        Me.BotaoGrupoMercadoria2.TabIndex = 1
        '
        'BotaoGrupoMercadoria1
        '
        Me.BotaoGrupoMercadoria1.Ativar = False
        Me.BotaoGrupoMercadoria1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BotaoGrupoMercadoria1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.BotaoGrupoMercadoria1.Cor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BotaoGrupoMercadoria1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BotaoGrupoMercadoria1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BotaoGrupoMercadoria1.Grupo = Nothing
        Me.BotaoGrupoMercadoria1.Location = New System.Drawing.Point(0, 0)
        Me.BotaoGrupoMercadoria1.Loja = Nothing
        Me.BotaoGrupoMercadoria1.Margin = New System.Windows.Forms.Padding(0)
        Me.BotaoGrupoMercadoria1.Mercadoria = Nothing
        Me.BotaoGrupoMercadoria1.Name = "BotaoGrupoMercadoria1"
        Me.BotaoGrupoMercadoria1.Numero = 1
        Me.BotaoGrupoMercadoria1.Padding = New System.Windows.Forms.Padding(3)
        Me.BotaoGrupoMercadoria1.Size = New System.Drawing.Size(127, 62)
        Me.BotaoGrupoMercadoria1.TabIndex = 0
        '
        'BotaoGrupoMercadoria5
        '
        Me.BotaoGrupoMercadoria5.Ativar = False
        Me.BotaoGrupoMercadoria5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.BotaoGrupoMercadoria5.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.BotaoGrupoMercadoria5.Cor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.BotaoGrupoMercadoria5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BotaoGrupoMercadoria5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BotaoGrupoMercadoria5.Grupo = Nothing
        Me.BotaoGrupoMercadoria5.Location = New System.Drawing.Point(0, 62)
        Me.BotaoGrupoMercadoria5.Loja = Nothing
        Me.BotaoGrupoMercadoria5.Margin = New System.Windows.Forms.Padding(0)
        Me.BotaoGrupoMercadoria5.Mercadoria = Nothing
        Me.BotaoGrupoMercadoria5.Name = "BotaoGrupoMercadoria5"
        Me.BotaoGrupoMercadoria5.Numero = 5
        Me.BotaoGrupoMercadoria5.Padding = New System.Windows.Forms.Padding(3)
        Me.BotaoGrupoMercadoria5.Size = New System.Drawing.Size(127, 62)
        Me.BotaoGrupoMercadoria5.TabIndex = 4
        '
        'BotaoGrupoMercadoria6
        '
        Me.BotaoGrupoMercadoria6.Ativar = False
        Me.BotaoGrupoMercadoria6.BackColor = System.Drawing.Color.Thistle
        Me.BotaoGrupoMercadoria6.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.BotaoGrupoMercadoria6.Cor = System.Drawing.Color.Thistle
        Me.BotaoGrupoMercadoria6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BotaoGrupoMercadoria6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BotaoGrupoMercadoria6.Grupo = Nothing
        Me.BotaoGrupoMercadoria6.Location = New System.Drawing.Point(127, 62)
        Me.BotaoGrupoMercadoria6.Loja = Nothing
        Me.BotaoGrupoMercadoria6.Margin = New System.Windows.Forms.Padding(0)
        Me.BotaoGrupoMercadoria6.Mercadoria = Nothing
        Me.BotaoGrupoMercadoria6.Name = "BotaoGrupoMercadoria6"
        Me.BotaoGrupoMercadoria6.Numero = 6
        Me.BotaoGrupoMercadoria6.Padding = New System.Windows.Forms.Padding(3)
        Me.BotaoGrupoMercadoria6.Size = New System.Drawing.Size(127, 62)
        Me.BotaoGrupoMercadoria6.TabIndex = 5
        '
        'BotaoGrupoMercadoria7
        '
        Me.BotaoGrupoMercadoria7.Ativar = False
        Me.BotaoGrupoMercadoria7.BackColor = System.Drawing.Color.FromArgb(CType(CType(253, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(167, Byte), Integer))
        Me.BotaoGrupoMercadoria7.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.BotaoGrupoMercadoria7.Cor = System.Drawing.Color.FromArgb(CType(CType(253, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(167, Byte), Integer))
        Me.BotaoGrupoMercadoria7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BotaoGrupoMercadoria7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BotaoGrupoMercadoria7.Grupo = Nothing
        Me.BotaoGrupoMercadoria7.Location = New System.Drawing.Point(254, 62)
        Me.BotaoGrupoMercadoria7.Loja = Nothing
        Me.BotaoGrupoMercadoria7.Margin = New System.Windows.Forms.Padding(0)
        Me.BotaoGrupoMercadoria7.Mercadoria = Nothing
        Me.BotaoGrupoMercadoria7.Name = "BotaoGrupoMercadoria7"
        Me.BotaoGrupoMercadoria7.Numero = 7
        Me.BotaoGrupoMercadoria7.Padding = New System.Windows.Forms.Padding(3)
        Me.BotaoGrupoMercadoria7.Size = New System.Drawing.Size(127, 62)
        Me.BotaoGrupoMercadoria7.TabIndex = 6
        '
        'BotaoGrupoMercadoria8
        '
        Me.BotaoGrupoMercadoria8.Ativar = False
        Me.BotaoGrupoMercadoria8.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.BotaoGrupoMercadoria8.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.BotaoGrupoMercadoria8.Cor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.BotaoGrupoMercadoria8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BotaoGrupoMercadoria8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BotaoGrupoMercadoria8.Grupo = Nothing
        Me.BotaoGrupoMercadoria8.Location = New System.Drawing.Point(381, 62)
        Me.BotaoGrupoMercadoria8.Loja = Nothing
        Me.BotaoGrupoMercadoria8.Margin = New System.Windows.Forms.Padding(0)
        Me.BotaoGrupoMercadoria8.Mercadoria = Nothing
        Me.BotaoGrupoMercadoria8.Name = "BotaoGrupoMercadoria8"
        Me.BotaoGrupoMercadoria8.Numero = 8
        Me.BotaoGrupoMercadoria8.Padding = New System.Windows.Forms.Padding(3)
        Me.BotaoGrupoMercadoria8.Size = New System.Drawing.Size(127, 62)
        Me.BotaoGrupoMercadoria8.TabIndex = 7
        '
        'btnPaginacaoGrupoAnterior
        '
        Me.btnPaginacaoGrupoAnterior.BackColor = System.Drawing.Color.Gold
        Me.btnPaginacaoGrupoAnterior.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnPaginacaoGrupoAnterior.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPaginacaoGrupoAnterior.Image = Global.CalraRio.Mireria.My.Resources.Resources.setaAcimaMenor
        Me.btnPaginacaoGrupoAnterior.Location = New System.Drawing.Point(508, 0)
        Me.btnPaginacaoGrupoAnterior.Margin = New System.Windows.Forms.Padding(0)
        Me.btnPaginacaoGrupoAnterior.Name = "btnPaginacaoGrupoAnterior"
        Me.btnPaginacaoGrupoAnterior.Padding = New System.Windows.Forms.Padding(3)
        Me.btnPaginacaoGrupoAnterior.Size = New System.Drawing.Size(55, 62)
        Me.btnPaginacaoGrupoAnterior.TabIndex = 8
        Me.btnPaginacaoGrupoAnterior.UseVisualStyleBackColor = False
        '
        'btnPaginacaoGrupoProxima
        '
        Me.btnPaginacaoGrupoProxima.BackColor = System.Drawing.Color.Gold
        Me.btnPaginacaoGrupoProxima.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnPaginacaoGrupoProxima.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPaginacaoGrupoProxima.Image = Global.CalraRio.Mireria.My.Resources.Resources.setaAbaixoMenor
        Me.btnPaginacaoGrupoProxima.Location = New System.Drawing.Point(508, 62)
        Me.btnPaginacaoGrupoProxima.Margin = New System.Windows.Forms.Padding(0)
        Me.btnPaginacaoGrupoProxima.Name = "btnPaginacaoGrupoProxima"
        Me.btnPaginacaoGrupoProxima.Padding = New System.Windows.Forms.Padding(3)
        Me.btnPaginacaoGrupoProxima.Size = New System.Drawing.Size(55, 62)
        Me.btnPaginacaoGrupoProxima.TabIndex = 9
        Me.btnPaginacaoGrupoProxima.UseVisualStyleBackColor = False
        '
        'lbGrupoProdutos
        '
        Me.lbGrupoProdutos.AutoSize = True
        Me.lbGrupoProdutos.BackColor = System.Drawing.Color.Transparent
        Me.lbGrupoProdutos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbGrupoProdutos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbGrupoProdutos.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lbGrupoProdutos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbGrupoProdutos.Location = New System.Drawing.Point(1, 1)
        Me.lbGrupoProdutos.Margin = New System.Windows.Forms.Padding(0)
        Me.lbGrupoProdutos.Name = "lbGrupoProdutos"
        Me.lbGrupoProdutos.Size = New System.Drawing.Size(569, 32)
        Me.lbGrupoProdutos.TabIndex = 2
        Me.lbGrupoProdutos.Text = "GRUPO DE PRODUTOS"
        Me.lbGrupoProdutos.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lv
        '
        Me.lv.AutoSize = True
        Me.lv.BackColor = System.Drawing.Color.Transparent
        Me.lv.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lv.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lv.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lv.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lv.Location = New System.Drawing.Point(1, 165)
        Me.lv.Margin = New System.Windows.Forms.Padding(0)
        Me.lv.Name = "lv"
        Me.lv.Size = New System.Drawing.Size(569, 32)
        Me.lv.TabIndex = 3
        Me.lv.Text = "LISTA DE PRODUTOS"
        Me.lv.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.DataGridViewTextBoxColumn1.HeaderText = ""
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn1.Visible = False
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.DataGridViewTextBoxColumn2.FillWeight = 18.79088!
        Me.DataGridViewTextBoxColumn2.HeaderText = "COD"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        Me.DataGridViewTextBoxColumn2.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn2.Visible = False
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.DataGridViewTextBoxColumn3.FillWeight = 120.0!
        Me.DataGridViewTextBoxColumn3.HeaderText = "PRODUTO"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        Me.DataGridViewTextBoxColumn3.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.DataGridViewTextBoxColumn4.FillWeight = 50.0!
        Me.DataGridViewTextBoxColumn4.HeaderText = "QTDE"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        Me.DataGridViewTextBoxColumn4.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn4.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle9.Format = "N2"
        Me.DataGridViewTextBoxColumn5.DefaultCellStyle = DataGridViewCellStyle9
        Me.DataGridViewTextBoxColumn5.FillWeight = 60.0!
        Me.DataGridViewTextBoxColumn5.HeaderText = "PREÇO"
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.ReadOnly = True
        Me.DataGridViewTextBoxColumn5.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn5.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle10.Format = "N2"
        Me.DataGridViewTextBoxColumn6.DefaultCellStyle = DataGridViewCellStyle10
        Me.DataGridViewTextBoxColumn6.FillWeight = 60.0!
        Me.DataGridViewTextBoxColumn6.HeaderText = "TOTAL"
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.ReadOnly = True
        Me.DataGridViewTextBoxColumn6.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'DataGridViewTextBoxColumn7
        '
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle11.Format = "N2"
        Me.DataGridViewTextBoxColumn7.DefaultCellStyle = DataGridViewCellStyle11
        Me.DataGridViewTextBoxColumn7.FillWeight = 50.0!
        Me.DataGridViewTextBoxColumn7.HeaderText = ""
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.ReadOnly = True
        Me.DataGridViewTextBoxColumn7.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn7.Visible = False
        Me.DataGridViewTextBoxColumn7.Width = 59
        '
        'DataGridViewTextBoxColumn8
        '
        Me.DataGridViewTextBoxColumn8.FillWeight = 62.94416!
        Me.DataGridViewTextBoxColumn8.HeaderText = "COD"
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        Me.DataGridViewTextBoxColumn8.ReadOnly = True
        Me.DataGridViewTextBoxColumn8.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn8.Visible = False
        Me.DataGridViewTextBoxColumn8.Width = 74
        '
        'DataGridViewTextBoxColumn9
        '
        Me.DataGridViewTextBoxColumn9.FillWeight = 120.0!
        Me.DataGridViewTextBoxColumn9.HeaderText = "PRODUTO"
        Me.DataGridViewTextBoxColumn9.Name = "DataGridViewTextBoxColumn9"
        Me.DataGridViewTextBoxColumn9.ReadOnly = True
        Me.DataGridViewTextBoxColumn9.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn9.Visible = False
        Me.DataGridViewTextBoxColumn9.Width = 140
        '
        'DataGridViewTextBoxColumn10
        '
        Me.DataGridViewTextBoxColumn10.FillWeight = 45.75108!
        Me.DataGridViewTextBoxColumn10.HeaderText = "QTDE"
        Me.DataGridViewTextBoxColumn10.Name = "DataGridViewTextBoxColumn10"
        Me.DataGridViewTextBoxColumn10.ReadOnly = True
        Me.DataGridViewTextBoxColumn10.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn10.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn10.Visible = False
        Me.DataGridViewTextBoxColumn10.Width = 54
        '
        'DataGridViewTextBoxColumn11
        '
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle12.Format = "N2"
        Me.DataGridViewTextBoxColumn11.DefaultCellStyle = DataGridViewCellStyle12
        Me.DataGridViewTextBoxColumn11.FillWeight = 50.0!
        Me.DataGridViewTextBoxColumn11.HeaderText = "PREÇO"
        Me.DataGridViewTextBoxColumn11.Name = "DataGridViewTextBoxColumn11"
        Me.DataGridViewTextBoxColumn11.ReadOnly = True
        Me.DataGridViewTextBoxColumn11.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn11.Width = 58
        '
        'DataGridViewTextBoxColumn12
        '
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle13.Format = "N2"
        Me.DataGridViewTextBoxColumn12.DefaultCellStyle = DataGridViewCellStyle13
        Me.DataGridViewTextBoxColumn12.FillWeight = 50.0!
        Me.DataGridViewTextBoxColumn12.HeaderText = "TOTAL"
        Me.DataGridViewTextBoxColumn12.Name = "DataGridViewTextBoxColumn12"
        Me.DataGridViewTextBoxColumn12.ReadOnly = True
        Me.DataGridViewTextBoxColumn12.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn12.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn12.Width = 59
        '
        'DataGridViewTextBoxColumn13
        '
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle14.Format = "N2"
        Me.DataGridViewTextBoxColumn13.DefaultCellStyle = DataGridViewCellStyle14
        Me.DataGridViewTextBoxColumn13.FillWeight = 50.0!
        Me.DataGridViewTextBoxColumn13.HeaderText = "IDItem"
        Me.DataGridViewTextBoxColumn13.Name = "DataGridViewTextBoxColumn13"
        Me.DataGridViewTextBoxColumn13.ReadOnly = True
        Me.DataGridViewTextBoxColumn13.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn13.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn13.Visible = False
        Me.DataGridViewTextBoxColumn13.Width = 58
        '
        'DataGridViewTextBoxColumn14
        '
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle15.Format = "N2"
        Me.DataGridViewTextBoxColumn14.DefaultCellStyle = DataGridViewCellStyle15
        Me.DataGridViewTextBoxColumn14.FillWeight = 50.0!
        Me.DataGridViewTextBoxColumn14.HeaderText = ""
        Me.DataGridViewTextBoxColumn14.Name = "DataGridViewTextBoxColumn14"
        Me.DataGridViewTextBoxColumn14.ReadOnly = True
        Me.DataGridViewTextBoxColumn14.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn14.Visible = False
        Me.DataGridViewTextBoxColumn14.Width = 69
        '
        'DataGridViewTextBoxColumn15
        '
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle16.Format = "N2"
        Me.DataGridViewTextBoxColumn15.DefaultCellStyle = DataGridViewCellStyle16
        Me.DataGridViewTextBoxColumn15.FillWeight = 62.94416!
        Me.DataGridViewTextBoxColumn15.HeaderText = "COD"
        Me.DataGridViewTextBoxColumn15.Name = "DataGridViewTextBoxColumn15"
        Me.DataGridViewTextBoxColumn15.ReadOnly = True
        Me.DataGridViewTextBoxColumn15.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn15.Visible = False
        Me.DataGridViewTextBoxColumn15.Width = 59
        '
        'DataGridViewTextBoxColumn16
        '
        Me.DataGridViewTextBoxColumn16.FillWeight = 120.0!
        Me.DataGridViewTextBoxColumn16.HeaderText = "PRODUTO"
        Me.DataGridViewTextBoxColumn16.Name = "DataGridViewTextBoxColumn16"
        Me.DataGridViewTextBoxColumn16.ReadOnly = True
        Me.DataGridViewTextBoxColumn16.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn16.Visible = False
        '
        'DataGridViewTextBoxColumn17
        '
        Me.DataGridViewTextBoxColumn17.FillWeight = 45.75108!
        Me.DataGridViewTextBoxColumn17.HeaderText = "QTDE"
        Me.DataGridViewTextBoxColumn17.Name = "DataGridViewTextBoxColumn17"
        Me.DataGridViewTextBoxColumn17.ReadOnly = True
        Me.DataGridViewTextBoxColumn17.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn17.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn18
        '
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle21.Format = "N2"
        Me.DataGridViewTextBoxColumn18.DefaultCellStyle = DataGridViewCellStyle21
        Me.DataGridViewTextBoxColumn18.FillWeight = 50.0!
        Me.DataGridViewTextBoxColumn18.HeaderText = "PREÇO"
        Me.DataGridViewTextBoxColumn18.Name = "DataGridViewTextBoxColumn18"
        Me.DataGridViewTextBoxColumn18.ReadOnly = True
        Me.DataGridViewTextBoxColumn18.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'DataGridViewTextBoxColumn19
        '
        DataGridViewCellStyle22.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle22.Format = "N2"
        Me.DataGridViewTextBoxColumn19.DefaultCellStyle = DataGridViewCellStyle22
        Me.DataGridViewTextBoxColumn19.FillWeight = 50.0!
        Me.DataGridViewTextBoxColumn19.HeaderText = "TOTAL"
        Me.DataGridViewTextBoxColumn19.Name = "DataGridViewTextBoxColumn19"
        Me.DataGridViewTextBoxColumn19.ReadOnly = True
        Me.DataGridViewTextBoxColumn19.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'frmBarTouchLancamento
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1008, 681)
        Me.Controls.Add(Me.TableLayoutPrincipal)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmBarTouchLancamento"
        Me.Text = "Lançamento | Painel de Chamadas ALT+P"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.TableLayoutPrincipal.ResumeLayout(False)
        Me.pnControles.ResumeLayout(False)
        Me.pnControles.PerformLayout()
        Me.pnTotais.ResumeLayout(False)
        Me.pnTotais.PerformLayout()
        CType(Me.dgItensMesa, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbLogo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgItensLancados, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutOperacoesBotoes.ResumeLayout(False)
        Me.gpListaProdutos.ResumeLayout(False)
        Me.TableLayoutItens.ResumeLayout(False)
        Me.TableLayoutItens.PerformLayout()
        Me.TableLayoutBotoesPrincipais.ResumeLayout(False)
        Me.TableLayoutItesnMaster.ResumeLayout(False)
        Me.TableLayoutItensPedido.ResumeLayout(False)
        Me.TableLayoutINavegacaotensPedido.ResumeLayout(False)
        Me.TableLayoutGrupos.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
