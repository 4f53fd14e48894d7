<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDeliveryTaxaEntrega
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDeliveryTaxaEntrega))
        Me.barraTitulo = New Alrarel.BarraDeTitulo.BarraTitulo()
        Me.TableLayoutContent = New System.Windows.Forms.TableLayoutPanel()
        Me.FlowLayoutBotoes = New System.Windows.Forms.FlowLayoutPanel()
        Me.btnConfirmar = New System.Windows.Forms.Button()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.dataGridBairros = New System.Windows.Forms.DataGridView()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtPesquisa = New System.Windows.Forms.TextBox()
        Me.TableLayoutMain = New System.Windows.Forms.TableLayoutPanel()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TableLayoutContent.SuspendLayout()
        Me.FlowLayoutBotoes.SuspendLayout()
        CType(Me.dataGridBairros, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutMain.SuspendLayout()
        Me.SuspendLayout()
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
        Me.barraTitulo.Size = New System.Drawing.Size(398, 40)
        Me.barraTitulo.TabIndex = 139
        Me.barraTitulo.TabStop = False
        Me.barraTitulo.Titulo = "Taxa de Entrega"
        Me.barraTitulo.TituloVideo = ""
        Me.barraTitulo.VisibleAjuda = Alrarel.BarraDeTitulo.ViewOptions.Visible
        Me.barraTitulo.VisibleIcone = True
        Me.barraTitulo.VisibleMaximizar = False
        Me.barraTitulo.VisibleVideo = Alrarel.BarraDeTitulo.ViewOptions.Visible
        '
        'TableLayoutContent
        '
        Me.TableLayoutContent.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.TableLayoutContent.ColumnCount = 1
        Me.TableLayoutContent.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutContent.Controls.Add(Me.FlowLayoutBotoes, 0, 3)
        Me.TableLayoutContent.Controls.Add(Me.dataGridBairros, 0, 2)
        Me.TableLayoutContent.Controls.Add(Me.Label5, 0, 0)
        Me.TableLayoutContent.Controls.Add(Me.txtPesquisa, 0, 1)
        Me.TableLayoutContent.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutContent.Location = New System.Drawing.Point(11, 52)
        Me.TableLayoutContent.Margin = New System.Windows.Forms.Padding(10)
        Me.TableLayoutContent.Name = "TableLayoutContent"
        Me.TableLayoutContent.RowCount = 4
        Me.TableLayoutContent.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutContent.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutContent.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutContent.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutContent.Size = New System.Drawing.Size(378, 337)
        Me.TableLayoutContent.TabIndex = 140
        '
        'FlowLayoutBotoes
        '
        Me.FlowLayoutBotoes.AutoSize = True
        Me.FlowLayoutBotoes.Controls.Add(Me.btnConfirmar)
        Me.FlowLayoutBotoes.Controls.Add(Me.btnCancelar)
        Me.FlowLayoutBotoes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutBotoes.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.FlowLayoutBotoes.Location = New System.Drawing.Point(4, 295)
        Me.FlowLayoutBotoes.Name = "FlowLayoutBotoes"
        Me.FlowLayoutBotoes.Size = New System.Drawing.Size(370, 38)
        Me.FlowLayoutBotoes.TabIndex = 201
        Me.FlowLayoutBotoes.WrapContents = False
        '
        'btnConfirmar
        '
        Me.btnConfirmar.BackColor = System.Drawing.Color.FromArgb(CType(CType(88, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(110, Byte), Integer))
        Me.btnConfirmar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnConfirmar.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnConfirmar.ForeColor = System.Drawing.Color.White
        Me.btnConfirmar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnConfirmar.Location = New System.Drawing.Point(235, 3)
        Me.btnConfirmar.Name = "btnConfirmar"
        Me.btnConfirmar.Size = New System.Drawing.Size(132, 32)
        Me.btnConfirmar.TabIndex = 3
        Me.btnConfirmar.Text = "F3 - Confirmar"
        Me.ToolTip1.SetToolTip(Me.btnConfirmar, "[F3] - Confirmar")
        Me.btnConfirmar.UseVisualStyleBackColor = False
        '
        'btnCancelar
        '
        Me.btnCancelar.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(78, Byte), Integer), CType(CType(50, Byte), Integer))
        Me.btnCancelar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancelar.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnCancelar.ForeColor = System.Drawing.Color.White
        Me.btnCancelar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancelar.Location = New System.Drawing.Point(97, 3)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(132, 32)
        Me.btnCancelar.TabIndex = 4
        Me.btnCancelar.Text = "Esc - Cancelar"
        Me.ToolTip1.SetToolTip(Me.btnCancelar, "[Esc] - Cancelar")
        Me.btnCancelar.UseVisualStyleBackColor = False
        '
        'dataGridBairros
        '
        Me.dataGridBairros.AllowUserToAddRows = False
        Me.dataGridBairros.AllowUserToDeleteRows = False
        Me.dataGridBairros.AllowUserToResizeRows = False
        Me.dataGridBairros.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dataGridBairros.BackgroundColor = System.Drawing.Color.White
        Me.dataGridBairros.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dataGridBairros.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dataGridBairros.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dataGridBairros.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dataGridBairros.GridColor = System.Drawing.Color.Gray
        Me.dataGridBairros.Location = New System.Drawing.Point(1, 57)
        Me.dataGridBairros.Margin = New System.Windows.Forms.Padding(0)
        Me.dataGridBairros.MultiSelect = False
        Me.dataGridBairros.Name = "dataGridBairros"
        Me.dataGridBairros.ReadOnly = True
        Me.dataGridBairros.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dataGridBairros.RowHeadersVisible = False
        Me.dataGridBairros.RowHeadersWidth = 51
        Me.dataGridBairros.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dataGridBairros.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dataGridBairros.Size = New System.Drawing.Size(376, 234)
        Me.dataGridBairros.TabIndex = 2
        Me.dataGridBairros.TabStop = False
        '
        'Label5
        '
        Me.Label5.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(4, 4)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(162, 13)
        Me.Label5.TabIndex = 108
        Me.Label5.Text = "Pesquise o Bairro desejado:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtPesquisa
        '
        Me.txtPesquisa.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtPesquisa.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.txtPesquisa.Location = New System.Drawing.Point(6, 27)
        Me.txtPesquisa.Margin = New System.Windows.Forms.Padding(5)
        Me.txtPesquisa.Name = "txtPesquisa"
        Me.txtPesquisa.Size = New System.Drawing.Size(366, 24)
        Me.txtPesquisa.TabIndex = 1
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
        Me.TableLayoutMain.Size = New System.Drawing.Size(400, 400)
        Me.TableLayoutMain.TabIndex = 3
        '
        'frmDeliveryTaxaEntrega
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(400, 400)
        Me.Controls.Add(Me.TableLayoutMain)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDeliveryTaxaEntrega"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Taxa de Entrega"
        Me.TableLayoutContent.ResumeLayout(False)
        Me.TableLayoutContent.PerformLayout()
        Me.FlowLayoutBotoes.ResumeLayout(False)
        CType(Me.dataGridBairros, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutMain.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents barraTitulo As Alrarel.BarraDeTitulo.BarraTitulo
    Friend WithEvents TableLayoutContent As TableLayoutPanel
    Friend WithEvents Label5 As Label
    Friend WithEvents TableLayoutMain As TableLayoutPanel
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents txtPesquisa As TextBox
    Friend WithEvents dataGridBairros As DataGridView
    Friend WithEvents FlowLayoutBotoes As FlowLayoutPanel
    Private WithEvents btnConfirmar As Button
    Private WithEvents btnCancelar As Button
End Class
