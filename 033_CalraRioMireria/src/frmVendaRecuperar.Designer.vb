<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmVendaRecuperar
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmVendaRecuperar))
        Me.barraTitulo = New Alrarel.BarraDeTitulo.BarraTitulo()
        Me.tblPrincipal = New System.Windows.Forms.TableLayoutPanel()
        Me.tblDicaDois = New System.Windows.Forms.TableLayoutPanel()
        Me.lblNumDois = New System.Windows.Forms.Label()
        Me.lblDicaDois = New System.Windows.Forms.Label()
        Me.tblFiltros = New System.Windows.Forms.TableLayoutPanel()
        Me.lblFiltroDataInicial = New System.Windows.Forms.Label()
        Me.lblFiltroDataFinal = New System.Windows.Forms.Label()
        Me.lblFiltroNumeroCaixa = New System.Windows.Forms.Label()
        Me.lblFiltroNumeroDocumento = New System.Windows.Forms.Label()
        Me.lblFiltroNomeCliente = New System.Windows.Forms.Label()
        Me.dtpFiltroDataInicial = New System.Windows.Forms.DateTimePicker()
        Me.dtpFiltroDataFinal = New System.Windows.Forms.DateTimePicker()
        Me.txtFiltroNumeroCaixa = New CalraRio.Mireria.NumberTextBox()
        Me.txtFiltroNumeroDocumento = New System.Windows.Forms.TextBox()
        Me.btnBuscar = New System.Windows.Forms.Button()
        Me.txtFiltroClientes = New System.Windows.Forms.TextBox()
        Me.tblDicaUm = New System.Windows.Forms.TableLayoutPanel()
        Me.lblNumUm = New System.Windows.Forms.Label()
        Me.lblDicaUm = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.btnConfirmar = New System.Windows.Forms.Button()
        Me.dtgPedidos = New System.Windows.Forms.DataGridView()
        Me.Pedido = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NumeroCaixa = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NumeroDocumento = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataEmissao = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NomeCliente = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Total = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.dtgPedidoItens = New System.Windows.Forms.DataGridView()
        Me.ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Desconto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TotalItem = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.lblTotalQuantidadeItens = New System.Windows.Forms.Label()
        Me.lblValorTotalItens = New System.Windows.Forms.Label()
        Me.mnuPedidoSelecionado = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ReimprimirToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn12 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn13 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn14 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn15 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tblPrincipal.SuspendLayout()
        Me.tblDicaDois.SuspendLayout()
        Me.tblFiltros.SuspendLayout()
        Me.tblDicaUm.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.dtgPedidos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel2.SuspendLayout()
        CType(Me.dtgPedidoItens, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mnuPedidoSelecionado.SuspendLayout()
        Me.SuspendLayout()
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
        Me.barraTitulo.Location = New System.Drawing.Point(1, 0)
        Me.barraTitulo.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.barraTitulo.MinimumSize = New System.Drawing.Size(0, 38)
        Me.barraTitulo.Name = "barraTitulo"
        Me.barraTitulo.Padding = New System.Windows.Forms.Padding(1)
        Me.barraTitulo.Size = New System.Drawing.Size(974, 40)
        Me.barraTitulo.TabIndex = 137
        Me.barraTitulo.Titulo = "Recuperar Venda"
        Me.barraTitulo.TituloVideo = ""
        Me.barraTitulo.VisibleAjuda = Alrarel.BarraDeTitulo.ViewOptions.Pequena
        Me.barraTitulo.VisibleFechar = True
        Me.barraTitulo.VisibleIcone = True
        Me.barraTitulo.VisibleMaximizar = False
        Me.barraTitulo.VisibleVideo = Alrarel.BarraDeTitulo.ViewOptions.Pequena
        '
        'tblPrincipal
        '
        Me.tblPrincipal.BackColor = System.Drawing.SystemColors.ControlLight
        Me.tblPrincipal.ColumnCount = 1
        Me.tblPrincipal.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblPrincipal.Controls.Add(Me.tblDicaDois, 0, 5)
        Me.tblPrincipal.Controls.Add(Me.tblFiltros, 0, 1)
        Me.tblPrincipal.Controls.Add(Me.tblDicaUm, 0, 3)
        Me.tblPrincipal.Controls.Add(Me.TableLayoutPanel1, 0, 7)
        Me.tblPrincipal.Controls.Add(Me.dtgPedidos, 0, 4)
        Me.tblPrincipal.Controls.Add(Me.TableLayoutPanel2, 0, 6)
        Me.tblPrincipal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tblPrincipal.Location = New System.Drawing.Point(1, 40)
        Me.tblPrincipal.Name = "tblPrincipal"
        Me.tblPrincipal.RowCount = 8
        Me.tblPrincipal.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 5.0!))
        Me.tblPrincipal.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.tblPrincipal.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 5.0!))
        Me.tblPrincipal.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.tblPrincipal.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tblPrincipal.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.tblPrincipal.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tblPrincipal.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 70.0!))
        Me.tblPrincipal.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tblPrincipal.Size = New System.Drawing.Size(974, 489)
        Me.tblPrincipal.TabIndex = 138
        '
        'tblDicaDois
        '
        Me.tblDicaDois.ColumnCount = 3
        Me.tblDicaDois.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 5.0!))
        Me.tblDicaDois.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tblDicaDois.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblDicaDois.Controls.Add(Me.lblNumDois, 1, 0)
        Me.tblDicaDois.Controls.Add(Me.lblDicaDois, 2, 0)
        Me.tblDicaDois.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tblDicaDois.Location = New System.Drawing.Point(0, 239)
        Me.tblDicaDois.Margin = New System.Windows.Forms.Padding(0)
        Me.tblDicaDois.Name = "tblDicaDois"
        Me.tblDicaDois.RowCount = 1
        Me.tblDicaDois.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblDicaDois.Size = New System.Drawing.Size(974, 40)
        Me.tblDicaDois.TabIndex = 2
        '
        'lblNumDois
        '
        Me.lblNumDois.AutoSize = True
        Me.lblNumDois.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblNumDois.Font = New System.Drawing.Font("Tahoma", 22.0!, System.Drawing.FontStyle.Bold)
        Me.lblNumDois.Location = New System.Drawing.Point(5, 0)
        Me.lblNumDois.Margin = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.lblNumDois.Name = "lblNumDois"
        Me.lblNumDois.Size = New System.Drawing.Size(27, 40)
        Me.lblNumDois.TabIndex = 0
        Me.lblNumDois.Text = "2"
        Me.lblNumDois.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDicaDois
        '
        Me.lblDicaDois.AutoSize = True
        Me.lblDicaDois.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblDicaDois.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lblDicaDois.Location = New System.Drawing.Point(38, 0)
        Me.lblDicaDois.Name = "lblDicaDois"
        Me.lblDicaDois.Size = New System.Drawing.Size(933, 40)
        Me.lblDicaDois.TabIndex = 1
        Me.lblDicaDois.Text = "Visualize abaixo o detalhamento de itens da venda selecionada"
        Me.lblDicaDois.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tblFiltros
        '
        Me.tblFiltros.ColumnCount = 13
        Me.tblFiltros.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 5.0!))
        Me.tblFiltros.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.tblFiltros.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 5.0!))
        Me.tblFiltros.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.tblFiltros.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 5.0!))
        Me.tblFiltros.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.tblFiltros.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 5.0!))
        Me.tblFiltros.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.tblFiltros.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 5.0!))
        Me.tblFiltros.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 75.0!))
        Me.tblFiltros.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 5.0!))
        Me.tblFiltros.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tblFiltros.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 64.0!))
        Me.tblFiltros.Controls.Add(Me.lblFiltroDataInicial, 1, 0)
        Me.tblFiltros.Controls.Add(Me.lblFiltroDataFinal, 3, 0)
        Me.tblFiltros.Controls.Add(Me.lblFiltroNumeroCaixa, 5, 0)
        Me.tblFiltros.Controls.Add(Me.lblFiltroNumeroDocumento, 7, 0)
        Me.tblFiltros.Controls.Add(Me.lblFiltroNomeCliente, 9, 0)
        Me.tblFiltros.Controls.Add(Me.dtpFiltroDataInicial, 1, 1)
        Me.tblFiltros.Controls.Add(Me.dtpFiltroDataFinal, 3, 1)
        Me.tblFiltros.Controls.Add(Me.txtFiltroNumeroCaixa, 5, 1)
        Me.tblFiltros.Controls.Add(Me.txtFiltroNumeroDocumento, 7, 1)
        Me.tblFiltros.Controls.Add(Me.btnBuscar, 11, 1)
        Me.tblFiltros.Controls.Add(Me.txtFiltroClientes, 9, 1)
        Me.tblFiltros.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tblFiltros.Location = New System.Drawing.Point(0, 5)
        Me.tblFiltros.Margin = New System.Windows.Forms.Padding(0)
        Me.tblFiltros.Name = "tblFiltros"
        Me.tblFiltros.RowCount = 2
        Me.tblFiltros.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 40.0!))
        Me.tblFiltros.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 60.0!))
        Me.tblFiltros.Size = New System.Drawing.Size(974, 50)
        Me.tblFiltros.TabIndex = 0
        '
        'lblFiltroDataInicial
        '
        Me.lblFiltroDataInicial.AutoSize = True
        Me.lblFiltroDataInicial.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblFiltroDataInicial.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFiltroDataInicial.Location = New System.Drawing.Point(8, 6)
        Me.lblFiltroDataInicial.Name = "lblFiltroDataInicial"
        Me.lblFiltroDataInicial.Size = New System.Drawing.Size(94, 14)
        Me.lblFiltroDataInicial.TabIndex = 0
        Me.lblFiltroDataInicial.Text = "Data Inicial"
        '
        'lblFiltroDataFinal
        '
        Me.lblFiltroDataFinal.AutoSize = True
        Me.lblFiltroDataFinal.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblFiltroDataFinal.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFiltroDataFinal.Location = New System.Drawing.Point(113, 6)
        Me.lblFiltroDataFinal.Name = "lblFiltroDataFinal"
        Me.lblFiltroDataFinal.Size = New System.Drawing.Size(94, 14)
        Me.lblFiltroDataFinal.TabIndex = 1
        Me.lblFiltroDataFinal.Text = "Data Final"
        '
        'lblFiltroNumeroCaixa
        '
        Me.lblFiltroNumeroCaixa.AutoSize = True
        Me.lblFiltroNumeroCaixa.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblFiltroNumeroCaixa.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFiltroNumeroCaixa.Location = New System.Drawing.Point(218, 6)
        Me.lblFiltroNumeroCaixa.Name = "lblFiltroNumeroCaixa"
        Me.lblFiltroNumeroCaixa.Size = New System.Drawing.Size(54, 14)
        Me.lblFiltroNumeroCaixa.TabIndex = 2
        Me.lblFiltroNumeroCaixa.Text = "Nº Caixa"
        '
        'lblFiltroNumeroDocumento
        '
        Me.lblFiltroNumeroDocumento.AutoSize = True
        Me.lblFiltroNumeroDocumento.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblFiltroNumeroDocumento.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFiltroNumeroDocumento.Location = New System.Drawing.Point(283, 6)
        Me.lblFiltroNumeroDocumento.Name = "lblFiltroNumeroDocumento"
        Me.lblFiltroNumeroDocumento.Size = New System.Drawing.Size(74, 14)
        Me.lblFiltroNumeroDocumento.TabIndex = 3
        Me.lblFiltroNumeroDocumento.Text = "Nº Doc"
        '
        'lblFiltroNomeCliente
        '
        Me.lblFiltroNomeCliente.AutoSize = True
        Me.lblFiltroNomeCliente.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblFiltroNomeCliente.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFiltroNomeCliente.Location = New System.Drawing.Point(368, 6)
        Me.lblFiltroNomeCliente.Name = "lblFiltroNomeCliente"
        Me.lblFiltroNomeCliente.Size = New System.Drawing.Size(399, 14)
        Me.lblFiltroNomeCliente.TabIndex = 5
        Me.lblFiltroNomeCliente.Text = "Nome do Cliente"
        '
        'dtpFiltroDataInicial
        '
        Me.dtpFiltroDataInicial.CalendarFont = New System.Drawing.Font("Tahoma", 8.25!)
        Me.dtpFiltroDataInicial.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dtpFiltroDataInicial.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.dtpFiltroDataInicial.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFiltroDataInicial.Location = New System.Drawing.Point(8, 23)
        Me.dtpFiltroDataInicial.Name = "dtpFiltroDataInicial"
        Me.dtpFiltroDataInicial.Size = New System.Drawing.Size(94, 21)
        Me.dtpFiltroDataInicial.TabIndex = 6
        '
        'dtpFiltroDataFinal
        '
        Me.dtpFiltroDataFinal.CalendarFont = New System.Drawing.Font("Tahoma", 8.25!)
        Me.dtpFiltroDataFinal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dtpFiltroDataFinal.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.dtpFiltroDataFinal.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFiltroDataFinal.Location = New System.Drawing.Point(113, 23)
        Me.dtpFiltroDataFinal.Name = "dtpFiltroDataFinal"
        Me.dtpFiltroDataFinal.Size = New System.Drawing.Size(94, 21)
        Me.dtpFiltroDataFinal.TabIndex = 7
        '
        'txtFiltroNumeroCaixa
        '
        Me.txtFiltroNumeroCaixa.AllowComma = False
        Me.txtFiltroNumeroCaixa.CurrencyDigits = 2
        Me.txtFiltroNumeroCaixa.DefaultValue = Nothing
        Me.txtFiltroNumeroCaixa.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtFiltroNumeroCaixa.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.txtFiltroNumeroCaixa.Location = New System.Drawing.Point(218, 23)
        Me.txtFiltroNumeroCaixa.MaxLength = 10
        Me.txtFiltroNumeroCaixa.Name = "txtFiltroNumeroCaixa"
        Me.txtFiltroNumeroCaixa.Size = New System.Drawing.Size(54, 21)
        Me.txtFiltroNumeroCaixa.TabIndex = 8
        Me.txtFiltroNumeroCaixa.TypeMasked = CalraRio.Mireria.NumberTextBox.TypeMasked_Enum.Number
        '
        'txtFiltroNumeroDocumento
        '
        Me.txtFiltroNumeroDocumento.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtFiltroNumeroDocumento.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.txtFiltroNumeroDocumento.Location = New System.Drawing.Point(283, 23)
        Me.txtFiltroNumeroDocumento.Name = "txtFiltroNumeroDocumento"
        Me.txtFiltroNumeroDocumento.Size = New System.Drawing.Size(74, 21)
        Me.txtFiltroNumeroDocumento.TabIndex = 9
        '
        'btnBuscar
        '
        Me.btnBuscar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnBuscar.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.btnBuscar.Location = New System.Drawing.Point(778, 20)
        Me.btnBuscar.Margin = New System.Windows.Forms.Padding(3, 0, 3, 6)
        Me.btnBuscar.Name = "btnBuscar"
        Me.btnBuscar.Size = New System.Drawing.Size(129, 24)
        Me.btnBuscar.TabIndex = 11
        Me.btnBuscar.Text = "Buscar"
        Me.btnBuscar.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnBuscar.UseVisualStyleBackColor = True
        '
        'txtFiltroClientes
        '
        Me.txtFiltroClientes.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.txtFiltroClientes.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.txtFiltroClientes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtFiltroClientes.Location = New System.Drawing.Point(368, 23)
        Me.txtFiltroClientes.Name = "txtFiltroClientes"
        Me.txtFiltroClientes.Size = New System.Drawing.Size(399, 20)
        Me.txtFiltroClientes.TabIndex = 12
        '
        'tblDicaUm
        '
        Me.tblDicaUm.ColumnCount = 3
        Me.tblDicaUm.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 5.0!))
        Me.tblDicaUm.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tblDicaUm.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblDicaUm.Controls.Add(Me.lblNumUm, 1, 0)
        Me.tblDicaUm.Controls.Add(Me.lblDicaUm, 2, 0)
        Me.tblDicaUm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tblDicaUm.Location = New System.Drawing.Point(0, 60)
        Me.tblDicaUm.Margin = New System.Windows.Forms.Padding(0)
        Me.tblDicaUm.Name = "tblDicaUm"
        Me.tblDicaUm.RowCount = 1
        Me.tblDicaUm.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblDicaUm.Size = New System.Drawing.Size(974, 40)
        Me.tblDicaUm.TabIndex = 1
        '
        'lblNumUm
        '
        Me.lblNumUm.AutoSize = True
        Me.lblNumUm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblNumUm.Font = New System.Drawing.Font("Tahoma", 22.0!, System.Drawing.FontStyle.Bold)
        Me.lblNumUm.Location = New System.Drawing.Point(5, 0)
        Me.lblNumUm.Margin = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.lblNumUm.Name = "lblNumUm"
        Me.lblNumUm.Size = New System.Drawing.Size(27, 40)
        Me.lblNumUm.TabIndex = 0
        Me.lblNumUm.Text = "1"
        Me.lblNumUm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDicaUm
        '
        Me.lblDicaUm.AutoSize = True
        Me.lblDicaUm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblDicaUm.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lblDicaUm.Location = New System.Drawing.Point(38, 0)
        Me.lblDicaUm.Name = "lblDicaUm"
        Me.lblDicaUm.Size = New System.Drawing.Size(933, 40)
        Me.lblDicaUm.TabIndex = 1
        Me.lblDicaUm.Text = "Selecione a venda que deseja recuperar"
        Me.lblDicaUm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 180.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 180.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.btnCancelar, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnConfirmar, 2, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(3, 421)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 65.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(968, 65)
        Me.TableLayoutPanel1.TabIndex = 3
        '
        'btnCancelar
        '
        Me.btnCancelar.BackColor = System.Drawing.Color.Red
        Me.btnCancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancelar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnCancelar.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.btnCancelar.FlatAppearance.BorderSize = 0
        Me.btnCancelar.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(78, Byte), Integer), CType(CType(50, Byte), Integer))
        Me.btnCancelar.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Red
        Me.btnCancelar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnCancelar.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.btnCancelar.ForeColor = System.Drawing.Color.White
        Me.btnCancelar.Location = New System.Drawing.Point(611, 8)
        Me.btnCancelar.Margin = New System.Windows.Forms.Padding(3, 8, 5, 8)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(172, 49)
        Me.btnCancelar.TabIndex = 13
        Me.btnCancelar.Text = "ESC - Cancelar"
        Me.btnCancelar.UseVisualStyleBackColor = False
        '
        'btnConfirmar
        '
        Me.btnConfirmar.BackColor = System.Drawing.Color.Green
        Me.btnConfirmar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnConfirmar.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.btnConfirmar.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(88, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(110, Byte), Integer))
        Me.btnConfirmar.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Green
        Me.btnConfirmar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnConfirmar.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.btnConfirmar.ForeColor = System.Drawing.Color.White
        Me.btnConfirmar.Location = New System.Drawing.Point(793, 8)
        Me.btnConfirmar.Margin = New System.Windows.Forms.Padding(5, 8, 3, 8)
        Me.btnConfirmar.Name = "btnConfirmar"
        Me.btnConfirmar.Size = New System.Drawing.Size(172, 49)
        Me.btnConfirmar.TabIndex = 12
        Me.btnConfirmar.Text = "F3 - Confirmar"
        Me.btnConfirmar.UseVisualStyleBackColor = False
        '
        'dtgPedidos
        '
        Me.dtgPedidos.AllowUserToAddRows = False
        Me.dtgPedidos.AllowUserToDeleteRows = False
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dtgPedidos.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle9
        Me.dtgPedidos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dtgPedidos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Pedido, Me.NumeroCaixa, Me.NumeroDocumento, Me.DataEmissao, Me.NomeCliente, Me.Total})
        Me.dtgPedidos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dtgPedidos.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dtgPedidos.Location = New System.Drawing.Point(3, 103)
        Me.dtgPedidos.MultiSelect = False
        Me.dtgPedidos.Name = "dtgPedidos"
        Me.dtgPedidos.ReadOnly = True
        Me.dtgPedidos.RowHeadersVisible = False
        Me.dtgPedidos.Size = New System.Drawing.Size(968, 133)
        Me.dtgPedidos.TabIndex = 4
        '
        'Pedido
        '
        Me.Pedido.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.Pedido.Frozen = True
        Me.Pedido.HeaderText = "Pedido"
        Me.Pedido.Name = "Pedido"
        Me.Pedido.ReadOnly = True
        Me.Pedido.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Pedido.Width = 70
        '
        'NumeroCaixa
        '
        Me.NumeroCaixa.Frozen = True
        Me.NumeroCaixa.HeaderText = "Nº Caixa"
        Me.NumeroCaixa.Name = "NumeroCaixa"
        Me.NumeroCaixa.ReadOnly = True
        Me.NumeroCaixa.Width = 80
        '
        'NumeroDocumento
        '
        Me.NumeroDocumento.Frozen = True
        Me.NumeroDocumento.HeaderText = "Nº Doc"
        Me.NumeroDocumento.Name = "NumeroDocumento"
        Me.NumeroDocumento.ReadOnly = True
        Me.NumeroDocumento.Width = 70
        '
        'DataEmissao
        '
        Me.DataEmissao.Frozen = True
        Me.DataEmissao.HeaderText = "Data Emissão"
        Me.DataEmissao.Name = "DataEmissao"
        Me.DataEmissao.ReadOnly = True
        Me.DataEmissao.Width = 120
        '
        'NomeCliente
        '
        Me.NomeCliente.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.NomeCliente.HeaderText = "Nome do Cliente"
        Me.NomeCliente.Name = "NomeCliente"
        Me.NomeCliente.ReadOnly = True
        '
        'Total
        '
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Total.DefaultCellStyle = DataGridViewCellStyle10
        Me.Total.HeaderText = "Total R$"
        Me.Total.MinimumWidth = 79
        Me.Total.Name = "Total"
        Me.Total.ReadOnly = True
        Me.Total.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Total.Visible = False
        Me.Total.Width = 79
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 3
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 180.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 180.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.dtgPedidoItens, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lblTotalQuantidadeItens, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.lblValorTotalItens, 2, 1)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 279)
        Me.TableLayoutPanel2.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 2
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 84.9624!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 15.03759!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(968, 139)
        Me.TableLayoutPanel2.TabIndex = 5
        '
        'dtgPedidoItens
        '
        Me.dtgPedidoItens.AllowUserToAddRows = False
        Me.dtgPedidoItens.AllowUserToDeleteRows = False
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dtgPedidoItens.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dtgPedidoItens.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dtgPedidoItens.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ID, Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn3, Me.DataGridViewTextBoxColumn4, Me.DataGridViewTextBoxColumn5, Me.DataGridViewTextBoxColumn6, Me.Desconto, Me.TotalItem})
        Me.TableLayoutPanel2.SetColumnSpan(Me.dtgPedidoItens, 3)
        Me.dtgPedidoItens.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dtgPedidoItens.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dtgPedidoItens.Location = New System.Drawing.Point(3, 3)
        Me.dtgPedidoItens.MultiSelect = False
        Me.dtgPedidoItens.Name = "dtgPedidoItens"
        Me.dtgPedidoItens.ReadOnly = True
        Me.dtgPedidoItens.RowHeadersVisible = False
        Me.dtgPedidoItens.Size = New System.Drawing.Size(962, 112)
        Me.dtgPedidoItens.TabIndex = 6
        '
        'ID
        '
        Me.ID.Frozen = True
        Me.ID.HeaderText = "ID"
        Me.ID.Name = "ID"
        Me.ID.ReadOnly = True
        Me.ID.Visible = False
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.DataGridViewTextBoxColumn1.Frozen = True
        Me.DataGridViewTextBoxColumn1.HeaderText = "Item"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Visible = False
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.DataGridViewTextBoxColumn2.Frozen = True
        Me.DataGridViewTextBoxColumn2.HeaderText = "Código"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        Me.DataGridViewTextBoxColumn2.Width = 70
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DataGridViewTextBoxColumn3.DefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridViewTextBoxColumn3.HeaderText = "Descrição"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.HeaderText = "Unidade"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        Me.DataGridViewTextBoxColumn4.Width = 80
        '
        'DataGridViewTextBoxColumn5
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DataGridViewTextBoxColumn5.DefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridViewTextBoxColumn5.HeaderText = "Quantidade"
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.ReadOnly = True
        Me.DataGridViewTextBoxColumn5.Width = 80
        '
        'DataGridViewTextBoxColumn6
        '
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn6.DefaultCellStyle = DataGridViewCellStyle4
        Me.DataGridViewTextBoxColumn6.HeaderText = "Preço Unit (R$)"
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.ReadOnly = True
        Me.DataGridViewTextBoxColumn6.Width = 120
        '
        'Desconto
        '
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Desconto.DefaultCellStyle = DataGridViewCellStyle5
        Me.Desconto.HeaderText = "Desconto (R$)"
        Me.Desconto.Name = "Desconto"
        Me.Desconto.ReadOnly = True
        Me.Desconto.Width = 115
        '
        'TotalItem
        '
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.TotalItem.DefaultCellStyle = DataGridViewCellStyle6
        Me.TotalItem.HeaderText = "Total (R$)"
        Me.TotalItem.Name = "TotalItem"
        Me.TotalItem.ReadOnly = True
        '
        'lblTotalQuantidadeItens
        '
        Me.lblTotalQuantidadeItens.AutoSize = True
        Me.lblTotalQuantidadeItens.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblTotalQuantidadeItens.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lblTotalQuantidadeItens.Location = New System.Drawing.Point(722, 118)
        Me.lblTotalQuantidadeItens.Name = "lblTotalQuantidadeItens"
        Me.lblTotalQuantidadeItens.Size = New System.Drawing.Size(63, 21)
        Me.lblTotalQuantidadeItens.TabIndex = 7
        Me.lblTotalQuantidadeItens.Text = "Itens: 0"
        '
        'lblValorTotalItens
        '
        Me.lblValorTotalItens.AutoSize = True
        Me.lblValorTotalItens.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblValorTotalItens.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lblValorTotalItens.Location = New System.Drawing.Point(882, 118)
        Me.lblValorTotalItens.Name = "lblValorTotalItens"
        Me.lblValorTotalItens.Size = New System.Drawing.Size(83, 21)
        Me.lblValorTotalItens.TabIndex = 8
        Me.lblValorTotalItens.Text = "Total: 0,00"
        '
        'mnuPedidoSelecionado
        '
        Me.mnuPedidoSelecionado.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ReimprimirToolStripMenuItem})
        Me.mnuPedidoSelecionado.Name = "mnuPedidoSelecionado"
        Me.mnuPedidoSelecionado.Size = New System.Drawing.Size(134, 26)
        '
        'ReimprimirToolStripMenuItem
        '
        Me.ReimprimirToolStripMenuItem.Name = "ReimprimirToolStripMenuItem"
        Me.ReimprimirToolStripMenuItem.Size = New System.Drawing.Size(133, 22)
        Me.ReimprimirToolStripMenuItem.Text = "Reimprimir"
        '
        'DataGridViewTextBoxColumn7
        '
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DataGridViewTextBoxColumn7.DefaultCellStyle = DataGridViewCellStyle7
        Me.DataGridViewTextBoxColumn7.HeaderText = "Desconto (R$)"
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.ReadOnly = True
        Me.DataGridViewTextBoxColumn7.Width = 115
        '
        'DataGridViewTextBoxColumn8
        '
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DataGridViewTextBoxColumn8.DefaultCellStyle = DataGridViewCellStyle8
        Me.DataGridViewTextBoxColumn8.HeaderText = "Total (R$)"
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        Me.DataGridViewTextBoxColumn8.ReadOnly = True
        Me.DataGridViewTextBoxColumn8.Width = 115
        '
        'DataGridViewTextBoxColumn9
        '
        Me.DataGridViewTextBoxColumn9.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DataGridViewTextBoxColumn9.DefaultCellStyle = DataGridViewCellStyle11
        Me.DataGridViewTextBoxColumn9.Frozen = True
        Me.DataGridViewTextBoxColumn9.HeaderText = "Pedido"
        Me.DataGridViewTextBoxColumn9.Name = "DataGridViewTextBoxColumn9"
        Me.DataGridViewTextBoxColumn9.ReadOnly = True
        '
        'DataGridViewTextBoxColumn10
        '
        Me.DataGridViewTextBoxColumn10.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.DataGridViewTextBoxColumn10.Frozen = True
        Me.DataGridViewTextBoxColumn10.HeaderText = "Nº Caixa"
        Me.DataGridViewTextBoxColumn10.Name = "DataGridViewTextBoxColumn10"
        Me.DataGridViewTextBoxColumn10.ReadOnly = True
        Me.DataGridViewTextBoxColumn10.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'DataGridViewTextBoxColumn11
        '
        Me.DataGridViewTextBoxColumn11.Frozen = True
        Me.DataGridViewTextBoxColumn11.HeaderText = "Nº Doc"
        Me.DataGridViewTextBoxColumn11.Name = "DataGridViewTextBoxColumn11"
        Me.DataGridViewTextBoxColumn11.ReadOnly = True
        Me.DataGridViewTextBoxColumn11.Width = 70
        '
        'DataGridViewTextBoxColumn12
        '
        Me.DataGridViewTextBoxColumn12.Frozen = True
        Me.DataGridViewTextBoxColumn12.HeaderText = "Data Emissão"
        Me.DataGridViewTextBoxColumn12.Name = "DataGridViewTextBoxColumn12"
        Me.DataGridViewTextBoxColumn12.ReadOnly = True
        Me.DataGridViewTextBoxColumn12.Width = 120
        '
        'DataGridViewTextBoxColumn13
        '
        Me.DataGridViewTextBoxColumn13.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn13.Frozen = True
        Me.DataGridViewTextBoxColumn13.HeaderText = "Nome do Cliente"
        Me.DataGridViewTextBoxColumn13.Name = "DataGridViewTextBoxColumn13"
        Me.DataGridViewTextBoxColumn13.ReadOnly = True
        '
        'DataGridViewTextBoxColumn14
        '
        Me.DataGridViewTextBoxColumn14.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn14.HeaderText = "Total R$"
        Me.DataGridViewTextBoxColumn14.Name = "DataGridViewTextBoxColumn14"
        Me.DataGridViewTextBoxColumn14.ReadOnly = True
        '
        'DataGridViewTextBoxColumn15
        '
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DataGridViewTextBoxColumn15.DefaultCellStyle = DataGridViewCellStyle12
        Me.DataGridViewTextBoxColumn15.HeaderText = "Total R$"
        Me.DataGridViewTextBoxColumn15.MinimumWidth = 79
        Me.DataGridViewTextBoxColumn15.Name = "DataGridViewTextBoxColumn15"
        Me.DataGridViewTextBoxColumn15.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn15.Width = 79
        '
        'frmVendaRecuperar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.CancelButton = Me.btnCancelar
        Me.ClientSize = New System.Drawing.Size(976, 530)
        Me.Controls.Add(Me.tblPrincipal)
        Me.Controls.Add(Me.barraTitulo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmVendaRecuperar"
        Me.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Recuperar Venda"
        Me.tblPrincipal.ResumeLayout(False)
        Me.tblDicaDois.ResumeLayout(False)
        Me.tblDicaDois.PerformLayout()
        Me.tblFiltros.ResumeLayout(False)
        Me.tblFiltros.PerformLayout()
        Me.tblDicaUm.ResumeLayout(False)
        Me.tblDicaUm.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.dtgPedidos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        CType(Me.dtgPedidoItens, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mnuPedidoSelecionado.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents barraTitulo As Alrarel.BarraDeTitulo.BarraTitulo
    Friend WithEvents tblPrincipal As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents tblFiltros As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblFiltroDataInicial As System.Windows.Forms.Label
    Friend WithEvents lblFiltroDataFinal As System.Windows.Forms.Label
    Friend WithEvents lblFiltroNumeroCaixa As System.Windows.Forms.Label
    Friend WithEvents lblFiltroNumeroDocumento As System.Windows.Forms.Label
    Friend WithEvents lblFiltroNomeCliente As System.Windows.Forms.Label
    Friend WithEvents dtpFiltroDataInicial As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpFiltroDataFinal As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtFiltroNumeroCaixa As CalraRio.Mireria.NumberTextBox
    Friend WithEvents txtFiltroNumeroDocumento As System.Windows.Forms.TextBox
    Friend WithEvents btnBuscar As System.Windows.Forms.Button
    Friend WithEvents tblDicaUm As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblNumUm As System.Windows.Forms.Label
    Friend WithEvents lblDicaUm As System.Windows.Forms.Label
    Friend WithEvents tblDicaDois As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblNumDois As System.Windows.Forms.Label
    Friend WithEvents lblDicaDois As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
    Friend WithEvents btnConfirmar As System.Windows.Forms.Button
    Friend WithEvents dtgPedidos As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewTextBoxColumn7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn10 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn11 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn12 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn13 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn14 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents txtFiltroClientes As System.Windows.Forms.TextBox
    Friend WithEvents DataGridViewTextBoxColumn15 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents mnuPedidoSelecionado As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ReimprimirToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents dtgPedidoItens As System.Windows.Forms.DataGridView
    Friend WithEvents lblTotalQuantidadeItens As System.Windows.Forms.Label
    Friend WithEvents lblValorTotalItens As System.Windows.Forms.Label
    Friend WithEvents Pedido As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NumeroCaixa As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NumeroDocumento As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataEmissao As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NomeCliente As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Total As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Desconto As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TotalItem As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
