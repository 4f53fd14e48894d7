<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmVendasCaixaFechamentoMFePOSDados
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

    'Requerido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'OBSERVAÇÃO: o código a seguir é necessário pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmVendasCaixaFechamentoMFePOSDados))
        Me.pnContent = New System.Windows.Forms.Panel()
        Me.txtCodigoNSUAdiquirente = New System.Windows.Forms.TextBox()
        Me.lbCodigoNSUAdiquirente = New System.Windows.Forms.Label()
        Me.txtCodigoNSUSEFAZ = New System.Windows.Forms.TextBox()
        Me.lbCodigoAutorizacaoSefaz = New System.Windows.Forms.Label()
        Me.lbInstituicaoFinanceira = New System.Windows.Forms.Label()
        Me.cbInstituicaoFinanceira = New System.Windows.Forms.ComboBox()
        Me.txtCodigoAutorizacaoAdiquirente = New System.Windows.Forms.TextBox()
        Me.lbCodigoAutorizacaoAdiquirente = New System.Windows.Forms.Label()
        Me.btnSalvar = New System.Windows.Forms.Button()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.pnContent.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnContent
        '
        Me.pnContent.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnContent.Controls.Add(Me.txtCodigoNSUAdiquirente)
        Me.pnContent.Controls.Add(Me.lbCodigoNSUAdiquirente)
        Me.pnContent.Controls.Add(Me.txtCodigoNSUSEFAZ)
        Me.pnContent.Controls.Add(Me.lbCodigoAutorizacaoSefaz)
        Me.pnContent.Controls.Add(Me.lbInstituicaoFinanceira)
        Me.pnContent.Controls.Add(Me.cbInstituicaoFinanceira)
        Me.pnContent.Controls.Add(Me.txtCodigoAutorizacaoAdiquirente)
        Me.pnContent.Controls.Add(Me.lbCodigoAutorizacaoAdiquirente)
        Me.pnContent.Controls.Add(Me.btnSalvar)
        Me.pnContent.Controls.Add(Me.btnCancelar)
        Me.pnContent.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnContent.Location = New System.Drawing.Point(0, 0)
        Me.pnContent.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.pnContent.Name = "pnContent"
        Me.pnContent.Size = New System.Drawing.Size(519, 438)
        Me.pnContent.TabIndex = 0
        '
        'txtCodigoNSUAdiquirente
        '
        Me.txtCodigoNSUAdiquirente.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.txtCodigoNSUAdiquirente.Location = New System.Drawing.Point(15, 126)
        Me.txtCodigoNSUAdiquirente.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtCodigoNSUAdiquirente.Name = "txtCodigoNSUAdiquirente"
        Me.txtCodigoNSUAdiquirente.Size = New System.Drawing.Size(481, 36)
        Me.txtCodigoNSUAdiquirente.TabIndex = 1
        '
        'lbCodigoNSUAdiquirente
        '
        Me.lbCodigoNSUAdiquirente.AutoSize = True
        Me.lbCodigoNSUAdiquirente.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbCodigoNSUAdiquirente.Location = New System.Drawing.Point(14, 92)
        Me.lbCodigoNSUAdiquirente.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbCodigoNSUAdiquirente.Name = "lbCodigoNSUAdiquirente"
        Me.lbCodigoNSUAdiquirente.Size = New System.Drawing.Size(267, 29)
        Me.lbCodigoNSUAdiquirente.TabIndex = 26
        Me.lbCodigoNSUAdiquirente.Text = "Código NSU Adquirente:"
        '
        'txtCodigoNSUSEFAZ
        '
        Me.txtCodigoNSUSEFAZ.Enabled = False
        Me.txtCodigoNSUSEFAZ.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.txtCodigoNSUSEFAZ.Location = New System.Drawing.Point(16, 45)
        Me.txtCodigoNSUSEFAZ.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtCodigoNSUSEFAZ.Name = "txtCodigoNSUSEFAZ"
        Me.txtCodigoNSUSEFAZ.Size = New System.Drawing.Size(481, 36)
        Me.txtCodigoNSUSEFAZ.TabIndex = 0
        '
        'lbCodigoAutorizacaoSefaz
        '
        Me.lbCodigoAutorizacaoSefaz.AutoSize = True
        Me.lbCodigoAutorizacaoSefaz.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbCodigoAutorizacaoSefaz.Location = New System.Drawing.Point(9, 11)
        Me.lbCodigoAutorizacaoSefaz.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbCodigoAutorizacaoSefaz.Name = "lbCodigoAutorizacaoSefaz"
        Me.lbCodigoAutorizacaoSefaz.Size = New System.Drawing.Size(166, 29)
        Me.lbCodigoAutorizacaoSefaz.TabIndex = 6
        Me.lbCodigoAutorizacaoSefaz.Text = "Codigo SEFAZ:"
        '
        'lbInstituicaoFinanceira
        '
        Me.lbInstituicaoFinanceira.AutoSize = True
        Me.lbInstituicaoFinanceira.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbInstituicaoFinanceira.Location = New System.Drawing.Point(16, 255)
        Me.lbInstituicaoFinanceira.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbInstituicaoFinanceira.Name = "lbInstituicaoFinanceira"
        Me.lbInstituicaoFinanceira.Size = New System.Drawing.Size(246, 29)
        Me.lbInstituicaoFinanceira.TabIndex = 23
        Me.lbInstituicaoFinanceira.Text = "Instituição Financeira:"
        '
        'cbInstituicaoFinanceira
        '
        Me.cbInstituicaoFinanceira.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.cbInstituicaoFinanceira.FormattingEnabled = True
        Me.cbInstituicaoFinanceira.ItemHeight = 29
        Me.cbInstituicaoFinanceira.Location = New System.Drawing.Point(15, 289)
        Me.cbInstituicaoFinanceira.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.cbInstituicaoFinanceira.Name = "cbInstituicaoFinanceira"
        Me.cbInstituicaoFinanceira.Size = New System.Drawing.Size(482, 37)
        Me.cbInstituicaoFinanceira.TabIndex = 3
        '
        'txtCodigoAutorizacaoAdiquirente
        '
        Me.txtCodigoAutorizacaoAdiquirente.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.txtCodigoAutorizacaoAdiquirente.Location = New System.Drawing.Point(16, 206)
        Me.txtCodigoAutorizacaoAdiquirente.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtCodigoAutorizacaoAdiquirente.Name = "txtCodigoAutorizacaoAdiquirente"
        Me.txtCodigoAutorizacaoAdiquirente.Size = New System.Drawing.Size(481, 36)
        Me.txtCodigoAutorizacaoAdiquirente.TabIndex = 2
        '
        'lbCodigoAutorizacaoAdiquirente
        '
        Me.lbCodigoAutorizacaoAdiquirente.AutoSize = True
        Me.lbCodigoAutorizacaoAdiquirente.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbCodigoAutorizacaoAdiquirente.Location = New System.Drawing.Point(9, 172)
        Me.lbCodigoAutorizacaoAdiquirente.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbCodigoAutorizacaoAdiquirente.Name = "lbCodigoAutorizacaoAdiquirente"
        Me.lbCodigoAutorizacaoAdiquirente.Size = New System.Drawing.Size(223, 29)
        Me.lbCodigoAutorizacaoAdiquirente.TabIndex = 18
        Me.lbCodigoAutorizacaoAdiquirente.Text = "Codigo Autorização:"
        '
        'btnSalvar
        '
        Me.btnSalvar.BackColor = System.Drawing.Color.FromArgb(CType(CType(88, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(110, Byte), Integer))
        Me.btnSalvar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSalvar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSalvar.ForeColor = System.Drawing.Color.White
        Me.btnSalvar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSalvar.Location = New System.Drawing.Point(296, 349)
        Me.btnSalvar.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.btnSalvar.Name = "btnSalvar"
        Me.btnSalvar.Size = New System.Drawing.Size(204, 66)
        Me.btnSalvar.TabIndex = 4
        Me.btnSalvar.Text = "Enter - Salvar"
        Me.btnSalvar.UseVisualStyleBackColor = False
        '
        'btnCancelar
        '
        Me.btnCancelar.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(78, Byte), Integer), CType(CType(50, Byte), Integer))
        Me.btnCancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancelar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancelar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancelar.ForeColor = System.Drawing.Color.White
        Me.btnCancelar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancelar.Location = New System.Drawing.Point(16, 349)
        Me.btnCancelar.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(204, 66)
        Me.btnCancelar.TabIndex = 5
        Me.btnCancelar.Text = "ESC - Cancelar"
        Me.btnCancelar.UseVisualStyleBackColor = False
        '
        'frmVendasCaixaFechamentoMFePOSDados
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(519, 438)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnContent)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Name = "frmVendasCaixaFechamentoMFePOSDados"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmVendasCaixaFechamentoMFePOSDados"
        Me.pnContent.ResumeLayout(False)
        Me.pnContent.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents pnContent As Panel
    Friend WithEvents btnSalvar As Button
    Friend WithEvents btnCancelar As Button
    Friend WithEvents txtCodigoAutorizacaoAdiquirente As TextBox
    Friend WithEvents lbCodigoAutorizacaoAdiquirente As Label
    Friend WithEvents lbInstituicaoFinanceira As Label
    Friend WithEvents cbInstituicaoFinanceira As ComboBox
    Friend WithEvents txtCodigoNSUSEFAZ As TextBox
    Friend WithEvents lbCodigoAutorizacaoSefaz As Label
    Friend WithEvents txtCodigoNSUAdiquirente As TextBox
    Friend WithEvents lbCodigoNSUAdiquirente As Label
End Class
