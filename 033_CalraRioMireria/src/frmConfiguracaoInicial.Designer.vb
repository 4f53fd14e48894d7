<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConfiguracaoInicial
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConfiguracaoInicial))
        Me.pnPrincipal = New System.Windows.Forms.Panel()
        Me.pnRodape = New System.Windows.Forms.Panel()
        Me.btnConfirmar = New System.Windows.Forms.Button()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.pnImportacao = New System.Windows.Forms.Panel()
        Me.rbNovaConfiguracao = New System.Windows.Forms.RadioButton()
        Me.rbImportarConfiguracaoXML = New System.Windows.Forms.RadioButton()
        Me.rbClonarConfiguracao = New System.Windows.Forms.RadioButton()
        Me.lbMensagemUsuario = New System.Windows.Forms.Label()
        Me.btnFechar = New System.Windows.Forms.Button()
        Me.lbLine = New System.Windows.Forms.Label()
        Me.lbAviso = New System.Windows.Forms.Label()
        Me.pnPrincipal.SuspendLayout()
        Me.pnRodape.SuspendLayout()
        Me.pnImportacao.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnPrincipal
        '
        Me.pnPrincipal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnPrincipal.Controls.Add(Me.pnRodape)
        Me.pnPrincipal.Controls.Add(Me.pnImportacao)
        Me.pnPrincipal.Controls.Add(Me.lbMensagemUsuario)
        Me.pnPrincipal.Controls.Add(Me.btnFechar)
        Me.pnPrincipal.Controls.Add(Me.lbLine)
        Me.pnPrincipal.Controls.Add(Me.lbAviso)
        Me.pnPrincipal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnPrincipal.Location = New System.Drawing.Point(0, 0)
        Me.pnPrincipal.Name = "pnPrincipal"
        Me.pnPrincipal.Size = New System.Drawing.Size(476, 317)
        Me.pnPrincipal.TabIndex = 19
        '
        'pnRodape
        '
        Me.pnRodape.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pnRodape.Controls.Add(Me.btnConfirmar)
        Me.pnRodape.Controls.Add(Me.btnCancelar)
        Me.pnRodape.Location = New System.Drawing.Point(-1, 260)
        Me.pnRodape.Name = "pnRodape"
        Me.pnRodape.Size = New System.Drawing.Size(476, 56)
        Me.pnRodape.TabIndex = 22
        '
        'btnConfirmar
        '
        Me.btnConfirmar.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.btnConfirmar.Location = New System.Drawing.Point(259, 15)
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
        Me.btnCancelar.Location = New System.Drawing.Point(370, 15)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(95, 29)
        Me.btnCancelar.TabIndex = 9
        Me.btnCancelar.Text = "Não"
        Me.btnCancelar.UseVisualStyleBackColor = True
        '
        'pnImportacao
        '
        Me.pnImportacao.Controls.Add(Me.rbNovaConfiguracao)
        Me.pnImportacao.Controls.Add(Me.rbImportarConfiguracaoXML)
        Me.pnImportacao.Controls.Add(Me.rbClonarConfiguracao)
        Me.pnImportacao.Location = New System.Drawing.Point(55, 94)
        Me.pnImportacao.Name = "pnImportacao"
        Me.pnImportacao.Size = New System.Drawing.Size(324, 119)
        Me.pnImportacao.TabIndex = 24
        '
        'rbNovaConfiguracao
        '
        Me.rbNovaConfiguracao.AutoSize = True
        Me.rbNovaConfiguracao.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.rbNovaConfiguracao.Location = New System.Drawing.Point(3, 92)
        Me.rbNovaConfiguracao.Name = "rbNovaConfiguracao"
        Me.rbNovaConfiguracao.Size = New System.Drawing.Size(338, 24)
        Me.rbNovaConfiguracao.TabIndex = 20
        Me.rbNovaConfiguracao.Text = "Realizar nova configuração manualmente"
        Me.rbNovaConfiguracao.UseVisualStyleBackColor = True
        '
        'rbImportarConfiguracaoXML
        '
        Me.rbImportarConfiguracaoXML.AutoSize = True
        Me.rbImportarConfiguracaoXML.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.rbImportarConfiguracaoXML.Location = New System.Drawing.Point(3, 49)
        Me.rbImportarConfiguracaoXML.Name = "rbImportarConfiguracaoXML"
        Me.rbImportarConfiguracaoXML.Size = New System.Drawing.Size(259, 24)
        Me.rbImportarConfiguracaoXML.TabIndex = 19
        Me.rbImportarConfiguracaoXML.Text = "Importar XML de Configuração"
        Me.rbImportarConfiguracaoXML.UseVisualStyleBackColor = True
        '
        'rbClonarConfiguracao
        '
        Me.rbClonarConfiguracao.AutoSize = True
        Me.rbClonarConfiguracao.Checked = True
        Me.rbClonarConfiguracao.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.rbClonarConfiguracao.Location = New System.Drawing.Point(3, 3)
        Me.rbClonarConfiguracao.Name = "rbClonarConfiguracao"
        Me.rbClonarConfiguracao.Size = New System.Drawing.Size(314, 24)
        Me.rbClonarConfiguracao.TabIndex = 18
        Me.rbClonarConfiguracao.TabStop = True
        Me.rbClonarConfiguracao.Text = "Clonar configuração de outra máquina"
        Me.rbClonarConfiguracao.UseVisualStyleBackColor = True
        '
        'lbMensagemUsuario
        '
        Me.lbMensagemUsuario.AutoSize = True
        Me.lbMensagemUsuario.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.lbMensagemUsuario.ForeColor = System.Drawing.Color.Black
        Me.lbMensagemUsuario.Location = New System.Drawing.Point(8, 30)
        Me.lbMensagemUsuario.Name = "lbMensagemUsuario"
        Me.lbMensagemUsuario.Size = New System.Drawing.Size(550, 21)
        Me.lbMensagemUsuario.TabIndex = 20
        Me.lbMensagemUsuario.Tag = ""
        Me.lbMensagemUsuario.Text = "Não encontramos configurações para essa máquina. O que deseja fazer?"
        '
        'btnFechar
        '
        Me.btnFechar.BackColor = System.Drawing.Color.Transparent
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
        Me.lbLine.Size = New System.Drawing.Size(585, 20)
        Me.lbLine.TabIndex = 21
        Me.lbLine.Tag = ""
        Me.lbLine.Text = "________________________________________________________________"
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
        'frmConfiguracaoInicial
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(476, 317)
        Me.Controls.Add(Me.pnPrincipal)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmConfiguracaoInicial"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Configurações - Primeiros Passos"
        Me.pnPrincipal.ResumeLayout(False)
        Me.pnPrincipal.PerformLayout()
        Me.pnRodape.ResumeLayout(False)
        Me.pnImportacao.ResumeLayout(False)
        Me.pnImportacao.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnPrincipal As Panel
    Friend WithEvents pnRodape As Panel
    Friend WithEvents btnConfirmar As Button
    Friend WithEvents btnCancelar As Button
    Friend WithEvents pnImportacao As Panel
    Friend WithEvents rbNovaConfiguracao As RadioButton
    Friend WithEvents rbImportarConfiguracaoXML As RadioButton
    Friend WithEvents rbClonarConfiguracao As RadioButton
    Friend WithEvents lbMensagemUsuario As Label
    Friend WithEvents btnFechar As Button
    Friend WithEvents lbLine As Label
    Friend WithEvents lbAviso As Label
End Class
