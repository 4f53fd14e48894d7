<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMFECadastroAdquirente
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMFECadastroAdquirente))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnSalvar = New System.Windows.Forms.Button()
        Me.tbConfiguracoes = New System.Windows.Forms.TabControl()
        Me.tbAdquirentes = New System.Windows.Forms.TabPage()
        Me.dgAdquirente = New System.Windows.Forms.DataGridView()
        Me.adquirente_id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.adquirente_descricao = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ChaveAdquirente = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tbPOS = New System.Windows.Forms.TabPage()
        Me.dgPos = New System.Windows.Forms.DataGridView()
        Me.id_pos = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.descr_pos = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.pos_serial = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.adquirente_pos = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.btn_excluir = New System.Windows.Forms.DataGridViewImageColumn()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtChaveValidador = New System.Windows.Forms.TextBox()
        Me.lbEmpresa = New System.Windows.Forms.Label()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewButtonColumn1 = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.Panel1.SuspendLayout()
        Me.tbConfiguracoes.SuspendLayout()
        Me.tbAdquirentes.SuspendLayout()
        CType(Me.dgAdquirente, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbPOS.SuspendLayout()
        CType(Me.dgPos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.btnSalvar)
        Me.Panel1.Controls.Add(Me.tbConfiguracoes)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.txtChaveValidador)
        Me.Panel1.Controls.Add(Me.lbEmpresa)
        Me.Panel1.Controls.Add(Me.btnCancelar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(620, 431)
        Me.Panel1.TabIndex = 27
        '
        'btnSalvar
        '
        Me.btnSalvar.BackColor = System.Drawing.Color.Green
        Me.btnSalvar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnSalvar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSalvar.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSalvar.ForeColor = System.Drawing.Color.White
        Me.btnSalvar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSalvar.Location = New System.Drawing.Point(364, 366)
        Me.btnSalvar.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnSalvar.Name = "btnSalvar"
        Me.btnSalvar.Size = New System.Drawing.Size(235, 46)
        Me.btnSalvar.TabIndex = 33
        Me.btnSalvar.Text = "Salvar"
        Me.btnSalvar.UseVisualStyleBackColor = False
        '
        'tbConfiguracoes
        '
        Me.tbConfiguracoes.Controls.Add(Me.tbAdquirentes)
        Me.tbConfiguracoes.Controls.Add(Me.tbPOS)
        Me.tbConfiguracoes.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbConfiguracoes.Location = New System.Drawing.Point(20, 89)
        Me.tbConfiguracoes.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.tbConfiguracoes.Name = "tbConfiguracoes"
        Me.tbConfiguracoes.SelectedIndex = 0
        Me.tbConfiguracoes.Size = New System.Drawing.Size(584, 263)
        Me.tbConfiguracoes.TabIndex = 32
        '
        'tbAdquirentes
        '
        Me.tbAdquirentes.Controls.Add(Me.dgAdquirente)
        Me.tbAdquirentes.Location = New System.Drawing.Point(4, 26)
        Me.tbAdquirentes.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.tbAdquirentes.Name = "tbAdquirentes"
        Me.tbAdquirentes.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.tbAdquirentes.Size = New System.Drawing.Size(576, 233)
        Me.tbAdquirentes.TabIndex = 0
        Me.tbAdquirentes.Text = "Adquirentes"
        Me.tbAdquirentes.UseVisualStyleBackColor = True
        '
        'dgAdquirente
        '
        Me.dgAdquirente.AllowUserToAddRows = False
        Me.dgAdquirente.AllowUserToDeleteRows = False
        Me.dgAdquirente.AllowUserToResizeColumns = False
        Me.dgAdquirente.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.dgAdquirente.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgAdquirente.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgAdquirente.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.adquirente_id, Me.adquirente_descricao, Me.ChaveAdquirente})
        Me.dgAdquirente.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgAdquirente.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.dgAdquirente.Location = New System.Drawing.Point(4, 4)
        Me.dgAdquirente.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.dgAdquirente.Name = "dgAdquirente"
        Me.dgAdquirente.RowHeadersVisible = False
        Me.dgAdquirente.RowHeadersWidth = 51
        Me.dgAdquirente.Size = New System.Drawing.Size(568, 225)
        Me.dgAdquirente.TabIndex = 0
        '
        'adquirente_id
        '
        Me.adquirente_id.HeaderText = "adquirente_id"
        Me.adquirente_id.MinimumWidth = 6
        Me.adquirente_id.Name = "adquirente_id"
        Me.adquirente_id.ReadOnly = True
        Me.adquirente_id.Visible = False
        Me.adquirente_id.Width = 125
        '
        'adquirente_descricao
        '
        Me.adquirente_descricao.HeaderText = "Adquirente"
        Me.adquirente_descricao.MinimumWidth = 6
        Me.adquirente_descricao.Name = "adquirente_descricao"
        Me.adquirente_descricao.ReadOnly = True
        Me.adquirente_descricao.Width = 150
        '
        'ChaveAdquirente
        '
        Me.ChaveAdquirente.HeaderText = "Chave Requisição"
        Me.ChaveAdquirente.MinimumWidth = 6
        Me.ChaveAdquirente.Name = "ChaveAdquirente"
        Me.ChaveAdquirente.Width = 250
        '
        'tbPOS
        '
        Me.tbPOS.Controls.Add(Me.dgPos)
        Me.tbPOS.Location = New System.Drawing.Point(4, 26)
        Me.tbPOS.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.tbPOS.Name = "tbPOS"
        Me.tbPOS.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.tbPOS.Size = New System.Drawing.Size(576, 233)
        Me.tbPOS.TabIndex = 1
        Me.tbPOS.Text = "POS"
        Me.tbPOS.UseVisualStyleBackColor = True
        '
        'dgPos
        '
        Me.dgPos.AllowUserToResizeColumns = False
        Me.dgPos.AllowUserToResizeRows = False
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.dgPos.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle2
        Me.dgPos.ColumnHeadersHeight = 29
        Me.dgPos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgPos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.id_pos, Me.descr_pos, Me.pos_serial, Me.adquirente_pos, Me.btn_excluir})
        Me.dgPos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgPos.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.dgPos.Location = New System.Drawing.Point(4, 4)
        Me.dgPos.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.dgPos.Name = "dgPos"
        Me.dgPos.RowHeadersVisible = False
        Me.dgPos.RowHeadersWidth = 51
        Me.dgPos.Size = New System.Drawing.Size(568, 225)
        Me.dgPos.TabIndex = 1
        '
        'id_pos
        '
        Me.id_pos.DataPropertyName = "id"
        Me.id_pos.Frozen = True
        Me.id_pos.HeaderText = "id_pos"
        Me.id_pos.MinimumWidth = 6
        Me.id_pos.Name = "id_pos"
        Me.id_pos.Visible = False
        Me.id_pos.Width = 125
        '
        'descr_pos
        '
        Me.descr_pos.DataPropertyName = "Descricao"
        Me.descr_pos.Frozen = True
        Me.descr_pos.HeaderText = "Descrição"
        Me.descr_pos.MinimumWidth = 6
        Me.descr_pos.Name = "descr_pos"
        Me.descr_pos.Width = 105
        '
        'pos_serial
        '
        Me.pos_serial.DataPropertyName = "Serial"
        Me.pos_serial.Frozen = True
        Me.pos_serial.HeaderText = "Serial"
        Me.pos_serial.MinimumWidth = 6
        Me.pos_serial.Name = "pos_serial"
        Me.pos_serial.Width = 140
        '
        'adquirente_pos
        '
        Me.adquirente_pos.Frozen = True
        Me.adquirente_pos.HeaderText = "Adquirente"
        Me.adquirente_pos.MinimumWidth = 6
        Me.adquirente_pos.Name = "adquirente_pos"
        Me.adquirente_pos.Width = 135
        '
        'btn_excluir
        '
        Me.btn_excluir.Frozen = True
        Me.btn_excluir.HeaderText = ""
        Me.btn_excluir.MinimumWidth = 6
        Me.btn_excluir.Name = "btn_excluir"
        Me.btn_excluir.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.btn_excluir.Width = 30
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label2.Location = New System.Drawing.Point(13, 53)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(143, 28)
        Me.Label2.TabIndex = 31
        Me.Label2.Text = "Chave Validador"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(13, 17)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(79, 28)
        Me.Label1.TabIndex = 30
        Me.Label1.Text = "Empresa"
        '
        'txtChaveValidador
        '
        Me.txtChaveValidador.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtChaveValidador.Location = New System.Drawing.Point(164, 52)
        Me.txtChaveValidador.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtChaveValidador.Multiline = True
        Me.txtChaveValidador.Name = "txtChaveValidador"
        Me.txtChaveValidador.Size = New System.Drawing.Size(433, 26)
        Me.txtChaveValidador.TabIndex = 29
        '
        'lbEmpresa
        '
        Me.lbEmpresa.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lbEmpresa.Location = New System.Drawing.Point(164, 16)
        Me.lbEmpresa.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbEmpresa.Name = "lbEmpresa"
        Me.lbEmpresa.Size = New System.Drawing.Size(435, 28)
        Me.lbEmpresa.TabIndex = 28
        Me.lbEmpresa.Text = "Matriz"
        '
        'btnCancelar
        '
        Me.btnCancelar.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(78, Byte), Integer), CType(CType(50, Byte), Integer))
        Me.btnCancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancelar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancelar.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancelar.ForeColor = System.Drawing.Color.White
        Me.btnCancelar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancelar.Location = New System.Drawing.Point(16, 366)
        Me.btnCancelar.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(235, 46)
        Me.btnCancelar.TabIndex = 27
        Me.btnCancelar.Text = "Cancelar"
        Me.btnCancelar.UseVisualStyleBackColor = False
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.Frozen = True
        Me.DataGridViewTextBoxColumn1.HeaderText = "Descrição"
        Me.DataGridViewTextBoxColumn1.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Visible = False
        Me.DataGridViewTextBoxColumn1.Width = 125
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.Frozen = True
        Me.DataGridViewTextBoxColumn2.HeaderText = "Serial"
        Me.DataGridViewTextBoxColumn2.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        Me.DataGridViewTextBoxColumn2.Width = 120
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.HeaderText = "Chave Requisição"
        Me.DataGridViewTextBoxColumn3.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.Width = 270
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.DataPropertyName = "id"
        Me.DataGridViewTextBoxColumn4.Frozen = True
        Me.DataGridViewTextBoxColumn4.HeaderText = "Descrição"
        Me.DataGridViewTextBoxColumn4.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.Visible = False
        Me.DataGridViewTextBoxColumn4.Width = 125
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.DataPropertyName = "Descricao"
        Me.DataGridViewTextBoxColumn5.Frozen = True
        Me.DataGridViewTextBoxColumn5.HeaderText = "Serial"
        Me.DataGridViewTextBoxColumn5.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.Width = 120
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.DataPropertyName = "Serial"
        Me.DataGridViewTextBoxColumn6.Frozen = True
        Me.DataGridViewTextBoxColumn6.HeaderText = "Serial"
        Me.DataGridViewTextBoxColumn6.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.Width = 140
        '
        'DataGridViewButtonColumn1
        '
        Me.DataGridViewButtonColumn1.Frozen = True
        Me.DataGridViewButtonColumn1.HeaderText = ""
        Me.DataGridViewButtonColumn1.MinimumWidth = 6
        Me.DataGridViewButtonColumn1.Name = "DataGridViewButtonColumn1"
        Me.DataGridViewButtonColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewButtonColumn1.Text = "Excluir"
        Me.DataGridViewButtonColumn1.UseColumnTextForButtonValue = True
        Me.DataGridViewButtonColumn1.Width = 125
        '
        'frmMFECadastroAdquirente
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(620, 431)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Name = "frmMFECadastroAdquirente"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Adquirente"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.tbConfiguracoes.ResumeLayout(False)
        Me.tbAdquirentes.ResumeLayout(False)
        CType(Me.dgAdquirente, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbPOS.ResumeLayout(False)
        CType(Me.dgPos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents DataGridViewTextBoxColumn1 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewButtonColumn1 As DataGridViewButtonColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn5 As DataGridViewTextBoxColumn
    Friend WithEvents Panel1 As Panel
    Friend WithEvents tbConfiguracoes As TabControl
    Friend WithEvents tbAdquirentes As TabPage
    Friend WithEvents dgAdquirente As DataGridView
    Friend WithEvents tbPOS As TabPage
    Friend WithEvents dgPos As DataGridView
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents txtChaveValidador As TextBox
    Friend WithEvents lbEmpresa As Label
    Friend WithEvents adquirente_id As DataGridViewTextBoxColumn
    Friend WithEvents adquirente_descricao As DataGridViewTextBoxColumn
    Friend WithEvents ChaveAdquirente As DataGridViewTextBoxColumn
    Friend WithEvents id_pos As DataGridViewTextBoxColumn
    Friend WithEvents descr_pos As DataGridViewTextBoxColumn
    Friend WithEvents pos_serial As DataGridViewTextBoxColumn
    Friend WithEvents adquirente_pos As DataGridViewComboBoxColumn
    Friend WithEvents btn_excluir As DataGridViewImageColumn
    Friend WithEvents DataGridViewTextBoxColumn6 As DataGridViewTextBoxColumn
    Friend WithEvents btnSalvar As Button
    Friend WithEvents btnCancelar As Button
End Class
