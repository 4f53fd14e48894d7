Namespace Visao.Configuracoes
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmConfig
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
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

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.grpNFCe = New System.Windows.Forms.GroupBox()
        Me.chkAtivado = New System.Windows.Forms.CheckBox()
        Me.lblCNPJ = New System.Windows.Forms.Label()
        Me.txtCNPJ = New System.Windows.Forms.TextBox()
        Me.lblUF = New System.Windows.Forms.Label()
        Me.cbUF = New System.Windows.Forms.ComboBox()
        Me.lblSerie = New System.Windows.Forms.Label()
        Me.txtSerie = New System.Windows.Forms.TextBox()
        Me.lblNumero = New System.Windows.Forms.Label()
        Me.txtNumero = New System.Windows.Forms.TextBox()
        Me.lblAmbiente = New System.Windows.Forms.Label()
        Me.cbAmbiente = New System.Windows.Forms.ComboBox()
        Me.lblCSC = New System.Windows.Forms.Label()
        Me.txtCSC = New System.Windows.Forms.TextBox()
        Me.lblOrdemCSC = New System.Windows.Forms.Label()
        Me.txtOrdemCSC = New System.Windows.Forms.TextBox()
        Me.lblCertificado = New System.Windows.Forms.Label()
        Me.cbCertificado = New System.Windows.Forms.ComboBox()
        Me.lblCertificadoArquivo = New System.Windows.Forms.Label()
        Me.txtCertificadoArquivo = New System.Windows.Forms.TextBox()
        Me.btnCertificadoArquivo = New System.Windows.Forms.Button()
        Me.lblCertificadoSenha = New System.Windows.Forms.Label()
        Me.txtCertificadoSenha = New System.Windows.Forms.TextBox()
        Me.btnSalvar = New System.Windows.Forms.Button()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.grpNFCe.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpNFCe
        '
        Me.grpNFCe.Controls.Add(Me.chkAtivado)
        Me.grpNFCe.Controls.Add(Me.lblCNPJ)
        Me.grpNFCe.Controls.Add(Me.txtCNPJ)
        Me.grpNFCe.Controls.Add(Me.lblUF)
        Me.grpNFCe.Controls.Add(Me.cbUF)
        Me.grpNFCe.Controls.Add(Me.lblSerie)
        Me.grpNFCe.Controls.Add(Me.txtSerie)
        Me.grpNFCe.Controls.Add(Me.lblNumero)
        Me.grpNFCe.Controls.Add(Me.txtNumero)
        Me.grpNFCe.Controls.Add(Me.lblAmbiente)
        Me.grpNFCe.Controls.Add(Me.cbAmbiente)
        Me.grpNFCe.Controls.Add(Me.lblCSC)
        Me.grpNFCe.Controls.Add(Me.txtCSC)
        Me.grpNFCe.Controls.Add(Me.lblOrdemCSC)
        Me.grpNFCe.Controls.Add(Me.txtOrdemCSC)
        Me.grpNFCe.Controls.Add(Me.lblCertificado)
        Me.grpNFCe.Controls.Add(Me.cbCertificado)
        Me.grpNFCe.Controls.Add(Me.lblCertificadoArquivo)
        Me.grpNFCe.Controls.Add(Me.txtCertificadoArquivo)
        Me.grpNFCe.Controls.Add(Me.btnCertificadoArquivo)
        Me.grpNFCe.Controls.Add(Me.lblCertificadoSenha)
        Me.grpNFCe.Controls.Add(Me.txtCertificadoSenha)
        Me.grpNFCe.Location = New System.Drawing.Point(12, 12)
        Me.grpNFCe.Name = "grpNFCe"
        Me.grpNFCe.Size = New System.Drawing.Size(490, 380)
        Me.grpNFCe.TabIndex = 0
        Me.grpNFCe.TabStop = False
        Me.grpNFCe.Tag = "NFCe"
        Me.grpNFCe.Text = "NFC-e"
        '
        'chkAtivado
        '
        Me.chkAtivado.Location = New System.Drawing.Point(170, 25)
        Me.chkAtivado.Name = "chkAtivado"
        Me.chkAtivado.Size = New System.Drawing.Size(300, 22)
        Me.chkAtivado.TabIndex = 0
        Me.chkAtivado.Text = "NFC-e ativada"
        '
        'lblCNPJ
        '
        Me.lblCNPJ.AutoSize = True
        Me.lblCNPJ.Location = New System.Drawing.Point(12, 60)
        Me.lblCNPJ.Name = "lblCNPJ"
        Me.lblCNPJ.Text = "CNPJ do emitente"
        '
        'txtCNPJ
        '
        Me.txtCNPJ.Location = New System.Drawing.Point(170, 57)
        Me.txtCNPJ.Name = "txtCNPJ"
        Me.txtCNPJ.Size = New System.Drawing.Size(300, 22)
        Me.txtCNPJ.TabIndex = 1
        '
        'lblUF
        '
        Me.lblUF.AutoSize = True
        Me.lblUF.Location = New System.Drawing.Point(12, 92)
        Me.lblUF.Name = "lblUF"
        Me.lblUF.Text = "UF"
        '
        'cbUF
        '
        Me.cbUF.Location = New System.Drawing.Point(170, 89)
        Me.cbUF.Name = "cbUF"
        Me.cbUF.Size = New System.Drawing.Size(80, 22)
        Me.cbUF.TabIndex = 2
        Me.cbUF.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'lblSerie
        '
        Me.lblSerie.AutoSize = True
        Me.lblSerie.Location = New System.Drawing.Point(12, 124)
        Me.lblSerie.Name = "lblSerie"
        Me.lblSerie.Text = "Série"
        '
        'txtSerie
        '
        Me.txtSerie.Location = New System.Drawing.Point(170, 121)
        Me.txtSerie.Name = "txtSerie"
        Me.txtSerie.Size = New System.Drawing.Size(80, 22)
        Me.txtSerie.TabIndex = 3
        '
        'lblNumero
        '
        Me.lblNumero.AutoSize = True
        Me.lblNumero.Location = New System.Drawing.Point(12, 156)
        Me.lblNumero.Name = "lblNumero"
        Me.lblNumero.Text = "Próximo número"
        '
        'txtNumero
        '
        Me.txtNumero.Location = New System.Drawing.Point(170, 153)
        Me.txtNumero.Name = "txtNumero"
        Me.txtNumero.Size = New System.Drawing.Size(120, 22)
        Me.txtNumero.TabIndex = 4
        '
        'lblAmbiente
        '
        Me.lblAmbiente.AutoSize = True
        Me.lblAmbiente.Location = New System.Drawing.Point(12, 188)
        Me.lblAmbiente.Name = "lblAmbiente"
        Me.lblAmbiente.Text = "Ambiente"
        '
        'cbAmbiente
        '
        Me.cbAmbiente.Location = New System.Drawing.Point(170, 185)
        Me.cbAmbiente.Name = "cbAmbiente"
        Me.cbAmbiente.Size = New System.Drawing.Size(200, 22)
        Me.cbAmbiente.TabIndex = 5
        Me.cbAmbiente.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'lblCSC
        '
        Me.lblCSC.AutoSize = True
        Me.lblCSC.Location = New System.Drawing.Point(12, 220)
        Me.lblCSC.Name = "lblCSC"
        Me.lblCSC.Text = "CSC (token)"
        '
        'txtCSC
        '
        Me.txtCSC.Location = New System.Drawing.Point(170, 217)
        Me.txtCSC.Name = "txtCSC"
        Me.txtCSC.Size = New System.Drawing.Size(300, 22)
        Me.txtCSC.TabIndex = 6
        '
        'lblOrdemCSC
        '
        Me.lblOrdemCSC.AutoSize = True
        Me.lblOrdemCSC.Location = New System.Drawing.Point(12, 252)
        Me.lblOrdemCSC.Name = "lblOrdemCSC"
        Me.lblOrdemCSC.Text = "ID do CSC"
        '
        'txtOrdemCSC
        '
        Me.txtOrdemCSC.Location = New System.Drawing.Point(170, 249)
        Me.txtOrdemCSC.Name = "txtOrdemCSC"
        Me.txtOrdemCSC.Size = New System.Drawing.Size(120, 22)
        Me.txtOrdemCSC.TabIndex = 7
        '
        'lblCertificado
        '
        Me.lblCertificado.AutoSize = True
        Me.lblCertificado.Location = New System.Drawing.Point(12, 284)
        Me.lblCertificado.Name = "lblCertificado"
        Me.lblCertificado.Text = "Certificado instalado"
        '
        'cbCertificado
        '
        Me.cbCertificado.Location = New System.Drawing.Point(170, 281)
        Me.cbCertificado.Name = "cbCertificado"
        Me.cbCertificado.Size = New System.Drawing.Size(300, 22)
        Me.cbCertificado.TabIndex = 8
        '
        'lblCertificadoArquivo
        '
        Me.lblCertificadoArquivo.AutoSize = True
        Me.lblCertificadoArquivo.Location = New System.Drawing.Point(12, 316)
        Me.lblCertificadoArquivo.Name = "lblCertificadoArquivo"
        Me.lblCertificadoArquivo.Text = "Arquivo do certificado"
        '
        'txtCertificadoArquivo
        '
        Me.txtCertificadoArquivo.Location = New System.Drawing.Point(170, 313)
        Me.txtCertificadoArquivo.Name = "txtCertificadoArquivo"
        Me.txtCertificadoArquivo.Size = New System.Drawing.Size(260, 22)
        Me.txtCertificadoArquivo.TabIndex = 9
        '
        'btnCertificadoArquivo
        '
        Me.btnCertificadoArquivo.Location = New System.Drawing.Point(435, 312)
        Me.btnCertificadoArquivo.Name = "btnCertificadoArquivo"
        Me.btnCertificadoArquivo.Size = New System.Drawing.Size(35, 24)
        Me.btnCertificadoArquivo.TabIndex = 10
        Me.btnCertificadoArquivo.Text = "..."
        '
        'lblCertificadoSenha
        '
        Me.lblCertificadoSenha.AutoSize = True
        Me.lblCertificadoSenha.Location = New System.Drawing.Point(12, 348)
        Me.lblCertificadoSenha.Name = "lblCertificadoSenha"
        Me.lblCertificadoSenha.Text = "Senha do certificado"
        '
        'txtCertificadoSenha
        '
        Me.txtCertificadoSenha.Location = New System.Drawing.Point(170, 345)
        Me.txtCertificadoSenha.Name = "txtCertificadoSenha"
        Me.txtCertificadoSenha.Size = New System.Drawing.Size(300, 22)
        Me.txtCertificadoSenha.TabIndex = 11
        Me.txtCertificadoSenha.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        '
        'btnSalvar
        '
        Me.btnSalvar.Location = New System.Drawing.Point(296, 402)
        Me.btnSalvar.Name = "btnSalvar"
        Me.btnSalvar.Size = New System.Drawing.Size(100, 28)
        Me.btnSalvar.TabIndex = 1
        Me.btnSalvar.Text = "Salvar"
        '
        'btnCancelar
        '
        Me.btnCancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancelar.Location = New System.Drawing.Point(402, 402)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(100, 28)
        Me.btnCancelar.TabIndex = 2
        Me.btnCancelar.Text = "Cancelar"
        '
        'frmConfig
        '
        Me.AcceptButton = Me.btnSalvar
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancelar
        Me.ClientSize = New System.Drawing.Size(514, 442)
        Me.Controls.Add(Me.grpNFCe)
        Me.Controls.Add(Me.btnSalvar)
        Me.Controls.Add(Me.btnCancelar)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmConfig"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Configurações"
        Me.grpNFCe.ResumeLayout(False)
        Me.grpNFCe.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents grpNFCe As System.Windows.Forms.GroupBox
    Friend WithEvents chkAtivado As System.Windows.Forms.CheckBox
    Friend WithEvents lblCNPJ As System.Windows.Forms.Label
    Friend WithEvents txtCNPJ As System.Windows.Forms.TextBox
    Friend WithEvents lblUF As System.Windows.Forms.Label
    Friend WithEvents cbUF As System.Windows.Forms.ComboBox
    Friend WithEvents lblSerie As System.Windows.Forms.Label
    Friend WithEvents txtSerie As System.Windows.Forms.TextBox
    Friend WithEvents lblNumero As System.Windows.Forms.Label
    Friend WithEvents txtNumero As System.Windows.Forms.TextBox
    Friend WithEvents lblAmbiente As System.Windows.Forms.Label
    Friend WithEvents cbAmbiente As System.Windows.Forms.ComboBox
    Friend WithEvents lblCSC As System.Windows.Forms.Label
    Friend WithEvents txtCSC As System.Windows.Forms.TextBox
    Friend WithEvents lblOrdemCSC As System.Windows.Forms.Label
    Friend WithEvents txtOrdemCSC As System.Windows.Forms.TextBox
    Friend WithEvents lblCertificado As System.Windows.Forms.Label
    Friend WithEvents cbCertificado As System.Windows.Forms.ComboBox
    Friend WithEvents lblCertificadoArquivo As System.Windows.Forms.Label
    Friend WithEvents txtCertificadoArquivo As System.Windows.Forms.TextBox
    Friend WithEvents btnCertificadoArquivo As System.Windows.Forms.Button
    Friend WithEvents lblCertificadoSenha As System.Windows.Forms.Label
    Friend WithEvents txtCertificadoSenha As System.Windows.Forms.TextBox
    Friend WithEvents btnSalvar As System.Windows.Forms.Button
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
End Class
End Namespace
