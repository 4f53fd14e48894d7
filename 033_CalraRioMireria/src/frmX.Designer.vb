<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmX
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmX))
        Me.rtbX = New System.Windows.Forms.RichTextBox()
        Me.SuspendLayout()
        '
        'rtbX
        '
        Me.rtbX.BackColor = System.Drawing.Color.White
        Me.rtbX.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.rtbX.Location = New System.Drawing.Point(12, 12)
        Me.rtbX.Name = "rtbX"
        Me.rtbX.ReadOnly = True
        Me.rtbX.Size = New System.Drawing.Size(296, 462)
        Me.rtbX.TabIndex = 0
        Me.rtbX.Text = ""
        '
        'frmX
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(320, 486)
        Me.Controls.Add(Me.rtbX)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmX"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Leitura X"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents rtbX As System.Windows.Forms.RichTextBox
End Class
