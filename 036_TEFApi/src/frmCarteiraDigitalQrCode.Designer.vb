<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCarteiraDigitalQrCode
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
        Me.pnContent = New System.Windows.Forms.Panel()
        Me.tbPrincipal = New System.Windows.Forms.TableLayoutPanel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.lbValor = New System.Windows.Forms.Label()
        Me.lbDicas = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.pbQrCode = New System.Windows.Forms.PictureBox()
        Me.gboxAtalhos = New System.Windows.Forms.GroupBox()
        Me.lbAtalhos = New System.Windows.Forms.Label()
        Me.pnContent.SuspendLayout()
        Me.tbPrincipal.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.pbQrCode, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gboxAtalhos.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnContent
        '
        Me.pnContent.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnContent.Controls.Add(Me.tbPrincipal)
        Me.pnContent.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnContent.Location = New System.Drawing.Point(0, 0)
        Me.pnContent.Name = "pnContent"
        Me.pnContent.Size = New System.Drawing.Size(747, 467)
        Me.pnContent.TabIndex = 1
        '
        'tbPrincipal
        '
        Me.tbPrincipal.BackColor = System.Drawing.Color.White
        Me.tbPrincipal.ColumnCount = 5
        Me.tbPrincipal.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 8.0!))
        Me.tbPrincipal.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 112.0!))
        Me.tbPrincipal.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tbPrincipal.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 112.0!))
        Me.tbPrincipal.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 8.0!))
        Me.tbPrincipal.Controls.Add(Me.Label1, 0, 0)
        Me.tbPrincipal.Controls.Add(Me.Panel2, 0, 1)
        Me.tbPrincipal.Controls.Add(Me.lbDicas, 1, 3)
        Me.tbPrincipal.Controls.Add(Me.Panel3, 0, 4)
        Me.tbPrincipal.Controls.Add(Me.pbQrCode, 2, 5)
        Me.tbPrincipal.Controls.Add(Me.gboxAtalhos, 3, 5)
        Me.tbPrincipal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbPrincipal.Location = New System.Drawing.Point(0, 0)
        Me.tbPrincipal.Name = "tbPrincipal"
        Me.tbPrincipal.Padding = New System.Windows.Forms.Padding(10)
        Me.tbPrincipal.RowCount = 6
        Me.tbPrincipal.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tbPrincipal.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 44.0!))
        Me.tbPrincipal.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 9.0!))
        Me.tbPrincipal.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 17.0!))
        Me.tbPrincipal.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tbPrincipal.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tbPrincipal.Size = New System.Drawing.Size(745, 465)
        Me.tbPrincipal.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.tbPrincipal.SetColumnSpan(Me.Label1, 6)
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(13, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(94, 20)
        Me.Label1.TabIndex = 127
        Me.Label1.Text = "Total a Pagar"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Silver
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbPrincipal.SetColumnSpan(Me.Panel2, 6)
        Me.Panel2.Controls.Add(Me.lbValor)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(10, 33)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(722, 38)
        Me.Panel2.TabIndex = 126
        '
        'lbValor
        '
        Me.lbValor.AutoSize = True
        Me.lbValor.Dock = System.Windows.Forms.DockStyle.Right
        Me.lbValor.Font = New System.Drawing.Font("Tahoma", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbValor.Location = New System.Drawing.Point(646, 0)
        Me.lbValor.Name = "lbValor"
        Me.lbValor.Size = New System.Drawing.Size(74, 33)
        Me.lbValor.TabIndex = 0
        Me.lbValor.Text = "0,00"
        Me.lbValor.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lbDicas
        '
        Me.lbDicas.AutoSize = True
        Me.tbPrincipal.SetColumnSpan(Me.lbDicas, 2)
        Me.lbDicas.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lbDicas.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbDicas.Location = New System.Drawing.Point(21, 84)
        Me.lbDicas.Name = "lbDicas"
        Me.lbDicas.Size = New System.Drawing.Size(591, 16)
        Me.lbDicas.TabIndex = 124
        Me.lbDicas.Text = "Aponte a câmera para o QR Code exibido abaixo e efetue seu pagamento:"
        Me.lbDicas.Visible = False
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(138, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tbPrincipal.SetColumnSpan(Me.Panel3, 6)
        Me.Panel3.Location = New System.Drawing.Point(13, 103)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(719, 6)
        Me.Panel3.TabIndex = 122
        '
        'pbQrCode
        '
        Me.pbQrCode.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbQrCode.Location = New System.Drawing.Point(133, 133)
        Me.pbQrCode.Name = "pbQrCode"
        Me.pbQrCode.Size = New System.Drawing.Size(479, 319)
        Me.pbQrCode.TabIndex = 0
        Me.pbQrCode.TabStop = False
        '
        'gboxAtalhos
        '
        Me.gboxAtalhos.Controls.Add(Me.lbAtalhos)
        Me.gboxAtalhos.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.gboxAtalhos.Location = New System.Drawing.Point(618, 133)
        Me.gboxAtalhos.Name = "gboxAtalhos"
        Me.gboxAtalhos.Size = New System.Drawing.Size(106, 87)
        Me.gboxAtalhos.TabIndex = 125
        Me.gboxAtalhos.TabStop = False
        Me.gboxAtalhos.Text = "Ações"
        '
        'lbAtalhos
        '
        Me.lbAtalhos.AutoSize = True
        Me.lbAtalhos.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbAtalhos.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(184, Byte), Integer))
        Me.lbAtalhos.Location = New System.Drawing.Point(6, 28)
        Me.lbAtalhos.Name = "lbAtalhos"
        Me.lbAtalhos.Size = New System.Drawing.Size(92, 32)
        Me.lbAtalhos.TabIndex = 0
        Me.lbAtalhos.Text = "F2 - Cancelar" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "F4 - Sair"
        '
        'frmCarteiraDigitalQrCode
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(747, 467)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnContent)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmCarteiraDigitalQrCode"
        Me.ShowIcon = False
        Me.Text = "frmCarteiraDigitalQrCode"
        Me.pnContent.ResumeLayout(False)
        Me.tbPrincipal.ResumeLayout(False)
        Me.tbPrincipal.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.pbQrCode, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gboxAtalhos.ResumeLayout(False)
        Me.gboxAtalhos.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents pnContent As Windows.Forms.Panel
    Friend WithEvents tbPrincipal As Windows.Forms.TableLayoutPanel
    Friend WithEvents pbQrCode As Windows.Forms.PictureBox
    Friend WithEvents Panel3 As Windows.Forms.Panel
    Friend WithEvents lbDicas As Windows.Forms.Label
    Friend WithEvents gboxAtalhos As Windows.Forms.GroupBox
    Friend WithEvents lbAtalhos As Windows.Forms.Label
    Friend WithEvents Panel2 As Windows.Forms.Panel
    Friend WithEvents lbValor As Windows.Forms.Label
    Friend WithEvents Label1 As Windows.Forms.Label
End Class
