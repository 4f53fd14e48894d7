Namespace KDS.Components
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class UC_KDSTilePedidoItemCombo
    Inherits System.Windows.Forms.UserControl

    'UserControl1 overrides dispose to clean up the component list.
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
        Me.pnlItens = New System.Windows.Forms.FlowLayoutPanel()
        Me.lblItensDoCombo = New System.Windows.Forms.Label()
        Me.tblPanelMain = New System.Windows.Forms.TableLayoutPanel()
        Me.lblDescricaoCombo = New System.Windows.Forms.Label()
        Me.pnlLinha = New System.Windows.Forms.Panel()
        Me.pnlBackGround = New System.Windows.Forms.Panel()
        Me.pnlLinhaCabecalho = New System.Windows.Forms.Panel()
        Me.tblPanelMain.SuspendLayout()
        Me.pnlBackGround.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlItens
        '
        Me.pnlItens.BackColor = System.Drawing.Color.Transparent
        Me.pnlItens.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlItens.Location = New System.Drawing.Point(0, 33)
        Me.pnlItens.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlItens.Name = "pnlItens"
        Me.pnlItens.Size = New System.Drawing.Size(320, 82)
        Me.pnlItens.TabIndex = 1
        '
        'lblItensDoCombo
        '
        Me.lblItensDoCombo.AutoSize = True
        Me.lblItensDoCombo.BackColor = System.Drawing.Color.Transparent
        Me.lblItensDoCombo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblItensDoCombo.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblItensDoCombo.Location = New System.Drawing.Point(3, 15)
        Me.lblItensDoCombo.Name = "lblItensDoCombo"
        Me.lblItensDoCombo.Size = New System.Drawing.Size(314, 15)
        Me.lblItensDoCombo.TabIndex = 2
        Me.lblItensDoCombo.Text = "-- Itens do Combo --"
        '
        'tblPanelMain
        '
        Me.tblPanelMain.BackColor = System.Drawing.Color.Transparent
        Me.tblPanelMain.ColumnCount = 1
        Me.tblPanelMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblPanelMain.Controls.Add(Me.lblItensDoCombo, 0, 1)
        Me.tblPanelMain.Controls.Add(Me.pnlItens, 0, 3)
        Me.tblPanelMain.Controls.Add(Me.lblDescricaoCombo, 0, 0)
        Me.tblPanelMain.Controls.Add(Me.pnlLinha, 0, 4)
        Me.tblPanelMain.Controls.Add(Me.pnlLinhaCabecalho, 0, 2)
        Me.tblPanelMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tblPanelMain.Location = New System.Drawing.Point(0, 0)
        Me.tblPanelMain.Name = "tblPanelMain"
        Me.tblPanelMain.RowCount = 5
        Me.tblPanelMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 15.0!))
        Me.tblPanelMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 15.0!))
        Me.tblPanelMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 1.0!))
        Me.tblPanelMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblPanelMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 1.0!))
        Me.tblPanelMain.Size = New System.Drawing.Size(320, 115)
        Me.tblPanelMain.TabIndex = 3
        '
        'lblDescricaoCombo
        '
        Me.lblDescricaoCombo.AutoSize = True
        Me.lblDescricaoCombo.BackColor = System.Drawing.Color.Transparent
        Me.lblDescricaoCombo.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblDescricaoCombo.Location = New System.Drawing.Point(3, 0)
        Me.lblDescricaoCombo.Name = "lblDescricaoCombo"
        Me.lblDescricaoCombo.Size = New System.Drawing.Size(102, 13)
        Me.lblDescricaoCombo.TabIndex = 3
        Me.lblDescricaoCombo.Text = "Descrição do combo"
        '
        'pnlLinha
        '
        Me.pnlLinha.BackColor = System.Drawing.Color.Black
        Me.pnlLinha.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlLinha.Location = New System.Drawing.Point(0, 115)
        Me.pnlLinha.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlLinha.Name = "pnlLinha"
        Me.pnlLinha.Size = New System.Drawing.Size(320, 1)
        Me.pnlLinha.TabIndex = 4
        '
        'pnlBackGround
        '
        Me.pnlBackGround.BackColor = System.Drawing.Color.Transparent
        Me.pnlBackGround.Controls.Add(Me.tblPanelMain)
        Me.pnlBackGround.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBackGround.Location = New System.Drawing.Point(0, 0)
        Me.pnlBackGround.Name = "pnlBackGround"
        Me.pnlBackGround.Size = New System.Drawing.Size(320, 115)
        Me.pnlBackGround.TabIndex = 4
        '
        'pnlLinhaCabecalho
        '
        Me.pnlLinhaCabecalho.BackColor = System.Drawing.Color.Black
        Me.pnlLinhaCabecalho.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlLinhaCabecalho.Location = New System.Drawing.Point(8, 30)
        Me.pnlLinhaCabecalho.Margin = New System.Windows.Forms.Padding(8, 0, 100, 0)
        Me.pnlLinhaCabecalho.Name = "pnlLinhaCabecalho"
        Me.pnlLinhaCabecalho.Size = New System.Drawing.Size(212, 3)
        Me.pnlLinhaCabecalho.TabIndex = 5
        '
        'UC_KDSTilePedidoItemCombo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.pnlBackGround)
        Me.Name = "UC_KDSTilePedidoItemCombo"
        Me.Size = New System.Drawing.Size(320, 115)
        Me.tblPanelMain.ResumeLayout(False)
        Me.tblPanelMain.PerformLayout()
        Me.pnlBackGround.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents pnlItens As FlowLayoutPanel
    Friend WithEvents lblItensDoCombo As Label
    Friend WithEvents tblPanelMain As TableLayoutPanel
    Friend WithEvents lblDescricaoCombo As Label
    Friend WithEvents pnlLinha As Panel
    Friend WithEvents pnlBackGround As Panel
    Friend WithEvents pnlLinhaCabecalho As Panel
End Class
End Namespace
