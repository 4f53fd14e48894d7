Namespace View.Bar.Touch.Combo
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class UC_BarTouchLancamentoComboItem
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.tblLayoutMain = New System.Windows.Forms.TableLayoutPanel
        Me.lblItemValor = New System.Windows.Forms.Label
        Me.tblLayoutComponentesQuantidade = New System.Windows.Forms.TableLayoutPanel
        Me.btnQuantidadeRemover = New System.Windows.Forms.Button
        Me.btnQuantidadeAdicionar = New System.Windows.Forms.Button
        Me.txtQuantidade = New CalraRio.Mireria.NumberTextBox
        Me.lblItemDescricao = New System.Windows.Forms.Label
        Me.tblLayoutMain.SuspendLayout()
        Me.tblLayoutComponentesQuantidade.SuspendLayout()
        Me.SuspendLayout()
        '
        'tblLayoutMain
        '
        Me.tblLayoutMain.BackColor = System.Drawing.Color.White
        Me.tblLayoutMain.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.tblLayoutMain.ColumnCount = 3
        Me.tblLayoutMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 60.0!))
        Me.tblLayoutMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 15.0!))
        Me.tblLayoutMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tblLayoutMain.Controls.Add(Me.lblItemValor, 1, 0)
        Me.tblLayoutMain.Controls.Add(Me.tblLayoutComponentesQuantidade, 2, 0)
        Me.tblLayoutMain.Controls.Add(Me.lblItemDescricao, 0, 0)
        Me.tblLayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tblLayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.tblLayoutMain.Name = "tblLayoutMain"
        Me.tblLayoutMain.RowCount = 1
        Me.tblLayoutMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblLayoutMain.Size = New System.Drawing.Size(576, 46)
        Me.tblLayoutMain.TabIndex = 0
        '
        'lblItemValor
        '
        Me.lblItemValor.AutoSize = True
        Me.lblItemValor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblItemValor.Font = New System.Drawing.Font("Tahoma", 11.0!)
        Me.lblItemValor.Location = New System.Drawing.Point(348, 1)
        Me.lblItemValor.Name = "lblItemValor"
        Me.lblItemValor.Size = New System.Drawing.Size(79, 44)
        Me.lblItemValor.TabIndex = 3
        Me.lblItemValor.Text = "0,00"
        Me.lblItemValor.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tblLayoutComponentesQuantidade
        '
        Me.tblLayoutComponentesQuantidade.ColumnCount = 3
        Me.tblLayoutComponentesQuantidade.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.tblLayoutComponentesQuantidade.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblLayoutComponentesQuantidade.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.tblLayoutComponentesQuantidade.Controls.Add(Me.btnQuantidadeRemover, 0, 0)
        Me.tblLayoutComponentesQuantidade.Controls.Add(Me.btnQuantidadeAdicionar, 2, 0)
        Me.tblLayoutComponentesQuantidade.Controls.Add(Me.txtQuantidade, 1, 0)
        Me.tblLayoutComponentesQuantidade.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tblLayoutComponentesQuantidade.Location = New System.Drawing.Point(433, 2)
        Me.tblLayoutComponentesQuantidade.Margin = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.tblLayoutComponentesQuantidade.Name = "tblLayoutComponentesQuantidade"
        Me.tblLayoutComponentesQuantidade.RowCount = 1
        Me.tblLayoutComponentesQuantidade.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblLayoutComponentesQuantidade.Size = New System.Drawing.Size(140, 42)
        Me.tblLayoutComponentesQuantidade.TabIndex = 0
        '
        'btnQuantidadeRemover
        '
        Me.btnQuantidadeRemover.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnQuantidadeRemover.FlatAppearance.BorderSize = 0
        Me.btnQuantidadeRemover.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnQuantidadeRemover.Image = Global.CalraRio.Mireria.My.Resources.Resources.Icon_ItemRemove_G
        Me.btnQuantidadeRemover.Location = New System.Drawing.Point(0, 0)
        Me.btnQuantidadeRemover.Margin = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.btnQuantidadeRemover.Name = "btnQuantidadeRemover"
        Me.btnQuantidadeRemover.Size = New System.Drawing.Size(37, 42)
        Me.btnQuantidadeRemover.TabIndex = 0
        Me.btnQuantidadeRemover.UseVisualStyleBackColor = True
        '
        'btnQuantidadeAdicionar
        '
        Me.btnQuantidadeAdicionar.BackColor = System.Drawing.Color.Transparent
        Me.btnQuantidadeAdicionar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnQuantidadeAdicionar.FlatAppearance.BorderSize = 0
        Me.btnQuantidadeAdicionar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnQuantidadeAdicionar.Image = Global.CalraRio.Mireria.My.Resources.Resources.Icon_ItemAdicionar_G
        Me.btnQuantidadeAdicionar.Location = New System.Drawing.Point(100, 0)
        Me.btnQuantidadeAdicionar.Margin = New System.Windows.Forms.Padding(0)
        Me.btnQuantidadeAdicionar.Name = "btnQuantidadeAdicionar"
        Me.btnQuantidadeAdicionar.Size = New System.Drawing.Size(40, 42)
        Me.btnQuantidadeAdicionar.TabIndex = 1
        Me.btnQuantidadeAdicionar.UseVisualStyleBackColor = False
        '
        'txtQuantidade
        '
        Me.txtQuantidade.AllowComma = False
        Me.txtQuantidade.CurrencyDigits = 2
        Me.txtQuantidade.DefaultValue = "0"
        Me.txtQuantidade.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtQuantidade.Font = New System.Drawing.Font("Tahoma", 11.0!)
        Me.txtQuantidade.Location = New System.Drawing.Point(40, 8)
        Me.txtQuantidade.Margin = New System.Windows.Forms.Padding(0, 8, 0, 2)
        Me.txtQuantidade.MaxLength = 10
        Me.txtQuantidade.Name = "txtQuantidade"
        Me.txtQuantidade.ReadOnly = True
        Me.txtQuantidade.Size = New System.Drawing.Size(60, 25)
        Me.txtQuantidade.TabIndex = 2
        Me.txtQuantidade.Text = "0"
        Me.txtQuantidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtQuantidade.TypeMasked = CalraRio.Mireria.NumberTextBox.TypeMasked_Enum.Number
        '
        'lblItemDescricao
        '
        Me.lblItemDescricao.AutoEllipsis = True
        Me.lblItemDescricao.AutoSize = True
        Me.lblItemDescricao.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblItemDescricao.Font = New System.Drawing.Font("Tahoma", 11.0!)
        Me.lblItemDescricao.Location = New System.Drawing.Point(4, 1)
        Me.lblItemDescricao.Name = "lblItemDescricao"
        Me.lblItemDescricao.Size = New System.Drawing.Size(337, 44)
        Me.lblItemDescricao.TabIndex = 2
        Me.lblItemDescricao.Text = "Item"
        Me.lblItemDescricao.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'UC_BarTouchLancamentoComboItem
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.tblLayoutMain)
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "UC_BarTouchLancamentoComboItem"
        Me.Size = New System.Drawing.Size(576, 46)
        Me.tblLayoutMain.ResumeLayout(False)
        Me.tblLayoutMain.PerformLayout()
        Me.tblLayoutComponentesQuantidade.ResumeLayout(False)
        Me.tblLayoutComponentesQuantidade.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tblLayoutMain As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents tblLayoutComponentesQuantidade As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnQuantidadeRemover As System.Windows.Forms.Button
    Friend WithEvents btnQuantidadeAdicionar As System.Windows.Forms.Button
    Friend WithEvents lblItemValor As System.Windows.Forms.Label
    Friend WithEvents lblItemDescricao As System.Windows.Forms.Label
    Friend WithEvents txtQuantidade As CalraRio.Mireria.NumberTextBox
End Class
End Namespace
