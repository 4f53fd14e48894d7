Namespace Util.Controles
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UC_BotaoTextoComDetalhes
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
        Me.pnlMain = New System.Windows.Forms.Panel()
        Me.tblLayoutComponents = New System.Windows.Forms.TableLayoutPanel()
        Me.lblDescricaoDetalhe = New System.Windows.Forms.Label()
        Me.lblDescricaoPrincipal = New System.Windows.Forms.Label()
        Me.pnlMain.SuspendLayout()
        Me.tblLayoutComponents.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlMain
        '
        Me.pnlMain.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.pnlMain.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnlMain.Controls.Add(Me.tblLayoutComponents)
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain.Location = New System.Drawing.Point(0, 0)
        Me.pnlMain.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Padding = New System.Windows.Forms.Padding(3)
        Me.pnlMain.Size = New System.Drawing.Size(152, 49)
        Me.pnlMain.TabIndex = 1
        '
        'tblLayoutComponents
        '
        Me.tblLayoutComponents.BackColor = System.Drawing.SystemColors.Control
        Me.tblLayoutComponents.ColumnCount = 1
        Me.tblLayoutComponents.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblLayoutComponents.Controls.Add(Me.lblDescricaoDetalhe, 0, 1)
        Me.tblLayoutComponents.Controls.Add(Me.lblDescricaoPrincipal, 0, 0)
        Me.tblLayoutComponents.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tblLayoutComponents.Location = New System.Drawing.Point(3, 3)
        Me.tblLayoutComponents.Margin = New System.Windows.Forms.Padding(0)
        Me.tblLayoutComponents.Name = "tblLayoutComponents"
        Me.tblLayoutComponents.RowCount = 2
        Me.tblLayoutComponents.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 70.0!))
        Me.tblLayoutComponents.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 30.0!))
        Me.tblLayoutComponents.Size = New System.Drawing.Size(146, 43)
        Me.tblLayoutComponents.TabIndex = 1
        '
        'lblDescricaoDetalhe
        '
        Me.lblDescricaoDetalhe.AutoSize = True
        Me.lblDescricaoDetalhe.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblDescricaoDetalhe.Font = New System.Drawing.Font("Tahoma", 7.0!)
        Me.lblDescricaoDetalhe.Location = New System.Drawing.Point(0, 30)
        Me.lblDescricaoDetalhe.Margin = New System.Windows.Forms.Padding(0)
        Me.lblDescricaoDetalhe.Name = "lblDescricaoDetalhe"
        Me.lblDescricaoDetalhe.Size = New System.Drawing.Size(146, 13)
        Me.lblDescricaoDetalhe.TabIndex = 1
        Me.lblDescricaoDetalhe.Text = "Label2"
        Me.lblDescricaoDetalhe.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblDescricaoPrincipal
        '
        Me.lblDescricaoPrincipal.AutoEllipsis = True
        Me.lblDescricaoPrincipal.AutoSize = True
        Me.lblDescricaoPrincipal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblDescricaoPrincipal.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblDescricaoPrincipal.Location = New System.Drawing.Point(0, 0)
        Me.lblDescricaoPrincipal.Margin = New System.Windows.Forms.Padding(0)
        Me.lblDescricaoPrincipal.Name = "lblDescricaoPrincipal"
        Me.lblDescricaoPrincipal.Size = New System.Drawing.Size(146, 30)
        Me.lblDescricaoPrincipal.TabIndex = 0
        Me.lblDescricaoPrincipal.Text = "Label1Label1Label1Label1Label1Label1Label1"
        Me.lblDescricaoPrincipal.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'UC_BotaoTextoComDetalhes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Controls.Add(Me.pnlMain)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "UC_BotaoTextoComDetalhes"
        Me.Size = New System.Drawing.Size(152, 49)
        Me.pnlMain.ResumeLayout(False)
        Me.tblLayoutComponents.ResumeLayout(False)
        Me.tblLayoutComponents.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents pnlMain As Panel
    Friend WithEvents tblLayoutComponents As TableLayoutPanel
    Friend WithEvents lblDescricaoDetalhe As Label
    Friend WithEvents lblDescricaoPrincipal As Label
End Class
End Namespace
