<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSplashWorker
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
        Me.pbrStatusAtualizacaoCache = New System.Windows.Forms.ProgressBar()
        Me.lbStatus = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'pbrStatusAtualizacaoCache
        '
        Me.pbrStatusAtualizacaoCache.Location = New System.Drawing.Point(41, 208)
        Me.pbrStatusAtualizacaoCache.Name = "pbrStatusAtualizacaoCache"
        Me.pbrStatusAtualizacaoCache.Size = New System.Drawing.Size(437, 23)
        Me.pbrStatusAtualizacaoCache.TabIndex = 2
        Me.pbrStatusAtualizacaoCache.Visible = False
        '
        'lbStatus
        '
        Me.lbStatus.BackColor = System.Drawing.Color.Transparent
        Me.lbStatus.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbStatus.ForeColor = System.Drawing.Color.Red
        Me.lbStatus.Location = New System.Drawing.Point(38, 132)
        Me.lbStatus.Name = "lbStatus"
        Me.lbStatus.Size = New System.Drawing.Size(437, 23)
        Me.lbStatus.TabIndex = 4
        Me.lbStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbStatus.Visible = False
        '
        'frmSplashWorker
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(512, 286)
        Me.Controls.Add(Me.lbStatus)
        Me.Controls.Add(Me.pbrStatusAtualizacaoCache)
        Me.Name = "frmSplashWorker"
        Me.Text = "frmSplashWorker"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents pbrStatusAtualizacaoCache As ProgressBar
    Friend WithEvents lbStatus As Label
End Class
