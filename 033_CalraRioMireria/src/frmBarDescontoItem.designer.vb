<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBarDescontoItem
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBarDescontoItem))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblPreco = New System.Windows.Forms.Label()
        Me.barraTitulo = New Alrarel.BarraDeTitulo.BarraTitulo()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.btnConfirmar = New System.Windows.Forms.Button()
        Me.lbOperacao = New System.Windows.Forms.Label()
        Me.txtValor = New System.Windows.Forms.TextBox()
        Me.grpTipoDesconto = New System.Windows.Forms.GroupBox()
        Me.rdEmPercentual = New System.Windows.Forms.RadioButton()
        Me.rdEmValor = New System.Windows.Forms.RadioButton()
        Me.lblDescricao = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        Me.grpTipoDesconto.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.lblPreco)
        Me.Panel1.Controls.Add(Me.barraTitulo)
        Me.Panel1.Controls.Add(Me.btnCancelar)
        Me.Panel1.Controls.Add(Me.btnConfirmar)
        Me.Panel1.Controls.Add(Me.lbOperacao)
        Me.Panel1.Controls.Add(Me.txtValor)
        Me.Panel1.Controls.Add(Me.grpTipoDesconto)
        Me.Panel1.Controls.Add(Me.lblDescricao)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(427, 313)
        Me.Panel1.TabIndex = 50
        '
        'lblPreco
        '
        Me.lblPreco.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.lblPreco.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblPreco.Location = New System.Drawing.Point(3, 112)
        Me.lblPreco.Margin = New System.Windows.Forms.Padding(0)
        Me.lblPreco.Name = "lblPreco"
        Me.lblPreco.Size = New System.Drawing.Size(405, 23)
        Me.lblPreco.TabIndex = 137
        Me.lblPreco.Text = "[Preco]"
        Me.lblPreco.TextAlign = System.Drawing.ContentAlignment.TopRight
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
        Me.barraTitulo.Titulo = "Desconto no item"
        Me.barraTitulo.TituloVideo = ""
        Me.barraTitulo.VisibleAjuda = Alrarel.BarraDeTitulo.ViewOptions.Hide
        Me.barraTitulo.VisibleFechar = True
        Me.barraTitulo.VisibleIcone = True
        Me.barraTitulo.VisibleMaximizar = False
        Me.barraTitulo.VisibleVideo = Alrarel.BarraDeTitulo.ViewOptions.Hide
        '
        'btnCancelar
        '
        Me.btnCancelar.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(78, Byte), Integer), CType(CType(50, Byte), Integer))
        Me.btnCancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancelar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancelar.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnCancelar.ForeColor = System.Drawing.Color.White
        Me.btnCancelar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancelar.Location = New System.Drawing.Point(11, 263)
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
        Me.btnConfirmar.Location = New System.Drawing.Point(213, 263)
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
        Me.lbOperacao.Location = New System.Drawing.Point(11, 194)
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
        Me.txtValor.Location = New System.Drawing.Point(11, 220)
        Me.txtValor.Name = "txtValor"
        Me.txtValor.Size = New System.Drawing.Size(397, 29)
        Me.txtValor.TabIndex = 60
        Me.txtValor.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'grpTipoDesconto
        '
        Me.grpTipoDesconto.Controls.Add(Me.rdEmPercentual)
        Me.grpTipoDesconto.Controls.Add(Me.rdEmValor)
        Me.grpTipoDesconto.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpTipoDesconto.Location = New System.Drawing.Point(11, 139)
        Me.grpTipoDesconto.Name = "grpTipoDesconto"
        Me.grpTipoDesconto.Size = New System.Drawing.Size(397, 52)
        Me.grpTipoDesconto.TabIndex = 59
        Me.grpTipoDesconto.TabStop = False
        '
        'rdEmPercentual
        '
        Me.rdEmPercentual.AutoSize = True
        Me.rdEmPercentual.Location = New System.Drawing.Point(183, 20)
        Me.rdEmPercentual.Name = "rdEmPercentual"
        Me.rdEmPercentual.Size = New System.Drawing.Size(182, 23)
        Me.rdEmPercentual.TabIndex = 1
        Me.rdEmPercentual.Text = "Em percentual (%)"
        Me.rdEmPercentual.UseVisualStyleBackColor = True
        '
        'rdEmValor
        '
        Me.rdEmValor.AutoSize = True
        Me.rdEmValor.Checked = True
        Me.rdEmValor.Location = New System.Drawing.Point(7, 20)
        Me.rdEmValor.Name = "rdEmValor"
        Me.rdEmValor.Size = New System.Drawing.Size(139, 23)
        Me.rdEmValor.TabIndex = 0
        Me.rdEmValor.TabStop = True
        Me.rdEmValor.Text = "Em valor (R$)"
        Me.rdEmValor.UseVisualStyleBackColor = True
        '
        'lblDescricao
        '
        Me.lblDescricao.AllowDrop = True
        Me.lblDescricao.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDescricao.Font = New System.Drawing.Font("Tahoma", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescricao.Location = New System.Drawing.Point(3, 43)
        Me.lblDescricao.Margin = New System.Windows.Forms.Padding(0)
        Me.lblDescricao.Name = "lblDescricao"
        Me.lblDescricao.Size = New System.Drawing.Size(421, 68)
        Me.lblDescricao.TabIndex = 50
        Me.lblDescricao.Text = "[Descricao]"
        '
        'frmBarDescontoItem
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.CancelButton = Me.btnCancelar
        Me.ClientSize = New System.Drawing.Size(427, 313)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel1)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximumSize = New System.Drawing.Size(1024, 738)
        Me.Name = "frmBarDescontoItem"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Mireria - Consulta de item"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.grpTipoDesconto.ResumeLayout(False)
        Me.grpTipoDesconto.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblDescricao As System.Windows.Forms.Label
    Friend WithEvents grpTipoDesconto As System.Windows.Forms.GroupBox
    Friend WithEvents rdEmPercentual As System.Windows.Forms.RadioButton
    Friend WithEvents rdEmValor As System.Windows.Forms.RadioButton
    Friend WithEvents lbOperacao As System.Windows.Forms.Label
    Friend WithEvents txtValor As System.Windows.Forms.TextBox
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
    Friend WithEvents btnConfirmar As System.Windows.Forms.Button
    Friend WithEvents barraTitulo As Alrarel.BarraDeTitulo.BarraTitulo
    Friend WithEvents lblPreco As System.Windows.Forms.Label
End Class
