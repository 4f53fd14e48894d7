<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormDeliveryDefinirCodigoProduto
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
        Me.btnConfirmar = New System.Windows.Forms.Button()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.barraTitulo = New Alrarel.BarraDeTitulo.BarraTitulo()
        Me.textCodigo = New System.Windows.Forms.TextBox()
        Me.lbDescricao = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'btnConfirmar
        '
        Me.btnConfirmar.BackColor = System.Drawing.Color.FromArgb(CType(CType(88, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(110, Byte), Integer))
        Me.btnConfirmar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnConfirmar.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnConfirmar.ForeColor = System.Drawing.Color.White
        Me.btnConfirmar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnConfirmar.Location = New System.Drawing.Point(175, 184)
        Me.btnConfirmar.Name = "btnConfirmar"
        Me.btnConfirmar.Size = New System.Drawing.Size(154, 35)
        Me.btnConfirmar.TabIndex = 5
        Me.btnConfirmar.Text = "Confirmar"
        Me.btnConfirmar.UseVisualStyleBackColor = False
        '
        'btnCancelar
        '
        Me.btnCancelar.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(78, Byte), Integer), CType(CType(50, Byte), Integer))
        Me.btnCancelar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancelar.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnCancelar.ForeColor = System.Drawing.Color.White
        Me.btnCancelar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancelar.Location = New System.Drawing.Point(15, 184)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(154, 35)
        Me.btnCancelar.TabIndex = 6
        Me.btnCancelar.Text = "Voltar"
        Me.btnCancelar.UseVisualStyleBackColor = False
        '
        'barraTitulo
        '
        Me.barraTitulo.BackColor = System.Drawing.Color.Transparent
        Me.barraTitulo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.barraTitulo.Dock = System.Windows.Forms.DockStyle.Top
        Me.barraTitulo.DragForm = Me
        Me.barraTitulo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barraTitulo.ForeColor = System.Drawing.Color.Black
        Me.barraTitulo.Icone = Nothing
        Me.barraTitulo.IdAjuda = ""
        Me.barraTitulo.IdVideo = ""
        Me.barraTitulo.Location = New System.Drawing.Point(0, 0)
        Me.barraTitulo.Margin = New System.Windows.Forms.Padding(0)
        Me.barraTitulo.MinimumSize = New System.Drawing.Size(0, 47)
        Me.barraTitulo.Name = "barraTitulo"
        Me.barraTitulo.Padding = New System.Windows.Forms.Padding(1)
        Me.barraTitulo.Size = New System.Drawing.Size(348, 47)
        Me.barraTitulo.TabIndex = 140
        Me.barraTitulo.TabStop = False
        Me.barraTitulo.Titulo = "Código do Produto"
        Me.barraTitulo.TituloVideo = ""
        Me.barraTitulo.VisibleAjuda = Alrarel.BarraDeTitulo.ViewOptions.Auto
        Me.barraTitulo.VisibleIcone = True
        Me.barraTitulo.VisibleMaximizar = False
        Me.barraTitulo.VisibleVideo = Alrarel.BarraDeTitulo.ViewOptions.Auto
        '
        'textCodigo
        '
        Me.textCodigo.Location = New System.Drawing.Point(15, 141)
        Me.textCodigo.MaxLength = 14
        Me.textCodigo.Name = "textCodigo"
        Me.textCodigo.Size = New System.Drawing.Size(314, 22)
        Me.textCodigo.TabIndex = 141
        '
        'lbDescricao
        '
        Me.lbDescricao.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbDescricao.Location = New System.Drawing.Point(12, 58)
        Me.lbDescricao.Name = "lbDescricao"
        Me.lbDescricao.Size = New System.Drawing.Size(317, 65)
        Me.lbDescricao.TabIndex = 142
        Me.lbDescricao.Text = "O produto {0} | {Nome} não foi encontrado"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(12, 123)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(233, 14)
        Me.Label2.TabIndex = 143
        Me.Label2.Text = "* Informe o código PDV do produto:"
        '
        'FormDeliveryDefinirCodigoProduto
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(348, 245)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lbDescricao)
        Me.Controls.Add(Me.textCodigo)
        Me.Controls.Add(Me.barraTitulo)
        Me.Controls.Add(Me.btnConfirmar)
        Me.Controls.Add(Me.btnCancelar)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "FormDeliveryDefinirCodigoProduto"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FormDeliveryDefinirCodigoProduto"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents btnConfirmar As Button
    Private WithEvents btnCancelar As Button
    Friend WithEvents barraTitulo As Alrarel.BarraDeTitulo.BarraTitulo
    Friend WithEvents Label2 As Label
    Friend WithEvents lbDescricao As Label
    Friend WithEvents textCodigo As TextBox
End Class
