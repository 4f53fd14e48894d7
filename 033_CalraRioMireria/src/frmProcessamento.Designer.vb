<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProcessamento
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
        Me.bgwAction = New System.ComponentModel.BackgroundWorker()
        Me.pnPrincipal = New System.Windows.Forms.Panel()
        Me.lbMensagemUsuario = New System.Windows.Forms.Label()
        Me.pnPrincipal.SuspendLayout()
        Me.SuspendLayout()
        '
        'bgwAction
        '
        '
        'pnPrincipal
        '
        Me.pnPrincipal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnPrincipal.Controls.Add(Me.lbMensagemUsuario)
        Me.pnPrincipal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnPrincipal.Location = New System.Drawing.Point(0, 0)
        Me.pnPrincipal.Name = "pnPrincipal"
        Me.pnPrincipal.Size = New System.Drawing.Size(323, 136)
        Me.pnPrincipal.TabIndex = 0
        '
        'lbMensagemUsuario
        '
        Me.lbMensagemUsuario.BackColor = System.Drawing.Color.Silver
        Me.lbMensagemUsuario.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbMensagemUsuario.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbMensagemUsuario.Location = New System.Drawing.Point(0, 46)
        Me.lbMensagemUsuario.Name = "lbMensagemUsuario"
        Me.lbMensagemUsuario.Size = New System.Drawing.Size(323, 43)
        Me.lbMensagemUsuario.TabIndex = 0
        Me.lbMensagemUsuario.Text = "Mensagem  usuario"
        Me.lbMensagemUsuario.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmProcessamento
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(323, 136)
        Me.Controls.Add(Me.pnPrincipal)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmProcessamento"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmProcessamento"
        Me.pnPrincipal.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents bgwAction As System.ComponentModel.BackgroundWorker
    Friend WithEvents pnPrincipal As System.Windows.Forms.Panel
    Friend WithEvents lbMensagemUsuario As System.Windows.Forms.Label
End Class
