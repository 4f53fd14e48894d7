<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConfiguracaoInicialListaConfiguracoes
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
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConfiguracaoInicialListaConfiguracoes))
        Me.pnPrincipal = New System.Windows.Forms.Panel()
        Me.pnLegendas = New System.Windows.Forms.Panel()
        Me.tbMensagem = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.lbDescricaoMensagem = New System.Windows.Forms.Label()
        Me.lbMensagemUsuario = New System.Windows.Forms.Label()
        Me.dgConfiguracoes = New System.Windows.Forms.DataGridView()
        Me.pnRodape = New System.Windows.Forms.Panel()
        Me.btnConfirmar = New System.Windows.Forms.Button()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.lbConfiguracoes = New System.Windows.Forms.Label()
        Me.btnFechar = New System.Windows.Forms.Button()
        Me.lbLine = New System.Windows.Forms.Label()
        Me.lbAviso = New System.Windows.Forms.Label()
        Me.pnPrincipal.SuspendLayout()
        Me.pnLegendas.SuspendLayout()
        Me.tbMensagem.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.dgConfiguracoes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnRodape.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnPrincipal
        '
        Me.pnPrincipal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnPrincipal.Controls.Add(Me.pnLegendas)
        Me.pnPrincipal.Controls.Add(Me.lbMensagemUsuario)
        Me.pnPrincipal.Controls.Add(Me.dgConfiguracoes)
        Me.pnPrincipal.Controls.Add(Me.pnRodape)
        Me.pnPrincipal.Controls.Add(Me.lbConfiguracoes)
        Me.pnPrincipal.Controls.Add(Me.btnFechar)
        Me.pnPrincipal.Controls.Add(Me.lbLine)
        Me.pnPrincipal.Controls.Add(Me.lbAviso)
        Me.pnPrincipal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnPrincipal.Location = New System.Drawing.Point(0, 0)
        Me.pnPrincipal.Name = "pnPrincipal"
        Me.pnPrincipal.Size = New System.Drawing.Size(394, 406)
        Me.pnPrincipal.TabIndex = 19
        '
        'pnLegendas
        '
        Me.pnLegendas.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnLegendas.Controls.Add(Me.tbMensagem)
        Me.pnLegendas.Location = New System.Drawing.Point(0, 287)
        Me.pnLegendas.Name = "pnLegendas"
        Me.pnLegendas.Size = New System.Drawing.Size(394, 42)
        Me.pnLegendas.TabIndex = 67
        '
        'tbMensagem
        '
        Me.tbMensagem.BackColor = System.Drawing.Color.Gainsboro
        Me.tbMensagem.ColumnCount = 2
        Me.tbMensagem.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 8.163265!))
        Me.tbMensagem.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 91.83673!))
        Me.tbMensagem.Controls.Add(Me.Panel1, 0, 0)
        Me.tbMensagem.Controls.Add(Me.Panel2, 1, 0)
        Me.tbMensagem.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbMensagem.Location = New System.Drawing.Point(0, 0)
        Me.tbMensagem.Name = "tbMensagem"
        Me.tbMensagem.RowCount = 1
        Me.tbMensagem.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tbMensagem.Size = New System.Drawing.Size(392, 40)
        Me.tbMensagem.TabIndex = 65
        '
        'Panel1
        '
        Me.Panel1.BackgroundImage = My.Resources.Resources.Capturar_removebg_preview
        Me.Panel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.Panel1.Location = New System.Drawing.Point(3, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(25, 34)
        Me.Panel1.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.lbDescricaoMensagem)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(34, 3)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(355, 34)
        Me.Panel2.TabIndex = 1
        '
        'lbDescricaoMensagem
        '
        Me.lbDescricaoMensagem.AutoSize = True
        Me.lbDescricaoMensagem.Font = New System.Drawing.Font("Tahoma", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbDescricaoMensagem.ForeColor = System.Drawing.Color.Red
        Me.lbDescricaoMensagem.Location = New System.Drawing.Point(2, 7)
        Me.lbDescricaoMensagem.Name = "lbDescricaoMensagem"
        Me.lbDescricaoMensagem.Size = New System.Drawing.Size(415, 24)
        Me.lbDescricaoMensagem.TabIndex = 0
        Me.lbDescricaoMensagem.Text = "Por segurança as configurações de TEF, NFC-e e integrações Delivery (IFood, Uber " &
    "Eats e " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Pede Aí) não serão clonadas e deverão ser feitas manualmente."
        '
        'lbMensagemUsuario
        '
        Me.lbMensagemUsuario.AutoSize = True
        Me.lbMensagemUsuario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbMensagemUsuario.ForeColor = System.Drawing.Color.Black
        Me.lbMensagemUsuario.Location = New System.Drawing.Point(11, 56)
        Me.lbMensagemUsuario.Name = "lbMensagemUsuario"
        Me.lbMensagemUsuario.Size = New System.Drawing.Size(227, 17)
        Me.lbMensagemUsuario.TabIndex = 64
        Me.lbMensagemUsuario.Tag = ""
        Me.lbMensagemUsuario.Text = "Selecione abaixo uma configuração:"
        '
        'dgConfiguracoes
        '
        Me.dgConfiguracoes.AllowUserToOrderColumns = True
        Me.dgConfiguracoes.AllowUserToResizeColumns = False
        Me.dgConfiguracoes.AllowUserToResizeRows = False
        DataGridViewCellStyle7.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgConfiguracoes.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle7
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgConfiguracoes.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle8
        Me.dgConfiguracoes.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgConfiguracoes.Location = New System.Drawing.Point(-1, 97)
        Me.dgConfiguracoes.Name = "dgConfiguracoes"
        Me.dgConfiguracoes.RowHeadersVisible = False
        Me.dgConfiguracoes.RowHeadersWidth = 62
        Me.dgConfiguracoes.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgConfiguracoes.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgConfiguracoes.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgConfiguracoes.Size = New System.Drawing.Size(392, 189)
        Me.dgConfiguracoes.TabIndex = 63
        '
        'pnRodape
        '
        Me.pnRodape.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pnRodape.Controls.Add(Me.btnConfirmar)
        Me.pnRodape.Controls.Add(Me.btnCancelar)
        Me.pnRodape.Location = New System.Drawing.Point(-1, 347)
        Me.pnRodape.Name = "pnRodape"
        Me.pnRodape.Size = New System.Drawing.Size(395, 56)
        Me.pnRodape.TabIndex = 22
        '
        'btnConfirmar
        '
        Me.btnConfirmar.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.btnConfirmar.Location = New System.Drawing.Point(176, 16)
        Me.btnConfirmar.Name = "btnConfirmar"
        Me.btnConfirmar.Size = New System.Drawing.Size(95, 29)
        Me.btnConfirmar.TabIndex = 8
        Me.btnConfirmar.Text = "Sim"
        Me.btnConfirmar.UseVisualStyleBackColor = True
        '
        'btnCancelar
        '
        Me.btnCancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancelar.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.btnCancelar.Location = New System.Drawing.Point(287, 16)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(95, 29)
        Me.btnCancelar.TabIndex = 9
        Me.btnCancelar.Text = "Não"
        Me.btnCancelar.UseVisualStyleBackColor = True
        '
        'lbConfiguracoes
        '
        Me.lbConfiguracoes.AutoSize = True
        Me.lbConfiguracoes.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbConfiguracoes.ForeColor = System.Drawing.Color.Black
        Me.lbConfiguracoes.Location = New System.Drawing.Point(8, 30)
        Me.lbConfiguracoes.Name = "lbConfiguracoes"
        Me.lbConfiguracoes.Size = New System.Drawing.Size(250, 24)
        Me.lbConfiguracoes.TabIndex = 20
        Me.lbConfiguracoes.Tag = ""
        Me.lbConfiguracoes.Text = "Configurações encontradas"
        '
        'btnFechar
        '
        Me.btnFechar.BackColor = System.Drawing.Color.Transparent
        Me.btnFechar.BackgroundImage = My.Resources.Resources.fechar1
        Me.btnFechar.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnFechar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnFechar.ForeColor = System.Drawing.Color.Transparent
        Me.btnFechar.Location = New System.Drawing.Point(435, 5)
        Me.btnFechar.Name = "btnFechar"
        Me.btnFechar.Size = New System.Drawing.Size(39, 33)
        Me.btnFechar.TabIndex = 23
        Me.btnFechar.UseVisualStyleBackColor = False
        '
        'lbLine
        '
        Me.lbLine.AutoSize = True
        Me.lbLine.BackColor = System.Drawing.Color.Transparent
        Me.lbLine.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbLine.ForeColor = System.Drawing.Color.Black
        Me.lbLine.Location = New System.Drawing.Point(8, 40)
        Me.lbLine.Name = "lbLine"
        Me.lbLine.Size = New System.Drawing.Size(477, 20)
        Me.lbLine.TabIndex = 21
        Me.lbLine.Tag = ""
        Me.lbLine.Text = "____________________________________________________"
        '
        'lbAviso
        '
        Me.lbAviso.AutoSize = True
        Me.lbAviso.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbAviso.ForeColor = System.Drawing.SystemColors.AppWorkspace
        Me.lbAviso.Location = New System.Drawing.Point(8, 5)
        Me.lbAviso.Name = "lbAviso"
        Me.lbAviso.Size = New System.Drawing.Size(40, 17)
        Me.lbAviso.TabIndex = 19
        Me.lbAviso.Text = "Aviso"
        '
        'frmConfiguracaoInicialListaConfiguracoes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(394, 406)
        Me.Controls.Add(Me.pnPrincipal)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmConfiguracaoInicialListaConfiguracoes"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Configurações encontradas"
        Me.pnPrincipal.ResumeLayout(False)
        Me.pnPrincipal.PerformLayout()
        Me.pnLegendas.ResumeLayout(False)
        Me.tbMensagem.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.dgConfiguracoes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnRodape.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents pnPrincipal As Panel
    Friend WithEvents pnRodape As Panel
    Friend WithEvents btnConfirmar As Button
    Friend WithEvents btnCancelar As Button
    Friend WithEvents lbConfiguracoes As Label
    Friend WithEvents btnFechar As Button
    Friend WithEvents lbLine As Label
    Friend WithEvents lbAviso As Label
    Friend WithEvents lbMensagemUsuario As Label
    Friend WithEvents dgConfiguracoes As DataGridView
    Friend WithEvents tbMensagem As TableLayoutPanel
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Panel2 As Panel
    Friend WithEvents lbDescricaoMensagem As Label
    Friend WithEvents pnLegendas As Panel
End Class
