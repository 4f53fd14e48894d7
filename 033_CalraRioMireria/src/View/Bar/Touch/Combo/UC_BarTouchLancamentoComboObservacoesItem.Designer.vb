Namespace View.Bar.Touch.Combo
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UC_BarTouchLancamentoComboObservacoesItem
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
        Me.tblLayoutMain = New System.Windows.Forms.TableLayoutPanel()
        Me.btnQuantidadeAdicionar = New System.Windows.Forms.Button()
        Me.btnQuantidadeRemover = New System.Windows.Forms.Button()
        Me.lblItemDescricao = New System.Windows.Forms.Label()
        Me.imgCheck = New System.Windows.Forms.PictureBox()
        Me.tblLayoutMain.SuspendLayout()
        CType(Me.imgCheck, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tblLayoutMain
        '
        Me.tblLayoutMain.BackColor = System.Drawing.Color.White
        Me.tblLayoutMain.ColumnCount = 5
        Me.tblLayoutMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tblLayoutMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblLayoutMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tblLayoutMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tblLayoutMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 10.0!))
        Me.tblLayoutMain.Controls.Add(Me.btnQuantidadeAdicionar, 3, 0)
        Me.tblLayoutMain.Controls.Add(Me.btnQuantidadeRemover, 2, 0)
        Me.tblLayoutMain.Controls.Add(Me.lblItemDescricao, 1, 0)
        Me.tblLayoutMain.Controls.Add(Me.imgCheck, 0, 0)
        Me.tblLayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tblLayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.tblLayoutMain.Name = "tblLayoutMain"
        Me.tblLayoutMain.Padding = New System.Windows.Forms.Padding(1)
        Me.tblLayoutMain.RowCount = 1
        Me.tblLayoutMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblLayoutMain.Size = New System.Drawing.Size(576, 42)
        Me.tblLayoutMain.TabIndex = 1
        '
        'btnQuantidadeAdicionar
        '
        Me.btnQuantidadeAdicionar.BackColor = System.Drawing.Color.Transparent
        Me.btnQuantidadeAdicionar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnQuantidadeAdicionar.FlatAppearance.BorderSize = 0
        Me.btnQuantidadeAdicionar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnQuantidadeAdicionar.Image = Global.CalraRio.Mireria.My.Resources.Resources.Icon_ItemAdicionar_G
        Me.btnQuantidadeAdicionar.Location = New System.Drawing.Point(525, 1)
        Me.btnQuantidadeAdicionar.Margin = New System.Windows.Forms.Padding(0)
        Me.btnQuantidadeAdicionar.Name = "btnQuantidadeAdicionar"
        Me.btnQuantidadeAdicionar.Padding = New System.Windows.Forms.Padding(4, 0, 0, 0)
        Me.btnQuantidadeAdicionar.Size = New System.Drawing.Size(40, 40)
        Me.btnQuantidadeAdicionar.TabIndex = 3
        Me.btnQuantidadeAdicionar.TabStop = False
        Me.btnQuantidadeAdicionar.UseVisualStyleBackColor = False
        '
        'btnQuantidadeRemover
        '
        Me.btnQuantidadeRemover.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnQuantidadeRemover.FlatAppearance.BorderSize = 0
        Me.btnQuantidadeRemover.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnQuantidadeRemover.Image = Global.CalraRio.Mireria.My.Resources.Resources.Icon_ItemRemove_G
        Me.btnQuantidadeRemover.Location = New System.Drawing.Point(485, 1)
        Me.btnQuantidadeRemover.Margin = New System.Windows.Forms.Padding(0)
        Me.btnQuantidadeRemover.Name = "btnQuantidadeRemover"
        Me.btnQuantidadeRemover.Padding = New System.Windows.Forms.Padding(0, 0, 5, 0)
        Me.btnQuantidadeRemover.Size = New System.Drawing.Size(40, 40)
        Me.btnQuantidadeRemover.TabIndex = 0
        Me.btnQuantidadeRemover.TabStop = False
        Me.btnQuantidadeRemover.UseVisualStyleBackColor = True
        '
        'lblItemDescricao
        '
        Me.lblItemDescricao.AutoSize = True
        Me.lblItemDescricao.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblItemDescricao.Font = New System.Drawing.Font("Tahoma", 11.0!)
        Me.lblItemDescricao.Location = New System.Drawing.Point(34, 1)
        Me.lblItemDescricao.Name = "lblItemDescricao"
        Me.lblItemDescricao.Size = New System.Drawing.Size(448, 40)
        Me.lblItemDescricao.TabIndex = 2
        Me.lblItemDescricao.Text = "Item"
        Me.lblItemDescricao.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'imgCheck
        '
        Me.imgCheck.Dock = System.Windows.Forms.DockStyle.Fill
        Me.imgCheck.Image = Global.CalraRio.Mireria.My.Resources.Resources.icon_check_small
        Me.imgCheck.Location = New System.Drawing.Point(4, 4)
        Me.imgCheck.Name = "imgCheck"
        Me.imgCheck.Size = New System.Drawing.Size(24, 34)
        Me.imgCheck.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.imgCheck.TabIndex = 4
        Me.imgCheck.TabStop = False
        Me.imgCheck.Visible = False
        '
        'UC_BarTouchLancamentoComboObservacoesItem
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Controls.Add(Me.tblLayoutMain)
        Me.Name = "UC_BarTouchLancamentoComboObservacoesItem"
        Me.Size = New System.Drawing.Size(576, 42)
        Me.tblLayoutMain.ResumeLayout(False)
        Me.tblLayoutMain.PerformLayout()
        CType(Me.imgCheck, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents tblLayoutMain As TableLayoutPanel
    Friend WithEvents btnQuantidadeRemover As Button
    Friend WithEvents lblItemDescricao As Label
    Friend WithEvents btnQuantidadeAdicionar As Button
    Friend WithEvents imgCheck As PictureBox
End Class
End Namespace
