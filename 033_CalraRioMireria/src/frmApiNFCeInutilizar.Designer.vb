<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmApiNFCeInutilizar
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmApiNFCeInutilizar))
        Me.label4 = New System.Windows.Forms.Label()
        Me.txtModelo = New System.Windows.Forms.TextBox()
        Me.label2 = New System.Windows.Forms.Label()
        Me.label1 = New System.Windows.Forms.Label()
        Me.txtNumeroF = New System.Windows.Forms.TextBox()
        Me.txtNumeroI = New System.Windows.Forms.TextBox()
        Me.rtbJustificativa = New System.Windows.Forms.RichTextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.label8 = New System.Windows.Forms.Label()
        Me.txtSerie = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.pnContent = New System.Windows.Forms.Panel()
        Me.txtLetrasDigitadas = New System.Windows.Forms.Label()
        Me.btnConfirmar = New System.Windows.Forms.Button()
        Me.BarraTitulo = New Alrarel.BarraDeTitulo.BarraTitulo()
        Me.pnContent.SuspendLayout()
        Me.SuspendLayout()
        '
        'label4
        '
        Me.label4.AutoSize = True
        Me.label4.BackColor = System.Drawing.Color.Transparent
        Me.label4.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label4.Location = New System.Drawing.Point(333, 98)
        Me.label4.Name = "label4"
        Me.label4.Size = New System.Drawing.Size(34, 14)
        Me.label4.TabIndex = 20
        Me.label4.Text = "Série"
        '
        'txtModelo
        '
        Me.txtModelo.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtModelo.Location = New System.Drawing.Point(478, 77)
        Me.txtModelo.Name = "txtModelo"
        Me.txtModelo.ReadOnly = True
        Me.txtModelo.Size = New System.Drawing.Size(15, 24)
        Me.txtModelo.TabIndex = 13
        Me.txtModelo.Text = "65"
        Me.txtModelo.Visible = False
        '
        'label2
        '
        Me.label2.AutoSize = True
        Me.label2.BackColor = System.Drawing.Color.Transparent
        Me.label2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label2.Location = New System.Drawing.Point(165, 98)
        Me.label2.Name = "label2"
        Me.label2.Size = New System.Drawing.Size(77, 14)
        Me.label2.TabIndex = 19
        Me.label2.Text = "Número Final"
        '
        'label1
        '
        Me.label1.AutoSize = True
        Me.label1.BackColor = System.Drawing.Color.Transparent
        Me.label1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label1.Location = New System.Drawing.Point(10, 98)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(83, 14)
        Me.label1.TabIndex = 16
        Me.label1.Text = "Número Inicial"
        '
        'txtNumeroF
        '
        Me.txtNumeroF.AcceptsReturn = True
        Me.txtNumeroF.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNumeroF.Location = New System.Drawing.Point(168, 118)
        Me.txtNumeroF.Name = "txtNumeroF"
        Me.txtNumeroF.Size = New System.Drawing.Size(152, 24)
        Me.txtNumeroF.TabIndex = 12
        '
        'txtNumeroI
        '
        Me.txtNumeroI.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNumeroI.Location = New System.Drawing.Point(13, 118)
        Me.txtNumeroI.Name = "txtNumeroI"
        Me.txtNumeroI.Size = New System.Drawing.Size(136, 24)
        Me.txtNumeroI.TabIndex = 11
        '
        'rtbJustificativa
        '
        Me.rtbJustificativa.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.rtbJustificativa.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtbJustificativa.Location = New System.Drawing.Point(13, 204)
        Me.rtbJustificativa.Name = "rtbJustificativa"
        Me.rtbJustificativa.Size = New System.Drawing.Size(490, 86)
        Me.rtbJustificativa.TabIndex = 15
        Me.rtbJustificativa.Text = "Quebra de sequência da numeração"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 9.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(34, 58)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(478, 16)
        Me.Label6.TabIndex = 139
        Me.Label6.Text = "Digite o Número do Cupom ou a Faixa de Numeração que será Inutilizada:"
        '
        'label8
        '
        Me.label8.AutoSize = True
        Me.label8.BackColor = System.Drawing.Color.Transparent
        Me.label8.Font = New System.Drawing.Font("Tahoma", 27.75!)
        Me.label8.Location = New System.Drawing.Point(5, 42)
        Me.label8.Name = "label8"
        Me.label8.Size = New System.Drawing.Size(40, 45)
        Me.label8.TabIndex = 138
        Me.label8.Text = "1"
        '
        'txtSerie
        '
        Me.txtSerie.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSerie.Location = New System.Drawing.Point(336, 118)
        Me.txtSerie.Name = "txtSerie"
        Me.txtSerie.Size = New System.Drawing.Size(167, 24)
        Me.txtSerie.TabIndex = 14
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 9.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(37, 172)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(270, 16)
        Me.Label3.TabIndex = 141
        Me.Label3.Text = "Agora, Informe o Motivo da Inutilização:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 27.75!)
        Me.Label7.Location = New System.Drawing.Point(5, 156)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(40, 45)
        Me.Label7.TabIndex = 140
        Me.Label7.Text = "2"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(300, 172)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(105, 14)
        Me.Label9.TabIndex = 142
        Me.Label9.Text = "(Mínimo 15 letras)"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 9.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(37, 319)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(219, 16)
        Me.Label10.TabIndex = 144
        Me.Label10.Text = "O próximo passo será Confirmar:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 27.75!)
        Me.Label11.Location = New System.Drawing.Point(5, 303)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(40, 45)
        Me.Label11.TabIndex = 143
        Me.Label11.Text = "3"
        '
        'pnContent
        '
        Me.pnContent.BackColor = System.Drawing.Color.Transparent
        Me.pnContent.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnContent.Controls.Add(Me.txtLetrasDigitadas)
        Me.pnContent.Controls.Add(Me.btnConfirmar)
        Me.pnContent.Controls.Add(Me.txtModelo)
        Me.pnContent.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnContent.Location = New System.Drawing.Point(0, 0)
        Me.pnContent.Name = "pnContent"
        Me.pnContent.Size = New System.Drawing.Size(518, 427)
        Me.pnContent.TabIndex = 145
        '
        'txtLetrasDigitadas
        '
        Me.txtLetrasDigitadas.BackColor = System.Drawing.Color.Transparent
        Me.txtLetrasDigitadas.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLetrasDigitadas.Location = New System.Drawing.Point(398, 172)
        Me.txtLetrasDigitadas.Name = "txtLetrasDigitadas"
        Me.txtLetrasDigitadas.Size = New System.Drawing.Size(105, 14)
        Me.txtLetrasDigitadas.TabIndex = 146
        Me.txtLetrasDigitadas.Text = "Letras:32"
        Me.txtLetrasDigitadas.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnConfirmar
        '
        Me.btnConfirmar.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnConfirmar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnConfirmar.Location = New System.Drawing.Point(170, 364)
        Me.btnConfirmar.Name = "btnConfirmar"
        Me.btnConfirmar.Size = New System.Drawing.Size(165, 45)
        Me.btnConfirmar.TabIndex = 9
        Me.btnConfirmar.Text = "Confirmar"
        Me.btnConfirmar.UseVisualStyleBackColor = True
        '
        'BarraTitulo
        '
        Me.BarraTitulo.BackColor = System.Drawing.Color.Black
        Me.BarraTitulo.Dock = System.Windows.Forms.DockStyle.Top
        Me.BarraTitulo.DragForm = Me
        Me.BarraTitulo.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.BarraTitulo.ForeColor = System.Drawing.Color.Black
        Me.BarraTitulo.Icone = Nothing
        Me.BarraTitulo.IdAjuda = Nothing
        Me.BarraTitulo.IdVideo = Nothing
        Me.BarraTitulo.Location = New System.Drawing.Point(0, 0)
        Me.BarraTitulo.MinimumSize = New System.Drawing.Size(0, 42)
        Me.BarraTitulo.Name = "BarraTitulo"
        Me.BarraTitulo.Padding = New System.Windows.Forms.Padding(1)
        Me.BarraTitulo.Size = New System.Drawing.Size(518, 42)
        Me.BarraTitulo.TabIndex = 147
        Me.BarraTitulo.Titulo = "Inutilizar Avulso"
        Me.BarraTitulo.TituloVideo = Nothing
        Me.BarraTitulo.VisibleAjuda = Alrarel.BarraDeTitulo.ViewOptions.OnNotFound
        Me.BarraTitulo.VisibleIcone = True
        Me.BarraTitulo.VisibleMaximizar = False
        Me.BarraTitulo.VisibleVideo = Alrarel.BarraDeTitulo.ViewOptions.OnNotFound
        '
        'frmApiNFCeInutilizar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = Global.CalraRio.Mireria.My.Resources.Resources.linearWhiteVertical
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(518, 427)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.label8)
        Me.Controls.Add(Me.label4)
        Me.Controls.Add(Me.txtSerie)
        Me.Controls.Add(Me.label2)
        Me.Controls.Add(Me.label1)
        Me.Controls.Add(Me.txtNumeroF)
        Me.Controls.Add(Me.txtNumeroI)
        Me.Controls.Add(Me.rtbJustificativa)
        Me.Controls.Add(Me.BarraTitulo)
        Me.Controls.Add(Me.pnContent)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmApiNFCeInutilizar"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Inutilizar Avulso"
        Me.pnContent.ResumeLayout(False)
        Me.pnContent.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents label4 As System.Windows.Forms.Label
    Private WithEvents txtModelo As System.Windows.Forms.TextBox
    Private WithEvents label2 As System.Windows.Forms.Label
    Private WithEvents label1 As System.Windows.Forms.Label
    Private WithEvents txtNumeroF As System.Windows.Forms.TextBox
    Private WithEvents txtNumeroI As System.Windows.Forms.TextBox
    Private WithEvents rtbJustificativa As System.Windows.Forms.RichTextBox
    Private WithEvents Label6 As System.Windows.Forms.Label
    Private WithEvents label8 As System.Windows.Forms.Label
    Private WithEvents txtSerie As System.Windows.Forms.TextBox
    Private WithEvents Label3 As System.Windows.Forms.Label
    Private WithEvents Label7 As System.Windows.Forms.Label
    Private WithEvents Label9 As System.Windows.Forms.Label
    Private WithEvents Label10 As System.Windows.Forms.Label
    Private WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents pnContent As System.Windows.Forms.Panel
    Private WithEvents btnConfirmar As System.Windows.Forms.Button
    Private WithEvents txtLetrasDigitadas As System.Windows.Forms.Label
    Friend WithEvents BarraTitulo As Alrarel.BarraDeTitulo.BarraTitulo
End Class
