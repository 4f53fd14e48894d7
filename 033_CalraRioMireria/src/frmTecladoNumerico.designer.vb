<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTecladoNumerico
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTecladoNumerico))
        Me.txtTextoEditado = New System.Windows.Forms.TextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Teclado_L2_61 = New CalraRio.Mireria.Teclado_L2_6()
        Me.buAccept = New CalraRio.Mireria.Util.Controles.BotaoSemFoco()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtTextoEditado
        '
        Me.txtTextoEditado.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTextoEditado.Location = New System.Drawing.Point(12, 12)
        Me.txtTextoEditado.Multiline = True
        Me.txtTextoEditado.Name = "txtTextoEditado"
        Me.txtTextoEditado.Size = New System.Drawing.Size(192, 51)
        Me.txtTextoEditado.TabIndex = 1
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Teclado_L2_61)
        Me.Panel1.Controls.Add(Me.buAccept)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(322, 339)
        Me.Panel1.TabIndex = 1
        '
        'Teclado_L2_61
        '
        Me.Teclado_L2_61.Location = New System.Drawing.Point(8, 67)
        Me.Teclado_L2_61.Name = "Teclado_L2_61"
        Me.Teclado_L2_61.Size = New System.Drawing.Size(308, 265)
        Me.Teclado_L2_61.TabIndex = 4
        Me.Teclado_L2_61.UC_ExibirVirgula = "True"
        '
        'buAccept
        '
        Me.buAccept.BackColor = System.Drawing.Color.FromArgb(CType(CType(88, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(110, Byte), Integer))
        Me.buAccept.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.buAccept.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.buAccept.ForeColor = System.Drawing.Color.White
        Me.buAccept.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.buAccept.Location = New System.Drawing.Point(209, 11)
        Me.buAccept.Name = "buAccept"
        Me.buAccept.Size = New System.Drawing.Size(103, 51)
        Me.buAccept.TabIndex = 3
        Me.buAccept.Tag = ""
        Me.buAccept.Text = "Enviar"
        Me.buAccept.UseVisualStyleBackColor = False
        '
        'frmTecladoNumerico
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.linearWhiteVertical
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(322, 339)
        Me.Controls.Add(Me.txtTextoEditado)
        Me.Controls.Add(Me.Panel1)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmTecladoNumerico"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Digite o texto"
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtTextoEditado As System.Windows.Forms.TextBox
    Friend WithEvents buAccept As CalraRio.Mireria.Util.Controles.BotaoSemFoco
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Teclado_L2_61 As CalraRio.Mireria.Teclado_L2_6
End Class
