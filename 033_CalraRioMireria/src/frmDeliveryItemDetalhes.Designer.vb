<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmDeliveryItemDetalhes
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDeliveryItemDetalhes))
        Me.lblCodigo = New System.Windows.Forms.Label()
        Me.lblDescricao = New System.Windows.Forms.Label()
        Me.lblCodigoExibicao = New System.Windows.Forms.Label()
        Me.DataGridAdicionais = New System.Windows.Forms.DataGridView()
        Me.TableLayoutFiltros = New System.Windows.Forms.TableLayoutPanel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblQuantidade = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.barraTitulo = New Alrarel.BarraDeTitulo.BarraTitulo()
        Me.TableLayoutContent = New System.Windows.Forms.TableLayoutPanel()
        Me.DataGridAcompanhamento = New System.Windows.Forms.DataGridView()
        Me.TextBoxObservacoes = New System.Windows.Forms.TextBox()
        Me.lblTituloAcompanhamento = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TableLayoutMain = New System.Windows.Forms.TableLayoutPanel()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.DataGridAdicionais, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutFiltros.SuspendLayout()
        Me.TableLayoutContent.SuspendLayout()
        CType(Me.DataGridAcompanhamento, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblCodigo
        '
        Me.lblCodigo.AutoSize = True
        Me.lblCodigo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblCodigo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCodigo.Location = New System.Drawing.Point(3, 23)
        Me.lblCodigo.Margin = New System.Windows.Forms.Padding(3)
        Me.lblCodigo.Name = "lblCodigo"
        Me.lblCodigo.Size = New System.Drawing.Size(62, 14)
        Me.lblCodigo.TabIndex = 105
        Me.lblCodigo.Text = "0000"
        Me.lblCodigo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDescricao
        '
        Me.lblDescricao.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblDescricao.AutoSize = True
        Me.lblDescricao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescricao.Location = New System.Drawing.Point(170, 21)
        Me.lblDescricao.Name = "lblDescricao"
        Me.lblDescricao.Size = New System.Drawing.Size(133, 17)
        Me.lblDescricao.TabIndex = 106
        Me.lblDescricao.Text = "Descrição do Item"
        Me.lblDescricao.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCodigoExibicao
        '
        Me.lblCodigoExibicao.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblCodigoExibicao.AutoSize = True
        Me.lblCodigoExibicao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCodigoExibicao.Location = New System.Drawing.Point(3, 1)
        Me.lblCodigoExibicao.Name = "lblCodigoExibicao"
        Me.lblCodigoExibicao.Size = New System.Drawing.Size(62, 17)
        Me.lblCodigoExibicao.TabIndex = 104
        Me.lblCodigoExibicao.Text = "Código:"
        Me.lblCodigoExibicao.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'DataGridAdicionais
        '
        Me.DataGridAdicionais.AllowUserToAddRows = False
        Me.DataGridAdicionais.AllowUserToDeleteRows = False
        Me.DataGridAdicionais.AllowUserToResizeRows = False
        Me.DataGridAdicionais.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DataGridAdicionais.BackgroundColor = System.Drawing.Color.White
        Me.DataGridAdicionais.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DataGridAdicionais.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.DataGridAdicionais.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridAdicionais.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridAdicionais.GridColor = System.Drawing.Color.Gray
        Me.DataGridAdicionais.Location = New System.Drawing.Point(1, 316)
        Me.DataGridAdicionais.Margin = New System.Windows.Forms.Padding(0)
        Me.DataGridAdicionais.MultiSelect = False
        Me.DataGridAdicionais.Name = "DataGridAdicionais"
        Me.DataGridAdicionais.ReadOnly = True
        Me.DataGridAdicionais.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.DataGridAdicionais.RowHeadersVisible = False
        Me.DataGridAdicionais.RowHeadersWidth = 51
        Me.DataGridAdicionais.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.DataGridAdicionais.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridAdicionais.Size = New System.Drawing.Size(570, 134)
        Me.DataGridAdicionais.TabIndex = 3
        '
        'TableLayoutFiltros
        '
        Me.TableLayoutFiltros.AutoSize = True
        Me.TableLayoutFiltros.ColumnCount = 3
        Me.TableLayoutFiltros.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutFiltros.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutFiltros.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutFiltros.Controls.Add(Me.lblCodigoExibicao, 0, 0)
        Me.TableLayoutFiltros.Controls.Add(Me.lblCodigo, 0, 1)
        Me.TableLayoutFiltros.Controls.Add(Me.Label3, 1, 0)
        Me.TableLayoutFiltros.Controls.Add(Me.lblQuantidade, 1, 1)
        Me.TableLayoutFiltros.Controls.Add(Me.lblDescricao, 2, 1)
        Me.TableLayoutFiltros.Controls.Add(Me.Label7, 2, 0)
        Me.TableLayoutFiltros.Dock = System.Windows.Forms.DockStyle.Top
        Me.TableLayoutFiltros.Location = New System.Drawing.Point(6, 6)
        Me.TableLayoutFiltros.Margin = New System.Windows.Forms.Padding(5)
        Me.TableLayoutFiltros.Name = "TableLayoutFiltros"
        Me.TableLayoutFiltros.RowCount = 2
        Me.TableLayoutFiltros.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutFiltros.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutFiltros.Size = New System.Drawing.Size(560, 40)
        Me.TableLayoutFiltros.TabIndex = 107
        '
        'Label3
        '
        Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(71, 1)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(93, 17)
        Me.Label3.TabIndex = 108
        Me.Label3.Text = "Quantidade:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblQuantidade
        '
        Me.lblQuantidade.AutoSize = True
        Me.lblQuantidade.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblQuantidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblQuantidade.Location = New System.Drawing.Point(71, 23)
        Me.lblQuantidade.Margin = New System.Windows.Forms.Padding(3)
        Me.lblQuantidade.Name = "lblQuantidade"
        Me.lblQuantidade.Size = New System.Drawing.Size(93, 14)
        Me.lblQuantidade.TabIndex = 109
        Me.lblQuantidade.Text = "0"
        Me.lblQuantidade.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(170, 1)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(78, 17)
        Me.Label7.TabIndex = 110
        Me.Label7.Text = "Descrição:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'barraTitulo
        '
        Me.barraTitulo.BackColor = System.Drawing.Color.Transparent
        Me.barraTitulo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.barraTitulo.Dock = System.Windows.Forms.DockStyle.Top
        Me.barraTitulo.DragForm = Me
        Me.barraTitulo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barraTitulo.ForeColor = System.Drawing.Color.Black
        Me.barraTitulo.Icone = Nothing
        Me.barraTitulo.IdAjuda = ""
        Me.barraTitulo.IdVideo = ""
        Me.barraTitulo.Location = New System.Drawing.Point(1, 1)
        Me.barraTitulo.Margin = New System.Windows.Forms.Padding(0)
        Me.barraTitulo.MinimumSize = New System.Drawing.Size(0, 40)
        Me.barraTitulo.Name = "barraTitulo"
        Me.barraTitulo.Padding = New System.Windows.Forms.Padding(1)
        Me.barraTitulo.Size = New System.Drawing.Size(578, 40)
        Me.barraTitulo.TabIndex = 139
        Me.barraTitulo.TabStop = False
        Me.barraTitulo.Titulo = "Detalhes do Item"
        Me.barraTitulo.TituloVideo = ""
        Me.barraTitulo.VisibleAjuda = Alrarel.BarraDeTitulo.ViewOptions.Invisible
        Me.barraTitulo.VisibleIcone = True
        Me.barraTitulo.VisibleMaximizar = False
        Me.barraTitulo.VisibleVideo = Alrarel.BarraDeTitulo.ViewOptions.Invisible
        '
        'TableLayoutContent
        '
        Me.TableLayoutContent.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.TableLayoutContent.ColumnCount = 1
        Me.TableLayoutContent.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutContent.Controls.Add(Me.DataGridAcompanhamento, 0, 4)
        Me.TableLayoutContent.Controls.Add(Me.TextBoxObservacoes, 0, 2)
        Me.TableLayoutContent.Controls.Add(Me.lblTituloAcompanhamento, 0, 3)
        Me.TableLayoutContent.Controls.Add(Me.Label5, 0, 1)
        Me.TableLayoutContent.Controls.Add(Me.DataGridAdicionais, 0, 6)
        Me.TableLayoutContent.Controls.Add(Me.TableLayoutFiltros, 0, 0)
        Me.TableLayoutContent.Controls.Add(Me.Label1, 0, 5)
        Me.TableLayoutContent.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutContent.Location = New System.Drawing.Point(4, 45)
        Me.TableLayoutContent.Name = "TableLayoutContent"
        Me.TableLayoutContent.RowCount = 7
        Me.TableLayoutContent.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutContent.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutContent.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutContent.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutContent.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutContent.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutContent.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutContent.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutContent.Size = New System.Drawing.Size(572, 451)
        Me.TableLayoutContent.TabIndex = 140
        '
        'DataGridAcompanhamento
        '
        Me.DataGridAcompanhamento.AllowUserToAddRows = False
        Me.DataGridAcompanhamento.AllowUserToDeleteRows = False
        Me.DataGridAcompanhamento.AllowUserToResizeRows = False
        Me.DataGridAcompanhamento.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DataGridAcompanhamento.BackgroundColor = System.Drawing.Color.White
        Me.DataGridAcompanhamento.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DataGridAcompanhamento.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.DataGridAcompanhamento.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridAcompanhamento.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridAcompanhamento.GridColor = System.Drawing.Color.Gray
        Me.DataGridAcompanhamento.Location = New System.Drawing.Point(1, 161)
        Me.DataGridAcompanhamento.Margin = New System.Windows.Forms.Padding(0)
        Me.DataGridAcompanhamento.MultiSelect = False
        Me.DataGridAcompanhamento.Name = "DataGridAcompanhamento"
        Me.DataGridAcompanhamento.ReadOnly = True
        Me.DataGridAcompanhamento.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.DataGridAcompanhamento.RowHeadersVisible = False
        Me.DataGridAcompanhamento.RowHeadersWidth = 51
        Me.DataGridAcompanhamento.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.DataGridAcompanhamento.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridAcompanhamento.Size = New System.Drawing.Size(570, 133)
        Me.DataGridAcompanhamento.TabIndex = 2
        '
        'TextBoxObservacoes
        '
        Me.TextBoxObservacoes.Dock = System.Windows.Forms.DockStyle.Top
        Me.TextBoxObservacoes.Location = New System.Drawing.Point(4, 76)
        Me.TextBoxObservacoes.Multiline = True
        Me.TextBoxObservacoes.Name = "TextBoxObservacoes"
        Me.TextBoxObservacoes.ReadOnly = True
        Me.TextBoxObservacoes.Size = New System.Drawing.Size(564, 60)
        Me.TextBoxObservacoes.TabIndex = 1
        '
        'lblTituloAcompanhamento
        '
        Me.lblTituloAcompanhamento.AutoSize = True
        Me.lblTituloAcompanhamento.BackColor = System.Drawing.Color.LightGray
        Me.lblTituloAcompanhamento.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTituloAcompanhamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTituloAcompanhamento.Location = New System.Drawing.Point(1, 140)
        Me.lblTituloAcompanhamento.Margin = New System.Windows.Forms.Padding(0)
        Me.lblTituloAcompanhamento.Name = "lblTituloAcompanhamento"
        Me.lblTituloAcompanhamento.Padding = New System.Windows.Forms.Padding(3)
        Me.lblTituloAcompanhamento.Size = New System.Drawing.Size(570, 20)
        Me.lblTituloAcompanhamento.TabIndex = 109
        Me.lblTituloAcompanhamento.Text = "Acompanhamentos:"
        Me.lblTituloAcompanhamento.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.LightGray
        Me.Label5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(1, 52)
        Me.Label5.Margin = New System.Windows.Forms.Padding(0)
        Me.Label5.Name = "Label5"
        Me.Label5.Padding = New System.Windows.Forms.Padding(3)
        Me.Label5.Size = New System.Drawing.Size(570, 20)
        Me.Label5.TabIndex = 108
        Me.Label5.Text = "Observações:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.LightGray
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(1, 295)
        Me.Label1.Margin = New System.Windows.Forms.Padding(0)
        Me.Label1.Name = "Label1"
        Me.Label1.Padding = New System.Windows.Forms.Padding(3)
        Me.Label1.Size = New System.Drawing.Size(570, 20)
        Me.Label1.TabIndex = 111
        Me.Label1.Text = "Adicionais:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TableLayoutMain
        '
        Me.TableLayoutMain.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.TableLayoutMain.ColumnCount = 1
        Me.TableLayoutMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutMain.Controls.Add(Me.barraTitulo, 0, 0)
        Me.TableLayoutMain.Controls.Add(Me.TableLayoutContent, 0, 1)
        Me.TableLayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutMain.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutMain.Name = "TableLayoutMain"
        Me.TableLayoutMain.RowCount = 2
        Me.TableLayoutMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutMain.Size = New System.Drawing.Size(580, 500)
        Me.TableLayoutMain.TabIndex = 1
        '
        'frmDeliveryItemDetalhes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(580, 500)
        Me.Controls.Add(Me.TableLayoutMain)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDeliveryItemDetalhes"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Detalhes do Item"
        CType(Me.DataGridAdicionais, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutFiltros.ResumeLayout(False)
        Me.TableLayoutFiltros.PerformLayout()
        Me.TableLayoutContent.ResumeLayout(False)
        Me.TableLayoutContent.PerformLayout()
        CType(Me.DataGridAcompanhamento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutMain.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lblCodigo As Label
    Friend WithEvents lblDescricao As Label
    Friend WithEvents lblCodigoExibicao As Label
    Friend WithEvents DataGridAdicionais As DataGridView
    Friend WithEvents TableLayoutFiltros As TableLayoutPanel
    Friend WithEvents barraTitulo As Alrarel.BarraDeTitulo.BarraTitulo
    Friend WithEvents TableLayoutContent As TableLayoutPanel
    Friend WithEvents TableLayoutMain As TableLayoutPanel
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents TextBoxObservacoes As TextBox
    Friend WithEvents lblTituloAcompanhamento As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents DataGridAcompanhamento As DataGridView
    Friend WithEvents Label1 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents lblQuantidade As Label
    Friend WithEvents Label7 As Label
End Class
