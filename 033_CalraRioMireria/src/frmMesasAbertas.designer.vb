<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMesasAbertas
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
    'Não o modifique com o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMesasAbertas))
        Me.lbTotal = New System.Windows.Forms.Label()
        Me.pnPrincipal = New System.Windows.Forms.Panel()
        Me.lbLegendaCancelado = New System.Windows.Forms.Label()
        Me.pnLegendaCancelado = New System.Windows.Forms.Panel()
        Me.lbRegistroSelecionado = New System.Windows.Forms.Label()
        Me.pnlFiltros = New System.Windows.Forms.Panel()
        Me.tblFiltrosMesaAberta = New System.Windows.Forms.TableLayoutPanel()
        Me.lblComanda = New System.Windows.Forms.Label()
        Me.txtIndicador = New System.Windows.Forms.TextBox()
        Me.lblIndicador = New System.Windows.Forms.Label()
        Me.txtID = New System.Windows.Forms.TextBox()
        Me.lbIDAuxiliar = New System.Windows.Forms.Label()
        Me.txtNomeCliente = New System.Windows.Forms.TextBox()
        Me.lbSelecioneoCliente = New System.Windows.Forms.Label()
        Me.txtAtendente = New System.Windows.Forms.TextBox()
        Me.lblAtendente = New System.Windows.Forms.Label()
        Me.txtIDAuxiliar = New System.Windows.Forms.TextBox()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.cbStatus = New System.Windows.Forms.ComboBox()
        Me.btnConfirmar = New System.Windows.Forms.Button()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.lbTotalMesa = New System.Windows.Forms.Label()
        Me.pnItemMesaSelecionada = New System.Windows.Forms.Panel()
        Me.lbItensMesa = New System.Windows.Forms.Label()
        Me.dvItensSelecionados = New System.Windows.Forms.DataGridView()
        Me.dgCelID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgCelCodigo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgCelDescricao = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgCellQuantidade = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgCelTotal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.pnMesas = New System.Windows.Forms.Panel()
        Me.lbMesa = New System.Windows.Forms.Label()
        Me.dvMesas = New System.Windows.Forms.DataGridView()
        Me.dgCelMesa = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataHoraLancamento = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.nomeCliente = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.IDAuxiliar = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.barraTitulo = New Alrarel.BarraDeTitulo.BarraTitulo()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.pnPrincipal.SuspendLayout()
        Me.pnlFiltros.SuspendLayout()
        Me.tblFiltrosMesaAberta.SuspendLayout()
        Me.pnItemMesaSelecionada.SuspendLayout()
        CType(Me.dvItensSelecionados, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnMesas.SuspendLayout()
        CType(Me.dvMesas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lbTotal
        '
        Me.lbTotal.AutoSize = True
        Me.lbTotal.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTotal.Location = New System.Drawing.Point(32, 460)
        Me.lbTotal.Name = "lbTotal"
        Me.lbTotal.Size = New System.Drawing.Size(26, 23)
        Me.lbTotal.TabIndex = 1
        Me.lbTotal.Text = ":["
        '
        'pnPrincipal
        '
        Me.pnPrincipal.BackColor = System.Drawing.Color.White
        Me.pnPrincipal.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnPrincipal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnPrincipal.Controls.Add(Me.lbTotal)
        Me.pnPrincipal.Controls.Add(Me.lbLegendaCancelado)
        Me.pnPrincipal.Controls.Add(Me.pnLegendaCancelado)
        Me.pnPrincipal.Controls.Add(Me.lbRegistroSelecionado)
        Me.pnPrincipal.Controls.Add(Me.pnlFiltros)
        Me.pnPrincipal.Controls.Add(Me.btnConfirmar)
        Me.pnPrincipal.Controls.Add(Me.btnCancelar)
        Me.pnPrincipal.Controls.Add(Me.lbTotalMesa)
        Me.pnPrincipal.Controls.Add(Me.pnItemMesaSelecionada)
        Me.pnPrincipal.Controls.Add(Me.pnMesas)
        Me.pnPrincipal.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnPrincipal.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnPrincipal.Location = New System.Drawing.Point(0, 45)
        Me.pnPrincipal.Name = "pnPrincipal"
        Me.pnPrincipal.Size = New System.Drawing.Size(900, 539)
        Me.pnPrincipal.TabIndex = 0
        '
        'lbLegendaCancelado
        '
        Me.lbLegendaCancelado.BackColor = System.Drawing.Color.White
        Me.lbLegendaCancelado.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbLegendaCancelado.ForeColor = System.Drawing.Color.Red
        Me.lbLegendaCancelado.Location = New System.Drawing.Point(275, 462)
        Me.lbLegendaCancelado.Name = "lbLegendaCancelado"
        Me.lbLegendaCancelado.Size = New System.Drawing.Size(154, 19)
        Me.lbLegendaCancelado.TabIndex = 10
        Me.lbLegendaCancelado.Text = "Itens Cancelados"
        Me.lbLegendaCancelado.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnLegendaCancelado
        '
        Me.pnLegendaCancelado.BackColor = System.Drawing.Color.Red
        Me.pnLegendaCancelado.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnLegendaCancelado.Location = New System.Drawing.Point(257, 465)
        Me.pnLegendaCancelado.Name = "pnLegendaCancelado"
        Me.pnLegendaCancelado.Size = New System.Drawing.Size(13, 13)
        Me.pnLegendaCancelado.TabIndex = 9
        '
        'lbRegistroSelecionado
        '
        Me.lbRegistroSelecionado.AutoSize = True
        Me.lbRegistroSelecionado.BackColor = System.Drawing.Color.Transparent
        Me.lbRegistroSelecionado.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbRegistroSelecionado.Location = New System.Drawing.Point(25, 6)
        Me.lbRegistroSelecionado.Name = "lbRegistroSelecionado"
        Me.lbRegistroSelecionado.Size = New System.Drawing.Size(42, 16)
        Me.lbRegistroSelecionado.TabIndex = 4
        Me.lbRegistroSelecionado.Tag = ""
        Me.lbRegistroSelecionado.Text = "Filtros"
        '
        'pnlFiltros
        '
        Me.pnlFiltros.BackColor = System.Drawing.Color.Transparent
        Me.pnlFiltros.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlFiltros.Controls.Add(Me.tblFiltrosMesaAberta)
        Me.pnlFiltros.Location = New System.Drawing.Point(11, 18)
        Me.pnlFiltros.Name = "pnlFiltros"
        Me.pnlFiltros.Size = New System.Drawing.Size(876, 67)
        Me.pnlFiltros.TabIndex = 1
        '
        'tblFiltrosMesaAberta
        '
        Me.tblFiltrosMesaAberta.ColumnCount = 6
        Me.tblFiltrosMesaAberta.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tblFiltrosMesaAberta.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tblFiltrosMesaAberta.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tblFiltrosMesaAberta.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tblFiltrosMesaAberta.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tblFiltrosMesaAberta.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tblFiltrosMesaAberta.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tblFiltrosMesaAberta.Controls.Add(Me.lblComanda, 0, 0)
        Me.tblFiltrosMesaAberta.Controls.Add(Me.txtIndicador, 4, 1)
        Me.tblFiltrosMesaAberta.Controls.Add(Me.lblIndicador, 4, 0)
        Me.tblFiltrosMesaAberta.Controls.Add(Me.txtID, 0, 1)
        Me.tblFiltrosMesaAberta.Controls.Add(Me.lbIDAuxiliar, 1, 0)
        Me.tblFiltrosMesaAberta.Controls.Add(Me.txtNomeCliente, 3, 1)
        Me.tblFiltrosMesaAberta.Controls.Add(Me.lbSelecioneoCliente, 3, 0)
        Me.tblFiltrosMesaAberta.Controls.Add(Me.txtAtendente, 2, 1)
        Me.tblFiltrosMesaAberta.Controls.Add(Me.lblAtendente, 2, 0)
        Me.tblFiltrosMesaAberta.Controls.Add(Me.txtIDAuxiliar, 1, 1)
        Me.tblFiltrosMesaAberta.Controls.Add(Me.lblStatus, 5, 0)
        Me.tblFiltrosMesaAberta.Controls.Add(Me.cbStatus, 5, 1)
        Me.tblFiltrosMesaAberta.Location = New System.Drawing.Point(5, 6)
        Me.tblFiltrosMesaAberta.Name = "tblFiltrosMesaAberta"
        Me.tblFiltrosMesaAberta.RowCount = 2
        Me.tblFiltrosMesaAberta.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 38.70968!))
        Me.tblFiltrosMesaAberta.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 61.29032!))
        Me.tblFiltrosMesaAberta.Size = New System.Drawing.Size(865, 56)
        Me.tblFiltrosMesaAberta.TabIndex = 0
        '
        'lblComanda
        '
        Me.lblComanda.AutoSize = True
        Me.lblComanda.BackColor = System.Drawing.Color.Transparent
        Me.lblComanda.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblComanda.Location = New System.Drawing.Point(3, 0)
        Me.lblComanda.Name = "lblComanda"
        Me.lblComanda.Size = New System.Drawing.Size(99, 21)
        Me.lblComanda.TabIndex = 9
        Me.lblComanda.Text = "Comanda"
        '
        'txtIndicador
        '
        Me.txtIndicador.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtIndicador.Font = New System.Drawing.Font("Tahoma", 14.25!)
        Me.txtIndicador.Location = New System.Drawing.Point(579, 24)
        Me.txtIndicador.Name = "txtIndicador"
        Me.txtIndicador.Size = New System.Drawing.Size(173, 30)
        Me.txtIndicador.TabIndex = 6
        '
        'lblIndicador
        '
        Me.lblIndicador.AutoSize = True
        Me.lblIndicador.BackColor = System.Drawing.Color.Transparent
        Me.lblIndicador.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold)
        Me.lblIndicador.Location = New System.Drawing.Point(579, 0)
        Me.lblIndicador.Name = "lblIndicador"
        Me.lblIndicador.Size = New System.Drawing.Size(102, 21)
        Me.lblIndicador.TabIndex = 15
        Me.lblIndicador.Text = "Indicador"
        '
        'txtID
        '
        Me.txtID.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtID.Font = New System.Drawing.Font("Tahoma", 14.25!)
        Me.txtID.Location = New System.Drawing.Point(3, 24)
        Me.txtID.Name = "txtID"
        Me.txtID.Size = New System.Drawing.Size(113, 30)
        Me.txtID.TabIndex = 2
        '
        'lbIDAuxiliar
        '
        Me.lbIDAuxiliar.AutoSize = True
        Me.lbIDAuxiliar.BackColor = System.Drawing.Color.Transparent
        Me.lbIDAuxiliar.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbIDAuxiliar.Location = New System.Drawing.Point(122, 0)
        Me.lbIDAuxiliar.Name = "lbIDAuxiliar"
        Me.lbIDAuxiliar.Size = New System.Drawing.Size(59, 21)
        Me.lbIDAuxiliar.TabIndex = 7
        Me.lbIDAuxiliar.Text = "Mesa"
        '
        'txtNomeCliente
        '
        Me.txtNomeCliente.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtNomeCliente.Font = New System.Drawing.Font("Tahoma", 14.25!)
        Me.txtNomeCliente.Location = New System.Drawing.Point(375, 24)
        Me.txtNomeCliente.Name = "txtNomeCliente"
        Me.txtNomeCliente.Size = New System.Drawing.Size(198, 30)
        Me.txtNomeCliente.TabIndex = 5
        '
        'lbSelecioneoCliente
        '
        Me.lbSelecioneoCliente.AutoSize = True
        Me.lbSelecioneoCliente.BackColor = System.Drawing.Color.Transparent
        Me.lbSelecioneoCliente.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold)
        Me.lbSelecioneoCliente.Location = New System.Drawing.Point(375, 0)
        Me.lbSelecioneoCliente.Name = "lbSelecioneoCliente"
        Me.lbSelecioneoCliente.Size = New System.Drawing.Size(77, 21)
        Me.lbSelecioneoCliente.TabIndex = 11
        Me.lbSelecioneoCliente.Text = "Cliente"
        '
        'txtAtendente
        '
        Me.txtAtendente.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtAtendente.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtAtendente.Font = New System.Drawing.Font("Tahoma", 14.25!)
        Me.txtAtendente.Location = New System.Drawing.Point(241, 24)
        Me.txtAtendente.Name = "txtAtendente"
        Me.txtAtendente.Size = New System.Drawing.Size(128, 30)
        Me.txtAtendente.TabIndex = 4
        '
        'lblAtendente
        '
        Me.lblAtendente.AutoSize = True
        Me.lblAtendente.BackColor = System.Drawing.Color.Transparent
        Me.lblAtendente.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAtendente.Location = New System.Drawing.Point(241, 0)
        Me.lblAtendente.Name = "lblAtendente"
        Me.lblAtendente.Size = New System.Drawing.Size(108, 21)
        Me.lblAtendente.TabIndex = 13
        Me.lblAtendente.Text = "Atendente"
        '
        'txtIDAuxiliar
        '
        Me.txtIDAuxiliar.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtIDAuxiliar.Font = New System.Drawing.Font("Tahoma", 14.25!)
        Me.txtIDAuxiliar.Location = New System.Drawing.Point(122, 24)
        Me.txtIDAuxiliar.Name = "txtIDAuxiliar"
        Me.txtIDAuxiliar.Size = New System.Drawing.Size(113, 30)
        Me.txtIDAuxiliar.TabIndex = 3
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.BackColor = System.Drawing.Color.Transparent
        Me.lblStatus.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold)
        Me.lblStatus.Location = New System.Drawing.Point(758, 0)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(71, 21)
        Me.lblStatus.TabIndex = 16
        Me.lblStatus.Text = "Status"
        '
        'cbStatus
        '
        Me.cbStatus.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbStatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbStatus.DropDownWidth = 200
        Me.cbStatus.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbStatus.FormattingEnabled = True
        Me.cbStatus.Location = New System.Drawing.Point(758, 24)
        Me.cbStatus.Name = "cbStatus"
        Me.cbStatus.Size = New System.Drawing.Size(106, 31)
        Me.cbStatus.TabIndex = 17
        '
        'btnConfirmar
        '
        Me.btnConfirmar.BackColor = System.Drawing.Color.ForestGreen
        Me.btnConfirmar.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnConfirmar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnConfirmar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnConfirmar.ForeColor = System.Drawing.Color.White
        Me.btnConfirmar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnConfirmar.Location = New System.Drawing.Point(708, 488)
        Me.btnConfirmar.Name = "btnConfirmar"
        Me.btnConfirmar.Size = New System.Drawing.Size(175, 43)
        Me.btnConfirmar.TabIndex = 3
        Me.btnConfirmar.Text = "F1 - Confirmar"
        Me.btnConfirmar.UseVisualStyleBackColor = False
        '
        'btnCancelar
        '
        Me.btnCancelar.BackColor = System.Drawing.Color.Red
        Me.btnCancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancelar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancelar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnCancelar.ForeColor = System.Drawing.Color.White
        Me.btnCancelar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancelar.Location = New System.Drawing.Point(11, 488)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(175, 43)
        Me.btnCancelar.TabIndex = 4
        Me.btnCancelar.Text = "Fechar"
        Me.btnCancelar.UseVisualStyleBackColor = False
        '
        'lbTotalMesa
        '
        Me.lbTotalMesa.BackColor = System.Drawing.Color.White
        Me.lbTotalMesa.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTotalMesa.Location = New System.Drawing.Point(606, 466)
        Me.lbTotalMesa.Name = "lbTotalMesa"
        Me.lbTotalMesa.Size = New System.Drawing.Size(273, 19)
        Me.lbTotalMesa.TabIndex = 8
        Me.lbTotalMesa.Text = "Total da Mesa 0,00"
        Me.lbTotalMesa.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pnItemMesaSelecionada
        '
        Me.pnItemMesaSelecionada.BackColor = System.Drawing.Color.Transparent
        Me.pnItemMesaSelecionada.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnItemMesaSelecionada.Controls.Add(Me.lbItensMesa)
        Me.pnItemMesaSelecionada.Controls.Add(Me.dvItensSelecionados)
        Me.pnItemMesaSelecionada.Location = New System.Drawing.Point(438, 84)
        Me.pnItemMesaSelecionada.Name = "pnItemMesaSelecionada"
        Me.pnItemMesaSelecionada.Size = New System.Drawing.Size(449, 374)
        Me.pnItemMesaSelecionada.TabIndex = 6
        '
        'lbItensMesa
        '
        Me.lbItensMesa.AutoSize = True
        Me.lbItensMesa.BackColor = System.Drawing.Color.Transparent
        Me.lbItensMesa.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbItensMesa.Location = New System.Drawing.Point(11, 10)
        Me.lbItensMesa.Name = "lbItensMesa"
        Me.lbItensMesa.Size = New System.Drawing.Size(144, 23)
        Me.lbItensMesa.TabIndex = 6
        Me.lbItensMesa.Text = "Itens da Mesa"
        '
        'dvItensSelecionados
        '
        Me.dvItensSelecionados.AllowUserToAddRows = False
        Me.dvItensSelecionados.AllowUserToDeleteRows = False
        Me.dvItensSelecionados.AllowUserToResizeColumns = False
        Me.dvItensSelecionados.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.dvItensSelecionados.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dvItensSelecionados.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dvItensSelecionados.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dvItensSelecionados.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.dgCelID, Me.dgCelCodigo, Me.dgCelDescricao, Me.dgCellQuantidade, Me.dgCelTotal})
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dvItensSelecionados.DefaultCellStyle = DataGridViewCellStyle3
        Me.dvItensSelecionados.Location = New System.Drawing.Point(15, 36)
        Me.dvItensSelecionados.MultiSelect = False
        Me.dvItensSelecionados.Name = "dvItensSelecionados"
        Me.dvItensSelecionados.ReadOnly = True
        Me.dvItensSelecionados.RowHeadersVisible = False
        Me.dvItensSelecionados.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dvItensSelecionados.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dvItensSelecionados.Size = New System.Drawing.Size(417, 322)
        Me.dvItensSelecionados.TabIndex = 3
        '
        'dgCelID
        '
        Me.dgCelID.DataPropertyName = "ID"
        Me.dgCelID.HeaderText = "id"
        Me.dgCelID.Name = "dgCelID"
        Me.dgCelID.ReadOnly = True
        Me.dgCelID.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgCelID.Visible = False
        Me.dgCelID.Width = 110
        '
        'dgCelCodigo
        '
        Me.dgCelCodigo.DataPropertyName = "codigo"
        Me.dgCelCodigo.HeaderText = "Código"
        Me.dgCelCodigo.Name = "dgCelCodigo"
        Me.dgCelCodigo.ReadOnly = True
        Me.dgCelCodigo.Width = 80
        '
        'dgCelDescricao
        '
        Me.dgCelDescricao.DataPropertyName = "Descricao"
        Me.dgCelDescricao.HeaderText = "Descrição"
        Me.dgCelDescricao.Name = "dgCelDescricao"
        Me.dgCelDescricao.ReadOnly = True
        Me.dgCelDescricao.Width = 215
        '
        'dgCellQuantidade
        '
        Me.dgCellQuantidade.DataPropertyName = "Quantidade"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle4.Format = "N3"
        DataGridViewCellStyle4.NullValue = Nothing
        Me.dgCellQuantidade.DefaultCellStyle = DataGridViewCellStyle4
        Me.dgCellQuantidade.HeaderText = "Qtde"
        Me.dgCellQuantidade.Name = "dgCellQuantidade"
        Me.dgCellQuantidade.ReadOnly = True
        Me.dgCellQuantidade.Width = 55
        '
        'dgCelTotal
        '
        Me.dgCelTotal.DataPropertyName = "Total"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.dgCelTotal.DefaultCellStyle = DataGridViewCellStyle5
        Me.dgCelTotal.HeaderText = "Total"
        Me.dgCelTotal.Name = "dgCelTotal"
        Me.dgCelTotal.ReadOnly = True
        Me.dgCelTotal.Width = 60
        '
        'pnMesas
        '
        Me.pnMesas.BackColor = System.Drawing.Color.Transparent
        Me.pnMesas.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnMesas.Controls.Add(Me.lbMesa)
        Me.pnMesas.Controls.Add(Me.dvMesas)
        Me.pnMesas.Location = New System.Drawing.Point(11, 84)
        Me.pnMesas.Name = "pnMesas"
        Me.pnMesas.Size = New System.Drawing.Size(428, 374)
        Me.pnMesas.TabIndex = 5
        '
        'lbMesa
        '
        Me.lbMesa.AutoSize = True
        Me.lbMesa.BackColor = System.Drawing.Color.Transparent
        Me.lbMesa.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbMesa.Location = New System.Drawing.Point(9, 10)
        Me.lbMesa.Name = "lbMesa"
        Me.lbMesa.Size = New System.Drawing.Size(69, 23)
        Me.lbMesa.TabIndex = 6
        Me.lbMesa.Text = "Mesas"
        '
        'dvMesas
        '
        Me.dvMesas.AllowUserToAddRows = False
        Me.dvMesas.AllowUserToDeleteRows = False
        Me.dvMesas.AllowUserToResizeColumns = False
        Me.dvMesas.AllowUserToResizeRows = False
        DataGridViewCellStyle6.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.dvMesas.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle6
        Me.dvMesas.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dvMesas.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.dvMesas.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dvMesas.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.dgCelMesa, Me.DataHoraLancamento, Me.nomeCliente, Me.IDAuxiliar})
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dvMesas.DefaultCellStyle = DataGridViewCellStyle8
        Me.dvMesas.Location = New System.Drawing.Point(13, 36)
        Me.dvMesas.MultiSelect = False
        Me.dvMesas.Name = "dvMesas"
        Me.dvMesas.ReadOnly = True
        Me.dvMesas.RowHeadersVisible = False
        Me.dvMesas.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dvMesas.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dvMesas.Size = New System.Drawing.Size(397, 322)
        Me.dvMesas.TabIndex = 3
        '
        'dgCelMesa
        '
        Me.dgCelMesa.DataPropertyName = "ID"
        Me.dgCelMesa.FillWeight = 58.87905!
        Me.dgCelMesa.HeaderText = "Comanda"
        Me.dgCelMesa.Name = "dgCelMesa"
        Me.dgCelMesa.ReadOnly = True
        Me.dgCelMesa.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'DataHoraLancamento
        '
        Me.DataHoraLancamento.DataPropertyName = "DataHoraLancamento"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle9.Format = "N2"
        Me.DataHoraLancamento.DefaultCellStyle = DataGridViewCellStyle9
        Me.DataHoraLancamento.FillWeight = 73.09646!
        Me.DataHoraLancamento.HeaderText = "Tempo"
        Me.DataHoraLancamento.Name = "DataHoraLancamento"
        Me.DataHoraLancamento.ReadOnly = True
        '
        'nomeCliente
        '
        Me.nomeCliente.DataPropertyName = "nomeCliente"
        Me.nomeCliente.FillWeight = 168.0246!
        Me.nomeCliente.HeaderText = "Cliente"
        Me.nomeCliente.Name = "nomeCliente"
        Me.nomeCliente.ReadOnly = True
        '
        'IDAuxiliar
        '
        Me.IDAuxiliar.HeaderText = "IDAuxiliar"
        Me.IDAuxiliar.Name = "IDAuxiliar"
        Me.IDAuxiliar.ReadOnly = True
        Me.IDAuxiliar.Visible = False
        '
        'barraTitulo
        '
        Me.barraTitulo.BackColor = System.Drawing.Color.Black
        Me.barraTitulo.Dock = System.Windows.Forms.DockStyle.Top
        Me.barraTitulo.DragForm = Me
        Me.barraTitulo.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.barraTitulo.ForeColor = System.Drawing.Color.Black
        Me.barraTitulo.Icone = Nothing
        Me.barraTitulo.IdAjuda = ""
        Me.barraTitulo.IdVideo = ""
        Me.barraTitulo.Location = New System.Drawing.Point(0, 0)
        Me.barraTitulo.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.barraTitulo.MinimumSize = New System.Drawing.Size(0, 40)
        Me.barraTitulo.Name = "barraTitulo"
        Me.barraTitulo.Padding = New System.Windows.Forms.Padding(1)
        Me.barraTitulo.Size = New System.Drawing.Size(900, 40)
        Me.barraTitulo.TabIndex = 367
        Me.barraTitulo.Titulo = "Mesas Abertas"
        Me.barraTitulo.TituloVideo = ""
        Me.barraTitulo.VisibleAjuda = Alrarel.BarraDeTitulo.ViewOptions.Mostrar
        Me.barraTitulo.VisibleFechar = True
        Me.barraTitulo.VisibleIcone = True
        Me.barraTitulo.VisibleMaximizar = False
        Me.barraTitulo.VisibleVideo = Alrarel.BarraDeTitulo.ViewOptions.Mostrar
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.DataPropertyName = "ID"
        Me.DataGridViewTextBoxColumn1.HeaderText = "Mesa"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn1.Visible = False
        Me.DataGridViewTextBoxColumn1.Width = 80
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.DataPropertyName = "codigo"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle10.Format = "N2"
        Me.DataGridViewTextBoxColumn2.DefaultCellStyle = DataGridViewCellStyle10
        Me.DataGridViewTextBoxColumn2.HeaderText = "Valor"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        Me.DataGridViewTextBoxColumn2.Visible = False
        Me.DataGridViewTextBoxColumn2.Width = 108
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.DataPropertyName = "Descricao"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DataGridViewTextBoxColumn3.DefaultCellStyle = DataGridViewCellStyle11
        Me.DataGridViewTextBoxColumn3.HeaderText = "Tempo(Minutos)"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        Me.DataGridViewTextBoxColumn3.Width = 180
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.DataPropertyName = "Quantidade"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DataGridViewTextBoxColumn4.DefaultCellStyle = DataGridViewCellStyle12
        Me.DataGridViewTextBoxColumn4.HeaderText = "numeroMesaOrigem"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        Me.DataGridViewTextBoxColumn4.Visible = False
        Me.DataGridViewTextBoxColumn4.Width = 180
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.DataPropertyName = "Total"
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DataGridViewTextBoxColumn5.DefaultCellStyle = DataGridViewCellStyle13
        Me.DataGridViewTextBoxColumn5.HeaderText = "numeroMesaOrigem"
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.ReadOnly = True
        Me.DataGridViewTextBoxColumn5.Visible = False
        Me.DataGridViewTextBoxColumn5.Width = 50
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.DataPropertyName = "ID"
        Me.DataGridViewTextBoxColumn6.FillWeight = 62.04034!
        Me.DataGridViewTextBoxColumn6.HeaderText = "Comanda"
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.ReadOnly = True
        Me.DataGridViewTextBoxColumn6.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn6.Width = 110
        '
        'DataGridViewTextBoxColumn7
        '
        Me.DataGridViewTextBoxColumn7.DataPropertyName = "IDAuxiliar"
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle14.Format = "N2"
        Me.DataGridViewTextBoxColumn7.DefaultCellStyle = DataGridViewCellStyle14
        Me.DataGridViewTextBoxColumn7.FillWeight = 60.9137!
        Me.DataGridViewTextBoxColumn7.HeaderText = "Mesa"
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.ReadOnly = True
        Me.DataGridViewTextBoxColumn7.Visible = False
        Me.DataGridViewTextBoxColumn7.Width = 60
        '
        'DataGridViewTextBoxColumn8
        '
        Me.DataGridViewTextBoxColumn8.DataPropertyName = "DataHoraLancamento"
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle15.Format = "N2"
        Me.DataGridViewTextBoxColumn8.DefaultCellStyle = DataGridViewCellStyle15
        Me.DataGridViewTextBoxColumn8.FillWeight = 177.046!
        Me.DataGridViewTextBoxColumn8.HeaderText = "Abertura"
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        Me.DataGridViewTextBoxColumn8.ReadOnly = True
        Me.DataGridViewTextBoxColumn8.Visible = False
        Me.DataGridViewTextBoxColumn8.Width = 95
        '
        'DataGridViewTextBoxColumn9
        '
        Me.DataGridViewTextBoxColumn9.HeaderText = "IDAuxiliar"
        Me.DataGridViewTextBoxColumn9.Name = "DataGridViewTextBoxColumn9"
        Me.DataGridViewTextBoxColumn9.ReadOnly = True
        Me.DataGridViewTextBoxColumn9.Visible = False
        '
        'frmMesasAbertas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.CancelButton = Me.btnCancelar
        Me.ClientSize = New System.Drawing.Size(900, 584)
        Me.ControlBox = False
        Me.Controls.Add(Me.barraTitulo)
        Me.Controls.Add(Me.pnPrincipal)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMesasAbertas"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Mesas Abertas"
        Me.pnPrincipal.ResumeLayout(False)
        Me.pnPrincipal.PerformLayout()
        Me.pnlFiltros.ResumeLayout(False)
        Me.tblFiltrosMesaAberta.ResumeLayout(False)
        Me.tblFiltrosMesaAberta.PerformLayout()
        Me.pnItemMesaSelecionada.ResumeLayout(False)
        Me.pnItemMesaSelecionada.PerformLayout()
        CType(Me.dvItensSelecionados, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnMesas.ResumeLayout(False)
        Me.pnMesas.PerformLayout()
        CType(Me.dvMesas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lbTotal As Label
    Friend WithEvents DataGridViewTextBoxColumn1 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As DataGridViewTextBoxColumn
    Friend WithEvents pnPrincipal As Panel
    Friend WithEvents DataGridViewTextBoxColumn5 As DataGridViewTextBoxColumn
    Friend WithEvents pnMesas As Panel
    Friend WithEvents lbMesa As Label
    Friend WithEvents lbRegistroSelecionado As Label
    Friend WithEvents pnItemMesaSelecionada As Panel
    Friend WithEvents lbItensMesa As Label
    Friend WithEvents lbTotalMesa As Label
    Friend WithEvents btnCancelar As Button
    Friend WithEvents btnConfirmar As Button
    Friend WithEvents dvItensSelecionados As DataGridView
    Friend WithEvents pnlFiltros As Panel
    Friend WithEvents txtID As TextBox
    Friend WithEvents DataGridViewTextBoxColumn6 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn7 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn8 As DataGridViewTextBoxColumn
    Friend WithEvents pnLegendaCancelado As Panel
    Friend WithEvents lbLegendaCancelado As Label
    Friend WithEvents lbIDAuxiliar As Label
    Friend WithEvents txtIDAuxiliar As TextBox
    Friend WithEvents DataGridViewTextBoxColumn9 As DataGridViewTextBoxColumn
    Friend WithEvents lbSelecioneoCliente As Label
    Friend WithEvents txtNomeCliente As TextBox
    Friend WithEvents dgCelID As DataGridViewTextBoxColumn
    Friend WithEvents dgCelCodigo As DataGridViewTextBoxColumn
    Friend WithEvents dgCelDescricao As DataGridViewTextBoxColumn
    Friend WithEvents dgCellQuantidade As DataGridViewTextBoxColumn
    Friend WithEvents dgCelTotal As DataGridViewTextBoxColumn
    Friend WithEvents dvMesas As DataGridView
    Friend WithEvents dgCelMesa As DataGridViewTextBoxColumn
    Friend WithEvents DataHoraLancamento As DataGridViewTextBoxColumn
    Friend WithEvents nomeCliente As DataGridViewTextBoxColumn
    Friend WithEvents IDAuxiliar As DataGridViewTextBoxColumn
    Friend WithEvents lblIndicador As Label
    Friend WithEvents txtIndicador As TextBox
    Friend WithEvents lblAtendente As Label
    Friend WithEvents txtAtendente As TextBox
    Friend WithEvents lblComanda As Label
    Friend WithEvents tblFiltrosMesaAberta As TableLayoutPanel
    Friend WithEvents lblStatus As Label
    Friend WithEvents cbStatus As ComboBox
    Friend WithEvents barraTitulo As Alrarel.BarraDeTitulo.BarraTitulo
End Class
