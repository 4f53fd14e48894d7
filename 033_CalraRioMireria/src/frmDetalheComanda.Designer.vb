<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDetalheComanda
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
        Me.lbComanda = New System.Windows.Forms.Label()
        Me.txtComanda = New System.Windows.Forms.TextBox()
        Me.dgItens = New System.Windows.Forms.DataGridView()
        Me.colComanda = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCliente = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colValor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.lbTotal = New System.Windows.Forms.Label()
        Me.btnConfirmar = New System.Windows.Forms.Button()
        Me.btnCancelar = New System.Windows.Forms.Button()
        CType(Me.dgItens, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lbComanda
        '
        Me.lbComanda.AutoSize = True
        Me.lbComanda.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lbComanda.Location = New System.Drawing.Point(12, 15)
        Me.lbComanda.Name = "lbComanda"
        Me.lbComanda.Text = "Comanda"
        '
        'txtComanda
        '
        Me.txtComanda.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.txtComanda.Location = New System.Drawing.Point(110, 12)
        Me.txtComanda.Name = "txtComanda"
        Me.txtComanda.Size = New System.Drawing.Size(120, 27)
        Me.txtComanda.TabIndex = 0
        '
        'dgItens
        '
        Me.dgItens.AllowUserToAddRows = False
        Me.dgItens.AllowUserToResizeRows = False
        Me.dgItens.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgItens.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colComanda, Me.colCliente, Me.colValor})
        Me.dgItens.Location = New System.Drawing.Point(12, 50)
        Me.dgItens.MultiSelect = False
        Me.dgItens.Name = "dgItens"
        Me.dgItens.ReadOnly = True
        Me.dgItens.RowHeadersVisible = False
        Me.dgItens.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgItens.Size = New System.Drawing.Size(460, 220)
        Me.dgItens.TabIndex = 1
        '
        'colComanda
        '
        Me.colComanda.HeaderText = "Comanda"
        Me.colComanda.Name = "colComanda"
        Me.colComanda.ReadOnly = True
        '
        'colCliente
        '
        Me.colCliente.HeaderText = "Cliente"
        Me.colCliente.Name = "colCliente"
        Me.colCliente.ReadOnly = True
        '
        'colValor
        '
        Me.colValor.DefaultCellStyle = New System.Windows.Forms.DataGridViewCellStyle With {.Format = "N2", .Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight}
        Me.colValor.HeaderText = "Valor"
        Me.colValor.Name = "colValor"
        Me.colValor.ReadOnly = True
        '
        'lbTotal
        '
        Me.lbTotal.AutoSize = True
        Me.lbTotal.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lbTotal.Location = New System.Drawing.Point(12, 285)
        Me.lbTotal.Name = "lbTotal"
        Me.lbTotal.Text = "Total: 0,00"
        '
        'btnConfirmar
        '
        Me.btnConfirmar.Location = New System.Drawing.Point(242, 280)
        Me.btnConfirmar.Name = "btnConfirmar"
        Me.btnConfirmar.Size = New System.Drawing.Size(110, 32)
        Me.btnConfirmar.TabIndex = 2
        Me.btnConfirmar.Text = "F3 - Confirmar"
        Me.btnConfirmar.UseVisualStyleBackColor = True
        '
        'btnCancelar
        '
        Me.btnCancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancelar.Location = New System.Drawing.Point(362, 280)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(110, 32)
        Me.btnCancelar.TabIndex = 3
        Me.btnCancelar.Text = "ESC - Cancelar"
        Me.btnCancelar.UseVisualStyleBackColor = True
        '
        'frmDetalheComanda
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancelar
        Me.ClientSize = New System.Drawing.Size(484, 324)
        Me.Controls.Add(Me.btnCancelar)
        Me.Controls.Add(Me.btnConfirmar)
        Me.Controls.Add(Me.lbTotal)
        Me.Controls.Add(Me.dgItens)
        Me.Controls.Add(Me.txtComanda)
        Me.Controls.Add(Me.lbComanda)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDetalheComanda"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Comandas para pagamento"
        CType(Me.dgItens, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lbComanda As System.Windows.Forms.Label
    Friend WithEvents txtComanda As System.Windows.Forms.TextBox
    Friend WithEvents dgItens As System.Windows.Forms.DataGridView
    Friend WithEvents colComanda As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCliente As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colValor As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents lbTotal As System.Windows.Forms.Label
    Friend WithEvents btnConfirmar As System.Windows.Forms.Button
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
End Class
