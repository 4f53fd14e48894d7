<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTecladoNumericoToCombo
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
        Me.txtTextoEditado = New System.Windows.Forms.TextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.pnInfoCombo = New System.Windows.Forms.Panel()
        Me.lblNomeCategoria = New System.Windows.Forms.Label()
        Me.lblEscolhaCombo = New System.Windows.Forms.Label()
        Me.lblNomeCombo = New System.Windows.Forms.Label()
        Me.Teclado_L2_7 = New CalraRio.Mireria.Teclado_L2_7()
        Me.btnBackspace = New CalraRio.Mireria.Util.Controles.BotaoSemFoco()
        Me.Panel1.SuspendLayout()
        Me.pnInfoCombo.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtTextoEditado
        '
        Me.txtTextoEditado.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTextoEditado.Location = New System.Drawing.Point(12, 106)
        Me.txtTextoEditado.Multiline = True
        Me.txtTextoEditado.Name = "txtTextoEditado"
        Me.txtTextoEditado.Size = New System.Drawing.Size(223, 51)
        Me.txtTextoEditado.TabIndex = 1
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.pnInfoCombo)
        Me.Panel1.Controls.Add(Me.Teclado_L2_7)
        Me.Panel1.Controls.Add(Me.btnBackspace)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(322, 429)
        Me.Panel1.TabIndex = 1
        '
        'pnInfoCombo
        '
        Me.pnInfoCombo.BackColor = System.Drawing.Color.DimGray
        Me.pnInfoCombo.Controls.Add(Me.lblNomeCategoria)
        Me.pnInfoCombo.Controls.Add(Me.lblEscolhaCombo)
        Me.pnInfoCombo.Controls.Add(Me.lblNomeCombo)
        Me.pnInfoCombo.Location = New System.Drawing.Point(0, 0)
        Me.pnInfoCombo.Name = "pnInfoCombo"
        Me.pnInfoCombo.Size = New System.Drawing.Size(320, 99)
        Me.pnInfoCombo.TabIndex = 5
        '
        'lblNomeCategoria
        '
        Me.lblNomeCategoria.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.lblNomeCategoria.ForeColor = System.Drawing.Color.White
        Me.lblNomeCategoria.Location = New System.Drawing.Point(0, -1)
        Me.lblNomeCategoria.Name = "lblNomeCategoria"
        Me.lblNomeCategoria.Size = New System.Drawing.Size(180, 46)
        Me.lblNomeCategoria.TabIndex = 0
        Me.lblNomeCategoria.Text = "Categoria"
        '
        'lblEscolhaCombo
        '
        Me.lblEscolhaCombo.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.lblEscolhaCombo.ForeColor = System.Drawing.Color.White
        Me.lblEscolhaCombo.Location = New System.Drawing.Point(180, -1)
        Me.lblEscolhaCombo.Name = "lblEscolhaCombo"
        Me.lblEscolhaCombo.Size = New System.Drawing.Size(141, 19)
        Me.lblEscolhaCombo.TabIndex = 1
        Me.lblEscolhaCombo.Text = "Escolhido..."
        Me.lblEscolhaCombo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblNomeCombo
        '
        Me.lblNomeCombo.Font = New System.Drawing.Font("Tahoma", 15.0!, System.Drawing.FontStyle.Bold)
        Me.lblNomeCombo.ForeColor = System.Drawing.Color.White
        Me.lblNomeCombo.Location = New System.Drawing.Point(0, 45)
        Me.lblNomeCombo.Name = "lblNomeCombo"
        Me.lblNomeCombo.Size = New System.Drawing.Size(321, 53)
        Me.lblNomeCombo.TabIndex = 1
        Me.lblNomeCombo.Text = "Item do Combo"
        '
        'Teclado_L2_7
        '
        Me.Teclado_L2_7.Location = New System.Drawing.Point(8, 161)
        Me.Teclado_L2_7.Name = "Teclado_L2_7"
        Me.Teclado_L2_7.Size = New System.Drawing.Size(308, 265)
        Me.Teclado_L2_7.TabIndex = 4
        Me.Teclado_L2_7.UC_ExibirVirgula = "True"
        '
        'btnBackspace
        '
        Me.btnBackspace.BackColor = System.Drawing.Color.White
        Me.btnBackspace.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.btnBackspace.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnBackspace.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBackspace.ForeColor = System.Drawing.Color.White
        Me.btnBackspace.Image = My.Resources.Resources.btnBackspace
        Me.btnBackspace.Location = New System.Drawing.Point(240, 105)
        Me.btnBackspace.Name = "btnBackspace"
        Me.btnBackspace.Size = New System.Drawing.Size(72, 51)
        Me.btnBackspace.TabIndex = 3
        Me.btnBackspace.Tag = "{BACKSPACE}"
        Me.btnBackspace.UseVisualStyleBackColor = False
        '
        'frmTecladoNumericoToCombo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.linearWhiteVertical
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(322, 429)
        Me.Controls.Add(Me.txtTextoEditado)
        Me.Controls.Add(Me.Panel1)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.Name = "frmTecladoNumericoToCombo"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Digite o texto"
        Me.Panel1.ResumeLayout(False)
        Me.pnInfoCombo.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtTextoEditado As System.Windows.Forms.TextBox
    Friend WithEvents btnBackspace As CalraRio.Mireria.Util.Controles.BotaoSemFoco
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Teclado_L2_7 As CalraRio.Mireria.Teclado_L2_7
    Friend WithEvents pnInfoCombo As System.Windows.Forms.Panel
    Friend WithEvents lblEscolhaCombo As System.Windows.Forms.Label
    Friend WithEvents lblNomeCombo As System.Windows.Forms.Label
    Friend WithEvents lblNomeCategoria As Label
End Class
