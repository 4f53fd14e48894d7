<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DeliveryItemAcompanhamentoControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.dataGridPesquisa = New System.Windows.Forms.DataGridView()
        Me.TableLayoutContent = New System.Windows.Forms.TableLayoutPanel()
        Me.dataGridSelecionados = New System.Windows.Forms.DataGridView()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblDetalhes = New System.Windows.Forms.Label()
        Me.TableLayoutPesquisa = New System.Windows.Forms.TableLayoutPanel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtPesquisa = New System.Windows.Forms.TextBox()
        Me.TableLayoutTotais = New System.Windows.Forms.TableLayoutPanel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblRestantes = New System.Windows.Forms.Label()
        CType(Me.dataGridPesquisa, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutContent.SuspendLayout()
        CType(Me.dataGridSelecionados, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPesquisa.SuspendLayout()
        Me.TableLayoutTotais.SuspendLayout()
        Me.SuspendLayout()
        '
        'dataGridPesquisa
        '
        Me.dataGridPesquisa.AllowUserToAddRows = False
        Me.dataGridPesquisa.AllowUserToDeleteRows = False
        Me.dataGridPesquisa.AllowUserToResizeRows = False
        Me.dataGridPesquisa.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dataGridPesquisa.BackgroundColor = System.Drawing.Color.White
        Me.dataGridPesquisa.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dataGridPesquisa.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dataGridPesquisa.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dataGridPesquisa.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dataGridPesquisa.GridColor = System.Drawing.Color.Gray
        Me.dataGridPesquisa.Location = New System.Drawing.Point(0, 51)
        Me.dataGridPesquisa.Margin = New System.Windows.Forms.Padding(0)
        Me.dataGridPesquisa.MultiSelect = False
        Me.dataGridPesquisa.Name = "dataGridPesquisa"
        Me.dataGridPesquisa.ReadOnly = True
        Me.dataGridPesquisa.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dataGridPesquisa.RowHeadersVisible = False
        Me.dataGridPesquisa.RowHeadersWidth = 51
        Me.dataGridPesquisa.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dataGridPesquisa.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dataGridPesquisa.Size = New System.Drawing.Size(374, 120)
        Me.dataGridPesquisa.TabIndex = 2
        Me.dataGridPesquisa.TabStop = False
        '
        'TableLayoutContent
        '
        Me.TableLayoutContent.BackColor = System.Drawing.Color.LightGray
        Me.TableLayoutContent.ColumnCount = 1
        Me.TableLayoutContent.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutContent.Controls.Add(Me.dataGridSelecionados, 0, 3)
        Me.TableLayoutContent.Controls.Add(Me.Label2, 0, 2)
        Me.TableLayoutContent.Controls.Add(Me.lblDetalhes, 0, 0)
        Me.TableLayoutContent.Controls.Add(Me.TableLayoutPesquisa, 0, 1)
        Me.TableLayoutContent.Controls.Add(Me.TableLayoutTotais, 0, 4)
        Me.TableLayoutContent.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutContent.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutContent.Name = "TableLayoutContent"
        Me.TableLayoutContent.RowCount = 5
        Me.TableLayoutContent.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutContent.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 55.0!))
        Me.TableLayoutContent.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutContent.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 45.0!))
        Me.TableLayoutContent.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutContent.Size = New System.Drawing.Size(380, 404)
        Me.TableLayoutContent.TabIndex = 2
        '
        'dataGridSelecionados
        '
        Me.dataGridSelecionados.AllowUserToAddRows = False
        Me.dataGridSelecionados.AllowUserToDeleteRows = False
        Me.dataGridSelecionados.AllowUserToResizeRows = False
        Me.dataGridSelecionados.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dataGridSelecionados.BackgroundColor = System.Drawing.Color.White
        Me.dataGridSelecionados.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dataGridSelecionados.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dataGridSelecionados.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dataGridSelecionados.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dataGridSelecionados.GridColor = System.Drawing.Color.Gray
        Me.dataGridSelecionados.Location = New System.Drawing.Point(0, 231)
        Me.dataGridSelecionados.Margin = New System.Windows.Forms.Padding(0)
        Me.dataGridSelecionados.MultiSelect = False
        Me.dataGridSelecionados.Name = "dataGridSelecionados"
        Me.dataGridSelecionados.ReadOnly = True
        Me.dataGridSelecionados.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dataGridSelecionados.RowHeadersVisible = False
        Me.dataGridSelecionados.RowHeadersWidth = 51
        Me.dataGridSelecionados.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dataGridSelecionados.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dataGridSelecionados.Size = New System.Drawing.Size(380, 145)
        Me.dataGridSelecionados.TabIndex = 3
        Me.dataGridSelecionados.TabStop = False
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(3, 209)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(102, 17)
        Me.Label2.TabIndex = 104
        Me.Label2.Text = "Selecionados:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDetalhes
        '
        Me.lblDetalhes.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblDetalhes.AutoSize = True
        Me.lblDetalhes.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDetalhes.Location = New System.Drawing.Point(3, 4)
        Me.lblDetalhes.Name = "lblDetalhes"
        Me.lblDetalhes.Size = New System.Drawing.Size(176, 18)
        Me.lblDetalhes.TabIndex = 102
        Me.lblDetalhes.Text = "ACOMPANHAMENTOS:"
        Me.lblDetalhes.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TableLayoutPesquisa
        '
        Me.TableLayoutPesquisa.BackColor = System.Drawing.Color.LightGray
        Me.TableLayoutPesquisa.ColumnCount = 1
        Me.TableLayoutPesquisa.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPesquisa.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPesquisa.Controls.Add(Me.dataGridPesquisa, 0, 2)
        Me.TableLayoutPesquisa.Controls.Add(Me.txtPesquisa, 0, 1)
        Me.TableLayoutPesquisa.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPesquisa.Location = New System.Drawing.Point(3, 30)
        Me.TableLayoutPesquisa.Name = "TableLayoutPesquisa"
        Me.TableLayoutPesquisa.RowCount = 3
        Me.TableLayoutPesquisa.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 21.0!))
        Me.TableLayoutPesquisa.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPesquisa.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPesquisa.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 21.0!))
        Me.TableLayoutPesquisa.Size = New System.Drawing.Size(374, 171)
        Me.TableLayoutPesquisa.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(3, 2)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(216, 17)
        Me.Label1.TabIndex = 103
        Me.Label1.Text = "Pesquise por nome ou código:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtPesquisa
        '
        Me.txtPesquisa.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtPesquisa.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.txtPesquisa.Location = New System.Drawing.Point(3, 24)
        Me.txtPesquisa.Name = "txtPesquisa"
        Me.txtPesquisa.Size = New System.Drawing.Size(368, 24)
        Me.txtPesquisa.TabIndex = 1
        '
        'TableLayoutTotais
        '
        Me.TableLayoutTotais.ColumnCount = 3
        Me.TableLayoutTotais.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutTotais.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutTotais.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutTotais.Controls.Add(Me.Label3, 2, 0)
        Me.TableLayoutTotais.Controls.Add(Me.Label4, 0, 0)
        Me.TableLayoutTotais.Controls.Add(Me.lblRestantes, 1, 0)
        Me.TableLayoutTotais.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutTotais.Location = New System.Drawing.Point(0, 376)
        Me.TableLayoutTotais.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutTotais.Name = "TableLayoutTotais"
        Me.TableLayoutTotais.RowCount = 1
        Me.TableLayoutTotais.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutTotais.Size = New System.Drawing.Size(380, 28)
        Me.TableLayoutTotais.TabIndex = 105
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(225, 0)
        Me.Label3.Margin = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(152, 28)
        Me.Label3.TabIndex = 107
        Me.Label3.Text = "acompanhamento(s)"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(20, 0)
        Me.Label4.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(188, 28)
        Me.Label4.TabIndex = 106
        Me.Label4.Text = "Você ainda pode adicionar"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblRestantes
        '
        Me.lblRestantes.AutoSize = True
        Me.lblRestantes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblRestantes.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRestantes.Location = New System.Drawing.Point(208, 0)
        Me.lblRestantes.Margin = New System.Windows.Forms.Padding(0)
        Me.lblRestantes.Name = "lblRestantes"
        Me.lblRestantes.Size = New System.Drawing.Size(17, 28)
        Me.lblRestantes.TabIndex = 105
        Me.lblRestantes.Text = "0"
        Me.lblRestantes.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'DeliveryItemAcompanhamentoControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutContent)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Name = "DeliveryItemAcompanhamentoControl"
        Me.Size = New System.Drawing.Size(380, 404)
        CType(Me.dataGridPesquisa, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutContent.ResumeLayout(False)
        Me.TableLayoutContent.PerformLayout()
        CType(Me.dataGridSelecionados, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPesquisa.ResumeLayout(False)
        Me.TableLayoutPesquisa.PerformLayout()
        Me.TableLayoutTotais.ResumeLayout(False)
        Me.TableLayoutTotais.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents dataGridPesquisa As DataGridView
    Friend WithEvents TableLayoutContent As TableLayoutPanel
    Friend WithEvents dataGridSelecionados As DataGridView
    Friend WithEvents Label2 As Label
    Friend WithEvents lblDetalhes As Label
    Friend WithEvents TableLayoutPesquisa As TableLayoutPanel
    Friend WithEvents Label1 As Label
    Friend WithEvents txtPesquisa As TextBox
    Friend WithEvents TableLayoutTotais As TableLayoutPanel
    Friend WithEvents Label4 As Label
    Friend WithEvents lblRestantes As Label
    Friend WithEvents Label3 As Label
End Class
