Namespace KDS.Components
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UC_KDSTilePedidoItem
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
        Me.tblPanelMain = New System.Windows.Forms.TableLayoutPanel()
        Me.btnEntregue = New System.Windows.Forms.Button()
        Me.btnPronto = New System.Windows.Forms.Button()
        Me.lblNome = New System.Windows.Forms.Label()
        Me.btnEmPreparo = New System.Windows.Forms.Button()
        Me.imgEmPreparo = New System.Windows.Forms.PictureBox()
        Me.imgPronto = New System.Windows.Forms.PictureBox()
        Me.imgEntregue = New System.Windows.Forms.PictureBox()
        Me.pnlLinhaInferior = New System.Windows.Forms.Panel()
        Me.lblObsItem = New System.Windows.Forms.Label()
        Me.lblTempoProducao = New System.Windows.Forms.Label()
        Me.pnlBackGround = New System.Windows.Forms.Panel()
        Me.tblLayoutRodape = New System.Windows.Forms.TableLayoutPanel()
        Me.lblAtendente = New System.Windows.Forms.Label()
        Me.tblPanelMain.SuspendLayout()
        CType(Me.imgEmPreparo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgPronto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgEntregue, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBackGround.SuspendLayout()
        Me.tblLayoutRodape.SuspendLayout()
        Me.SuspendLayout()
        '
        'tblPanelMain
        '
        Me.tblPanelMain.BackColor = System.Drawing.Color.Transparent
        Me.tblPanelMain.ColumnCount = 3
        Me.tblPanelMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblPanelMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 21.0!))
        Me.tblPanelMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 90.0!))
        Me.tblPanelMain.Controls.Add(Me.btnEntregue, 2, 2)
        Me.tblPanelMain.Controls.Add(Me.btnPronto, 2, 1)
        Me.tblPanelMain.Controls.Add(Me.lblNome, 0, 0)
        Me.tblPanelMain.Controls.Add(Me.btnEmPreparo, 2, 0)
        Me.tblPanelMain.Controls.Add(Me.imgEmPreparo, 1, 0)
        Me.tblPanelMain.Controls.Add(Me.imgPronto, 1, 1)
        Me.tblPanelMain.Controls.Add(Me.imgEntregue, 1, 2)
        Me.tblPanelMain.Controls.Add(Me.pnlLinhaInferior, 0, 4)
        Me.tblPanelMain.Controls.Add(Me.lblObsItem, 0, 1)
        Me.tblPanelMain.Controls.Add(Me.tblLayoutRodape, 0, 3)
        Me.tblPanelMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tblPanelMain.Location = New System.Drawing.Point(0, 0)
        Me.tblPanelMain.Name = "tblPanelMain"
        Me.tblPanelMain.RowCount = 5
        Me.tblPanelMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 23.0!))
        Me.tblPanelMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 23.0!))
        Me.tblPanelMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 23.0!))
        Me.tblPanelMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 12.0!))
        Me.tblPanelMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 2.0!))
        Me.tblPanelMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tblPanelMain.Size = New System.Drawing.Size(315, 85)
        Me.tblPanelMain.TabIndex = 2
        '
        'btnEntregue
        '
        Me.btnEntregue.BackColor = System.Drawing.Color.FromArgb(CType(CType(112, Byte), Integer), CType(CType(112, Byte), Integer), CType(CType(112, Byte), Integer))
        Me.btnEntregue.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnEntregue.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.btnEntregue.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnEntregue.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.btnEntregue.ForeColor = System.Drawing.Color.White
        Me.btnEntregue.Location = New System.Drawing.Point(225, 47)
        Me.btnEntregue.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.btnEntregue.Name = "btnEntregue"
        Me.btnEntregue.Size = New System.Drawing.Size(90, 21)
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
        Me.btnPronto.Location = New System.Drawing.Point(225, 24)
        Me.btnPronto.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.btnPronto.Name = "btnPronto"
        Me.btnPronto.Size = New System.Drawing.Size(90, 21)
        Me.btnPronto.TabIndex = 2
        Me.btnPronto.TabStop = False
        Me.btnPronto.Text = "F6 Pronto"
        Me.btnPronto.UseVisualStyleBackColor = False
        '
        'lblNome
        '
        Me.lblNome.AutoSize = True
        Me.lblNome.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblNome.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblNome.Location = New System.Drawing.Point(3, 0)
        Me.lblNome.Name = "lblNome"
        Me.lblNome.Size = New System.Drawing.Size(198, 23)
        Me.lblNome.TabIndex = 0
        Me.lblNome.Text = "Descrição do Item do combo"
        '
        'btnEmPreparo
        '
        Me.btnEmPreparo.BackColor = System.Drawing.Color.FromArgb(CType(CType(112, Byte), Integer), CType(CType(112, Byte), Integer), CType(CType(112, Byte), Integer))
        Me.btnEmPreparo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnEmPreparo.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.btnEmPreparo.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnEmPreparo.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.btnEmPreparo.ForeColor = System.Drawing.Color.White
        Me.btnEmPreparo.Location = New System.Drawing.Point(225, 1)
        Me.btnEmPreparo.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.btnEmPreparo.Name = "btnEmPreparo"
        Me.btnEmPreparo.Size = New System.Drawing.Size(90, 21)
        Me.btnEmPreparo.TabIndex = 1
        Me.btnEmPreparo.TabStop = False
        Me.btnEmPreparo.Text = "F5 Em Preparo"
        Me.btnEmPreparo.UseVisualStyleBackColor = False
        '
        'imgEmPreparo
        '
        Me.imgEmPreparo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.imgEmPreparo.Image = My.Resources.Resources.led_circle_orange_hi
        Me.imgEmPreparo.Location = New System.Drawing.Point(204, 2)
        Me.imgEmPreparo.Margin = New System.Windows.Forms.Padding(0, 2, 2, 0)
        Me.imgEmPreparo.Name = "imgEmPreparo"
        Me.imgEmPreparo.Size = New System.Drawing.Size(19, 21)
        Me.imgEmPreparo.TabIndex = 4
        Me.imgEmPreparo.TabStop = False
        Me.imgEmPreparo.Visible = False
        '
        'imgPronto
        '
        Me.imgPronto.Dock = System.Windows.Forms.DockStyle.Fill
        Me.imgPronto.Image = My.Resources.Resources.led_circle_green_low
        Me.imgPronto.Location = New System.Drawing.Point(204, 25)
        Me.imgPronto.Margin = New System.Windows.Forms.Padding(0, 2, 0, 0)
        Me.imgPronto.Name = "imgPronto"
        Me.imgPronto.Size = New System.Drawing.Size(21, 21)
        Me.imgPronto.TabIndex = 5
        Me.imgPronto.TabStop = False
        Me.imgPronto.Visible = False
        '
        'imgEntregue
        '
        Me.imgEntregue.Dock = System.Windows.Forms.DockStyle.Fill
        Me.imgEntregue.Image = My.Resources.Resources.led_circle_blue_dark_low
        Me.imgEntregue.Location = New System.Drawing.Point(204, 48)
        Me.imgEntregue.Margin = New System.Windows.Forms.Padding(0, 2, 0, 0)
        Me.imgEntregue.Name = "imgEntregue"
        Me.imgEntregue.Size = New System.Drawing.Size(21, 21)
        Me.imgEntregue.TabIndex = 6
        Me.imgEntregue.TabStop = False
        Me.imgEntregue.Visible = False
        '
        'pnlLinhaInferior
        '
        Me.pnlLinhaInferior.BackColor = System.Drawing.Color.Black
        Me.tblPanelMain.SetColumnSpan(Me.pnlLinhaInferior, 3)
        Me.pnlLinhaInferior.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlLinhaInferior.Location = New System.Drawing.Point(0, 84)
        Me.pnlLinhaInferior.Margin = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.pnlLinhaInferior.Name = "pnlLinhaInferior"
        Me.pnlLinhaInferior.Size = New System.Drawing.Size(315, 1)
        Me.pnlLinhaInferior.TabIndex = 8
        '
        'lblObsItem
        '
        Me.lblObsItem.AutoEllipsis = True
        Me.lblObsItem.AutoSize = True
        Me.lblObsItem.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblObsItem.Location = New System.Drawing.Point(3, 23)
        Me.lblObsItem.Name = "lblObsItem"
        Me.tblPanelMain.SetRowSpan(Me.lblObsItem, 2)
        Me.lblObsItem.Size = New System.Drawing.Size(105, 13)
        Me.lblObsItem.TabIndex = 9
        Me.lblObsItem.Text = "Observação do Item"
        '
        'lblTempoProducao
        '
        Me.lblTempoProducao.AutoSize = True
        Me.lblTempoProducao.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTempoProducao.Font = New System.Drawing.Font("Tahoma", 7.25!)
        Me.lblTempoProducao.Location = New System.Drawing.Point(177, 0)
        Me.lblTempoProducao.Name = "lblTempoProducao"
        Me.lblTempoProducao.Size = New System.Drawing.Size(135, 12)
        Me.lblTempoProducao.TabIndex = 10
        Me.lblTempoProducao.Text = "Tempo preparo: 10min"
        Me.lblTempoProducao.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'pnlBackGround
        '
        Me.pnlBackGround.BackColor = System.Drawing.Color.Transparent
        Me.pnlBackGround.Controls.Add(Me.tblPanelMain)
        Me.pnlBackGround.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBackGround.Location = New System.Drawing.Point(3, 2)
        Me.pnlBackGround.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlBackGround.Name = "pnlBackGround"
        Me.pnlBackGround.Size = New System.Drawing.Size(315, 85)
        Me.pnlBackGround.TabIndex = 3
        '
        'tblLayoutRodape
        '
        Me.tblLayoutRodape.ColumnCount = 2
        Me.tblPanelMain.SetColumnSpan(Me.tblLayoutRodape, 3)
        Me.tblLayoutRodape.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 55.23809!))
        Me.tblLayoutRodape.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 44.76191!))
        Me.tblLayoutRodape.Controls.Add(Me.lblAtendente, 0, 0)
        Me.tblLayoutRodape.Controls.Add(Me.lblTempoProducao, 1, 0)
        Me.tblLayoutRodape.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tblLayoutRodape.Location = New System.Drawing.Point(0, 69)
        Me.tblLayoutRodape.Margin = New System.Windows.Forms.Padding(0)
        Me.tblLayoutRodape.Name = "tblLayoutRodape"
        Me.tblLayoutRodape.RowCount = 1
        Me.tblLayoutRodape.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tblLayoutRodape.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tblLayoutRodape.Size = New System.Drawing.Size(315, 12)
        Me.tblLayoutRodape.TabIndex = 11
        '
        'lblAtendente
        '
        Me.lblAtendente.AutoSize = True
        Me.lblAtendente.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblAtendente.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblAtendente.Location = New System.Drawing.Point(3, 0)
        Me.lblAtendente.Name = "lblAtendente"
        Me.lblAtendente.Size = New System.Drawing.Size(168, 12)
        Me.lblAtendente.TabIndex = 8
        Me.lblAtendente.Text = "Atendente: Nome"
        '
        'UC_KDSTilePedidoItem
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.pnlBackGround)
        Me.Name = "UC_KDSTilePedidoItem"
        Me.Padding = New System.Windows.Forms.Padding(3, 2, 2, 2)
        Me.Size = New System.Drawing.Size(320, 89)
        Me.tblPanelMain.ResumeLayout(False)
        Me.tblPanelMain.PerformLayout()
        CType(Me.imgEmPreparo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgPronto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgEntregue, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBackGround.ResumeLayout(False)
        Me.tblLayoutRodape.ResumeLayout(False)
        Me.tblLayoutRodape.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents tblPanelMain As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnEntregue As System.Windows.Forms.Button
    Friend WithEvents btnPronto As System.Windows.Forms.Button
    Friend WithEvents lblNome As System.Windows.Forms.Label
    Friend WithEvents btnEmPreparo As System.Windows.Forms.Button
    Friend WithEvents imgEmPreparo As System.Windows.Forms.PictureBox
    Friend WithEvents imgPronto As System.Windows.Forms.PictureBox
    Friend WithEvents imgEntregue As System.Windows.Forms.PictureBox
    Friend WithEvents pnlLinhaInferior As System.Windows.Forms.Panel
    Friend WithEvents pnlBackGround As System.Windows.Forms.Panel
    Friend WithEvents lblObsItem As System.Windows.Forms.Label
    Friend WithEvents lblTempoProducao As System.Windows.Forms.Label
    Friend WithEvents tblLayoutRodape As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblAtendente As System.Windows.Forms.Label


End Class
End Namespace
