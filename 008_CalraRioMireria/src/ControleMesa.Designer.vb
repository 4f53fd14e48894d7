<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControleMesa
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
        Me.components = New System.ComponentModel.Container()
        Me.tmrAlerta = New System.Windows.Forms.Timer(Me.components)
        Me.pnlStatus = New System.Windows.Forms.Panel()
        Me.lbNumeroAgrupamento = New System.Windows.Forms.Label()
        Me.lbID = New System.Windows.Forms.Label()
        Me.lbValor = New System.Windows.Forms.Label()
        Me.pnlStatus.SuspendLayout()
        Me.SuspendLayout()
        '
        'tmrAlerta
        '
        Me.tmrAlerta.Enabled = True
        Me.tmrAlerta.Interval = 2000
        '
        'pnlStatus
        '
        Me.pnlStatus.BackColor = System.Drawing.Color.Transparent
        Me.pnlStatus.BackgroundImage = Global.CalraRio.Mireria.My.Resources.Resources.MesaFechada
        Me.pnlStatus.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnlStatus.Controls.Add(Me.lbNumeroAgrupamento)
        Me.pnlStatus.Controls.Add(Me.lbID)
        Me.pnlStatus.Controls.Add(Me.lbValor)
        Me.pnlStatus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlStatus.Location = New System.Drawing.Point(0, 0)
        Me.pnlStatus.Name = "pnlStatus"
        Me.pnlStatus.Size = New System.Drawing.Size(46, 46)
        Me.pnlStatus.TabIndex = 2
        '
        'lbNumeroAgrupamento
        '
        Me.lbNumeroAgrupamento.AutoSize = True
        Me.lbNumeroAgrupamento.BackColor = System.Drawing.Color.Transparent
        Me.lbNumeroAgrupamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbNumeroAgrupamento.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lbNumeroAgrupamento.Location = New System.Drawing.Point(3, 3)
        Me.lbNumeroAgrupamento.Name = "lbNumeroAgrupamento"
        Me.lbNumeroAgrupamento.Size = New System.Drawing.Size(17, 13)
        Me.lbNumeroAgrupamento.TabIndex = 2
        Me.lbNumeroAgrupamento.Text = "[]"
        Me.lbNumeroAgrupamento.Visible = False
        '
        'lbID
        '
        Me.lbID.BackColor = System.Drawing.Color.Transparent
        Me.lbID.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbID.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbID.ForeColor = System.Drawing.Color.Black
        Me.lbID.Location = New System.Drawing.Point(0, 0)
        Me.lbID.Name = "lbID"
        Me.lbID.Size = New System.Drawing.Size(46, 46)
        Me.lbID.TabIndex = 0
        Me.lbID.Text = "Mesa"
        Me.lbID.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbValor
        '
        Me.lbValor.AutoSize = True
        Me.lbValor.BackColor = System.Drawing.Color.Transparent
        Me.lbValor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbValor.Location = New System.Drawing.Point(27, 18)
        Me.lbValor.Name = "lbValor"
        Me.lbValor.Size = New System.Drawing.Size(49, 13)
        Me.lbValor.TabIndex = 1
        Me.lbValor.Text = "Valores"
        Me.lbValor.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lbValor.Visible = False
        '
        'ControleMesa
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.pnlStatus)
        Me.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "ControleMesa"
        Me.Size = New System.Drawing.Size(46, 46)
        Me.pnlStatus.ResumeLayout(False)
        Me.pnlStatus.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lbID As System.Windows.Forms.Label
    Friend WithEvents lbValor As System.Windows.Forms.Label
    Friend WithEvents pnlStatus As System.Windows.Forms.Panel
    Friend WithEvents lbNumeroAgrupamento As System.Windows.Forms.Label
    Friend WithEvents tmrAlerta As System.Windows.Forms.Timer

End Class
