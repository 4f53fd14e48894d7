Partial Class frmBar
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBar))
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.tblInfoAtendenteEObsPedido = New System.Windows.Forms.TableLayoutPanel()
        Me.lbAtendenteSenha = New System.Windows.Forms.Label()
        Me.lbAtendenteItem = New System.Windows.Forms.Label()
        Me.lblObsPedido = New System.Windows.Forms.Label()
        Me.txtAtendenteItem = New System.Windows.Forms.TextBox()
        Me.txtAtendenteSenha = New System.Windows.Forms.TextBox()
        Me.txtObsPedido = New System.Windows.Forms.TextBox()
        Me.lbAtendenteItemNome = New System.Windows.Forms.Label()
        Me.pnValoresMesa = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.lbValorMesa = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.lbSubTotal = New System.Windows.Forms.Label()
        Me.lbDesconto = New System.Windows.Forms.Label()
        Me.lbValorServico = New System.Windows.Forms.Label()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.lblValorRestante = New System.Windows.Forms.Label()
        Me.lbAdiantamento = New System.Windows.Forms.Label()
        Me.pnMercadoria = New System.Windows.Forms.Panel()
        Me.lbObservacao = New System.Windows.Forms.Label()
        Me.txtObservacaoItem = New System.Windows.Forms.TextBox()
        Me.txtPesquisarMercadoria = New System.Windows.Forms.TextBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtDescricaoMercadoria = New System.Windows.Forms.TextBox()
        Me.tblTaraQuantidadePrecoDoItem = New System.Windows.Forms.TableLayoutPanel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtQuantidade = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lbValorItem = New System.Windows.Forms.Label()
        Me.lblTara = New System.Windows.Forms.Label()
        Me.txtTara = New System.Windows.Forms.TextBox()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.txtTempoPermanencia = New System.Windows.Forms.Label()
        Me.lbNumeroMesa = New System.Windows.Forms.Label()
        Me.lbIdentificacao = New System.Windows.Forms.Label()
        Me.lbDescontoTara = New System.Windows.Forms.Label()
        Me.MesaItensDataGridView = New System.Windows.Forms.DataGridView()
        Me.Selecionado = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.CodigoPesquisaCell = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DescricaoCell = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.QuantidadeVendidaCell = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PrecoVendidoDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ValorItem = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Cancelado = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Pronto = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.NumeroMesaOrigem = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AtendenteItemNome = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataHoraRegistro = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.QuantidadeCancelada = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CodigoMercadoriaCell = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.IDRegistro = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Observacao = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MesaItensBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.txtQtdPessoas = New System.Windows.Forms.Label()
        Me.lbValorTransferir = New System.Windows.Forms.Label()
        Me.lbQtdPessoas = New System.Windows.Forms.Label()
        Me.lbQtdItensMesa = New System.Windows.Forms.Label()
        Me.lbVolumesMesa = New System.Windows.Forms.Label()
        Me.lbIndicador = New System.Windows.Forms.Label()
        Me.lbAtendimento = New System.Windows.Forms.Label()
        Me.lbDataHoraAbertura = New System.Windows.Forms.Label()
        Me.SelecionadoD = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewCheckBoxColumn1 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.bgwAtualizarMesas = New System.ComponentModel.BackgroundWorker()
        Me.lbAtualizarMesasStatus = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.btnAdiantamento = New System.Windows.Forms.Button()
        Me.btnCancelarItem = New System.Windows.Forms.Button()
        Me.btnSolicitarFechamento = New System.Windows.Forms.Button()
        Me.btnTransferirItens = New CalraRio.Mireria.Util.Controles.BotaoSemFoco()
        Me.btnManipular = New System.Windows.Forms.Button()
        Me.btnFuncoes = New CalraRio.Mireria.Util.Controles.BotaoSemFoco()
        Me.btnCliente = New CalraRio.Mireria.Util.Controles.BotaoSemFoco()
        Me.btnConferenciaMesa = New CalraRio.Mireria.Util.Controles.BotaoSemFoco()
        Me.btnDescontoConvenio = New CalraRio.Mireria.Util.Controles.BotaoSemFoco()
        Me.btnFecharMesa = New System.Windows.Forms.Button()
        Me.btnAbrir = New CalraRio.Mireria.Util.Controles.BotaoSemFoco()
        Me.pbAtualizarMesas = New System.Windows.Forms.ProgressBar()
        Me.btnProximo = New System.Windows.Forms.Button()
        Me.btnAnterior = New System.Windows.Forms.Button()
        Me.pnLegendas = New System.Windows.Forms.Panel()
        Me.tblLegenda = New System.Windows.Forms.TableLayoutPanel()
        Me.lblNotificacao = New System.Windows.Forms.Label()
        Me.PictureBox5 = New System.Windows.Forms.PictureBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.imMesaFechada = New System.Windows.Forms.PictureBox()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.TimerAtualizacaoMesas = New System.Windows.Forms.Timer(Me.components)
        Me.AcompBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.ControleMesa71 = New CalraRio.Mireria.ControleMesa()
        Me.ControleMesa72 = New CalraRio.Mireria.ControleMesa()
        Me.ControleMesa73 = New CalraRio.Mireria.ControleMesa()
        Me.ControleMesa74 = New CalraRio.Mireria.ControleMesa()
        Me.ControleMesa75 = New CalraRio.Mireria.ControleMesa()
        Me.ControleMesa76 = New CalraRio.Mireria.ControleMesa()
        Me.ControleMesa77 = New CalraRio.Mireria.ControleMesa()
        Me.ControleMesa70 = New CalraRio.Mireria.ControleMesa()
        Me.ControleMesa69 = New CalraRio.Mireria.ControleMesa()
        Me.ControleMesa68 = New CalraRio.Mireria.ControleMesa()
        Me.ControleMesa67 = New CalraRio.Mireria.ControleMesa()
        Me.ControleMesa66 = New CalraRio.Mireria.ControleMesa()
        Me.ControleMesa65 = New CalraRio.Mireria.ControleMesa()
        Me.ControleMesa64 = New CalraRio.Mireria.ControleMesa()
        Me.ControleMesa63 = New CalraRio.Mireria.ControleMesa()
        Me.ControleMesa62 = New CalraRio.Mireria.ControleMesa()
        Me.ControleMesa61 = New CalraRio.Mireria.ControleMesa()
        Me.ControleMesa60 = New CalraRio.Mireria.ControleMesa()
        Me.ControleMesa59 = New CalraRio.Mireria.ControleMesa()
        Me.ControleMesa58 = New CalraRio.Mireria.ControleMesa()
        Me.ControleMesa57 = New CalraRio.Mireria.ControleMesa()
        Me.ControleMesa56 = New CalraRio.Mireria.ControleMesa()
        Me.ControleMesa55 = New CalraRio.Mireria.ControleMesa()
        Me.ControleMesa54 = New CalraRio.Mireria.ControleMesa()
        Me.ControleMesa53 = New CalraRio.Mireria.ControleMesa()
        Me.ControleMesa52 = New CalraRio.Mireria.ControleMesa()
        Me.ControleMesa51 = New CalraRio.Mireria.ControleMesa()
        Me.ControleMesa50 = New CalraRio.Mireria.ControleMesa()
        Me.ControleMesa49 = New CalraRio.Mireria.ControleMesa()
        Me.ControleMesa48 = New CalraRio.Mireria.ControleMesa()
        Me.ControleMesa47 = New CalraRio.Mireria.ControleMesa()
        Me.ControleMesa46 = New CalraRio.Mireria.ControleMesa()
        Me.ControleMesa45 = New CalraRio.Mireria.ControleMesa()
        Me.ControleMesa44 = New CalraRio.Mireria.ControleMesa()
        Me.ControleMesa43 = New CalraRio.Mireria.ControleMesa()
        Me.ControleMesa42 = New CalraRio.Mireria.ControleMesa()
        Me.ControleMesa41 = New CalraRio.Mireria.ControleMesa()
        Me.ControleMesa3 = New CalraRio.Mireria.ControleMesa()
        Me.ControleMesa5 = New CalraRio.Mireria.ControleMesa()
        Me.ControleMesa40 = New CalraRio.Mireria.ControleMesa()
        Me.ControleMesa39 = New CalraRio.Mireria.ControleMesa()
        Me.ControleMesa38 = New CalraRio.Mireria.ControleMesa()
        Me.ControleMesa37 = New CalraRio.Mireria.ControleMesa()
        Me.ControleMesa36 = New CalraRio.Mireria.ControleMesa()
        Me.ControleMesa35 = New CalraRio.Mireria.ControleMesa()
        Me.ControleMesa34 = New CalraRio.Mireria.ControleMesa()
        Me.ControleMesa33 = New CalraRio.Mireria.ControleMesa()
        Me.ControleMesa32 = New CalraRio.Mireria.ControleMesa()
        Me.ControleMesa31 = New CalraRio.Mireria.ControleMesa()
        Me.ControleMesa30 = New CalraRio.Mireria.ControleMesa()
        Me.ControleMesa29 = New CalraRio.Mireria.ControleMesa()
        Me.ControleMesa28 = New CalraRio.Mireria.ControleMesa()
        Me.ControleMesa27 = New CalraRio.Mireria.ControleMesa()
        Me.ControleMesa26 = New CalraRio.Mireria.ControleMesa()
        Me.ControleMesa25 = New CalraRio.Mireria.ControleMesa()
        Me.ControleMesa24 = New CalraRio.Mireria.ControleMesa()
        Me.ControleMesa23 = New CalraRio.Mireria.ControleMesa()
        Me.ControleMesa22 = New CalraRio.Mireria.ControleMesa()
        Me.ControleMesa21 = New CalraRio.Mireria.ControleMesa()
        Me.ControleMesa20 = New CalraRio.Mireria.ControleMesa()
        Me.ControleMesa19 = New CalraRio.Mireria.ControleMesa()
        Me.ControleMesa18 = New CalraRio.Mireria.ControleMesa()
        Me.ControleMesa17 = New CalraRio.Mireria.ControleMesa()
        Me.ControleMesa16 = New CalraRio.Mireria.ControleMesa()
        Me.ControleMesa15 = New CalraRio.Mireria.ControleMesa()
        Me.ControleMesa14 = New CalraRio.Mireria.ControleMesa()
        Me.ControleMesa13 = New CalraRio.Mireria.ControleMesa()
        Me.ControleMesa12 = New CalraRio.Mireria.ControleMesa()
        Me.ControleMesa11 = New CalraRio.Mireria.ControleMesa()
        Me.ControleMesa10 = New CalraRio.Mireria.ControleMesa()
        Me.ControleMesa9 = New CalraRio.Mireria.ControleMesa()
        Me.ControleMesa8 = New CalraRio.Mireria.ControleMesa()
        Me.ControleMesa7 = New CalraRio.Mireria.ControleMesa()
        Me.ControleMesa6 = New CalraRio.Mireria.ControleMesa()
        Me.ControleMesa4 = New CalraRio.Mireria.ControleMesa()
        Me.ControleMesa2 = New CalraRio.Mireria.ControleMesa()
        Me.ControleMesa1 = New CalraRio.Mireria.ControleMesa()
        Me.pnlPrincipal = New System.Windows.Forms.Panel()
        Me.pnlFuncoes = New System.Windows.Forms.Panel()
        Me.tblLayoutBotoesFuncao = New System.Windows.Forms.TableLayoutPanel()
        Me.btnDescontoItem = New System.Windows.Forms.Button()
        Me.btnAtualizarGrids = New System.Windows.Forms.Button()
        Me.btnConsultarPrecos = New System.Windows.Forms.Button()
        Me.btnFecharPainel = New System.Windows.Forms.Button()
        Me.btnMesasAbertas = New System.Windows.Forms.Button()
        Me.btnFechamentoInterativoStatus = New System.Windows.Forms.Button()
        Me.btnMapaVenda = New System.Windows.Forms.Button()
        Me.btnReimprimirMesa = New System.Windows.Forms.Button()
        Me.btnAtualizarCadastros = New System.Windows.Forms.Button()
        Me.btnAbrirGaveta = New System.Windows.Forms.Button()
        Me.btnRemoverTaxaServico = New System.Windows.Forms.Button()
        Me.btnCancelarMesa = New System.Windows.Forms.Button()
        Me.btnVendasDelivery = New System.Windows.Forms.Button()
        Me.btnLacrarMesa = New System.Windows.Forms.Button()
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
        Me.CodigoMercadoria = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Descricao = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Panel1.SuspendLayout()
        Me.tblInfoAtendenteEObsPedido.SuspendLayout()
        Me.pnValoresMesa.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.pnMercadoria.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tblTaraQuantidadePrecoDoItem.SuspendLayout()
        Me.Panel5.SuspendLayout()
        CType(Me.MesaItensDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MesaItensBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.pnLegendas.SuspendLayout()
        Me.tblLegenda.SuspendLayout()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imMesaFechada, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AcompBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlPrincipal.SuspendLayout()
        Me.pnlFuncoes.SuspendLayout()
        Me.tblLayoutBotoesFuncao.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.tblInfoAtendenteEObsPedido)
        Me.Panel1.Controls.Add(Me.pnValoresMesa)
        Me.Panel1.Controls.Add(Me.pnMercadoria)
        Me.Panel1.Controls.Add(Me.Panel5)
        Me.Panel1.Controls.Add(Me.lbDescontoTara)
        Me.Panel1.Controls.Add(Me.MesaItensDataGridView)
        Me.Panel1.Location = New System.Drawing.Point(380, 14)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(623, 631)
        Me.Panel1.TabIndex = 8
        '
        'tblInfoAtendenteEObsPedido
        '
        Me.tblInfoAtendenteEObsPedido.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tblInfoAtendenteEObsPedido.BackColor = System.Drawing.Color.Transparent
        Me.tblInfoAtendenteEObsPedido.ColumnCount = 4
        Me.tblInfoAtendenteEObsPedido.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tblInfoAtendenteEObsPedido.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tblInfoAtendenteEObsPedido.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 120.0!))
        Me.tblInfoAtendenteEObsPedido.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tblInfoAtendenteEObsPedido.Controls.Add(Me.lbAtendenteSenha, 0, 0)
        Me.tblInfoAtendenteEObsPedido.Controls.Add(Me.lbAtendenteItem, 0, 0)
        Me.tblInfoAtendenteEObsPedido.Controls.Add(Me.lblObsPedido, 3, 0)
        Me.tblInfoAtendenteEObsPedido.Controls.Add(Me.txtAtendenteItem, 0, 1)
        Me.tblInfoAtendenteEObsPedido.Controls.Add(Me.txtAtendenteSenha, 1, 1)
        Me.tblInfoAtendenteEObsPedido.Controls.Add(Me.txtObsPedido, 3, 1)
        Me.tblInfoAtendenteEObsPedido.Controls.Add(Me.lbAtendenteItemNome, 2, 1)
        Me.tblInfoAtendenteEObsPedido.Location = New System.Drawing.Point(2, 36)
        Me.tblInfoAtendenteEObsPedido.Name = "tblInfoAtendenteEObsPedido"
        Me.tblInfoAtendenteEObsPedido.RowCount = 2
        Me.tblInfoAtendenteEObsPedido.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblInfoAtendenteEObsPedido.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblInfoAtendenteEObsPedido.Size = New System.Drawing.Size(614, 55)
        Me.tblInfoAtendenteEObsPedido.TabIndex = 0
        '
        'lbAtendenteSenha
        '
        Me.lbAtendenteSenha.AutoSize = True
        Me.lbAtendenteSenha.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lbAtendenteSenha.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbAtendenteSenha.Location = New System.Drawing.Point(104, 0)
        Me.lbAtendenteSenha.Name = "lbAtendenteSenha"
        Me.lbAtendenteSenha.Size = New System.Drawing.Size(59, 19)
        Me.lbAtendenteSenha.TabIndex = 369
        Me.lbAtendenteSenha.Text = "Senha"
        '
        'lbAtendenteItem
        '
        Me.lbAtendenteItem.AutoSize = True
        Me.lbAtendenteItem.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lbAtendenteItem.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbAtendenteItem.Location = New System.Drawing.Point(3, 0)
        Me.lbAtendenteItem.Name = "lbAtendenteItem"
        Me.lbAtendenteItem.Size = New System.Drawing.Size(95, 19)
        Me.lbAtendenteItem.TabIndex = 367
        Me.lbAtendenteItem.Text = "Atendente"
        '
        'lblObsPedido
        '
        Me.lblObsPedido.AutoSize = True
        Me.lblObsPedido.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblObsPedido.ForeColor = System.Drawing.Color.Black
        Me.lblObsPedido.Location = New System.Drawing.Point(322, 0)
        Me.lblObsPedido.Name = "lblObsPedido"
        Me.lblObsPedido.Size = New System.Drawing.Size(164, 19)
        Me.lblObsPedido.TabIndex = 373
        Me.lblObsPedido.Text = "Observação Pedido"
        '
        'txtAtendenteItem
        '
        Me.txtAtendenteItem.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtAtendenteItem.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtAtendenteItem.Enabled = False
        Me.txtAtendenteItem.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAtendenteItem.Location = New System.Drawing.Point(3, 22)
        Me.txtAtendenteItem.Name = "txtAtendenteItem"
        Me.txtAtendenteItem.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtAtendenteItem.Size = New System.Drawing.Size(95, 30)
        Me.txtAtendenteItem.TabIndex = 368
        Me.txtAtendenteItem.Text = "1"
        '
        'txtAtendenteSenha
        '
        Me.txtAtendenteSenha.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtAtendenteSenha.Enabled = False
        Me.txtAtendenteSenha.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAtendenteSenha.Location = New System.Drawing.Point(104, 22)
        Me.txtAtendenteSenha.Name = "txtAtendenteSenha"
        Me.txtAtendenteSenha.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtAtendenteSenha.Size = New System.Drawing.Size(92, 30)
        Me.txtAtendenteSenha.TabIndex = 370
        Me.txtAtendenteSenha.Text = "1"
        '
        'txtObsPedido
        '
        Me.txtObsPedido.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtObsPedido.Font = New System.Drawing.Font("Tahoma", 14.25!)
        Me.txtObsPedido.Location = New System.Drawing.Point(322, 22)
        Me.txtObsPedido.Name = "txtObsPedido"
        Me.txtObsPedido.Size = New System.Drawing.Size(289, 30)
        Me.txtObsPedido.TabIndex = 374
        Me.txtObsPedido.TabStop = False
        '
        'lbAtendenteItemNome
        '
        Me.lbAtendenteItemNome.AutoSize = True
        Me.lbAtendenteItemNome.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbAtendenteItemNome.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lbAtendenteItemNome.ForeColor = System.Drawing.Color.Black
        Me.lbAtendenteItemNome.Location = New System.Drawing.Point(202, 19)
        Me.lbAtendenteItemNome.Name = "lbAtendenteItemNome"
        Me.lbAtendenteItemNome.Size = New System.Drawing.Size(114, 36)
        Me.lbAtendenteItemNome.TabIndex = 371
        Me.lbAtendenteItemNome.Text = "Nome"
        Me.lbAtendenteItemNome.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnValoresMesa
        '
        Me.pnValoresMesa.Controls.Add(Me.Panel3)
        Me.pnValoresMesa.Controls.Add(Me.Panel8)
        Me.pnValoresMesa.Controls.Add(Me.Panel7)
        Me.pnValoresMesa.Location = New System.Drawing.Point(0, 168)
        Me.pnValoresMesa.Name = "pnValoresMesa"
        Me.pnValoresMesa.Size = New System.Drawing.Size(622, 61)
        Me.pnValoresMesa.TabIndex = 179
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Gainsboro
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.lbValorMesa)
        Me.Panel3.Controls.Add(Me.Label4)
        Me.Panel3.Location = New System.Drawing.Point(404, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(219, 60)
        Me.Panel3.TabIndex = 179
        '
        'lbValorMesa
        '
        Me.lbValorMesa.Font = New System.Drawing.Font("Tahoma", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbValorMesa.ForeColor = System.Drawing.Color.Black
        Me.lbValorMesa.Location = New System.Drawing.Point(15, 13)
        Me.lbValorMesa.Name = "lbValorMesa"
        Me.lbValorMesa.Size = New System.Drawing.Size(193, 33)
        Me.lbValorMesa.TabIndex = 3
        Me.lbValorMesa.Text = "0,00"
        Me.lbValorMesa.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(0, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(36, 13)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Total"
        '
        'Panel8
        '
        Me.Panel8.BackColor = System.Drawing.Color.White
        Me.Panel8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel8.Controls.Add(Me.lbSubTotal)
        Me.Panel8.Controls.Add(Me.lbDesconto)
        Me.Panel8.Controls.Add(Me.lbValorServico)
        Me.Panel8.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel8.Location = New System.Drawing.Point(205, 0)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(200, 60)
        Me.Panel8.TabIndex = 181
        '
        'lbSubTotal
        '
        Me.lbSubTotal.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbSubTotal.ForeColor = System.Drawing.Color.DimGray
        Me.lbSubTotal.Location = New System.Drawing.Point(3, 1)
        Me.lbSubTotal.Name = "lbSubTotal"
        Me.lbSubTotal.Size = New System.Drawing.Size(194, 14)
        Me.lbSubTotal.TabIndex = 14
        Me.lbSubTotal.Text = "0,00"
        Me.lbSubTotal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbDesconto
        '
        Me.lbDesconto.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbDesconto.ForeColor = System.Drawing.Color.DimGray
        Me.lbDesconto.Location = New System.Drawing.Point(3, 41)
        Me.lbDesconto.Name = "lbDesconto"
        Me.lbDesconto.Size = New System.Drawing.Size(193, 14)
        Me.lbDesconto.TabIndex = 12
        Me.lbDesconto.Text = "0,00"
        Me.lbDesconto.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbValorServico
        '
        Me.lbValorServico.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbValorServico.ForeColor = System.Drawing.Color.DimGray
        Me.lbValorServico.Location = New System.Drawing.Point(3, 21)
        Me.lbValorServico.Name = "lbValorServico"
        Me.lbValorServico.Size = New System.Drawing.Size(193, 17)
        Me.lbValorServico.TabIndex = 13
        Me.lbValorServico.Text = "0,00"
        Me.lbValorServico.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel7
        '
        Me.Panel7.BackColor = System.Drawing.Color.White
        Me.Panel7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel7.Controls.Add(Me.lblValorRestante)
        Me.Panel7.Controls.Add(Me.lbAdiantamento)
        Me.Panel7.Location = New System.Drawing.Point(0, 0)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(206, 60)
        Me.Panel7.TabIndex = 180
        '
        'lblValorRestante
        '
        Me.lblValorRestante.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblValorRestante.ForeColor = System.Drawing.Color.DimGray
        Me.lblValorRestante.Location = New System.Drawing.Point(1, 27)
        Me.lblValorRestante.Name = "lblValorRestante"
        Me.lblValorRestante.Size = New System.Drawing.Size(205, 23)
        Me.lblValorRestante.TabIndex = 15
        Me.lblValorRestante.Text = "0,00"
        Me.lblValorRestante.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbAdiantamento
        '
        Me.lbAdiantamento.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbAdiantamento.ForeColor = System.Drawing.Color.DimGray
        Me.lbAdiantamento.Location = New System.Drawing.Point(1, 7)
        Me.lbAdiantamento.Name = "lbAdiantamento"
        Me.lbAdiantamento.Size = New System.Drawing.Size(205, 23)
        Me.lbAdiantamento.TabIndex = 14
        Me.lbAdiantamento.Text = "0,00"
        Me.lbAdiantamento.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pnMercadoria
        '
        Me.pnMercadoria.BackColor = System.Drawing.Color.White
        Me.pnMercadoria.Controls.Add(Me.lbObservacao)
        Me.pnMercadoria.Controls.Add(Me.txtObservacaoItem)
        Me.pnMercadoria.Controls.Add(Me.txtPesquisarMercadoria)
        Me.pnMercadoria.Controls.Add(Me.PictureBox2)
        Me.pnMercadoria.Controls.Add(Me.Label2)
        Me.pnMercadoria.Controls.Add(Me.txtDescricaoMercadoria)
        Me.pnMercadoria.Controls.Add(Me.tblTaraQuantidadePrecoDoItem)
        Me.pnMercadoria.Location = New System.Drawing.Point(0, 31)
        Me.pnMercadoria.Name = "pnMercadoria"
        Me.pnMercadoria.Size = New System.Drawing.Size(622, 136)
        Me.pnMercadoria.TabIndex = 176
        '
        'lbObservacao
        '
        Me.lbObservacao.BackColor = System.Drawing.Color.Transparent
        Me.lbObservacao.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbObservacao.ForeColor = System.Drawing.Color.Black
        Me.lbObservacao.Location = New System.Drawing.Point(318, 61)
        Me.lbObservacao.Name = "lbObservacao"
        Me.lbObservacao.Size = New System.Drawing.Size(49, 18)
        Me.lbObservacao.TabIndex = 176
        Me.lbObservacao.Text = "Obs:"
        Me.lbObservacao.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtObservacaoItem
        '
        Me.txtObservacaoItem.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtObservacaoItem.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtObservacaoItem.Location = New System.Drawing.Point(369, 65)
        Me.txtObservacaoItem.MaxLength = 150
        Me.txtObservacaoItem.Multiline = True
        Me.txtObservacaoItem.Name = "txtObservacaoItem"
        Me.txtObservacaoItem.Size = New System.Drawing.Size(244, 58)
        Me.txtObservacaoItem.TabIndex = 175
        Me.txtObservacaoItem.TabStop = False
        '
        'txtPesquisarMercadoria
        '
        Me.txtPesquisarMercadoria.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPesquisarMercadoria.Enabled = False
        Me.txtPesquisarMercadoria.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPesquisarMercadoria.Location = New System.Drawing.Point(5, 28)
        Me.txtPesquisarMercadoria.MaxLength = 14
        Me.txtPesquisarMercadoria.Name = "txtPesquisarMercadoria"
        Me.txtPesquisarMercadoria.Size = New System.Drawing.Size(103, 30)
        Me.txtPesquisarMercadoria.TabIndex = 1
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = My.Resources.Resources.LOGO_TRANSPARENTE
        Me.PictureBox2.Location = New System.Drawing.Point(360, 61)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(244, 64)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox2.TabIndex = 12
        Me.PictureBox2.TabStop = False
        Me.PictureBox2.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(4, 5)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(65, 19)
        Me.Label2.TabIndex = 162
        Me.Label2.Text = "Código"
        '
        'txtDescricaoMercadoria
        '
        Me.txtDescricaoMercadoria.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDescricaoMercadoria.Enabled = False
        Me.txtDescricaoMercadoria.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDescricaoMercadoria.Location = New System.Drawing.Point(114, 28)
        Me.txtDescricaoMercadoria.Name = "txtDescricaoMercadoria"
        Me.txtDescricaoMercadoria.Size = New System.Drawing.Size(499, 30)
        Me.txtDescricaoMercadoria.TabIndex = 174
        '
        'tblTaraQuantidadePrecoDoItem
        '
        Me.tblTaraQuantidadePrecoDoItem.ColumnCount = 3
        Me.tblTaraQuantidadePrecoDoItem.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tblTaraQuantidadePrecoDoItem.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 99.99999!))
        Me.tblTaraQuantidadePrecoDoItem.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tblTaraQuantidadePrecoDoItem.Controls.Add(Me.Label3, 1, 0)
        Me.tblTaraQuantidadePrecoDoItem.Controls.Add(Me.txtQuantidade, 1, 1)
        Me.tblTaraQuantidadePrecoDoItem.Controls.Add(Me.Label8, 2, 0)
        Me.tblTaraQuantidadePrecoDoItem.Controls.Add(Me.lbValorItem, 2, 1)
        Me.tblTaraQuantidadePrecoDoItem.Controls.Add(Me.lblTara, 0, 0)
        Me.tblTaraQuantidadePrecoDoItem.Controls.Add(Me.txtTara, 0, 1)
        Me.tblTaraQuantidadePrecoDoItem.Location = New System.Drawing.Point(2, 61)
        Me.tblTaraQuantidadePrecoDoItem.Name = "tblTaraQuantidadePrecoDoItem"
        Me.tblTaraQuantidadePrecoDoItem.RowCount = 2
        Me.tblTaraQuantidadePrecoDoItem.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 39.0625!))
        Me.tblTaraQuantidadePrecoDoItem.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 60.9375!))
        Me.tblTaraQuantidadePrecoDoItem.Size = New System.Drawing.Size(326, 57)
        Me.tblTaraQuantidadePrecoDoItem.TabIndex = 177
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(104, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(103, 19)
        Me.Label3.TabIndex = 163
        Me.Label3.Text = "Quantidade"
        '
        'txtQuantidade
        '
        Me.txtQuantidade.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtQuantidade.Enabled = False
        Me.txtQuantidade.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtQuantidade.Location = New System.Drawing.Point(104, 25)
        Me.txtQuantidade.Name = "txtQuantidade"
        Me.txtQuantidade.Size = New System.Drawing.Size(103, 30)
        Me.txtQuantidade.TabIndex = 3
        Me.txtQuantidade.Text = "1"
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(213, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(84, 18)
        Me.Label8.TabIndex = 172
        Me.Label8.Text = "Preço:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbValorItem
        '
        Me.lbValorItem.Font = New System.Drawing.Font("Tahoma", 14.25!)
        Me.lbValorItem.Location = New System.Drawing.Point(213, 22)
        Me.lbValorItem.Name = "lbValorItem"
        Me.lbValorItem.Size = New System.Drawing.Size(110, 23)
        Me.lbValorItem.TabIndex = 173
        Me.lbValorItem.Text = "0,00"
        Me.lbValorItem.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTara
        '
        Me.lblTara.AutoSize = True
        Me.lblTara.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTara.Location = New System.Drawing.Point(3, 0)
        Me.lblTara.Name = "lblTara"
        Me.lblTara.Size = New System.Drawing.Size(47, 19)
        Me.lblTara.TabIndex = 174
        Me.lblTara.Text = "Tara"
        '
        'txtTara
        '
        Me.txtTara.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtTara.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTara.Location = New System.Drawing.Point(3, 25)
        Me.txtTara.Name = "txtTara"
        Me.txtTara.ReadOnly = True
        Me.txtTara.Size = New System.Drawing.Size(95, 30)
        Me.txtTara.TabIndex = 175
        Me.txtTara.TabStop = False
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Panel5.Controls.Add(Me.txtTempoPermanencia)
        Me.Panel5.Controls.Add(Me.lbNumeroMesa)
        Me.Panel5.Controls.Add(Me.lbIdentificacao)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(0, 0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(621, 34)
        Me.Panel5.TabIndex = 175
        '
        'txtTempoPermanencia
        '
        Me.txtTempoPermanencia.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTempoPermanencia.ForeColor = System.Drawing.Color.White
        Me.txtTempoPermanencia.Location = New System.Drawing.Point(463, 5)
        Me.txtTempoPermanencia.Name = "txtTempoPermanencia"
        Me.txtTempoPermanencia.Size = New System.Drawing.Size(155, 23)
        Me.txtTempoPermanencia.TabIndex = 171
        Me.txtTempoPermanencia.Text = "Permanência: 00:00"
        Me.txtTempoPermanencia.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.txtTempoPermanencia.Visible = False
        '
        'lbNumeroMesa
        '
        Me.lbNumeroMesa.AutoSize = True
        Me.lbNumeroMesa.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbNumeroMesa.ForeColor = System.Drawing.Color.White
        Me.lbNumeroMesa.Location = New System.Drawing.Point(4, 5)
        Me.lbNumeroMesa.Name = "lbNumeroMesa"
        Me.lbNumeroMesa.Size = New System.Drawing.Size(59, 23)
        Me.lbNumeroMesa.TabIndex = 8
        Me.lbNumeroMesa.Text = STR_MESA
        '
        'lbIdentificacao
        '
        Me.lbIdentificacao.AutoSize = True
        Me.lbIdentificacao.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbIdentificacao.ForeColor = System.Drawing.Color.White
        Me.lbIdentificacao.Location = New System.Drawing.Point(138, 5)
        Me.lbIdentificacao.MaximumSize = New System.Drawing.Size(319, 23)
        Me.lbIdentificacao.Name = "lbIdentificacao"
        Me.lbIdentificacao.Size = New System.Drawing.Size(59, 23)
        Me.lbIdentificacao.TabIndex = 170
        Me.lbIdentificacao.Text = STR_MESA
        '
        'lbDescontoTara
        '
        Me.lbDescontoTara.AutoSize = True
        Me.lbDescontoTara.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbDescontoTara.ForeColor = System.Drawing.Color.Red
        Me.lbDescontoTara.Location = New System.Drawing.Point(236, 167)
        Me.lbDescontoTara.Name = "lbDescontoTara"
        Me.lbDescontoTara.Size = New System.Drawing.Size(0, 14)
        Me.lbDescontoTara.TabIndex = 167
        '
        'MesaItensDataGridView
        '
        Me.MesaItensDataGridView.AllowUserToAddRows = False
        Me.MesaItensDataGridView.AllowUserToDeleteRows = False
        Me.MesaItensDataGridView.AllowUserToResizeColumns = False
        Me.MesaItensDataGridView.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.MesaItensDataGridView.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.MesaItensDataGridView.AutoGenerateColumns = False
        Me.MesaItensDataGridView.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.MesaItensDataGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.MesaItensDataGridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Selecionado, Me.CodigoPesquisaCell, Me.DescricaoCell, Me.QuantidadeVendidaCell, Me.PrecoVendidoDataGridViewTextBoxColumn, Me.ValorItem, Me.Cancelado, Me.Pronto, Me.NumeroMesaOrigem, Me.AtendenteItemNome, Me.DataHoraRegistro, Me.QuantidadeCancelada, Me.CodigoMercadoriaCell, Me.IDRegistro, Me.Observacao})
        Me.MesaItensDataGridView.DataSource = Me.MesaItensBindingSource
        Me.MesaItensDataGridView.Location = New System.Drawing.Point(0, 229)
        Me.MesaItensDataGridView.MultiSelect = False
        Me.MesaItensDataGridView.Name = "MesaItensDataGridView"
        Me.MesaItensDataGridView.RowHeadersVisible = False
        Me.MesaItensDataGridView.RowHeadersWidth = 51
        Me.MesaItensDataGridView.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.MesaItensDataGridView.Size = New System.Drawing.Size(622, 400)
        Me.MesaItensDataGridView.TabIndex = 0
        Me.MesaItensDataGridView.TabStop = False
        '
        'Selecionado
        '
        Me.Selecionado.DataPropertyName = "Selecionado"
        Me.Selecionado.HeaderText = "Selecionado"
        Me.Selecionado.MinimumWidth = 6
        Me.Selecionado.Name = "Selecionado"
        Me.Selecionado.Visible = False
        Me.Selecionado.Width = 125
        '
        'CodigoPesquisaCell
        '
        Me.CodigoPesquisaCell.DataPropertyName = "CodigoPesquisa"
        Me.CodigoPesquisaCell.HeaderText = "Cód"
        Me.CodigoPesquisaCell.MinimumWidth = 6
        Me.CodigoPesquisaCell.Name = "CodigoPesquisaCell"
        Me.CodigoPesquisaCell.ReadOnly = True
        Me.CodigoPesquisaCell.Width = 65
        '
        'DescricaoCell
        '
        Me.DescricaoCell.DataPropertyName = "Descricao"
        Me.DescricaoCell.HeaderText = "Descrição"
        Me.DescricaoCell.MinimumWidth = 6
        Me.DescricaoCell.Name = "DescricaoCell"
        Me.DescricaoCell.ReadOnly = True
        Me.DescricaoCell.Width = 300
        '
        'QuantidadeVendidaCell
        '
        Me.QuantidadeVendidaCell.DataPropertyName = "QuantidadeVendida"
        Me.QuantidadeVendidaCell.HeaderText = "Qtde"
        Me.QuantidadeVendidaCell.MinimumWidth = 6
        Me.QuantidadeVendidaCell.Name = "QuantidadeVendidaCell"
        Me.QuantidadeVendidaCell.ReadOnly = True
        Me.QuantidadeVendidaCell.Width = 40
        '
        'PrecoVendidoDataGridViewTextBoxColumn
        '
        Me.PrecoVendidoDataGridViewTextBoxColumn.DataPropertyName = "PrecoVendido"
        DataGridViewCellStyle2.Format = "N2"
        Me.PrecoVendidoDataGridViewTextBoxColumn.DefaultCellStyle = DataGridViewCellStyle2
        Me.PrecoVendidoDataGridViewTextBoxColumn.HeaderText = "Preço"
        Me.PrecoVendidoDataGridViewTextBoxColumn.MinimumWidth = 6
        Me.PrecoVendidoDataGridViewTextBoxColumn.Name = "PrecoVendidoDataGridViewTextBoxColumn"
        Me.PrecoVendidoDataGridViewTextBoxColumn.ReadOnly = True
        Me.PrecoVendidoDataGridViewTextBoxColumn.Width = 50
        '
        'ValorItem
        '
        Me.ValorItem.DataPropertyName = "ValorSubTotalItem"
        DataGridViewCellStyle3.Format = "N2"
        Me.ValorItem.DefaultCellStyle = DataGridViewCellStyle3
        Me.ValorItem.HeaderText = "Total"
        Me.ValorItem.MinimumWidth = 6
        Me.ValorItem.Name = "ValorItem"
        Me.ValorItem.ReadOnly = True
        Me.ValorItem.Width = 60
        '
        'Cancelado
        '
        Me.Cancelado.DataPropertyName = "Cancelado"
        Me.Cancelado.HeaderText = "Cancelar"
        Me.Cancelado.MinimumWidth = 6
        Me.Cancelado.Name = "Cancelado"
        Me.Cancelado.Width = 53
        '
        'Pronto
        '
        Me.Pronto.DataPropertyName = "Pronto"
        Me.Pronto.HeaderText = "Pronto"
        Me.Pronto.MinimumWidth = 6
        Me.Pronto.Name = "Pronto"
        Me.Pronto.Visible = False
        Me.Pronto.Width = 125
        '
        'NumeroMesaOrigem
        '
        Me.NumeroMesaOrigem.DataPropertyName = "NumeroMesaOrigem"
        Me.NumeroMesaOrigem.HeaderText = "Transf. Mesa"
        Me.NumeroMesaOrigem.MinimumWidth = 6
        Me.NumeroMesaOrigem.Name = "NumeroMesaOrigem"
        Me.NumeroMesaOrigem.ReadOnly = True
        Me.NumeroMesaOrigem.Width = 53
        '
        'AtendenteItemNome
        '
        Me.AtendenteItemNome.DataPropertyName = "AtendenteItemNome"
        Me.AtendenteItemNome.HeaderText = "Atendente"
        Me.AtendenteItemNome.MinimumWidth = 6
        Me.AtendenteItemNome.Name = "AtendenteItemNome"
        Me.AtendenteItemNome.ReadOnly = True
        Me.AtendenteItemNome.Width = 125
        '
        'DataHoraRegistro
        '
        Me.DataHoraRegistro.DataPropertyName = "DataHoraRegistro"
        Me.DataHoraRegistro.HeaderText = "Lançamento"
        Me.DataHoraRegistro.MinimumWidth = 6
        Me.DataHoraRegistro.Name = "DataHoraRegistro"
        Me.DataHoraRegistro.ReadOnly = True
        Me.DataHoraRegistro.Width = 110
        '
        'QuantidadeCancelada
        '
        Me.QuantidadeCancelada.DataPropertyName = "QuantidadeCancelada"
        Me.QuantidadeCancelada.HeaderText = "Qtde. Cancelada"
        Me.QuantidadeCancelada.MinimumWidth = 6
        Me.QuantidadeCancelada.Name = "QuantidadeCancelada"
        Me.QuantidadeCancelada.ReadOnly = True
        Me.QuantidadeCancelada.Width = 60
        '
        'CodigoMercadoriaCell
        '
        Me.CodigoMercadoriaCell.DataPropertyName = "CodigoMercadoria"
        Me.CodigoMercadoriaCell.HeaderText = "CodigoMercadoria"
        Me.CodigoMercadoriaCell.MinimumWidth = 6
        Me.CodigoMercadoriaCell.Name = "CodigoMercadoriaCell"
        Me.CodigoMercadoriaCell.ReadOnly = True
        Me.CodigoMercadoriaCell.Visible = False
        Me.CodigoMercadoriaCell.Width = 125
        '
        'IDRegistro
        '
        Me.IDRegistro.DataPropertyName = "ID"
        Me.IDRegistro.HeaderText = "IDRegistro"
        Me.IDRegistro.MinimumWidth = 6
        Me.IDRegistro.Name = "IDRegistro"
        Me.IDRegistro.ReadOnly = True
        Me.IDRegistro.Visible = False
        Me.IDRegistro.Width = 125
        '
        'Observacao
        '
        Me.Observacao.DataPropertyName = "Observacao"
        Me.Observacao.HeaderText = "Observação"
        Me.Observacao.MinimumWidth = 6
        Me.Observacao.Name = "Observacao"
        Me.Observacao.ReadOnly = True
        Me.Observacao.Width = 125
        '
        'txtQtdPessoas
        '
        Me.txtQtdPessoas.AutoSize = True
        Me.txtQtdPessoas.Font = New System.Drawing.Font("Tahoma", 15.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtQtdPessoas.ForeColor = System.Drawing.Color.Orange
        Me.txtQtdPessoas.Location = New System.Drawing.Point(1270, 393)
        Me.txtQtdPessoas.Name = "txtQtdPessoas"
        Me.txtQtdPessoas.Size = New System.Drawing.Size(21, 24)
        Me.txtQtdPessoas.TabIndex = 11
        Me.txtQtdPessoas.Text = "1"
        '
        'lbValorTransferir
        '
        Me.lbValorTransferir.AutoSize = True
        Me.lbValorTransferir.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbValorTransferir.ForeColor = System.Drawing.Color.Red
        Me.lbValorTransferir.Location = New System.Drawing.Point(1158, 448)
        Me.lbValorTransferir.Name = "lbValorTransferir"
        Me.lbValorTransferir.Size = New System.Drawing.Size(127, 27)
        Me.lbValorTransferir.TabIndex = 9
        Me.lbValorTransferir.Text = "A Transferir"
        Me.lbValorTransferir.Visible = False
        '
        'lbQtdPessoas
        '
        Me.lbQtdPessoas.AutoSize = True
        Me.lbQtdPessoas.Font = New System.Drawing.Font("Tahoma", 15.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbQtdPessoas.ForeColor = System.Drawing.Color.Orange
        Me.lbQtdPessoas.Location = New System.Drawing.Point(1154, 393)
        Me.lbQtdPessoas.Name = "lbQtdPessoas"
        Me.lbQtdPessoas.Size = New System.Drawing.Size(114, 24)
        Me.lbQtdPessoas.TabIndex = 10
        Me.lbQtdPessoas.Text = "Nr.Pessoas:"
        '
        'lbQtdItensMesa
        '
        Me.lbQtdItensMesa.AutoSize = True
        Me.lbQtdItensMesa.Font = New System.Drawing.Font("Tahoma", 15.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbQtdItensMesa.ForeColor = System.Drawing.Color.Orange
        Me.lbQtdItensMesa.Location = New System.Drawing.Point(1160, 235)
        Me.lbQtdItensMesa.Name = "lbQtdItensMesa"
        Me.lbQtdItensMesa.Size = New System.Drawing.Size(55, 24)
        Me.lbQtdItensMesa.TabIndex = 4
        Me.lbQtdItensMesa.Text = "Itens"
        '
        'lbVolumesMesa
        '
        Me.lbVolumesMesa.AutoSize = True
        Me.lbVolumesMesa.Font = New System.Drawing.Font("Tahoma", 15.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbVolumesMesa.ForeColor = System.Drawing.Color.Orange
        Me.lbVolumesMesa.Location = New System.Drawing.Point(1159, 275)
        Me.lbVolumesMesa.Name = "lbVolumesMesa"
        Me.lbVolumesMesa.Size = New System.Drawing.Size(86, 24)
        Me.lbVolumesMesa.TabIndex = 5
        Me.lbVolumesMesa.Text = "Volumes"
        '
        'lbIndicador
        '
        Me.lbIndicador.AutoSize = True
        Me.lbIndicador.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbIndicador.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lbIndicador.Location = New System.Drawing.Point(1164, 141)
        Me.lbIndicador.Name = "lbIndicador"
        Me.lbIndicador.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lbIndicador.Size = New System.Drawing.Size(80, 18)
        Me.lbIndicador.TabIndex = 169
        Me.lbIndicador.Text = "Indicador"
        '
        'lbAtendimento
        '
        Me.lbAtendimento.AutoSize = True
        Me.lbAtendimento.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbAtendimento.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lbAtendimento.Location = New System.Drawing.Point(1164, 97)
        Me.lbAtendimento.Name = "lbAtendimento"
        Me.lbAtendimento.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lbAtendimento.Size = New System.Drawing.Size(84, 18)
        Me.lbAtendimento.TabIndex = 14
        Me.lbAtendimento.Text = "Atendente"
        '
        'lbDataHoraAbertura
        '
        Me.lbDataHoraAbertura.AutoSize = True
        Me.lbDataHoraAbertura.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbDataHoraAbertura.Location = New System.Drawing.Point(1161, 179)
        Me.lbDataHoraAbertura.Name = "lbDataHoraAbertura"
        Me.lbDataHoraAbertura.Size = New System.Drawing.Size(53, 16)
        Me.lbDataHoraAbertura.TabIndex = 11
        Me.lbDataHoraAbertura.Text = "Aberta"
        '
        'SelecionadoD
        '
        Me.SelecionadoD.DataPropertyName = "Selecionado"
        Me.SelecionadoD.HeaderText = "Seleciona"
        Me.SelecionadoD.MinimumWidth = 6
        Me.SelecionadoD.Name = "SelecionadoD"
        Me.SelecionadoD.Visible = False
        Me.SelecionadoD.Width = 125
        '
        'DataGridViewCheckBoxColumn1
        '
        Me.DataGridViewCheckBoxColumn1.DataPropertyName = "Selecionado"
        Me.DataGridViewCheckBoxColumn1.HeaderText = "Seleciona"
        Me.DataGridViewCheckBoxColumn1.MinimumWidth = 6
        Me.DataGridViewCheckBoxColumn1.Name = "DataGridViewCheckBoxColumn1"
        Me.DataGridViewCheckBoxColumn1.Width = 125
        '
        'bgwAtualizarMesas
        '
        Me.bgwAtualizarMesas.WorkerReportsProgress = True
        '
        'lbAtualizarMesasStatus
        '
        Me.lbAtualizarMesasStatus.AutoSize = True
        Me.lbAtualizarMesasStatus.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbAtualizarMesasStatus.Location = New System.Drawing.Point(135, 674)
        Me.lbAtualizarMesasStatus.Name = "lbAtualizarMesasStatus"
        Me.lbAtualizarMesasStatus.Size = New System.Drawing.Size(0, 13)
        Me.lbAtualizarMesasStatus.TabIndex = 163
        Me.lbAtualizarMesasStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.Controls.Add(Me.btnAdiantamento)
        Me.Panel2.Controls.Add(Me.btnCancelarItem)
        Me.Panel2.Controls.Add(Me.btnSolicitarFechamento)
        Me.Panel2.Controls.Add(Me.btnTransferirItens)
        Me.Panel2.Controls.Add(Me.btnManipular)
        Me.Panel2.Controls.Add(Me.btnFuncoes)
        Me.Panel2.Controls.Add(Me.btnCliente)
        Me.Panel2.Controls.Add(Me.btnConferenciaMesa)
        Me.Panel2.Controls.Add(Me.btnDescontoConvenio)
        Me.Panel2.Controls.Add(Me.btnFecharMesa)
        Me.Panel2.Controls.Add(Me.btnAbrir)
        Me.Panel2.Controls.Add(Me.pbAtualizarMesas)
        Me.Panel2.Location = New System.Drawing.Point(2, 649)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1014, 46)
        Me.Panel2.TabIndex = 9
        '
        'btnAdiantamento
        '
        Me.btnAdiantamento.BackColor = System.Drawing.Color.Gold
        Me.btnAdiantamento.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAdiantamento.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold)
        Me.btnAdiantamento.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAdiantamento.Location = New System.Drawing.Point(827, 4)
        Me.btnAdiantamento.Margin = New System.Windows.Forms.Padding(4, 6, 4, 7)
        Me.btnAdiantamento.Name = "btnAdiantamento"
        Me.btnAdiantamento.Size = New System.Drawing.Size(97, 34)
        Me.btnAdiantamento.TabIndex = 75
        Me.btnAdiantamento.TabStop = False
        Me.btnAdiantamento.Text = "[Ctrl+A]" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Adiantamentos"
        Me.btnAdiantamento.UseVisualStyleBackColor = False
        '
        'btnCancelarItem
        '
        Me.btnCancelarItem.BackColor = System.Drawing.Color.Gold
        Me.btnCancelarItem.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancelarItem.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancelarItem.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancelarItem.Location = New System.Drawing.Point(648, 4)
        Me.btnCancelarItem.Name = "btnCancelarItem"
        Me.btnCancelarItem.Size = New System.Drawing.Size(85, 34)
        Me.btnCancelarItem.TabIndex = 74
        Me.btnCancelarItem.TabStop = False
        Me.btnCancelarItem.Text = "[F6]" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Cancelar Item"
        Me.btnCancelarItem.UseVisualStyleBackColor = False
        '
        'btnSolicitarFechamento
        '
        Me.btnSolicitarFechamento.BackColor = System.Drawing.Color.Gold
        Me.btnSolicitarFechamento.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSolicitarFechamento.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSolicitarFechamento.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSolicitarFechamento.Location = New System.Drawing.Point(827, 4)
        Me.btnSolicitarFechamento.Name = "btnSolicitarFechamento"
        Me.btnSolicitarFechamento.Size = New System.Drawing.Size(97, 34)
        Me.btnSolicitarFechamento.TabIndex = 73
        Me.btnSolicitarFechamento.TabStop = False
        Me.btnSolicitarFechamento.Text = "[Alt+S] Solicitar" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Fechamento"
        Me.btnSolicitarFechamento.UseVisualStyleBackColor = False
        Me.btnSolicitarFechamento.Visible = False
        '
        'btnTransferirItens
        '
        Me.btnTransferirItens.BackColor = System.Drawing.Color.DarkOrange
        Me.btnTransferirItens.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnTransferirItens.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTransferirItens.ForeColor = System.Drawing.Color.Black
        Me.btnTransferirItens.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnTransferirItens.Location = New System.Drawing.Point(9, 4)
        Me.btnTransferirItens.Name = "btnTransferirItens"
        Me.btnTransferirItens.Size = New System.Drawing.Size(100, 34)
        Me.btnTransferirItens.TabIndex = 0
        Me.btnTransferirItens.TabStop = False
        Me.btnTransferirItens.Text = "[F2]" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Transferir" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.btnTransferirItens.UseVisualStyleBackColor = False
        '
        'btnManipular
        '
        Me.btnManipular.BackColor = System.Drawing.Color.DarkOrange
        Me.btnManipular.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnManipular.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnManipular.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnManipular.Location = New System.Drawing.Point(139, 4)
        Me.btnManipular.Name = "btnManipular"
        Me.btnManipular.Size = New System.Drawing.Size(100, 34)
        Me.btnManipular.TabIndex = 60
        Me.btnManipular.TabStop = False
        Me.btnManipular.Text = "[Alt+J]" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Juntar"
        Me.btnManipular.UseVisualStyleBackColor = False
        '
        'btnFuncoes
        '
        Me.btnFuncoes.BackColor = System.Drawing.Color.Gold
        Me.btnFuncoes.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnFuncoes.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFuncoes.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnFuncoes.Location = New System.Drawing.Point(929, 4)
        Me.btnFuncoes.Name = "btnFuncoes"
        Me.btnFuncoes.Size = New System.Drawing.Size(75, 34)
        Me.btnFuncoes.TabIndex = 71
        Me.btnFuncoes.TabStop = False
        Me.btnFuncoes.Text = "[F11]" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Funções"
        Me.btnFuncoes.UseVisualStyleBackColor = False
        '
        'btnCliente
        '
        Me.btnCliente.BackColor = System.Drawing.Color.DarkOrange
        Me.btnCliente.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCliente.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCliente.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCliente.Location = New System.Drawing.Point(269, 4)
        Me.btnCliente.Name = "btnCliente"
        Me.btnCliente.Size = New System.Drawing.Size(100, 34)
        Me.btnCliente.TabIndex = 58
        Me.btnCliente.TabStop = False
        Me.btnCliente.Text = "[F9]" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Cliente"
        Me.btnCliente.UseVisualStyleBackColor = False
        '
        'btnConferenciaMesa
        '
        Me.btnConferenciaMesa.BackColor = System.Drawing.Color.Gold
        Me.btnConferenciaMesa.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnConferenciaMesa.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnConferenciaMesa.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnConferenciaMesa.Location = New System.Drawing.Point(470, 4)
        Me.btnConferenciaMesa.Name = "btnConferenciaMesa"
        Me.btnConferenciaMesa.Size = New System.Drawing.Size(85, 34)
        Me.btnConferenciaMesa.TabIndex = 1
        Me.btnConferenciaMesa.TabStop = False
        Me.btnConferenciaMesa.Text = "[F3]" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Conta"
        Me.btnConferenciaMesa.UseVisualStyleBackColor = False
        '
        'btnDescontoConvenio
        '
        Me.btnDescontoConvenio.BackColor = System.Drawing.Color.Gold
        Me.btnDescontoConvenio.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDescontoConvenio.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDescontoConvenio.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDescontoConvenio.Location = New System.Drawing.Point(737, 4)
        Me.btnDescontoConvenio.Name = "btnDescontoConvenio"
        Me.btnDescontoConvenio.Size = New System.Drawing.Size(85, 34)
        Me.btnDescontoConvenio.TabIndex = 63
        Me.btnDescontoConvenio.TabStop = False
        Me.btnDescontoConvenio.Text = "[Alt+D]" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Desconto" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.btnDescontoConvenio.UseVisualStyleBackColor = False
        '
        'btnFecharMesa
        '
        Me.btnFecharMesa.BackColor = System.Drawing.Color.Gold
        Me.btnFecharMesa.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnFecharMesa.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFecharMesa.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnFecharMesa.Location = New System.Drawing.Point(559, 4)
        Me.btnFecharMesa.Name = "btnFecharMesa"
        Me.btnFecharMesa.Size = New System.Drawing.Size(85, 34)
        Me.btnFecharMesa.TabIndex = 2
        Me.btnFecharMesa.TabStop = False
        Me.btnFecharMesa.Text = "[F5]" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Receber"
        Me.btnFecharMesa.UseVisualStyleBackColor = False
        '
        'btnAbrir
        '
        Me.btnAbrir.BackColor = System.Drawing.Color.Gold
        Me.btnAbrir.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAbrir.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAbrir.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAbrir.Location = New System.Drawing.Point(381, 4)
        Me.btnAbrir.Name = "btnAbrir"
        Me.btnAbrir.Size = New System.Drawing.Size(85, 34)
        Me.btnAbrir.TabIndex = 70
        Me.btnAbrir.TabStop = False
        Me.btnAbrir.Text = "[F1]" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Abrir"
        Me.btnAbrir.UseVisualStyleBackColor = False
        '
        'pbAtualizarMesas
        '
        Me.pbAtualizarMesas.Location = New System.Drawing.Point(748, 23)
        Me.pbAtualizarMesas.Name = "pbAtualizarMesas"
        Me.pbAtualizarMesas.Size = New System.Drawing.Size(125, 16)
        Me.pbAtualizarMesas.TabIndex = 72
        '
        'btnProximo
        '
        Me.btnProximo.BackgroundImage = CType(resources.GetObject("btnProximo.BackgroundImage"), System.Drawing.Image)
        Me.btnProximo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.btnProximo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnProximo.Location = New System.Drawing.Point(253, 587)
        Me.btnProximo.Name = "btnProximo"
        Me.btnProximo.Size = New System.Drawing.Size(118, 26)
        Me.btnProximo.TabIndex = 56
        Me.btnProximo.TabStop = False
        Me.btnProximo.UseVisualStyleBackColor = True
        '
        'btnAnterior
        '
        Me.btnAnterior.BackgroundImage = CType(resources.GetObject("btnAnterior.BackgroundImage"), System.Drawing.Image)
        Me.btnAnterior.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.btnAnterior.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAnterior.Location = New System.Drawing.Point(11, 587)
        Me.btnAnterior.Name = "btnAnterior"
        Me.btnAnterior.Size = New System.Drawing.Size(118, 26)
        Me.btnAnterior.TabIndex = 57
        Me.btnAnterior.TabStop = False
        Me.btnAnterior.UseVisualStyleBackColor = True
        '
        'pnLegendas
        '
        Me.pnLegendas.BackColor = System.Drawing.Color.White
        Me.pnLegendas.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnLegendas.Controls.Add(Me.tblLegenda)
        Me.pnLegendas.Location = New System.Drawing.Point(11, 619)
        Me.pnLegendas.Name = "pnLegendas"
        Me.pnLegendas.Size = New System.Drawing.Size(361, 26)
        Me.pnLegendas.TabIndex = 324
        '
        'tblLegenda
        '
        Me.tblLegenda.ColumnCount = 10
        Me.tblLegenda.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tblLegenda.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.12903!))
        Me.tblLegenda.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tblLegenda.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 24.19355!))
        Me.tblLegenda.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tblLegenda.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 19.35484!))
        Me.tblLegenda.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tblLegenda.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.12903!))
        Me.tblLegenda.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tblLegenda.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 24.19355!))
        Me.tblLegenda.Controls.Add(Me.lblNotificacao, 9, 0)
        Me.tblLegenda.Controls.Add(Me.PictureBox5, 8, 0)
        Me.tblLegenda.Controls.Add(Me.Label1, 1, 0)
        Me.tblLegenda.Controls.Add(Me.Label6, 7, 0)
        Me.tblLegenda.Controls.Add(Me.Label7, 5, 0)
        Me.tblLegenda.Controls.Add(Me.PictureBox3, 6, 0)
        Me.tblLegenda.Controls.Add(Me.PictureBox1, 2, 0)
        Me.tblLegenda.Controls.Add(Me.PictureBox4, 4, 0)
        Me.tblLegenda.Controls.Add(Me.Label5, 3, 0)
        Me.tblLegenda.Controls.Add(Me.imMesaFechada, 0, 0)
        Me.tblLegenda.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tblLegenda.Location = New System.Drawing.Point(0, 0)
        Me.tblLegenda.Name = "tblLegenda"
        Me.tblLegenda.Padding = New System.Windows.Forms.Padding(3)
        Me.tblLegenda.RowCount = 1
        Me.tblLegenda.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblLegenda.Size = New System.Drawing.Size(359, 24)
        Me.tblLegenda.TabIndex = 180
        '
        'lblNotificacao
        '
        Me.lblNotificacao.AutoSize = True
        Me.lblNotificacao.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblNotificacao.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNotificacao.Location = New System.Drawing.Point(285, 3)
        Me.lblNotificacao.Margin = New System.Windows.Forms.Padding(0)
        Me.lblNotificacao.Name = "lblNotificacao"
        Me.lblNotificacao.Size = New System.Drawing.Size(71, 32)
        Me.lblNotificacao.TabIndex = 20
        Me.lblNotificacao.Text = "Notificação"
        '
        'PictureBox5
        '
        Me.PictureBox5.Image = CType(resources.GetObject("PictureBox5.Image"), System.Drawing.Image)
        Me.PictureBox5.Location = New System.Drawing.Point(271, 3)
        Me.PictureBox5.Margin = New System.Windows.Forms.Padding(0)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(14, 14)
        Me.PictureBox5.TabIndex = 19
        Me.PictureBox5.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(17, 3)
        Me.Label1.Margin = New System.Windows.Forms.Padding(0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 32)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "Livre"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(226, 3)
        Me.Label6.Margin = New System.Windows.Forms.Padding(0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(45, 32)
        Me.Label6.TabIndex = 16
        Me.Label6.Text = "Conta"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(158, 3)
        Me.Label7.Margin = New System.Windows.Forms.Padding(0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(54, 32)
        Me.Label7.TabIndex = 18
        Me.Label7.Text = "Ociosa"
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(212, 3)
        Me.PictureBox3.Margin = New System.Windows.Forms.Padding(0)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(14, 14)
        Me.PictureBox3.TabIndex = 15
        Me.PictureBox3.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(62, 3)
        Me.PictureBox1.Margin = New System.Windows.Forms.Padding(0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(14, 14)
        Me.PictureBox1.TabIndex = 13
        Me.PictureBox1.TabStop = False
        '
        'PictureBox4
        '
        Me.PictureBox4.Image = CType(resources.GetObject("PictureBox4.Image"), System.Drawing.Image)
        Me.PictureBox4.Location = New System.Drawing.Point(144, 3)
        Me.PictureBox4.Margin = New System.Windows.Forms.Padding(0)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(14, 14)
        Me.PictureBox4.TabIndex = 17
        Me.PictureBox4.TabStop = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(76, 3)
        Me.Label5.Margin = New System.Windows.Forms.Padding(0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(68, 32)
        Me.Label5.TabIndex = 14
        Me.Label5.Text = "Consumo"
        '
        'imMesaFechada
        '
        Me.imMesaFechada.Image = CType(resources.GetObject("imMesaFechada.Image"), System.Drawing.Image)
        Me.imMesaFechada.Location = New System.Drawing.Point(3, 3)
        Me.imMesaFechada.Margin = New System.Windows.Forms.Padding(0)
        Me.imMesaFechada.Name = "imMesaFechada"
        Me.imMesaFechada.Size = New System.Drawing.Size(14, 14)
        Me.imMesaFechada.TabIndex = 0
        Me.imMesaFechada.TabStop = False
        '
        'Timer1
        '
        '
        'TimerAtualizacaoMesas
        '
        '
        'AcompBindingSource
        '
        Me.AcompBindingSource.DataSource = Me.MesaItensBindingSource
        '
        'ControleMesa71
        '
        Me.ControleMesa71.Alertar = False
        Me.ControleMesa71.BackColor = System.Drawing.Color.Transparent
        Me.ControleMesa71.Bloqueado = False
        Me.ControleMesa71.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ControleMesa71.EmAtendimento = False
        Me.ControleMesa71.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ControleMesa71.ID = 0
        Me.ControleMesa71.Location = New System.Drawing.Point(13, 533)
        Me.ControleMesa71.Name = "ControleMesa71"
        Me.ControleMesa71.Numero = 71
        Me.ControleMesa71.NumeroAgrupamento = CType(0, Short)
        Me.ControleMesa71.PossuiNotificacao = False
        Me.ControleMesa71.Size = New System.Drawing.Size(46, 46)
        Me.ControleMesa71.TabIndex = 364
        Me.ControleMesa71.TabStop = False
        Me.ControleMesa71.TempoExcedido = False
        Me.ControleMesa71.Transferindo = False
        '
        'ControleMesa72
        '
        Me.ControleMesa72.Alertar = False
        Me.ControleMesa72.BackColor = System.Drawing.Color.Transparent
        Me.ControleMesa72.Bloqueado = False
        Me.ControleMesa72.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ControleMesa72.EmAtendimento = False
        Me.ControleMesa72.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ControleMesa72.ID = 0
        Me.ControleMesa72.Location = New System.Drawing.Point(65, 533)
        Me.ControleMesa72.Name = "ControleMesa72"
        Me.ControleMesa72.Numero = 72
        Me.ControleMesa72.NumeroAgrupamento = CType(0, Short)
        Me.ControleMesa72.PossuiNotificacao = False
        Me.ControleMesa72.Size = New System.Drawing.Size(46, 46)
        Me.ControleMesa72.TabIndex = 363
        Me.ControleMesa72.TabStop = False
        Me.ControleMesa72.TempoExcedido = False
        Me.ControleMesa72.Transferindo = False
        '
        'ControleMesa73
        '
        Me.ControleMesa73.Alertar = False
        Me.ControleMesa73.BackColor = System.Drawing.Color.Transparent
        Me.ControleMesa73.Bloqueado = False
        Me.ControleMesa73.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ControleMesa73.EmAtendimento = False
        Me.ControleMesa73.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ControleMesa73.ID = 0
        Me.ControleMesa73.Location = New System.Drawing.Point(117, 533)
        Me.ControleMesa73.Name = "ControleMesa73"
        Me.ControleMesa73.Numero = 73
        Me.ControleMesa73.NumeroAgrupamento = CType(0, Short)
        Me.ControleMesa73.PossuiNotificacao = False
        Me.ControleMesa73.Size = New System.Drawing.Size(46, 46)
        Me.ControleMesa73.TabIndex = 362
        Me.ControleMesa73.TabStop = False
        Me.ControleMesa73.TempoExcedido = False
        Me.ControleMesa73.Transferindo = False
        '
        'ControleMesa74
        '
        Me.ControleMesa74.Alertar = False
        Me.ControleMesa74.BackColor = System.Drawing.Color.Transparent
        Me.ControleMesa74.Bloqueado = False
        Me.ControleMesa74.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ControleMesa74.EmAtendimento = False
        Me.ControleMesa74.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ControleMesa74.ID = 0
        Me.ControleMesa74.Location = New System.Drawing.Point(169, 533)
        Me.ControleMesa74.Name = "ControleMesa74"
        Me.ControleMesa74.Numero = 74
        Me.ControleMesa74.NumeroAgrupamento = CType(0, Short)
        Me.ControleMesa74.PossuiNotificacao = False
        Me.ControleMesa74.Size = New System.Drawing.Size(46, 46)
        Me.ControleMesa74.TabIndex = 361
        Me.ControleMesa74.TabStop = False
        Me.ControleMesa74.TempoExcedido = False
        Me.ControleMesa74.Transferindo = False
        '
        'ControleMesa75
        '
        Me.ControleMesa75.Alertar = False
        Me.ControleMesa75.BackColor = System.Drawing.Color.Transparent
        Me.ControleMesa75.Bloqueado = False
        Me.ControleMesa75.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ControleMesa75.EmAtendimento = False
        Me.ControleMesa75.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ControleMesa75.ID = 0
        Me.ControleMesa75.Location = New System.Drawing.Point(221, 533)
        Me.ControleMesa75.Name = "ControleMesa75"
        Me.ControleMesa75.Numero = 75
        Me.ControleMesa75.NumeroAgrupamento = CType(0, Short)
        Me.ControleMesa75.PossuiNotificacao = False
        Me.ControleMesa75.Size = New System.Drawing.Size(46, 46)
        Me.ControleMesa75.TabIndex = 360
        Me.ControleMesa75.TabStop = False
        Me.ControleMesa75.TempoExcedido = False
        Me.ControleMesa75.Transferindo = False
        '
        'ControleMesa76
        '
        Me.ControleMesa76.Alertar = False
        Me.ControleMesa76.BackColor = System.Drawing.Color.Transparent
        Me.ControleMesa76.Bloqueado = False
        Me.ControleMesa76.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ControleMesa76.EmAtendimento = False
        Me.ControleMesa76.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ControleMesa76.ID = 0
        Me.ControleMesa76.Location = New System.Drawing.Point(273, 533)
        Me.ControleMesa76.Name = "ControleMesa76"
        Me.ControleMesa76.Numero = 76
        Me.ControleMesa76.NumeroAgrupamento = CType(0, Short)
        Me.ControleMesa76.PossuiNotificacao = False
        Me.ControleMesa76.Size = New System.Drawing.Size(46, 46)
        Me.ControleMesa76.TabIndex = 359
        Me.ControleMesa76.TabStop = False
        Me.ControleMesa76.TempoExcedido = False
        Me.ControleMesa76.Transferindo = False
        '
        'ControleMesa77
        '
        Me.ControleMesa77.Alertar = False
        Me.ControleMesa77.BackColor = System.Drawing.Color.Transparent
        Me.ControleMesa77.Bloqueado = False
        Me.ControleMesa77.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ControleMesa77.EmAtendimento = False
        Me.ControleMesa77.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ControleMesa77.ID = 0
        Me.ControleMesa77.Location = New System.Drawing.Point(325, 533)
        Me.ControleMesa77.Name = "ControleMesa77"
        Me.ControleMesa77.Numero = 77
        Me.ControleMesa77.NumeroAgrupamento = CType(0, Short)
        Me.ControleMesa77.PossuiNotificacao = False
        Me.ControleMesa77.Size = New System.Drawing.Size(46, 46)
        Me.ControleMesa77.TabIndex = 358
        Me.ControleMesa77.TabStop = False
        Me.ControleMesa77.TempoExcedido = False
        Me.ControleMesa77.Transferindo = False
        '
        'ControleMesa70
        '
        Me.ControleMesa70.Alertar = False
        Me.ControleMesa70.BackColor = System.Drawing.Color.Transparent
        Me.ControleMesa70.Bloqueado = False
        Me.ControleMesa70.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ControleMesa70.EmAtendimento = False
        Me.ControleMesa70.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ControleMesa70.ID = 0
        Me.ControleMesa70.Location = New System.Drawing.Point(325, 481)
        Me.ControleMesa70.Name = "ControleMesa70"
        Me.ControleMesa70.Numero = 70
        Me.ControleMesa70.NumeroAgrupamento = CType(0, Short)
        Me.ControleMesa70.PossuiNotificacao = False
        Me.ControleMesa70.Size = New System.Drawing.Size(46, 46)
        Me.ControleMesa70.TabIndex = 356
        Me.ControleMesa70.TabStop = False
        Me.ControleMesa70.TempoExcedido = False
        Me.ControleMesa70.Transferindo = False
        '
        'ControleMesa69
        '
        Me.ControleMesa69.Alertar = False
        Me.ControleMesa69.BackColor = System.Drawing.Color.Transparent
        Me.ControleMesa69.Bloqueado = False
        Me.ControleMesa69.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ControleMesa69.EmAtendimento = False
        Me.ControleMesa69.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ControleMesa69.ID = 0
        Me.ControleMesa69.Location = New System.Drawing.Point(273, 481)
        Me.ControleMesa69.Name = "ControleMesa69"
        Me.ControleMesa69.Numero = 69
        Me.ControleMesa69.NumeroAgrupamento = CType(0, Short)
        Me.ControleMesa69.PossuiNotificacao = False
        Me.ControleMesa69.Size = New System.Drawing.Size(46, 46)
        Me.ControleMesa69.TabIndex = 355
        Me.ControleMesa69.TabStop = False
        Me.ControleMesa69.TempoExcedido = False
        Me.ControleMesa69.Transferindo = False
        '
        'ControleMesa68
        '
        Me.ControleMesa68.Alertar = False
        Me.ControleMesa68.BackColor = System.Drawing.Color.Transparent
        Me.ControleMesa68.Bloqueado = False
        Me.ControleMesa68.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ControleMesa68.EmAtendimento = False
        Me.ControleMesa68.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ControleMesa68.ID = 0
        Me.ControleMesa68.Location = New System.Drawing.Point(221, 481)
        Me.ControleMesa68.Name = "ControleMesa68"
        Me.ControleMesa68.Numero = 68
        Me.ControleMesa68.NumeroAgrupamento = CType(0, Short)
        Me.ControleMesa68.PossuiNotificacao = False
        Me.ControleMesa68.Size = New System.Drawing.Size(46, 46)
        Me.ControleMesa68.TabIndex = 354
        Me.ControleMesa68.TabStop = False
        Me.ControleMesa68.TempoExcedido = False
        Me.ControleMesa68.Transferindo = False
        '
        'ControleMesa67
        '
        Me.ControleMesa67.Alertar = False
        Me.ControleMesa67.BackColor = System.Drawing.Color.Transparent
        Me.ControleMesa67.Bloqueado = False
        Me.ControleMesa67.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ControleMesa67.EmAtendimento = False
        Me.ControleMesa67.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ControleMesa67.ID = 0
        Me.ControleMesa67.Location = New System.Drawing.Point(169, 481)
        Me.ControleMesa67.Name = "ControleMesa67"
        Me.ControleMesa67.Numero = 67
        Me.ControleMesa67.NumeroAgrupamento = CType(0, Short)
        Me.ControleMesa67.PossuiNotificacao = False
        Me.ControleMesa67.Size = New System.Drawing.Size(46, 46)
        Me.ControleMesa67.TabIndex = 353
        Me.ControleMesa67.TabStop = False
        Me.ControleMesa67.TempoExcedido = False
        Me.ControleMesa67.Transferindo = False
        '
        'ControleMesa66
        '
        Me.ControleMesa66.Alertar = False
        Me.ControleMesa66.BackColor = System.Drawing.Color.Transparent
        Me.ControleMesa66.Bloqueado = False
        Me.ControleMesa66.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ControleMesa66.EmAtendimento = False
        Me.ControleMesa66.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ControleMesa66.ID = 0
        Me.ControleMesa66.Location = New System.Drawing.Point(117, 481)
        Me.ControleMesa66.Name = "ControleMesa66"
        Me.ControleMesa66.Numero = 66
        Me.ControleMesa66.NumeroAgrupamento = CType(0, Short)
        Me.ControleMesa66.PossuiNotificacao = False
        Me.ControleMesa66.Size = New System.Drawing.Size(46, 46)
        Me.ControleMesa66.TabIndex = 352
        Me.ControleMesa66.TabStop = False
        Me.ControleMesa66.TempoExcedido = False
        Me.ControleMesa66.Transferindo = False
        '
        'ControleMesa65
        '
        Me.ControleMesa65.Alertar = False
        Me.ControleMesa65.BackColor = System.Drawing.Color.Transparent
        Me.ControleMesa65.Bloqueado = False
        Me.ControleMesa65.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ControleMesa65.EmAtendimento = False
        Me.ControleMesa65.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ControleMesa65.ID = 0
        Me.ControleMesa65.Location = New System.Drawing.Point(65, 481)
        Me.ControleMesa65.Name = "ControleMesa65"
        Me.ControleMesa65.Numero = 65
        Me.ControleMesa65.NumeroAgrupamento = CType(0, Short)
        Me.ControleMesa65.PossuiNotificacao = False
        Me.ControleMesa65.Size = New System.Drawing.Size(46, 46)
        Me.ControleMesa65.TabIndex = 351
        Me.ControleMesa65.TabStop = False
        Me.ControleMesa65.TempoExcedido = False
        Me.ControleMesa65.Transferindo = False
        '
        'ControleMesa64
        '
        Me.ControleMesa64.Alertar = False
        Me.ControleMesa64.BackColor = System.Drawing.Color.Transparent
        Me.ControleMesa64.Bloqueado = False
        Me.ControleMesa64.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ControleMesa64.EmAtendimento = False
        Me.ControleMesa64.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ControleMesa64.ID = 0
        Me.ControleMesa64.Location = New System.Drawing.Point(13, 481)
        Me.ControleMesa64.Name = "ControleMesa64"
        Me.ControleMesa64.Numero = 64
        Me.ControleMesa64.NumeroAgrupamento = CType(0, Short)
        Me.ControleMesa64.PossuiNotificacao = False
        Me.ControleMesa64.Size = New System.Drawing.Size(46, 46)
        Me.ControleMesa64.TabIndex = 350
        Me.ControleMesa64.TabStop = False
        Me.ControleMesa64.TempoExcedido = False
        Me.ControleMesa64.Transferindo = False
        '
        'ControleMesa63
        '
        Me.ControleMesa63.Alertar = False
        Me.ControleMesa63.BackColor = System.Drawing.Color.Transparent
        Me.ControleMesa63.Bloqueado = False
        Me.ControleMesa63.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ControleMesa63.EmAtendimento = False
        Me.ControleMesa63.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ControleMesa63.ID = 0
        Me.ControleMesa63.Location = New System.Drawing.Point(325, 429)
        Me.ControleMesa63.Name = "ControleMesa63"
        Me.ControleMesa63.Numero = 63
        Me.ControleMesa63.NumeroAgrupamento = CType(0, Short)
        Me.ControleMesa63.PossuiNotificacao = False
        Me.ControleMesa63.Size = New System.Drawing.Size(46, 46)
        Me.ControleMesa63.TabIndex = 349
        Me.ControleMesa63.TabStop = False
        Me.ControleMesa63.TempoExcedido = False
        Me.ControleMesa63.Transferindo = False
        '
        'ControleMesa62
        '
        Me.ControleMesa62.Alertar = False
        Me.ControleMesa62.BackColor = System.Drawing.Color.Transparent
        Me.ControleMesa62.Bloqueado = False
        Me.ControleMesa62.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ControleMesa62.EmAtendimento = False
        Me.ControleMesa62.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ControleMesa62.ID = 0
        Me.ControleMesa62.Location = New System.Drawing.Point(273, 429)
        Me.ControleMesa62.Name = "ControleMesa62"
        Me.ControleMesa62.Numero = 62
        Me.ControleMesa62.NumeroAgrupamento = CType(0, Short)
        Me.ControleMesa62.PossuiNotificacao = False
        Me.ControleMesa62.Size = New System.Drawing.Size(46, 46)
        Me.ControleMesa62.TabIndex = 348
        Me.ControleMesa62.TabStop = False
        Me.ControleMesa62.TempoExcedido = False
        Me.ControleMesa62.Transferindo = False
        '
        'ControleMesa61
        '
        Me.ControleMesa61.Alertar = False
        Me.ControleMesa61.BackColor = System.Drawing.Color.Transparent
        Me.ControleMesa61.Bloqueado = False
        Me.ControleMesa61.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ControleMesa61.EmAtendimento = False
        Me.ControleMesa61.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ControleMesa61.ID = 0
        Me.ControleMesa61.Location = New System.Drawing.Point(221, 429)
        Me.ControleMesa61.Name = "ControleMesa61"
        Me.ControleMesa61.Numero = 61
        Me.ControleMesa61.NumeroAgrupamento = CType(0, Short)
        Me.ControleMesa61.PossuiNotificacao = False
        Me.ControleMesa61.Size = New System.Drawing.Size(46, 46)
        Me.ControleMesa61.TabIndex = 347
        Me.ControleMesa61.TabStop = False
        Me.ControleMesa61.TempoExcedido = False
        Me.ControleMesa61.Transferindo = False
        '
        'ControleMesa60
        '
        Me.ControleMesa60.Alertar = False
        Me.ControleMesa60.BackColor = System.Drawing.Color.Transparent
        Me.ControleMesa60.Bloqueado = False
        Me.ControleMesa60.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ControleMesa60.EmAtendimento = False
        Me.ControleMesa60.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ControleMesa60.ID = 0
        Me.ControleMesa60.Location = New System.Drawing.Point(169, 429)
        Me.ControleMesa60.Name = "ControleMesa60"
        Me.ControleMesa60.Numero = 60
        Me.ControleMesa60.NumeroAgrupamento = CType(0, Short)
        Me.ControleMesa60.PossuiNotificacao = False
        Me.ControleMesa60.Size = New System.Drawing.Size(46, 46)
        Me.ControleMesa60.TabIndex = 346
        Me.ControleMesa60.TabStop = False
        Me.ControleMesa60.TempoExcedido = False
        Me.ControleMesa60.Transferindo = False
        '
        'ControleMesa59
        '
        Me.ControleMesa59.Alertar = False
        Me.ControleMesa59.BackColor = System.Drawing.Color.Transparent
        Me.ControleMesa59.Bloqueado = False
        Me.ControleMesa59.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ControleMesa59.EmAtendimento = False
        Me.ControleMesa59.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ControleMesa59.ID = 0
        Me.ControleMesa59.Location = New System.Drawing.Point(117, 429)
        Me.ControleMesa59.Name = "ControleMesa59"
        Me.ControleMesa59.Numero = 59
        Me.ControleMesa59.NumeroAgrupamento = CType(0, Short)
        Me.ControleMesa59.PossuiNotificacao = False
        Me.ControleMesa59.Size = New System.Drawing.Size(46, 46)
        Me.ControleMesa59.TabIndex = 345
        Me.ControleMesa59.TabStop = False
        Me.ControleMesa59.TempoExcedido = False
        Me.ControleMesa59.Transferindo = False
        '
        'ControleMesa58
        '
        Me.ControleMesa58.Alertar = False
        Me.ControleMesa58.BackColor = System.Drawing.Color.Transparent
        Me.ControleMesa58.Bloqueado = False
        Me.ControleMesa58.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ControleMesa58.EmAtendimento = False
        Me.ControleMesa58.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ControleMesa58.ID = 0
        Me.ControleMesa58.Location = New System.Drawing.Point(65, 429)
        Me.ControleMesa58.Name = "ControleMesa58"
        Me.ControleMesa58.Numero = 58
        Me.ControleMesa58.NumeroAgrupamento = CType(0, Short)
        Me.ControleMesa58.PossuiNotificacao = False
        Me.ControleMesa58.Size = New System.Drawing.Size(46, 46)
        Me.ControleMesa58.TabIndex = 344
        Me.ControleMesa58.TabStop = False
        Me.ControleMesa58.TempoExcedido = False
        Me.ControleMesa58.Transferindo = False
        '
        'ControleMesa57
        '
        Me.ControleMesa57.Alertar = False
        Me.ControleMesa57.BackColor = System.Drawing.Color.Transparent
        Me.ControleMesa57.Bloqueado = False
        Me.ControleMesa57.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ControleMesa57.EmAtendimento = False
        Me.ControleMesa57.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ControleMesa57.ID = 0
        Me.ControleMesa57.Location = New System.Drawing.Point(13, 429)
        Me.ControleMesa57.Name = "ControleMesa57"
        Me.ControleMesa57.Numero = 57
        Me.ControleMesa57.NumeroAgrupamento = CType(0, Short)
        Me.ControleMesa57.PossuiNotificacao = False
        Me.ControleMesa57.Size = New System.Drawing.Size(46, 46)
        Me.ControleMesa57.TabIndex = 343
        Me.ControleMesa57.TabStop = False
        Me.ControleMesa57.TempoExcedido = False
        Me.ControleMesa57.Transferindo = False
        '
        'ControleMesa56
        '
        Me.ControleMesa56.Alertar = False
        Me.ControleMesa56.BackColor = System.Drawing.Color.Transparent
        Me.ControleMesa56.Bloqueado = False
        Me.ControleMesa56.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ControleMesa56.EmAtendimento = False
        Me.ControleMesa56.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ControleMesa56.ID = 0
        Me.ControleMesa56.Location = New System.Drawing.Point(325, 377)
        Me.ControleMesa56.Name = "ControleMesa56"
        Me.ControleMesa56.Numero = 56
        Me.ControleMesa56.NumeroAgrupamento = CType(0, Short)
        Me.ControleMesa56.PossuiNotificacao = False
        Me.ControleMesa56.Size = New System.Drawing.Size(46, 46)
        Me.ControleMesa56.TabIndex = 342
        Me.ControleMesa56.TabStop = False
        Me.ControleMesa56.TempoExcedido = False
        Me.ControleMesa56.Transferindo = False
        '
        'ControleMesa55
        '
        Me.ControleMesa55.Alertar = False
        Me.ControleMesa55.BackColor = System.Drawing.Color.Transparent
        Me.ControleMesa55.Bloqueado = False
        Me.ControleMesa55.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ControleMesa55.EmAtendimento = False
        Me.ControleMesa55.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ControleMesa55.ID = 0
        Me.ControleMesa55.Location = New System.Drawing.Point(273, 377)
        Me.ControleMesa55.Name = "ControleMesa55"
        Me.ControleMesa55.Numero = 55
        Me.ControleMesa55.NumeroAgrupamento = CType(0, Short)
        Me.ControleMesa55.PossuiNotificacao = False
        Me.ControleMesa55.Size = New System.Drawing.Size(46, 46)
        Me.ControleMesa55.TabIndex = 341
        Me.ControleMesa55.TabStop = False
        Me.ControleMesa55.TempoExcedido = False
        Me.ControleMesa55.Transferindo = False
        '
        'ControleMesa54
        '
        Me.ControleMesa54.Alertar = False
        Me.ControleMesa54.BackColor = System.Drawing.Color.Transparent
        Me.ControleMesa54.Bloqueado = False
        Me.ControleMesa54.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ControleMesa54.EmAtendimento = False
        Me.ControleMesa54.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ControleMesa54.ID = 0
        Me.ControleMesa54.Location = New System.Drawing.Point(221, 377)
        Me.ControleMesa54.Name = "ControleMesa54"
        Me.ControleMesa54.Numero = 54
        Me.ControleMesa54.NumeroAgrupamento = CType(0, Short)
        Me.ControleMesa54.PossuiNotificacao = False
        Me.ControleMesa54.Size = New System.Drawing.Size(46, 46)
        Me.ControleMesa54.TabIndex = 340
        Me.ControleMesa54.TabStop = False
        Me.ControleMesa54.TempoExcedido = False
        Me.ControleMesa54.Transferindo = False
        '
        'ControleMesa53
        '
        Me.ControleMesa53.Alertar = False
        Me.ControleMesa53.BackColor = System.Drawing.Color.Transparent
        Me.ControleMesa53.Bloqueado = False
        Me.ControleMesa53.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ControleMesa53.EmAtendimento = False
        Me.ControleMesa53.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ControleMesa53.ID = 0
        Me.ControleMesa53.Location = New System.Drawing.Point(169, 377)
        Me.ControleMesa53.Name = "ControleMesa53"
        Me.ControleMesa53.Numero = 53
        Me.ControleMesa53.NumeroAgrupamento = CType(0, Short)
        Me.ControleMesa53.PossuiNotificacao = False
        Me.ControleMesa53.Size = New System.Drawing.Size(46, 46)
        Me.ControleMesa53.TabIndex = 339
        Me.ControleMesa53.TabStop = False
        Me.ControleMesa53.TempoExcedido = False
        Me.ControleMesa53.Transferindo = False
        '
        'ControleMesa52
        '
        Me.ControleMesa52.Alertar = False
        Me.ControleMesa52.BackColor = System.Drawing.Color.Transparent
        Me.ControleMesa52.Bloqueado = False
        Me.ControleMesa52.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ControleMesa52.EmAtendimento = False
        Me.ControleMesa52.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ControleMesa52.ID = 0
        Me.ControleMesa52.Location = New System.Drawing.Point(117, 377)
        Me.ControleMesa52.Name = "ControleMesa52"
        Me.ControleMesa52.Numero = 52
        Me.ControleMesa52.NumeroAgrupamento = CType(0, Short)
        Me.ControleMesa52.PossuiNotificacao = False
        Me.ControleMesa52.Size = New System.Drawing.Size(46, 46)
        Me.ControleMesa52.TabIndex = 338
        Me.ControleMesa52.TabStop = False
        Me.ControleMesa52.TempoExcedido = False
        Me.ControleMesa52.Transferindo = False
        '
        'ControleMesa51
        '
        Me.ControleMesa51.Alertar = False
        Me.ControleMesa51.BackColor = System.Drawing.Color.Transparent
        Me.ControleMesa51.Bloqueado = False
        Me.ControleMesa51.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ControleMesa51.EmAtendimento = False
        Me.ControleMesa51.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ControleMesa51.ID = 0
        Me.ControleMesa51.Location = New System.Drawing.Point(65, 377)
        Me.ControleMesa51.Name = "ControleMesa51"
        Me.ControleMesa51.Numero = 51
        Me.ControleMesa51.NumeroAgrupamento = CType(0, Short)
        Me.ControleMesa51.PossuiNotificacao = False
        Me.ControleMesa51.Size = New System.Drawing.Size(46, 46)
        Me.ControleMesa51.TabIndex = 337
        Me.ControleMesa51.TabStop = False
        Me.ControleMesa51.TempoExcedido = False
        Me.ControleMesa51.Transferindo = False
        '
        'ControleMesa50
        '
        Me.ControleMesa50.Alertar = False
        Me.ControleMesa50.BackColor = System.Drawing.Color.Transparent
        Me.ControleMesa50.Bloqueado = False
        Me.ControleMesa50.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ControleMesa50.EmAtendimento = False
        Me.ControleMesa50.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ControleMesa50.ID = 0
        Me.ControleMesa50.Location = New System.Drawing.Point(13, 377)
        Me.ControleMesa50.Name = "ControleMesa50"
        Me.ControleMesa50.Numero = 50
        Me.ControleMesa50.NumeroAgrupamento = CType(0, Short)
        Me.ControleMesa50.PossuiNotificacao = False
        Me.ControleMesa50.Size = New System.Drawing.Size(46, 46)
        Me.ControleMesa50.TabIndex = 336
        Me.ControleMesa50.TabStop = False
        Me.ControleMesa50.TempoExcedido = False
        Me.ControleMesa50.Transferindo = False
        '
        'ControleMesa49
        '
        Me.ControleMesa49.Alertar = False
        Me.ControleMesa49.BackColor = System.Drawing.Color.Transparent
        Me.ControleMesa49.Bloqueado = False
        Me.ControleMesa49.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ControleMesa49.EmAtendimento = False
        Me.ControleMesa49.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ControleMesa49.ID = 0
        Me.ControleMesa49.Location = New System.Drawing.Point(325, 325)
        Me.ControleMesa49.Name = "ControleMesa49"
        Me.ControleMesa49.Numero = 49
        Me.ControleMesa49.NumeroAgrupamento = CType(0, Short)
        Me.ControleMesa49.PossuiNotificacao = False
        Me.ControleMesa49.Size = New System.Drawing.Size(46, 46)
        Me.ControleMesa49.TabIndex = 335
        Me.ControleMesa49.TabStop = False
        Me.ControleMesa49.TempoExcedido = False
        Me.ControleMesa49.Transferindo = False
        '
        'ControleMesa48
        '
        Me.ControleMesa48.Alertar = False
        Me.ControleMesa48.BackColor = System.Drawing.Color.Transparent
        Me.ControleMesa48.Bloqueado = False
        Me.ControleMesa48.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ControleMesa48.EmAtendimento = False
        Me.ControleMesa48.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ControleMesa48.ID = 0
        Me.ControleMesa48.Location = New System.Drawing.Point(273, 325)
        Me.ControleMesa48.Name = "ControleMesa48"
        Me.ControleMesa48.Numero = 48
        Me.ControleMesa48.NumeroAgrupamento = CType(0, Short)
        Me.ControleMesa48.PossuiNotificacao = False
        Me.ControleMesa48.Size = New System.Drawing.Size(46, 46)
        Me.ControleMesa48.TabIndex = 334
        Me.ControleMesa48.TabStop = False
        Me.ControleMesa48.TempoExcedido = False
        Me.ControleMesa48.Transferindo = False
        '
        'ControleMesa47
        '
        Me.ControleMesa47.Alertar = False
        Me.ControleMesa47.BackColor = System.Drawing.Color.Transparent
        Me.ControleMesa47.Bloqueado = False
        Me.ControleMesa47.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ControleMesa47.EmAtendimento = False
        Me.ControleMesa47.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ControleMesa47.ID = 0
        Me.ControleMesa47.Location = New System.Drawing.Point(221, 325)
        Me.ControleMesa47.Name = "ControleMesa47"
        Me.ControleMesa47.Numero = 47
        Me.ControleMesa47.NumeroAgrupamento = CType(0, Short)
        Me.ControleMesa47.PossuiNotificacao = False
        Me.ControleMesa47.Size = New System.Drawing.Size(46, 46)
        Me.ControleMesa47.TabIndex = 333
        Me.ControleMesa47.TabStop = False
        Me.ControleMesa47.TempoExcedido = False
        Me.ControleMesa47.Transferindo = False
        '
        'ControleMesa46
        '
        Me.ControleMesa46.Alertar = False
        Me.ControleMesa46.BackColor = System.Drawing.Color.Transparent
        Me.ControleMesa46.Bloqueado = False
        Me.ControleMesa46.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ControleMesa46.EmAtendimento = False
        Me.ControleMesa46.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ControleMesa46.ID = 0
        Me.ControleMesa46.Location = New System.Drawing.Point(169, 325)
        Me.ControleMesa46.Name = "ControleMesa46"
        Me.ControleMesa46.Numero = 46
        Me.ControleMesa46.NumeroAgrupamento = CType(0, Short)
        Me.ControleMesa46.PossuiNotificacao = False
        Me.ControleMesa46.Size = New System.Drawing.Size(46, 46)
        Me.ControleMesa46.TabIndex = 332
        Me.ControleMesa46.TabStop = False
        Me.ControleMesa46.TempoExcedido = False
        Me.ControleMesa46.Transferindo = False
        '
        'ControleMesa45
        '
        Me.ControleMesa45.Alertar = False
        Me.ControleMesa45.BackColor = System.Drawing.Color.Transparent
        Me.ControleMesa45.Bloqueado = False
        Me.ControleMesa45.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ControleMesa45.EmAtendimento = False
        Me.ControleMesa45.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ControleMesa45.ID = 0
        Me.ControleMesa45.Location = New System.Drawing.Point(117, 325)
        Me.ControleMesa45.Name = "ControleMesa45"
        Me.ControleMesa45.Numero = 45
        Me.ControleMesa45.NumeroAgrupamento = CType(0, Short)
        Me.ControleMesa45.PossuiNotificacao = False
        Me.ControleMesa45.Size = New System.Drawing.Size(46, 46)
        Me.ControleMesa45.TabIndex = 331
        Me.ControleMesa45.TabStop = False
        Me.ControleMesa45.TempoExcedido = False
        Me.ControleMesa45.Transferindo = False
        '
        'ControleMesa44
        '
        Me.ControleMesa44.Alertar = False
        Me.ControleMesa44.BackColor = System.Drawing.Color.Transparent
        Me.ControleMesa44.Bloqueado = False
        Me.ControleMesa44.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ControleMesa44.EmAtendimento = False
        Me.ControleMesa44.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ControleMesa44.ID = 0
        Me.ControleMesa44.Location = New System.Drawing.Point(65, 325)
        Me.ControleMesa44.Name = "ControleMesa44"
        Me.ControleMesa44.Numero = 44
        Me.ControleMesa44.NumeroAgrupamento = CType(0, Short)
        Me.ControleMesa44.PossuiNotificacao = False
        Me.ControleMesa44.Size = New System.Drawing.Size(46, 46)
        Me.ControleMesa44.TabIndex = 330
        Me.ControleMesa44.TabStop = False
        Me.ControleMesa44.TempoExcedido = False
        Me.ControleMesa44.Transferindo = False
        '
        'ControleMesa43
        '
        Me.ControleMesa43.Alertar = False
        Me.ControleMesa43.BackColor = System.Drawing.Color.Transparent
        Me.ControleMesa43.Bloqueado = False
        Me.ControleMesa43.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ControleMesa43.EmAtendimento = False
        Me.ControleMesa43.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ControleMesa43.ID = 0
        Me.ControleMesa43.Location = New System.Drawing.Point(13, 325)
        Me.ControleMesa43.Name = "ControleMesa43"
        Me.ControleMesa43.Numero = 43
        Me.ControleMesa43.NumeroAgrupamento = CType(0, Short)
        Me.ControleMesa43.PossuiNotificacao = False
        Me.ControleMesa43.Size = New System.Drawing.Size(46, 46)
        Me.ControleMesa43.TabIndex = 329
        Me.ControleMesa43.TabStop = False
        Me.ControleMesa43.TempoExcedido = False
        Me.ControleMesa43.Transferindo = False
        '
        'ControleMesa42
        '
        Me.ControleMesa42.Alertar = False
        Me.ControleMesa42.BackColor = System.Drawing.Color.Transparent
        Me.ControleMesa42.Bloqueado = False
        Me.ControleMesa42.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ControleMesa42.EmAtendimento = False
        Me.ControleMesa42.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ControleMesa42.ID = 0
        Me.ControleMesa42.Location = New System.Drawing.Point(325, 273)
        Me.ControleMesa42.Name = "ControleMesa42"
        Me.ControleMesa42.Numero = 42
        Me.ControleMesa42.NumeroAgrupamento = CType(0, Short)
        Me.ControleMesa42.PossuiNotificacao = False
        Me.ControleMesa42.Size = New System.Drawing.Size(46, 46)
        Me.ControleMesa42.TabIndex = 328
        Me.ControleMesa42.TabStop = False
        Me.ControleMesa42.TempoExcedido = False
        Me.ControleMesa42.Transferindo = False
        '
        'ControleMesa41
        '
        Me.ControleMesa41.Alertar = False
        Me.ControleMesa41.BackColor = System.Drawing.Color.Transparent
        Me.ControleMesa41.Bloqueado = False
        Me.ControleMesa41.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ControleMesa41.EmAtendimento = False
        Me.ControleMesa41.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ControleMesa41.ID = 0
        Me.ControleMesa41.Location = New System.Drawing.Point(273, 273)
        Me.ControleMesa41.Name = "ControleMesa41"
        Me.ControleMesa41.Numero = 41
        Me.ControleMesa41.NumeroAgrupamento = CType(0, Short)
        Me.ControleMesa41.PossuiNotificacao = False
        Me.ControleMesa41.Size = New System.Drawing.Size(46, 46)
        Me.ControleMesa41.TabIndex = 327
        Me.ControleMesa41.TabStop = False
        Me.ControleMesa41.TempoExcedido = False
        Me.ControleMesa41.Transferindo = False
        '
        'ControleMesa3
        '
        Me.ControleMesa3.Alertar = False
        Me.ControleMesa3.BackColor = System.Drawing.Color.Transparent
        Me.ControleMesa3.Bloqueado = False
        Me.ControleMesa3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ControleMesa3.EmAtendimento = False
        Me.ControleMesa3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ControleMesa3.ID = 0
        Me.ControleMesa3.Location = New System.Drawing.Point(117, 14)
        Me.ControleMesa3.Name = "ControleMesa3"
        Me.ControleMesa3.Numero = 3
        Me.ControleMesa3.NumeroAgrupamento = CType(0, Short)
        Me.ControleMesa3.PossuiNotificacao = False
        Me.ControleMesa3.Size = New System.Drawing.Size(46, 46)
        Me.ControleMesa3.TabIndex = 326
        Me.ControleMesa3.TabStop = False
        Me.ControleMesa3.TempoExcedido = False
        Me.ControleMesa3.Transferindo = False
        '
        'ControleMesa5
        '
        Me.ControleMesa5.Alertar = False
        Me.ControleMesa5.BackColor = System.Drawing.Color.Transparent
        Me.ControleMesa5.Bloqueado = False
        Me.ControleMesa5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ControleMesa5.EmAtendimento = False
        Me.ControleMesa5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ControleMesa5.ID = 0
        Me.ControleMesa5.Location = New System.Drawing.Point(221, 14)
        Me.ControleMesa5.Name = "ControleMesa5"
        Me.ControleMesa5.Numero = 5
        Me.ControleMesa5.NumeroAgrupamento = CType(0, Short)
        Me.ControleMesa5.PossuiNotificacao = False
        Me.ControleMesa5.Size = New System.Drawing.Size(46, 46)
        Me.ControleMesa5.TabIndex = 323
        Me.ControleMesa5.TabStop = False
        Me.ControleMesa5.TempoExcedido = False
        Me.ControleMesa5.Transferindo = False
        '
        'ControleMesa40
        '
        Me.ControleMesa40.Alertar = False
        Me.ControleMesa40.BackColor = System.Drawing.Color.Transparent
        Me.ControleMesa40.Bloqueado = False
        Me.ControleMesa40.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ControleMesa40.EmAtendimento = False
        Me.ControleMesa40.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ControleMesa40.ID = 0
        Me.ControleMesa40.Location = New System.Drawing.Point(221, 273)
        Me.ControleMesa40.Name = "ControleMesa40"
        Me.ControleMesa40.Numero = 40
        Me.ControleMesa40.NumeroAgrupamento = CType(0, Short)
        Me.ControleMesa40.PossuiNotificacao = False
        Me.ControleMesa40.Size = New System.Drawing.Size(46, 46)
        Me.ControleMesa40.TabIndex = 322
        Me.ControleMesa40.TabStop = False
        Me.ControleMesa40.TempoExcedido = False
        Me.ControleMesa40.Transferindo = False
        '
        'ControleMesa39
        '
        Me.ControleMesa39.Alertar = False
        Me.ControleMesa39.BackColor = System.Drawing.Color.Transparent
        Me.ControleMesa39.Bloqueado = False
        Me.ControleMesa39.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ControleMesa39.EmAtendimento = False
        Me.ControleMesa39.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ControleMesa39.ID = 0
        Me.ControleMesa39.Location = New System.Drawing.Point(169, 273)
        Me.ControleMesa39.Name = "ControleMesa39"
        Me.ControleMesa39.Numero = 39
        Me.ControleMesa39.NumeroAgrupamento = CType(0, Short)
        Me.ControleMesa39.PossuiNotificacao = False
        Me.ControleMesa39.Size = New System.Drawing.Size(46, 46)
        Me.ControleMesa39.TabIndex = 321
        Me.ControleMesa39.TabStop = False
        Me.ControleMesa39.TempoExcedido = False
        Me.ControleMesa39.Transferindo = False
        '
        'ControleMesa38
        '
        Me.ControleMesa38.Alertar = False
        Me.ControleMesa38.BackColor = System.Drawing.Color.Transparent
        Me.ControleMesa38.Bloqueado = False
        Me.ControleMesa38.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ControleMesa38.EmAtendimento = False
        Me.ControleMesa38.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ControleMesa38.ID = 0
        Me.ControleMesa38.Location = New System.Drawing.Point(117, 273)
        Me.ControleMesa38.Name = "ControleMesa38"
        Me.ControleMesa38.Numero = 38
        Me.ControleMesa38.NumeroAgrupamento = CType(0, Short)
        Me.ControleMesa38.PossuiNotificacao = False
        Me.ControleMesa38.Size = New System.Drawing.Size(46, 46)
        Me.ControleMesa38.TabIndex = 320
        Me.ControleMesa38.TabStop = False
        Me.ControleMesa38.TempoExcedido = False
        Me.ControleMesa38.Transferindo = False
        '
        'ControleMesa37
        '
        Me.ControleMesa37.Alertar = False
        Me.ControleMesa37.BackColor = System.Drawing.Color.Transparent
        Me.ControleMesa37.Bloqueado = False
        Me.ControleMesa37.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ControleMesa37.EmAtendimento = False
        Me.ControleMesa37.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ControleMesa37.ID = 0
        Me.ControleMesa37.Location = New System.Drawing.Point(65, 273)
        Me.ControleMesa37.Name = "ControleMesa37"
        Me.ControleMesa37.Numero = 37
        Me.ControleMesa37.NumeroAgrupamento = CType(0, Short)
        Me.ControleMesa37.PossuiNotificacao = False
        Me.ControleMesa37.Size = New System.Drawing.Size(46, 46)
        Me.ControleMesa37.TabIndex = 319
        Me.ControleMesa37.TabStop = False
        Me.ControleMesa37.TempoExcedido = False
        Me.ControleMesa37.Transferindo = False
        '
        'ControleMesa36
        '
        Me.ControleMesa36.Alertar = False
        Me.ControleMesa36.BackColor = System.Drawing.Color.Transparent
        Me.ControleMesa36.Bloqueado = False
        Me.ControleMesa36.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ControleMesa36.EmAtendimento = False
        Me.ControleMesa36.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ControleMesa36.ID = 0
        Me.ControleMesa36.Location = New System.Drawing.Point(13, 273)
        Me.ControleMesa36.Name = "ControleMesa36"
        Me.ControleMesa36.Numero = 36
        Me.ControleMesa36.NumeroAgrupamento = CType(0, Short)
        Me.ControleMesa36.PossuiNotificacao = False
        Me.ControleMesa36.Size = New System.Drawing.Size(46, 46)
        Me.ControleMesa36.TabIndex = 318
        Me.ControleMesa36.TabStop = False
        Me.ControleMesa36.TempoExcedido = False
        Me.ControleMesa36.Transferindo = False
        '
        'ControleMesa35
        '
        Me.ControleMesa35.Alertar = False
        Me.ControleMesa35.BackColor = System.Drawing.Color.Transparent
        Me.ControleMesa35.Bloqueado = False
        Me.ControleMesa35.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ControleMesa35.EmAtendimento = False
        Me.ControleMesa35.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ControleMesa35.ID = 0
        Me.ControleMesa35.Location = New System.Drawing.Point(325, 221)
        Me.ControleMesa35.Name = "ControleMesa35"
        Me.ControleMesa35.Numero = 35
        Me.ControleMesa35.NumeroAgrupamento = CType(0, Short)
        Me.ControleMesa35.PossuiNotificacao = False
        Me.ControleMesa35.Size = New System.Drawing.Size(46, 46)
        Me.ControleMesa35.TabIndex = 317
        Me.ControleMesa35.TabStop = False
        Me.ControleMesa35.TempoExcedido = False
        Me.ControleMesa35.Transferindo = False
        '
        'ControleMesa34
        '
        Me.ControleMesa34.Alertar = False
        Me.ControleMesa34.BackColor = System.Drawing.Color.Transparent
        Me.ControleMesa34.Bloqueado = False
        Me.ControleMesa34.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ControleMesa34.EmAtendimento = False
        Me.ControleMesa34.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ControleMesa34.ID = 0
        Me.ControleMesa34.Location = New System.Drawing.Point(273, 221)
        Me.ControleMesa34.Name = "ControleMesa34"
        Me.ControleMesa34.Numero = 34
        Me.ControleMesa34.NumeroAgrupamento = CType(0, Short)
        Me.ControleMesa34.PossuiNotificacao = False
        Me.ControleMesa34.Size = New System.Drawing.Size(46, 46)
        Me.ControleMesa34.TabIndex = 316
        Me.ControleMesa34.TabStop = False
        Me.ControleMesa34.TempoExcedido = False
        Me.ControleMesa34.Transferindo = False
        '
        'ControleMesa33
        '
        Me.ControleMesa33.Alertar = False
        Me.ControleMesa33.BackColor = System.Drawing.Color.Transparent
        Me.ControleMesa33.Bloqueado = False
        Me.ControleMesa33.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ControleMesa33.EmAtendimento = False
        Me.ControleMesa33.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ControleMesa33.ID = 0
        Me.ControleMesa33.Location = New System.Drawing.Point(221, 221)
        Me.ControleMesa33.Name = "ControleMesa33"
        Me.ControleMesa33.Numero = 33
        Me.ControleMesa33.NumeroAgrupamento = CType(0, Short)
        Me.ControleMesa33.PossuiNotificacao = False
        Me.ControleMesa33.Size = New System.Drawing.Size(46, 46)
        Me.ControleMesa33.TabIndex = 315
        Me.ControleMesa33.TabStop = False
        Me.ControleMesa33.TempoExcedido = False
        Me.ControleMesa33.Transferindo = False
        '
        'ControleMesa32
        '
        Me.ControleMesa32.Alertar = False
        Me.ControleMesa32.BackColor = System.Drawing.Color.Transparent
        Me.ControleMesa32.Bloqueado = False
        Me.ControleMesa32.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ControleMesa32.EmAtendimento = False
        Me.ControleMesa32.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ControleMesa32.ID = 0
        Me.ControleMesa32.Location = New System.Drawing.Point(169, 221)
        Me.ControleMesa32.Name = "ControleMesa32"
        Me.ControleMesa32.Numero = 32
        Me.ControleMesa32.NumeroAgrupamento = CType(0, Short)
        Me.ControleMesa32.PossuiNotificacao = False
        Me.ControleMesa32.Size = New System.Drawing.Size(46, 46)
        Me.ControleMesa32.TabIndex = 314
        Me.ControleMesa32.TabStop = False
        Me.ControleMesa32.TempoExcedido = False
        Me.ControleMesa32.Transferindo = False
        '
        'ControleMesa31
        '
        Me.ControleMesa31.Alertar = False
        Me.ControleMesa31.BackColor = System.Drawing.Color.Transparent
        Me.ControleMesa31.Bloqueado = False
        Me.ControleMesa31.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ControleMesa31.EmAtendimento = False
        Me.ControleMesa31.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ControleMesa31.ID = 0
        Me.ControleMesa31.Location = New System.Drawing.Point(117, 221)
        Me.ControleMesa31.Name = "ControleMesa31"
        Me.ControleMesa31.Numero = 31
        Me.ControleMesa31.NumeroAgrupamento = CType(0, Short)
        Me.ControleMesa31.PossuiNotificacao = False
        Me.ControleMesa31.Size = New System.Drawing.Size(46, 46)
        Me.ControleMesa31.TabIndex = 313
        Me.ControleMesa31.TabStop = False
        Me.ControleMesa31.TempoExcedido = False
        Me.ControleMesa31.Transferindo = False
        '
        'ControleMesa30
        '
        Me.ControleMesa30.Alertar = False
        Me.ControleMesa30.BackColor = System.Drawing.Color.Transparent
        Me.ControleMesa30.Bloqueado = False
        Me.ControleMesa30.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ControleMesa30.EmAtendimento = False
        Me.ControleMesa30.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ControleMesa30.ID = 0
        Me.ControleMesa30.Location = New System.Drawing.Point(65, 221)
        Me.ControleMesa30.Name = "ControleMesa30"
        Me.ControleMesa30.Numero = 30
        Me.ControleMesa30.NumeroAgrupamento = CType(0, Short)
        Me.ControleMesa30.PossuiNotificacao = False
        Me.ControleMesa30.Size = New System.Drawing.Size(46, 46)
        Me.ControleMesa30.TabIndex = 312
        Me.ControleMesa30.TabStop = False
        Me.ControleMesa30.TempoExcedido = False
        Me.ControleMesa30.Transferindo = False
        '
        'ControleMesa29
        '
        Me.ControleMesa29.Alertar = False
        Me.ControleMesa29.BackColor = System.Drawing.Color.Transparent
        Me.ControleMesa29.Bloqueado = False
        Me.ControleMesa29.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ControleMesa29.EmAtendimento = False
        Me.ControleMesa29.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ControleMesa29.ID = 0
        Me.ControleMesa29.Location = New System.Drawing.Point(13, 221)
        Me.ControleMesa29.Name = "ControleMesa29"
        Me.ControleMesa29.Numero = 29
        Me.ControleMesa29.NumeroAgrupamento = CType(0, Short)
        Me.ControleMesa29.PossuiNotificacao = False
        Me.ControleMesa29.Size = New System.Drawing.Size(46, 46)
        Me.ControleMesa29.TabIndex = 311
        Me.ControleMesa29.TabStop = False
        Me.ControleMesa29.TempoExcedido = False
        Me.ControleMesa29.Transferindo = False
        '
        'ControleMesa28
        '
        Me.ControleMesa28.Alertar = False
        Me.ControleMesa28.BackColor = System.Drawing.Color.Transparent
        Me.ControleMesa28.Bloqueado = False
        Me.ControleMesa28.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ControleMesa28.EmAtendimento = False
        Me.ControleMesa28.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ControleMesa28.ID = 0
        Me.ControleMesa28.Location = New System.Drawing.Point(325, 170)
        Me.ControleMesa28.Name = "ControleMesa28"
        Me.ControleMesa28.Numero = 28
        Me.ControleMesa28.NumeroAgrupamento = CType(0, Short)
        Me.ControleMesa28.PossuiNotificacao = False
        Me.ControleMesa28.Size = New System.Drawing.Size(46, 46)
        Me.ControleMesa28.TabIndex = 310
        Me.ControleMesa28.TabStop = False
        Me.ControleMesa28.TempoExcedido = False
        Me.ControleMesa28.Transferindo = False
        '
        'ControleMesa27
        '
        Me.ControleMesa27.Alertar = False
        Me.ControleMesa27.BackColor = System.Drawing.Color.Transparent
        Me.ControleMesa27.Bloqueado = False
        Me.ControleMesa27.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ControleMesa27.EmAtendimento = False
        Me.ControleMesa27.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ControleMesa27.ID = 0
        Me.ControleMesa27.Location = New System.Drawing.Point(273, 170)
        Me.ControleMesa27.Name = "ControleMesa27"
        Me.ControleMesa27.Numero = 27
        Me.ControleMesa27.NumeroAgrupamento = CType(0, Short)
        Me.ControleMesa27.PossuiNotificacao = False
        Me.ControleMesa27.Size = New System.Drawing.Size(46, 46)
        Me.ControleMesa27.TabIndex = 309
        Me.ControleMesa27.TabStop = False
        Me.ControleMesa27.TempoExcedido = False
        Me.ControleMesa27.Transferindo = False
        '
        'ControleMesa26
        '
        Me.ControleMesa26.Alertar = False
        Me.ControleMesa26.BackColor = System.Drawing.Color.Transparent
        Me.ControleMesa26.Bloqueado = False
        Me.ControleMesa26.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ControleMesa26.EmAtendimento = False
        Me.ControleMesa26.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ControleMesa26.ID = 0
        Me.ControleMesa26.Location = New System.Drawing.Point(221, 170)
        Me.ControleMesa26.Name = "ControleMesa26"
        Me.ControleMesa26.Numero = 26
        Me.ControleMesa26.NumeroAgrupamento = CType(0, Short)
        Me.ControleMesa26.PossuiNotificacao = False
        Me.ControleMesa26.Size = New System.Drawing.Size(46, 46)
        Me.ControleMesa26.TabIndex = 308
        Me.ControleMesa26.TabStop = False
        Me.ControleMesa26.TempoExcedido = False
        Me.ControleMesa26.Transferindo = False
        '
        'ControleMesa25
        '
        Me.ControleMesa25.Alertar = False
        Me.ControleMesa25.BackColor = System.Drawing.Color.Transparent
        Me.ControleMesa25.Bloqueado = False
        Me.ControleMesa25.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ControleMesa25.EmAtendimento = False
        Me.ControleMesa25.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ControleMesa25.ID = 0
        Me.ControleMesa25.Location = New System.Drawing.Point(169, 170)
        Me.ControleMesa25.Name = "ControleMesa25"
        Me.ControleMesa25.Numero = 25
        Me.ControleMesa25.NumeroAgrupamento = CType(0, Short)
        Me.ControleMesa25.PossuiNotificacao = False
        Me.ControleMesa25.Size = New System.Drawing.Size(46, 46)
        Me.ControleMesa25.TabIndex = 307
        Me.ControleMesa25.TabStop = False
        Me.ControleMesa25.TempoExcedido = False
        Me.ControleMesa25.Transferindo = False
        '
        'ControleMesa24
        '
        Me.ControleMesa24.Alertar = False
        Me.ControleMesa24.BackColor = System.Drawing.Color.Transparent
        Me.ControleMesa24.Bloqueado = False
        Me.ControleMesa24.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ControleMesa24.EmAtendimento = False
        Me.ControleMesa24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ControleMesa24.ID = 0
        Me.ControleMesa24.Location = New System.Drawing.Point(117, 170)
        Me.ControleMesa24.Name = "ControleMesa24"
        Me.ControleMesa24.Numero = 24
        Me.ControleMesa24.NumeroAgrupamento = CType(0, Short)
        Me.ControleMesa24.PossuiNotificacao = False
        Me.ControleMesa24.Size = New System.Drawing.Size(46, 46)
        Me.ControleMesa24.TabIndex = 306
        Me.ControleMesa24.TabStop = False
        Me.ControleMesa24.TempoExcedido = False
        Me.ControleMesa24.Transferindo = False
        '
        'ControleMesa23
        '
        Me.ControleMesa23.Alertar = False
        Me.ControleMesa23.BackColor = System.Drawing.Color.Transparent
        Me.ControleMesa23.Bloqueado = False
        Me.ControleMesa23.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ControleMesa23.EmAtendimento = False
        Me.ControleMesa23.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ControleMesa23.ID = 0
        Me.ControleMesa23.Location = New System.Drawing.Point(65, 170)
        Me.ControleMesa23.Name = "ControleMesa23"
        Me.ControleMesa23.Numero = 23
        Me.ControleMesa23.NumeroAgrupamento = CType(0, Short)
        Me.ControleMesa23.PossuiNotificacao = False
        Me.ControleMesa23.Size = New System.Drawing.Size(46, 46)
        Me.ControleMesa23.TabIndex = 325
        Me.ControleMesa23.TempoExcedido = False
        Me.ControleMesa23.Transferindo = False
        '
        'ControleMesa22
        '
        Me.ControleMesa22.Alertar = False
        Me.ControleMesa22.BackColor = System.Drawing.Color.Transparent
        Me.ControleMesa22.Bloqueado = False
        Me.ControleMesa22.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ControleMesa22.EmAtendimento = False
        Me.ControleMesa22.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ControleMesa22.ID = 0
        Me.ControleMesa22.Location = New System.Drawing.Point(13, 170)
        Me.ControleMesa22.Name = "ControleMesa22"
        Me.ControleMesa22.Numero = 22
        Me.ControleMesa22.NumeroAgrupamento = CType(0, Short)
        Me.ControleMesa22.PossuiNotificacao = False
        Me.ControleMesa22.Size = New System.Drawing.Size(46, 46)
        Me.ControleMesa22.TabIndex = 304
        Me.ControleMesa22.TabStop = False
        Me.ControleMesa22.TempoExcedido = False
        Me.ControleMesa22.Transferindo = False
        '
        'ControleMesa21
        '
        Me.ControleMesa21.Alertar = False
        Me.ControleMesa21.BackColor = System.Drawing.Color.Transparent
        Me.ControleMesa21.Bloqueado = False
        Me.ControleMesa21.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ControleMesa21.EmAtendimento = False
        Me.ControleMesa21.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ControleMesa21.ID = 0
        Me.ControleMesa21.Location = New System.Drawing.Point(325, 118)
        Me.ControleMesa21.Name = "ControleMesa21"
        Me.ControleMesa21.Numero = 21
        Me.ControleMesa21.NumeroAgrupamento = CType(0, Short)
        Me.ControleMesa21.PossuiNotificacao = False
        Me.ControleMesa21.Size = New System.Drawing.Size(46, 46)
        Me.ControleMesa21.TabIndex = 303
        Me.ControleMesa21.TabStop = False
        Me.ControleMesa21.TempoExcedido = False
        Me.ControleMesa21.Transferindo = False
        '
        'ControleMesa20
        '
        Me.ControleMesa20.Alertar = False
        Me.ControleMesa20.BackColor = System.Drawing.Color.Transparent
        Me.ControleMesa20.Bloqueado = False
        Me.ControleMesa20.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ControleMesa20.EmAtendimento = False
        Me.ControleMesa20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ControleMesa20.ID = 0
        Me.ControleMesa20.Location = New System.Drawing.Point(273, 118)
        Me.ControleMesa20.Name = "ControleMesa20"
        Me.ControleMesa20.Numero = 20
        Me.ControleMesa20.NumeroAgrupamento = CType(0, Short)
        Me.ControleMesa20.PossuiNotificacao = False
        Me.ControleMesa20.Size = New System.Drawing.Size(46, 46)
        Me.ControleMesa20.TabIndex = 302
        Me.ControleMesa20.TabStop = False
        Me.ControleMesa20.TempoExcedido = False
        Me.ControleMesa20.Transferindo = False
        '
        'ControleMesa19
        '
        Me.ControleMesa19.Alertar = False
        Me.ControleMesa19.BackColor = System.Drawing.Color.Transparent
        Me.ControleMesa19.Bloqueado = False
        Me.ControleMesa19.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ControleMesa19.EmAtendimento = False
        Me.ControleMesa19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ControleMesa19.ID = 0
        Me.ControleMesa19.Location = New System.Drawing.Point(221, 118)
        Me.ControleMesa19.Name = "ControleMesa19"
        Me.ControleMesa19.Numero = 19
        Me.ControleMesa19.NumeroAgrupamento = CType(0, Short)
        Me.ControleMesa19.PossuiNotificacao = False
        Me.ControleMesa19.Size = New System.Drawing.Size(46, 46)
        Me.ControleMesa19.TabIndex = 301
        Me.ControleMesa19.TabStop = False
        Me.ControleMesa19.TempoExcedido = False
        Me.ControleMesa19.Transferindo = False
        '
        'ControleMesa18
        '
        Me.ControleMesa18.Alertar = False
        Me.ControleMesa18.BackColor = System.Drawing.Color.Transparent
        Me.ControleMesa18.Bloqueado = False
        Me.ControleMesa18.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ControleMesa18.EmAtendimento = False
        Me.ControleMesa18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ControleMesa18.ID = 0
        Me.ControleMesa18.Location = New System.Drawing.Point(169, 118)
        Me.ControleMesa18.Name = "ControleMesa18"
        Me.ControleMesa18.Numero = 18
        Me.ControleMesa18.NumeroAgrupamento = CType(0, Short)
        Me.ControleMesa18.PossuiNotificacao = False
        Me.ControleMesa18.Size = New System.Drawing.Size(46, 46)
        Me.ControleMesa18.TabIndex = 300
        Me.ControleMesa18.TabStop = False
        Me.ControleMesa18.TempoExcedido = False
        Me.ControleMesa18.Transferindo = False
        '
        'ControleMesa17
        '
        Me.ControleMesa17.Alertar = False
        Me.ControleMesa17.BackColor = System.Drawing.Color.Transparent
        Me.ControleMesa17.Bloqueado = False
        Me.ControleMesa17.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ControleMesa17.EmAtendimento = False
        Me.ControleMesa17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ControleMesa17.ID = 0
        Me.ControleMesa17.Location = New System.Drawing.Point(117, 118)
        Me.ControleMesa17.Name = "ControleMesa17"
        Me.ControleMesa17.Numero = 17
        Me.ControleMesa17.NumeroAgrupamento = CType(0, Short)
        Me.ControleMesa17.PossuiNotificacao = False
        Me.ControleMesa17.Size = New System.Drawing.Size(46, 46)
        Me.ControleMesa17.TabIndex = 299
        Me.ControleMesa17.TabStop = False
        Me.ControleMesa17.TempoExcedido = False
        Me.ControleMesa17.Transferindo = False
        '
        'ControleMesa16
        '
        Me.ControleMesa16.Alertar = False
        Me.ControleMesa16.BackColor = System.Drawing.Color.Transparent
        Me.ControleMesa16.Bloqueado = False
        Me.ControleMesa16.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ControleMesa16.EmAtendimento = False
        Me.ControleMesa16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ControleMesa16.ID = 0
        Me.ControleMesa16.Location = New System.Drawing.Point(65, 118)
        Me.ControleMesa16.Name = "ControleMesa16"
        Me.ControleMesa16.Numero = 16
        Me.ControleMesa16.NumeroAgrupamento = CType(0, Short)
        Me.ControleMesa16.PossuiNotificacao = False
        Me.ControleMesa16.Size = New System.Drawing.Size(46, 46)
        Me.ControleMesa16.TabIndex = 298
        Me.ControleMesa16.TabStop = False
        Me.ControleMesa16.TempoExcedido = False
        Me.ControleMesa16.Transferindo = False
        '
        'ControleMesa15
        '
        Me.ControleMesa15.Alertar = False
        Me.ControleMesa15.BackColor = System.Drawing.Color.Transparent
        Me.ControleMesa15.Bloqueado = False
        Me.ControleMesa15.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ControleMesa15.EmAtendimento = False
        Me.ControleMesa15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ControleMesa15.ID = 0
        Me.ControleMesa15.Location = New System.Drawing.Point(13, 118)
        Me.ControleMesa15.Name = "ControleMesa15"
        Me.ControleMesa15.Numero = 15
        Me.ControleMesa15.NumeroAgrupamento = CType(0, Short)
        Me.ControleMesa15.PossuiNotificacao = False
        Me.ControleMesa15.Size = New System.Drawing.Size(46, 46)
        Me.ControleMesa15.TabIndex = 297
        Me.ControleMesa15.TabStop = False
        Me.ControleMesa15.TempoExcedido = False
        Me.ControleMesa15.Transferindo = False
        '
        'ControleMesa14
        '
        Me.ControleMesa14.Alertar = False
        Me.ControleMesa14.BackColor = System.Drawing.Color.Transparent
        Me.ControleMesa14.Bloqueado = False
        Me.ControleMesa14.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ControleMesa14.EmAtendimento = False
        Me.ControleMesa14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ControleMesa14.ID = 0
        Me.ControleMesa14.Location = New System.Drawing.Point(325, 66)
        Me.ControleMesa14.Name = "ControleMesa14"
        Me.ControleMesa14.Numero = 14
        Me.ControleMesa14.NumeroAgrupamento = CType(0, Short)
        Me.ControleMesa14.PossuiNotificacao = False
        Me.ControleMesa14.Size = New System.Drawing.Size(46, 46)
        Me.ControleMesa14.TabIndex = 296
        Me.ControleMesa14.TabStop = False
        Me.ControleMesa14.TempoExcedido = False
        Me.ControleMesa14.Transferindo = False
        '
        'ControleMesa13
        '
        Me.ControleMesa13.Alertar = False
        Me.ControleMesa13.BackColor = System.Drawing.Color.Transparent
        Me.ControleMesa13.Bloqueado = False
        Me.ControleMesa13.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ControleMesa13.EmAtendimento = False
        Me.ControleMesa13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ControleMesa13.ID = 0
        Me.ControleMesa13.Location = New System.Drawing.Point(273, 66)
        Me.ControleMesa13.Name = "ControleMesa13"
        Me.ControleMesa13.Numero = 13
        Me.ControleMesa13.NumeroAgrupamento = CType(0, Short)
        Me.ControleMesa13.PossuiNotificacao = False
        Me.ControleMesa13.Size = New System.Drawing.Size(46, 46)
        Me.ControleMesa13.TabIndex = 295
        Me.ControleMesa13.TabStop = False
        Me.ControleMesa13.TempoExcedido = False
        Me.ControleMesa13.Transferindo = False
        '
        'ControleMesa12
        '
        Me.ControleMesa12.Alertar = False
        Me.ControleMesa12.BackColor = System.Drawing.Color.Transparent
        Me.ControleMesa12.Bloqueado = False
        Me.ControleMesa12.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ControleMesa12.EmAtendimento = False
        Me.ControleMesa12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ControleMesa12.ID = 0
        Me.ControleMesa12.Location = New System.Drawing.Point(221, 66)
        Me.ControleMesa12.Name = "ControleMesa12"
        Me.ControleMesa12.Numero = 12
        Me.ControleMesa12.NumeroAgrupamento = CType(0, Short)
        Me.ControleMesa12.PossuiNotificacao = False
        Me.ControleMesa12.Size = New System.Drawing.Size(46, 46)
        Me.ControleMesa12.TabIndex = 294
        Me.ControleMesa12.TabStop = False
        Me.ControleMesa12.TempoExcedido = False
        Me.ControleMesa12.Transferindo = False
        '
        'ControleMesa11
        '
        Me.ControleMesa11.Alertar = False
        Me.ControleMesa11.BackColor = System.Drawing.Color.Transparent
        Me.ControleMesa11.Bloqueado = False
        Me.ControleMesa11.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ControleMesa11.EmAtendimento = False
        Me.ControleMesa11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ControleMesa11.ID = 0
        Me.ControleMesa11.Location = New System.Drawing.Point(169, 66)
        Me.ControleMesa11.Name = "ControleMesa11"
        Me.ControleMesa11.Numero = 11
        Me.ControleMesa11.NumeroAgrupamento = CType(0, Short)
        Me.ControleMesa11.PossuiNotificacao = False
        Me.ControleMesa11.Size = New System.Drawing.Size(46, 46)
        Me.ControleMesa11.TabIndex = 293
        Me.ControleMesa11.TabStop = False
        Me.ControleMesa11.TempoExcedido = False
        Me.ControleMesa11.Transferindo = False
        '
        'ControleMesa10
        '
        Me.ControleMesa10.Alertar = False
        Me.ControleMesa10.BackColor = System.Drawing.Color.Transparent
        Me.ControleMesa10.Bloqueado = False
        Me.ControleMesa10.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ControleMesa10.EmAtendimento = False
        Me.ControleMesa10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ControleMesa10.ID = 0
        Me.ControleMesa10.Location = New System.Drawing.Point(117, 66)
        Me.ControleMesa10.Name = "ControleMesa10"
        Me.ControleMesa10.Numero = 10
        Me.ControleMesa10.NumeroAgrupamento = CType(0, Short)
        Me.ControleMesa10.PossuiNotificacao = False
        Me.ControleMesa10.Size = New System.Drawing.Size(46, 46)
        Me.ControleMesa10.TabIndex = 292
        Me.ControleMesa10.TabStop = False
        Me.ControleMesa10.TempoExcedido = False
        Me.ControleMesa10.Transferindo = False
        '
        'ControleMesa9
        '
        Me.ControleMesa9.Alertar = False
        Me.ControleMesa9.BackColor = System.Drawing.Color.Transparent
        Me.ControleMesa9.Bloqueado = False
        Me.ControleMesa9.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ControleMesa9.EmAtendimento = False
        Me.ControleMesa9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ControleMesa9.ID = 0
        Me.ControleMesa9.Location = New System.Drawing.Point(65, 66)
        Me.ControleMesa9.Name = "ControleMesa9"
        Me.ControleMesa9.Numero = 9
        Me.ControleMesa9.NumeroAgrupamento = CType(0, Short)
        Me.ControleMesa9.PossuiNotificacao = False
        Me.ControleMesa9.Size = New System.Drawing.Size(46, 46)
        Me.ControleMesa9.TabIndex = 291
        Me.ControleMesa9.TabStop = False
        Me.ControleMesa9.TempoExcedido = False
        Me.ControleMesa9.Transferindo = False
        '
        'ControleMesa8
        '
        Me.ControleMesa8.Alertar = False
        Me.ControleMesa8.BackColor = System.Drawing.Color.Transparent
        Me.ControleMesa8.Bloqueado = False
        Me.ControleMesa8.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ControleMesa8.EmAtendimento = False
        Me.ControleMesa8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ControleMesa8.ID = 0
        Me.ControleMesa8.Location = New System.Drawing.Point(13, 66)
        Me.ControleMesa8.Name = "ControleMesa8"
        Me.ControleMesa8.Numero = 8
        Me.ControleMesa8.NumeroAgrupamento = CType(0, Short)
        Me.ControleMesa8.PossuiNotificacao = False
        Me.ControleMesa8.Size = New System.Drawing.Size(46, 46)
        Me.ControleMesa8.TabIndex = 290
        Me.ControleMesa8.TabStop = False
        Me.ControleMesa8.TempoExcedido = False
        Me.ControleMesa8.Transferindo = False
        '
        'ControleMesa7
        '
        Me.ControleMesa7.Alertar = False
        Me.ControleMesa7.BackColor = System.Drawing.Color.Transparent
        Me.ControleMesa7.Bloqueado = False
        Me.ControleMesa7.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ControleMesa7.EmAtendimento = False
        Me.ControleMesa7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ControleMesa7.ID = 0
        Me.ControleMesa7.Location = New System.Drawing.Point(325, 14)
        Me.ControleMesa7.Name = "ControleMesa7"
        Me.ControleMesa7.Numero = 7
        Me.ControleMesa7.NumeroAgrupamento = CType(0, Short)
        Me.ControleMesa7.PossuiNotificacao = False
        Me.ControleMesa7.Size = New System.Drawing.Size(46, 46)
        Me.ControleMesa7.TabIndex = 289
        Me.ControleMesa7.TabStop = False
        Me.ControleMesa7.TempoExcedido = False
        Me.ControleMesa7.Transferindo = False
        '
        'ControleMesa6
        '
        Me.ControleMesa6.Alertar = False
        Me.ControleMesa6.BackColor = System.Drawing.Color.Transparent
        Me.ControleMesa6.Bloqueado = False
        Me.ControleMesa6.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ControleMesa6.EmAtendimento = False
        Me.ControleMesa6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ControleMesa6.ID = 0
        Me.ControleMesa6.Location = New System.Drawing.Point(273, 14)
        Me.ControleMesa6.Name = "ControleMesa6"
        Me.ControleMesa6.Numero = 6
        Me.ControleMesa6.NumeroAgrupamento = CType(0, Short)
        Me.ControleMesa6.PossuiNotificacao = False
        Me.ControleMesa6.Size = New System.Drawing.Size(46, 46)
        Me.ControleMesa6.TabIndex = 288
        Me.ControleMesa6.TabStop = False
        Me.ControleMesa6.TempoExcedido = False
        Me.ControleMesa6.Transferindo = False
        '
        'ControleMesa4
        '
        Me.ControleMesa4.Alertar = False
        Me.ControleMesa4.BackColor = System.Drawing.Color.Transparent
        Me.ControleMesa4.Bloqueado = False
        Me.ControleMesa4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ControleMesa4.EmAtendimento = False
        Me.ControleMesa4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ControleMesa4.ID = 0
        Me.ControleMesa4.Location = New System.Drawing.Point(169, 14)
        Me.ControleMesa4.Name = "ControleMesa4"
        Me.ControleMesa4.Numero = 4
        Me.ControleMesa4.NumeroAgrupamento = CType(0, Short)
        Me.ControleMesa4.PossuiNotificacao = False
        Me.ControleMesa4.Size = New System.Drawing.Size(46, 46)
        Me.ControleMesa4.TabIndex = 286
        Me.ControleMesa4.TabStop = False
        Me.ControleMesa4.TempoExcedido = False
        Me.ControleMesa4.Transferindo = False
        '
        'ControleMesa2
        '
        Me.ControleMesa2.Alertar = False
        Me.ControleMesa2.BackColor = System.Drawing.Color.Transparent
        Me.ControleMesa2.Bloqueado = False
        Me.ControleMesa2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ControleMesa2.EmAtendimento = False
        Me.ControleMesa2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ControleMesa2.ID = 0
        Me.ControleMesa2.Location = New System.Drawing.Point(65, 14)
        Me.ControleMesa2.Name = "ControleMesa2"
        Me.ControleMesa2.Numero = 2
        Me.ControleMesa2.NumeroAgrupamento = CType(0, Short)
        Me.ControleMesa2.PossuiNotificacao = False
        Me.ControleMesa2.Size = New System.Drawing.Size(46, 46)
        Me.ControleMesa2.TabIndex = 284
        Me.ControleMesa2.TabStop = False
        Me.ControleMesa2.TempoExcedido = False
        Me.ControleMesa2.Transferindo = False
        '
        'ControleMesa1
        '
        Me.ControleMesa1.Alertar = False
        Me.ControleMesa1.BackColor = System.Drawing.Color.Transparent
        Me.ControleMesa1.Bloqueado = False
        Me.ControleMesa1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ControleMesa1.EmAtendimento = False
        Me.ControleMesa1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ControleMesa1.ID = 0
        Me.ControleMesa1.Location = New System.Drawing.Point(13, 14)
        Me.ControleMesa1.Name = "ControleMesa1"
        Me.ControleMesa1.Numero = 1
        Me.ControleMesa1.NumeroAgrupamento = CType(0, Short)
        Me.ControleMesa1.PossuiNotificacao = False
        Me.ControleMesa1.Size = New System.Drawing.Size(46, 46)
        Me.ControleMesa1.TabIndex = 0
        Me.ControleMesa1.TabStop = False
        Me.ControleMesa1.TempoExcedido = False
        Me.ControleMesa1.Transferindo = False
        '
        'pnlPrincipal
        '
        Me.pnlPrincipal.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pnlPrincipal.Controls.Add(Me.pnlFuncoes)
        Me.pnlPrincipal.Controls.Add(Me.ControleMesa1)
        Me.pnlPrincipal.Controls.Add(Me.btnAnterior)
        Me.pnlPrincipal.Controls.Add(Me.ControleMesa71)
        Me.pnlPrincipal.Controls.Add(Me.btnProximo)
        Me.pnlPrincipal.Controls.Add(Me.ControleMesa72)
        Me.pnlPrincipal.Controls.Add(Me.Panel1)
        Me.pnlPrincipal.Controls.Add(Me.ControleMesa73)
        Me.pnlPrincipal.Controls.Add(Me.Panel2)
        Me.pnlPrincipal.Controls.Add(Me.ControleMesa74)
        Me.pnlPrincipal.Controls.Add(Me.ControleMesa2)
        Me.pnlPrincipal.Controls.Add(Me.ControleMesa75)
        Me.pnlPrincipal.Controls.Add(Me.ControleMesa4)
        Me.pnlPrincipal.Controls.Add(Me.ControleMesa76)
        Me.pnlPrincipal.Controls.Add(Me.ControleMesa6)
        Me.pnlPrincipal.Controls.Add(Me.ControleMesa77)
        Me.pnlPrincipal.Controls.Add(Me.ControleMesa7)
        Me.pnlPrincipal.Controls.Add(Me.ControleMesa70)
        Me.pnlPrincipal.Controls.Add(Me.ControleMesa8)
        Me.pnlPrincipal.Controls.Add(Me.ControleMesa69)
        Me.pnlPrincipal.Controls.Add(Me.ControleMesa9)
        Me.pnlPrincipal.Controls.Add(Me.ControleMesa10)
        Me.pnlPrincipal.Controls.Add(Me.ControleMesa11)
        Me.pnlPrincipal.Controls.Add(Me.ControleMesa68)
        Me.pnlPrincipal.Controls.Add(Me.ControleMesa12)
        Me.pnlPrincipal.Controls.Add(Me.ControleMesa13)
        Me.pnlPrincipal.Controls.Add(Me.ControleMesa14)
        Me.pnlPrincipal.Controls.Add(Me.ControleMesa67)
        Me.pnlPrincipal.Controls.Add(Me.ControleMesa15)
        Me.pnlPrincipal.Controls.Add(Me.ControleMesa16)
        Me.pnlPrincipal.Controls.Add(Me.ControleMesa17)
        Me.pnlPrincipal.Controls.Add(Me.ControleMesa18)
        Me.pnlPrincipal.Controls.Add(Me.ControleMesa66)
        Me.pnlPrincipal.Controls.Add(Me.ControleMesa19)
        Me.pnlPrincipal.Controls.Add(Me.ControleMesa65)
        Me.pnlPrincipal.Controls.Add(Me.ControleMesa20)
        Me.pnlPrincipal.Controls.Add(Me.ControleMesa21)
        Me.pnlPrincipal.Controls.Add(Me.ControleMesa64)
        Me.pnlPrincipal.Controls.Add(Me.ControleMesa22)
        Me.pnlPrincipal.Controls.Add(Me.ControleMesa63)
        Me.pnlPrincipal.Controls.Add(Me.ControleMesa23)
        Me.pnlPrincipal.Controls.Add(Me.ControleMesa62)
        Me.pnlPrincipal.Controls.Add(Me.ControleMesa24)
        Me.pnlPrincipal.Controls.Add(Me.ControleMesa61)
        Me.pnlPrincipal.Controls.Add(Me.ControleMesa25)
        Me.pnlPrincipal.Controls.Add(Me.ControleMesa60)
        Me.pnlPrincipal.Controls.Add(Me.ControleMesa26)
        Me.pnlPrincipal.Controls.Add(Me.ControleMesa59)
        Me.pnlPrincipal.Controls.Add(Me.ControleMesa27)
        Me.pnlPrincipal.Controls.Add(Me.ControleMesa58)
        Me.pnlPrincipal.Controls.Add(Me.ControleMesa28)
        Me.pnlPrincipal.Controls.Add(Me.ControleMesa57)
        Me.pnlPrincipal.Controls.Add(Me.ControleMesa29)
        Me.pnlPrincipal.Controls.Add(Me.ControleMesa56)
        Me.pnlPrincipal.Controls.Add(Me.ControleMesa30)
        Me.pnlPrincipal.Controls.Add(Me.ControleMesa55)
        Me.pnlPrincipal.Controls.Add(Me.ControleMesa31)
        Me.pnlPrincipal.Controls.Add(Me.ControleMesa54)
        Me.pnlPrincipal.Controls.Add(Me.ControleMesa32)
        Me.pnlPrincipal.Controls.Add(Me.ControleMesa53)
        Me.pnlPrincipal.Controls.Add(Me.ControleMesa33)
        Me.pnlPrincipal.Controls.Add(Me.ControleMesa52)
        Me.pnlPrincipal.Controls.Add(Me.ControleMesa34)
        Me.pnlPrincipal.Controls.Add(Me.ControleMesa51)
        Me.pnlPrincipal.Controls.Add(Me.ControleMesa35)
        Me.pnlPrincipal.Controls.Add(Me.ControleMesa50)
        Me.pnlPrincipal.Controls.Add(Me.ControleMesa36)
        Me.pnlPrincipal.Controls.Add(Me.ControleMesa49)
        Me.pnlPrincipal.Controls.Add(Me.ControleMesa37)
        Me.pnlPrincipal.Controls.Add(Me.ControleMesa48)
        Me.pnlPrincipal.Controls.Add(Me.ControleMesa38)
        Me.pnlPrincipal.Controls.Add(Me.ControleMesa47)
        Me.pnlPrincipal.Controls.Add(Me.ControleMesa39)
        Me.pnlPrincipal.Controls.Add(Me.ControleMesa46)
        Me.pnlPrincipal.Controls.Add(Me.ControleMesa40)
        Me.pnlPrincipal.Controls.Add(Me.ControleMesa45)
        Me.pnlPrincipal.Controls.Add(Me.ControleMesa5)
        Me.pnlPrincipal.Controls.Add(Me.ControleMesa44)
        Me.pnlPrincipal.Controls.Add(Me.pnLegendas)
        Me.pnlPrincipal.Controls.Add(Me.ControleMesa43)
        Me.pnlPrincipal.Controls.Add(Me.ControleMesa3)
        Me.pnlPrincipal.Controls.Add(Me.ControleMesa42)
        Me.pnlPrincipal.Controls.Add(Me.ControleMesa41)
        Me.pnlPrincipal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlPrincipal.Location = New System.Drawing.Point(1, 41)
        Me.pnlPrincipal.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlPrincipal.Name = "pnlPrincipal"
        Me.pnlPrincipal.Size = New System.Drawing.Size(1022, 690)
        Me.pnlPrincipal.TabIndex = 365
        '
        'pnlFuncoes
        '
        Me.pnlFuncoes.BackColor = System.Drawing.Color.DimGray
        Me.pnlFuncoes.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlFuncoes.Controls.Add(Me.tblLayoutBotoesFuncao)
        Me.pnlFuncoes.Location = New System.Drawing.Point(866, 14)
        Me.pnlFuncoes.Name = "pnlFuncoes"
        Me.pnlFuncoes.Padding = New System.Windows.Forms.Padding(0, 0, 3, 3)
        Me.pnlFuncoes.Size = New System.Drawing.Size(156, 631)
        Me.pnlFuncoes.TabIndex = 357
        Me.pnlFuncoes.Visible = False
        '
        'tblLayoutBotoesFuncao
        '
        Me.tblLayoutBotoesFuncao.BackColor = System.Drawing.Color.WhiteSmoke
        Me.tblLayoutBotoesFuncao.ColumnCount = 1
        Me.tblLayoutBotoesFuncao.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblLayoutBotoesFuncao.Controls.Add(Me.btnDescontoItem, 0, 5)
        Me.tblLayoutBotoesFuncao.Controls.Add(Me.btnAtualizarGrids, 0, 15)
        Me.tblLayoutBotoesFuncao.Controls.Add(Me.btnConsultarPrecos, 0, 0)
        Me.tblLayoutBotoesFuncao.Controls.Add(Me.btnFecharPainel, 0, 11)
        Me.tblLayoutBotoesFuncao.Controls.Add(Me.btnMesasAbertas, 0, 1)
        Me.tblLayoutBotoesFuncao.Controls.Add(Me.btnFechamentoInterativoStatus, 0, 15)
        Me.tblLayoutBotoesFuncao.Controls.Add(Me.btnMapaVenda, 0, 10)
        Me.tblLayoutBotoesFuncao.Controls.Add(Me.btnReimprimirMesa, 0, 2)
        Me.tblLayoutBotoesFuncao.Controls.Add(Me.btnAtualizarCadastros, 0, 9)
        Me.tblLayoutBotoesFuncao.Controls.Add(Me.btnAbrirGaveta, 0, 3)
        Me.tblLayoutBotoesFuncao.Controls.Add(Me.btnRemoverTaxaServico, 0, 4)
        Me.tblLayoutBotoesFuncao.Controls.Add(Me.btnCancelarMesa, 0, 8)
        Me.tblLayoutBotoesFuncao.Controls.Add(Me.btnVendasDelivery, 0, 6)
        Me.tblLayoutBotoesFuncao.Controls.Add(Me.btnLacrarMesa, 0, 5)
        Me.tblLayoutBotoesFuncao.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tblLayoutBotoesFuncao.Location = New System.Drawing.Point(0, 0)
        Me.tblLayoutBotoesFuncao.Margin = New System.Windows.Forms.Padding(0)
        Me.tblLayoutBotoesFuncao.Name = "tblLayoutBotoesFuncao"
        Me.tblLayoutBotoesFuncao.Padding = New System.Windows.Forms.Padding(0, 5, 0, 5)
        Me.tblLayoutBotoesFuncao.RowCount = 16
        Me.tblLayoutBotoesFuncao.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblLayoutBotoesFuncao.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblLayoutBotoesFuncao.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblLayoutBotoesFuncao.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblLayoutBotoesFuncao.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblLayoutBotoesFuncao.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblLayoutBotoesFuncao.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblLayoutBotoesFuncao.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblLayoutBotoesFuncao.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblLayoutBotoesFuncao.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblLayoutBotoesFuncao.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblLayoutBotoesFuncao.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblLayoutBotoesFuncao.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblLayoutBotoesFuncao.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 0.0!))
        Me.tblLayoutBotoesFuncao.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblLayoutBotoesFuncao.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblLayoutBotoesFuncao.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblLayoutBotoesFuncao.Size = New System.Drawing.Size(151, 626)
        Me.tblLayoutBotoesFuncao.TabIndex = 80
        '
        'btnDescontoItem
        '
        Me.btnDescontoItem.BackColor = System.Drawing.Color.Gold
        Me.btnDescontoItem.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnDescontoItem.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDescontoItem.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold)
        Me.btnDescontoItem.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDescontoItem.Location = New System.Drawing.Point(4, 275)
        Me.btnDescontoItem.Margin = New System.Windows.Forms.Padding(4, 6, 4, 6)
        Me.btnDescontoItem.Name = "btnDescontoItem"
        Me.btnDescontoItem.Size = New System.Drawing.Size(143, 32)
        Me.btnDescontoItem.TabIndex = 81
        Me.btnDescontoItem.TabStop = False
        Me.btnDescontoItem.Text = "[Ctrl+D]" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Desconto no Item"
        Me.btnDescontoItem.UseVisualStyleBackColor = False
        '
        'btnAtualizarGrids
        '
        Me.btnAtualizarGrids.BackColor = System.Drawing.Color.Gold
        Me.btnAtualizarGrids.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnAtualizarGrids.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAtualizarGrids.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold)
        Me.btnAtualizarGrids.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAtualizarGrids.Location = New System.Drawing.Point(4, 613)
        Me.btnAtualizarGrids.Margin = New System.Windows.Forms.Padding(4, 6, 4, 7)
        Me.btnAtualizarGrids.Name = "btnAtualizarGrids"
        Me.btnAtualizarGrids.Size = New System.Drawing.Size(143, 1)
        Me.btnAtualizarGrids.TabIndex = 80
        Me.btnAtualizarGrids.TabStop = False
        Me.btnAtualizarGrids.Text = "[Ctrl+F5]" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Atualizar Painel Cozinha"
        Me.btnAtualizarGrids.UseVisualStyleBackColor = False
        Me.btnAtualizarGrids.Visible = False
        '
        'btnConsultarPrecos
        '
        Me.btnConsultarPrecos.BackColor = System.Drawing.Color.Gold
        Me.btnConsultarPrecos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnConsultarPrecos.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnConsultarPrecos.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold)
        Me.btnConsultarPrecos.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnConsultarPrecos.Location = New System.Drawing.Point(4, 11)
        Me.btnConsultarPrecos.Margin = New System.Windows.Forms.Padding(4, 6, 4, 6)
        Me.btnConsultarPrecos.Name = "btnConsultarPrecos"
        Me.btnConsultarPrecos.Size = New System.Drawing.Size(143, 32)
        Me.btnConsultarPrecos.TabIndex = 3
        Me.btnConsultarPrecos.TabStop = False
        Me.btnConsultarPrecos.Text = "[F7]" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Consultar Produtos"
        Me.btnConsultarPrecos.UseVisualStyleBackColor = False
        '
        'btnFecharPainel
        '
        Me.btnFecharPainel.BackColor = System.Drawing.Color.Gold
        Me.btnFecharPainel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnFecharPainel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnFecharPainel.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold)
        Me.btnFecharPainel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnFecharPainel.Location = New System.Drawing.Point(4, 498)
        Me.btnFecharPainel.Margin = New System.Windows.Forms.Padding(4, 6, 4, 7)
        Me.btnFecharPainel.Name = "btnFecharPainel"
        Me.btnFecharPainel.Size = New System.Drawing.Size(143, 32)
        Me.btnFecharPainel.TabIndex = 79
        Me.btnFecharPainel.TabStop = False
        Me.btnFecharPainel.Text = "[Ctrl+F4]" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Fechar"
        Me.btnFecharPainel.UseVisualStyleBackColor = False
        '
        'btnMesasAbertas
        '
        Me.btnMesasAbertas.BackColor = System.Drawing.Color.Gold
        Me.btnMesasAbertas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnMesasAbertas.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMesasAbertas.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold)
        Me.btnMesasAbertas.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnMesasAbertas.Location = New System.Drawing.Point(4, 55)
        Me.btnMesasAbertas.Margin = New System.Windows.Forms.Padding(4, 6, 4, 6)
        Me.btnMesasAbertas.Name = "btnMesasAbertas"
        Me.btnMesasAbertas.Size = New System.Drawing.Size(143, 32)
        Me.btnMesasAbertas.TabIndex = 66
        Me.btnMesasAbertas.TabStop = False
        Me.btnMesasAbertas.Text = "[Alt+M]" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Mesas Abertas"
        Me.btnMesasAbertas.UseVisualStyleBackColor = False
        '
        'btnFechamentoInterativoStatus
        '
        Me.btnFechamentoInterativoStatus.BackColor = System.Drawing.Color.Gold
        Me.btnFechamentoInterativoStatus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnFechamentoInterativoStatus.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnFechamentoInterativoStatus.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold)
        Me.btnFechamentoInterativoStatus.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnFechamentoInterativoStatus.Location = New System.Drawing.Point(4, 599)
        Me.btnFechamentoInterativoStatus.Margin = New System.Windows.Forms.Padding(4, 6, 4, 7)
        Me.btnFechamentoInterativoStatus.Name = "btnFechamentoInterativoStatus"
        Me.btnFechamentoInterativoStatus.Size = New System.Drawing.Size(143, 1)
        Me.btnFechamentoInterativoStatus.TabIndex = 76
        Me.btnFechamentoInterativoStatus.TabStop = False
        Me.btnFechamentoInterativoStatus.Text = "Alt+F" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Status Fechamentos"
        Me.btnFechamentoInterativoStatus.UseVisualStyleBackColor = False
        Me.btnFechamentoInterativoStatus.Visible = False
        '
        'btnMapaVenda
        '
        Me.btnMapaVenda.BackColor = System.Drawing.Color.Gold
        Me.btnMapaVenda.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnMapaVenda.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMapaVenda.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold)
        Me.btnMapaVenda.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnMapaVenda.Location = New System.Drawing.Point(4, 453)
        Me.btnMapaVenda.Margin = New System.Windows.Forms.Padding(4, 6, 4, 7)
        Me.btnMapaVenda.Name = "btnMapaVenda"
        Me.btnMapaVenda.Size = New System.Drawing.Size(143, 32)
        Me.btnMapaVenda.TabIndex = 78
        Me.btnMapaVenda.TabStop = False
        Me.btnMapaVenda.Text = "[Alt+V]" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Mapa de Vendas"
        Me.btnMapaVenda.UseVisualStyleBackColor = False
        '
        'btnReimprimirMesa
        '
        Me.btnReimprimirMesa.BackColor = System.Drawing.Color.Gold
        Me.btnReimprimirMesa.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnReimprimirMesa.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnReimprimirMesa.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold)
        Me.btnReimprimirMesa.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnReimprimirMesa.Location = New System.Drawing.Point(4, 99)
        Me.btnReimprimirMesa.Margin = New System.Windows.Forms.Padding(4, 6, 4, 6)
        Me.btnReimprimirMesa.Name = "btnReimprimirMesa"
        Me.btnReimprimirMesa.Size = New System.Drawing.Size(143, 32)
        Me.btnReimprimirMesa.TabIndex = 69
        Me.btnReimprimirMesa.TabStop = False
        Me.btnReimprimirMesa.Text = "[Alt+R]" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Reimprimir Mesa"
        Me.btnReimprimirMesa.UseVisualStyleBackColor = False
        '
        'btnAtualizarCadastros
        '
        Me.btnAtualizarCadastros.BackColor = System.Drawing.Color.Gold
        Me.btnAtualizarCadastros.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnAtualizarCadastros.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAtualizarCadastros.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold)
        Me.btnAtualizarCadastros.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAtualizarCadastros.Location = New System.Drawing.Point(4, 408)
        Me.btnAtualizarCadastros.Margin = New System.Windows.Forms.Padding(4, 6, 4, 7)
        Me.btnAtualizarCadastros.Name = "btnAtualizarCadastros"
        Me.btnAtualizarCadastros.Size = New System.Drawing.Size(143, 32)
        Me.btnAtualizarCadastros.TabIndex = 77
        Me.btnAtualizarCadastros.TabStop = False
        Me.btnAtualizarCadastros.Text = "[Alt+A]" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Atualizar Cadastros"
        Me.btnAtualizarCadastros.UseVisualStyleBackColor = False
        '
        'btnAbrirGaveta
        '
        Me.btnAbrirGaveta.BackColor = System.Drawing.Color.Gold
        Me.btnAbrirGaveta.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnAbrirGaveta.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAbrirGaveta.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold)
        Me.btnAbrirGaveta.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAbrirGaveta.Location = New System.Drawing.Point(4, 143)
        Me.btnAbrirGaveta.Margin = New System.Windows.Forms.Padding(4, 6, 4, 6)
        Me.btnAbrirGaveta.Name = "btnAbrirGaveta"
        Me.btnAbrirGaveta.Size = New System.Drawing.Size(143, 32)
        Me.btnAbrirGaveta.TabIndex = 73
        Me.btnAbrirGaveta.TabStop = False
        Me.btnAbrirGaveta.Text = "[F8]" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Abrir Gaveta"
        Me.btnAbrirGaveta.UseVisualStyleBackColor = False
        '
        'btnRemoverTaxaServico
        '
        Me.btnRemoverTaxaServico.BackColor = System.Drawing.Color.Gold
        Me.btnRemoverTaxaServico.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnRemoverTaxaServico.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRemoverTaxaServico.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold)
        Me.btnRemoverTaxaServico.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRemoverTaxaServico.Location = New System.Drawing.Point(4, 187)
        Me.btnRemoverTaxaServico.Margin = New System.Windows.Forms.Padding(4, 6, 4, 6)
        Me.btnRemoverTaxaServico.Name = "btnRemoverTaxaServico"
        Me.btnRemoverTaxaServico.Size = New System.Drawing.Size(143, 32)
        Me.btnRemoverTaxaServico.TabIndex = 61
        Me.btnRemoverTaxaServico.TabStop = False
        Me.btnRemoverTaxaServico.Text = "[Alt+E]" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Remover Taxa Serviço"
        Me.btnRemoverTaxaServico.UseVisualStyleBackColor = False
        '
        'btnCancelarMesa
        '
        Me.btnCancelarMesa.BackColor = System.Drawing.Color.Gold
        Me.btnCancelarMesa.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnCancelarMesa.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancelarMesa.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold)
        Me.btnCancelarMesa.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancelarMesa.Location = New System.Drawing.Point(4, 363)
        Me.btnCancelarMesa.Margin = New System.Windows.Forms.Padding(4, 6, 4, 7)
        Me.btnCancelarMesa.Name = "btnCancelarMesa"
        Me.btnCancelarMesa.Size = New System.Drawing.Size(143, 32)
        Me.btnCancelarMesa.TabIndex = 74
        Me.btnCancelarMesa.TabStop = False
        Me.btnCancelarMesa.Text = "[Ctrl+R]" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Cancelar Mesa"
        Me.btnCancelarMesa.UseVisualStyleBackColor = False
        '
        'btnVendasDelivery
        '
        Me.btnVendasDelivery.BackColor = System.Drawing.Color.Gold
        Me.btnVendasDelivery.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnVendasDelivery.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnVendasDelivery.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold)
        Me.btnVendasDelivery.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnVendasDelivery.Location = New System.Drawing.Point(4, 319)
        Me.btnVendasDelivery.Margin = New System.Windows.Forms.Padding(4, 6, 4, 6)
        Me.btnVendasDelivery.Name = "btnVendasDelivery"
        Me.btnVendasDelivery.Size = New System.Drawing.Size(143, 32)
        Me.btnVendasDelivery.TabIndex = 74
        Me.btnVendasDelivery.TabStop = False
        Me.btnVendasDelivery.Text = "[F10]" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Venda Delivery"
        Me.btnVendasDelivery.UseVisualStyleBackColor = False
        '
        'btnLacrarMesa
        '
        Me.btnLacrarMesa.BackColor = System.Drawing.Color.Gold
        Me.btnLacrarMesa.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnLacrarMesa.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnLacrarMesa.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold)
        Me.btnLacrarMesa.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnLacrarMesa.Location = New System.Drawing.Point(4, 231)
        Me.btnLacrarMesa.Margin = New System.Windows.Forms.Padding(4, 6, 4, 6)
        Me.btnLacrarMesa.Name = "btnLacrarMesa"
        Me.btnLacrarMesa.Size = New System.Drawing.Size(143, 32)
        Me.btnLacrarMesa.TabIndex = 72
        Me.btnLacrarMesa.TabStop = False
        Me.btnLacrarMesa.Text = "[Alt+L]" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Liberar Mesa"
        Me.btnLacrarMesa.UseVisualStyleBackColor = False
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
        Me.barraTitulo.Location = New System.Drawing.Point(1, 1)
        Me.barraTitulo.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.barraTitulo.MinimumSize = New System.Drawing.Size(0, 40)
        Me.barraTitulo.Name = "barraTitulo"
        Me.barraTitulo.Padding = New System.Windows.Forms.Padding(1)
        Me.barraTitulo.Size = New System.Drawing.Size(1022, 40)
        Me.barraTitulo.TabIndex = 366
        Me.barraTitulo.Titulo = "Painel - Lançamento Alt+I | Painel de Chamadas ALT+P | Painel de Cozinha ALT +C |" &
    " Informar a tara da balança ALT+T | Capturar peso da balança F12"
        Me.barraTitulo.TituloVideo = ""
        Me.barraTitulo.VisibleAjuda = Alrarel.BarraDeTitulo.ViewOptions.Ocultar
        Me.barraTitulo.VisibleFechar = True
        Me.barraTitulo.VisibleIcone = True
        Me.barraTitulo.VisibleMaximizar = False
        Me.barraTitulo.VisibleVideo = Alrarel.BarraDeTitulo.ViewOptions.Ocultar
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.DataPropertyName = "Descricao"
        DataGridViewCellStyle4.Format = "N2"
        Me.DataGridViewTextBoxColumn1.DefaultCellStyle = DataGridViewCellStyle4
        Me.DataGridViewTextBoxColumn1.HeaderText = "Descrição"
        Me.DataGridViewTextBoxColumn1.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Width = 150
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.DataPropertyName = "ValorItem"
        DataGridViewCellStyle5.Format = "N2"
        Me.DataGridViewTextBoxColumn2.DefaultCellStyle = DataGridViewCellStyle5
        Me.DataGridViewTextBoxColumn2.HeaderText = "Total"
        Me.DataGridViewTextBoxColumn2.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        Me.DataGridViewTextBoxColumn2.Width = 50
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.DataPropertyName = "ComandaItem"
        DataGridViewCellStyle6.Format = "N2"
        Me.DataGridViewTextBoxColumn3.DefaultCellStyle = DataGridViewCellStyle6
        Me.DataGridViewTextBoxColumn3.HeaderText = "N° Comanda"
        Me.DataGridViewTextBoxColumn3.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        Me.DataGridViewTextBoxColumn3.Width = 70
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.DataPropertyName = "PrecoVendido"
        DataGridViewCellStyle7.Format = "N2"
        Me.DataGridViewTextBoxColumn4.DefaultCellStyle = DataGridViewCellStyle7
        Me.DataGridViewTextBoxColumn4.HeaderText = "Preço"
        Me.DataGridViewTextBoxColumn4.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        Me.DataGridViewTextBoxColumn4.Visible = False
        Me.DataGridViewTextBoxColumn4.Width = 50
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.DataPropertyName = "ValorItem"
        DataGridViewCellStyle8.Format = "N2"
        Me.DataGridViewTextBoxColumn5.DefaultCellStyle = DataGridViewCellStyle8
        Me.DataGridViewTextBoxColumn5.HeaderText = "Total"
        Me.DataGridViewTextBoxColumn5.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.ReadOnly = True
        Me.DataGridViewTextBoxColumn5.Visible = False
        Me.DataGridViewTextBoxColumn5.Width = 50
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.DataPropertyName = "NumeroMesaOrigem"
        Me.DataGridViewTextBoxColumn6.HeaderText = "Transf. Mesa"
        Me.DataGridViewTextBoxColumn6.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.ReadOnly = True
        Me.DataGridViewTextBoxColumn6.Visible = False
        Me.DataGridViewTextBoxColumn6.Width = 50
        '
        'DataGridViewTextBoxColumn7
        '
        Me.DataGridViewTextBoxColumn7.DataPropertyName = "ComandaItem"
        Me.DataGridViewTextBoxColumn7.HeaderText = "N° Comanda"
        Me.DataGridViewTextBoxColumn7.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.ReadOnly = True
        Me.DataGridViewTextBoxColumn7.Width = 56
        '
        'DataGridViewTextBoxColumn8
        '
        Me.DataGridViewTextBoxColumn8.DataPropertyName = "CodigoMercadoria"
        Me.DataGridViewTextBoxColumn8.HeaderText = "Cód"
        Me.DataGridViewTextBoxColumn8.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        Me.DataGridViewTextBoxColumn8.ReadOnly = True
        Me.DataGridViewTextBoxColumn8.Width = 60
        '
        'DataGridViewTextBoxColumn9
        '
        Me.DataGridViewTextBoxColumn9.DataPropertyName = "Descricao"
        Me.DataGridViewTextBoxColumn9.HeaderText = "Descrição"
        Me.DataGridViewTextBoxColumn9.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn9.Name = "DataGridViewTextBoxColumn9"
        Me.DataGridViewTextBoxColumn9.ReadOnly = True
        Me.DataGridViewTextBoxColumn9.Visible = False
        Me.DataGridViewTextBoxColumn9.Width = 60
        '
        'DataGridViewTextBoxColumn10
        '
        Me.DataGridViewTextBoxColumn10.DataPropertyName = "ID"
        Me.DataGridViewTextBoxColumn10.HeaderText = "IDRegistro"
        Me.DataGridViewTextBoxColumn10.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn10.Name = "DataGridViewTextBoxColumn10"
        Me.DataGridViewTextBoxColumn10.ReadOnly = True
        Me.DataGridViewTextBoxColumn10.Visible = False
        Me.DataGridViewTextBoxColumn10.Width = 125
        '
        'DataGridViewTextBoxColumn11
        '
        Me.DataGridViewTextBoxColumn11.DataPropertyName = "Observacao"
        Me.DataGridViewTextBoxColumn11.HeaderText = "Observação"
        Me.DataGridViewTextBoxColumn11.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn11.Name = "DataGridViewTextBoxColumn11"
        Me.DataGridViewTextBoxColumn11.ReadOnly = True
        Me.DataGridViewTextBoxColumn11.Visible = False
        Me.DataGridViewTextBoxColumn11.Width = 125
        '
        'DataGridViewTextBoxColumn12
        '
        Me.DataGridViewTextBoxColumn12.DataPropertyName = "Observacao"
        Me.DataGridViewTextBoxColumn12.HeaderText = "Observação"
        Me.DataGridViewTextBoxColumn12.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn12.Name = "DataGridViewTextBoxColumn12"
        Me.DataGridViewTextBoxColumn12.ReadOnly = True
        Me.DataGridViewTextBoxColumn12.Width = 125
        '
        'CodigoMercadoria
        '
        Me.CodigoMercadoria.DataPropertyName = "CodigoMercadoria"
        Me.CodigoMercadoria.HeaderText = "Cód"
        Me.CodigoMercadoria.MinimumWidth = 6
        Me.CodigoMercadoria.Name = "CodigoMercadoria"
        Me.CodigoMercadoria.ReadOnly = True
        Me.CodigoMercadoria.Width = 125
        '
        'Descricao
        '
        Me.Descricao.DataPropertyName = "Descricao"
        Me.Descricao.HeaderText = "Descrição"
        Me.Descricao.MinimumWidth = 6
        Me.Descricao.Name = "Descricao"
        Me.Descricao.ReadOnly = True
        Me.Descricao.Width = 125
        '
        'frmBar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Black
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1024, 732)
        Me.Controls.Add(Me.pnlPrincipal)
        Me.Controls.Add(Me.barraTitulo)
        Me.Controls.Add(Me.txtQtdPessoas)
        Me.Controls.Add(Me.lbValorTransferir)
        Me.Controls.Add(Me.lbIndicador)
        Me.Controls.Add(Me.lbQtdPessoas)
        Me.Controls.Add(Me.lbVolumesMesa)
        Me.Controls.Add(Me.lbQtdItensMesa)
        Me.Controls.Add(Me.lbDataHoraAbertura)
        Me.Controls.Add(Me.lbAtendimento)
        Me.Controls.Add(Me.lbAtualizarMesasStatus)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(1024, 732)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(1024, 39)
        Me.Name = "frmBar"
        Me.Padding = New System.Windows.Forms.Padding(1)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Painel - Lançamento Alt+I | Painel de Chamadas ALT+P | Painel de Cozinha ALT +C |" &
    " Informar a tara da balança ALT+T | Capturar peso da balança F12"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.tblInfoAtendenteEObsPedido.ResumeLayout(False)
        Me.tblInfoAtendenteEObsPedido.PerformLayout()
        Me.pnValoresMesa.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel8.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.pnMercadoria.ResumeLayout(False)
        Me.pnMercadoria.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tblTaraQuantidadePrecoDoItem.ResumeLayout(False)
        Me.tblTaraQuantidadePrecoDoItem.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        CType(Me.MesaItensDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MesaItensBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.pnLegendas.ResumeLayout(False)
        Me.tblLegenda.ResumeLayout(False)
        Me.tblLegenda.PerformLayout()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imMesaFechada, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AcompBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlPrincipal.ResumeLayout(False)
        Me.pnlFuncoes.ResumeLayout(False)
        Me.tblLayoutBotoesFuncao.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
