<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmVendasFecharCartoesSitef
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmVendasFecharCartoesSitef))
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.btnPagar = New System.Windows.Forms.Button()
        Me.txtValorTotal = New System.Windows.Forms.TextBox()
        Me.txtValor = New System.Windows.Forms.TextBox()
        Me.txtValorPago = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtValorFalta = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lbAprovados = New System.Windows.Forms.Label()
        Me.lbMensagemCliente = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cbCartao = New System.Windows.Forms.ComboBox()
        Me.lbAviso = New System.Windows.Forms.Label()
        Me.lbMenu = New System.Windows.Forms.Label()
        Me.SitefBackWorker = New System.ComponentModel.BackgroundWorker()
        Me.lbTituloMenu = New System.Windows.Forms.Label()
        Me.lbMensagemOperador = New System.Windows.Forms.Label()
        Me.txtCapturaEntrada = New System.Windows.Forms.TextBox()
        Me.pbDoingSomeWork = New System.Windows.Forms.ProgressBar()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.btnFechar = New System.Windows.Forms.Button()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnPagar
        '
        Me.btnPagar.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPagar.Image = CType(resources.GetObject("btnPagar.Image"), System.Drawing.Image)
        Me.btnPagar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPagar.Location = New System.Drawing.Point(235, 462)
        Me.btnPagar.Name = "btnPagar"
        Me.btnPagar.Size = New System.Drawing.Size(175, 41)
        Me.btnPagar.TabIndex = 2
        Me.btnPagar.Text = "Pagar"
        Me.btnPagar.UseVisualStyleBackColor = True
        '
        'txtValorTotal
        '
        Me.txtValorTotal.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtValorTotal.Location = New System.Drawing.Point(235, 9)
        Me.txtValorTotal.Name = "txtValorTotal"
        Me.txtValorTotal.ReadOnly = True
        Me.txtValorTotal.Size = New System.Drawing.Size(113, 27)
        Me.txtValorTotal.TabIndex = 1
        Me.txtValorTotal.TabStop = False
        '
        'txtValor
        '
        Me.txtValor.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtValor.Location = New System.Drawing.Point(235, 165)
        Me.txtValor.Name = "txtValor"
        Me.txtValor.Size = New System.Drawing.Size(113, 27)
        Me.txtValor.TabIndex = 1
        '
        'txtValorPago
        '
        Me.txtValorPago.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtValorPago.Location = New System.Drawing.Point(235, 42)
        Me.txtValorPago.Name = "txtValorPago"
        Me.txtValorPago.ReadOnly = True
        Me.txtValorPago.Size = New System.Drawing.Size(113, 27)
        Me.txtValorPago.TabIndex = 5
        Me.txtValorPago.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(15, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 19)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Valor Total"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(15, 51)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(135, 19)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Valor Aprovado"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(15, 84)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(131, 19)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Valor Restante"
        '
        'txtValorFalta
        '
        Me.txtValorFalta.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtValorFalta.Location = New System.Drawing.Point(235, 75)
        Me.txtValorFalta.Name = "txtValorFalta"
        Me.txtValorFalta.ReadOnly = True
        Me.txtValorFalta.Size = New System.Drawing.Size(113, 27)
        Me.txtValorFalta.TabIndex = 9
        Me.txtValorFalta.TabStop = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(231, 143)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(52, 19)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Valor"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.lbAprovados)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.lbMensagemCliente)
        Me.Panel1.Location = New System.Drawing.Point(-3, -6)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(430, 118)
        Me.Panel1.TabIndex = 11
        '
        'lbAprovados
        '
        Me.lbAprovados.AutoSize = True
        Me.lbAprovados.BackColor = System.Drawing.Color.Transparent
        Me.lbAprovados.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbAprovados.ForeColor = System.Drawing.Color.SteelBlue
        Me.lbAprovados.Location = New System.Drawing.Point(353, 51)
        Me.lbAprovados.Name = "lbAprovados"
        Me.lbAprovados.Size = New System.Drawing.Size(38, 19)
        Me.lbAprovados.TabIndex = 102
        Me.lbAprovados.Text = "0/4"
        '
        'lbMensagemCliente
        '
        Me.lbMensagemCliente.AutoSize = True
        Me.lbMensagemCliente.BackColor = System.Drawing.Color.Transparent
        Me.lbMensagemCliente.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbMensagemCliente.ForeColor = System.Drawing.Color.SteelBlue
        Me.lbMensagemCliente.Location = New System.Drawing.Point(353, 84)
        Me.lbMensagemCliente.Name = "lbMensagemCliente"
        Me.lbMensagemCliente.Size = New System.Drawing.Size(23, 19)
        Me.lbMensagemCliente.TabIndex = 106
        Me.lbMensagemCliente.Text = "[]"
        Me.lbMensagemCliente.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(12, 143)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(51, 19)
        Me.Label5.TabIndex = 101
        Me.Label5.Text = "Rede"
        '
        'cbCartao
        '
        Me.cbCartao.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cbCartao.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbCartao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbCartao.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cbCartao.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbCartao.FormattingEnabled = True
        Me.cbCartao.Items.AddRange(New Object() {"1-VISA", "2-REDECARD", "3-HIPERCARD", "4-AMEX"})
        Me.cbCartao.Location = New System.Drawing.Point(16, 165)
        Me.cbCartao.Name = "cbCartao"
        Me.cbCartao.Size = New System.Drawing.Size(213, 27)
        Me.cbCartao.Sorted = True
        Me.cbCartao.TabIndex = 0
        '
        'lbAviso
        '
        Me.lbAviso.AutoSize = True
        Me.lbAviso.BackColor = System.Drawing.Color.Transparent
        Me.lbAviso.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbAviso.ForeColor = System.Drawing.Color.SteelBlue
        Me.lbAviso.Location = New System.Drawing.Point(12, 115)
        Me.lbAviso.Name = "lbAviso"
        Me.lbAviso.Size = New System.Drawing.Size(23, 19)
        Me.lbAviso.TabIndex = 102
        Me.lbAviso.Text = "[]"
        '
        'lbMenu
        '
        Me.lbMenu.BackColor = System.Drawing.Color.Transparent
        Me.lbMenu.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbMenu.ForeColor = System.Drawing.Color.SteelBlue
        Me.lbMenu.Location = New System.Drawing.Point(12, 214)
        Me.lbMenu.Name = "lbMenu"
        Me.lbMenu.Size = New System.Drawing.Size(352, 156)
        Me.lbMenu.TabIndex = 103
        Me.lbMenu.Text = "[]"
        '
        'SitefBackWorker
        '
        Me.SitefBackWorker.WorkerReportsProgress = True
        Me.SitefBackWorker.WorkerSupportsCancellation = True
        '
        'lbTituloMenu
        '
        Me.lbTituloMenu.AutoSize = True
        Me.lbTituloMenu.BackColor = System.Drawing.Color.Transparent
        Me.lbTituloMenu.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTituloMenu.ForeColor = System.Drawing.Color.SteelBlue
        Me.lbTituloMenu.Location = New System.Drawing.Point(12, 195)
        Me.lbTituloMenu.Name = "lbTituloMenu"
        Me.lbTituloMenu.Size = New System.Drawing.Size(17, 14)
        Me.lbTituloMenu.TabIndex = 104
        Me.lbTituloMenu.Text = "[]"
        '
        'lbMensagemOperador
        '
        Me.lbMensagemOperador.BackColor = System.Drawing.Color.Transparent
        Me.lbMensagemOperador.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbMensagemOperador.ForeColor = System.Drawing.Color.SteelBlue
        Me.lbMensagemOperador.Location = New System.Drawing.Point(13, 370)
        Me.lbMensagemOperador.Name = "lbMensagemOperador"
        Me.lbMensagemOperador.Size = New System.Drawing.Size(397, 33)
        Me.lbMensagemOperador.TabIndex = 105
        Me.lbMensagemOperador.Text = "[]"
        '
        'txtCapturaEntrada
        '
        Me.txtCapturaEntrada.Location = New System.Drawing.Point(16, 406)
        Me.txtCapturaEntrada.Name = "txtCapturaEntrada"
        Me.txtCapturaEntrada.Size = New System.Drawing.Size(251, 21)
        Me.txtCapturaEntrada.TabIndex = 107
        Me.txtCapturaEntrada.Visible = False
        '
        'pbDoingSomeWork
        '
        Me.pbDoingSomeWork.Location = New System.Drawing.Point(16, 433)
        Me.pbDoingSomeWork.Name = "pbDoingSomeWork"
        Me.pbDoingSomeWork.Size = New System.Drawing.Size(394, 13)
        Me.pbDoingSomeWork.TabIndex = 108
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(273, 403)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(131, 26)
        Me.Label6.TabIndex = 109
        Me.Label6.Text = "Use ESC para retornar" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "F2 para cancelar"
        '
        'btnFechar
        '
        Me.btnFechar.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFechar.Image = CType(resources.GetObject("btnFechar.Image"), System.Drawing.Image)
        Me.btnFechar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnFechar.Location = New System.Drawing.Point(16, 462)
        Me.btnFechar.Name = "btnFechar"
        Me.btnFechar.Size = New System.Drawing.Size(175, 41)
        Me.btnFechar.TabIndex = 3
        Me.btnFechar.Text = "Fechar"
        Me.btnFechar.UseVisualStyleBackColor = True
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.FillWeight = 120.0!
        Me.DataGridViewTextBoxColumn1.HeaderText = "Aprovado"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Width = 200
        '
        'DataGridViewTextBoxColumn2
        '
        DataGridViewCellStyle2.Format = "N2"
        Me.DataGridViewTextBoxColumn2.DefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridViewTextBoxColumn2.FillWeight = 80.0!
        Me.DataGridViewTextBoxColumn2.HeaderText = "Valor"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        Me.DataGridViewTextBoxColumn2.Width = 135
        '
        'frmVendasFecharCartoesSitef
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(422, 536)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnFechar)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.pbDoingSomeWork)
        Me.Controls.Add(Me.txtCapturaEntrada)
        Me.Controls.Add(Me.lbMensagemOperador)
        Me.Controls.Add(Me.lbTituloMenu)
        Me.Controls.Add(Me.lbMenu)
        Me.Controls.Add(Me.lbAviso)
        Me.Controls.Add(Me.cbCartao)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtValorFalta)
        Me.Controls.Add(Me.txtValorPago)
        Me.Controls.Add(Me.txtValor)
        Me.Controls.Add(Me.txtValorTotal)
        Me.Controls.Add(Me.btnPagar)
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmVendasFecharCartoesSitef"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Cartão"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnPagar As Button
    Friend WithEvents txtValorTotal As TextBox
    Friend WithEvents txtValor As TextBox
    Friend WithEvents txtValorPago As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents txtValorFalta As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents DataGridViewTextBoxColumn1 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As DataGridViewTextBoxColumn
    Friend WithEvents Label5 As Label
    Friend WithEvents cbCartao As ComboBox
    Friend WithEvents lbAprovados As Label
    Friend WithEvents lbAviso As Label
    Friend WithEvents lbMenu As Label
    Friend WithEvents SitefBackWorker As System.ComponentModel.BackgroundWorker
    Friend WithEvents lbTituloMenu As Label
    Friend WithEvents lbMensagemOperador As Label
    Friend WithEvents lbMensagemCliente As Label
    Friend WithEvents txtCapturaEntrada As TextBox
    Friend WithEvents pbDoingSomeWork As ProgressBar
    Friend WithEvents Label6 As Label
    Friend WithEvents btnFechar As System.Windows.Forms.Button
End Class
