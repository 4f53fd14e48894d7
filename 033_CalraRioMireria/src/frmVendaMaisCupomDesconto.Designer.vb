<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmVendaMaisCupomDesconto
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
        Me.lblCodigo = New System.Windows.Forms.Label()
        Me.lblDicaUm = New System.Windows.Forms.Label()
        Me.txtCodigo = New System.Windows.Forms.TextBox()
        Me.btnAplicarOuRemoverCupom = New System.Windows.Forms.Button()
        Me.lblStatusCupom = New System.Windows.Forms.Label()
        Me.imgStatusCupom = New System.Windows.Forms.PictureBox()
        Me.lblDicaDois = New System.Windows.Forms.Label()
        Me.btnVoltar = New CalraRio.Mireria.Util.Controles.BotaoSemFoco()
        Me.btnAvancar = New CalraRio.Mireria.Util.Controles.BotaoSemFoco()
        CType(Me.imgStatusCupom, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.barraTitulo.TabIndex = 4
        Me.barraTitulo.TabStop = False
        Me.barraTitulo.Titulo = "Cupom de Desconto"
        Me.barraTitulo.TituloVideo = ""
        Me.barraTitulo.VisibleAjuda = Alrarel.BarraDeTitulo.ViewOptions.Hide
        Me.barraTitulo.VisibleFechar = True
        Me.barraTitulo.VisibleIcone = True
        Me.barraTitulo.VisibleMaximizar = False
        Me.barraTitulo.VisibleVideo = Alrarel.BarraDeTitulo.ViewOptions.Hide
        '
        'lblCodigo
        '
        Me.lblCodigo.AutoSize = True
        Me.lblCodigo.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCodigo.Location = New System.Drawing.Point(18, 76)
        Me.lblCodigo.Name = "lblCodigo"
        Me.lblCodigo.Size = New System.Drawing.Size(117, 14)
        Me.lblCodigo.TabIndex = 148
        Me.lblCodigo.Text = "Código do Cupom"
        '
        'lblDicaUm
        '
        Me.lblDicaUm.AutoSize = True
        Me.lblDicaUm.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDicaUm.Location = New System.Drawing.Point(18, 55)
        Me.lblDicaUm.Name = "lblDicaUm"
        Me.lblDicaUm.Size = New System.Drawing.Size(469, 14)
        Me.lblDicaUm.TabIndex = 152
        Me.lblDicaUm.Text = "Informe abaixo um código do cupom de desconto válido e aplique a venda!"
        '
        'txtCodigo
        '
        Me.txtCodigo.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodigo.Location = New System.Drawing.Point(21, 92)
        Me.txtCodigo.Name = "txtCodigo"
        Me.txtCodigo.Size = New System.Drawing.Size(334, 24)
        Me.txtCodigo.TabIndex = 0
        '
        'btnAplicarOuRemoverCupom
        '
        Me.btnAplicarOuRemoverCupom.BackColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(167, Byte), Integer), CType(CType(98, Byte), Integer))
        Me.btnAplicarOuRemoverCupom.FlatAppearance.BorderSize = 0
        Me.btnAplicarOuRemoverCupom.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAplicarOuRemoverCupom.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAplicarOuRemoverCupom.ForeColor = System.Drawing.Color.White
        Me.btnAplicarOuRemoverCupom.Location = New System.Drawing.Point(371, 92)
        Me.btnAplicarOuRemoverCupom.Name = "btnAplicarOuRemoverCupom"
        Me.btnAplicarOuRemoverCupom.Size = New System.Drawing.Size(135, 24)
        Me.btnAplicarOuRemoverCupom.TabIndex = 1
        Me.btnAplicarOuRemoverCupom.Text = "Aplicar Cupom"
        Me.btnAplicarOuRemoverCupom.UseVisualStyleBackColor = False
        '
        'lblStatusCupom
        '
        Me.lblStatusCupom.AutoSize = True
        Me.lblStatusCupom.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatusCupom.Location = New System.Drawing.Point(52, 136)
        Me.lblStatusCupom.Name = "lblStatusCupom"
        Me.lblStatusCupom.Size = New System.Drawing.Size(245, 14)
        Me.lblStatusCupom.TabIndex = 155
        Me.lblStatusCupom.Text = "Nenhum código de cupom foi aplicado!"
        '
        'imgStatusCupom
        '
        Me.imgStatusCupom.Image = Global.CalraRio.Mireria.My.Resources.Resources.coupon_25_orange
        Me.imgStatusCupom.Location = New System.Drawing.Point(21, 136)
        Me.imgStatusCupom.Name = "imgStatusCupom"
        Me.imgStatusCupom.Size = New System.Drawing.Size(25, 25)
        Me.imgStatusCupom.TabIndex = 156
        Me.imgStatusCupom.TabStop = False
        '
        'lblDicaDois
        '
        Me.lblDicaDois.AutoSize = True
        Me.lblDicaDois.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDicaDois.ForeColor = System.Drawing.SystemColors.ControlDark
        Me.lblDicaDois.Location = New System.Drawing.Point(52, 152)
        Me.lblDicaDois.Name = "lblDicaDois"
        Me.lblDicaDois.Size = New System.Drawing.Size(276, 13)
        Me.lblDicaDois.TabIndex = 157
        Me.lblDicaDois.Text = "Insira um código para inserir um desconto nesse pedido."
        '
        'btnVoltar
        '
        Me.btnVoltar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnVoltar.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnVoltar.Image = Global.CalraRio.Mireria.My.Resources.Resources.btnVoltar_30
        Me.btnVoltar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnVoltar.Location = New System.Drawing.Point(19, 188)
        Me.btnVoltar.Name = "btnVoltar"
        Me.btnVoltar.Size = New System.Drawing.Size(135, 41)
        Me.btnVoltar.TabIndex = 3
        Me.btnVoltar.Text = "Esc - Voltar"
        Me.btnVoltar.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnVoltar.UseVisualStyleBackColor = True
        '
        'btnAvancar
        '
        Me.btnAvancar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAvancar.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAvancar.Image = Global.CalraRio.Mireria.My.Resources.Resources.btnConfirm_30
        Me.btnAvancar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAvancar.Location = New System.Drawing.Point(371, 188)
        Me.btnAvancar.Name = "btnAvancar"
        Me.btnAvancar.Size = New System.Drawing.Size(135, 41)
        Me.btnAvancar.TabIndex = 2
        Me.btnAvancar.Text = "F1 - Confirmar"
        Me.btnAvancar.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnAvancar.UseVisualStyleBackColor = True
        '
        'frmVendaMaisCupomDesconto
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(529, 241)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblDicaDois)
        Me.Controls.Add(Me.imgStatusCupom)
        Me.Controls.Add(Me.lblStatusCupom)
        Me.Controls.Add(Me.btnAplicarOuRemoverCupom)
        Me.Controls.Add(Me.txtCodigo)
        Me.Controls.Add(Me.lblDicaUm)
        Me.Controls.Add(Me.btnVoltar)
        Me.Controls.Add(Me.btnAvancar)
        Me.Controls.Add(Me.lblCodigo)
        Me.Controls.Add(Me.barraTitulo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.KeyPreview = True
        Me.Name = "frmVendaMaisCupomDesconto"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.imgStatusCupom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents barraTitulo As Alrarel.BarraDeTitulo.BarraTitulo
    Friend WithEvents lblCodigo As System.Windows.Forms.Label
    Friend WithEvents btnAvancar As Util.Controles.BotaoSemFoco
    Friend WithEvents btnVoltar As Util.Controles.BotaoSemFoco
    Friend WithEvents lblDicaUm As Label
    Friend WithEvents btnAplicarOuRemoverCupom As Button
    Friend WithEvents txtCodigo As TextBox
    Friend WithEvents lblDicaDois As Label
    Friend WithEvents imgStatusCupom As PictureBox
    Friend WithEvents lblStatusCupom As Label
End Class
