<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmVendasCadastrarCheque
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmVendasCadastrarCheque))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.btnConfirmar = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnAtivar = New System.Windows.Forms.Button()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.lbValorTotal = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lbValorRestante = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.ChequesDataGridView = New CalraRio.Mireria.DataGridViewTabWithEnterKey()
        Me.Agencia = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NumeroConta = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NumeroCheque = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NumeroBanco = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Valor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Vencimento = New CalraRio.Mireria.Util.Controles.CalendarColumn()
        Me.Emitente = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ChequeBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.GroupBox1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.ChequesDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChequeBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnConfirmar
        '
        Me.btnConfirmar.BackColor = System.Drawing.Color.FromArgb(CType(CType(88, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(110, Byte), Integer))
        Me.btnConfirmar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnConfirmar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnConfirmar.ForeColor = System.Drawing.Color.White
        Me.btnConfirmar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnConfirmar.Location = New System.Drawing.Point(651, 276)
        Me.btnConfirmar.Name = "btnConfirmar"
        Me.btnConfirmar.Size = New System.Drawing.Size(159, 41)
        Me.btnConfirmar.TabIndex = 2
        Me.btnConfirmar.Text = "F3-Confirmar"
        Me.btnConfirmar.UseVisualStyleBackColor = False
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
        Me.btnAtivar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAtivar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAtivar.Image = CType(resources.GetObject("btnAtivar.Image"), System.Drawing.Image)
        Me.btnAtivar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAtivar.Location = New System.Drawing.Point(19, 32)
        Me.btnAtivar.Name = "btnAtivar"
        Me.btnAtivar.Size = New System.Drawing.Size(135, 31)
        Me.btnAtivar.TabIndex = 0
        Me.btnAtivar.Text = "F1-Sim"
        Me.btnAtivar.UseVisualStyleBackColor = True
        '
        'btnCancelar
        '
        Me.btnCancelar.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(78, Byte), Integer), CType(CType(50, Byte), Integer))
        Me.btnCancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancelar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancelar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancelar.ForeColor = System.Drawing.Color.White
        Me.btnCancelar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancelar.Location = New System.Drawing.Point(486, 276)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(159, 41)
        Me.btnCancelar.TabIndex = 3
        Me.btnCancelar.Text = "Esc-Cancelar"
        Me.btnCancelar.UseVisualStyleBackColor = False
        '
        'lbValorTotal
        '
        Me.lbValorTotal.AutoSize = True
        Me.lbValorTotal.BackColor = System.Drawing.Color.Transparent
        Me.lbValorTotal.Font = New System.Drawing.Font("Tahoma", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbValorTotal.Location = New System.Drawing.Point(503, 44)
        Me.lbValorTotal.Name = "lbValorTotal"
        Me.lbValorTotal.Size = New System.Drawing.Size(74, 33)
        Me.lbValorTotal.TabIndex = 6
        Me.lbValorTotal.Text = "0,00"
        Me.lbValorTotal.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(499, 28)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(78, 16)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Valor Total"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Red
        Me.Label2.Location = New System.Drawing.Point(334, 28)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(106, 16)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Valor Restante"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lbValorRestante
        '
        Me.lbValorRestante.AutoSize = True
        Me.lbValorRestante.BackColor = System.Drawing.Color.Transparent
        Me.lbValorRestante.Font = New System.Drawing.Font("Tahoma", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbValorRestante.ForeColor = System.Drawing.Color.Red
        Me.lbValorRestante.Location = New System.Drawing.Point(338, 44)
        Me.lbValorRestante.Name = "lbValorRestante"
        Me.lbValorRestante.Size = New System.Drawing.Size(74, 33)
        Me.lbValorRestante.TabIndex = 8
        Me.lbValorRestante.Text = "0,00"
        Me.lbValorRestante.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Button1)
        Me.Panel1.Controls.Add(Me.btnConfirmar)
        Me.Panel1.Controls.Add(Me.btnCancelar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(823, 326)
        Me.Panel1.TabIndex = 23
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(27, 288)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(117, 16)
        Me.Label3.TabIndex = 24
        Me.Label3.Text = "[Delete] - Excluir"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Button1
        '
        Me.Button1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.Location = New System.Drawing.Point(154, 415)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(183, 36)
        Me.Button1.TabIndex = 11
        Me.Button1.Text = "Fechar"
        Me.Button1.UseVisualStyleBackColor = True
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
        Me.ChequesDataGridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Agencia, Me.NumeroConta, Me.NumeroCheque, Me.NumeroBanco, Me.Valor, Me.Vencimento, Me.Emitente})
        Me.ChequesDataGridView.DataSource = Me.ChequeBindingSource
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ChequesDataGridView.DefaultCellStyle = DataGridViewCellStyle3
        Me.ChequesDataGridView.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.ChequesDataGridView.Location = New System.Drawing.Point(12, 98)
        Me.ChequesDataGridView.Name = "ChequesDataGridView"
        Me.ChequesDataGridView.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.ChequesDataGridView.Size = New System.Drawing.Size(799, 173)
        Me.ChequesDataGridView.TabIndex = 1
        '
        'Agencia
        '
        Me.Agencia.DataPropertyName = "NumeroAgencia"
        Me.Agencia.HeaderText = "Agência"
        Me.Agencia.Name = "Agencia"
        '
        'NumeroConta
        '
        Me.NumeroConta.DataPropertyName = "NumeroConta"
        Me.NumeroConta.HeaderText = "Conta Corrente"
        Me.NumeroConta.Name = "NumeroConta"
        Me.NumeroConta.Width = 80
        '
        'NumeroCheque
        '
        Me.NumeroCheque.DataPropertyName = "NumeroCheque"
        Me.NumeroCheque.HeaderText = "Número Cheque"
        Me.NumeroCheque.Name = "NumeroCheque"
        Me.NumeroCheque.Width = 90
        '
        'NumeroBanco
        '
        Me.NumeroBanco.DataPropertyName = "NumeroBanco"
        Me.NumeroBanco.HeaderText = "Banco"
        Me.NumeroBanco.Name = "NumeroBanco"
        Me.NumeroBanco.Width = 50
        '
        'Valor
        '
        Me.Valor.DataPropertyName = "Valor"
        DataGridViewCellStyle4.Format = "C2"
        DataGridViewCellStyle4.NullValue = "0,00"
        Me.Valor.DefaultCellStyle = DataGridViewCellStyle4
        Me.Valor.HeaderText = "Valor"
        Me.Valor.Name = "Valor"
        Me.Valor.Width = 90
        '
        'Vencimento
        '
        Me.Vencimento.DataPropertyName = "Vencimento"
        DataGridViewCellStyle5.Format = "d"
        DataGridViewCellStyle5.NullValue = ""
        Me.Vencimento.DefaultCellStyle = DataGridViewCellStyle5
        Me.Vencimento.HeaderText = "Vencimento"
        Me.Vencimento.Name = "Vencimento"
        Me.Vencimento.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Vencimento.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'Emitente
        '
        Me.Emitente.DataPropertyName = "Emitente"
        Me.Emitente.HeaderText = "Emitente"
        Me.Emitente.Name = "Emitente"
        Me.Emitente.Width = 200
        '
        'ChequeBindingSource
        '
        Me.ChequeBindingSource.DataSource = GetType(Global.Mireria.DataManager.Modelo.Cheque)
        '
        'frmVendasCadastrarCheque
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CancelButton = Me.btnCancelar
        Me.ClientSize = New System.Drawing.Size(823, 326)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lbValorRestante)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lbValorTotal)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.ChequesDataGridView)
        Me.Controls.Add(Me.Panel1)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmVendasCadastrarCheque"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Cheques"
        Me.GroupBox1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.ChequesDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChequeBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ChequesDataGridView As DataGridViewTabWithEnterKey
    Friend WithEvents ChequeBindingSource As BindingSource
    Friend WithEvents btnConfirmar As Button
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents btnAtivar As Button
    Friend WithEvents btnCancelar As Button
    Friend WithEvents lbValorTotal As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents lbValorRestante As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Button1 As Button
    Friend WithEvents Label3 As Label
    Friend WithEvents Agencia As DataGridViewTextBoxColumn
    Friend WithEvents NumeroConta As DataGridViewTextBoxColumn
    Friend WithEvents NumeroCheque As DataGridViewTextBoxColumn
    Friend WithEvents NumeroBanco As DataGridViewTextBoxColumn
    Friend WithEvents Valor As DataGridViewTextBoxColumn
    Friend WithEvents Vencimento As Util.Controles.CalendarColumn
    Friend WithEvents Emitente As DataGridViewTextBoxColumn
End Class
