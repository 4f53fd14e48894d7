Namespace View.Bar.Touch.Combo
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UC_BarTouchLancamentoCombo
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
        Me.tblMain = New System.Windows.Forms.TableLayoutPanel()
        Me.tblLayoutItens = New System.Windows.Forms.TableLayoutPanel()
        Me.btnItensParaBaixo = New System.Windows.Forms.Button()
        Me.btnItensParaCima = New System.Windows.Forms.Button()
        Me.pnlItens = New System.Windows.Forms.FlowLayoutPanel()
        Me.tblLayoutTituloColunas = New System.Windows.Forms.TableLayoutPanel()
        Me.lblItemPreco = New System.Windows.Forms.Label()
        Me.lblItemQuantidade = New System.Windows.Forms.Label()
        Me.lblItemDescricao = New System.Windows.Forms.Label()
        Me.tblLayoutSelecionados = New System.Windows.Forms.TableLayoutPanel()
        Me.lblSelecionados = New System.Windows.Forms.Label()
        Me.lvwSelecionados = New System.Windows.Forms.ListView()
        Me.tblLayoutSelecionadosTotal = New System.Windows.Forms.TableLayoutPanel()
        Me.lblTotalSelecionadoValor = New System.Windows.Forms.Label()
        Me.lblTotalSelecionado = New System.Windows.Forms.Label()
        Me.tblLayoutHead = New System.Windows.Forms.TableLayoutPanel()
        Me.btnOpcoesParaEsquerda = New System.Windows.Forms.Button()
        Me.btnOpcoesParaDireita = New System.Windows.Forms.Button()
        Me.pnlOpcoes = New System.Windows.Forms.FlowLayoutPanel()
        Me.tblMain.SuspendLayout()
        Me.tblLayoutItens.SuspendLayout()
        Me.pnlItens.SuspendLayout()
        Me.tblLayoutTituloColunas.SuspendLayout()
        Me.tblLayoutSelecionados.SuspendLayout()
        Me.tblLayoutSelecionadosTotal.SuspendLayout()
        Me.tblLayoutHead.SuspendLayout()
        Me.SuspendLayout()
        '
        'tblMain
        '
        Me.tblMain.ColumnCount = 1
        Me.tblMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblMain.Controls.Add(Me.tblLayoutItens, 0, 1)
        Me.tblMain.Controls.Add(Me.tblLayoutHead, 0, 0)
        Me.tblMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tblMain.Location = New System.Drawing.Point(0, 0)
        Me.tblMain.Name = "tblMain"
        Me.tblMain.RowCount = 2
        Me.tblMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 120.0!))
        Me.tblMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblMain.Size = New System.Drawing.Size(753, 388)
        Me.tblMain.TabIndex = 0
        '
        'tblLayoutItens
        '
        Me.tblLayoutItens.ColumnCount = 5
        Me.tblLayoutItens.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tblLayoutItens.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tblLayoutItens.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 24.59971!))
        Me.tblLayoutItens.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.32751!))
        Me.tblLayoutItens.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.tblLayoutItens.Controls.Add(Me.btnItensParaBaixo, 4, 1)
        Me.tblLayoutItens.Controls.Add(Me.btnItensParaCima, 4, 0)
        Me.tblLayoutItens.Controls.Add(Me.pnlItens, 0, 0)
        Me.tblLayoutItens.Controls.Add(Me.tblLayoutSelecionados, 3, 0)
        Me.tblLayoutItens.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tblLayoutItens.Location = New System.Drawing.Point(3, 123)
        Me.tblLayoutItens.Name = "tblLayoutItens"
        Me.tblLayoutItens.RowCount = 2
        Me.tblLayoutItens.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tblLayoutItens.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tblLayoutItens.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tblLayoutItens.Size = New System.Drawing.Size(747, 262)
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
        Me.btnItensParaBaixo.Location = New System.Drawing.Point(686, 133)
        Me.btnItensParaBaixo.Margin = New System.Windows.Forms.Padding(1, 2, 0, 0)
        Me.btnItensParaBaixo.Name = "btnItensParaBaixo"
        Me.btnItensParaBaixo.Size = New System.Drawing.Size(61, 129)
        Me.btnItensParaBaixo.TabIndex = 6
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
        Me.btnItensParaCima.Location = New System.Drawing.Point(686, 0)
        Me.btnItensParaCima.Margin = New System.Windows.Forms.Padding(1, 0, 0, 2)
        Me.btnItensParaCima.Name = "btnItensParaCima"
        Me.btnItensParaCima.Size = New System.Drawing.Size(61, 129)
        Me.btnItensParaCima.TabIndex = 5
        Me.btnItensParaCima.UseVisualStyleBackColor = True
        '
        'pnlItens
        '
        Me.pnlItens.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tblLayoutItens.SetColumnSpan(Me.pnlItens, 3)
        Me.pnlItens.Controls.Add(Me.tblLayoutTituloColunas)
        Me.pnlItens.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlItens.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.pnlItens.Location = New System.Drawing.Point(3, 0)
        Me.pnlItens.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.pnlItens.Name = "pnlItens"
        Me.tblLayoutItens.SetRowSpan(Me.pnlItens, 2)
        Me.pnlItens.Size = New System.Drawing.Size(505, 262)
        Me.pnlItens.TabIndex = 7
        '
        'tblLayoutTituloColunas
        '
        Me.tblLayoutTituloColunas.BackColor = System.Drawing.Color.White
        Me.tblLayoutTituloColunas.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.tblLayoutTituloColunas.ColumnCount = 3
        Me.tblLayoutTituloColunas.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 60.0!))
        Me.tblLayoutTituloColunas.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 15.0!))
        Me.tblLayoutTituloColunas.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tblLayoutTituloColunas.Controls.Add(Me.lblItemPreco, 0, 0)
        Me.tblLayoutTituloColunas.Controls.Add(Me.lblItemQuantidade, 1, 0)
        Me.tblLayoutTituloColunas.Controls.Add(Me.lblItemDescricao, 0, 0)
        Me.tblLayoutTituloColunas.Location = New System.Drawing.Point(0, 0)
        Me.tblLayoutTituloColunas.Margin = New System.Windows.Forms.Padding(0)
        Me.tblLayoutTituloColunas.Name = "tblLayoutTituloColunas"
        Me.tblLayoutTituloColunas.RowCount = 1
        Me.tblLayoutTituloColunas.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblLayoutTituloColunas.Size = New System.Drawing.Size(509, 20)
        Me.tblLayoutTituloColunas.TabIndex = 1
        Me.tblLayoutTituloColunas.Visible = False
        '
        'lblItemPreco
        '
        Me.lblItemPreco.AutoSize = True
        Me.lblItemPreco.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblItemPreco.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblItemPreco.Location = New System.Drawing.Point(308, 1)
        Me.lblItemPreco.Name = "lblItemPreco"
        Me.lblItemPreco.Size = New System.Drawing.Size(69, 18)
        Me.lblItemPreco.TabIndex = 4
        Me.lblItemPreco.Text = "Preço(R$)"
        Me.lblItemPreco.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblItemQuantidade
        '
        Me.lblItemQuantidade.AutoSize = True
        Me.lblItemQuantidade.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblItemQuantidade.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblItemQuantidade.Location = New System.Drawing.Point(384, 1)
        Me.lblItemQuantidade.Name = "lblItemQuantidade"
        Me.lblItemQuantidade.Size = New System.Drawing.Size(121, 18)
        Me.lblItemQuantidade.TabIndex = 3
        Me.lblItemQuantidade.Text = "Quantidade"
        Me.lblItemQuantidade.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblItemDescricao
        '
        Me.lblItemDescricao.AutoSize = True
        Me.lblItemDescricao.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblItemDescricao.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblItemDescricao.Location = New System.Drawing.Point(4, 1)
        Me.lblItemDescricao.Name = "lblItemDescricao"
        Me.lblItemDescricao.Size = New System.Drawing.Size(297, 18)
        Me.lblItemDescricao.TabIndex = 2
        Me.lblItemDescricao.Text = "Item"
        Me.lblItemDescricao.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tblLayoutSelecionados
        '
        Me.tblLayoutSelecionados.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.tblLayoutSelecionados.ColumnCount = 1
        Me.tblLayoutSelecionados.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblLayoutSelecionados.Controls.Add(Me.lblSelecionados, 0, 0)
        Me.tblLayoutSelecionados.Controls.Add(Me.lvwSelecionados, 0, 1)
        Me.tblLayoutSelecionados.Controls.Add(Me.tblLayoutSelecionadosTotal, 0, 2)
        Me.tblLayoutSelecionados.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tblLayoutSelecionados.Location = New System.Drawing.Point(511, 0)
        Me.tblLayoutSelecionados.Margin = New System.Windows.Forms.Padding(0)
        Me.tblLayoutSelecionados.Name = "tblLayoutSelecionados"
        Me.tblLayoutSelecionados.RowCount = 3
        Me.tblLayoutItens.SetRowSpan(Me.tblLayoutSelecionados, 2)
        Me.tblLayoutSelecionados.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 18.0!))
        Me.tblLayoutSelecionados.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblLayoutSelecionados.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.tblLayoutSelecionados.Size = New System.Drawing.Size(174, 262)
        Me.tblLayoutSelecionados.TabIndex = 8
        '
        'lblSelecionados
        '
        Me.lblSelecionados.AutoSize = True
        Me.lblSelecionados.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblSelecionados.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblSelecionados.Location = New System.Drawing.Point(4, 1)
        Me.lblSelecionados.Name = "lblSelecionados"
        Me.lblSelecionados.Size = New System.Drawing.Size(166, 18)
        Me.lblSelecionados.TabIndex = 3
        Me.lblSelecionados.Text = "Selecionado(s)"
        Me.lblSelecionados.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lvwSelecionados
        '
        Me.lvwSelecionados.BackColor = System.Drawing.SystemColors.Info
        Me.lvwSelecionados.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lvwSelecionados.Cursor = System.Windows.Forms.Cursors.Default
        Me.lvwSelecionados.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvwSelecionados.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lvwSelecionados.HideSelection = False
        Me.lvwSelecionados.LabelWrap = False
        Me.lvwSelecionados.Location = New System.Drawing.Point(4, 23)
        Me.lvwSelecionados.Name = "lvwSelecionados"
        Me.lvwSelecionados.Size = New System.Drawing.Size(166, 209)
        Me.lvwSelecionados.TabIndex = 4
        Me.lvwSelecionados.TabStop = False
        Me.lvwSelecionados.TileSize = New System.Drawing.Size(100, 10)
        Me.lvwSelecionados.UseCompatibleStateImageBehavior = False
        Me.lvwSelecionados.View = System.Windows.Forms.View.List
        '
        'tblLayoutSelecionadosTotal
        '
        Me.tblLayoutSelecionadosTotal.BackColor = System.Drawing.Color.LightGray
        Me.tblLayoutSelecionadosTotal.ColumnCount = 2
        Me.tblLayoutSelecionadosTotal.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 61.76471!))
        Me.tblLayoutSelecionadosTotal.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 38.23529!))
        Me.tblLayoutSelecionadosTotal.Controls.Add(Me.lblTotalSelecionadoValor, 0, 0)
        Me.tblLayoutSelecionadosTotal.Controls.Add(Me.lblTotalSelecionado, 0, 0)
        Me.tblLayoutSelecionadosTotal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tblLayoutSelecionadosTotal.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.tblLayoutSelecionadosTotal.Location = New System.Drawing.Point(1, 236)
        Me.tblLayoutSelecionadosTotal.Margin = New System.Windows.Forms.Padding(0)
        Me.tblLayoutSelecionadosTotal.Name = "tblLayoutSelecionadosTotal"
        Me.tblLayoutSelecionadosTotal.RowCount = 1
        Me.tblLayoutSelecionadosTotal.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tblLayoutSelecionadosTotal.Size = New System.Drawing.Size(172, 25)
        Me.tblLayoutSelecionadosTotal.TabIndex = 5
        '
        'lblTotalSelecionadoValor
        '
        Me.lblTotalSelecionadoValor.AutoSize = True
        Me.lblTotalSelecionadoValor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTotalSelecionadoValor.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblTotalSelecionadoValor.Location = New System.Drawing.Point(109, 0)
        Me.lblTotalSelecionadoValor.Name = "lblTotalSelecionadoValor"
        Me.lblTotalSelecionadoValor.Size = New System.Drawing.Size(60, 25)
        Me.lblTotalSelecionadoValor.TabIndex = 4
        Me.lblTotalSelecionadoValor.Text = "0,00"
        Me.lblTotalSelecionadoValor.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTotalSelecionado
        '
        Me.lblTotalSelecionado.AutoSize = True
        Me.lblTotalSelecionado.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTotalSelecionado.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblTotalSelecionado.Location = New System.Drawing.Point(3, 0)
        Me.lblTotalSelecionado.Name = "lblTotalSelecionado"
        Me.lblTotalSelecionado.Size = New System.Drawing.Size(100, 25)
        Me.lblTotalSelecionado.TabIndex = 3
        Me.lblTotalSelecionado.Text = "Total (R$) .........."
        Me.lblTotalSelecionado.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tblLayoutHead
        '
        Me.tblLayoutHead.ColumnCount = 2
        Me.tblLayoutHead.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblLayoutHead.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 59.0!))
        Me.tblLayoutHead.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tblLayoutHead.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tblLayoutHead.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tblLayoutHead.Controls.Add(Me.btnOpcoesParaEsquerda, 1, 1)
        Me.tblLayoutHead.Controls.Add(Me.btnOpcoesParaDireita, 1, 0)
        Me.tblLayoutHead.Controls.Add(Me.pnlOpcoes, 0, 0)
        Me.tblLayoutHead.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tblLayoutHead.Location = New System.Drawing.Point(3, 3)
        Me.tblLayoutHead.Name = "tblLayoutHead"
        Me.tblLayoutHead.RowCount = 2
        Me.tblLayoutHead.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tblLayoutHead.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tblLayoutHead.Size = New System.Drawing.Size(747, 114)
        Me.tblLayoutHead.TabIndex = 2
        '
        'btnOpcoesParaEsquerda
        '
        Me.btnOpcoesParaEsquerda.BackColor = System.Drawing.Color.Gold
        Me.btnOpcoesParaEsquerda.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnOpcoesParaEsquerda.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnOpcoesParaEsquerda.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnOpcoesParaEsquerda.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOpcoesParaEsquerda.Image = My.Resources.Resources.Icon_arrow_left
        Me.btnOpcoesParaEsquerda.Location = New System.Drawing.Point(688, 58)
        Me.btnOpcoesParaEsquerda.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.btnOpcoesParaEsquerda.Name = "btnOpcoesParaEsquerda"
        Me.btnOpcoesParaEsquerda.Size = New System.Drawing.Size(59, 55)
        Me.btnOpcoesParaEsquerda.TabIndex = 4
        Me.btnOpcoesParaEsquerda.UseVisualStyleBackColor = True
        '
        'btnOpcoesParaDireita
        '
        Me.btnOpcoesParaDireita.BackColor = System.Drawing.Color.Gold
        Me.btnOpcoesParaDireita.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnOpcoesParaDireita.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnOpcoesParaDireita.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnOpcoesParaDireita.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOpcoesParaDireita.Image = My.Resources.Resources.Icon_arrow_right
        Me.btnOpcoesParaDireita.Location = New System.Drawing.Point(688, 1)
        Me.btnOpcoesParaDireita.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.btnOpcoesParaDireita.Name = "btnOpcoesParaDireita"
        Me.btnOpcoesParaDireita.Size = New System.Drawing.Size(59, 55)
        Me.btnOpcoesParaDireita.TabIndex = 3
        Me.btnOpcoesParaDireita.UseVisualStyleBackColor = True
        '
        'pnlOpcoes
        '
        Me.pnlOpcoes.BackColor = System.Drawing.Color.White
        Me.pnlOpcoes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlOpcoes.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.pnlOpcoes.Location = New System.Drawing.Point(0, 0)
        Me.pnlOpcoes.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlOpcoes.Name = "pnlOpcoes"
        Me.tblLayoutHead.SetRowSpan(Me.pnlOpcoes, 2)
        Me.pnlOpcoes.Size = New System.Drawing.Size(688, 114)
        Me.pnlOpcoes.TabIndex = 5
        '
        'UC_BarTouchLancamentoCombo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.tblMain)
        Me.Name = "UC_BarTouchLancamentoCombo"
        Me.Size = New System.Drawing.Size(753, 388)
        Me.tblMain.ResumeLayout(False)
        Me.tblLayoutItens.ResumeLayout(False)
        Me.pnlItens.ResumeLayout(False)
        Me.tblLayoutTituloColunas.ResumeLayout(False)
        Me.tblLayoutTituloColunas.PerformLayout()
        Me.tblLayoutSelecionados.ResumeLayout(False)
        Me.tblLayoutSelecionados.PerformLayout()
        Me.tblLayoutSelecionadosTotal.ResumeLayout(False)
        Me.tblLayoutSelecionadosTotal.PerformLayout()
        Me.tblLayoutHead.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tblMain As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents tblLayoutHead As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents tblLayoutItens As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnOpcoesParaDireita As System.Windows.Forms.Button
    Friend WithEvents btnOpcoesParaEsquerda As System.Windows.Forms.Button
    Friend WithEvents btnItensParaBaixo As System.Windows.Forms.Button
    Friend WithEvents btnItensParaCima As System.Windows.Forms.Button
    Friend WithEvents pnlOpcoes As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents pnlItens As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents tblLayoutTituloColunas As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblItemPreco As System.Windows.Forms.Label
    Friend WithEvents lblItemQuantidade As System.Windows.Forms.Label
    Friend WithEvents lblItemDescricao As System.Windows.Forms.Label
    Friend WithEvents tblLayoutSelecionados As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblSelecionados As System.Windows.Forms.Label
    Friend WithEvents lvwSelecionados As System.Windows.Forms.ListView
    Friend WithEvents tblLayoutSelecionadosTotal As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblTotalSelecionadoValor As System.Windows.Forms.Label
    Friend WithEvents lblTotalSelecionado As System.Windows.Forms.Label

End Class
End Namespace
