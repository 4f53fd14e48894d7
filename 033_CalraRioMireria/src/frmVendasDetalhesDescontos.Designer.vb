<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmVendasDetalhesDescontos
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmVendasDetalhesDescontos))
        Me.tblLayoutPrincipal = New System.Windows.Forms.TableLayoutPanel()
        Me.pnlMercadorias = New System.Windows.Forms.Panel()
        Me.tblLayoutCentral = New System.Windows.Forms.TableLayoutPanel()
        Me.pnlLinhaItensComDesconto = New System.Windows.Forms.Panel()
        Me.lvwItensComDesconto = New System.Windows.Forms.ListView()
        Me.lblItensComDesconto = New System.Windows.Forms.Label()
        Me.lblItensEmPromocao = New System.Windows.Forms.Label()
        Me.lvwItensEmPromocao = New System.Windows.Forms.ListView()
        Me.pnlLinhaItensEmPromocao = New System.Windows.Forms.Panel()
        Me.barraTitulo = New Alrarel.BarraDeTitulo.BarraTitulo()
        Me.pnlCabecalho = New System.Windows.Forms.Panel()
        Me.tblLayoutCabecalho = New System.Windows.Forms.TableLayoutPanel()
        Me.lblVoceEconomizou = New System.Windows.Forms.Label()
        Me.imgDricaFeliz = New System.Windows.Forms.PictureBox()
        Me.lblTotalDaCompra = New System.Windows.Forms.Label()
        Me.tblLayoutPrincipal.SuspendLayout()
        Me.pnlMercadorias.SuspendLayout()
        Me.tblLayoutCentral.SuspendLayout()
        Me.pnlCabecalho.SuspendLayout()
        Me.tblLayoutCabecalho.SuspendLayout()
        CType(Me.imgDricaFeliz, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tblLayoutPrincipal
        '
        Me.tblLayoutPrincipal.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.tblLayoutPrincipal.ColumnCount = 1
        Me.tblLayoutPrincipal.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblLayoutPrincipal.Controls.Add(Me.pnlMercadorias, 0, 2)
        Me.tblLayoutPrincipal.Controls.Add(Me.barraTitulo, 0, 0)
        Me.tblLayoutPrincipal.Controls.Add(Me.pnlCabecalho, 0, 1)
        Me.tblLayoutPrincipal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tblLayoutPrincipal.Location = New System.Drawing.Point(0, 0)
        Me.tblLayoutPrincipal.Name = "tblLayoutPrincipal"
        Me.tblLayoutPrincipal.RowCount = 3
        Me.tblLayoutPrincipal.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblLayoutPrincipal.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 120.0!))
        Me.tblLayoutPrincipal.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblLayoutPrincipal.Size = New System.Drawing.Size(658, 540)
        Me.tblLayoutPrincipal.TabIndex = 139
        '
        'pnlMercadorias
        '
        Me.pnlMercadorias.BackColor = System.Drawing.Color.White
        Me.pnlMercadorias.Controls.Add(Me.tblLayoutCentral)
        Me.pnlMercadorias.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMercadorias.ForeColor = System.Drawing.Color.Black
        Me.pnlMercadorias.Location = New System.Drawing.Point(2, 164)
        Me.pnlMercadorias.Margin = New System.Windows.Forms.Padding(2, 0, 2, 2)
        Me.pnlMercadorias.Name = "pnlMercadorias"
        Me.pnlMercadorias.Size = New System.Drawing.Size(654, 374)
        Me.pnlMercadorias.TabIndex = 140
        '
        'tblLayoutCentral
        '
        Me.tblLayoutCentral.ColumnCount = 1
        Me.tblLayoutCentral.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblLayoutCentral.Controls.Add(Me.pnlLinhaItensComDesconto, 0, 4)
        Me.tblLayoutCentral.Controls.Add(Me.lvwItensComDesconto, 0, 4)
        Me.tblLayoutCentral.Controls.Add(Me.lblItensComDesconto, 0, 3)
        Me.tblLayoutCentral.Controls.Add(Me.lblItensEmPromocao, 0, 0)
        Me.tblLayoutCentral.Controls.Add(Me.lvwItensEmPromocao, 0, 2)
        Me.tblLayoutCentral.Controls.Add(Me.pnlLinhaItensEmPromocao, 0, 1)
        Me.tblLayoutCentral.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tblLayoutCentral.Location = New System.Drawing.Point(0, 0)
        Me.tblLayoutCentral.Name = "tblLayoutCentral"
        Me.tblLayoutCentral.RowCount = 6
        Me.tblLayoutCentral.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblLayoutCentral.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblLayoutCentral.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblLayoutCentral.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblLayoutCentral.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblLayoutCentral.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblLayoutCentral.Size = New System.Drawing.Size(654, 374)
        Me.tblLayoutCentral.TabIndex = 1
        '
        'pnlLinhaItensComDesconto
        '
        Me.pnlLinhaItensComDesconto.BackColor = System.Drawing.Color.Black
        Me.pnlLinhaItensComDesconto.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlLinhaItensComDesconto.Location = New System.Drawing.Point(3, 201)
        Me.pnlLinhaItensComDesconto.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.pnlLinhaItensComDesconto.Name = "pnlLinhaItensComDesconto"
        Me.pnlLinhaItensComDesconto.Size = New System.Drawing.Size(648, 1)
        Me.pnlLinhaItensComDesconto.TabIndex = 6
        '
        'lvwItensComDesconto
        '
        Me.lvwItensComDesconto.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lvwItensComDesconto.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvwItensComDesconto.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lvwItensComDesconto.HideSelection = False
        Me.lvwItensComDesconto.Location = New System.Drawing.Point(0, 205)
        Me.lvwItensComDesconto.Margin = New System.Windows.Forms.Padding(0, 3, 0, 3)
        Me.lvwItensComDesconto.Name = "lvwItensComDesconto"
        Me.lvwItensComDesconto.Size = New System.Drawing.Size(654, 166)
        Me.lvwItensComDesconto.TabIndex = 5
        Me.lvwItensComDesconto.UseCompatibleStateImageBehavior = False
        Me.lvwItensComDesconto.View = System.Windows.Forms.View.Details
        '
        'lblItensComDesconto
        '
        Me.lblItensComDesconto.AutoSize = True
        Me.lblItensComDesconto.Font = New System.Drawing.Font("Tahoma", 13.0!, System.Drawing.FontStyle.Bold)
        Me.lblItensComDesconto.Location = New System.Drawing.Point(3, 179)
        Me.lblItensComDesconto.Name = "lblItensComDesconto"
        Me.lblItensComDesconto.Size = New System.Drawing.Size(198, 22)
        Me.lblItensComDesconto.TabIndex = 4
        Me.lblItensComDesconto.Text = "Itens com Desconto:"
        '
        'lblItensEmPromocao
        '
        Me.lblItensEmPromocao.AutoSize = True
        Me.lblItensEmPromocao.Font = New System.Drawing.Font("Tahoma", 13.0!, System.Drawing.FontStyle.Bold)
        Me.lblItensEmPromocao.Location = New System.Drawing.Point(3, 0)
        Me.lblItensEmPromocao.Name = "lblItensEmPromocao"
        Me.lblItensEmPromocao.Size = New System.Drawing.Size(194, 22)
        Me.lblItensEmPromocao.TabIndex = 2
        Me.lblItensEmPromocao.Text = "Itens em Promoção:"
        '
        'lvwItensEmPromocao
        '
        Me.lvwItensEmPromocao.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lvwItensEmPromocao.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvwItensEmPromocao.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lvwItensEmPromocao.HideSelection = False
        Me.lvwItensEmPromocao.Location = New System.Drawing.Point(0, 26)
        Me.lvwItensEmPromocao.Margin = New System.Windows.Forms.Padding(0, 3, 0, 3)
        Me.lvwItensEmPromocao.Name = "lvwItensEmPromocao"
        Me.lvwItensEmPromocao.Size = New System.Drawing.Size(654, 150)
        Me.lvwItensEmPromocao.TabIndex = 0
        Me.lvwItensEmPromocao.UseCompatibleStateImageBehavior = False
        Me.lvwItensEmPromocao.View = System.Windows.Forms.View.Details
        '
        'pnlLinhaItensEmPromocao
        '
        Me.pnlLinhaItensEmPromocao.BackColor = System.Drawing.Color.Black
        Me.pnlLinhaItensEmPromocao.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlLinhaItensEmPromocao.Location = New System.Drawing.Point(3, 22)
        Me.pnlLinhaItensEmPromocao.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.pnlLinhaItensEmPromocao.Name = "pnlLinhaItensEmPromocao"
        Me.pnlLinhaItensEmPromocao.Size = New System.Drawing.Size(648, 1)
        Me.pnlLinhaItensEmPromocao.TabIndex = 3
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
        Me.barraTitulo.Location = New System.Drawing.Point(2, 2)
        Me.barraTitulo.Margin = New System.Windows.Forms.Padding(2)
        Me.barraTitulo.MinimumSize = New System.Drawing.Size(0, 38)
        Me.barraTitulo.Name = "barraTitulo"
        Me.barraTitulo.Padding = New System.Windows.Forms.Padding(1)
        Me.barraTitulo.Size = New System.Drawing.Size(654, 40)
        Me.barraTitulo.TabIndex = 138
        Me.barraTitulo.Titulo = "Detalhamento de Descontos Obtidos"
        Me.barraTitulo.TituloVideo = ""
        Me.barraTitulo.VisibleAjuda = Alrarel.BarraDeTitulo.ViewOptions.Ocultar
        Me.barraTitulo.VisibleFechar = True
        Me.barraTitulo.VisibleIcone = True
        Me.barraTitulo.VisibleMaximizar = False
        Me.barraTitulo.VisibleVideo = Alrarel.BarraDeTitulo.ViewOptions.Ocultar
        '
        'pnlCabecalho
        '
        Me.pnlCabecalho.BackColor = System.Drawing.Color.Gold
        Me.pnlCabecalho.Controls.Add(Me.tblLayoutCabecalho)
        Me.pnlCabecalho.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlCabecalho.ForeColor = System.Drawing.Color.Black
        Me.pnlCabecalho.Location = New System.Drawing.Point(2, 44)
        Me.pnlCabecalho.Margin = New System.Windows.Forms.Padding(2, 0, 2, 2)
        Me.pnlCabecalho.Name = "pnlCabecalho"
        Me.pnlCabecalho.Size = New System.Drawing.Size(654, 118)
        Me.pnlCabecalho.TabIndex = 139
        '
        'tblLayoutCabecalho
        '
        Me.tblLayoutCabecalho.ColumnCount = 5
        Me.tblLayoutCabecalho.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tblLayoutCabecalho.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.tblLayoutCabecalho.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.tblLayoutCabecalho.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 400.0!))
        Me.tblLayoutCabecalho.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tblLayoutCabecalho.Controls.Add(Me.lblVoceEconomizou, 3, 1)
        Me.tblLayoutCabecalho.Controls.Add(Me.imgDricaFeliz, 1, 0)
        Me.tblLayoutCabecalho.Controls.Add(Me.lblTotalDaCompra, 3, 0)
        Me.tblLayoutCabecalho.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tblLayoutCabecalho.Location = New System.Drawing.Point(0, 0)
        Me.tblLayoutCabecalho.Name = "tblLayoutCabecalho"
        Me.tblLayoutCabecalho.RowCount = 2
        Me.tblLayoutCabecalho.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tblLayoutCabecalho.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tblLayoutCabecalho.Size = New System.Drawing.Size(654, 118)
        Me.tblLayoutCabecalho.TabIndex = 1
        '
        'lblVoceEconomizou
        '
        Me.lblVoceEconomizou.AutoSize = True
        Me.lblVoceEconomizou.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblVoceEconomizou.Font = New System.Drawing.Font("Tahoma", 13.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVoceEconomizou.Location = New System.Drawing.Point(200, 59)
        Me.lblVoceEconomizou.Name = "lblVoceEconomizou"
        Me.lblVoceEconomizou.Size = New System.Drawing.Size(394, 22)
        Me.lblVoceEconomizou.TabIndex = 2
        Me.lblVoceEconomizou.Text = "VOCÊ ECONOMIZOU: R$ 0,00"
        '
        'imgDricaFeliz
        '
        Me.imgDricaFeliz.Dock = System.Windows.Forms.DockStyle.Fill
        Me.imgDricaFeliz.Image = Global.CalraRio.Mireria.My.Resources.Resources.Drica_Feliz
        Me.imgDricaFeliz.Location = New System.Drawing.Point(62, 5)
        Me.imgDricaFeliz.Margin = New System.Windows.Forms.Padding(5, 5, 0, 0)
        Me.imgDricaFeliz.Name = "imgDricaFeliz"
        Me.tblLayoutCabecalho.SetRowSpan(Me.imgDricaFeliz, 2)
        Me.imgDricaFeliz.Size = New System.Drawing.Size(75, 113)
        Me.imgDricaFeliz.TabIndex = 0
        Me.imgDricaFeliz.TabStop = False
        '
        'lblTotalDaCompra
        '
        Me.lblTotalDaCompra.AutoSize = True
        Me.lblTotalDaCompra.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblTotalDaCompra.Font = New System.Drawing.Font("Tahoma", 13.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalDaCompra.Location = New System.Drawing.Point(200, 37)
        Me.lblTotalDaCompra.Name = "lblTotalDaCompra"
        Me.lblTotalDaCompra.Size = New System.Drawing.Size(394, 22)
        Me.lblTotalDaCompra.TabIndex = 1
        Me.lblTotalDaCompra.Text = "TOTAL DA COMPRA: R$ 0,00"
        '
        'frmVendasDetalhesDescontos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(658, 540)
        Me.Controls.Add(Me.tblLayoutPrincipal)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmVendasDetalhesDescontos"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmVendasDetalhesDescontos"
        Me.tblLayoutPrincipal.ResumeLayout(False)
        Me.pnlMercadorias.ResumeLayout(False)
        Me.tblLayoutCentral.ResumeLayout(False)
        Me.tblLayoutCentral.PerformLayout()
        Me.pnlCabecalho.ResumeLayout(False)
        Me.tblLayoutCabecalho.ResumeLayout(False)
        Me.tblLayoutCabecalho.PerformLayout()
        CType(Me.imgDricaFeliz, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tblLayoutPrincipal As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents pnlMercadorias As System.Windows.Forms.Panel
    Friend WithEvents barraTitulo As Alrarel.BarraDeTitulo.BarraTitulo
    Friend WithEvents pnlCabecalho As System.Windows.Forms.Panel
    Friend WithEvents tblLayoutCabecalho As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblVoceEconomizou As System.Windows.Forms.Label
    Friend WithEvents imgDricaFeliz As System.Windows.Forms.PictureBox
    Friend WithEvents lblTotalDaCompra As System.Windows.Forms.Label
    Friend WithEvents lvwItensEmPromocao As System.Windows.Forms.ListView
    Friend WithEvents tblLayoutCentral As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblItensEmPromocao As System.Windows.Forms.Label
    Friend WithEvents pnlLinhaItensEmPromocao As System.Windows.Forms.Panel
    Friend WithEvents pnlLinhaItensComDesconto As System.Windows.Forms.Panel
    Friend WithEvents lvwItensComDesconto As System.Windows.Forms.ListView
    Friend WithEvents lblItensComDesconto As System.Windows.Forms.Label
End Class
