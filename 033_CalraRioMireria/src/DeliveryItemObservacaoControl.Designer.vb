<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DeliveryItemObservacaoControl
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
        Me.TableLayoutContent = New System.Windows.Forms.TableLayoutPanel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtObservacoes = New System.Windows.Forms.TextBox()
        Me.lblDetalhes = New System.Windows.Forms.Label()
        Me.TableLayoutPesquisa = New System.Windows.Forms.TableLayoutPanel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.dataGridPesquisa = New System.Windows.Forms.DataGridView()
        Me.txtPesquisa = New System.Windows.Forms.TextBox()
        Me.TableLayoutContent.SuspendLayout()
        Me.TableLayoutPesquisa.SuspendLayout()
        CType(Me.dataGridPesquisa, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutContent
        '
        Me.TableLayoutContent.BackColor = System.Drawing.Color.LightGray
        Me.TableLayoutContent.ColumnCount = 1
        Me.TableLayoutContent.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutContent.Controls.Add(Me.Label2, 0, 2)
        Me.TableLayoutContent.Controls.Add(Me.txtObservacoes, 0, 3)
        Me.TableLayoutContent.Controls.Add(Me.lblDetalhes, 0, 0)
        Me.TableLayoutContent.Controls.Add(Me.TableLayoutPesquisa, 0, 1)
        Me.TableLayoutContent.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutContent.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutContent.Name = "TableLayoutContent"
        Me.TableLayoutContent.RowCount = 4
        Me.TableLayoutContent.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutContent.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutContent.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutContent.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutContent.Size = New System.Drawing.Size(300, 350)
        Me.TableLayoutContent.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(3, 176)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(154, 17)
        Me.Label2.TabIndex = 104
        Me.Label2.Text = "Observação do Item:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtObservacoes
        '
        Me.txtObservacoes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtObservacoes.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.txtObservacoes.Location = New System.Drawing.Point(3, 198)
        Me.txtObservacoes.Multiline = True
        Me.txtObservacoes.Name = "txtObservacoes"
        Me.txtObservacoes.Size = New System.Drawing.Size(294, 149)
        Me.txtObservacoes.TabIndex = 3
        '
        'lblDetalhes
        '
        Me.lblDetalhes.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblDetalhes.AutoSize = True
        Me.lblDetalhes.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDetalhes.Location = New System.Drawing.Point(3, 3)
        Me.lblDetalhes.Name = "lblDetalhes"
        Me.lblDetalhes.Size = New System.Drawing.Size(117, 18)
        Me.lblDetalhes.TabIndex = 102
        Me.lblDetalhes.Text = "OBSERVAÇÃO:"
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
        Me.TableLayoutPesquisa.Location = New System.Drawing.Point(3, 28)
        Me.TableLayoutPesquisa.Name = "TableLayoutPesquisa"
        Me.TableLayoutPesquisa.RowCount = 3
        Me.TableLayoutPesquisa.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPesquisa.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPesquisa.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPesquisa.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPesquisa.Size = New System.Drawing.Size(294, 144)
        Me.TableLayoutPesquisa.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(3, 1)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(218, 17)
        Me.Label1.TabIndex = 103
        Me.Label1.Text = "Pesquisa por uma observação:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        Me.dataGridPesquisa.Location = New System.Drawing.Point(0, 50)
        Me.dataGridPesquisa.Margin = New System.Windows.Forms.Padding(0)
        Me.dataGridPesquisa.MultiSelect = False
        Me.dataGridPesquisa.Name = "dataGridPesquisa"
        Me.dataGridPesquisa.ReadOnly = True
        Me.dataGridPesquisa.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dataGridPesquisa.RowHeadersVisible = False
        Me.dataGridPesquisa.RowHeadersWidth = 51
        Me.dataGridPesquisa.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dataGridPesquisa.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dataGridPesquisa.Size = New System.Drawing.Size(294, 94)
        Me.dataGridPesquisa.TabIndex = 2
        Me.dataGridPesquisa.TabStop = False
        '
        'txtPesquisa
        '
        Me.txtPesquisa.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtPesquisa.Location = New System.Drawing.Point(3, 23)
        Me.txtPesquisa.Name = "txtPesquisa"
        Me.txtPesquisa.Size = New System.Drawing.Size(288, 24)
        Me.txtPesquisa.TabIndex = 1
        '
        'DeliveryItemObservacaoControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutContent)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Name = "DeliveryItemObservacaoControl"
        Me.Size = New System.Drawing.Size(300, 350)
        Me.TableLayoutContent.ResumeLayout(False)
        Me.TableLayoutContent.PerformLayout()
        Me.TableLayoutPesquisa.ResumeLayout(False)
        Me.TableLayoutPesquisa.PerformLayout()
        CType(Me.dataGridPesquisa, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TableLayoutContent As TableLayoutPanel
    Friend WithEvents TableLayoutPesquisa As TableLayoutPanel
    Friend WithEvents dataGridPesquisa As DataGridView
    Friend WithEvents Label1 As Label
    Friend WithEvents lblDetalhes As Label
    Friend WithEvents txtPesquisa As TextBox
    Friend WithEvents txtObservacoes As TextBox
    Friend WithEvents Label2 As Label
End Class
