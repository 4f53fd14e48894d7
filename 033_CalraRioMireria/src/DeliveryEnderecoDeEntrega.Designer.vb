<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DeliveryEnderecoDeEntrega
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DeliveryEnderecoDeEntrega))
        Me.tblLayoutPassoQuatro = New System.Windows.Forms.TableLayoutPanel()
        Me.pnlPassoQuatro = New System.Windows.Forms.Panel()
        Me.pnlMain = New System.Windows.Forms.Panel()
        Me.tblLayoutContent = New System.Windows.Forms.TableLayoutPanel()
        Me.lblNumero = New System.Windows.Forms.Label()
        Me.lblEndereco = New System.Windows.Forms.Label()
        Me.lblCEP = New System.Windows.Forms.Label()
        Me.btnPesquisaCEP = New System.Windows.Forms.Button()
        Me.txtCEP = New System.Windows.Forms.MaskedTextBox()
        Me.txtEndereco = New System.Windows.Forms.TextBox()
        Me.txtNumero = New System.Windows.Forms.TextBox()
        Me.txtComplemento = New System.Windows.Forms.TextBox()
        Me.txtReferencia = New System.Windows.Forms.TextBox()
        Me.txtBairro = New System.Windows.Forms.TextBox()
        Me.lblComplemento = New System.Windows.Forms.Label()
        Me.lblReferencia = New System.Windows.Forms.Label()
        Me.lblBairro = New System.Windows.Forms.Label()
        Me.lblUF = New System.Windows.Forms.Label()
        Me.lblCidade = New System.Windows.Forms.Label()
        Me.cboUF = New System.Windows.Forms.ComboBox()
        Me.cboCidade = New System.Windows.Forms.ComboBox()
        Me.lblPassoQuatro = New System.Windows.Forms.Label()
        Me.tblLayoutPassoQuatro.SuspendLayout()
        Me.pnlPassoQuatro.SuspendLayout()
        Me.pnlMain.SuspendLayout()
        Me.tblLayoutContent.SuspendLayout()
        Me.SuspendLayout()
        '
        'tblLayoutPassoQuatro
        '
        Me.tblLayoutPassoQuatro.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.tblLayoutPassoQuatro.ColumnCount = 1
        Me.tblLayoutPassoQuatro.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblLayoutPassoQuatro.Controls.Add(Me.pnlPassoQuatro, 0, 1)
        Me.tblLayoutPassoQuatro.Controls.Add(Me.lblPassoQuatro, 0, 0)
        Me.tblLayoutPassoQuatro.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tblLayoutPassoQuatro.Location = New System.Drawing.Point(0, 0)
        Me.tblLayoutPassoQuatro.Margin = New System.Windows.Forms.Padding(0)
        Me.tblLayoutPassoQuatro.Name = "tblLayoutPassoQuatro"
        Me.tblLayoutPassoQuatro.RowCount = 2
        Me.tblLayoutPassoQuatro.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tblLayoutPassoQuatro.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblLayoutPassoQuatro.Size = New System.Drawing.Size(764, 162)
        Me.tblLayoutPassoQuatro.TabIndex = 3
        '
        'pnlPassoQuatro
        '
        Me.pnlPassoQuatro.Controls.Add(Me.pnlMain)
        Me.pnlPassoQuatro.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlPassoQuatro.Location = New System.Drawing.Point(4, 25)
        Me.pnlPassoQuatro.Name = "pnlPassoQuatro"
        Me.pnlPassoQuatro.Size = New System.Drawing.Size(756, 133)
        Me.pnlPassoQuatro.TabIndex = 4
        '
        'pnlMain
        '
        Me.pnlMain.Controls.Add(Me.tblLayoutContent)
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain.Location = New System.Drawing.Point(0, 0)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(756, 133)
        Me.pnlMain.TabIndex = 13
        '
        'tblLayoutContent
        '
        Me.tblLayoutContent.ColumnCount = 7
        Me.tblLayoutContent.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 105.0!))
        Me.tblLayoutContent.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 34.0!))
        Me.tblLayoutContent.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 256.0!))
        Me.tblLayoutContent.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 54.0!))
        Me.tblLayoutContent.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.tblLayoutContent.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 106.0!))
        Me.tblLayoutContent.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 121.0!))
        Me.tblLayoutContent.Controls.Add(Me.lblNumero, 6, 0)
        Me.tblLayoutContent.Controls.Add(Me.lblEndereco, 2, 0)
        Me.tblLayoutContent.Controls.Add(Me.lblCEP, 0, 0)
        Me.tblLayoutContent.Controls.Add(Me.btnPesquisaCEP, 1, 1)
        Me.tblLayoutContent.Controls.Add(Me.txtCEP, 0, 1)
        Me.tblLayoutContent.Controls.Add(Me.txtEndereco, 2, 1)
        Me.tblLayoutContent.Controls.Add(Me.txtNumero, 6, 1)
        Me.tblLayoutContent.Controls.Add(Me.txtComplemento, 0, 3)
        Me.tblLayoutContent.Controls.Add(Me.txtReferencia, 4, 3)
        Me.tblLayoutContent.Controls.Add(Me.txtBairro, 0, 5)
        Me.tblLayoutContent.Controls.Add(Me.lblComplemento, 0, 2)
        Me.tblLayoutContent.Controls.Add(Me.lblReferencia, 4, 2)
        Me.tblLayoutContent.Controls.Add(Me.lblBairro, 0, 4)
        Me.tblLayoutContent.Controls.Add(Me.lblUF, 3, 4)
        Me.tblLayoutContent.Controls.Add(Me.lblCidade, 5, 4)
        Me.tblLayoutContent.Controls.Add(Me.cboUF, 3, 5)
        Me.tblLayoutContent.Controls.Add(Me.cboCidade, 5, 5)
        Me.tblLayoutContent.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tblLayoutContent.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.tblLayoutContent.Location = New System.Drawing.Point(0, 0)
        Me.tblLayoutContent.Margin = New System.Windows.Forms.Padding(10)
        Me.tblLayoutContent.Name = "tblLayoutContent"
        Me.tblLayoutContent.RowCount = 6
        Me.tblLayoutContent.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 15.0!))
        Me.tblLayoutContent.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tblLayoutContent.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 15.0!))
        Me.tblLayoutContent.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tblLayoutContent.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 15.0!))
        Me.tblLayoutContent.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tblLayoutContent.Size = New System.Drawing.Size(756, 133)
        Me.tblLayoutContent.TabIndex = 12
        '
        'lblNumero
        '
        Me.lblNumero.AutoSize = True
        Me.lblNumero.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblNumero.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblNumero.Location = New System.Drawing.Point(638, 0)
        Me.lblNumero.Name = "lblNumero"
        Me.lblNumero.Size = New System.Drawing.Size(115, 15)
        Me.lblNumero.TabIndex = 13
        Me.lblNumero.Text = "Número:"
        Me.lblNumero.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'lblEndereco
        '
        Me.lblEndereco.AutoSize = True
        Me.lblEndereco.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblEndereco.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblEndereco.Location = New System.Drawing.Point(142, 0)
        Me.lblEndereco.Name = "lblEndereco"
        Me.lblEndereco.Size = New System.Drawing.Size(250, 15)
        Me.lblEndereco.TabIndex = 12
        Me.lblEndereco.Text = "Endereço:"
        Me.lblEndereco.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'lblCEP
        '
        Me.lblCEP.AutoSize = True
        Me.lblCEP.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblCEP.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblCEP.Location = New System.Drawing.Point(3, 0)
        Me.lblCEP.Name = "lblCEP"
        Me.lblCEP.Size = New System.Drawing.Size(99, 15)
        Me.lblCEP.TabIndex = 9
        Me.lblCEP.Text = "CEP:"
        Me.lblCEP.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'btnPesquisaCEP
        '
        Me.btnPesquisaCEP.BackgroundImage = CType(resources.GetObject("btnPesquisaCEP.BackgroundImage"), System.Drawing.Image)
        Me.btnPesquisaCEP.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.btnPesquisaCEP.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPesquisaCEP.ForeColor = System.Drawing.Color.White
        Me.btnPesquisaCEP.Location = New System.Drawing.Point(108, 15)
        Me.btnPesquisaCEP.Margin = New System.Windows.Forms.Padding(3, 0, 3, 6)
        Me.btnPesquisaCEP.Name = "btnPesquisaCEP"
        Me.btnPesquisaCEP.Size = New System.Drawing.Size(28, 24)
        Me.btnPesquisaCEP.TabIndex = 11
        Me.btnPesquisaCEP.UseVisualStyleBackColor = True
        '
        'txtCEP
        '
        Me.txtCEP.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCEP.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.txtCEP.Location = New System.Drawing.Point(3, 18)
        Me.txtCEP.Mask = "00000-000"
        Me.txtCEP.Name = "txtCEP"
        Me.txtCEP.Size = New System.Drawing.Size(98, 20)
        Me.txtCEP.TabIndex = 10
        '
        'txtEndereco
        '
        Me.tblLayoutContent.SetColumnSpan(Me.txtEndereco, 4)
        Me.txtEndereco.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtEndereco.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.txtEndereco.Location = New System.Drawing.Point(142, 18)
        Me.txtEndereco.MaxLength = 100
        Me.txtEndereco.Name = "txtEndereco"
        Me.txtEndereco.Size = New System.Drawing.Size(490, 21)
        Me.txtEndereco.TabIndex = 14
        '
        'txtNumero
        '
        Me.txtNumero.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtNumero.Location = New System.Drawing.Point(638, 18)
        Me.txtNumero.Name = "txtNumero"
        Me.txtNumero.Size = New System.Drawing.Size(115, 21)
        Me.txtNumero.TabIndex = 15
        '
        'txtComplemento
        '
        Me.tblLayoutContent.SetColumnSpan(Me.txtComplemento, 4)
        Me.txtComplemento.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtComplemento.Location = New System.Drawing.Point(3, 63)
        Me.txtComplemento.Name = "txtComplemento"
        Me.txtComplemento.Size = New System.Drawing.Size(443, 21)
        Me.txtComplemento.TabIndex = 16
        '
        'txtReferencia
        '
        Me.tblLayoutContent.SetColumnSpan(Me.txtReferencia, 3)
        Me.txtReferencia.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtReferencia.Location = New System.Drawing.Point(452, 63)
        Me.txtReferencia.Name = "txtReferencia"
        Me.txtReferencia.Size = New System.Drawing.Size(301, 21)
        Me.txtReferencia.TabIndex = 17
        '
        'txtBairro
        '
        Me.tblLayoutContent.SetColumnSpan(Me.txtBairro, 3)
        Me.txtBairro.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtBairro.Location = New System.Drawing.Point(3, 108)
        Me.txtBairro.Name = "txtBairro"
        Me.txtBairro.Size = New System.Drawing.Size(389, 21)
        Me.txtBairro.TabIndex = 18
        '
        'lblComplemento
        '
        Me.lblComplemento.AutoSize = True
        Me.lblComplemento.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblComplemento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblComplemento.Location = New System.Drawing.Point(3, 45)
        Me.lblComplemento.Name = "lblComplemento"
        Me.lblComplemento.Size = New System.Drawing.Size(99, 15)
        Me.lblComplemento.TabIndex = 21
        Me.lblComplemento.Text = "Complemento:"
        Me.lblComplemento.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'lblReferencia
        '
        Me.lblReferencia.AutoSize = True
        Me.lblReferencia.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblReferencia.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblReferencia.Location = New System.Drawing.Point(452, 45)
        Me.lblReferencia.Name = "lblReferencia"
        Me.lblReferencia.Size = New System.Drawing.Size(74, 15)
        Me.lblReferencia.TabIndex = 22
        Me.lblReferencia.Text = "Referência:"
        Me.lblReferencia.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'lblBairro
        '
        Me.lblBairro.AutoSize = True
        Me.lblBairro.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblBairro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblBairro.Location = New System.Drawing.Point(3, 90)
        Me.lblBairro.Name = "lblBairro"
        Me.lblBairro.Size = New System.Drawing.Size(99, 15)
        Me.lblBairro.TabIndex = 23
        Me.lblBairro.Text = "Bairro:"
        Me.lblBairro.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'lblUF
        '
        Me.lblUF.AutoSize = True
        Me.lblUF.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblUF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblUF.Location = New System.Drawing.Point(398, 90)
        Me.lblUF.Name = "lblUF"
        Me.lblUF.Size = New System.Drawing.Size(48, 15)
        Me.lblUF.TabIndex = 24
        Me.lblUF.Text = "UF:"
        Me.lblUF.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'lblCidade
        '
        Me.lblCidade.AutoSize = True
        Me.lblCidade.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblCidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblCidade.Location = New System.Drawing.Point(532, 90)
        Me.lblCidade.Name = "lblCidade"
        Me.lblCidade.Size = New System.Drawing.Size(100, 15)
        Me.lblCidade.TabIndex = 25
        Me.lblCidade.Text = "Cidade:"
        Me.lblCidade.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'cboUF
        '
        Me.cboUF.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cboUF.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.tblLayoutContent.SetColumnSpan(Me.cboUF, 2)
        Me.cboUF.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cboUF.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboUF.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboUF.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cboUF.FormattingEnabled = True
        Me.cboUF.ItemHeight = 13
        Me.cboUF.Items.AddRange(New Object() {"AC", "AL", "AP", "AM", "BA", "CE", "DF", "ES", "GO", "MA", "MT", "MS", "MG", "PR", "PB", "PA", "PE", "PI", "RJ", "RN", "RS", "RO", "RR", "SC", "SE", "SP", "TO"})
        Me.cboUF.Location = New System.Drawing.Point(398, 108)
        Me.cboUF.Name = "cboUF"
        Me.cboUF.Size = New System.Drawing.Size(128, 21)
        Me.cboUF.TabIndex = 26
        '
        'cboCidade
        '
        Me.cboCidade.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cboCidade.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.tblLayoutContent.SetColumnSpan(Me.cboCidade, 2)
        Me.cboCidade.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cboCidade.DropDownHeight = 400
        Me.cboCidade.DropDownWidth = 300
        Me.cboCidade.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboCidade.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cboCidade.FormattingEnabled = True
        Me.cboCidade.IntegralHeight = False
        Me.cboCidade.ItemHeight = 13
        Me.cboCidade.Location = New System.Drawing.Point(532, 108)
        Me.cboCidade.Name = "cboCidade"
        Me.cboCidade.Size = New System.Drawing.Size(221, 21)
        Me.cboCidade.TabIndex = 27
        '
        'lblPassoQuatro
        '
        Me.lblPassoQuatro.AutoSize = True
        Me.lblPassoQuatro.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.lblPassoQuatro.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblPassoQuatro.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.lblPassoQuatro.Location = New System.Drawing.Point(1, 1)
        Me.lblPassoQuatro.Margin = New System.Windows.Forms.Padding(0)
        Me.lblPassoQuatro.Name = "lblPassoQuatro"
        Me.lblPassoQuatro.Size = New System.Drawing.Size(762, 20)
        Me.lblPassoQuatro.TabIndex = 2
        Me.lblPassoQuatro.Text = "  (4) Informe o novo endereço de entrega:"
        Me.lblPassoQuatro.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DeliveryEnderecoDeEntrega
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.tblLayoutPassoQuatro)
        Me.Name = "DeliveryEnderecoDeEntrega"
        Me.Size = New System.Drawing.Size(764, 162)
        Me.tblLayoutPassoQuatro.ResumeLayout(False)
        Me.tblLayoutPassoQuatro.PerformLayout()
        Me.pnlPassoQuatro.ResumeLayout(False)
        Me.pnlMain.ResumeLayout(False)
        Me.tblLayoutContent.ResumeLayout(False)
        Me.tblLayoutContent.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents tblLayoutPassoQuatro As TableLayoutPanel
    Friend WithEvents pnlPassoQuatro As Panel
    Friend WithEvents lblCEP As Label
    Friend WithEvents lblPassoQuatro As Label
    Friend WithEvents btnPesquisaCEP As Button
    Friend WithEvents txtCEP As MaskedTextBox
    Friend WithEvents pnlMain As Panel
    Friend WithEvents tblLayoutContent As TableLayoutPanel
    Friend WithEvents lblNumero As Label
    Friend WithEvents lblEndereco As Label
    Friend WithEvents txtEndereco As TextBox
    Friend WithEvents txtNumero As TextBox
    Friend WithEvents txtComplemento As TextBox
    Friend WithEvents txtReferencia As TextBox
    Friend WithEvents txtBairro As TextBox
    Friend WithEvents lblComplemento As Label
    Friend WithEvents lblReferencia As Label
    Friend WithEvents lblBairro As Label
    Friend WithEvents lblUF As Label
    Friend WithEvents lblCidade As Label
    Friend WithEvents cboUF As ComboBox
    Friend WithEvents cboCidade As ComboBox
End Class
