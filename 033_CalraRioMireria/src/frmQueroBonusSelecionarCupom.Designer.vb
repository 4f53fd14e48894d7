Option Compare Text

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmQueroBonusSelecionarCupom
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
        Me.barraTitulo = New Alrarel.BarraDeTitulo.BarraTitulo()
        Me.imgPassoUm = New System.Windows.Forms.PictureBox()
        Me.imgPassoDois = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.lblPassoUm = New System.Windows.Forms.Label()
        Me.lblPassoDois = New System.Windows.Forms.Label()
        Me.lblPassoTres = New System.Windows.Forms.Label()
        Me.lblInformarNumero = New System.Windows.Forms.Label()
        Me.lblInformarPIN = New System.Windows.Forms.Label()
        Me.lblCOnfirmacao = New System.Windows.Forms.Label()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.btnAvancar = New System.Windows.Forms.Button()
        Me.tbDadosCliente = New System.Windows.Forms.TableLayoutPanel()
        Me.lblTelefone = New System.Windows.Forms.Label()
        Me.lblCGC = New System.Windows.Forms.Label()
        Me.lblNomeCliente = New System.Windows.Forms.Label()
        Me.txtNomeCliente = New System.Windows.Forms.TextBox()
        Me.txtCGC = New System.Windows.Forms.TextBox()
        Me.txtTelefone = New System.Windows.Forms.TextBox()
        Me.lblDadoscliente = New System.Windows.Forms.Label()
        Me.lblSelecioneCupom = New System.Windows.Forms.Label()
        Me.dgCupons = New System.Windows.Forms.DataGridView()
        Me.lblTotalizador = New System.Windows.Forms.Label()
        Me.tbTotalizador = New System.Windows.Forms.TableLayoutPanel()
        Me.lblSubTotal = New System.Windows.Forms.Label()
        Me.lblDescontoMaximo = New System.Windows.Forms.Label()
        Me.lblValorSelecionado = New System.Windows.Forms.Label()
        Me.lblTotalVenda = New System.Windows.Forms.Label()
        Me.txtSubTotal = New System.Windows.Forms.TextBox()
        Me.txtDescontoMaximo = New System.Windows.Forms.TextBox()
        Me.txtValorSelecionado = New System.Windows.Forms.TextBox()
        Me.txtTotalVenda = New System.Windows.Forms.TextBox()
        CType(Me.imgPassoUm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgPassoDois, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbDadosCliente.SuspendLayout()
        CType(Me.dgCupons, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbTotalizador.SuspendLayout()
        Me.SuspendLayout()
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
        Me.barraTitulo.Size = New System.Drawing.Size(533, 42)
        Me.barraTitulo.TabIndex = 137
        Me.barraTitulo.Titulo = "Quero Bônus"
        Me.barraTitulo.TituloVideo = ""
        Me.barraTitulo.VisibleAjuda = Alrarel.BarraDeTitulo.ViewOptions.None
        Me.barraTitulo.VisibleFechar = True
        Me.barraTitulo.VisibleIcone = True
        Me.barraTitulo.VisibleMaximizar = False
        Me.barraTitulo.VisibleVideo = Alrarel.BarraDeTitulo.ViewOptions.None
        '
        'imgPassoUm
        '
        Me.imgPassoUm.Image = My.Resources.Resources.icon_check_small
        Me.imgPassoUm.Location = New System.Drawing.Point(21, 66)
        Me.imgPassoUm.Name = "imgPassoUm"
        Me.imgPassoUm.Size = New System.Drawing.Size(42, 44)
        Me.imgPassoUm.TabIndex = 138
        Me.imgPassoUm.TabStop = False
        '
        'imgPassoDois
        '
        Me.imgPassoDois.Image = My.Resources.Resources.icon_check_small
        Me.imgPassoDois.Location = New System.Drawing.Point(230, 66)
        Me.imgPassoDois.Name = "imgPassoDois"
        Me.imgPassoDois.Size = New System.Drawing.Size(42, 44)
        Me.imgPassoDois.TabIndex = 139
        Me.imgPassoDois.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.checkOrange
        Me.PictureBox1.Location = New System.Drawing.Point(434, 66)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(42, 44)
        Me.PictureBox1.TabIndex = 140
        Me.PictureBox1.TabStop = False
        '
        'lblPassoUm
        '
        Me.lblPassoUm.AutoSize = True
        Me.lblPassoUm.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPassoUm.ForeColor = System.Drawing.SystemColors.ControlDark
        Me.lblPassoUm.Location = New System.Drawing.Point(18, 113)
        Me.lblPassoUm.Name = "lblPassoUm"
        Me.lblPassoUm.Size = New System.Drawing.Size(50, 13)
        Me.lblPassoUm.TabIndex = 141
        Me.lblPassoUm.Text = "Passo 01"
        '
        'lblPassoDois
        '
        Me.lblPassoDois.AutoSize = True
        Me.lblPassoDois.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPassoDois.ForeColor = System.Drawing.SystemColors.ControlDark
        Me.lblPassoDois.Location = New System.Drawing.Point(227, 113)
        Me.lblPassoDois.Name = "lblPassoDois"
        Me.lblPassoDois.Size = New System.Drawing.Size(50, 13)
        Me.lblPassoDois.TabIndex = 142
        Me.lblPassoDois.Text = "Passo 02"
        '
        'lblPassoTres
        '
        Me.lblPassoTres.AutoSize = True
        Me.lblPassoTres.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPassoTres.ForeColor = System.Drawing.SystemColors.ControlDark
        Me.lblPassoTres.Location = New System.Drawing.Point(431, 113)
        Me.lblPassoTres.Name = "lblPassoTres"
        Me.lblPassoTres.Size = New System.Drawing.Size(50, 13)
        Me.lblPassoTres.TabIndex = 143
        Me.lblPassoTres.Text = "Passo 03"
        '
        'lblInformarNumero
        '
        Me.lblInformarNumero.AutoSize = True
        Me.lblInformarNumero.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInformarNumero.Location = New System.Drawing.Point(18, 126)
        Me.lblInformarNumero.Name = "lblInformarNumero"
        Me.lblInformarNumero.Size = New System.Drawing.Size(115, 13)
        Me.lblInformarNumero.TabIndex = 144
        Me.lblInformarNumero.Text = "Informar o Número"
        '
        'lblInformarPIN
        '
        Me.lblInformarPIN.AutoSize = True
        Me.lblInformarPIN.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInformarPIN.Location = New System.Drawing.Point(227, 126)
        Me.lblInformarPIN.Name = "lblInformarPIN"
        Me.lblInformarPIN.Size = New System.Drawing.Size(90, 13)
        Me.lblInformarPIN.TabIndex = 145
        Me.lblInformarPIN.Text = "Informar o PIN"
        '
        'lblCOnfirmacao
        '
        Me.lblCOnfirmacao.AutoSize = True
        Me.lblCOnfirmacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCOnfirmacao.Location = New System.Drawing.Point(431, 126)
        Me.lblCOnfirmacao.Name = "lblCOnfirmacao"
        Me.lblCOnfirmacao.Size = New System.Drawing.Size(78, 13)
        Me.lblCOnfirmacao.TabIndex = 146
        Me.lblCOnfirmacao.Text = "Confirmação"
        '
        'btnCancelar
        '
        Me.btnCancelar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancelar.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancelar.Image = My.Resources.Resources.btnVoltarSeta
        Me.btnCancelar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancelar.Location = New System.Drawing.Point(21, 543)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(135, 41)
        Me.btnCancelar.TabIndex = 149
        Me.btnCancelar.Text = "Esc - Voltar"
        Me.btnCancelar.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancelar.UseVisualStyleBackColor = True
        '
        'btnAvancar
        '
        Me.btnAvancar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAvancar.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAvancar.Image = My.Resources.Resources.btnAvancarSeta
        Me.btnAvancar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAvancar.Location = New System.Drawing.Point(375, 543)
        Me.btnAvancar.Name = "btnAvancar"
        Me.btnAvancar.Size = New System.Drawing.Size(135, 41)
        Me.btnAvancar.TabIndex = 150
        Me.btnAvancar.Text = "F1 - Avançar"
        Me.btnAvancar.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnAvancar.UseVisualStyleBackColor = True
        '
        'tbDadosCliente
        '
        Me.tbDadosCliente.ColumnCount = 3
        Me.tbDadosCliente.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 72.02073!))
        Me.tbDadosCliente.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 27.97927!))
        Me.tbDadosCliente.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 117.0!))
        Me.tbDadosCliente.Controls.Add(Me.lblTelefone, 2, 0)
        Me.tbDadosCliente.Controls.Add(Me.lblCGC, 1, 0)
        Me.tbDadosCliente.Controls.Add(Me.lblNomeCliente, 0, 0)
        Me.tbDadosCliente.Controls.Add(Me.txtNomeCliente, 0, 1)
        Me.tbDadosCliente.Controls.Add(Me.txtCGC, 1, 1)
        Me.tbDadosCliente.Controls.Add(Me.txtTelefone, 2, 1)
        Me.tbDadosCliente.Location = New System.Drawing.Point(21, 177)
        Me.tbDadosCliente.Name = "tbDadosCliente"
        Me.tbDadosCliente.RowCount = 2
        Me.tbDadosCliente.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 47.82609!))
        Me.tbDadosCliente.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 52.17391!))
        Me.tbDadosCliente.Size = New System.Drawing.Size(491, 41)
        Me.tbDadosCliente.TabIndex = 151
        '
        'lblTelefone
        '
        Me.lblTelefone.AutoSize = True
        Me.lblTelefone.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTelefone.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblTelefone.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblTelefone.Location = New System.Drawing.Point(376, 0)
        Me.lblTelefone.Name = "lblTelefone"
        Me.lblTelefone.Size = New System.Drawing.Size(112, 19)
        Me.lblTelefone.TabIndex = 0
        Me.lblTelefone.Text = "Telefone:"
        '
        'lblCGC
        '
        Me.lblCGC.AutoSize = True
        Me.lblCGC.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblCGC.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblCGC.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblCGC.Location = New System.Drawing.Point(272, 0)
        Me.lblCGC.Name = "lblCGC"
        Me.lblCGC.Size = New System.Drawing.Size(98, 19)
        Me.lblCGC.TabIndex = 1
        Me.lblCGC.Text = "CPF/CNPJ:"
        '
        'lblNomeCliente
        '
        Me.lblNomeCliente.AutoSize = True
        Me.lblNomeCliente.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblNomeCliente.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblNomeCliente.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblNomeCliente.Location = New System.Drawing.Point(3, 0)
        Me.lblNomeCliente.Name = "lblNomeCliente"
        Me.lblNomeCliente.Size = New System.Drawing.Size(263, 19)
        Me.lblNomeCliente.TabIndex = 2
        Me.lblNomeCliente.Text = "Cliente:"
        '
        'txtNomeCliente
        '
        Me.txtNomeCliente.BackColor = System.Drawing.Color.White
        Me.txtNomeCliente.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtNomeCliente.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtNomeCliente.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.txtNomeCliente.Location = New System.Drawing.Point(3, 22)
        Me.txtNomeCliente.Name = "txtNomeCliente"
        Me.txtNomeCliente.ReadOnly = True
        Me.txtNomeCliente.Size = New System.Drawing.Size(263, 15)
        Me.txtNomeCliente.TabIndex = 3
        Me.txtNomeCliente.TabStop = False
        '
        'txtCGC
        '
        Me.txtCGC.BackColor = System.Drawing.Color.White
        Me.txtCGC.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCGC.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.txtCGC.Location = New System.Drawing.Point(272, 22)
        Me.txtCGC.Name = "txtCGC"
        Me.txtCGC.ReadOnly = True
        Me.txtCGC.Size = New System.Drawing.Size(98, 15)
        Me.txtCGC.TabIndex = 4
        Me.txtCGC.TabStop = False
        '
        'txtTelefone
        '
        Me.txtTelefone.BackColor = System.Drawing.Color.White
        Me.txtTelefone.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtTelefone.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.txtTelefone.Location = New System.Drawing.Point(376, 22)
        Me.txtTelefone.Name = "txtTelefone"
        Me.txtTelefone.ReadOnly = True
        Me.txtTelefone.Size = New System.Drawing.Size(93, 15)
        Me.txtTelefone.TabIndex = 5
        Me.txtTelefone.TabStop = False
        '
        'lblDadoscliente
        '
        Me.lblDadoscliente.BackColor = System.Drawing.Color.Silver
        Me.lblDadoscliente.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDadoscliente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDadoscliente.Location = New System.Drawing.Point(20, 159)
        Me.lblDadoscliente.Name = "lblDadoscliente"
        Me.lblDadoscliente.Size = New System.Drawing.Size(493, 18)
        Me.lblDadoscliente.TabIndex = 154
        Me.lblDadoscliente.Text = "Dados do Cliente"
        '
        'lblSelecioneCupom
        '
        Me.lblSelecioneCupom.BackColor = System.Drawing.Color.Silver
        Me.lblSelecioneCupom.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSelecioneCupom.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSelecioneCupom.Location = New System.Drawing.Point(20, 229)
        Me.lblSelecioneCupom.Name = "lblSelecioneCupom"
        Me.lblSelecioneCupom.Size = New System.Drawing.Size(493, 18)
        Me.lblSelecioneCupom.TabIndex = 155
        Me.lblSelecioneCupom.Text = "Selecione o cupom que será usado nessa venda"
        '
        'dgCupons
        '
        Me.dgCupons.AllowUserToAddRows = False
        Me.dgCupons.AllowUserToDeleteRows = False
        Me.dgCupons.AllowUserToResizeColumns = False
        Me.dgCupons.AllowUserToResizeRows = False
        Me.dgCupons.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgCupons.Location = New System.Drawing.Point(20, 247)
        Me.dgCupons.MultiSelect = False
        Me.dgCupons.Name = "dgCupons"
        Me.dgCupons.RowHeadersVisible = False
        Me.dgCupons.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgCupons.Size = New System.Drawing.Size(493, 194)
        Me.dgCupons.TabIndex = 156
        '
        'lblTotalizador
        '
        Me.lblTotalizador.BackColor = System.Drawing.Color.Silver
        Me.lblTotalizador.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTotalizador.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalizador.Location = New System.Drawing.Point(20, 460)
        Me.lblTotalizador.Name = "lblTotalizador"
        Me.lblTotalizador.Size = New System.Drawing.Size(493, 18)
        Me.lblTotalizador.TabIndex = 157
        Me.lblTotalizador.Text = "Totalizador"
        '
        'tbTotalizador
        '
        Me.tbTotalizador.ColumnCount = 4
        Me.tbTotalizador.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.60216!))
        Me.tbTotalizador.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 0!))
        Me.tbTotalizador.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 32.52688!))
        Me.tbTotalizador.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.87097!))
        Me.tbTotalizador.Controls.Add(Me.lblSubTotal, 0, 0)
        Me.tbTotalizador.Controls.Add(Me.lblDescontoMaximo, 1, 0)
        Me.tbTotalizador.Controls.Add(Me.lblValorSelecionado, 2, 0)
        Me.tbTotalizador.Controls.Add(Me.lblTotalVenda, 3, 0)
        Me.tbTotalizador.Controls.Add(Me.txtSubTotal, 0, 1)
        Me.tbTotalizador.Controls.Add(Me.txtDescontoMaximo, 1, 1)
        Me.tbTotalizador.Controls.Add(Me.txtValorSelecionado, 2, 1)
        Me.tbTotalizador.Controls.Add(Me.txtTotalVenda, 3, 1)
        Me.tbTotalizador.Location = New System.Drawing.Point(21, 478)
        Me.tbTotalizador.Name = "tbTotalizador"
        Me.tbTotalizador.RowCount = 2
        Me.tbTotalizador.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 37.5!))
        Me.tbTotalizador.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 62.5!))
        Me.tbTotalizador.Size = New System.Drawing.Size(491, 34)
        Me.tbTotalizador.TabIndex = 158
        '
        'lblSubTotal
        '
        Me.lblSubTotal.AutoSize = True
        Me.lblSubTotal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblSubTotal.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblSubTotal.Location = New System.Drawing.Point(3, 0)
        Me.lblSubTotal.Name = "lblSubTotal"
        Me.lblSubTotal.Size = New System.Drawing.Size(158, 12)
        Me.lblSubTotal.TabIndex = 0
        Me.lblSubTotal.Text = "Sub-Total da Venda"
        '
        'lblDescontoMaximo
        '
        Me.lblDescontoMaximo.AutoSize = True
        Me.lblDescontoMaximo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblDescontoMaximo.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblDescontoMaximo.Location = New System.Drawing.Point(167, 0)
        Me.lblDescontoMaximo.Name = "lblDescontoMaximo"
        Me.lblDescontoMaximo.Size = New System.Drawing.Size(1, 12)
        Me.lblDescontoMaximo.TabIndex = 1
        Me.lblDescontoMaximo.Text = "Desconto Máximo"
        '
        'lblValorSelecionado
        '
        Me.lblValorSelecionado.AutoSize = True
        Me.lblValorSelecionado.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblValorSelecionado.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblValorSelecionado.Location = New System.Drawing.Point(167, 0)
        Me.lblValorSelecionado.Name = "lblValorSelecionado"
        Me.lblValorSelecionado.Size = New System.Drawing.Size(153, 12)
        Me.lblValorSelecionado.TabIndex = 2
        Me.lblValorSelecionado.Text = "Valor Selecionado"
        '
        'lblTotalVenda
        '
        Me.lblTotalVenda.AutoSize = True
        Me.lblTotalVenda.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTotalVenda.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblTotalVenda.Location = New System.Drawing.Point(326, 0)
        Me.lblTotalVenda.Name = "lblTotalVenda"
        Me.lblTotalVenda.Size = New System.Drawing.Size(162, 12)
        Me.lblTotalVenda.TabIndex = 3
        Me.lblTotalVenda.Text = "Total da Venda"
        '
        'txtSubTotal
        '
        Me.txtSubTotal.BackColor = System.Drawing.Color.White
        Me.txtSubTotal.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtSubTotal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSubTotal.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.txtSubTotal.Location = New System.Drawing.Point(3, 15)
        Me.txtSubTotal.Name = "txtSubTotal"
        Me.txtSubTotal.ReadOnly = True
        Me.txtSubTotal.Size = New System.Drawing.Size(158, 15)
        Me.txtSubTotal.TabIndex = 4
        Me.txtSubTotal.TabStop = False
        '
        'txtDescontoMaximo
        '
        Me.txtDescontoMaximo.BackColor = System.Drawing.Color.White
        Me.txtDescontoMaximo.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtDescontoMaximo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtDescontoMaximo.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.txtDescontoMaximo.Location = New System.Drawing.Point(167, 15)
        Me.txtDescontoMaximo.Name = "txtDescontoMaximo"
        Me.txtDescontoMaximo.ReadOnly = True
        Me.txtDescontoMaximo.Size = New System.Drawing.Size(1, 15)
        Me.txtDescontoMaximo.TabIndex = 5
        Me.txtDescontoMaximo.TabStop = False
        '
        'txtValorSelecionado
        '
        Me.txtValorSelecionado.BackColor = System.Drawing.Color.White
        Me.txtValorSelecionado.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtValorSelecionado.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtValorSelecionado.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.txtValorSelecionado.ForeColor = System.Drawing.Color.Green
        Me.txtValorSelecionado.Location = New System.Drawing.Point(167, 15)
        Me.txtValorSelecionado.Name = "txtValorSelecionado"
        Me.txtValorSelecionado.ReadOnly = True
        Me.txtValorSelecionado.Size = New System.Drawing.Size(153, 15)
        Me.txtValorSelecionado.TabIndex = 6
        Me.txtValorSelecionado.TabStop = False
        '
        'txtTotalVenda
        '
        Me.txtTotalVenda.BackColor = System.Drawing.Color.White
        Me.txtTotalVenda.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtTotalVenda.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtTotalVenda.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.txtTotalVenda.Location = New System.Drawing.Point(326, 15)
        Me.txtTotalVenda.Name = "txtTotalVenda"
        Me.txtTotalVenda.ReadOnly = True
        Me.txtTotalVenda.Size = New System.Drawing.Size(162, 15)
        Me.txtTotalVenda.TabIndex = 7
        Me.txtTotalVenda.TabStop = False
        '
        'frmQueroBonusSelecionarCupom
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.btnCancelar
        Me.ClientSize = New System.Drawing.Size(533, 596)
        Me.ControlBox = False
        Me.Controls.Add(Me.tbTotalizador)
        Me.Controls.Add(Me.lblTotalizador)
        Me.Controls.Add(Me.dgCupons)
        Me.Controls.Add(Me.lblSelecioneCupom)
        Me.Controls.Add(Me.lblDadoscliente)
        Me.Controls.Add(Me.tbDadosCliente)
        Me.Controls.Add(Me.btnAvancar)
        Me.Controls.Add(Me.btnCancelar)
        Me.Controls.Add(Me.lblCOnfirmacao)
        Me.Controls.Add(Me.lblInformarPIN)
        Me.Controls.Add(Me.lblInformarNumero)
        Me.Controls.Add(Me.lblPassoTres)
        Me.Controls.Add(Me.lblPassoDois)
        Me.Controls.Add(Me.lblPassoUm)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.imgPassoDois)
        Me.Controls.Add(Me.imgPassoUm)
        Me.Controls.Add(Me.barraTitulo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.KeyPreview = True
        Me.Name = "frmQueroBonusSelecionarCupom"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.imgPassoUm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgPassoDois, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbDadosCliente.ResumeLayout(False)
        Me.tbDadosCliente.PerformLayout()
        CType(Me.dgCupons, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbTotalizador.ResumeLayout(False)
        Me.tbTotalizador.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents barraTitulo As Alrarel.BarraDeTitulo.BarraTitulo
    Friend WithEvents imgPassoUm As PictureBox
    Friend WithEvents imgPassoDois As PictureBox
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents lblPassoUm As Label
    Friend WithEvents lblPassoDois As Label
    Friend WithEvents lblPassoTres As Label
    Friend WithEvents lblInformarNumero As Label
    Friend WithEvents lblInformarPIN As Label
    Friend WithEvents lblCOnfirmacao As Label
    Friend WithEvents btnCancelar As Button
    Friend WithEvents btnAvancar As Button
    Friend WithEvents lblTotalizador As Label
    Friend WithEvents dgCupons As DataGridView
    Friend WithEvents lblSelecioneCupom As Label
    Friend WithEvents lblDadoscliente As Label
    Friend WithEvents tbDadosCliente As TableLayoutPanel
    Friend WithEvents lblTelefone As Label
    Friend WithEvents lblCGC As Label
    Friend WithEvents lblNomeCliente As Label
    Friend WithEvents txtNomeCliente As TextBox
    Friend WithEvents txtCGC As TextBox
    Friend WithEvents txtTelefone As TextBox
    Friend WithEvents tbTotalizador As TableLayoutPanel
    Friend WithEvents lblSubTotal As Label
    Friend WithEvents lblDescontoMaximo As Label
    Friend WithEvents lblValorSelecionado As Label
    Friend WithEvents lblTotalVenda As Label
    Friend WithEvents txtSubTotal As TextBox
    Friend WithEvents txtDescontoMaximo As TextBox
    Friend WithEvents txtValorSelecionado As TextBox
    Friend WithEvents txtTotalVenda As TextBox
End Class
