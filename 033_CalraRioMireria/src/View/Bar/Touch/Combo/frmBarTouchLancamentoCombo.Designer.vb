Namespace View.Bar.Touch.Combo
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBarTouchLancamentoCombo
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
        Me.barraTitulo = New Alrarel.BarraDeTitulo.BarraTitulo()
        Me.pnlMain = New System.Windows.Forms.Panel()
        Me.tblLayoutMain = New System.Windows.Forms.TableLayoutPanel()
        Me.pnlRodape = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.imgDica = New System.Windows.Forms.PictureBox()
        Me.btnContinuar = New System.Windows.Forms.Button()
        Me.btnVoltar = New System.Windows.Forms.Button()
        Me.lblDica = New System.Windows.Forms.Label()
        Me.pnlHead = New System.Windows.Forms.Panel()
        Me.tblPanelCabecalho = New System.Windows.Forms.TableLayoutPanel()
        Me.lblDescricaoCombo = New System.Windows.Forms.Label()
        Me.lblApartirDe = New System.Windows.Forms.Label()
        Me.pnlPassos = New System.Windows.Forms.Panel()
        Me.lblPassos = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.txtPesquisa = New System.Windows.Forms.TextBox()
        Me.lblEscolhaAsOpcoes = New System.Windows.Forms.Label()
        Me.pnlMain.SuspendLayout()
        Me.tblLayoutMain.SuspendLayout()
        Me.pnlRodape.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.imgDica, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlHead.SuspendLayout()
        Me.tblPanelCabecalho.SuspendLayout()
        Me.pnlPassos.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.barraTitulo.MinimumSize = New System.Drawing.Size(0, 38)
        Me.barraTitulo.Name = "barraTitulo"
        Me.barraTitulo.Padding = New System.Windows.Forms.Padding(1)
        Me.barraTitulo.Size = New System.Drawing.Size(800, 40)
        Me.barraTitulo.TabIndex = 137
        Me.barraTitulo.TabStop = False
        Me.barraTitulo.Titulo = "Monte seu combo"
        Me.barraTitulo.TituloVideo = ""
        Me.barraTitulo.VisibleAjuda = Alrarel.BarraDeTitulo.ViewOptions.Invisible
        Me.barraTitulo.VisibleFechar = True
        Me.barraTitulo.VisibleIcone = True
        Me.barraTitulo.VisibleMaximizar = False
        Me.barraTitulo.VisibleVideo = Alrarel.BarraDeTitulo.ViewOptions.Invisible
        '
        'pnlMain
        '
        Me.pnlMain.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlMain.Controls.Add(Me.tblLayoutMain)
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain.Location = New System.Drawing.Point(0, 40)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(800, 560)
        Me.pnlMain.TabIndex = 138
        '
        'tblLayoutMain
        '
        Me.tblLayoutMain.BackColor = System.Drawing.Color.White
        Me.tblLayoutMain.ColumnCount = 1
        Me.tblLayoutMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblLayoutMain.Controls.Add(Me.pnlRodape, 0, 3)
        Me.tblLayoutMain.Controls.Add(Me.pnlHead, 0, 0)
        Me.tblLayoutMain.Controls.Add(Me.Panel1, 0, 1)
        Me.tblLayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tblLayoutMain.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.tblLayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.tblLayoutMain.Name = "tblLayoutMain"
        Me.tblLayoutMain.RowCount = 4
        Me.tblLayoutMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.tblLayoutMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.tblLayoutMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblLayoutMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 39.0!))
        Me.tblLayoutMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tblLayoutMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tblLayoutMain.Size = New System.Drawing.Size(798, 558)
        Me.tblLayoutMain.TabIndex = 0
        '
        'pnlRodape
        '
        Me.pnlRodape.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.pnlRodape.Controls.Add(Me.TableLayoutPanel1)
        Me.pnlRodape.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlRodape.Location = New System.Drawing.Point(0, 519)
        Me.pnlRodape.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlRodape.Name = "pnlRodape"
        Me.pnlRodape.Padding = New System.Windows.Forms.Padding(3, 3, 4, 3)
        Me.pnlRodape.Size = New System.Drawing.Size(798, 39)
        Me.pnlRodape.TabIndex = 5
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 4
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Controls.Add(Me.imgDica, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnContinuar, 3, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnVoltar, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lblDica, 1, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(791, 33)
        Me.TableLayoutPanel1.TabIndex = 4
        '
        'imgDica
        '
        Me.imgDica.Dock = System.Windows.Forms.DockStyle.Fill
        Me.imgDica.Image = My.Resources.Resources.icon_info_26x27
        Me.imgDica.Location = New System.Drawing.Point(0, 0)
        Me.imgDica.Margin = New System.Windows.Forms.Padding(0)
        Me.imgDica.Name = "imgDica"
        Me.imgDica.Size = New System.Drawing.Size(30, 33)
        Me.imgDica.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.imgDica.TabIndex = 0
        Me.imgDica.TabStop = False
        '
        'btnContinuar
        '
        Me.btnContinuar.BackColor = System.Drawing.Color.SeaGreen
        Me.btnContinuar.FlatAppearance.BorderSize = 0
        Me.btnContinuar.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Green
        Me.btnContinuar.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Green
        Me.btnContinuar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnContinuar.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.btnContinuar.ForeColor = System.Drawing.Color.White
        Me.btnContinuar.Location = New System.Drawing.Point(672, 0)
        Me.btnContinuar.Margin = New System.Windows.Forms.Padding(0)
        Me.btnContinuar.Name = "btnContinuar"
        Me.btnContinuar.Size = New System.Drawing.Size(119, 32)
        Me.btnContinuar.TabIndex = 2
        Me.btnContinuar.TabStop = False
        Me.btnContinuar.Text = "F9 - Continuar"
        Me.btnContinuar.UseVisualStyleBackColor = False
        Me.btnContinuar.Visible = False
        '
        'btnVoltar
        '
        Me.btnVoltar.BackColor = System.Drawing.Color.OrangeRed
        Me.btnVoltar.FlatAppearance.BorderSize = 0
        Me.btnVoltar.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DarkRed
        Me.btnVoltar.FlatAppearance.MouseOverBackColor = System.Drawing.Color.DarkRed
        Me.btnVoltar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnVoltar.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.btnVoltar.ForeColor = System.Drawing.Color.White
        Me.btnVoltar.Location = New System.Drawing.Point(553, 0)
        Me.btnVoltar.Margin = New System.Windows.Forms.Padding(0)
        Me.btnVoltar.Name = "btnVoltar"
        Me.btnVoltar.Size = New System.Drawing.Size(119, 32)
        Me.btnVoltar.TabIndex = 3
        Me.btnVoltar.TabStop = False
        Me.btnVoltar.Text = "F5 - Voltar"
        Me.btnVoltar.UseVisualStyleBackColor = False
        Me.btnVoltar.Visible = False
        '
        'lblDica
        '
        Me.lblDica.AutoSize = True
        Me.lblDica.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblDica.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.lblDica.ForeColor = System.Drawing.Color.White
        Me.lblDica.Location = New System.Drawing.Point(33, 0)
        Me.lblDica.Name = "lblDica"
        Me.lblDica.Size = New System.Drawing.Size(517, 33)
        Me.lblDica.TabIndex = 1
        Me.lblDica.Text = "Escolha as opções desejadas, botão laranja indica que existe pendência de item obr" &
    "igatório."
        Me.lblDica.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlHead
        '
        Me.pnlHead.BackColor = System.Drawing.Color.White
        Me.pnlHead.Controls.Add(Me.tblPanelCabecalho)
        Me.pnlHead.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlHead.Location = New System.Drawing.Point(3, 3)
        Me.pnlHead.Name = "pnlHead"
        Me.pnlHead.Size = New System.Drawing.Size(792, 94)
        Me.pnlHead.TabIndex = 0
        '
        'tblPanelCabecalho
        '
        Me.tblPanelCabecalho.ColumnCount = 2
        Me.tblPanelCabecalho.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 80.30303!))
        Me.tblPanelCabecalho.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 19.69697!))
        Me.tblPanelCabecalho.Controls.Add(Me.lblDescricaoCombo, 0, 0)
        Me.tblPanelCabecalho.Controls.Add(Me.lblApartirDe, 0, 1)
        Me.tblPanelCabecalho.Controls.Add(Me.pnlPassos, 1, 0)
        Me.tblPanelCabecalho.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tblPanelCabecalho.Location = New System.Drawing.Point(0, 0)
        Me.tblPanelCabecalho.Margin = New System.Windows.Forms.Padding(2)
        Me.tblPanelCabecalho.Name = "tblPanelCabecalho"
        Me.tblPanelCabecalho.RowCount = 2
        Me.tblPanelCabecalho.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 70.0!))
        Me.tblPanelCabecalho.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 30.0!))
        Me.tblPanelCabecalho.Size = New System.Drawing.Size(792, 94)
        Me.tblPanelCabecalho.TabIndex = 5
        '
        'lblDescricaoCombo
        '
        Me.lblDescricaoCombo.AutoEllipsis = True
        Me.lblDescricaoCombo.AutoSize = True
        Me.lblDescricaoCombo.BackColor = System.Drawing.Color.Transparent
        Me.lblDescricaoCombo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblDescricaoCombo.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Bold)
        Me.lblDescricaoCombo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(112, Byte), Integer), CType(CType(112, Byte), Integer), CType(CType(112, Byte), Integer))
        Me.lblDescricaoCombo.Location = New System.Drawing.Point(3, 0)
        Me.lblDescricaoCombo.Name = "lblDescricaoCombo"
        Me.lblDescricaoCombo.Size = New System.Drawing.Size(630, 65)
        Me.lblDescricaoCombo.TabIndex = 1
        Me.lblDescricaoCombo.Text = "Descrição combo"
        Me.lblDescricaoCombo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblApartirDe
        '
        Me.lblApartirDe.AutoSize = True
        Me.lblApartirDe.BackColor = System.Drawing.Color.Transparent
        Me.lblApartirDe.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblApartirDe.Font = New System.Drawing.Font("Tahoma", 14.0!)
        Me.lblApartirDe.ForeColor = System.Drawing.Color.FromArgb(CType(CType(112, Byte), Integer), CType(CType(112, Byte), Integer), CType(CType(112, Byte), Integer))
        Me.lblApartirDe.Location = New System.Drawing.Point(3, 65)
        Me.lblApartirDe.Name = "lblApartirDe"
        Me.lblApartirDe.Size = New System.Drawing.Size(630, 29)
        Me.lblApartirDe.TabIndex = 2
        Me.lblApartirDe.Text = "A partir de R$ 0,00"
        Me.lblApartirDe.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlPassos
        '
        Me.pnlPassos.Controls.Add(Me.lblPassos)
        Me.pnlPassos.Controls.Add(Me.PictureBox1)
        Me.pnlPassos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlPassos.Location = New System.Drawing.Point(636, 0)
        Me.pnlPassos.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlPassos.Name = "pnlPassos"
        Me.tblPanelCabecalho.SetRowSpan(Me.pnlPassos, 2)
        Me.pnlPassos.Size = New System.Drawing.Size(156, 94)
        Me.pnlPassos.TabIndex = 3
        '
        'lblPassos
        '
        Me.lblPassos.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblPassos.AutoSize = True
        Me.lblPassos.BackColor = System.Drawing.Color.FromArgb(CType(CType(112, Byte), Integer), CType(CType(112, Byte), Integer), CType(CType(112, Byte), Integer))
        Me.lblPassos.Font = New System.Drawing.Font("Tahoma", 14.0!)
        Me.lblPassos.ForeColor = System.Drawing.Color.White
        Me.lblPassos.Location = New System.Drawing.Point(20, 34)
        Me.lblPassos.Name = "lblPassos"
        Me.lblPassos.Size = New System.Drawing.Size(115, 23)
        Me.lblPassos.TabIndex = 4
        Me.lblPassos.Text = "Passo 1 de 3"
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox1.Image = My.Resources.Resources.RetanguloArredondado_Cinza
        Me.PictureBox1.Location = New System.Drawing.Point(10, 27)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(137, 40)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox1.TabIndex = 3
        Me.PictureBox1.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Black
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 100)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Padding = New System.Windows.Forms.Padding(1)
        Me.Panel1.Size = New System.Drawing.Size(798, 40)
        Me.Panel1.TabIndex = 1
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(112, Byte), Integer), CType(CType(112, Byte), Integer), CType(CType(112, Byte), Integer))
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.PictureBox2)
        Me.Panel2.Controls.Add(Me.txtPesquisa)
        Me.Panel2.Controls.Add(Me.lblEscolhaAsOpcoes)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(1, 1)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(796, 38)
        Me.Panel2.TabIndex = 2
        '
        'PictureBox2
        '
        Me.PictureBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox2.Image = My.Resources.Resources.LupaBranca
        Me.PictureBox2.Location = New System.Drawing.Point(458, 8)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(21, 22)
        Me.PictureBox2.TabIndex = 7
        Me.PictureBox2.TabStop = False
        '
        'txtPesquisa
        '
        Me.txtPesquisa.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPesquisa.ForeColor = System.Drawing.SystemColors.InactiveCaption
        Me.txtPesquisa.Location = New System.Drawing.Point(479, 8)
        Me.txtPesquisa.Name = "txtPesquisa"
        Me.txtPesquisa.Size = New System.Drawing.Size(306, 21)
        Me.txtPesquisa.TabIndex = 6
        Me.txtPesquisa.TabStop = False
        Me.txtPesquisa.Text = "Digite uma palavra para pesquisar"
        '
        'lblEscolhaAsOpcoes
        '
        Me.lblEscolhaAsOpcoes.AutoSize = True
        Me.lblEscolhaAsOpcoes.BackColor = System.Drawing.Color.FromArgb(CType(CType(112, Byte), Integer), CType(CType(112, Byte), Integer), CType(CType(112, Byte), Integer))
        Me.lblEscolhaAsOpcoes.Font = New System.Drawing.Font("Tahoma", 14.0!)
        Me.lblEscolhaAsOpcoes.ForeColor = System.Drawing.Color.White
        Me.lblEscolhaAsOpcoes.Location = New System.Drawing.Point(11, 6)
        Me.lblEscolhaAsOpcoes.Name = "lblEscolhaAsOpcoes"
        Me.lblEscolhaAsOpcoes.Size = New System.Drawing.Size(161, 23)
        Me.lblEscolhaAsOpcoes.TabIndex = 5
        Me.lblEscolhaAsOpcoes.Text = "Escolha as opções"
        '
        'frmBarTouchLancamentoCombo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 600)
        Me.Controls.Add(Me.pnlMain)
        Me.Controls.Add(Me.barraTitulo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.Name = "frmBarTouchLancamentoCombo"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmBarTouchLancamentoCombo"
        Me.pnlMain.ResumeLayout(False)
        Me.tblLayoutMain.ResumeLayout(False)
        Me.pnlRodape.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.imgDica, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlHead.ResumeLayout(False)
        Me.tblPanelCabecalho.ResumeLayout(False)
        Me.tblPanelCabecalho.PerformLayout()
        Me.pnlPassos.ResumeLayout(False)
        Me.pnlPassos.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents barraTitulo As Alrarel.BarraDeTitulo.BarraTitulo
    Friend WithEvents pnlMain As Panel
    Friend WithEvents tblLayoutMain As TableLayoutPanel
    Friend WithEvents pnlHead As Panel
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents lblApartirDe As Label
    Friend WithEvents lblDescricaoCombo As Label
    Friend WithEvents lblPassos As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Panel2 As Panel
    Friend WithEvents lblEscolhaAsOpcoes As Label
    Friend WithEvents txtPesquisa As TextBox
    Friend WithEvents PictureBox2 As PictureBox
    Friend WithEvents pnlRodape As Panel
    Friend WithEvents btnVoltar As Button
    Friend WithEvents btnContinuar As Button
    Friend WithEvents lblDica As Label
    Friend WithEvents imgDica As PictureBox
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents tblPanelCabecalho As TableLayoutPanel
    Friend WithEvents pnlPassos As Panel
End Class
End Namespace
