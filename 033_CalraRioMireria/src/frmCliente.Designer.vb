<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCliente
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCliente))
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.btnConfimar = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtClientes = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtCPFCliente = New System.Windows.Forms.TextBox()
        Me.lbIndicador = New System.Windows.Forms.Label()
        Me.cbIndicador = New System.Windows.Forms.ComboBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.lbTextoInformativo = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnCadastrarCliente = New System.Windows.Forms.Button()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCancelar
        '
        Me.btnCancelar.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(78, Byte), Integer), CType(CType(50, Byte), Integer))
        Me.btnCancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancelar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancelar.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancelar.ForeColor = System.Drawing.Color.White
        Me.btnCancelar.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnCancelar.Location = New System.Drawing.Point(35, 154)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(195, 42)
        Me.btnCancelar.TabIndex = 11
        Me.btnCancelar.Text = "Cancelar"
        Me.btnCancelar.UseVisualStyleBackColor = False
        '
        'btnConfimar
        '
        Me.btnConfimar.BackColor = System.Drawing.Color.FromArgb(CType(CType(88, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(110, Byte), Integer))
        Me.btnConfimar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnConfimar.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnConfimar.ForeColor = System.Drawing.Color.White
        Me.btnConfimar.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnConfimar.Location = New System.Drawing.Point(266, 154)
        Me.btnConfimar.Name = "btnConfimar"
        Me.btnConfimar.Size = New System.Drawing.Size(195, 42)
        Me.btnConfimar.TabIndex = 10
        Me.btnConfimar.Text = "Confirmar"
        Me.btnConfimar.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(31, 26)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(67, 19)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = "Cliente"
        '
        'txtClientes
        '
        Me.txtClientes.AcceptsReturn = True
        Me.txtClientes.AcceptsTab = True
        Me.txtClientes.AutoCompleteCustomSource.AddRange(New String() {"CLIENTE MODELO"})
        Me.txtClientes.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.txtClientes.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.txtClientes.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtClientes.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtClientes.Location = New System.Drawing.Point(157, 24)
        Me.txtClientes.Name = "txtClientes"
        Me.txtClientes.Size = New System.Drawing.Size(259, 27)
        Me.txtClientes.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(31, 68)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(91, 19)
        Me.Label1.TabIndex = 17
        Me.Label1.Text = "CPF/CNPJ"
        '
        'txtCPFCliente
        '
        Me.txtCPFCliente.AcceptsReturn = True
        Me.txtCPFCliente.AcceptsTab = True
        Me.txtCPFCliente.AutoCompleteCustomSource.AddRange(New String() {"CLIENTE MODELO"})
        Me.txtCPFCliente.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.txtCPFCliente.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.txtCPFCliente.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCPFCliente.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCPFCliente.Location = New System.Drawing.Point(156, 66)
        Me.txtCPFCliente.Name = "txtCPFCliente"
        Me.txtCPFCliente.Size = New System.Drawing.Size(305, 27)
        Me.txtCPFCliente.TabIndex = 1
        '
        'lbIndicador
        '
        Me.lbIndicador.AutoSize = True
        Me.lbIndicador.BackColor = System.Drawing.Color.Transparent
        Me.lbIndicador.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lbIndicador.Location = New System.Drawing.Point(31, 111)
        Me.lbIndicador.Name = "lbIndicador"
        Me.lbIndicador.Size = New System.Drawing.Size(86, 19)
        Me.lbIndicador.TabIndex = 58
        Me.lbIndicador.Text = "Indicador"
        Me.lbIndicador.Visible = False
        '
        'cbIndicador
        '
        Me.cbIndicador.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cbIndicador.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbIndicador.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbIndicador.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbIndicador.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.cbIndicador.FormattingEnabled = True
        Me.cbIndicador.Location = New System.Drawing.Point(156, 108)
        Me.cbIndicador.Name = "cbIndicador"
        Me.cbIndicador.Size = New System.Drawing.Size(305, 27)
        Me.cbIndicador.TabIndex = 3
        Me.cbIndicador.Visible = False
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Black
        Me.Panel2.Controls.Add(Me.lbTextoInformativo)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(497, 45)
        Me.Panel2.TabIndex = 111
        '
        'lbTextoInformativo
        '
        Me.lbTextoInformativo.AutoSize = True
        Me.lbTextoInformativo.BackColor = System.Drawing.Color.Transparent
        Me.lbTextoInformativo.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTextoInformativo.ForeColor = System.Drawing.Color.White
        Me.lbTextoInformativo.Location = New System.Drawing.Point(12, 13)
        Me.lbTextoInformativo.Name = "lbTextoInformativo"
        Me.lbTextoInformativo.Size = New System.Drawing.Size(130, 23)
        Me.lbTextoInformativo.TabIndex = 46
        Me.lbTextoInformativo.Text = "[Mensagem]"
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.btnCadastrarCliente)
        Me.Panel1.Controls.Add(Me.btnCancelar)
        Me.Panel1.Controls.Add(Me.txtClientes)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.lbIndicador)
        Me.Panel1.Controls.Add(Me.txtCPFCliente)
        Me.Panel1.Controls.Add(Me.btnConfimar)
        Me.Panel1.Controls.Add(Me.cbIndicador)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 45)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(497, 215)
        Me.Panel1.TabIndex = 112
        '
        'btnCadastrarCliente
        '
        Me.btnCadastrarCliente.BackgroundImage = CType(resources.GetObject("btnCadastrarCliente.BackgroundImage"), System.Drawing.Image)
        Me.btnCadastrarCliente.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.btnCadastrarCliente.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCadastrarCliente.Location = New System.Drawing.Point(422, 24)
        Me.btnCadastrarCliente.Name = "btnCadastrarCliente"
        Me.btnCadastrarCliente.Size = New System.Drawing.Size(39, 27)
        Me.btnCadastrarCliente.TabIndex = 59
        Me.btnCadastrarCliente.TabStop = False
        Me.btnCadastrarCliente.UseVisualStyleBackColor = True
        '
        'frmCliente
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.btnCancelar
        Me.ClientSize = New System.Drawing.Size(497, 260)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel2)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmCliente"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Clientes"
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnCancelar As Button
    Friend WithEvents btnConfimar As Button
    Friend WithEvents Label2 As Label
    Friend WithEvents txtClientes As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents txtCPFCliente As TextBox
    Friend WithEvents lbIndicador As System.Windows.Forms.Label
    Friend WithEvents cbIndicador As System.Windows.Forms.ComboBox
    Friend WithEvents Panel2 As Panel
    Friend WithEvents lbTextoInformativo As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents btnCadastrarCliente As Button
End Class
