Namespace View.Bar.Touch.Combo
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UC_BarTouchLancamentoComboObservacoes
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
        Me.tblLayoutItens = New System.Windows.Forms.TableLayoutPanel()
        Me.btnItensParaBaixo = New System.Windows.Forms.Button()
        Me.btnItensParaCima = New System.Windows.Forms.Button()
        Me.pnlObservacoes = New System.Windows.Forms.FlowLayoutPanel()
        Me.tblLayoutTituloColunas = New System.Windows.Forms.TableLayoutPanel()
        Me.lblItemPreco = New System.Windows.Forms.Label()
        Me.lblItemDescricao = New System.Windows.Forms.Label()
        Me.lblObservacoesDoPrato = New System.Windows.Forms.Label()
        Me.txtObservacoesDoPrato = New System.Windows.Forms.TextBox()
        Me.tblLayoutItens.SuspendLayout()
        Me.pnlObservacoes.SuspendLayout()
        Me.tblLayoutTituloColunas.SuspendLayout()
        Me.SuspendLayout()
        '
        'tblLayoutItens
        '
        Me.tblLayoutItens.ColumnCount = 2
        Me.tblLayoutItens.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblLayoutItens.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 59.0!))
        Me.tblLayoutItens.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tblLayoutItens.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tblLayoutItens.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tblLayoutItens.Controls.Add(Me.btnItensParaBaixo, 1, 1)
        Me.tblLayoutItens.Controls.Add(Me.btnItensParaCima, 1, 0)
        Me.tblLayoutItens.Controls.Add(Me.pnlObservacoes, 0, 0)
        Me.tblLayoutItens.Dock = System.Windows.Forms.DockStyle.Top
        Me.tblLayoutItens.Location = New System.Drawing.Point(0, 0)
        Me.tblLayoutItens.Name = "tblLayoutItens"
        Me.tblLayoutItens.RowCount = 2
        Me.tblLayoutItens.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tblLayoutItens.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tblLayoutItens.Size = New System.Drawing.Size(798, 287)
        Me.tblLayoutItens.TabIndex = 3
        '
        'btnItensParaBaixo
        '
        Me.btnItensParaBaixo.BackColor = System.Drawing.Color.Gold
        Me.btnItensParaBaixo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnItensParaBaixo.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnItensParaBaixo.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnItensParaBaixo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnItensParaBaixo.Image = My.Resources.Resources.Icon_arrow_down
        Me.btnItensParaBaixo.Location = New System.Drawing.Point(740, 145)
        Me.btnItensParaBaixo.Margin = New System.Windows.Forms.Padding(1, 2, 0, 0)
        Me.btnItensParaBaixo.Name = "btnItensParaBaixo"
        Me.btnItensParaBaixo.Size = New System.Drawing.Size(58, 142)
        Me.btnItensParaBaixo.TabIndex = 6
        Me.btnItensParaBaixo.TabStop = False
        Me.btnItensParaBaixo.UseVisualStyleBackColor = True
        '
        'btnItensParaCima
        '
        Me.btnItensParaCima.BackColor = System.Drawing.Color.Gold
        Me.btnItensParaCima.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnItensParaCima.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnItensParaCima.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnItensParaCima.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnItensParaCima.Image = My.Resources.Resources.Icon_arrow_up
        Me.btnItensParaCima.Location = New System.Drawing.Point(740, 0)
        Me.btnItensParaCima.Margin = New System.Windows.Forms.Padding(1, 0, 0, 2)
        Me.btnItensParaCima.Name = "btnItensParaCima"
        Me.btnItensParaCima.Size = New System.Drawing.Size(58, 141)
        Me.btnItensParaCima.TabIndex = 5
        Me.btnItensParaCima.TabStop = False
        Me.btnItensParaCima.UseVisualStyleBackColor = True
        '
        'pnlObservacoes
        '
        Me.pnlObservacoes.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlObservacoes.Controls.Add(Me.tblLayoutTituloColunas)
        Me.pnlObservacoes.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.pnlObservacoes.Location = New System.Drawing.Point(3, 0)
        Me.pnlObservacoes.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.pnlObservacoes.Name = "pnlObservacoes"
        Me.tblLayoutItens.SetRowSpan(Me.pnlObservacoes, 2)
        Me.pnlObservacoes.Size = New System.Drawing.Size(727, 287)
        Me.pnlObservacoes.TabIndex = 7
        '
        'tblLayoutTituloColunas
        '
        Me.tblLayoutTituloColunas.BackColor = System.Drawing.Color.White
        Me.tblLayoutTituloColunas.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.tblLayoutTituloColunas.ColumnCount = 1
        Me.tblLayoutTituloColunas.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblLayoutTituloColunas.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tblLayoutTituloColunas.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tblLayoutTituloColunas.Controls.Add(Me.lblItemPreco, 0, 0)
        Me.tblLayoutTituloColunas.Controls.Add(Me.lblItemDescricao, 0, 0)
        Me.tblLayoutTituloColunas.Location = New System.Drawing.Point(0, 0)
        Me.tblLayoutTituloColunas.Margin = New System.Windows.Forms.Padding(0)
        Me.tblLayoutTituloColunas.Name = "tblLayoutTituloColunas"
        Me.tblLayoutTituloColunas.RowCount = 1
        Me.tblLayoutTituloColunas.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblLayoutTituloColunas.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tblLayoutTituloColunas.Size = New System.Drawing.Size(725, 20)
        Me.tblLayoutTituloColunas.TabIndex = 1
        Me.tblLayoutTituloColunas.Visible = False
        '
        'lblItemPreco
        '
        Me.lblItemPreco.AutoSize = True
        Me.lblItemPreco.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblItemPreco.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblItemPreco.Location = New System.Drawing.Point(41, 1)
        Me.lblItemPreco.Margin = New System.Windows.Forms.Padding(40, 2, 0, 0)
        Me.lblItemPreco.Name = "lblItemPreco"
        Me.lblItemPreco.Size = New System.Drawing.Size(683, 18)
        Me.lblItemPreco.TabIndex = 4
        Me.lblItemPreco.Text = "Descrição"
        Me.lblItemPreco.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblItemDescricao
        '
        Me.lblItemDescricao.AutoSize = True
        Me.lblItemDescricao.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblItemDescricao.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblItemDescricao.Location = New System.Drawing.Point(4, 1)
        Me.lblItemDescricao.Name = "lblItemDescricao"
        Me.lblItemDescricao.Size = New System.Drawing.Size(717, 1)
        Me.lblItemDescricao.TabIndex = 2
        Me.lblItemDescricao.Text = "Item"
        Me.lblItemDescricao.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblObservacoesDoPrato
        '
        Me.lblObservacoesDoPrato.AutoSize = True
        Me.lblObservacoesDoPrato.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.lblObservacoesDoPrato.Location = New System.Drawing.Point(11, 333)
        Me.lblObservacoesDoPrato.Name = "lblObservacoesDoPrato"
        Me.lblObservacoesDoPrato.Size = New System.Drawing.Size(149, 17)
        Me.lblObservacoesDoPrato.TabIndex = 0
        Me.lblObservacoesDoPrato.Text = "Observações do prato:"
        Me.lblObservacoesDoPrato.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtObservacoesDoPrato
        '
        Me.txtObservacoesDoPrato.Location = New System.Drawing.Point(181, 330)
        Me.txtObservacoesDoPrato.Name = "txtObservacoesDoPrato"
        Me.txtObservacoesDoPrato.Size = New System.Drawing.Size(614, 20)
        Me.txtObservacoesDoPrato.TabIndex = 0
        '
        'UC_BarTouchLancamentoComboObservacoes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lblObservacoesDoPrato)
        Me.Controls.Add(Me.tblLayoutItens)
        Me.Controls.Add(Me.txtObservacoesDoPrato)
        Me.Name = "UC_BarTouchLancamentoComboObservacoes"
        Me.Size = New System.Drawing.Size(798, 392)
        Me.tblLayoutItens.ResumeLayout(False)
        Me.pnlObservacoes.ResumeLayout(False)
        Me.tblLayoutTituloColunas.ResumeLayout(False)
        Me.tblLayoutTituloColunas.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents tblLayoutItens As TableLayoutPanel
    Friend WithEvents btnItensParaBaixo As Button
    Friend WithEvents btnItensParaCima As Button
    Friend WithEvents pnlObservacoes As FlowLayoutPanel
    Friend WithEvents tblLayoutTituloColunas As TableLayoutPanel
    Friend WithEvents lblItemPreco As Label
    Friend WithEvents lblItemDescricao As Label
    Friend WithEvents lblObservacoesDoPrato As Label
    Friend WithEvents txtObservacoesDoPrato As TextBox
End Class
End Namespace
