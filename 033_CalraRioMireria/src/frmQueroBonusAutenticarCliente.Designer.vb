<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmQueroBonusAutenticarCliente
    Inherits System.Windows.Forms.Form

    'Formulário substituir a limpeza de ser usado pelo Designer do Windows Forms.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmQueroBonusAutenticarCliente))
        Me.barraTitulo = New Alrarel.BarraDeTitulo.BarraTitulo()
        Me.imgPassoUm = New System.Windows.Forms.PictureBox()
        Me.imgPassoDois = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.lblPassoUm = New System.Windows.Forms.Label()
        Me.lblPassoDois = New System.Windows.Forms.Label()
        Me.lblPassoTres = New System.Windows.Forms.Label()
        Me.lblInformarNumero = New System.Windows.Forms.Label()
        Me.lblInformarPIN = New System.Windows.Forms.Label()
        Me.lblCOnfirmacao = New System.Windows.Forms.Label()
        Me.txtNumero = New System.Windows.Forms.MaskedTextBox()
        Me.lblNumero = New System.Windows.Forms.Label()
        Me.btnVoltar = New CalraRio.Mireria.Util.Controles.BotaoSemFoco()
        Me.btnReenviarPin = New CalraRio.Mireria.Util.Controles.BotaoSemFoco()
        Me.btnAvancar = New CalraRio.Mireria.Util.Controles.BotaoSemFoco()
        CType(Me.imgPassoUm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgPassoDois, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.barraTitulo.Size = New System.Drawing.Size(529, 42)
        Me.barraTitulo.TabIndex = 137
        Me.barraTitulo.Titulo = "Quero Bônus"
        Me.barraTitulo.TituloVideo = ""
        Me.barraTitulo.VisibleAjuda = Alrarel.BarraDeTitulo.ViewOptions.Visible
        Me.barraTitulo.VisibleFechar = True
        Me.barraTitulo.VisibleIcone = True
        Me.barraTitulo.VisibleMaximizar = False
        Me.barraTitulo.VisibleVideo = Alrarel.BarraDeTitulo.ViewOptions.Visible
        '
        'imgPassoUm
        '
        Me.imgPassoUm.Image = My.Resources.Resources.numberCel
        Me.imgPassoUm.Location = New System.Drawing.Point(21, 66)
        Me.imgPassoUm.Name = "imgPassoUm"
        Me.imgPassoUm.Size = New System.Drawing.Size(42, 44)
        Me.imgPassoUm.TabIndex = 138
        Me.imgPassoUm.TabStop = False
        '
        'imgPassoDois
        '
        Me.imgPassoDois.Image = My.Resources.Resources.KeyBoardNumberGray
        Me.imgPassoDois.Location = New System.Drawing.Point(227, 66)
        Me.imgPassoDois.Name = "imgPassoDois"
        Me.imgPassoDois.Size = New System.Drawing.Size(42, 44)
        Me.imgPassoDois.TabIndex = 139
        Me.imgPassoDois.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.checkGray
        Me.PictureBox1.Location = New System.Drawing.Point(431, 66)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(42, 44)
        Me.PictureBox1.TabIndex = 140
        Me.PictureBox1.TabStop = False
        '
        'lblPassoUm
        '
        Me.lblPassoUm.AutoSize = True
        Me.lblPassoUm.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPassoUm.ForeColor = System.Drawing.SystemColors.ControlDark
        Me.lblPassoUm.Location = New System.Drawing.Point(18, 113)
        Me.lblPassoUm.Name = "lblPassoUm"
        Me.lblPassoUm.Size = New System.Drawing.Size(50, 13)
        Me.lblPassoUm.TabIndex = 141
        Me.lblPassoUm.Text = "Passo 01"
        '
        'lblPassoDois
        '
        Me.lblPassoDois.AutoSize = True
        Me.lblPassoDois.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPassoDois.ForeColor = System.Drawing.SystemColors.ControlDark
        Me.lblPassoDois.Location = New System.Drawing.Point(224, 113)
        Me.lblPassoDois.Name = "lblPassoDois"
        Me.lblPassoDois.Size = New System.Drawing.Size(50, 13)
        Me.lblPassoDois.TabIndex = 142
        Me.lblPassoDois.Text = "Passo 02"
        '
        'lblPassoTres
        '
        Me.lblPassoTres.AutoSize = True
        Me.lblPassoTres.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPassoTres.ForeColor = System.Drawing.SystemColors.ControlDark
        Me.lblPassoTres.Location = New System.Drawing.Point(428, 113)
        Me.lblPassoTres.Name = "lblPassoTres"
        Me.lblPassoTres.Size = New System.Drawing.Size(50, 13)
        Me.lblPassoTres.TabIndex = 143
        Me.lblPassoTres.Text = "Passo 03"
        '
        'lblInformarNumero
        '
        Me.lblInformarNumero.AutoSize = True
        Me.lblInformarNumero.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInformarNumero.Location = New System.Drawing.Point(18, 126)
        Me.lblInformarNumero.Name = "lblInformarNumero"
        Me.lblInformarNumero.Size = New System.Drawing.Size(115, 13)
        Me.lblInformarNumero.TabIndex = 144
        Me.lblInformarNumero.Text = "Informar o Número"
        '
        'lblInformarPIN
        '
        Me.lblInformarPIN.AutoSize = True
        Me.lblInformarPIN.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInformarPIN.Location = New System.Drawing.Point(224, 126)
        Me.lblInformarPIN.Name = "lblInformarPIN"
        Me.lblInformarPIN.Size = New System.Drawing.Size(90, 13)
        Me.lblInformarPIN.TabIndex = 145
        Me.lblInformarPIN.Text = "Informar o PIN"
        '
        'lblCOnfirmacao
        '
        Me.lblCOnfirmacao.AutoSize = True
        Me.lblCOnfirmacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCOnfirmacao.Location = New System.Drawing.Point(428, 126)
        Me.lblCOnfirmacao.Name = "lblCOnfirmacao"
        Me.lblCOnfirmacao.Size = New System.Drawing.Size(78, 13)
        Me.lblCOnfirmacao.TabIndex = 146
        Me.lblCOnfirmacao.Text = "Confirmação"
        '
        'txtNumero
        '
        Me.txtNumero.BeepOnError = True
        Me.txtNumero.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNumero.Location = New System.Drawing.Point(21, 192)
        Me.txtNumero.Mask = "(00) 00000-0000"
        Me.txtNumero.Name = "txtNumero"
        Me.txtNumero.Size = New System.Drawing.Size(485, 27)
        Me.txtNumero.TabIndex = 147
        '
        'lblNumero
        '
        Me.lblNumero.AutoSize = True
        Me.lblNumero.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumero.Location = New System.Drawing.Point(18, 176)
        Me.lblNumero.Name = "lblNumero"
        Me.lblNumero.Size = New System.Drawing.Size(228, 13)
        Me.lblNumero.TabIndex = 148
        Me.lblNumero.Text = "Informe o telefone do cliente com DDD:"
        '
        'btnVoltar
        '
        Me.btnVoltar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnVoltar.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnVoltar.Image = My.Resources.Resources.btnVoltarSeta
        Me.btnVoltar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnVoltar.Location = New System.Drawing.Point(19, 247)
        Me.btnVoltar.Name = "btnVoltar"
        Me.btnVoltar.Size = New System.Drawing.Size(135, 41)
        Me.btnVoltar.TabIndex = 151
        Me.btnVoltar.Text = "Esc - Voltar"
        Me.btnVoltar.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnVoltar.UseVisualStyleBackColor = True
        '
        'btnReenviarPin
        '
        Me.btnReenviarPin.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnReenviarPin.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnReenviarPin.Image = My.Resources.Resources.btnRefazer
        Me.btnReenviarPin.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnReenviarPin.Location = New System.Drawing.Point(198, 247)
        Me.btnReenviarPin.Name = "btnReenviarPin"
        Me.btnReenviarPin.Size = New System.Drawing.Size(135, 41)
        Me.btnReenviarPin.TabIndex = 149
        Me.btnReenviarPin.Text = "Reenviar PIN"
        Me.btnReenviarPin.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnReenviarPin.UseVisualStyleBackColor = True
        Me.btnReenviarPin.Visible = False
        '
        'btnAvancar
        '
        Me.btnAvancar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAvancar.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAvancar.Image = My.Resources.Resources.btnAvancarSeta
        Me.btnAvancar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAvancar.Location = New System.Drawing.Point(371, 247)
        Me.btnAvancar.Name = "btnAvancar"
        Me.btnAvancar.Size = New System.Drawing.Size(135, 41)
        Me.btnAvancar.TabIndex = 148
        Me.btnAvancar.Text = "F1 - Avançar"
        Me.btnAvancar.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnAvancar.UseVisualStyleBackColor = True
        '
        'frmQueroBonusAutenticarCliente
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(529, 300)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnVoltar)
        Me.Controls.Add(Me.btnReenviarPin)
        Me.Controls.Add(Me.btnAvancar)
        Me.Controls.Add(Me.lblNumero)
        Me.Controls.Add(Me.txtNumero)
        Me.Controls.Add(Me.lblCOnfirmacao)
        Me.Controls.Add(Me.lblInformarPIN)
        Me.Controls.Add(Me.lblInformarNumero)
        Me.Controls.Add(Me.lblPassoTres)
        Me.Controls.Add(Me.lblPassoDois)
        Me.Controls.Add(Me.lblPassoUm)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.imgPassoDois)
        Me.Controls.Add(Me.imgPassoUm)
        Me.Controls.Add(Me.barraTitulo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmQueroBonusAutenticarCliente"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.imgPassoUm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgPassoDois, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents barraTitulo As Alrarel.BarraDeTitulo.BarraTitulo
    Friend WithEvents imgPassoUm As System.Windows.Forms.PictureBox
    Friend WithEvents imgPassoDois As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblPassoUm As System.Windows.Forms.Label
    Friend WithEvents lblPassoDois As System.Windows.Forms.Label
    Friend WithEvents lblPassoTres As System.Windows.Forms.Label
    Friend WithEvents lblInformarNumero As System.Windows.Forms.Label
    Friend WithEvents lblInformarPIN As System.Windows.Forms.Label
    Friend WithEvents lblCOnfirmacao As System.Windows.Forms.Label
    Friend WithEvents txtNumero As System.Windows.Forms.MaskedTextBox
    Friend WithEvents lblNumero As System.Windows.Forms.Label
    Friend WithEvents btnAvancar As Util.Controles.BotaoSemFoco
    Friend WithEvents btnReenviarPin As Util.Controles.BotaoSemFoco
    Friend WithEvents btnVoltar As Util.Controles.BotaoSemFoco
End Class
