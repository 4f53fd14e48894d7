<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmVendasCadastrarChequeSitef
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmVendasCadastrarChequeSitef))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.btnConfirmar = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnAtivar = New System.Windows.Forms.Button()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.lbValorTotal = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ChequesDataGridView = New CalraRio.Mireria.DataGridViewTabWithEnterKey()
        Me.Compensacao = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NumeroBanco = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NumeroAgencia = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.C1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NumeroConta = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.C2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NumeroCheque = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.C3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Valor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Vencimento = New CalraRio.Mireria.Util.Controles.CalendarColumn()
        Me.Emitente = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ChequeBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.GroupBox1.SuspendLayout()
        CType(Me.ChequesDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChequeBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnConfirmar
        '
        Me.btnConfirmar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnConfirmar.Image = CType(resources.GetObject("btnConfirmar.Image"), System.Drawing.Image)
        Me.btnConfirmar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnConfirmar.Location = New System.Drawing.Point(509, 277)
        Me.btnConfirmar.Name = "btnConfirmar"
        Me.btnConfirmar.Size = New System.Drawing.Size(159, 45)
        Me.btnConfirmar.TabIndex = 2
        Me.btnConfirmar.Text = "Confirmar(F3)"
        Me.btnConfirmar.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.btnAtivar)
        Me.GroupBox1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(172, 80)
        Me.GroupBox1.TabIndex = 5
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Usar um leitor de cheques?"
        '
        'btnAtivar
        '
        Me.btnAtivar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAtivar.Image = CType(resources.GetObject("btnAtivar.Image"), System.Drawing.Image)
        Me.btnAtivar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAtivar.Location = New System.Drawing.Point(19, 32)
        Me.btnAtivar.Name = "btnAtivar"
        Me.btnAtivar.Size = New System.Drawing.Size(135, 31)
        Me.btnAtivar.TabIndex = 0
        Me.btnAtivar.Text = "Sim(F1)"
        Me.btnAtivar.UseVisualStyleBackColor = True
        '
        'btnCancelar
        '
        Me.btnCancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancelar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancelar.Image = CType(resources.GetObject("btnCancelar.Image"), System.Drawing.Image)
        Me.btnCancelar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancelar.Location = New System.Drawing.Point(344, 277)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(159, 45)
        Me.btnCancelar.TabIndex = 3
        Me.btnCancelar.Text = "Cancelar(Esc)"
        Me.btnCancelar.UseVisualStyleBackColor = True
        '
        'lbValorTotal
        '
        Me.lbValorTotal.AutoSize = True
        Me.lbValorTotal.BackColor = System.Drawing.Color.Transparent
        Me.lbValorTotal.Font = New System.Drawing.Font("Tahoma", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbValorTotal.Location = New System.Drawing.Point(338, 44)
        Me.lbValorTotal.Name = "lbValorTotal"
        Me.lbValorTotal.Size = New System.Drawing.Size(74, 33)
        Me.lbValorTotal.TabIndex = 6
        Me.lbValorTotal.Text = "0,00"
        Me.lbValorTotal.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lbValorTotal.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(334, 28)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(78, 16)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Valor Total"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label1.Visible = False
        '
        'ChequesDataGridView
        '
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ChequesDataGridView.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.ChequesDataGridView.AutoGenerateColumns = False
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ChequesDataGridView.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.ChequesDataGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.ChequesDataGridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Compensacao, Me.NumeroBanco, Me.NumeroAgencia, Me.C1, Me.NumeroConta, Me.C2, Me.NumeroCheque, Me.C3, Me.Valor, Me.Vencimento, Me.Emitente})
        Me.ChequesDataGridView.DataSource = Me.ChequeBindingSource
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ChequesDataGridView.DefaultCellStyle = DataGridViewCellStyle3
        Me.ChequesDataGridView.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.ChequesDataGridView.Location = New System.Drawing.Point(12, 98)
        Me.ChequesDataGridView.Name = "ChequesDataGridView"
        Me.ChequesDataGridView.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.ChequesDataGridView.Size = New System.Drawing.Size(656, 173)
        Me.ChequesDataGridView.TabIndex = 1
        '
        'Compensacao
        '
        Me.Compensacao.DataPropertyName = "Compensacao"
        Me.Compensacao.HeaderText = "Compensacao"
        Me.Compensacao.MaxInputLength = 3
        Me.Compensacao.Name = "Compensacao"
        '
        'NumeroBanco
        '
        Me.NumeroBanco.DataPropertyName = "NumeroBanco"
        Me.NumeroBanco.HeaderText = "Banco"
        Me.NumeroBanco.MaxInputLength = 3
        Me.NumeroBanco.Name = "NumeroBanco"
        Me.NumeroBanco.Width = 50
        '
        'NumeroAgencia
        '
        Me.NumeroAgencia.DataPropertyName = "NumeroAgencia"
        Me.NumeroAgencia.HeaderText = "Número Agencia"
        Me.NumeroAgencia.MaxInputLength = 4
        Me.NumeroAgencia.Name = "NumeroAgencia"
        '
        'C1
        '
        Me.C1.DataPropertyName = "C1"
        Me.C1.HeaderText = "C1"
        Me.C1.MaxInputLength = 1
        Me.C1.Name = "C1"
        Me.C1.Width = 25
        '
        'NumeroConta
        '
        Me.NumeroConta.DataPropertyName = "NumeroConta"
        Me.NumeroConta.HeaderText = "Conta Corrente"
        Me.NumeroConta.MaxInputLength = 10
        Me.NumeroConta.Name = "NumeroConta"
        Me.NumeroConta.Width = 80
        '
        'C2
        '
        Me.C2.DataPropertyName = "C2"
        Me.C2.HeaderText = "C2"
        Me.C2.MaxInputLength = 1
        Me.C2.Name = "C2"
        Me.C2.Width = 25
        '
        'NumeroCheque
        '
        Me.NumeroCheque.DataPropertyName = "NumeroCheque"
        Me.NumeroCheque.HeaderText = "Número Cheque"
        Me.NumeroCheque.MaxInputLength = 6
        Me.NumeroCheque.Name = "NumeroCheque"
        Me.NumeroCheque.Width = 175
        '
        'C3
        '
        Me.C3.DataPropertyName = "C3"
        Me.C3.HeaderText = "C3"
        Me.C3.MaxInputLength = 1
        Me.C3.Name = "C3"
        Me.C3.Width = 25
        '
        'Valor
        '
        Me.Valor.DataPropertyName = "Valor"
        DataGridViewCellStyle4.Format = "C2"
        DataGridViewCellStyle4.NullValue = "0,00"
        Me.Valor.DefaultCellStyle = DataGridViewCellStyle4
        Me.Valor.HeaderText = "Valor"
        Me.Valor.Name = "Valor"
        Me.Valor.Visible = False
        '
        'Vencimento
        '
        Me.Vencimento.DataPropertyName = "Vencimento"
        Me.Vencimento.HeaderText = "Vencimento"
        Me.Vencimento.Name = "Vencimento"
        Me.Vencimento.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Vencimento.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.Vencimento.Visible = False
        '
        'Emitente
        '
        Me.Emitente.DataPropertyName = "Emitente"
        Me.Emitente.HeaderText = "Emitente"
        Me.Emitente.Name = "Emitente"
        Me.Emitente.Visible = False
        Me.Emitente.Width = 180
        '
        'ChequeBindingSource
        '
        Me.ChequeBindingSource.DataSource = GetType(Global.Mireria.DataManager.Modelo.Cheque)
        '
        'frmVendasCadastrarChequeSitef
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.CancelButton = Me.btnCancelar
        Me.ClientSize = New System.Drawing.Size(679, 326)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lbValorTotal)
        Me.Controls.Add(Me.btnCancelar)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnConfirmar)
        Me.Controls.Add(Me.ChequesDataGridView)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.Name = "frmVendasCadastrarChequeSitef"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Cheques"
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.ChequesDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChequeBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ChequesDataGridView As DataGridViewTabWithEnterKey
    Friend WithEvents ChequeBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents btnConfirmar As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnAtivar As System.Windows.Forms.Button
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
    Friend WithEvents lbValorTotal As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Compensacao As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NumeroBanco As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NumeroAgencia As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents C1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NumeroConta As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents C2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NumeroCheque As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents C3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Valor As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Vencimento As CalraRio.Mireria.Util.Controles.CalendarColumn
    Friend WithEvents Emitente As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
