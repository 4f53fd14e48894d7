<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBarDeliveryConfirmar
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBarDeliveryConfirmar))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cbAtendente = New System.Windows.Forms.ComboBox()
        Me.lbAtendenteNome = New System.Windows.Forms.Label()
        Me.lbAtendente = New System.Windows.Forms.Label()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.btnSalvar = New System.Windows.Forms.Button()
        Me.pnlheader = New System.Windows.Forms.Panel()
        Me.lbtitulo = New System.Windows.Forms.Label()
        Me.btnfechar = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        Me.pnlheader.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.cbAtendente)
        Me.Panel1.Controls.Add(Me.lbAtendenteNome)
        Me.Panel1.Controls.Add(Me.lbAtendente)
        Me.Panel1.Controls.Add(Me.btnCancelar)
        Me.Panel1.Controls.Add(Me.btnSalvar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 45)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(407, 213)
        Me.Panel1.TabIndex = 27
        '
        'cbAtendente
        '
        Me.cbAtendente.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbAtendente.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbAtendente.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.cbAtendente.FormattingEnabled = True
        Me.cbAtendente.Location = New System.Drawing.Point(11, 73)
        Me.cbAtendente.Name = "cbAtendente"
        Me.cbAtendente.Size = New System.Drawing.Size(380, 27)
        Me.cbAtendente.TabIndex = 1
        '
        'lbAtendenteNome
        '
        Me.lbAtendenteNome.AutoSize = True
        Me.lbAtendenteNome.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lbAtendenteNome.ForeColor = System.Drawing.Color.Blue
        Me.lbAtendenteNome.Location = New System.Drawing.Point(31, 79)
        Me.lbAtendenteNome.Name = "lbAtendenteNome"
        Me.lbAtendenteNome.Size = New System.Drawing.Size(0, 17)
        Me.lbAtendenteNome.TabIndex = 33
        '
        'lbAtendente
        '
        Me.lbAtendente.AutoSize = True
        Me.lbAtendente.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbAtendente.Location = New System.Drawing.Point(7, 51)
        Me.lbAtendente.Name = "lbAtendente"
        Me.lbAtendente.Size = New System.Drawing.Size(100, 19)
        Me.lbAtendente.TabIndex = 32
        Me.lbAtendente.Text = "Entregador"
        '
        'btnCancelar
        '
        Me.btnCancelar.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(78, Byte), Integer), CType(CType(50, Byte), Integer))
        Me.btnCancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancelar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancelar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancelar.ForeColor = System.Drawing.Color.White
        Me.btnCancelar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancelar.Location = New System.Drawing.Point(11, 153)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(164, 38)
        Me.btnCancelar.TabIndex = 31
        Me.btnCancelar.Text = "Esc-Cancelar"
        Me.btnCancelar.UseVisualStyleBackColor = False
        '
        'btnSalvar
        '
        Me.btnSalvar.BackColor = System.Drawing.Color.FromArgb(CType(CType(88, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(110, Byte), Integer))
        Me.btnSalvar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSalvar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSalvar.ForeColor = System.Drawing.Color.White
        Me.btnSalvar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSalvar.Location = New System.Drawing.Point(227, 153)
        Me.btnSalvar.Name = "btnSalvar"
        Me.btnSalvar.Size = New System.Drawing.Size(164, 38)
        Me.btnSalvar.TabIndex = 29
        Me.btnSalvar.Text = "F3-Confirmar    "
        Me.btnSalvar.UseVisualStyleBackColor = False
        '
        'pnlheader
        '
        Me.pnlheader.BackColor = System.Drawing.Color.Black
        Me.pnlheader.Controls.Add(Me.lbtitulo)
        Me.pnlheader.Controls.Add(Me.btnfechar)
        Me.pnlheader.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlheader.Location = New System.Drawing.Point(0, 0)
        Me.pnlheader.Name = "pnlheader"
        Me.pnlheader.Size = New System.Drawing.Size(407, 45)
        Me.pnlheader.TabIndex = 61
        '
        'lbtitulo
        '
        Me.lbtitulo.AutoSize = True
        Me.lbtitulo.BackColor = System.Drawing.Color.Transparent
        Me.lbtitulo.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbtitulo.ForeColor = System.Drawing.Color.White
        Me.lbtitulo.Location = New System.Drawing.Point(12, 13)
        Me.lbtitulo.Name = "lbtitulo"
        Me.lbtitulo.Size = New System.Drawing.Size(288, 23)
        Me.lbtitulo.TabIndex = 46
        Me.lbtitulo.Text = "Confirmar saída para entrega"
        '
        'btnfechar
        '
        Me.btnfechar.BackColor = System.Drawing.Color.Transparent
        Me.btnfechar.BackgroundImage = CType(resources.GetObject("btnfechar.BackgroundImage"), System.Drawing.Image)
        Me.btnfechar.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnfechar.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnfechar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnfechar.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnfechar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnfechar.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnfechar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnfechar.Location = New System.Drawing.Point(362, 0)
        Me.btnfechar.Name = "btnfechar"
        Me.btnfechar.Size = New System.Drawing.Size(45, 45)
        Me.btnfechar.TabIndex = 40
        Me.btnfechar.TabStop = False
        Me.btnfechar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnfechar.UseVisualStyleBackColor = False
        '
        'frmBarDeliveryConfirmar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.CancelButton = Me.btnCancelar
        Me.ClientSize = New System.Drawing.Size(407, 258)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.pnlheader)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmBarDeliveryConfirmar"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Confirmar saída para entrega"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.pnlheader.ResumeLayout(False)
        Me.pnlheader.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lbAtendenteNome As System.Windows.Forms.Label
    Friend WithEvents lbAtendente As System.Windows.Forms.Label
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
    Friend WithEvents btnSalvar As System.Windows.Forms.Button
    Friend WithEvents cbAtendente As System.Windows.Forms.ComboBox
    Friend WithEvents pnlheader As System.Windows.Forms.Panel
    Friend WithEvents lbtitulo As System.Windows.Forms.Label
    Friend WithEvents btnfechar As System.Windows.Forms.Button

End Class
