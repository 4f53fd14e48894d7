<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDescontoAcrescimoItem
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDescontoAcrescimoItem))
        Me.txtNumero = New System.Windows.Forms.TextBox()
        Me.lbNumeroItem = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.barraTitulo = New Alrarel.BarraDeTitulo.BarraTitulo()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.btnConfirmar = New System.Windows.Forms.Button()
        Me.lbOperacao = New System.Windows.Forms.Label()
        Me.txtValor = New System.Windows.Forms.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.rdEmPercentual = New System.Windows.Forms.RadioButton()
        Me.rdEmValor = New System.Windows.Forms.RadioButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.rdUsarAcrescimo = New System.Windows.Forms.RadioButton()
        Me.rdUsarDesconto = New System.Windows.Forms.RadioButton()
        Me.lbDescricao = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtNumero
        '
        Me.txtNumero.BackColor = System.Drawing.SystemColors.Window
        Me.txtNumero.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtNumero.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNumero.Location = New System.Drawing.Point(11, 81)
        Me.txtNumero.Name = "txtNumero"
        Me.txtNumero.Size = New System.Drawing.Size(397, 29)
        Me.txtNumero.TabIndex = 2
        Me.txtNumero.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbNumeroItem
        '
        Me.lbNumeroItem.AutoSize = True
        Me.lbNumeroItem.BackColor = System.Drawing.Color.Transparent
        Me.lbNumeroItem.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbNumeroItem.Location = New System.Drawing.Point(7, 48)
        Me.lbNumeroItem.Name = "lbNumeroItem"
        Me.lbNumeroItem.Size = New System.Drawing.Size(165, 23)
        Me.lbNumeroItem.TabIndex = 49
        Me.lbNumeroItem.Text = "Número do item"
        Me.lbNumeroItem.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.barraTitulo)
        Me.Panel1.Controls.Add(Me.btnCancelar)
        Me.Panel1.Controls.Add(Me.btnConfirmar)
        Me.Panel1.Controls.Add(Me.lbOperacao)
        Me.Panel1.Controls.Add(Me.txtValor)
        Me.Panel1.Controls.Add(Me.GroupBox2)
        Me.Panel1.Controls.Add(Me.GroupBox1)
        Me.Panel1.Controls.Add(Me.lbDescricao)
        Me.Panel1.Controls.Add(Me.lbNumeroItem)
        Me.Panel1.Controls.Add(Me.txtNumero)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(427, 393)
        Me.Panel1.TabIndex = 50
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
        Me.barraTitulo.Size = New System.Drawing.Size(425, 42)
        Me.barraTitulo.TabIndex = 136
        Me.barraTitulo.Titulo = "Desconto ou Acréscimo no item"
        Me.barraTitulo.TituloVideo = ""
        Me.barraTitulo.VisibleAjuda = Alrarel.BarraDeTitulo.ViewOptions.InVisible
        Me.barraTitulo.VisibleFechar = False
        Me.barraTitulo.VisibleIcone = False
        Me.barraTitulo.VisibleMaximizar = False
        Me.barraTitulo.VisibleVideo = Alrarel.BarraDeTitulo.ViewOptions.InVisible
        '
        'btnCancelar
        '
        Me.btnCancelar.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(78, Byte), Integer), CType(CType(50, Byte), Integer))
        Me.btnCancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancelar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancelar.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnCancelar.ForeColor = System.Drawing.Color.White
        Me.btnCancelar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancelar.Location = New System.Drawing.Point(11, 338)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(195, 42)
        Me.btnCancelar.TabIndex = 63
        Me.btnCancelar.Text = "ESC-Cancelar"
        Me.btnCancelar.UseVisualStyleBackColor = False
        '
        'btnConfirmar
        '
        Me.btnConfirmar.BackColor = System.Drawing.Color.FromArgb(CType(CType(88, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(110, Byte), Integer))
        Me.btnConfirmar.Enabled = False
        Me.btnConfirmar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnConfirmar.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnConfirmar.ForeColor = System.Drawing.Color.White
        Me.btnConfirmar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnConfirmar.Location = New System.Drawing.Point(213, 338)
        Me.btnConfirmar.Name = "btnConfirmar"
        Me.btnConfirmar.Size = New System.Drawing.Size(195, 42)
        Me.btnConfirmar.TabIndex = 62
        Me.btnConfirmar.Text = "Confirmar"
        Me.btnConfirmar.UseVisualStyleBackColor = False
        '
        'lbOperacao
        '
        Me.lbOperacao.BackColor = System.Drawing.Color.Transparent
        Me.lbOperacao.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbOperacao.Location = New System.Drawing.Point(11, 269)
        Me.lbOperacao.Name = "lbOperacao"
        Me.lbOperacao.Size = New System.Drawing.Size(397, 23)
        Me.lbOperacao.TabIndex = 61
        Me.lbOperacao.Text = "Valor"
        Me.lbOperacao.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'txtValor
        '
        Me.txtValor.BackColor = System.Drawing.SystemColors.Window
        Me.txtValor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtValor.Enabled = False
        Me.txtValor.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtValor.Location = New System.Drawing.Point(11, 295)
        Me.txtValor.Name = "txtValor"
        Me.txtValor.Size = New System.Drawing.Size(397, 29)
        Me.txtValor.TabIndex = 60
        Me.txtValor.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.rdEmPercentual)
        Me.GroupBox2.Controls.Add(Me.rdEmValor)
        Me.GroupBox2.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(11, 214)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(397, 52)
        Me.GroupBox2.TabIndex = 59
        Me.GroupBox2.TabStop = False
        '
        'rdEmPercentual
        '
        Me.rdEmPercentual.AutoSize = True
        Me.rdEmPercentual.Location = New System.Drawing.Point(183, 20)
        Me.rdEmPercentual.Name = "rdEmPercentual"
        Me.rdEmPercentual.Size = New System.Drawing.Size(144, 23)
        Me.rdEmPercentual.TabIndex = 1
        Me.rdEmPercentual.Text = "Em percentual"
        Me.rdEmPercentual.UseVisualStyleBackColor = True
        '
        'rdEmValor
        '
        Me.rdEmValor.AutoSize = True
        Me.rdEmValor.Checked = True
        Me.rdEmValor.Location = New System.Drawing.Point(7, 20)
        Me.rdEmValor.Name = "rdEmValor"
        Me.rdEmValor.Size = New System.Drawing.Size(98, 23)
        Me.rdEmValor.TabIndex = 0
        Me.rdEmValor.TabStop = True
        Me.rdEmValor.Text = "Em valor"
        Me.rdEmValor.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rdUsarAcrescimo)
        Me.GroupBox1.Controls.Add(Me.rdUsarDesconto)
        Me.GroupBox1.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(11, 158)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(397, 50)
        Me.GroupBox1.TabIndex = 58
        Me.GroupBox1.TabStop = False
        '
        'rdUsarAcrescimo
        '
        Me.rdUsarAcrescimo.AutoSize = True
        Me.rdUsarAcrescimo.Location = New System.Drawing.Point(183, 20)
        Me.rdUsarAcrescimo.Name = "rdUsarAcrescimo"
        Me.rdUsarAcrescimo.Size = New System.Drawing.Size(150, 23)
        Me.rdUsarAcrescimo.TabIndex = 1
        Me.rdUsarAcrescimo.Text = "Usar acréscimo"
        Me.rdUsarAcrescimo.UseVisualStyleBackColor = True
        '
        'rdUsarDesconto
        '
        Me.rdUsarDesconto.AutoSize = True
        Me.rdUsarDesconto.Checked = True
        Me.rdUsarDesconto.Location = New System.Drawing.Point(7, 20)
        Me.rdUsarDesconto.Name = "rdUsarDesconto"
        Me.rdUsarDesconto.Size = New System.Drawing.Size(142, 23)
        Me.rdUsarDesconto.TabIndex = 0
        Me.rdUsarDesconto.TabStop = True
        Me.rdUsarDesconto.Text = "Usar desconto"
        Me.rdUsarDesconto.UseVisualStyleBackColor = True
        '
        'lbDescricao
        '
        Me.lbDescricao.Font = New System.Drawing.Font("Tahoma", 25.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbDescricao.Location = New System.Drawing.Point(11, 113)
        Me.lbDescricao.Name = "lbDescricao"
        Me.lbDescricao.Size = New System.Drawing.Size(397, 42)
        Me.lbDescricao.TabIndex = 50
        Me.lbDescricao.Text = "[]"
        Me.lbDescricao.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'frmDescontoAcrescimoItem
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.CancelButton = Me.btnCancelar
        Me.ClientSize = New System.Drawing.Size(427, 393)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel1)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximumSize = New System.Drawing.Size(1024, 738)
        Me.Name = "frmDescontoAcrescimoItem"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Mireria - Consulta de item"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txtNumero As TextBox
    Friend WithEvents lbNumeroItem As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents lbDescricao As Label
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents rdUsarAcrescimo As RadioButton
    Friend WithEvents rdUsarDesconto As RadioButton
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents rdEmPercentual As RadioButton
    Friend WithEvents rdEmValor As RadioButton
    Friend WithEvents lbOperacao As Label
    Friend WithEvents txtValor As TextBox
    Friend WithEvents btnCancelar As Button
    Friend WithEvents btnConfirmar As Button
    Friend WithEvents barraTitulo As Alrarel.BarraDeTitulo.BarraTitulo
End Class
