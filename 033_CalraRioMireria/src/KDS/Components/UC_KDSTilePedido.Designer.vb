Namespace KDS.Components
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class UC_KDSTilePedido
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.tblLayoutMain = New System.Windows.Forms.TableLayoutPanel()
        Me.tblLayoutHead = New System.Windows.Forms.TableLayoutPanel()
        Me.pnlSeparadorHeadDois = New System.Windows.Forms.Panel()
        Me.lblSequenciaLabel = New System.Windows.Forms.Label()
        Me.lblMesaLabel = New System.Windows.Forms.Label()
        Me.lblComandaLabel = New System.Windows.Forms.Label()
        Me.lblClienteNome = New System.Windows.Forms.Label()
        Me.lblSequencia = New System.Windows.Forms.Label()
        Me.lblMesa = New System.Windows.Forms.Label()
        Me.lblComanda = New System.Windows.Forms.Label()
        Me.pnlTempoOrigem = New System.Windows.Forms.Panel()
        Me.tblLayoutTempoOrigem = New System.Windows.Forms.TableLayoutPanel()
        Me.lblTempoAtual = New System.Windows.Forms.Label()
        Me.lblOrigem = New System.Windows.Forms.Label()
        Me.pnlSeparadorHeadUm = New System.Windows.Forms.Panel()
        Me.pnlSeparadorCabecalhoTres = New System.Windows.Forms.Panel()
        Me.pnlFooter = New System.Windows.Forms.Panel()
        Me.tblLayoutFooter = New System.Windows.Forms.TableLayoutPanel()
        Me.btnConfirmar = New System.Windows.Forms.Button()
        Me.btnEntregue = New System.Windows.Forms.Button()
        Me.btnPronto = New System.Windows.Forms.Button()
        Me.btnDesfazer = New System.Windows.Forms.Button()
        Me.pnlObservacoes = New System.Windows.Forms.Panel()
        Me.lblObservacoes = New System.Windows.Forms.Label()
        Me.pnlItens = New System.Windows.Forms.FlowLayoutPanel()
        Me.tblLayoutMain.SuspendLayout()
        Me.tblLayoutHead.SuspendLayout()
        Me.pnlTempoOrigem.SuspendLayout()
        Me.tblLayoutTempoOrigem.SuspendLayout()
        Me.pnlFooter.SuspendLayout()
        Me.tblLayoutFooter.SuspendLayout()
        Me.pnlObservacoes.SuspendLayout()
        Me.SuspendLayout()
        '
        'tblLayoutMain
        '
        Me.tblLayoutMain.BackColor = System.Drawing.Color.White
        Me.tblLayoutMain.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.tblLayoutMain.ColumnCount = 1
        Me.tblLayoutMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblLayoutMain.Controls.Add(Me.tblLayoutHead, 0, 0)
        Me.tblLayoutMain.Controls.Add(Me.pnlFooter, 0, 3)
        Me.tblLayoutMain.Controls.Add(Me.pnlObservacoes, 0, 1)
        Me.tblLayoutMain.Controls.Add(Me.pnlItens, 0, 2)
        Me.tblLayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tblLayoutMain.Location = New System.Drawing.Point(2, 2)
        Me.tblLayoutMain.Name = "tblLayoutMain"
        Me.tblLayoutMain.RowCount = 4
        Me.tblLayoutMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 70.0!))
        Me.tblLayoutMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblLayoutMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblLayoutMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 37.0!))
        Me.tblLayoutMain.Size = New System.Drawing.Size(328, 316)
        Me.tblLayoutMain.TabIndex = 0
        '
        'tblLayoutHead
        '
        Me.tblLayoutHead.BackColor = System.Drawing.Color.FromArgb(CType(CType(99, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(95, Byte), Integer))
        Me.tblLayoutHead.ColumnCount = 6
        Me.tblLayoutHead.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblLayoutHead.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tblLayoutHead.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 1.0!))
        Me.tblLayoutHead.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tblLayoutHead.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 1.0!))
        Me.tblLayoutHead.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tblLayoutHead.Controls.Add(Me.pnlSeparadorHeadDois, 4, 0)
        Me.tblLayoutHead.Controls.Add(Me.lblSequenciaLabel, 5, 1)
        Me.tblLayoutHead.Controls.Add(Me.lblMesaLabel, 3, 1)
        Me.tblLayoutHead.Controls.Add(Me.lblComandaLabel, 1, 1)
        Me.tblLayoutHead.Controls.Add(Me.lblClienteNome, 0, 5)
        Me.tblLayoutHead.Controls.Add(Me.lblSequencia, 5, 2)
        Me.tblLayoutHead.Controls.Add(Me.lblMesa, 3, 2)
        Me.tblLayoutHead.Controls.Add(Me.lblComanda, 1, 2)
        Me.tblLayoutHead.Controls.Add(Me.pnlTempoOrigem, 0, 0)
        Me.tblLayoutHead.Controls.Add(Me.pnlSeparadorHeadUm, 2, 0)
        Me.tblLayoutHead.Controls.Add(Me.pnlSeparadorCabecalhoTres, 0, 4)
        Me.tblLayoutHead.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tblLayoutHead.Location = New System.Drawing.Point(1, 1)
        Me.tblLayoutHead.Margin = New System.Windows.Forms.Padding(0)
        Me.tblLayoutHead.Name = "tblLayoutHead"
        Me.tblLayoutHead.RowCount = 6
        Me.tblLayoutHead.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 5.0!))
        Me.tblLayoutHead.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 35.0!))
        Me.tblLayoutHead.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 35.0!))
        Me.tblLayoutHead.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 5.0!))
        Me.tblLayoutHead.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 1.0!))
        Me.tblLayoutHead.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.tblLayoutHead.Size = New System.Drawing.Size(326, 70)
        Me.tblLayoutHead.TabIndex = 0
        '
        'pnlSeparadorHeadDois
        '
        Me.pnlSeparadorHeadDois.BackColor = System.Drawing.Color.White
        Me.pnlSeparadorHeadDois.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlSeparadorHeadDois.Location = New System.Drawing.Point(241, 0)
        Me.pnlSeparadorHeadDois.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlSeparadorHeadDois.Name = "pnlSeparadorHeadDois"
        Me.tblLayoutHead.SetRowSpan(Me.pnlSeparadorHeadDois, 4)
        Me.pnlSeparadorHeadDois.Size = New System.Drawing.Size(1, 54)
        Me.pnlSeparadorHeadDois.TabIndex = 13
        '
        'lblSequenciaLabel
        '
        Me.lblSequenciaLabel.AutoSize = True
        Me.lblSequenciaLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblSequenciaLabel.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lblSequenciaLabel.ForeColor = System.Drawing.Color.White
        Me.lblSequenciaLabel.Location = New System.Drawing.Point(245, 3)
        Me.lblSequenciaLabel.Name = "lblSequenciaLabel"
        Me.lblSequenciaLabel.Size = New System.Drawing.Size(78, 24)
        Me.lblSequenciaLabel.TabIndex = 11
        Me.lblSequenciaLabel.Text = "Sequência"
        Me.lblSequenciaLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMesaLabel
        '
        Me.lblMesaLabel.AutoSize = True
        Me.lblMesaLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMesaLabel.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lblMesaLabel.ForeColor = System.Drawing.Color.White
        Me.lblMesaLabel.Location = New System.Drawing.Point(195, 3)
        Me.lblMesaLabel.Name = "lblMesaLabel"
        Me.lblMesaLabel.Size = New System.Drawing.Size(43, 24)
        Me.lblMesaLabel.TabIndex = 10
        Me.lblMesaLabel.Text = "Mesa"
        Me.lblMesaLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblComandaLabel
        '
        Me.lblComandaLabel.AutoSize = True
        Me.lblComandaLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblComandaLabel.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lblComandaLabel.ForeColor = System.Drawing.Color.White
        Me.lblComandaLabel.Location = New System.Drawing.Point(114, 3)
        Me.lblComandaLabel.Name = "lblComandaLabel"
        Me.lblComandaLabel.Size = New System.Drawing.Size(74, 24)
        Me.lblComandaLabel.TabIndex = 9
        Me.lblComandaLabel.Text = "Comanda"
        Me.lblComandaLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblClienteNome
        '
        Me.lblClienteNome.AutoSize = True
        Me.tblLayoutHead.SetColumnSpan(Me.lblClienteNome, 6)
        Me.lblClienteNome.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblClienteNome.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblClienteNome.ForeColor = System.Drawing.Color.White
        Me.lblClienteNome.Location = New System.Drawing.Point(3, 55)
        Me.lblClienteNome.Name = "lblClienteNome"
        Me.lblClienteNome.Size = New System.Drawing.Size(320, 15)
        Me.lblClienteNome.TabIndex = 8
        Me.lblClienteNome.Text = "Cliente: Consumidor"
        Me.lblClienteNome.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSequencia
        '
        Me.lblSequencia.AutoSize = True
        Me.lblSequencia.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblSequencia.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold)
        Me.lblSequencia.ForeColor = System.Drawing.Color.White
        Me.lblSequencia.Location = New System.Drawing.Point(245, 27)
        Me.lblSequencia.Name = "lblSequencia"
        Me.lblSequencia.Size = New System.Drawing.Size(78, 24)
        Me.lblSequencia.TabIndex = 5
        Me.lblSequencia.Text = "0000"
        Me.lblSequencia.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblMesa
        '
        Me.lblMesa.AutoSize = True
        Me.lblMesa.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMesa.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold)
        Me.lblMesa.ForeColor = System.Drawing.Color.White
        Me.lblMesa.Location = New System.Drawing.Point(195, 27)
        Me.lblMesa.Name = "lblMesa"
        Me.lblMesa.Size = New System.Drawing.Size(43, 24)
        Me.lblMesa.TabIndex = 4
        Me.lblMesa.Text = "00"
        Me.lblMesa.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblComanda
        '
        Me.lblComanda.AutoSize = True
        Me.lblComanda.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblComanda.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold)
        Me.lblComanda.ForeColor = System.Drawing.Color.White
        Me.lblComanda.Location = New System.Drawing.Point(114, 27)
        Me.lblComanda.Name = "lblComanda"
        Me.lblComanda.Size = New System.Drawing.Size(74, 24)
        Me.lblComanda.TabIndex = 1
        Me.lblComanda.Text = "00000"
        Me.lblComanda.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'pnlTempoOrigem
        '
        Me.pnlTempoOrigem.BackColor = System.Drawing.Color.Black
        Me.pnlTempoOrigem.Controls.Add(Me.tblLayoutTempoOrigem)
        Me.pnlTempoOrigem.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTempoOrigem.Location = New System.Drawing.Point(0, 0)
        Me.pnlTempoOrigem.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlTempoOrigem.Name = "pnlTempoOrigem"
        Me.tblLayoutHead.SetRowSpan(Me.pnlTempoOrigem, 4)
        Me.pnlTempoOrigem.Size = New System.Drawing.Size(111, 54)
        Me.pnlTempoOrigem.TabIndex = 0
        '
        'tblLayoutTempoOrigem
        '
        Me.tblLayoutTempoOrigem.ColumnCount = 1
        Me.tblLayoutTempoOrigem.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tblLayoutTempoOrigem.Controls.Add(Me.lblTempoAtual, 0, 0)
        Me.tblLayoutTempoOrigem.Controls.Add(Me.lblOrigem, 0, 1)
        Me.tblLayoutTempoOrigem.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tblLayoutTempoOrigem.Location = New System.Drawing.Point(0, 0)
        Me.tblLayoutTempoOrigem.Name = "tblLayoutTempoOrigem"
        Me.tblLayoutTempoOrigem.RowCount = 2
        Me.tblLayoutTempoOrigem.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 59.25926!))
        Me.tblLayoutTempoOrigem.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 40.74074!))
        Me.tblLayoutTempoOrigem.Size = New System.Drawing.Size(111, 54)
        Me.tblLayoutTempoOrigem.TabIndex = 6
        '
        'lblTempoAtual
        '
        Me.lblTempoAtual.AutoSize = True
        Me.lblTempoAtual.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTempoAtual.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.0!, System.Drawing.FontStyle.Bold)
        Me.lblTempoAtual.ForeColor = System.Drawing.Color.White
        Me.lblTempoAtual.Location = New System.Drawing.Point(0, 0)
        Me.lblTempoAtual.Margin = New System.Windows.Forms.Padding(0)
        Me.lblTempoAtual.Name = "lblTempoAtual"
        Me.lblTempoAtual.Size = New System.Drawing.Size(111, 32)
        Me.lblTempoAtual.TabIndex = 3
        Me.lblTempoAtual.Text = "00:00"
        Me.lblTempoAtual.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'lblOrigem
        '
        Me.lblOrigem.AutoSize = True
        Me.lblOrigem.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblOrigem.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblOrigem.ForeColor = System.Drawing.Color.White
        Me.lblOrigem.Location = New System.Drawing.Point(3, 32)
        Me.lblOrigem.Name = "lblOrigem"
        Me.lblOrigem.Size = New System.Drawing.Size(105, 22)
        Me.lblOrigem.TabIndex = 5
        Me.lblOrigem.Text = "Origem"
        Me.lblOrigem.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'pnlSeparadorHeadUm
        '
        Me.pnlSeparadorHeadUm.BackColor = System.Drawing.Color.White
        Me.pnlSeparadorHeadUm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlSeparadorHeadUm.Location = New System.Drawing.Point(191, 0)
        Me.pnlSeparadorHeadUm.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlSeparadorHeadUm.Name = "pnlSeparadorHeadUm"
        Me.tblLayoutHead.SetRowSpan(Me.pnlSeparadorHeadUm, 4)
        Me.pnlSeparadorHeadUm.Size = New System.Drawing.Size(1, 54)
        Me.pnlSeparadorHeadUm.TabIndex = 12
        '
        'pnlSeparadorCabecalhoTres
        '
        Me.pnlSeparadorCabecalhoTres.BackColor = System.Drawing.Color.White
        Me.tblLayoutHead.SetColumnSpan(Me.pnlSeparadorCabecalhoTres, 6)
        Me.pnlSeparadorCabecalhoTres.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlSeparadorCabecalhoTres.Location = New System.Drawing.Point(0, 54)
        Me.pnlSeparadorCabecalhoTres.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlSeparadorCabecalhoTres.Name = "pnlSeparadorCabecalhoTres"
        Me.pnlSeparadorCabecalhoTres.Size = New System.Drawing.Size(326, 1)
        Me.pnlSeparadorCabecalhoTres.TabIndex = 14
        '
        'pnlFooter
        '
        Me.pnlFooter.Controls.Add(Me.tblLayoutFooter)
        Me.pnlFooter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlFooter.Location = New System.Drawing.Point(1, 278)
        Me.pnlFooter.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlFooter.Name = "pnlFooter"
        Me.pnlFooter.Size = New System.Drawing.Size(326, 37)
        Me.pnlFooter.TabIndex = 0
        '
        'tblLayoutFooter
        '
        Me.tblLayoutFooter.ColumnCount = 6
        Me.tblLayoutFooter.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tblLayoutFooter.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tblLayoutFooter.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tblLayoutFooter.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tblLayoutFooter.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tblLayoutFooter.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tblLayoutFooter.Controls.Add(Me.btnConfirmar, 3, 0)
        Me.tblLayoutFooter.Controls.Add(Me.btnEntregue, 2, 0)
        Me.tblLayoutFooter.Controls.Add(Me.btnPronto, 1, 0)
        Me.tblLayoutFooter.Controls.Add(Me.btnDesfazer, 4, 0)
        Me.tblLayoutFooter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tblLayoutFooter.Location = New System.Drawing.Point(0, 0)
        Me.tblLayoutFooter.Margin = New System.Windows.Forms.Padding(0)
        Me.tblLayoutFooter.Name = "tblLayoutFooter"
        Me.tblLayoutFooter.RowCount = 1
        Me.tblLayoutFooter.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblLayoutFooter.Size = New System.Drawing.Size(326, 37)
        Me.tblLayoutFooter.TabIndex = 1
        '
        'btnConfirmar
        '
        Me.btnConfirmar.BackColor = System.Drawing.Color.Red
        Me.btnConfirmar.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnConfirmar.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(112, Byte), Integer), CType(CType(112, Byte), Integer), CType(CType(112, Byte), Integer))
        Me.btnConfirmar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnConfirmar.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.btnConfirmar.ForeColor = System.Drawing.Color.White
        Me.btnConfirmar.Location = New System.Drawing.Point(165, 5)
        Me.btnConfirmar.Margin = New System.Windows.Forms.Padding(2, 5, 2, 5)
        Me.btnConfirmar.Name = "btnConfirmar"
        Me.btnConfirmar.Size = New System.Drawing.Size(88, 27)
        Me.btnConfirmar.TabIndex = 3
        Me.btnConfirmar.TabStop = False
        Me.btnConfirmar.Text = "F9 Confirmar"
        Me.btnConfirmar.UseVisualStyleBackColor = False
        Me.btnConfirmar.Visible = False
        '
        'btnEntregue
        '
        Me.btnEntregue.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(57, Byte), Integer), CType(CType(111, Byte), Integer))
        Me.btnEntregue.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnEntregue.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(112, Byte), Integer), CType(CType(112, Byte), Integer), CType(CType(112, Byte), Integer))
        Me.btnEntregue.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnEntregue.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.btnEntregue.ForeColor = System.Drawing.Color.White
        Me.btnEntregue.Location = New System.Drawing.Point(73, 5)
        Me.btnEntregue.Margin = New System.Windows.Forms.Padding(2, 5, 2, 5)
        Me.btnEntregue.Name = "btnEntregue"
        Me.btnEntregue.Size = New System.Drawing.Size(88, 27)
        Me.btnEntregue.TabIndex = 2
        Me.btnEntregue.TabStop = False
        Me.btnEntregue.Text = "F3 Entregue"
        Me.btnEntregue.UseVisualStyleBackColor = False
        '
        'btnPronto
        '
        Me.btnPronto.BackColor = System.Drawing.Color.FromArgb(CType(CType(10, Byte), Integer), CType(CType(193, Byte), Integer), CType(CType(40, Byte), Integer))
        Me.btnPronto.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnPronto.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(112, Byte), Integer), CType(CType(112, Byte), Integer), CType(CType(112, Byte), Integer))
        Me.btnPronto.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPronto.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.btnPronto.ForeColor = System.Drawing.Color.White
        Me.btnPronto.Location = New System.Drawing.Point(-19, 5)
        Me.btnPronto.Margin = New System.Windows.Forms.Padding(2, 5, 2, 5)
        Me.btnPronto.Name = "btnPronto"
        Me.btnPronto.Size = New System.Drawing.Size(88, 27)
        Me.btnPronto.TabIndex = 0
        Me.btnPronto.TabStop = False
        Me.btnPronto.Text = "F2 Pronto"
        Me.btnPronto.UseVisualStyleBackColor = False
        '
        'btnDesfazer
        '
        Me.btnDesfazer.BackColor = System.Drawing.Color.FromArgb(CType(CType(99, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(95, Byte), Integer))
        Me.btnDesfazer.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnDesfazer.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(112, Byte), Integer), CType(CType(112, Byte), Integer), CType(CType(112, Byte), Integer))
        Me.btnDesfazer.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDesfazer.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.btnDesfazer.ForeColor = System.Drawing.Color.White
        Me.btnDesfazer.Location = New System.Drawing.Point(257, 5)
        Me.btnDesfazer.Margin = New System.Windows.Forms.Padding(2, 5, 2, 5)
        Me.btnDesfazer.Name = "btnDesfazer"
        Me.btnDesfazer.Size = New System.Drawing.Size(88, 27)
        Me.btnDesfazer.TabIndex = 1
        Me.btnDesfazer.TabStop = False
        Me.btnDesfazer.Text = "F12 Desfazer"
        Me.btnDesfazer.UseVisualStyleBackColor = False
        Me.btnDesfazer.Visible = False
        '
        'pnlObservacoes
        '
        Me.pnlObservacoes.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(167, Byte), Integer))
        Me.pnlObservacoes.Controls.Add(Me.lblObservacoes)
        Me.pnlObservacoes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlObservacoes.ForeColor = System.Drawing.Color.Black
        Me.pnlObservacoes.Location = New System.Drawing.Point(1, 72)
        Me.pnlObservacoes.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlObservacoes.Name = "pnlObservacoes"
        Me.pnlObservacoes.Padding = New System.Windows.Forms.Padding(2, 5, 0, 0)
        Me.pnlObservacoes.Size = New System.Drawing.Size(326, 25)
        Me.pnlObservacoes.TabIndex = 0
        Me.pnlObservacoes.Visible = False
        '
        'lblObservacoes
        '
        Me.lblObservacoes.AutoSize = True
        Me.lblObservacoes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblObservacoes.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblObservacoes.ForeColor = System.Drawing.Color.Black
        Me.lblObservacoes.Location = New System.Drawing.Point(2, 5)
        Me.lblObservacoes.Name = "lblObservacoes"
        Me.lblObservacoes.Size = New System.Drawing.Size(70, 13)
        Me.lblObservacoes.TabIndex = 0
        Me.lblObservacoes.Text = "Observações"
        Me.lblObservacoes.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlItens
        '
        Me.pnlItens.AutoScroll = True
        Me.pnlItens.AutoScrollMinSize = New System.Drawing.Size(220, 0)
        Me.pnlItens.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlItens.Location = New System.Drawing.Point(1, 98)
        Me.pnlItens.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlItens.Name = "pnlItens"
        Me.pnlItens.Size = New System.Drawing.Size(326, 179)
        Me.pnlItens.TabIndex = 3
        '
        'UC_KDSTilePedido
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Black
        Me.Controls.Add(Me.tblLayoutMain)
        Me.Name = "UC_KDSTilePedido"
        Me.Padding = New System.Windows.Forms.Padding(2)
        Me.Size = New System.Drawing.Size(332, 320)
        Me.tblLayoutMain.ResumeLayout(False)
        Me.tblLayoutHead.ResumeLayout(False)
        Me.tblLayoutHead.PerformLayout()
        Me.pnlTempoOrigem.ResumeLayout(False)
        Me.tblLayoutTempoOrigem.ResumeLayout(False)
        Me.tblLayoutTempoOrigem.PerformLayout()
        Me.pnlFooter.ResumeLayout(False)
        Me.tblLayoutFooter.ResumeLayout(False)
        Me.pnlObservacoes.ResumeLayout(False)
        Me.pnlObservacoes.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents tblLayoutMain As TableLayoutPanel
    Friend WithEvents pnlObservacoes As Panel
    Friend WithEvents lblObservacoes As Label
    Friend WithEvents tblLayoutFooter As TableLayoutPanel
    Friend WithEvents btnPronto As Button
    Friend WithEvents btnDesfazer As Button
    Friend WithEvents btnConfirmar As Button
    Friend WithEvents btnEntregue As Button
    Friend WithEvents pnlItens As FlowLayoutPanel
    Friend WithEvents pnlFooter As Panel
    Friend WithEvents tblLayoutHead As TableLayoutPanel
    Friend WithEvents pnlTempoOrigem As Panel
    Friend WithEvents lblClienteNome As Label
    Friend WithEvents lblSequencia As Label
    Friend WithEvents lblMesa As Label
    Friend WithEvents lblComanda As Label
    Friend WithEvents lblOrigem As Label
    Friend WithEvents lblTempoAtual As Label
    Friend WithEvents lblSequenciaLabel As Label
    Friend WithEvents lblMesaLabel As Label
    Friend WithEvents lblComandaLabel As Label
    Friend WithEvents pnlSeparadorHeadDois As Panel
    Friend WithEvents pnlSeparadorHeadUm As Panel
    Friend WithEvents tblLayoutTempoOrigem As TableLayoutPanel
    Friend WithEvents pnlSeparadorCabecalhoTres As Panel
End Class
End Namespace
