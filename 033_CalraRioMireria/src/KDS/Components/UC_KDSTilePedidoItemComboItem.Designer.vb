Namespace KDS.Components
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class UC_KDSTilePedidoItemComboItem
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
        Me.lblNome = New System.Windows.Forms.Label()
        Me.tblPanelMain = New System.Windows.Forms.TableLayoutPanel()
        Me.btnEntregue = New System.Windows.Forms.Button()
        Me.btnPronto = New System.Windows.Forms.Button()
        Me.btnEmPreparo = New System.Windows.Forms.Button()
        Me.imgEmPreparo = New System.Windows.Forms.PictureBox()
        Me.imgPronto = New System.Windows.Forms.PictureBox()
        Me.imgEntregue = New System.Windows.Forms.PictureBox()
        Me.pnlBackGround = New System.Windows.Forms.Panel()
        Me.tblPanelMain.SuspendLayout()
        CType(Me.imgEmPreparo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgPronto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgEntregue, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBackGround.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblNome
        '
        Me.lblNome.AutoSize = True
        Me.lblNome.BackColor = System.Drawing.Color.Transparent
        Me.lblNome.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblNome.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblNome.Location = New System.Drawing.Point(3, 2)
        Me.lblNome.Name = "lblNome"
        Me.tblPanelMain.SetRowSpan(Me.lblNome, 3)
        Me.lblNome.Size = New System.Drawing.Size(203, 75)
        Me.lblNome.TabIndex = 0
        Me.lblNome.Text = "Descrição do Item do combo"
        '
        'tblPanelMain
        '
        Me.tblPanelMain.BackColor = System.Drawing.Color.Transparent
        Me.tblPanelMain.ColumnCount = 3
        Me.tblPanelMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblPanelMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 21.0!))
        Me.tblPanelMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tblPanelMain.Controls.Add(Me.btnEntregue, 2, 3)
        Me.tblPanelMain.Controls.Add(Me.btnPronto, 2, 2)
        Me.tblPanelMain.Controls.Add(Me.lblNome, 0, 1)
        Me.tblPanelMain.Controls.Add(Me.btnEmPreparo, 2, 1)
        Me.tblPanelMain.Controls.Add(Me.imgEmPreparo, 1, 1)
        Me.tblPanelMain.Controls.Add(Me.imgPronto, 1, 2)
        Me.tblPanelMain.Controls.Add(Me.imgEntregue, 1, 3)
        Me.tblPanelMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tblPanelMain.Location = New System.Drawing.Point(0, 0)
        Me.tblPanelMain.Name = "tblPanelMain"
        Me.tblPanelMain.RowCount = 5
        Me.tblPanelMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 2.0!))
        Me.tblPanelMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33!))
        Me.tblPanelMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33!))
        Me.tblPanelMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.34!))
        Me.tblPanelMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 2.0!))
        Me.tblPanelMain.Size = New System.Drawing.Size(320, 81)
        Me.tblPanelMain.TabIndex = 1
        '
        'btnEntregue
        '
        Me.btnEntregue.BackColor = System.Drawing.Color.FromArgb(CType(CType(112, Byte), Integer), CType(CType(112, Byte), Integer), CType(CType(112, Byte), Integer))
        Me.btnEntregue.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnEntregue.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.btnEntregue.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnEntregue.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.btnEntregue.ForeColor = System.Drawing.Color.White
        Me.btnEntregue.Location = New System.Drawing.Point(230, 53)
        Me.btnEntregue.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.btnEntregue.Name = "btnEntregue"
        Me.btnEntregue.Size = New System.Drawing.Size(90, 23)
        Me.btnEntregue.TabIndex = 3
        Me.btnEntregue.TabStop = False
        Me.btnEntregue.Text = "F7 Entregue"
        Me.btnEntregue.UseVisualStyleBackColor = False
        '
        'btnPronto
        '
        Me.btnPronto.BackColor = System.Drawing.Color.FromArgb(CType(CType(112, Byte), Integer), CType(CType(112, Byte), Integer), CType(CType(112, Byte), Integer))
        Me.btnPronto.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnPronto.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.btnPronto.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnPronto.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.btnPronto.ForeColor = System.Drawing.Color.White
        Me.btnPronto.Location = New System.Drawing.Point(230, 28)
        Me.btnPronto.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.btnPronto.Name = "btnPronto"
        Me.btnPronto.Size = New System.Drawing.Size(90, 23)
        Me.btnPronto.TabIndex = 2
        Me.btnPronto.TabStop = False
        Me.btnPronto.Text = "F6 Pronto"
        Me.btnPronto.UseVisualStyleBackColor = False
        '
        'btnEmPreparo
        '
        Me.btnEmPreparo.BackColor = System.Drawing.Color.FromArgb(CType(CType(112, Byte), Integer), CType(CType(112, Byte), Integer), CType(CType(112, Byte), Integer))
        Me.btnEmPreparo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnEmPreparo.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.btnEmPreparo.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnEmPreparo.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.btnEmPreparo.ForeColor = System.Drawing.Color.White
        Me.btnEmPreparo.Location = New System.Drawing.Point(230, 3)
        Me.btnEmPreparo.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.btnEmPreparo.Name = "btnEmPreparo"
        Me.btnEmPreparo.Size = New System.Drawing.Size(90, 23)
        Me.btnEmPreparo.TabIndex = 1
        Me.btnEmPreparo.TabStop = False
        Me.btnEmPreparo.Text = "F5 Em Preparo"
        Me.btnEmPreparo.UseVisualStyleBackColor = False
        '
        'imgEmPreparo
        '
        Me.imgEmPreparo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.imgEmPreparo.Image = My.Resources.Resources.led_circle_orange_hi
        Me.imgEmPreparo.Location = New System.Drawing.Point(209, 4)
        Me.imgEmPreparo.Margin = New System.Windows.Forms.Padding(0, 2, 0, 0)
        Me.imgEmPreparo.Name = "imgEmPreparo"
        Me.imgEmPreparo.Size = New System.Drawing.Size(21, 23)
        Me.imgEmPreparo.TabIndex = 4
        Me.imgEmPreparo.TabStop = False
        '
        'imgPronto
        '
        Me.imgPronto.Dock = System.Windows.Forms.DockStyle.Fill
        Me.imgPronto.Image = My.Resources.Resources.led_circle_green_low
        Me.imgPronto.Location = New System.Drawing.Point(209, 29)
        Me.imgPronto.Margin = New System.Windows.Forms.Padding(0, 2, 0, 0)
        Me.imgPronto.Name = "imgPronto"
        Me.imgPronto.Size = New System.Drawing.Size(21, 23)
        Me.imgPronto.TabIndex = 5
        Me.imgPronto.TabStop = False
        '
        'imgEntregue
        '
        Me.imgEntregue.Dock = System.Windows.Forms.DockStyle.Fill
        Me.imgEntregue.Image = My.Resources.Resources.led_circle_blue_dark_low
        Me.imgEntregue.Location = New System.Drawing.Point(209, 54)
        Me.imgEntregue.Margin = New System.Windows.Forms.Padding(0, 2, 0, 0)
        Me.imgEntregue.Name = "imgEntregue"
        Me.imgEntregue.Size = New System.Drawing.Size(21, 23)
        Me.imgEntregue.TabIndex = 6
        Me.imgEntregue.TabStop = False
        '
        'pnlBackGround
        '
        Me.pnlBackGround.Controls.Add(Me.tblPanelMain)
        Me.pnlBackGround.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBackGround.Location = New System.Drawing.Point(0, 0)
        Me.pnlBackGround.Name = "pnlBackGround"
        Me.pnlBackGround.Size = New System.Drawing.Size(320, 81)
        Me.pnlBackGround.TabIndex = 2
        '
        'UC_KDSTilePedidoItemComboItem
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.pnlBackGround)
        Me.MinimumSize = New System.Drawing.Size(320, 71)
        Me.Name = "UC_KDSTilePedidoItemComboItem"
        Me.Size = New System.Drawing.Size(320, 81)
        Me.tblPanelMain.ResumeLayout(False)
        Me.tblPanelMain.PerformLayout()
        CType(Me.imgEmPreparo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgPronto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgEntregue, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBackGround.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lblNome As Label
    Friend WithEvents tblPanelMain As TableLayoutPanel
    Friend WithEvents btnEmPreparo As Button
    Friend WithEvents btnEntregue As Button
    Friend WithEvents btnPronto As Button
    Friend WithEvents imgEmPreparo As PictureBox
    Friend WithEvents imgPronto As PictureBox
    Friend WithEvents imgEntregue As PictureBox
    Friend WithEvents pnlBackGround As Panel
End Class
End Namespace
