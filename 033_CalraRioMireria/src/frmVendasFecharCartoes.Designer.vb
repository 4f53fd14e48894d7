<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmVendasFecharCartoes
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
        Me.lbTotal = New System.Windows.Forms.Label()
        Me.txtValorTotal = New System.Windows.Forms.TextBox()
        Me.lbAprovado = New System.Windows.Forms.Label()
        Me.txtValorPago = New System.Windows.Forms.TextBox()
        Me.lbRestante = New System.Windows.Forms.Label()
        Me.txtValorFalta = New System.Windows.Forms.TextBox()
        Me.lbAprovados = New System.Windows.Forms.Label()
        Me.lbRede = New System.Windows.Forms.Label()
        Me.cbCartao = New System.Windows.Forms.ComboBox()
        Me.lbValor = New System.Windows.Forms.Label()
        Me.txtValor = New System.Windows.Forms.TextBox()
        Me.lbAjuda = New System.Windows.Forms.Label()
        Me.btnPagar = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lbTotal
        '
        Me.lbTotal.AutoSize = True
        Me.lbTotal.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lbTotal.Location = New System.Drawing.Point(15, 18)
        Me.lbTotal.Name = "lbTotal"
        Me.lbTotal.Text = "Valor Total"
        '
        'txtValorTotal
        '
        Me.txtValorTotal.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.txtValorTotal.Location = New System.Drawing.Point(235, 9)
        Me.txtValorTotal.Name = "txtValorTotal"
        Me.txtValorTotal.ReadOnly = True
        Me.txtValorTotal.Size = New System.Drawing.Size(113, 27)
        Me.txtValorTotal.TabStop = False
        '
        'lbAprovado
        '
        Me.lbAprovado.AutoSize = True
        Me.lbAprovado.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lbAprovado.Location = New System.Drawing.Point(15, 51)
        Me.lbAprovado.Name = "lbAprovado"
        Me.lbAprovado.Text = "Valor Aprovado"
        '
        'txtValorPago
        '
        Me.txtValorPago.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.txtValorPago.Location = New System.Drawing.Point(235, 42)
        Me.txtValorPago.Name = "txtValorPago"
        Me.txtValorPago.ReadOnly = True
        Me.txtValorPago.Size = New System.Drawing.Size(113, 27)
        Me.txtValorPago.TabStop = False
        '
        'lbRestante
        '
        Me.lbRestante.AutoSize = True
        Me.lbRestante.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lbRestante.Location = New System.Drawing.Point(15, 84)
        Me.lbRestante.Name = "lbRestante"
        Me.lbRestante.Text = "Valor Restante"
        '
        'txtValorFalta
        '
        Me.txtValorFalta.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.txtValorFalta.Location = New System.Drawing.Point(235, 75)
        Me.txtValorFalta.Name = "txtValorFalta"
        Me.txtValorFalta.ReadOnly = True
        Me.txtValorFalta.Size = New System.Drawing.Size(113, 27)
        Me.txtValorFalta.TabStop = False
        '
        'lbAprovados
        '
        Me.lbAprovados.AutoSize = True
        Me.lbAprovados.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lbAprovados.ForeColor = System.Drawing.Color.SteelBlue
        Me.lbAprovados.Location = New System.Drawing.Point(353, 51)
        Me.lbAprovados.Name = "lbAprovados"
        Me.lbAprovados.Text = "0/4"
        '
        'lbRede
        '
        Me.lbRede.AutoSize = True
        Me.lbRede.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lbRede.Location = New System.Drawing.Point(15, 135)
        Me.lbRede.Name = "lbRede"
        Me.lbRede.Text = "Rede"
        '
        'cbCartao
        '
        Me.cbCartao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbCartao.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.cbCartao.Location = New System.Drawing.Point(235, 132)
        Me.cbCartao.Name = "cbCartao"
        Me.cbCartao.Size = New System.Drawing.Size(175, 27)
        Me.cbCartao.TabIndex = 0
        '
        'lbValor
        '
        Me.lbValor.AutoSize = True
        Me.lbValor.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lbValor.Location = New System.Drawing.Point(15, 168)
        Me.lbValor.Name = "lbValor"
        Me.lbValor.Text = "Valor"
        '
        'txtValor
        '
        Me.txtValor.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.txtValor.Location = New System.Drawing.Point(235, 165)
        Me.txtValor.Name = "txtValor"
        Me.txtValor.Size = New System.Drawing.Size(113, 27)
        Me.txtValor.TabIndex = 1
        '
        'lbAjuda
        '
        Me.lbAjuda.AutoSize = True
        Me.lbAjuda.Location = New System.Drawing.Point(15, 215)
        Me.lbAjuda.Name = "lbAjuda"
        Me.lbAjuda.Text = "Use ESC para retornar" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "F2 para cancelar"
        '
        'btnPagar
        '
        Me.btnPagar.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold)
        Me.btnPagar.Location = New System.Drawing.Point(235, 210)
        Me.btnPagar.Name = "btnPagar"
        Me.btnPagar.Size = New System.Drawing.Size(175, 41)
        Me.btnPagar.TabIndex = 2
        Me.btnPagar.Text = "Pagar"
        Me.btnPagar.UseVisualStyleBackColor = True
        '
        'frmVendasFecharCartoes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(422, 266)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnPagar)
        Me.Controls.Add(Me.lbAjuda)
        Me.Controls.Add(Me.txtValor)
        Me.Controls.Add(Me.lbValor)
        Me.Controls.Add(Me.cbCartao)
        Me.Controls.Add(Me.lbRede)
        Me.Controls.Add(Me.lbAprovados)
        Me.Controls.Add(Me.txtValorFalta)
        Me.Controls.Add(Me.lbRestante)
        Me.Controls.Add(Me.txtValorPago)
        Me.Controls.Add(Me.lbAprovado)
        Me.Controls.Add(Me.txtValorTotal)
        Me.Controls.Add(Me.lbTotal)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmVendasFecharCartoes"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Cartão"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lbTotal As System.Windows.Forms.Label
    Friend WithEvents txtValorTotal As System.Windows.Forms.TextBox
    Friend WithEvents lbAprovado As System.Windows.Forms.Label
    Friend WithEvents txtValorPago As System.Windows.Forms.TextBox
    Friend WithEvents lbRestante As System.Windows.Forms.Label
    Friend WithEvents txtValorFalta As System.Windows.Forms.TextBox
    Friend WithEvents lbAprovados As System.Windows.Forms.Label
    Friend WithEvents lbRede As System.Windows.Forms.Label
    Friend WithEvents cbCartao As System.Windows.Forms.ComboBox
    Friend WithEvents lbValor As System.Windows.Forms.Label
    Friend WithEvents txtValor As System.Windows.Forms.TextBox
    Friend WithEvents lbAjuda As System.Windows.Forms.Label
    Friend WithEvents btnPagar As System.Windows.Forms.Button
End Class
