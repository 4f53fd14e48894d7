<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInterativo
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
        Me.bgwInteracao = New System.ComponentModel.BackgroundWorker()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TableLayoutPanelControles = New System.Windows.Forms.TableLayoutPanel()
        Me.lbMensagemOperador = New System.Windows.Forms.Label()
        Me.lbMenu = New System.Windows.Forms.Label()
        Me.txtCapturaEntrada = New System.Windows.Forms.TextBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.lbValor = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.gboxAtalhos = New System.Windows.Forms.GroupBox()
        Me.lbAtalhos = New System.Windows.Forms.Label()
        Me.lbTotalPagar = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        Me.TableLayoutPanelControles.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.gboxAtalhos.SuspendLayout()
        Me.SuspendLayout()
        '
        'bgwInteracao
        '
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.TableLayoutPanelControles)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(632, 331)
        Me.Panel1.TabIndex = 0
        '
        'TableLayoutPanelControles
        '
        Me.TableLayoutPanelControles.BackColor = System.Drawing.Color.White
        Me.TableLayoutPanelControles.ColumnCount = 5
        Me.TableLayoutPanelControles.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 14.0!))
        Me.TableLayoutPanelControles.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 19.0!))
        Me.TableLayoutPanelControles.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanelControles.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 136.0!))
        Me.TableLayoutPanelControles.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 15.0!))
        Me.TableLayoutPanelControles.Controls.Add(Me.lbMensagemOperador, 2, 4)
        Me.TableLayoutPanelControles.Controls.Add(Me.lbMenu, 2, 3)
        Me.TableLayoutPanelControles.Controls.Add(Me.txtCapturaEntrada, 2, 5)
        Me.TableLayoutPanelControles.Controls.Add(Me.Panel2, 1, 1)
        Me.TableLayoutPanelControles.Controls.Add(Me.Panel3, 0, 2)
        Me.TableLayoutPanelControles.Controls.Add(Me.gboxAtalhos, 3, 3)
        Me.TableLayoutPanelControles.Controls.Add(Me.lbTotalPagar, 1, 0)
        Me.TableLayoutPanelControles.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanelControles.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanelControles.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.TableLayoutPanelControles.Name = "TableLayoutPanelControles"
        Me.TableLayoutPanelControles.RowCount = 7
        Me.TableLayoutPanelControles.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanelControles.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 45.0!))
        Me.TableLayoutPanelControles.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 10.0!))
        Me.TableLayoutPanelControles.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanelControles.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.TableLayoutPanelControles.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 38.0!))
        Me.TableLayoutPanelControles.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanelControles.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanelControles.Size = New System.Drawing.Size(630, 329)
        Me.TableLayoutPanelControles.TabIndex = 118
        '
        'lbMensagemOperador
        '
        Me.lbMensagemOperador.BackColor = System.Drawing.Color.Transparent
        Me.lbMensagemOperador.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbMensagemOperador.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbMensagemOperador.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(184, Byte), Integer))
        Me.lbMensagemOperador.Location = New System.Drawing.Point(36, 243)
        Me.lbMensagemOperador.Name = "lbMensagemOperador"
        Me.lbMensagemOperador.Size = New System.Drawing.Size(440, 28)
        Me.lbMensagemOperador.TabIndex = 115
        Me.lbMensagemOperador.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'lbMenu
        '
        Me.lbMenu.BackColor = System.Drawing.Color.Transparent
        Me.lbMenu.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbMenu.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbMenu.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(184, Byte), Integer))
        Me.lbMenu.Location = New System.Drawing.Point(36, 75)
        Me.lbMenu.Name = "lbMenu"
        Me.lbMenu.Size = New System.Drawing.Size(440, 168)
        Me.lbMenu.TabIndex = 114
        '
        'txtCapturaEntrada
        '
        Me.TableLayoutPanelControles.SetColumnSpan(Me.txtCapturaEntrada, 2)
        Me.txtCapturaEntrada.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtCapturaEntrada.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCapturaEntrada.Location = New System.Drawing.Point(36, 274)
        Me.txtCapturaEntrada.Name = "txtCapturaEntrada"
        Me.txtCapturaEntrada.Size = New System.Drawing.Size(576, 33)
        Me.txtCapturaEntrada.TabIndex = 113
        Me.txtCapturaEntrada.Visible = False
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Silver
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TableLayoutPanelControles.SetColumnSpan(Me.Panel2, 3)
        Me.Panel2.Controls.Add(Me.lbValor)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(14, 23)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(598, 39)
        Me.Panel2.TabIndex = 119
        '
        'lbValor
        '
        Me.lbValor.AutoSize = True
        Me.lbValor.Dock = System.Windows.Forms.DockStyle.Right
        Me.lbValor.Font = New System.Drawing.Font("Tahoma", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbValor.Location = New System.Drawing.Point(522, 0)
        Me.lbValor.Name = "lbValor"
        Me.lbValor.Size = New System.Drawing.Size(74, 33)
        Me.lbValor.TabIndex = 0
        Me.lbValor.Text = "0,00"
        Me.lbValor.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(138, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.TableLayoutPanelControles.SetColumnSpan(Me.Panel3, 6)
        Me.Panel3.Location = New System.Drawing.Point(3, 68)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(624, 4)
        Me.Panel3.TabIndex = 121
        '
        'gboxAtalhos
        '
        Me.gboxAtalhos.Controls.Add(Me.lbAtalhos)
        Me.gboxAtalhos.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.gboxAtalhos.Location = New System.Drawing.Point(482, 78)
        Me.gboxAtalhos.Name = "gboxAtalhos"
        Me.gboxAtalhos.Size = New System.Drawing.Size(120, 91)
        Me.gboxAtalhos.TabIndex = 120
        Me.gboxAtalhos.TabStop = False
        Me.gboxAtalhos.Text = "Ações"
        '
        'lbAtalhos
        '
        Me.lbAtalhos.AutoSize = True
        Me.lbAtalhos.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbAtalhos.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(184, Byte), Integer))
        Me.lbAtalhos.Location = New System.Drawing.Point(6, 26)
        Me.lbAtalhos.Name = "lbAtalhos"
        Me.lbAtalhos.Size = New System.Drawing.Size(91, 48)
        Me.lbAtalhos.TabIndex = 0
        Me.lbAtalhos.Text = "ESC - Voltar" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "F2 - Cancelar" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "F4 - Sair"
        '
        'lbTotalPagar
        '
        Me.lbTotalPagar.AutoSize = True
        Me.TableLayoutPanelControles.SetColumnSpan(Me.lbTotalPagar, 2)
        Me.lbTotalPagar.Dock = System.Windows.Forms.DockStyle.Left
        Me.lbTotalPagar.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTotalPagar.Location = New System.Drawing.Point(17, 0)
        Me.lbTotalPagar.Name = "lbTotalPagar"
        Me.lbTotalPagar.Size = New System.Drawing.Size(93, 20)
        Me.lbTotalPagar.TabIndex = 122
        Me.lbTotalPagar.Text = "Total a Pagar"
        Me.lbTotalPagar.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'frmInterativo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(632, 331)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmInterativo"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmInterativo"
        Me.Panel1.ResumeLayout(False)
        Me.TableLayoutPanelControles.ResumeLayout(False)
        Me.TableLayoutPanelControles.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.gboxAtalhos.ResumeLayout(False)
        Me.gboxAtalhos.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents bgwInteracao As System.ComponentModel.BackgroundWorker
    Friend WithEvents Panel1 As Panel
    Friend WithEvents TableLayoutPanelControles As TableLayoutPanel
    Friend WithEvents lbMensagemOperador As Label
    Friend WithEvents lbMenu As Label
    Friend WithEvents txtCapturaEntrada As TextBox
    Friend WithEvents Panel2 As Panel
    Friend WithEvents lbValor As Label
    Friend WithEvents gboxAtalhos As GroupBox
    Friend WithEvents Panel3 As Panel
    Friend WithEvents lbTotalPagar As Label
    Friend WithEvents lbAtalhos As Label
End Class
