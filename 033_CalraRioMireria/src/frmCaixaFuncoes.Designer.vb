Partial Class frmCaixaFuncoes
    Inherits System.Windows.Forms.Form

    'NOTA: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCaixaFuncoes))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnTestarImpressoes = New System.Windows.Forms.Button()
        Me.barraTitulo = New Alrarel.BarraDeTitulo.BarraTitulo()
        Me.PanelDigitacao = New System.Windows.Forms.Panel()
        Me.lbAviso = New System.Windows.Forms.Label()
        Me.dgDigitacao = New System.Windows.Forms.DataGridView()
        Me.pagamento = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.valor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.lbTotalValor = New System.Windows.Forms.Label()
        Me.MeuTeclado = New CalraRio.Mireria.Teclado_L2()
        Me.PanelLabels = New System.Windows.Forms.Panel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cbTurno = New System.Windows.Forms.ComboBox()
        Me.lbUsuarioNome = New System.Windows.Forms.Label()
        Me.lbUsuario = New System.Windows.Forms.Label()
        Me.lbSangria = New System.Windows.Forms.Label()
        Me.lbEmpresa = New System.Windows.Forms.Label()
        Me.txtSangria = New System.Windows.Forms.TextBox()
        Me.lbEmp = New System.Windows.Forms.Label()
        Me.lbTipoCaixa = New System.Windows.Forms.Label()
        Me.lbTipo = New System.Windows.Forms.Label()
        Me.PanelIntervaloComanda = New System.Windows.Forms.Panel()
        Me.txtIntervaloComandaFinal = New System.Windows.Forms.TextBox()
        Me.txtIntervaloComandaInicial = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.btnSalvar = New System.Windows.Forms.Button()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Panel1.SuspendLayout()
        Me.PanelDigitacao.SuspendLayout()
        CType(Me.dgDigitacao, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelLabels.SuspendLayout()
        Me.PanelIntervaloComanda.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.btnTestarImpressoes)
        Me.Panel1.Controls.Add(Me.barraTitulo)
        Me.Panel1.Controls.Add(Me.PanelDigitacao)
        Me.Panel1.Controls.Add(Me.lbTotalValor)
        Me.Panel1.Controls.Add(Me.MeuTeclado)
        Me.Panel1.Controls.Add(Me.PanelLabels)
        Me.Panel1.Controls.Add(Me.PanelIntervaloComanda)
        Me.Panel1.Controls.Add(Me.btnCancelar)
        Me.Panel1.Controls.Add(Me.btnSalvar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(727, 620)
        Me.Panel1.TabIndex = 0
        '
        'btnTestarImpressoes
        '
        Me.btnTestarImpressoes.Location = New System.Drawing.Point(43, 544)
        Me.btnTestarImpressoes.Name = "btnTestarImpressoes"
        Me.btnTestarImpressoes.Size = New System.Drawing.Size(75, 23)
        Me.btnTestarImpressoes.TabIndex = 138
        Me.btnTestarImpressoes.Text = "Testar Impressões"
        Me.btnTestarImpressoes.UseVisualStyleBackColor = True
        Me.btnTestarImpressoes.Visible = False
        '
        'barraTitulo
        '
        Me.barraTitulo.BackColor = System.Drawing.Color.Black
        Me.barraTitulo.Dock = System.Windows.Forms.DockStyle.Top
        Me.barraTitulo.DragForm = Me
        Me.barraTitulo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barraTitulo.ForeColor = System.Drawing.Color.Black
        Me.barraTitulo.Icone = Nothing
        Me.barraTitulo.IdAjuda = ""
        Me.barraTitulo.IdVideo = ""
        Me.barraTitulo.Location = New System.Drawing.Point(0, 0)
        Me.barraTitulo.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.barraTitulo.MinimumSize = New System.Drawing.Size(0, 42)
        Me.barraTitulo.Name = "barraTitulo"
        Me.barraTitulo.Padding = New System.Windows.Forms.Padding(1)
        Me.barraTitulo.Size = New System.Drawing.Size(725, 42)
        Me.barraTitulo.TabIndex = 137
        Me.barraTitulo.Titulo = "Caixa Funções | F12 - Funções"
        Me.barraTitulo.TituloVideo = ""
        Me.barraTitulo.VisibleAjuda = Alrarel.BarraDeTitulo.ViewOptions.Hide
        Me.barraTitulo.VisibleFechar = True
        Me.barraTitulo.VisibleIcone = True
        Me.barraTitulo.VisibleMaximizar = False
        Me.barraTitulo.VisibleVideo = Alrarel.BarraDeTitulo.ViewOptions.Hide
        '
        'PanelDigitacao
        '
        Me.PanelDigitacao.BackColor = System.Drawing.Color.Transparent
        Me.PanelDigitacao.Controls.Add(Me.lbAviso)
        Me.PanelDigitacao.Controls.Add(Me.dgDigitacao)
        Me.PanelDigitacao.Location = New System.Drawing.Point(26, 277)
        Me.PanelDigitacao.Name = "PanelDigitacao"
        Me.PanelDigitacao.Size = New System.Drawing.Size(325, 233)
        Me.PanelDigitacao.TabIndex = 3
        Me.PanelDigitacao.TabStop = True
        '
        'lbAviso
        '
        Me.lbAviso.AutoSize = True
        Me.lbAviso.Dock = System.Windows.Forms.DockStyle.Top
        Me.lbAviso.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbAviso.Location = New System.Drawing.Point(0, 0)
        Me.lbAviso.Name = "lbAviso"
        Me.lbAviso.Size = New System.Drawing.Size(155, 18)
        Me.lbAviso.TabIndex = 23
        Me.lbAviso.Text = "Informe os Valores:"
        '
        'dgDigitacao
        '
        Me.dgDigitacao.AllowUserToAddRows = False
        Me.dgDigitacao.AllowUserToDeleteRows = False
        Me.dgDigitacao.AllowUserToResizeColumns = False
        Me.dgDigitacao.AllowUserToResizeRows = False
        Me.dgDigitacao.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgDigitacao.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.dgDigitacao.ColumnHeadersHeight = 29
        Me.dgDigitacao.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgDigitacao.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.pagamento, Me.id, Me.valor})
        Me.dgDigitacao.Location = New System.Drawing.Point(3, 21)
        Me.dgDigitacao.Name = "dgDigitacao"
        Me.dgDigitacao.RowHeadersWidth = 40
        Me.dgDigitacao.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgDigitacao.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgDigitacao.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgDigitacao.Size = New System.Drawing.Size(319, 212)
        Me.dgDigitacao.TabIndex = 4
        '
        'pagamento
        '
        Me.pagamento.HeaderText = "Pagamento"
        Me.pagamento.MinimumWidth = 6
        Me.pagamento.Name = "pagamento"
        Me.pagamento.ReadOnly = True
        Me.pagamento.Width = 190
        '
        'id
        '
        Me.id.HeaderText = "id"
        Me.id.MinimumWidth = 6
        Me.id.Name = "id"
        Me.id.Visible = False
        Me.id.Width = 125
        '
        'valor
        '
        Me.valor.HeaderText = "Valor"
        Me.valor.MinimumWidth = 6
        Me.valor.Name = "valor"
        Me.valor.Width = 70
        '
        'lbTotalValor
        '
        Me.lbTotalValor.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lbTotalValor.BackColor = System.Drawing.Color.Transparent
        Me.lbTotalValor.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTotalValor.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lbTotalValor.Location = New System.Drawing.Point(165, 521)
        Me.lbTotalValor.Name = "lbTotalValor"
        Me.lbTotalValor.Size = New System.Drawing.Size(183, 18)
        Me.lbTotalValor.TabIndex = 25
        Me.lbTotalValor.Text = "Total: 0,00"
        Me.lbTotalValor.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lbTotalValor.Visible = False
        '
        'MeuTeclado
        '
        Me.MeuTeclado.AllowAccept = False
        Me.MeuTeclado.AllowDecimals = True
        Me.MeuTeclado.AllowDown = True
        Me.MeuTeclado.AllowUp = True
        Me.MeuTeclado.Data = ""
        Me.MeuTeclado.Location = New System.Drawing.Point(386, 211)
        Me.MeuTeclado.Margin = New System.Windows.Forms.Padding(4)
        Me.MeuTeclado.Name = "MeuTeclado"
        Me.MeuTeclado.Size = New System.Drawing.Size(320, 328)
        Me.MeuTeclado.TabIndex = 7
        '
        'PanelLabels
        '
        Me.PanelLabels.BackColor = System.Drawing.Color.Transparent
        Me.PanelLabels.Controls.Add(Me.Label4)
        Me.PanelLabels.Controls.Add(Me.cbTurno)
        Me.PanelLabels.Controls.Add(Me.lbUsuarioNome)
        Me.PanelLabels.Controls.Add(Me.lbUsuario)
        Me.PanelLabels.Controls.Add(Me.lbSangria)
        Me.PanelLabels.Controls.Add(Me.lbEmpresa)
        Me.PanelLabels.Controls.Add(Me.txtSangria)
        Me.PanelLabels.Controls.Add(Me.lbEmp)
        Me.PanelLabels.Controls.Add(Me.lbTipoCaixa)
        Me.PanelLabels.Controls.Add(Me.lbTipo)
        Me.PanelLabels.Location = New System.Drawing.Point(26, 50)
        Me.PanelLabels.Name = "PanelLabels"
        Me.PanelLabels.Size = New System.Drawing.Size(325, 144)
        Me.PanelLabels.TabIndex = 1
        Me.PanelLabels.TabStop = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(3, 75)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(56, 18)
        Me.Label4.TabIndex = 22
        Me.Label4.Text = "Turno:"
        '
        'cbTurno
        '
        Me.cbTurno.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbTurno.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbTurno.FormattingEnabled = True
        Me.cbTurno.ItemHeight = 13
        Me.cbTurno.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6"})
        Me.cbTurno.Location = New System.Drawing.Point(139, 75)
        Me.cbTurno.Name = "cbTurno"
        Me.cbTurno.Size = New System.Drawing.Size(173, 21)
        Me.cbTurno.TabIndex = 0
        '
        'lbUsuarioNome
        '
        Me.lbUsuarioNome.AutoSize = True
        Me.lbUsuarioNome.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbUsuarioNome.Location = New System.Drawing.Point(139, 54)
        Me.lbUsuarioNome.Name = "lbUsuarioNome"
        Me.lbUsuarioNome.Size = New System.Drawing.Size(83, 18)
        Me.lbUsuarioNome.TabIndex = 21
        Me.lbUsuarioNome.Text = "OPERADOR"
        '
        'lbUsuario
        '
        Me.lbUsuario.AutoSize = True
        Me.lbUsuario.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbUsuario.Location = New System.Drawing.Point(3, 54)
        Me.lbUsuario.Name = "lbUsuario"
        Me.lbUsuario.Size = New System.Drawing.Size(71, 18)
        Me.lbUsuario.TabIndex = 20
        Me.lbUsuario.Text = "Usuário:"
        '
        'lbSangria
        '
        Me.lbSangria.AutoSize = True
        Me.lbSangria.BackColor = System.Drawing.Color.Transparent
        Me.lbSangria.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbSangria.Location = New System.Drawing.Point(3, 101)
        Me.lbSangria.Name = "lbSangria"
        Me.lbSangria.Size = New System.Drawing.Size(71, 18)
        Me.lbSangria.TabIndex = 30
        Me.lbSangria.Text = "Sangria:"
        '
        'lbEmpresa
        '
        Me.lbEmpresa.AutoSize = True
        Me.lbEmpresa.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbEmpresa.Location = New System.Drawing.Point(139, 30)
        Me.lbEmpresa.Name = "lbEmpresa"
        Me.lbEmpresa.Size = New System.Drawing.Size(67, 18)
        Me.lbEmpresa.TabIndex = 19
        Me.lbEmpresa.Text = "MATRIZ"
        '
        'txtSangria
        '
        Me.txtSangria.Location = New System.Drawing.Point(139, 102)
        Me.txtSangria.Name = "txtSangria"
        Me.txtSangria.Size = New System.Drawing.Size(60, 21)
        Me.txtSangria.TabIndex = 2
        Me.txtSangria.Text = "0,00"
        '
        'lbEmp
        '
        Me.lbEmp.AutoSize = True
        Me.lbEmp.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbEmp.Location = New System.Drawing.Point(3, 30)
        Me.lbEmp.Name = "lbEmp"
        Me.lbEmp.Size = New System.Drawing.Size(77, 18)
        Me.lbEmp.TabIndex = 18
        Me.lbEmp.Text = "Empresa:"
        '
        'lbTipoCaixa
        '
        Me.lbTipoCaixa.AutoSize = True
        Me.lbTipoCaixa.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTipoCaixa.Location = New System.Drawing.Point(139, 9)
        Me.lbTipoCaixa.Name = "lbTipoCaixa"
        Me.lbTipoCaixa.Size = New System.Drawing.Size(89, 18)
        Me.lbTipoCaixa.TabIndex = 17
        Me.lbTipoCaixa.Text = "ABERTURA"
        '
        'lbTipo
        '
        Me.lbTipo.AutoSize = True
        Me.lbTipo.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTipo.Location = New System.Drawing.Point(3, 9)
        Me.lbTipo.Name = "lbTipo"
        Me.lbTipo.Size = New System.Drawing.Size(45, 18)
        Me.lbTipo.TabIndex = 16
        Me.lbTipo.Text = "Tipo:"
        '
        'PanelIntervaloComanda
        '
        Me.PanelIntervaloComanda.BackColor = System.Drawing.Color.Transparent
        Me.PanelIntervaloComanda.Controls.Add(Me.txtIntervaloComandaFinal)
        Me.PanelIntervaloComanda.Controls.Add(Me.txtIntervaloComandaInicial)
        Me.PanelIntervaloComanda.Controls.Add(Me.Label3)
        Me.PanelIntervaloComanda.Controls.Add(Me.Label2)
        Me.PanelIntervaloComanda.Controls.Add(Me.Label1)
        Me.PanelIntervaloComanda.Location = New System.Drawing.Point(386, 50)
        Me.PanelIntervaloComanda.Name = "PanelIntervaloComanda"
        Me.PanelIntervaloComanda.Size = New System.Drawing.Size(336, 144)
        Me.PanelIntervaloComanda.TabIndex = 1
        '
        'txtIntervaloComandaFinal
        '
        Me.txtIntervaloComandaFinal.Location = New System.Drawing.Point(203, 32)
        Me.txtIntervaloComandaFinal.Name = "txtIntervaloComandaFinal"
        Me.txtIntervaloComandaFinal.Size = New System.Drawing.Size(60, 21)
        Me.txtIntervaloComandaFinal.TabIndex = 1
        Me.txtIntervaloComandaFinal.Visible = False
        '
        'txtIntervaloComandaInicial
        '
        Me.txtIntervaloComandaInicial.Location = New System.Drawing.Point(64, 31)
        Me.txtIntervaloComandaInicial.Name = "txtIntervaloComandaInicial"
        Me.txtIntervaloComandaInicial.Size = New System.Drawing.Size(60, 21)
        Me.txtIntervaloComandaInicial.TabIndex = 0
        Me.txtIntervaloComandaInicial.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(150, 30)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(38, 18)
        Me.Label3.TabIndex = 26
        Me.Label3.Text = "Até:"
        Me.Label3.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(3, 31)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(33, 18)
        Me.Label2.TabIndex = 24
        Me.Label2.Text = "De:"
        Me.Label2.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(3, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(185, 18)
        Me.Label1.TabIndex = 23
        Me.Label1.Text = "Intervalo de Comandas:"
        Me.Label1.Visible = False
        '
        'btnCancelar
        '
        Me.btnCancelar.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(78, Byte), Integer), CType(CType(50, Byte), Integer))
        Me.btnCancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancelar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancelar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancelar.ForeColor = System.Drawing.Color.White
        Me.btnCancelar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancelar.Location = New System.Drawing.Point(169, 555)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(169, 43)
        Me.btnCancelar.TabIndex = 6
        Me.btnCancelar.Text = "Cancelar"
        Me.btnCancelar.UseVisualStyleBackColor = False
        '
        'btnSalvar
        '
        Me.btnSalvar.BackColor = System.Drawing.Color.FromArgb(CType(CType(88, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(110, Byte), Integer))
        Me.btnSalvar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSalvar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSalvar.ForeColor = System.Drawing.Color.White
        Me.btnSalvar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSalvar.Location = New System.Drawing.Point(464, 555)
        Me.btnSalvar.Name = "btnSalvar"
        Me.btnSalvar.Size = New System.Drawing.Size(169, 43)
        Me.btnSalvar.TabIndex = 5
        Me.btnSalvar.Text = "Salvar"
        Me.btnSalvar.UseVisualStyleBackColor = False
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.HeaderText = "Pagamento"
        Me.DataGridViewTextBoxColumn1.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Width = 200
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.HeaderText = "Valor"
        Me.DataGridViewTextBoxColumn2.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.Visible = False
        Me.DataGridViewTextBoxColumn2.Width = 90
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.HeaderText = "Valor"
        Me.DataGridViewTextBoxColumn3.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.Width = 60
        '
        'frmCaixaFuncoes
        '
        Me.AcceptButton = Me.btnSalvar
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CancelButton = Me.btnCancelar
        Me.ClientSize = New System.Drawing.Size(727, 620)
        Me.Controls.Add(Me.Panel1)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCaixaFuncoes"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Caixa Funções | F12 - Funções"
        Me.Panel1.ResumeLayout(False)
        Me.PanelDigitacao.ResumeLayout(False)
        Me.PanelDigitacao.PerformLayout()
        CType(Me.dgDigitacao, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelLabels.ResumeLayout(False)
        Me.PanelLabels.PerformLayout()
        Me.PanelIntervaloComanda.ResumeLayout(False)
        Me.PanelIntervaloComanda.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
    Friend WithEvents btnSalvar As System.Windows.Forms.Button
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PanelLabels As System.Windows.Forms.Panel
    Friend WithEvents lbEmpresa As System.Windows.Forms.Label
    Friend WithEvents lbEmp As System.Windows.Forms.Label
    Friend WithEvents lbTipoCaixa As System.Windows.Forms.Label
    Friend WithEvents lbTipo As System.Windows.Forms.Label
    Friend WithEvents lbUsuarioNome As System.Windows.Forms.Label
    Friend WithEvents lbUsuario As System.Windows.Forms.Label
    Friend WithEvents cbTurno As System.Windows.Forms.ComboBox
    Friend WithEvents PanelDigitacao As System.Windows.Forms.Panel
End Class
