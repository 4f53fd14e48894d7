Namespace Delivery.IfoodSuperIntegradoras
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSuperIntegradoraDetalhesLoja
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
    'Ele pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.tbllayoutPrincipal = New System.Windows.Forms.TableLayoutPanel()
        Me.barraTitulo = New Alrarel.BarraDeTitulo.BarraTitulo()
        Me.tblLayoutMeio = New System.Windows.Forms.TableLayoutPanel()
        Me.pnlLinha = New System.Windows.Forms.Panel()
        Me.pnlRodape = New System.Windows.Forms.Panel()
        Me.GroupBoxComBorda1 = New GroupBoxComBorda()
        Me.lblStatusVermelho = New System.Windows.Forms.Label()
        Me.imgStatusVerde = New System.Windows.Forms.PictureBox()
        Me.lblStatusCinza = New System.Windows.Forms.Label()
        Me.imgStatusAmarelo = New System.Windows.Forms.PictureBox()
        Me.lblStatusAmarelo = New System.Windows.Forms.Label()
        Me.imgStatusCinza = New System.Windows.Forms.PictureBox()
        Me.lblStatusVerde = New System.Windows.Forms.Label()
        Me.imgStatusVermelho = New System.Windows.Forms.PictureBox()
        Me.tblLayoutCabecalho = New System.Windows.Forms.TableLayoutPanel()
        Me.imgIfood = New System.Windows.Forms.PictureBox()
        Me.lblDetalhesLoja = New System.Windows.Forms.Label()
        Me.tblLayoutDados = New System.Windows.Forms.TableLayoutPanel()
        Me.lblLoja = New System.Windows.Forms.Label()
        Me.lblRazaoSocial = New System.Windows.Forms.Label()
        Me.lblEndereco = New System.Windows.Forms.Label()
        Me.lblStatusLoja = New System.Windows.Forms.Label()
        Me.lblLojaValue = New System.Windows.Forms.Label()
        Me.lblRazaoSocialValue = New System.Windows.Forms.Label()
        Me.lblEnderecoValue = New System.Windows.Forms.Label()
        Me.lblCidadeUFValue = New System.Windows.Forms.Label()
        Me.lblCEPValue = New System.Windows.Forms.Label()
        Me.lblStatusLojaValue = New System.Windows.Forms.Label()
        Me.lblDescricaoStatusLojaValue = New System.Windows.Forms.Label()
        Me.lblDiaDaSemanaHorarioValue = New System.Windows.Forms.Label()
        Me.lblEmPausaProgramada = New System.Windows.Forms.Label()
        Me.lblOutrasPausas = New System.Windows.Forms.Label()
        Me.lblNumeroPausasValue = New System.Windows.Forms.Label()
        Me.pnlStatus = New System.Windows.Forms.Panel()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.imgStatus = New System.Windows.Forms.PictureBox()
        Me.imgStatusLojaOK = New System.Windows.Forms.PictureBox()
        Me.imgStatusDescricaoOK = New System.Windows.Forms.PictureBox()
        Me.txtPausasProgramadas = New System.Windows.Forms.TextBox()
        Me.tbllayoutPrincipal.SuspendLayout()
        Me.tblLayoutMeio.SuspendLayout()
        Me.pnlRodape.SuspendLayout()
        Me.GroupBoxComBorda1.SuspendLayout()
        CType(Me.imgStatusVerde, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgStatusAmarelo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgStatusCinza, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgStatusVermelho, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tblLayoutCabecalho.SuspendLayout()
        CType(Me.imgIfood, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tblLayoutDados.SuspendLayout()
        Me.pnlStatus.SuspendLayout()
        CType(Me.imgStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgStatusLojaOK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgStatusDescricaoOK, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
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
        Me.tbllayoutPrincipal.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 4.480652!))
        Me.tbllayoutPrincipal.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 95.51935!))
        Me.tbllayoutPrincipal.Size = New System.Drawing.Size(716, 492)
        Me.tbllayoutPrincipal.TabIndex = 142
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
        Me.barraTitulo.Size = New System.Drawing.Size(714, 38)
        Me.barraTitulo.TabIndex = 140
        Me.barraTitulo.Titulo = "Gerenciamento Delivery > Funções iFood"
        Me.barraTitulo.TituloVideo = ""
        Me.barraTitulo.VisibleAjuda = Alrarel.BarraDeTitulo.ViewOptions.Hidden
        Me.barraTitulo.VisibleFechar = True
        Me.barraTitulo.VisibleIcone = True
        Me.barraTitulo.VisibleMaximizar = False
        Me.barraTitulo.VisibleVideo = Alrarel.BarraDeTitulo.ViewOptions.Visible
        '
        'tblLayoutMeio
        '
        Me.tblLayoutMeio.BackColor = System.Drawing.Color.White
        Me.tblLayoutMeio.ColumnCount = 1
        Me.tblLayoutMeio.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblLayoutMeio.Controls.Add(Me.pnlLinha, 0, 1)
        Me.tblLayoutMeio.Controls.Add(Me.pnlRodape, 0, 3)
        Me.tblLayoutMeio.Controls.Add(Me.tblLayoutCabecalho, 0, 0)
        Me.tblLayoutMeio.Controls.Add(Me.tblLayoutDados, 0, 2)
        Me.tblLayoutMeio.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.tblLayoutMeio.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.tblLayoutMeio.Location = New System.Drawing.Point(1, 39)
        Me.tblLayoutMeio.Margin = New System.Windows.Forms.Padding(0)
        Me.tblLayoutMeio.Name = "tblLayoutMeio"
        Me.tblLayoutMeio.RowCount = 4
        Me.tblLayoutMeio.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.tblLayoutMeio.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 5.0!))
        Me.tblLayoutMeio.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblLayoutMeio.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 120.0!))
        Me.tblLayoutMeio.Size = New System.Drawing.Size(714, 452)
        Me.tblLayoutMeio.TabIndex = 140
        '
        'pnlLinha
        '
        Me.pnlLinha.BackColor = System.Drawing.Color.DarkGray
        Me.pnlLinha.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlLinha.Location = New System.Drawing.Point(0, 42)
        Me.pnlLinha.Margin = New System.Windows.Forms.Padding(0, 2, 0, 2)
        Me.pnlLinha.Name = "pnlLinha"
        Me.pnlLinha.Size = New System.Drawing.Size(714, 1)
        Me.pnlLinha.TabIndex = 140
        '
        'pnlRodape
        '
        Me.pnlRodape.BackColor = System.Drawing.Color.LightGray
        Me.pnlRodape.Controls.Add(Me.GroupBoxComBorda1)
        Me.pnlRodape.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlRodape.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.pnlRodape.Location = New System.Drawing.Point(0, 332)
        Me.pnlRodape.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlRodape.Name = "pnlRodape"
        Me.pnlRodape.Size = New System.Drawing.Size(714, 120)
        Me.pnlRodape.TabIndex = 142
        '
        'GroupBoxComBorda1
        '
        Me.GroupBoxComBorda1.Controls.Add(Me.lblStatusVermelho)
        Me.GroupBoxComBorda1.Controls.Add(Me.imgStatusVerde)
        Me.GroupBoxComBorda1.Controls.Add(Me.lblStatusCinza)
        Me.GroupBoxComBorda1.Controls.Add(Me.imgStatusAmarelo)
        Me.GroupBoxComBorda1.Controls.Add(Me.lblStatusAmarelo)
        Me.GroupBoxComBorda1.Controls.Add(Me.imgStatusCinza)
        Me.GroupBoxComBorda1.Controls.Add(Me.lblStatusVerde)
        Me.GroupBoxComBorda1.Controls.Add(Me.imgStatusVermelho)
        Me.GroupBoxComBorda1.CorDaBorda = System.Drawing.Color.DarkGray
        Me.GroupBoxComBorda1.CorDeFundoDoTitulo = System.Drawing.Color.LightGray
        Me.GroupBoxComBorda1.Location = New System.Drawing.Point(4, 8)
        Me.GroupBoxComBorda1.Name = "GroupBoxComBorda1"
        Me.GroupBoxComBorda1.Size = New System.Drawing.Size(703, 106)
        Me.GroupBoxComBorda1.TabIndex = 1
        Me.GroupBoxComBorda1.TabStop = False
        Me.GroupBoxComBorda1.Text = "Status"
        '
        'lblStatusVermelho
        '
        Me.lblStatusVermelho.AutoSize = True
        Me.lblStatusVermelho.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblStatusVermelho.Location = New System.Drawing.Point(36, 87)
        Me.lblStatusVermelho.Name = "lblStatusVermelho"
        Me.lblStatusVermelho.Size = New System.Drawing.Size(436, 13)
        Me.lblStatusVermelho.TabIndex = 9
        Me.lblStatusVermelho.Text = "Indica que a loja está fechada por algum motivo não esperado. Requer uma ação da " & _
    "loja."
        '
        'imgStatusVerde
        '
        Me.imgStatusVerde.Image = Global.CalraRio.Mireria.My.Resources.Resources.led_circle_green_low
        Me.imgStatusVerde.Location = New System.Drawing.Point(10, 14)
        Me.imgStatusVerde.Margin = New System.Windows.Forms.Padding(10, 3, 3, 3)
        Me.imgStatusVerde.Name = "imgStatusVerde"
        Me.imgStatusVerde.Size = New System.Drawing.Size(20, 20)
        Me.imgStatusVerde.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgStatusVerde.TabIndex = 2
        Me.imgStatusVerde.TabStop = False
        '
        'lblStatusCinza
        '
        Me.lblStatusCinza.AutoSize = True
        Me.lblStatusCinza.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblStatusCinza.Location = New System.Drawing.Point(36, 64)
        Me.lblStatusCinza.Name = "lblStatusCinza"
        Me.lblStatusCinza.Size = New System.Drawing.Size(651, 13)
        Me.lblStatusCinza.TabIndex = 8
        Me.lblStatusCinza.Text = "Indica que a loja está fechada conforme esperado, como em casos de ""fora do horár" & _
    "io de funcionamento"" ou ""em pausa programada""."
        '
        'imgStatusAmarelo
        '
        Me.imgStatusAmarelo.Image = Global.CalraRio.Mireria.My.Resources.Resources.led_circle_yellow_low
        Me.imgStatusAmarelo.Location = New System.Drawing.Point(10, 37)
        Me.imgStatusAmarelo.Margin = New System.Windows.Forms.Padding(10, 3, 3, 3)
        Me.imgStatusAmarelo.Name = "imgStatusAmarelo"
        Me.imgStatusAmarelo.Size = New System.Drawing.Size(20, 20)
        Me.imgStatusAmarelo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgStatusAmarelo.TabIndex = 3
        Me.imgStatusAmarelo.TabStop = False
        '
        'lblStatusAmarelo
        '
        Me.lblStatusAmarelo.AutoSize = True
        Me.lblStatusAmarelo.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblStatusAmarelo.Location = New System.Drawing.Point(36, 41)
        Me.lblStatusAmarelo.Name = "lblStatusAmarelo"
        Me.lblStatusAmarelo.Size = New System.Drawing.Size(453, 13)
        Me.lblStatusAmarelo.TabIndex = 7
        Me.lblStatusAmarelo.Text = "Indica que a loja está online, mas podem haver restrições como redução de área de" & _
    " entrega."
        '
        'imgStatusCinza
        '
        Me.imgStatusCinza.Image = Global.CalraRio.Mireria.My.Resources.Resources.led_circle_grey_low
        Me.imgStatusCinza.Location = New System.Drawing.Point(10, 60)
        Me.imgStatusCinza.Margin = New System.Windows.Forms.Padding(10, 3, 3, 3)
        Me.imgStatusCinza.Name = "imgStatusCinza"
        Me.imgStatusCinza.Size = New System.Drawing.Size(20, 20)
        Me.imgStatusCinza.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgStatusCinza.TabIndex = 4
        Me.imgStatusCinza.TabStop = False
        '
        'lblStatusVerde
        '
        Me.lblStatusVerde.AutoSize = True
        Me.lblStatusVerde.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblStatusVerde.Location = New System.Drawing.Point(36, 18)
        Me.lblStatusVerde.Name = "lblStatusVerde"
        Me.lblStatusVerde.Size = New System.Drawing.Size(145, 13)
        Me.lblStatusVerde.TabIndex = 6
        Me.lblStatusVerde.Text = "Indica que a loja está online."
        '
        'imgStatusVermelho
        '
        Me.imgStatusVermelho.Image = Global.CalraRio.Mireria.My.Resources.Resources.led_circle_red_low
        Me.imgStatusVermelho.Location = New System.Drawing.Point(10, 83)
        Me.imgStatusVermelho.Margin = New System.Windows.Forms.Padding(10, 3, 3, 3)
        Me.imgStatusVermelho.Name = "imgStatusVermelho"
        Me.imgStatusVermelho.Size = New System.Drawing.Size(20, 20)
        Me.imgStatusVermelho.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgStatusVermelho.TabIndex = 5
        Me.imgStatusVermelho.TabStop = False
        '
        'tblLayoutCabecalho
        '
        Me.tblLayoutCabecalho.ColumnCount = 2
        Me.tblLayoutCabecalho.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 11.3354!))
        Me.tblLayoutCabecalho.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 88.6646!))
        Me.tblLayoutCabecalho.Controls.Add(Me.imgIfood, 0, 0)
        Me.tblLayoutCabecalho.Controls.Add(Me.lblDetalhesLoja, 1, 0)
        Me.tblLayoutCabecalho.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tblLayoutCabecalho.Location = New System.Drawing.Point(3, 3)
        Me.tblLayoutCabecalho.Name = "tblLayoutCabecalho"
        Me.tblLayoutCabecalho.RowCount = 1
        Me.tblLayoutCabecalho.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tblLayoutCabecalho.Size = New System.Drawing.Size(708, 34)
        Me.tblLayoutCabecalho.TabIndex = 143
        '
        'imgIfood
        '
        Me.imgIfood.Dock = System.Windows.Forms.DockStyle.Fill
        Me.imgIfood.Image = Global.CalraRio.Mireria.My.Resources.Resources.ifood_bkg_transparent
        Me.imgIfood.Location = New System.Drawing.Point(0, 0)
        Me.imgIfood.Margin = New System.Windows.Forms.Padding(0)
        Me.imgIfood.Name = "imgIfood"
        Me.imgIfood.Size = New System.Drawing.Size(80, 34)
        Me.imgIfood.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.imgIfood.TabIndex = 142
        Me.imgIfood.TabStop = False
        '
        'lblDetalhesLoja
        '
        Me.lblDetalhesLoja.AutoSize = True
        Me.lblDetalhesLoja.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblDetalhesLoja.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Bold)
        Me.lblDetalhesLoja.Location = New System.Drawing.Point(83, 0)
        Me.lblDetalhesLoja.Name = "lblDetalhesLoja"
        Me.lblDetalhesLoja.Size = New System.Drawing.Size(622, 34)
        Me.lblDetalhesLoja.TabIndex = 143
        Me.lblDetalhesLoja.Text = "Detalhes da Loja"
        Me.lblDetalhesLoja.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tblLayoutDados
        '
        Me.tblLayoutDados.ColumnCount = 7
        Me.tblLayoutDados.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 10.0!))
        Me.tblLayoutDados.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 90.0!))
        Me.tblLayoutDados.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tblLayoutDados.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblLayoutDados.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 174.0!))
        Me.tblLayoutDados.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.tblLayoutDados.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 10.0!))
        Me.tblLayoutDados.Controls.Add(Me.lblLoja, 1, 1)
        Me.tblLayoutDados.Controls.Add(Me.lblRazaoSocial, 1, 3)
        Me.tblLayoutDados.Controls.Add(Me.lblEndereco, 1, 5)
        Me.tblLayoutDados.Controls.Add(Me.lblStatusLoja, 1, 9)
        Me.tblLayoutDados.Controls.Add(Me.lblLojaValue, 3, 1)
        Me.tblLayoutDados.Controls.Add(Me.lblRazaoSocialValue, 3, 3)
        Me.tblLayoutDados.Controls.Add(Me.lblEnderecoValue, 3, 5)
        Me.tblLayoutDados.Controls.Add(Me.lblCidadeUFValue, 3, 6)
        Me.tblLayoutDados.Controls.Add(Me.lblCEPValue, 3, 7)
        Me.tblLayoutDados.Controls.Add(Me.lblStatusLojaValue, 3, 9)
        Me.tblLayoutDados.Controls.Add(Me.lblDescricaoStatusLojaValue, 3, 10)
        Me.tblLayoutDados.Controls.Add(Me.lblDiaDaSemanaHorarioValue, 3, 11)
        Me.tblLayoutDados.Controls.Add(Me.lblEmPausaProgramada, 3, 13)
        Me.tblLayoutDados.Controls.Add(Me.lblOutrasPausas, 4, 13)
        Me.tblLayoutDados.Controls.Add(Me.lblNumeroPausasValue, 4, 14)
        Me.tblLayoutDados.Controls.Add(Me.pnlStatus, 5, 1)
        Me.tblLayoutDados.Controls.Add(Me.imgStatusLojaOK, 2, 9)
        Me.tblLayoutDados.Controls.Add(Me.imgStatusDescricaoOK, 2, 10)
        Me.tblLayoutDados.Controls.Add(Me.txtPausasProgramadas, 3, 14)
        Me.tblLayoutDados.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tblLayoutDados.Location = New System.Drawing.Point(3, 45)
        Me.tblLayoutDados.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.tblLayoutDados.Name = "tblLayoutDados"
        Me.tblLayoutDados.RowCount = 15
        Me.tblLayoutDados.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 15.0!))
        Me.tblLayoutDados.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tblLayoutDados.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 15.0!))
        Me.tblLayoutDados.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tblLayoutDados.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 15.0!))
        Me.tblLayoutDados.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tblLayoutDados.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tblLayoutDados.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tblLayoutDados.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 15.0!))
        Me.tblLayoutDados.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tblLayoutDados.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tblLayoutDados.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tblLayoutDados.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tblLayoutDados.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tblLayoutDados.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tblLayoutDados.Size = New System.Drawing.Size(708, 287)
        Me.tblLayoutDados.TabIndex = 144
        '
        'lblLoja
        '
        Me.lblLoja.AutoSize = True
        Me.lblLoja.Location = New System.Drawing.Point(13, 15)
        Me.lblLoja.Name = "lblLoja"
        Me.lblLoja.Size = New System.Drawing.Size(31, 13)
        Me.lblLoja.TabIndex = 0
        Me.lblLoja.Text = "Loja:"
        '
        'lblRazaoSocial
        '
        Me.lblRazaoSocial.AutoSize = True
        Me.lblRazaoSocial.Location = New System.Drawing.Point(13, 50)
        Me.lblRazaoSocial.Name = "lblRazaoSocial"
        Me.lblRazaoSocial.Size = New System.Drawing.Size(71, 13)
        Me.lblRazaoSocial.TabIndex = 1
        Me.lblRazaoSocial.Text = "Razão Social:"
        '
        'lblEndereco
        '
        Me.lblEndereco.AutoSize = True
        Me.lblEndereco.Location = New System.Drawing.Point(13, 85)
        Me.lblEndereco.Name = "lblEndereco"
        Me.lblEndereco.Size = New System.Drawing.Size(56, 13)
        Me.lblEndereco.TabIndex = 2
        Me.lblEndereco.Text = "Endereço:"
        '
        'lblStatusLoja
        '
        Me.lblStatusLoja.AutoSize = True
        Me.lblStatusLoja.Location = New System.Drawing.Point(13, 160)
        Me.lblStatusLoja.Name = "lblStatusLoja"
        Me.lblStatusLoja.Size = New System.Drawing.Size(77, 13)
        Me.lblStatusLoja.TabIndex = 3
        Me.lblStatusLoja.Text = "Status da loja:"
        '
        'lblLojaValue
        '
        Me.lblLojaValue.AutoSize = True
        Me.lblLojaValue.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblLojaValue.Location = New System.Drawing.Point(133, 15)
        Me.lblLojaValue.Name = "lblLojaValue"
        Me.lblLojaValue.Size = New System.Drawing.Size(83, 13)
        Me.lblLojaValue.TabIndex = 4
        Me.lblLojaValue.Text = "Nome da Loja"
        '
        'lblRazaoSocialValue
        '
        Me.lblRazaoSocialValue.AutoSize = True
        Me.lblRazaoSocialValue.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblRazaoSocialValue.Location = New System.Drawing.Point(133, 50)
        Me.lblRazaoSocialValue.Name = "lblRazaoSocialValue"
        Me.lblRazaoSocialValue.Size = New System.Drawing.Size(122, 13)
        Me.lblRazaoSocialValue.TabIndex = 5
        Me.lblRazaoSocialValue.Text = "Razão Social da Loja"
        '
        'lblEnderecoValue
        '
        Me.lblEnderecoValue.AutoSize = True
        Me.lblEnderecoValue.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblEnderecoValue.Location = New System.Drawing.Point(133, 85)
        Me.lblEnderecoValue.Name = "lblEnderecoValue"
        Me.lblEnderecoValue.Size = New System.Drawing.Size(124, 13)
        Me.lblEnderecoValue.TabIndex = 6
        Me.lblEnderecoValue.Text = "Rua, numero - Bairro"
        '
        'lblCidadeUFValue
        '
        Me.lblCidadeUFValue.AutoSize = True
        Me.lblCidadeUFValue.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblCidadeUFValue.Location = New System.Drawing.Point(133, 105)
        Me.lblCidadeUFValue.Name = "lblCidadeUFValue"
        Me.lblCidadeUFValue.Size = New System.Drawing.Size(70, 13)
        Me.lblCidadeUFValue.TabIndex = 7
        Me.lblCidadeUFValue.Text = "Cidade - UF"
        '
        'lblCEPValue
        '
        Me.lblCEPValue.AutoSize = True
        Me.lblCEPValue.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblCEPValue.Location = New System.Drawing.Point(133, 125)
        Me.lblCEPValue.Name = "lblCEPValue"
        Me.lblCEPValue.Size = New System.Drawing.Size(27, 13)
        Me.lblCEPValue.TabIndex = 8
        Me.lblCEPValue.Text = "CEP"
        '
        'lblStatusLojaValue
        '
        Me.lblStatusLojaValue.AutoSize = True
        Me.lblStatusLojaValue.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblStatusLojaValue.Location = New System.Drawing.Point(133, 160)
        Me.lblStatusLojaValue.Name = "lblStatusLojaValue"
        Me.lblStatusLojaValue.Size = New System.Drawing.Size(88, 13)
        Me.lblStatusLojaValue.TabIndex = 9
        Me.lblStatusLojaValue.Text = "Status da Loja"
        '
        'lblDescricaoStatusLojaValue
        '
        Me.lblDescricaoStatusLojaValue.AutoSize = True
        Me.lblDescricaoStatusLojaValue.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblDescricaoStatusLojaValue.Location = New System.Drawing.Point(133, 180)
        Me.lblDescricaoStatusLojaValue.Name = "lblDescricaoStatusLojaValue"
        Me.lblDescricaoStatusLojaValue.Size = New System.Drawing.Size(163, 13)
        Me.lblDescricaoStatusLojaValue.TabIndex = 10
        Me.lblDescricaoStatusLojaValue.Text = "Descrição do Status da Loja"
        '
        'lblDiaDaSemanaHorarioValue
        '
        Me.lblDiaDaSemanaHorarioValue.AutoSize = True
        Me.lblDiaDaSemanaHorarioValue.Location = New System.Drawing.Point(133, 200)
        Me.lblDiaDaSemanaHorarioValue.Name = "lblDiaDaSemanaHorarioValue"
        Me.lblDiaDaSemanaHorarioValue.Size = New System.Drawing.Size(192, 13)
        Me.lblDiaDaSemanaHorarioValue.TabIndex = 11
        Me.lblDiaDaSemanaHorarioValue.Text = "Dia da semana, horário funcionamento"
        '
        'lblEmPausaProgramada
        '
        Me.lblEmPausaProgramada.AutoSize = True
        Me.lblEmPausaProgramada.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblEmPausaProgramada.Location = New System.Drawing.Point(133, 240)
        Me.lblEmPausaProgramada.Name = "lblEmPausaProgramada"
        Me.lblEmPausaProgramada.Size = New System.Drawing.Size(224, 13)
        Me.lblEmPausaProgramada.TabIndex = 12
        Me.lblEmPausaProgramada.Text = "Em Pausa programada (mais próxima)"
        '
        'lblOutrasPausas
        '
        Me.lblOutrasPausas.AutoSize = True
        Me.lblOutrasPausas.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblOutrasPausas.Location = New System.Drawing.Point(477, 240)
        Me.lblOutrasPausas.Name = "lblOutrasPausas"
        Me.lblOutrasPausas.Size = New System.Drawing.Size(167, 13)
        Me.lblOutrasPausas.TabIndex = 13
        Me.lblOutrasPausas.Text = "Outras Pausas programadas"
        '
        'lblNumeroPausasValue
        '
        Me.lblNumeroPausasValue.AutoSize = True
        Me.lblNumeroPausasValue.Location = New System.Drawing.Point(477, 260)
        Me.lblNumeroPausasValue.Name = "lblNumeroPausasValue"
        Me.lblNumeroPausasValue.Size = New System.Drawing.Size(96, 13)
        Me.lblNumeroPausasValue.TabIndex = 14
        Me.lblNumeroPausasValue.Text = "Número de pausas"
        '
        'pnlStatus
        '
        Me.pnlStatus.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlStatus.Controls.Add(Me.lblStatus)
        Me.pnlStatus.Controls.Add(Me.imgStatus)
        Me.pnlStatus.Location = New System.Drawing.Point(648, 15)
        Me.pnlStatus.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlStatus.Name = "pnlStatus"
        Me.pnlStatus.Padding = New System.Windows.Forms.Padding(8, 0, 8, 0)
        Me.tblLayoutDados.SetRowSpan(Me.pnlStatus, 3)
        Me.pnlStatus.Size = New System.Drawing.Size(50, 55)
        Me.pnlStatus.TabIndex = 15
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblStatus.Location = New System.Drawing.Point(8, 0)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(38, 13)
        Me.lblStatus.TabIndex = 16
        Me.lblStatus.Text = "Status"
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'imgStatus
        '
        Me.imgStatus.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.imgStatus.Image = Global.CalraRio.Mireria.My.Resources.Resources.led_circle_green_low
        Me.imgStatus.Location = New System.Drawing.Point(8, 16)
        Me.imgStatus.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.imgStatus.Name = "imgStatus"
        Me.imgStatus.Size = New System.Drawing.Size(32, 37)
        Me.imgStatus.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.imgStatus.TabIndex = 1
        Me.imgStatus.TabStop = False
        '
        'imgStatusLojaOK
        '
        Me.imgStatusLojaOK.Dock = System.Windows.Forms.DockStyle.Right
        Me.imgStatusLojaOK.Image = Global.CalraRio.Mireria.My.Resources.Resources.selecionar
        Me.imgStatusLojaOK.Location = New System.Drawing.Point(114, 160)
        Me.imgStatusLojaOK.Margin = New System.Windows.Forms.Padding(0)
        Me.imgStatusLojaOK.Name = "imgStatusLojaOK"
        Me.imgStatusLojaOK.Size = New System.Drawing.Size(16, 20)
        Me.imgStatusLojaOK.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgStatusLojaOK.TabIndex = 17
        Me.imgStatusLojaOK.TabStop = False
        Me.imgStatusLojaOK.Visible = False
        '
        'imgStatusDescricaoOK
        '
        Me.imgStatusDescricaoOK.Dock = System.Windows.Forms.DockStyle.Right
        Me.imgStatusDescricaoOK.Image = Global.CalraRio.Mireria.My.Resources.Resources.selecionar
        Me.imgStatusDescricaoOK.Location = New System.Drawing.Point(114, 180)
        Me.imgStatusDescricaoOK.Margin = New System.Windows.Forms.Padding(0)
        Me.imgStatusDescricaoOK.Name = "imgStatusDescricaoOK"
        Me.imgStatusDescricaoOK.Size = New System.Drawing.Size(16, 20)
        Me.imgStatusDescricaoOK.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.imgStatusDescricaoOK.TabIndex = 18
        Me.imgStatusDescricaoOK.TabStop = False
        Me.imgStatusDescricaoOK.Visible = False
        '
        'txtPausasProgramadas
        '
        Me.txtPausasProgramadas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtPausasProgramadas.Location = New System.Drawing.Point(133, 263)
        Me.txtPausasProgramadas.Multiline = True
        Me.txtPausasProgramadas.Name = "txtPausasProgramadas"
        Me.txtPausasProgramadas.ReadOnly = True
        Me.txtPausasProgramadas.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtPausasProgramadas.Size = New System.Drawing.Size(338, 21)
        Me.txtPausasProgramadas.TabIndex = 19
        '
        'frmSuperIntegradoraDetalhesLoja
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(716, 492)
        Me.Controls.Add(Me.tbllayoutPrincipal)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmSuperIntegradoraDetalhesLoja"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmSuperIntegradoraDetalhesLoja"
        Me.tbllayoutPrincipal.ResumeLayout(False)
        Me.tblLayoutMeio.ResumeLayout(False)
        Me.pnlRodape.ResumeLayout(False)
        Me.GroupBoxComBorda1.ResumeLayout(False)
        Me.GroupBoxComBorda1.PerformLayout()
        CType(Me.imgStatusVerde, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgStatusAmarelo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgStatusCinza, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgStatusVermelho, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tblLayoutCabecalho.ResumeLayout(False)
        Me.tblLayoutCabecalho.PerformLayout()
        CType(Me.imgIfood, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tblLayoutDados.ResumeLayout(False)
        Me.tblLayoutDados.PerformLayout()
        Me.pnlStatus.ResumeLayout(False)
        Me.pnlStatus.PerformLayout()
        CType(Me.imgStatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgStatusLojaOK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgStatusDescricaoOK, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tbllayoutPrincipal As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents barraTitulo As Alrarel.BarraDeTitulo.BarraTitulo
    Friend WithEvents tblLayoutMeio As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents pnlLinha As System.Windows.Forms.Panel
    Friend WithEvents pnlRodape As System.Windows.Forms.Panel
    Friend WithEvents tblLayoutCabecalho As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents imgIfood As System.Windows.Forms.PictureBox
    Friend WithEvents lblDetalhesLoja As System.Windows.Forms.Label
    Friend WithEvents tblLayoutDados As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblLoja As System.Windows.Forms.Label
    Friend WithEvents lblRazaoSocial As System.Windows.Forms.Label
    Friend WithEvents lblEndereco As System.Windows.Forms.Label
    Friend WithEvents lblStatusLoja As System.Windows.Forms.Label
    Friend WithEvents lblLojaValue As System.Windows.Forms.Label
    Friend WithEvents lblRazaoSocialValue As System.Windows.Forms.Label
    Friend WithEvents lblEnderecoValue As System.Windows.Forms.Label
    Friend WithEvents lblCidadeUFValue As System.Windows.Forms.Label
    Friend WithEvents lblCEPValue As System.Windows.Forms.Label
    Friend WithEvents lblStatusLojaValue As System.Windows.Forms.Label
    Friend WithEvents lblDescricaoStatusLojaValue As System.Windows.Forms.Label
    Friend WithEvents lblDiaDaSemanaHorarioValue As System.Windows.Forms.Label
    Friend WithEvents lblEmPausaProgramada As System.Windows.Forms.Label
    Friend WithEvents lblOutrasPausas As System.Windows.Forms.Label
    Friend WithEvents lblNumeroPausasValue As System.Windows.Forms.Label
    Friend WithEvents pnlStatus As System.Windows.Forms.Panel
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents imgStatus As System.Windows.Forms.PictureBox
    Friend WithEvents lblStatusVermelho As System.Windows.Forms.Label
    Friend WithEvents lblStatusCinza As System.Windows.Forms.Label
    Friend WithEvents lblStatusAmarelo As System.Windows.Forms.Label
    Friend WithEvents lblStatusVerde As System.Windows.Forms.Label
    Friend WithEvents imgStatusVermelho As System.Windows.Forms.PictureBox
    Friend WithEvents imgStatusCinza As System.Windows.Forms.PictureBox
    Friend WithEvents imgStatusAmarelo As System.Windows.Forms.PictureBox
    Friend WithEvents imgStatusVerde As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBoxComBorda1 As GroupBoxComBorda
    Friend WithEvents imgStatusLojaOK As System.Windows.Forms.PictureBox
    Friend WithEvents imgStatusDescricaoOK As System.Windows.Forms.PictureBox
    Friend WithEvents txtPausasProgramadas As System.Windows.Forms.TextBox
End Class
End Namespace
