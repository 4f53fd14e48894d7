<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDescontoTaxaServico
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDescontoTaxaServico))
        Me.barraTitulo = New Alrarel.BarraDeTitulo.BarraTitulo()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.btnConfirmar = New System.Windows.Forms.Button()
        Me.lblSubTotal = New System.Windows.Forms.Label()
        Me.lblTaxaPercentual = New System.Windows.Forms.Label()
        Me.lblDesconto = New System.Windows.Forms.Label()
        Me.lblTotal = New System.Windows.Forms.Label()
        Me.lblValorTotal = New System.Windows.Forms.Label()
        Me.lblValorDescontoTaxa = New System.Windows.Forms.Label()
        Me.lblValorSubTotal = New System.Windows.Forms.Label()
        Me.pnDesconto = New System.Windows.Forms.Panel()
        Me.lblValorRestanteAPagar = New System.Windows.Forms.Label()
        Me.lblRestante = New System.Windows.Forms.Label()
        Me.lblValorPagoAdiantamentos = New System.Windows.Forms.Label()
        Me.lblValorAdiantamentos = New System.Windows.Forms.Label()
        Me.picDicaBaseCalculo = New System.Windows.Forms.PictureBox()
        Me.lblBaseCalculoTaxaServico = New System.Windows.Forms.Label()
        Me.lblValorItensComTaxa = New System.Windows.Forms.Label()
        Me.txtTaxaPercentual = New System.Windows.Forms.TextBox()
        Me.lblValorTaxa = New System.Windows.Forms.Label()
        Me.txtValorTaxaServico = New System.Windows.Forms.TextBox()
        Me.lblValorDescontoVenda = New System.Windows.Forms.Label()
        Me.lblDescontoNaVenda = New System.Windows.Forms.Label()
        Me.tipDica = New System.Windows.Forms.ToolTip(Me.components)
        Me.pnDesconto.SuspendLayout()
        CType(Me.picDicaBaseCalculo, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.barraTitulo.Size = New System.Drawing.Size(428, 42)
        Me.barraTitulo.TabIndex = 139
        Me.barraTitulo.TabStop = False
        Me.barraTitulo.Titulo = "Taxa de Serviço"
        Me.barraTitulo.TituloVideo = ""
        Me.barraTitulo.VisibleAjuda = Alrarel.BarraDeTitulo.ViewOptions.Invisible
        Me.barraTitulo.VisibleFechar = True
        Me.barraTitulo.VisibleIcone = True
        Me.barraTitulo.VisibleMaximizar = False
        Me.barraTitulo.VisibleVideo = Alrarel.BarraDeTitulo.ViewOptions.Invisible
        '
        'btnCancelar
        '
        Me.btnCancelar.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(78, Byte), Integer), CType(CType(50, Byte), Integer))
        Me.btnCancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancelar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancelar.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnCancelar.ForeColor = System.Drawing.Color.White
        Me.btnCancelar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancelar.Location = New System.Drawing.Point(27, 355)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(166, 42)
        Me.btnCancelar.TabIndex = 138
        Me.btnCancelar.Text = "ESC - Cancelar"
        Me.btnCancelar.UseVisualStyleBackColor = False
        '
        'btnConfirmar
        '
        Me.btnConfirmar.BackColor = System.Drawing.Color.FromArgb(CType(CType(88, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(110, Byte), Integer))
        Me.btnConfirmar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnConfirmar.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnConfirmar.ForeColor = System.Drawing.Color.White
        Me.btnConfirmar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnConfirmar.Location = New System.Drawing.Point(222, 355)
        Me.btnConfirmar.Name = "btnConfirmar"
        Me.btnConfirmar.Size = New System.Drawing.Size(166, 42)
        Me.btnConfirmar.TabIndex = 137
        Me.btnConfirmar.Text = "F3 - Confirmar"
        Me.btnConfirmar.UseVisualStyleBackColor = False
        '
        'lblSubTotal
        '
        Me.lblSubTotal.AutoSize = True
        Me.lblSubTotal.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSubTotal.Location = New System.Drawing.Point(12, 12)
        Me.lblSubTotal.Name = "lblSubTotal"
        Me.lblSubTotal.Size = New System.Drawing.Size(148, 19)
        Me.lblSubTotal.TabIndex = 141
        Me.lblSubTotal.Text = "Sub Total da Venda"
        '
        'lblTaxaPercentual
        '
        Me.lblTaxaPercentual.AutoSize = True
        Me.lblTaxaPercentual.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTaxaPercentual.Location = New System.Drawing.Point(12, 126)
        Me.lblTaxaPercentual.Name = "lblTaxaPercentual"
        Me.lblTaxaPercentual.Size = New System.Drawing.Size(88, 19)
        Me.lblTaxaPercentual.TabIndex = 142
        Me.lblTaxaPercentual.Text = "Taxa(+) %"
        '
        'lblDesconto
        '
        Me.lblDesconto.AutoSize = True
        Me.lblDesconto.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDesconto.Location = New System.Drawing.Point(12, 209)
        Me.lblDesconto.Name = "lblDesconto"
        Me.lblDesconto.Size = New System.Drawing.Size(292, 19)
        Me.lblDesconto.TabIndex = 143
        Me.lblDesconto.Text = "Desconto aplicado na taxa de serviço (-)"
        '
        'lblTotal
        '
        Me.lblTotal.AutoSize = True
        Me.lblTotal.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotal.Location = New System.Drawing.Point(12, 327)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(181, 19)
        Me.lblTotal.TabIndex = 144
        Me.lblTotal.Text = "Valor Total da Venda"
        '
        'lblValorTotal
        '
        Me.lblValorTotal.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblValorTotal.Location = New System.Drawing.Point(307, 327)
        Me.lblValorTotal.Name = "lblValorTotal"
        Me.lblValorTotal.Size = New System.Drawing.Size(103, 19)
        Me.lblValorTotal.TabIndex = 148
        Me.lblValorTotal.Text = "R$ 0,00"
        Me.lblValorTotal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblValorDescontoTaxa
        '
        Me.lblValorDescontoTaxa.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblValorDescontoTaxa.Location = New System.Drawing.Point(307, 209)
        Me.lblValorDescontoTaxa.Name = "lblValorDescontoTaxa"
        Me.lblValorDescontoTaxa.Size = New System.Drawing.Size(103, 19)
        Me.lblValorDescontoTaxa.TabIndex = 147
        Me.lblValorDescontoTaxa.Text = "R$ 0,00"
        Me.lblValorDescontoTaxa.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblValorSubTotal
        '
        Me.lblValorSubTotal.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblValorSubTotal.Location = New System.Drawing.Point(307, 12)
        Me.lblValorSubTotal.Name = "lblValorSubTotal"
        Me.lblValorSubTotal.Size = New System.Drawing.Size(103, 19)
        Me.lblValorSubTotal.TabIndex = 145
        Me.lblValorSubTotal.Text = "R$ 0,00"
        Me.lblValorSubTotal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pnDesconto
        '
        Me.pnDesconto.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnDesconto.Controls.Add(Me.lblValorRestanteAPagar)
        Me.pnDesconto.Controls.Add(Me.lblRestante)
        Me.pnDesconto.Controls.Add(Me.lblValorPagoAdiantamentos)
        Me.pnDesconto.Controls.Add(Me.lblValorAdiantamentos)
        Me.pnDesconto.Controls.Add(Me.picDicaBaseCalculo)
        Me.pnDesconto.Controls.Add(Me.lblBaseCalculoTaxaServico)
        Me.pnDesconto.Controls.Add(Me.lblValorItensComTaxa)
        Me.pnDesconto.Controls.Add(Me.txtTaxaPercentual)
        Me.pnDesconto.Controls.Add(Me.lblValorTaxa)
        Me.pnDesconto.Controls.Add(Me.txtValorTaxaServico)
        Me.pnDesconto.Controls.Add(Me.lblValorDescontoVenda)
        Me.pnDesconto.Controls.Add(Me.lblDescontoNaVenda)
        Me.pnDesconto.Controls.Add(Me.lblSubTotal)
        Me.pnDesconto.Controls.Add(Me.lblValorTotal)
        Me.pnDesconto.Controls.Add(Me.btnConfirmar)
        Me.pnDesconto.Controls.Add(Me.lblValorDescontoTaxa)
        Me.pnDesconto.Controls.Add(Me.btnCancelar)
        Me.pnDesconto.Controls.Add(Me.lblTaxaPercentual)
        Me.pnDesconto.Controls.Add(Me.lblValorSubTotal)
        Me.pnDesconto.Controls.Add(Me.lblDesconto)
        Me.pnDesconto.Controls.Add(Me.lblTotal)
        Me.pnDesconto.Location = New System.Drawing.Point(3, 44)
        Me.pnDesconto.Name = "pnDesconto"
        Me.pnDesconto.Size = New System.Drawing.Size(422, 406)
        Me.pnDesconto.TabIndex = 149
        '
        'lblValorRestanteAPagar
        '
        Me.lblValorRestanteAPagar.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblValorRestanteAPagar.Location = New System.Drawing.Point(307, 289)
        Me.lblValorRestanteAPagar.Name = "lblValorRestanteAPagar"
        Me.lblValorRestanteAPagar.Size = New System.Drawing.Size(103, 19)
        Me.lblValorRestanteAPagar.TabIndex = 159
        Me.lblValorRestanteAPagar.Text = "R$ 0,00"
        Me.lblValorRestanteAPagar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblRestante
        '
        Me.lblRestante.AutoSize = True
        Me.lblRestante.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRestante.Location = New System.Drawing.Point(12, 289)
        Me.lblRestante.Name = "lblRestante"
        Me.lblRestante.Size = New System.Drawing.Size(111, 19)
        Me.lblRestante.TabIndex = 158
        Me.lblRestante.Text = "Valor Restante"
        '
        'lblValorPagoAdiantamentos
        '
        Me.lblValorPagoAdiantamentos.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblValorPagoAdiantamentos.Location = New System.Drawing.Point(307, 250)
        Me.lblValorPagoAdiantamentos.Name = "lblValorPagoAdiantamentos"
        Me.lblValorPagoAdiantamentos.Size = New System.Drawing.Size(103, 19)
        Me.lblValorPagoAdiantamentos.TabIndex = 157
        Me.lblValorPagoAdiantamentos.Text = "R$ 0,00"
        Me.lblValorPagoAdiantamentos.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblValorAdiantamentos
        '
        Me.lblValorAdiantamentos.AutoSize = True
        Me.lblValorAdiantamentos.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblValorAdiantamentos.Location = New System.Drawing.Point(12, 250)
        Me.lblValorAdiantamentos.Name = "lblValorAdiantamentos"
        Me.lblValorAdiantamentos.Size = New System.Drawing.Size(220, 19)
        Me.lblValorAdiantamentos.TabIndex = 156
        Me.lblValorAdiantamentos.Text = "Valor pago Adiantamentos (-)"
        '
        'picDicaBaseCalculo
        '
        Me.picDicaBaseCalculo.Image = My.Resources.Resources.help_16
        Me.picDicaBaseCalculo.Location = New System.Drawing.Point(268, 51)
        Me.picDicaBaseCalculo.Name = "picDicaBaseCalculo"
        Me.picDicaBaseCalculo.Size = New System.Drawing.Size(16, 16)
        Me.picDicaBaseCalculo.TabIndex = 155
        Me.picDicaBaseCalculo.TabStop = False
        Me.tipDica.SetToolTip(Me.picDicaBaseCalculo, "Soma do valor dos produtos configurados para Cobrar Taxa de Serviço")
        '
        'lblBaseCalculoTaxaServico
        '
        Me.lblBaseCalculoTaxaServico.AutoSize = True
        Me.lblBaseCalculoTaxaServico.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBaseCalculoTaxaServico.Location = New System.Drawing.Point(12, 48)
        Me.lblBaseCalculoTaxaServico.Name = "lblBaseCalculoTaxaServico"
        Me.lblBaseCalculoTaxaServico.Size = New System.Drawing.Size(258, 19)
        Me.lblBaseCalculoTaxaServico.TabIndex = 153
        Me.lblBaseCalculoTaxaServico.Text = "Base de Cálculo da Taxa de Serviço"
        '
        'lblValorItensComTaxa
        '
        Me.lblValorItensComTaxa.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblValorItensComTaxa.Location = New System.Drawing.Point(308, 48)
        Me.lblValorItensComTaxa.Name = "lblValorItensComTaxa"
        Me.lblValorItensComTaxa.Size = New System.Drawing.Size(103, 19)
        Me.lblValorItensComTaxa.TabIndex = 154
        Me.lblValorItensComTaxa.Text = "R$ 0,00"
        Me.lblValorItensComTaxa.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtTaxaPercentual
        '
        Me.txtTaxaPercentual.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTaxaPercentual.Location = New System.Drawing.Point(310, 123)
        Me.txtTaxaPercentual.Name = "txtTaxaPercentual"
        Me.txtTaxaPercentual.Size = New System.Drawing.Size(100, 27)
        Me.txtTaxaPercentual.TabIndex = 20
        Me.txtTaxaPercentual.Text = "0,00"
        Me.txtTaxaPercentual.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblValorTaxa
        '
        Me.lblValorTaxa.AutoSize = True
        Me.lblValorTaxa.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblValorTaxa.Location = New System.Drawing.Point(12, 86)
        Me.lblValorTaxa.Name = "lblValorTaxa"
        Me.lblValorTaxa.Size = New System.Drawing.Size(91, 19)
        Me.lblValorTaxa.TabIndex = 152
        Me.lblValorTaxa.Text = "Taxa(+) R$"
        '
        'txtValorTaxaServico
        '
        Me.txtValorTaxaServico.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtValorTaxaServico.Location = New System.Drawing.Point(310, 83)
        Me.txtValorTaxaServico.Name = "txtValorTaxaServico"
        Me.txtValorTaxaServico.Size = New System.Drawing.Size(100, 27)
        Me.txtValorTaxaServico.TabIndex = 10
        Me.txtValorTaxaServico.Text = "0,00"
        Me.txtValorTaxaServico.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblValorDescontoVenda
        '
        Me.lblValorDescontoVenda.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblValorDescontoVenda.Location = New System.Drawing.Point(307, 168)
        Me.lblValorDescontoVenda.Name = "lblValorDescontoVenda"
        Me.lblValorDescontoVenda.Size = New System.Drawing.Size(103, 19)
        Me.lblValorDescontoVenda.TabIndex = 150
        Me.lblValorDescontoVenda.Text = "R$ 0,00"
        Me.lblValorDescontoVenda.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblDescontoNaVenda
        '
        Me.lblDescontoNaVenda.AutoSize = True
        Me.lblDescontoNaVenda.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescontoNaVenda.Location = New System.Drawing.Point(12, 168)
        Me.lblDescontoNaVenda.Name = "lblDescontoNaVenda"
        Me.lblDescontoNaVenda.Size = New System.Drawing.Size(229, 19)
        Me.lblDescontoNaVenda.TabIndex = 149
        Me.lblDescontoNaVenda.Text = "Desconto aplicado na venda (-)"
        '
        'tipDica
        '
        Me.tipDica.IsBalloon = True
        '
        'frmDescontoTaxaServico
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(428, 453)
        Me.Controls.Add(Me.pnDesconto)
        Me.Controls.Add(Me.barraTitulo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmDescontoTaxaServico"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.pnDesconto.ResumeLayout(False)
        Me.pnDesconto.PerformLayout()
        CType(Me.picDicaBaseCalculo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents barraTitulo As Alrarel.BarraDeTitulo.BarraTitulo
    Friend WithEvents btnCancelar As Button
    Friend WithEvents btnConfirmar As Button
    Friend WithEvents lblSubTotal As Label
    Friend WithEvents lblTaxaPercentual As Label
    Friend WithEvents lblDesconto As Label
    Friend WithEvents lblTotal As Label
    Friend WithEvents lblValorTotal As Label
    Friend WithEvents lblValorDescontoTaxa As Label
    Friend WithEvents lblValorSubTotal As Label
    Friend WithEvents pnDesconto As Panel
    Friend WithEvents lblValorDescontoVenda As Label
    Friend WithEvents lblDescontoNaVenda As Label
    Friend WithEvents lblValorTaxa As Label
    Friend WithEvents txtValorTaxaServico As TextBox
    Friend WithEvents txtTaxaPercentual As TextBox
    Friend WithEvents lblBaseCalculoTaxaServico As Label
    Friend WithEvents lblValorItensComTaxa As Label
    Friend WithEvents picDicaBaseCalculo As PictureBox
    Friend WithEvents tipDica As ToolTip
    Friend WithEvents lblValorRestanteAPagar As Label
    Friend WithEvents lblRestante As Label
    Friend WithEvents lblValorPagoAdiantamentos As Label
    Friend WithEvents lblValorAdiantamentos As Label
End Class
