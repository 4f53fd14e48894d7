<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmClienteCGCValidate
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
        Me.lblTituloUm = New System.Windows.Forms.Label()
        Me.lblTituloDois = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.btnVoltar = New CalraRio.Mireria.Util.Controles.BotaoSemFoco()
        Me.btnAvancar = New CalraRio.Mireria.Util.Controles.BotaoSemFoco()
        Me.SuspendLayout()
        '
        'barraTitulo
        '
        Me.barraTitulo.BackColor = System.Drawing.Color.Black
        Me.barraTitulo.Dock = System.Windows.Forms.DockStyle.Top
        Me.barraTitulo.DragForm = Nothing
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
        Me.barraTitulo.Size = New System.Drawing.Size(381, 42)
        Me.barraTitulo.TabIndex = 138
        Me.barraTitulo.Titulo = "Aviso!"
        Me.barraTitulo.TituloVideo = ""
        Me.barraTitulo.VisibleAjuda = Alrarel.BarraDeTitulo.ViewOptions.[False]
        Me.barraTitulo.VisibleFechar = True
        Me.barraTitulo.VisibleIcone = True
        Me.barraTitulo.VisibleMaximizar = False
        Me.barraTitulo.VisibleVideo = Alrarel.BarraDeTitulo.ViewOptions.[False]
        '
        'lblTituloUm
        '
        Me.lblTituloUm.AutoSize = True
        Me.lblTituloUm.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTituloUm.Location = New System.Drawing.Point(12, 52)
        Me.lblTituloUm.Name = "lblTituloUm"
        Me.lblTituloUm.Size = New System.Drawing.Size(361, 13)
        Me.lblTituloUm.TabIndex = 139
        Me.lblTituloUm.Text = "Para esse código de cupom, o CPF do consumidor é obrigatório."
        '
        'lblTituloDois
        '
        Me.lblTituloDois.AutoSize = True
        Me.lblTituloDois.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTituloDois.Location = New System.Drawing.Point(12, 75)
        Me.lblTituloDois.Name = "lblTituloDois"
        Me.lblTituloDois.Size = New System.Drawing.Size(114, 13)
        Me.lblTituloDois.TabIndex = 140
        Me.lblTituloDois.Text = "CPF do Consumidor"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(12, 91)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(361, 20)
        Me.TextBox1.TabIndex = 141
        '
        'btnVoltar
        '
        Me.btnVoltar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnVoltar.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnVoltar.Image = My.Resources.Resources.btnVoltar_30
        Me.btnVoltar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnVoltar.Location = New System.Drawing.Point(12, 127)
        Me.btnVoltar.Name = "btnVoltar"
        Me.btnVoltar.Size = New System.Drawing.Size(135, 41)
        Me.btnVoltar.TabIndex = 153
        Me.btnVoltar.Text = "Esc - Voltar"
        Me.btnVoltar.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnVoltar.UseVisualStyleBackColor = True
        '
        'btnAvancar
        '
        Me.btnAvancar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAvancar.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAvancar.Image = My.Resources.Resources.btnConfirm_30
        Me.btnAvancar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAvancar.Location = New System.Drawing.Point(238, 127)
        Me.btnAvancar.Name = "btnAvancar"
        Me.btnAvancar.Size = New System.Drawing.Size(135, 41)
        Me.btnAvancar.TabIndex = 152
        Me.btnAvancar.Text = "F1 - Confirmar"
        Me.btnAvancar.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnAvancar.UseVisualStyleBackColor = True
        '
        'frmClienteCGCValidate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(381, 180)
        Me.Controls.Add(Me.btnVoltar)
        Me.Controls.Add(Me.btnAvancar)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.lblTituloDois)
        Me.Controls.Add(Me.lblTituloUm)
        Me.Controls.Add(Me.barraTitulo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmClienteCGCValidate"
        Me.Text = "frmClienteCGCValidate"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents barraTitulo As Alrarel.BarraDeTitulo.BarraTitulo
    Friend WithEvents lblTituloUm As Label
    Friend WithEvents lblTituloDois As Label
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents btnVoltar As Util.Controles.BotaoSemFoco
    Friend WithEvents btnAvancar As Util.Controles.BotaoSemFoco
End Class
