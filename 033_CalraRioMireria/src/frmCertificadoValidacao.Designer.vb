<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCertificadoValidacao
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCertificadoValidacao))
        Me.pictureBox1 = New System.Windows.Forms.PictureBox()
        Me.btnFechar = New System.Windows.Forms.Button()
        Me.label3 = New System.Windows.Forms.Label()
        Me.lblQuantidadeDias = New System.Windows.Forms.Label()
        Me.label1 = New System.Windows.Forms.Label()
        CType(Me.pictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pictureBox1
        '
        Me.pictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.pictureBox1.Image = CType(resources.GetObject("pictureBox1.Image"), System.Drawing.Image)
        Me.pictureBox1.Location = New System.Drawing.Point(12, 31)
        Me.pictureBox1.Name = "pictureBox1"
        Me.pictureBox1.Size = New System.Drawing.Size(100, 96)
        Me.pictureBox1.TabIndex = 4
        Me.pictureBox1.TabStop = False
        '
        'btnFechar
        '
        Me.btnFechar.Location = New System.Drawing.Point(644, 147)
        Me.btnFechar.Name = "btnFechar"
        Me.btnFechar.Size = New System.Drawing.Size(81, 23)
        Me.btnFechar.TabIndex = 1
        Me.btnFechar.Text = "OK"
        Me.btnFechar.UseVisualStyleBackColor = True
        '
        'label3
        '
        Me.label3.BackColor = System.Drawing.Color.Transparent
        Me.label3.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label3.Location = New System.Drawing.Point(119, 101)
        Me.label3.Name = "label3"
        Me.label3.Size = New System.Drawing.Size(606, 30)
        Me.label3.TabIndex = 7
        Me.label3.Text = "Instale um novo certificado o quanto antes!"
        Me.label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblQuantidadeDias
        '
        Me.lblQuantidadeDias.BackColor = System.Drawing.Color.Transparent
        Me.lblQuantidadeDias.Font = New System.Drawing.Font("Tahoma", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblQuantidadeDias.ForeColor = System.Drawing.Color.Red
        Me.lblQuantidadeDias.Location = New System.Drawing.Point(119, 55)
        Me.lblQuantidadeDias.Name = "lblQuantidadeDias"
        Me.lblQuantidadeDias.Size = New System.Drawing.Size(606, 46)
        Me.lblQuantidadeDias.TabIndex = 6
        Me.lblQuantidadeDias.Text = "XX dias"
        Me.lblQuantidadeDias.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'label1
        '
        Me.label1.BackColor = System.Drawing.Color.Transparent
        Me.label1.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label1.Location = New System.Drawing.Point(119, 25)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(606, 30)
        Me.label1.TabIndex = 5
        Me.label1.Text = "Seu Certificado Digital para a emissão de NFC-e vai expirar em"
        Me.label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmCertificadoValidacao
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(735, 180)
        Me.Controls.Add(Me.btnFechar)
        Me.Controls.Add(Me.label3)
        Me.Controls.Add(Me.lblQuantidadeDias)
        Me.Controls.Add(Me.label1)
        Me.Controls.Add(Me.pictureBox1)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCertificadoValidacao"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Aviso!"
        CType(Me.pictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents pictureBox1 As PictureBox
    Private WithEvents btnFechar As Button
    Private WithEvents label3 As Label
    Private WithEvents lblQuantidadeDias As Label
    Private WithEvents label1 As Label
End Class
