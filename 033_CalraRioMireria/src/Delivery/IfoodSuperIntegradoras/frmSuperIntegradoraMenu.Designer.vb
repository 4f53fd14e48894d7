Namespace Delivery.IfoodSuperIntegradoras
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSuperIntegradoraMenu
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
        Me.tblLayoutMeio = New System.Windows.Forms.TableLayoutPanel()
        Me.pnlLinha = New System.Windows.Forms.Panel()
        Me.imgIfood = New System.Windows.Forms.PictureBox()
        Me.pnlRodape = New System.Windows.Forms.Panel()
        Me.lblDica = New System.Windows.Forms.Label()
        Me.imgDica = New System.Windows.Forms.PictureBox()
        Me.tblLayoutBotoes = New System.Windows.Forms.TableLayoutPanel()
        Me.imgOpcaoTres = New System.Windows.Forms.PictureBox()
        Me.imgOpcaoQuatro = New System.Windows.Forms.PictureBox()
        Me.imgOpcaoDois = New System.Windows.Forms.PictureBox()
        Me.imgOpcaoUm = New System.Windows.Forms.PictureBox()
        Me.tbllayoutPrincipal = New System.Windows.Forms.TableLayoutPanel()
        Me.barraTitulo = New Alrarel.BarraDeTitulo.BarraTitulo()
        Me.tblLayoutMeio.SuspendLayout()
        CType(Me.imgIfood, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlRodape.SuspendLayout()
        CType(Me.imgDica, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tblLayoutBotoes.SuspendLayout()
        CType(Me.imgOpcaoTres, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgOpcaoQuatro, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgOpcaoDois, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgOpcaoUm, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbllayoutPrincipal.SuspendLayout()
        Me.SuspendLayout()
        '
        'tblLayoutMeio
        '
        Me.tblLayoutMeio.BackColor = System.Drawing.Color.White
        Me.tblLayoutMeio.ColumnCount = 1
        Me.tblLayoutMeio.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblLayoutMeio.Controls.Add(Me.pnlLinha, 0, 1)
        Me.tblLayoutMeio.Controls.Add(Me.imgIfood, 0, 0)
        Me.tblLayoutMeio.Controls.Add(Me.pnlRodape, 0, 4)
        Me.tblLayoutMeio.Controls.Add(Me.tblLayoutBotoes, 0, 3)
        Me.tblLayoutMeio.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.tblLayoutMeio.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.tblLayoutMeio.Location = New System.Drawing.Point(1, 39)
        Me.tblLayoutMeio.Margin = New System.Windows.Forms.Padding(0)
        Me.tblLayoutMeio.Name = "tblLayoutMeio"
        Me.tblLayoutMeio.RowCount = 5
        Me.tblLayoutMeio.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.tblLayoutMeio.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 5.0!))
        Me.tblLayoutMeio.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 10.0!))
        Me.tblLayoutMeio.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 120.0!))
        Me.tblLayoutMeio.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.tblLayoutMeio.Size = New System.Drawing.Size(487, 223)
        Me.tblLayoutMeio.TabIndex = 140
        '
        'pnlLinha
        '
        Me.pnlLinha.BackColor = System.Drawing.Color.DarkGray
        Me.pnlLinha.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlLinha.Location = New System.Drawing.Point(50, 53)
        Me.pnlLinha.Margin = New System.Windows.Forms.Padding(50, 3, 50, 3)
        Me.pnlLinha.Name = "pnlLinha"
        Me.pnlLinha.Size = New System.Drawing.Size(387, 1)
        Me.pnlLinha.TabIndex = 140
        '
        'imgIfood
        '
        Me.imgIfood.Dock = System.Windows.Forms.DockStyle.Fill
        Me.imgIfood.Image = My.Resources.Resources.ifood_bkg_transparent
        Me.imgIfood.Location = New System.Drawing.Point(3, 3)
        Me.imgIfood.Name = "imgIfood"
        Me.imgIfood.Size = New System.Drawing.Size(481, 44)
        Me.imgIfood.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.imgIfood.TabIndex = 141
        Me.imgIfood.TabStop = False
        '
        'pnlRodape
        '
        Me.pnlRodape.BackColor = System.Drawing.Color.LightGray
        Me.pnlRodape.Controls.Add(Me.lblDica)
        Me.pnlRodape.Controls.Add(Me.imgDica)
        Me.pnlRodape.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlRodape.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.pnlRodape.Location = New System.Drawing.Point(0, 185)
        Me.pnlRodape.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlRodape.Name = "pnlRodape"
        Me.pnlRodape.Size = New System.Drawing.Size(487, 38)
        Me.pnlRodape.TabIndex = 142
        '
        'lblDica
        '
        Me.lblDica.AutoSize = True
        Me.lblDica.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblDica.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblDica.Location = New System.Drawing.Point(46, 0)
        Me.lblDica.Name = "lblDica"
        Me.lblDica.Padding = New System.Windows.Forms.Padding(0, 10, 0, 0)
        Me.lblDica.Size = New System.Drawing.Size(157, 23)
        Me.lblDica.TabIndex = 1
        Me.lblDica.Text = "Escolha uma das opções acima."
        Me.lblDica.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'imgDica
        '
        Me.imgDica.Dock = System.Windows.Forms.DockStyle.Left
        Me.imgDica.Image = My.Resources.Resources.icon_info_26x27
        Me.imgDica.Location = New System.Drawing.Point(0, 0)
        Me.imgDica.Margin = New System.Windows.Forms.Padding(10, 3, 3, 3)
        Me.imgDica.Name = "imgDica"
        Me.imgDica.Size = New System.Drawing.Size(46, 38)
        Me.imgDica.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.imgDica.TabIndex = 0
        Me.imgDica.TabStop = False
        '
        'tblLayoutBotoes
        '
        Me.tblLayoutBotoes.ColumnCount = 6
        Me.tblLayoutBotoes.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tblLayoutBotoes.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tblLayoutBotoes.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tblLayoutBotoes.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tblLayoutBotoes.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tblLayoutBotoes.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tblLayoutBotoes.Controls.Add(Me.imgOpcaoTres, 3, 0)
        Me.tblLayoutBotoes.Controls.Add(Me.imgOpcaoQuatro, 4, 0)
        Me.tblLayoutBotoes.Controls.Add(Me.imgOpcaoDois, 2, 0)
        Me.tblLayoutBotoes.Controls.Add(Me.imgOpcaoUm, 1, 0)
        Me.tblLayoutBotoes.Dock = System.Windows.Forms.DockStyle.Top
        Me.tblLayoutBotoes.Location = New System.Drawing.Point(0, 65)
        Me.tblLayoutBotoes.Margin = New System.Windows.Forms.Padding(0)
        Me.tblLayoutBotoes.Name = "tblLayoutBotoes"
        Me.tblLayoutBotoes.RowCount = 1
        Me.tblLayoutBotoes.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblLayoutBotoes.Size = New System.Drawing.Size(487, 98)
        Me.tblLayoutBotoes.TabIndex = 143
        '
        'imgOpcaoTres
        '
        Me.imgOpcaoTres.Cursor = System.Windows.Forms.Cursors.Hand
        Me.imgOpcaoTres.Dock = System.Windows.Forms.DockStyle.Fill
        Me.imgOpcaoTres.Image = My.Resources.Resources.ifood_btnTres
        Me.imgOpcaoTres.Location = New System.Drawing.Point(243, 0)
        Me.imgOpcaoTres.Margin = New System.Windows.Forms.Padding(0)
        Me.imgOpcaoTres.Name = "imgOpcaoTres"
        Me.imgOpcaoTres.Size = New System.Drawing.Size(85, 98)
        Me.imgOpcaoTres.TabIndex = 3
        Me.imgOpcaoTres.TabStop = False
        '
        'imgOpcaoQuatro
        '
        Me.imgOpcaoQuatro.Cursor = System.Windows.Forms.Cursors.Hand
        Me.imgOpcaoQuatro.Dock = System.Windows.Forms.DockStyle.Fill
        Me.imgOpcaoQuatro.Image = My.Resources.Resources.ifood_btnQuatro
        Me.imgOpcaoQuatro.Location = New System.Drawing.Point(328, 0)
        Me.imgOpcaoQuatro.Margin = New System.Windows.Forms.Padding(0)
        Me.imgOpcaoQuatro.Name = "imgOpcaoQuatro"
        Me.imgOpcaoQuatro.Size = New System.Drawing.Size(85, 98)
        Me.imgOpcaoQuatro.TabIndex = 2
        Me.imgOpcaoQuatro.TabStop = False
        '
        'imgOpcaoDois
        '
        Me.imgOpcaoDois.Cursor = System.Windows.Forms.Cursors.Hand
        Me.imgOpcaoDois.Dock = System.Windows.Forms.DockStyle.Fill
        Me.imgOpcaoDois.Image = My.Resources.Resources.ifood_btnDois
        Me.imgOpcaoDois.Location = New System.Drawing.Point(158, 0)
        Me.imgOpcaoDois.Margin = New System.Windows.Forms.Padding(0)
        Me.imgOpcaoDois.Name = "imgOpcaoDois"
        Me.imgOpcaoDois.Size = New System.Drawing.Size(85, 98)
        Me.imgOpcaoDois.TabIndex = 1
        Me.imgOpcaoDois.TabStop = False
        '
        'imgOpcaoUm
        '
        Me.imgOpcaoUm.Cursor = System.Windows.Forms.Cursors.Hand
        Me.imgOpcaoUm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.imgOpcaoUm.Image = My.Resources.Resources.ifood_btnUm
        Me.imgOpcaoUm.Location = New System.Drawing.Point(73, 0)
        Me.imgOpcaoUm.Margin = New System.Windows.Forms.Padding(0)
        Me.imgOpcaoUm.Name = "imgOpcaoUm"
        Me.imgOpcaoUm.Size = New System.Drawing.Size(85, 98)
        Me.imgOpcaoUm.TabIndex = 0
        Me.imgOpcaoUm.TabStop = False
        '
        'tbllayoutPrincipal
        '
        Me.tbllayoutPrincipal.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.tbllayoutPrincipal.ColumnCount = 1
        Me.tbllayoutPrincipal.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tbllayoutPrincipal.Controls.Add(Me.barraTitulo, 0, 0)
        Me.tbllayoutPrincipal.Controls.Add(Me.tblLayoutMeio, 0, 1)
        Me.tbllayoutPrincipal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbllayoutPrincipal.Location = New System.Drawing.Point(0, 0)
        Me.tbllayoutPrincipal.Name = "tbllayoutPrincipal"
        Me.tbllayoutPrincipal.RowCount = 2
        Me.tbllayoutPrincipal.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 9.923664!))
        Me.tbllayoutPrincipal.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 90.07633!))
        Me.tbllayoutPrincipal.Size = New System.Drawing.Size(489, 263)
        Me.tbllayoutPrincipal.TabIndex = 141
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
        Me.barraTitulo.Location = New System.Drawing.Point(1, 1)
        Me.barraTitulo.Margin = New System.Windows.Forms.Padding(0)
        Me.barraTitulo.MinimumSize = New System.Drawing.Size(0, 38)
        Me.barraTitulo.Name = "barraTitulo"
        Me.barraTitulo.Padding = New System.Windows.Forms.Padding(1)
        Me.barraTitulo.Size = New System.Drawing.Size(487, 38)
        Me.barraTitulo.TabIndex = 140
        Me.barraTitulo.Titulo = "Gerenciamento Delivery > Funções iFood"
        Me.barraTitulo.TituloVideo = ""
        Me.barraTitulo.VisibleAjuda = Alrarel.BarraDeTitulo.ViewOptions.AWAYS
        Me.barraTitulo.VisibleFechar = True
        Me.barraTitulo.VisibleIcone = True
        Me.barraTitulo.VisibleMaximizar = False
        Me.barraTitulo.VisibleVideo = Alrarel.BarraDeTitulo.ViewOptions.NEVER
        '
        'frmSuperIntegradoraMenu
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(489, 263)
        Me.Controls.Add(Me.tbllayoutPrincipal)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmSuperIntegradoraMenu"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Gerenciamento Delivery > Funções iFood"
        Me.tblLayoutMeio.ResumeLayout(False)
        CType(Me.imgIfood, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlRodape.ResumeLayout(False)
        Me.pnlRodape.PerformLayout()
        CType(Me.imgDica, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tblLayoutBotoes.ResumeLayout(False)
        CType(Me.imgOpcaoTres, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgOpcaoQuatro, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgOpcaoDois, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgOpcaoUm, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbllayoutPrincipal.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tblLayoutMeio As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents pnlLinha As System.Windows.Forms.Panel
    Friend WithEvents imgIfood As System.Windows.Forms.PictureBox
    Friend WithEvents pnlRodape As System.Windows.Forms.Panel
    Friend WithEvents imgDica As System.Windows.Forms.PictureBox
    Friend WithEvents lblDica As System.Windows.Forms.Label
    Friend WithEvents tblLayoutBotoes As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents imgOpcaoUm As System.Windows.Forms.PictureBox
    Friend WithEvents imgOpcaoTres As System.Windows.Forms.PictureBox
    Friend WithEvents imgOpcaoQuatro As System.Windows.Forms.PictureBox
    Friend WithEvents imgOpcaoDois As System.Windows.Forms.PictureBox
    Friend WithEvents tbllayoutPrincipal As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents barraTitulo As Alrarel.BarraDeTitulo.BarraTitulo
End Class
End Namespace
