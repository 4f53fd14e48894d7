Namespace KDS
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKDSConfig
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmKDSConfig))
        Me.tblLayoutMain = New System.Windows.Forms.TableLayoutPanel()
        Me.btnSalvar = New System.Windows.Forms.Button()
        Me.barraTitulo = New Alrarel.BarraDeTitulo.BarraTitulo()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblExibirNomeCliente = New System.Windows.Forms.Label()
        Me.cboSegundosParaAtualizacaoDoPainel = New System.Windows.Forms.ComboBox()
        Me.chkExibirNomeCliente = New JCS.ToggleSwitch()
        Me.lblSegundosParaAtualizacaoDoPainel = New System.Windows.Forms.Label()
        Me.lblExibirOrigemPedido = New System.Windows.Forms.Label()
        Me.chkAtualizacaoAutomaticaDoPainel = New JCS.ToggleSwitch()
        Me.chkExibirOrigemPedido = New JCS.ToggleSwitch()
        Me.lblAtualizacaoAutomaticaDoPainel = New System.Windows.Forms.Label()
        Me.lblLayoutTiles = New System.Windows.Forms.Label()
        Me.chkHabilitarBipe = New JCS.ToggleSwitch()
        Me.cboLayoutTiles = New System.Windows.Forms.ComboBox()
        Me.lblHabilitarBipe = New System.Windows.Forms.Label()
        Me.lblPainelKDS = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.chkMarcarTodosSetores = New JCS.ToggleSwitch()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.dgvPainelKDS = New System.Windows.Forms.DataGridView()
        Me.tblLayoutMain.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.dgvPainelKDS, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tblLayoutMain
        '
        Me.tblLayoutMain.BackColor = System.Drawing.Color.White
        Me.tblLayoutMain.ColumnCount = 1
        Me.tblLayoutMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblLayoutMain.Controls.Add(Me.btnSalvar, 0, 2)
        Me.tblLayoutMain.Controls.Add(Me.barraTitulo, 0, 0)
        Me.tblLayoutMain.Controls.Add(Me.Panel1, 0, 1)
        Me.tblLayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tblLayoutMain.Location = New System.Drawing.Point(1, 0)
        Me.tblLayoutMain.Name = "tblLayoutMain"
        Me.tblLayoutMain.RowCount = 3
        Me.tblLayoutMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.tblLayoutMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblLayoutMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.tblLayoutMain.Size = New System.Drawing.Size(356, 419)
        Me.tblLayoutMain.TabIndex = 0
        '
        'btnSalvar
        '
        Me.btnSalvar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnSalvar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSalvar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSalvar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSalvar.Location = New System.Drawing.Point(213, 369)
        Me.btnSalvar.Margin = New System.Windows.Forms.Padding(3, 10, 3, 3)
        Me.btnSalvar.Name = "btnSalvar"
        Me.btnSalvar.Size = New System.Drawing.Size(140, 47)
        Me.btnSalvar.TabIndex = 140
        Me.btnSalvar.Text = "Salvar"
        Me.btnSalvar.UseVisualStyleBackColor = True
        '
        'barraTitulo
        '
        Me.barraTitulo.BackColor = System.Drawing.Color.Black
        Me.barraTitulo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.barraTitulo.DragForm = Me
        Me.barraTitulo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barraTitulo.ForeColor = System.Drawing.Color.Black
        Me.barraTitulo.Icone = Nothing
        Me.barraTitulo.IdAjuda = ""
        Me.barraTitulo.IdVideo = ""
        Me.barraTitulo.Location = New System.Drawing.Point(0, 0)
        Me.barraTitulo.Margin = New System.Windows.Forms.Padding(0)
        Me.barraTitulo.MinimumSize = New System.Drawing.Size(0, 38)
        Me.barraTitulo.Name = "barraTitulo"
        Me.barraTitulo.Padding = New System.Windows.Forms.Padding(1)
        Me.barraTitulo.Size = New System.Drawing.Size(356, 40)
        Me.barraTitulo.TabIndex = 139
        Me.barraTitulo.Titulo = "KDS - Configurações"
        Me.barraTitulo.TituloVideo = ""
        Me.barraTitulo.VisibleAjuda = Alrarel.BarraDeTitulo.ViewOptions.Visivel
        Me.barraTitulo.VisibleFechar = True
        Me.barraTitulo.VisibleIcone = True
        Me.barraTitulo.VisibleMaximizar = False
        Me.barraTitulo.VisibleVideo = Alrarel.BarraDeTitulo.ViewOptions.Visivel
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.TableLayoutPanel2)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(3, 43)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(350, 313)
        Me.Panel1.TabIndex = 141
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 3
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 137.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 140.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.lblExibirNomeCliente, 0, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.cboSegundosParaAtualizacaoDoPainel, 2, 13)
        Me.TableLayoutPanel2.Controls.Add(Me.chkExibirNomeCliente, 2, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.lblSegundosParaAtualizacaoDoPainel, 0, 13)
        Me.TableLayoutPanel2.Controls.Add(Me.lblExibirOrigemPedido, 0, 5)
        Me.TableLayoutPanel2.Controls.Add(Me.chkAtualizacaoAutomaticaDoPainel, 2, 11)
        Me.TableLayoutPanel2.Controls.Add(Me.chkExibirOrigemPedido, 2, 5)
        Me.TableLayoutPanel2.Controls.Add(Me.lblAtualizacaoAutomaticaDoPainel, 0, 11)
        Me.TableLayoutPanel2.Controls.Add(Me.lblLayoutTiles, 0, 7)
        Me.TableLayoutPanel2.Controls.Add(Me.chkHabilitarBipe, 2, 9)
        Me.TableLayoutPanel2.Controls.Add(Me.cboLayoutTiles, 2, 7)
        Me.TableLayoutPanel2.Controls.Add(Me.lblHabilitarBipe, 0, 9)
        Me.TableLayoutPanel2.Controls.Add(Me.lblPainelKDS, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.Panel2, 1, 1)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 15
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 5.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 90.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 5.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 5.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 5.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 5.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 5.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 5.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(350, 313)
        Me.TableLayoutPanel2.TabIndex = 30
        '
        'lblExibirNomeCliente
        '
        Me.lblExibirNomeCliente.AutoSize = True
        Me.TableLayoutPanel2.SetColumnSpan(Me.lblExibirNomeCliente, 2)
        Me.lblExibirNomeCliente.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblExibirNomeCliente.ForeColor = System.Drawing.Color.Black
        Me.lblExibirNomeCliente.Location = New System.Drawing.Point(3, 100)
        Me.lblExibirNomeCliente.Name = "lblExibirNomeCliente"
        Me.lblExibirNomeCliente.Size = New System.Drawing.Size(143, 30)
        Me.lblExibirNomeCliente.TabIndex = 16
        Me.lblExibirNomeCliente.Text = "Exibição do nome do cliente:"
        Me.lblExibirNomeCliente.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboSegundosParaAtualizacaoDoPainel
        '
        Me.cboSegundosParaAtualizacaoDoPainel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cboSegundosParaAtualizacaoDoPainel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSegundosParaAtualizacaoDoPainel.FormattingEnabled = True
        Me.cboSegundosParaAtualizacaoDoPainel.Items.AddRange(New Object() {"5", "10", "20", "30"})
        Me.cboSegundosParaAtualizacaoDoPainel.Location = New System.Drawing.Point(213, 278)
        Me.cboSegundosParaAtualizacaoDoPainel.Name = "cboSegundosParaAtualizacaoDoPainel"
        Me.cboSegundosParaAtualizacaoDoPainel.Size = New System.Drawing.Size(134, 21)
        Me.cboSegundosParaAtualizacaoDoPainel.TabIndex = 29
        Me.cboSegundosParaAtualizacaoDoPainel.Visible = False
        '
        'chkExibirNomeCliente
        '
        Me.chkExibirNomeCliente.Dock = System.Windows.Forms.DockStyle.Right
        Me.chkExibirNomeCliente.Location = New System.Drawing.Point(302, 103)
        Me.chkExibirNomeCliente.Name = "chkExibirNomeCliente"
        Me.chkExibirNomeCliente.OffFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkExibirNomeCliente.OnFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkExibirNomeCliente.Size = New System.Drawing.Size(45, 24)
        Me.chkExibirNomeCliente.Style = JCS.ToggleSwitch.ToggleSwitchStyle.IOS5
        Me.chkExibirNomeCliente.TabIndex = 24
        Me.chkExibirNomeCliente.UseAnimation = False
        '
        'lblSegundosParaAtualizacaoDoPainel
        '
        Me.lblSegundosParaAtualizacaoDoPainel.AutoSize = True
        Me.TableLayoutPanel2.SetColumnSpan(Me.lblSegundosParaAtualizacaoDoPainel, 2)
        Me.lblSegundosParaAtualizacaoDoPainel.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblSegundosParaAtualizacaoDoPainel.ForeColor = System.Drawing.Color.Black
        Me.lblSegundosParaAtualizacaoDoPainel.Location = New System.Drawing.Point(3, 275)
        Me.lblSegundosParaAtualizacaoDoPainel.Name = "lblSegundosParaAtualizacaoDoPainel"
        Me.lblSegundosParaAtualizacaoDoPainel.Size = New System.Drawing.Size(171, 30)
        Me.lblSegundosParaAtualizacaoDoPainel.TabIndex = 28
        Me.lblSegundosParaAtualizacaoDoPainel.Text = "Atualização painel (em segundos):"
        Me.lblSegundosParaAtualizacaoDoPainel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblSegundosParaAtualizacaoDoPainel.Visible = False
        '
        'lblExibirOrigemPedido
        '
        Me.lblExibirOrigemPedido.AutoSize = True
        Me.TableLayoutPanel2.SetColumnSpan(Me.lblExibirOrigemPedido, 2)
        Me.lblExibirOrigemPedido.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblExibirOrigemPedido.ForeColor = System.Drawing.Color.Black
        Me.lblExibirOrigemPedido.Location = New System.Drawing.Point(3, 135)
        Me.lblExibirOrigemPedido.Name = "lblExibirOrigemPedido"
        Me.lblExibirOrigemPedido.Size = New System.Drawing.Size(131, 30)
        Me.lblExibirOrigemPedido.TabIndex = 18
        Me.lblExibirOrigemPedido.Text = "Exibir a origem do pedido:"
        Me.lblExibirOrigemPedido.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkAtualizacaoAutomaticaDoPainel
        '
        Me.chkAtualizacaoAutomaticaDoPainel.Dock = System.Windows.Forms.DockStyle.Right
        Me.chkAtualizacaoAutomaticaDoPainel.Location = New System.Drawing.Point(302, 243)
        Me.chkAtualizacaoAutomaticaDoPainel.Name = "chkAtualizacaoAutomaticaDoPainel"
        Me.chkAtualizacaoAutomaticaDoPainel.OffFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAtualizacaoAutomaticaDoPainel.OnFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAtualizacaoAutomaticaDoPainel.Size = New System.Drawing.Size(45, 24)
        Me.chkAtualizacaoAutomaticaDoPainel.Style = JCS.ToggleSwitch.ToggleSwitchStyle.IOS5
        Me.chkAtualizacaoAutomaticaDoPainel.TabIndex = 26
        Me.chkAtualizacaoAutomaticaDoPainel.UseAnimation = False
        '
        'chkExibirOrigemPedido
        '
        Me.chkExibirOrigemPedido.Dock = System.Windows.Forms.DockStyle.Right
        Me.chkExibirOrigemPedido.Location = New System.Drawing.Point(302, 138)
        Me.chkExibirOrigemPedido.Name = "chkExibirOrigemPedido"
        Me.chkExibirOrigemPedido.OffFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkExibirOrigemPedido.OnFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkExibirOrigemPedido.Size = New System.Drawing.Size(45, 24)
        Me.chkExibirOrigemPedido.Style = JCS.ToggleSwitch.ToggleSwitchStyle.IOS5
        Me.chkExibirOrigemPedido.TabIndex = 25
        Me.chkExibirOrigemPedido.UseAnimation = False
        '
        'lblAtualizacaoAutomaticaDoPainel
        '
        Me.lblAtualizacaoAutomaticaDoPainel.AutoSize = True
        Me.TableLayoutPanel2.SetColumnSpan(Me.lblAtualizacaoAutomaticaDoPainel, 2)
        Me.lblAtualizacaoAutomaticaDoPainel.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblAtualizacaoAutomaticaDoPainel.ForeColor = System.Drawing.Color.Black
        Me.lblAtualizacaoAutomaticaDoPainel.Location = New System.Drawing.Point(3, 240)
        Me.lblAtualizacaoAutomaticaDoPainel.Name = "lblAtualizacaoAutomaticaDoPainel"
        Me.lblAtualizacaoAutomaticaDoPainel.Size = New System.Drawing.Size(168, 30)
        Me.lblAtualizacaoAutomaticaDoPainel.TabIndex = 27
        Me.lblAtualizacaoAutomaticaDoPainel.Text = "Atualização automática do painel:"
        Me.lblAtualizacaoAutomaticaDoPainel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblLayoutTiles
        '
        Me.lblLayoutTiles.AutoSize = True
        Me.TableLayoutPanel2.SetColumnSpan(Me.lblLayoutTiles, 2)
        Me.lblLayoutTiles.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblLayoutTiles.ForeColor = System.Drawing.Color.Black
        Me.lblLayoutTiles.Location = New System.Drawing.Point(3, 170)
        Me.lblLayoutTiles.Name = "lblLayoutTiles"
        Me.lblLayoutTiles.Size = New System.Drawing.Size(120, 30)
        Me.lblLayoutTiles.TabIndex = 20
        Me.lblLayoutTiles.Text = "Layout do painel (tiles):"
        Me.lblLayoutTiles.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkHabilitarBipe
        '
        Me.chkHabilitarBipe.Dock = System.Windows.Forms.DockStyle.Right
        Me.chkHabilitarBipe.Location = New System.Drawing.Point(302, 208)
        Me.chkHabilitarBipe.Name = "chkHabilitarBipe"
        Me.chkHabilitarBipe.OffFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkHabilitarBipe.OnFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkHabilitarBipe.Size = New System.Drawing.Size(45, 24)
        Me.chkHabilitarBipe.Style = JCS.ToggleSwitch.ToggleSwitchStyle.IOS5
        Me.chkHabilitarBipe.TabIndex = 22
        Me.chkHabilitarBipe.UseAnimation = False
        '
        'cboLayoutTiles
        '
        Me.cboLayoutTiles.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cboLayoutTiles.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLayoutTiles.FormattingEnabled = True
        Me.cboLayoutTiles.Items.AddRange(New Object() {"6", "8", "10"})
        Me.cboLayoutTiles.Location = New System.Drawing.Point(213, 173)
        Me.cboLayoutTiles.Name = "cboLayoutTiles"
        Me.cboLayoutTiles.Size = New System.Drawing.Size(134, 21)
        Me.cboLayoutTiles.TabIndex = 21
        '
        'lblHabilitarBipe
        '
        Me.lblHabilitarBipe.AutoSize = True
        Me.TableLayoutPanel2.SetColumnSpan(Me.lblHabilitarBipe, 2)
        Me.lblHabilitarBipe.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblHabilitarBipe.ForeColor = System.Drawing.Color.Black
        Me.lblHabilitarBipe.Location = New System.Drawing.Point(3, 205)
        Me.lblHabilitarBipe.Name = "lblHabilitarBipe"
        Me.lblHabilitarBipe.Size = New System.Drawing.Size(73, 30)
        Me.lblHabilitarBipe.TabIndex = 23
        Me.lblHabilitarBipe.Text = "Habilitar bipe:"
        Me.lblHabilitarBipe.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblPainelKDS
        '
        Me.lblPainelKDS.AutoSize = True
        Me.lblPainelKDS.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblPainelKDS.Location = New System.Drawing.Point(3, 5)
        Me.lblPainelKDS.Name = "lblPainelKDS"
        Me.lblPainelKDS.Size = New System.Drawing.Size(61, 90)
        Me.lblPainelKDS.TabIndex = 30
        Me.lblPainelKDS.Text = "Painel KDS:"
        '
        'Panel2
        '
        Me.TableLayoutPanel2.SetColumnSpan(Me.Panel2, 2)
        Me.Panel2.Controls.Add(Me.chkMarcarTodosSetores)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Controls.Add(Me.dgvPainelKDS)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(73, 5)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(277, 90)
        Me.Panel2.TabIndex = 32
        '
        'chkMarcarTodosSetores
        '
        Me.chkMarcarTodosSetores.Location = New System.Drawing.Point(76, 0)
        Me.chkMarcarTodosSetores.Name = "chkMarcarTodosSetores"
        Me.chkMarcarTodosSetores.OffFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkMarcarTodosSetores.OnFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkMarcarTodosSetores.Size = New System.Drawing.Size(33, 15)
        Me.chkMarcarTodosSetores.Style = JCS.ToggleSwitch.ToggleSwitchStyle.IOS5
        Me.chkMarcarTodosSetores.TabIndex = 33
        Me.chkMarcarTodosSetores.UseAnimation = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Margin = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(74, 13)
        Me.Label1.TabIndex = 32
        Me.Label1.Text = "Marcar todos:"
        '
        'dgvPainelKDS
        '
        Me.dgvPainelKDS.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvPainelKDS.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvPainelKDS.Location = New System.Drawing.Point(2, 16)
        Me.dgvPainelKDS.Name = "dgvPainelKDS"
        Me.dgvPainelKDS.Size = New System.Drawing.Size(275, 74)
        Me.dgvPainelKDS.TabIndex = 31
        '
        'frmKDSConfig
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(358, 420)
        Me.Controls.Add(Me.tblLayoutMain)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmKDSConfig"
        Me.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmKDSConfig"
        Me.tblLayoutMain.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.dgvPainelKDS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents tblLayoutMain As TableLayoutPanel
    Friend WithEvents barraTitulo As Alrarel.BarraDeTitulo.BarraTitulo
    Friend WithEvents btnSalvar As Button
    Friend WithEvents Panel1 As Panel
    Friend WithEvents lblExibirOrigemPedido As Label
    Friend WithEvents lblExibirNomeCliente As Label
    Friend WithEvents cboLayoutTiles As ComboBox
    Friend WithEvents lblLayoutTiles As Label
    Friend WithEvents chkHabilitarBipe As JCS.ToggleSwitch
    Friend WithEvents lblHabilitarBipe As Label
    Friend WithEvents chkExibirNomeCliente As JCS.ToggleSwitch
    Friend WithEvents chkExibirOrigemPedido As JCS.ToggleSwitch
    Friend WithEvents lblSegundosParaAtualizacaoDoPainel As Label
    Friend WithEvents chkAtualizacaoAutomaticaDoPainel As JCS.ToggleSwitch
    Friend WithEvents lblAtualizacaoAutomaticaDoPainel As Label
    Friend WithEvents cboSegundosParaAtualizacaoDoPainel As ComboBox
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
    Friend WithEvents lblPainelKDS As Label
    Friend WithEvents dgvPainelKDS As DataGridView
    Friend WithEvents Panel2 As Panel
    Friend WithEvents chkMarcarTodosSetores As JCS.ToggleSwitch
    Friend WithEvents Label1 As Label
End Class
End Namespace
