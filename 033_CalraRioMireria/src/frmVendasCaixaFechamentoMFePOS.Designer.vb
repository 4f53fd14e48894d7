<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmVendasCaixaFechamentoMFePOS
    Inherits System.Windows.Forms.Form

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lbPOS = New System.Windows.Forms.Label()
        Me.cbPOS = New System.Windows.Forms.ComboBox()
        Me.lbValor = New System.Windows.Forms.Label()
        Me.lbSituacao = New System.Windows.Forms.Label()
        Me.btnSolicitar = New System.Windows.Forms.Button()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lbPOS
        '
        Me.lbPOS.AutoSize = True
        Me.lbPOS.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lbPOS.Location = New System.Drawing.Point(12, 15)
        Me.lbPOS.Name = "lbPOS"
        Me.lbPOS.Text = "POS"
        '
        'cbPOS
        '
        Me.cbPOS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbPOS.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.cbPOS.Location = New System.Drawing.Point(90, 12)
        Me.cbPOS.Name = "cbPOS"
        Me.cbPOS.Size = New System.Drawing.Size(290, 27)
        Me.cbPOS.TabIndex = 0
        '
        'lbValor
        '
        Me.lbValor.AutoSize = True
        Me.lbValor.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lbValor.Location = New System.Drawing.Point(12, 52)
        Me.lbValor.Name = "lbValor"
        Me.lbValor.Text = "Valor:"
        '
        'lbSituacao
        '
        Me.lbSituacao.Location = New System.Drawing.Point(12, 85)
        Me.lbSituacao.Name = "lbSituacao"
        Me.lbSituacao.Size = New System.Drawing.Size(368, 40)
        '
        'btnSolicitar
        '
        Me.btnSolicitar.Location = New System.Drawing.Point(130, 135)
        Me.btnSolicitar.Name = "btnSolicitar"
        Me.btnSolicitar.Size = New System.Drawing.Size(120, 32)
        Me.btnSolicitar.TabIndex = 1
        Me.btnSolicitar.Text = "Enter - Solicitar"
        Me.btnSolicitar.UseVisualStyleBackColor = True
        '
        'btnCancelar
        '
        Me.btnCancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancelar.Location = New System.Drawing.Point(260, 135)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(120, 32)
        Me.btnCancelar.TabIndex = 2
        Me.btnCancelar.Text = "ESC - Cancelar"
        Me.btnCancelar.UseVisualStyleBackColor = True
        '
        'frmVendasCaixaFechamentoMFePOS
        '
        Me.AcceptButton = Me.btnSolicitar
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancelar
        Me.ClientSize = New System.Drawing.Size(392, 180)
        Me.Controls.Add(Me.btnCancelar)
        Me.Controls.Add(Me.btnSolicitar)
        Me.Controls.Add(Me.lbSituacao)
        Me.Controls.Add(Me.lbValor)
        Me.Controls.Add(Me.cbPOS)
        Me.Controls.Add(Me.lbPOS)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmVendasCaixaFechamentoMFePOS"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Pagamento no POS (MF-e)"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lbPOS As System.Windows.Forms.Label
    Friend WithEvents cbPOS As System.Windows.Forms.ComboBox
    Friend WithEvents lbValor As System.Windows.Forms.Label
    Friend WithEvents lbSituacao As System.Windows.Forms.Label
    Friend WithEvents btnSolicitar As System.Windows.Forms.Button
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
End Class
