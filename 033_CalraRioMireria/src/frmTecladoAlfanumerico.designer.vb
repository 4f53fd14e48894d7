<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTecladoAlfanumerico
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTecladoAlfanumerico))
        Me.txtTextoEditado = New System.Windows.Forms.TextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.buAccept = New CalraRio.Mireria.Util.Controles.BotaoSemFoco()
        Me.Teclado_L31 = New CalraRio.Mireria.Teclado_L3()
        Me.SuspendLayout()
        '
        'txtTextoEditado
        '
        Me.txtTextoEditado.Location = New System.Drawing.Point(15, 15)
        Me.txtTextoEditado.Multiline = True
        Me.txtTextoEditado.Name = "txtTextoEditado"
        Me.txtTextoEditado.Size = New System.Drawing.Size(767, 45)
        Me.txtTextoEditado.TabIndex = 2
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(926, 306)
        Me.Panel1.TabIndex = 1
        '
        'buAccept
        '
        Me.buAccept.BackColor = System.Drawing.Color.Transparent
        Me.buAccept.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.buAccept.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.buAccept.Image = CType(resources.GetObject("buAccept.Image"), System.Drawing.Image)
        Me.buAccept.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.buAccept.Location = New System.Drawing.Point(788, 14)
        Me.buAccept.Name = "buAccept"
        Me.buAccept.Size = New System.Drawing.Size(125, 51)
        Me.buAccept.TabIndex = 3
        Me.buAccept.Tag = ""
        Me.buAccept.Text = "Enviar"
        Me.buAccept.UseVisualStyleBackColor = False
        '
        'Teclado_L31
        '
        Me.Teclado_L31.BackColor = System.Drawing.Color.Transparent
        Me.Teclado_L31.Location = New System.Drawing.Point(5, 66)
        Me.Teclado_L31.Name = "Teclado_L31"
        Me.Teclado_L31.Size = New System.Drawing.Size(913, 234)
        Me.Teclado_L31.TabIndex = 4
        '
        'frmTecladoAlfanumerico
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.linearWhiteVertical
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(926, 306)
        Me.Controls.Add(Me.buAccept)
        Me.Controls.Add(Me.txtTextoEditado)
        Me.Controls.Add(Me.Teclado_L31)
        Me.Controls.Add(Me.Panel1)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmTecladoAlfanumerico"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Digite o texto"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Teclado_L31 As CalraRio.Mireria.Teclado_L3
    Friend WithEvents txtTextoEditado As System.Windows.Forms.TextBox
    Friend WithEvents buAccept As CalraRio.Mireria.Util.Controles.BotaoSemFoco
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
End Class
