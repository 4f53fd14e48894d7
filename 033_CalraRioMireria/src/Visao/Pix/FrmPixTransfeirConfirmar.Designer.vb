Namespace Visao.Pix
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmPixTransfeirConfirmar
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

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.barraTitulo = New Alrarel.BarraDeTitulo.BarraTitulo()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.lbMsg = New System.Windows.Forms.Label()
        Me.lbMsgLabel = New System.Windows.Forms.Label()
        Me.lbData = New System.Windows.Forms.Label()
        Me.lbCPF = New System.Windows.Forms.Label()
        Me.lbConta = New System.Windows.Forms.Label()
        Me.lbAgencia = New System.Windows.Forms.Label()
        Me.lbInstituicao = New System.Windows.Forms.Label()
        Me.lbNome = New System.Windows.Forms.Label()
        Me.lbValor = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnVoltar = New System.Windows.Forms.Button()
        Me.btnConfirmar = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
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
        Me.barraTitulo.Size = New System.Drawing.Size(439, 42)
        Me.barraTitulo.TabIndex = 139
        Me.barraTitulo.TabStop = False
        Me.barraTitulo.Titulo = "Confirmar Transferência"
        Me.barraTitulo.TituloVideo = ""
        Me.barraTitulo.VisibleAjuda = Alrarel.BarraDeTitulo.ViewOptions.Exibir
        Me.barraTitulo.VisibleFechar = False
        Me.barraTitulo.VisibleIcone = True
        Me.barraTitulo.VisibleMaximizar = False
        Me.barraTitulo.VisibleVideo = Alrarel.BarraDeTitulo.ViewOptions.Exibir
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Controls.Add(Me.lbMsg)
        Me.Panel1.Controls.Add(Me.lbMsgLabel)
        Me.Panel1.Controls.Add(Me.lbData)
        Me.Panel1.Controls.Add(Me.lbCPF)
        Me.Panel1.Controls.Add(Me.lbConta)
        Me.Panel1.Controls.Add(Me.lbAgencia)
        Me.Panel1.Controls.Add(Me.lbInstituicao)
        Me.Panel1.Controls.Add(Me.lbNome)
        Me.Panel1.Controls.Add(Me.lbValor)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.btnVoltar)
        Me.Panel1.Controls.Add(Me.btnConfirmar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 42)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(439, 521)
        Me.Panel1.TabIndex = 140
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Gainsboro
        Me.Panel2.Location = New System.Drawing.Point(22, 412)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(394, 2)
        Me.Panel2.TabIndex = 168
        '
        'lbMsg
        '
        Me.lbMsg.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbMsg.Location = New System.Drawing.Point(155, 284)
        Me.lbMsg.Name = "lbMsg"
        Me.lbMsg.Size = New System.Drawing.Size(261, 108)
        Me.lbMsg.TabIndex = 167
        Me.lbMsg.Text = "Mensagem"
        '
        'lbMsgLabel
        '
        Me.lbMsgLabel.AutoSize = True
        Me.lbMsgLabel.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbMsgLabel.Location = New System.Drawing.Point(18, 284)
        Me.lbMsgLabel.Name = "lbMsgLabel"
        Me.lbMsgLabel.Size = New System.Drawing.Size(102, 19)
        Me.lbMsgLabel.TabIndex = 166
        Me.lbMsgLabel.Text = "Mensagem:"
        '
        'lbData
        '
        Me.lbData.AutoSize = True
        Me.lbData.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbData.Location = New System.Drawing.Point(155, 247)
        Me.lbData.Name = "lbData"
        Me.lbData.Size = New System.Drawing.Size(41, 19)
        Me.lbData.TabIndex = 165
        Me.lbData.Text = "Data"
        '
        'lbCPF
        '
        Me.lbCPF.AutoSize = True
        Me.lbCPF.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbCPF.Location = New System.Drawing.Point(155, 209)
        Me.lbCPF.Name = "lbCPF"
        Me.lbCPF.Size = New System.Drawing.Size(36, 19)
        Me.lbCPF.TabIndex = 164
        Me.lbCPF.Text = "CPF"
        '
        'lbConta
        '
        Me.lbConta.AutoSize = True
        Me.lbConta.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbConta.Location = New System.Drawing.Point(155, 171)
        Me.lbConta.Name = "lbConta"
        Me.lbConta.Size = New System.Drawing.Size(50, 19)
        Me.lbConta.TabIndex = 163
        Me.lbConta.Text = "Conta"
        '
        'lbAgencia
        '
        Me.lbAgencia.AutoSize = True
        Me.lbAgencia.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbAgencia.Location = New System.Drawing.Point(155, 133)
        Me.lbAgencia.Name = "lbAgencia"
        Me.lbAgencia.Size = New System.Drawing.Size(65, 19)
        Me.lbAgencia.TabIndex = 162
        Me.lbAgencia.Text = "Agencia"
        '
        'lbInstituicao
        '
        Me.lbInstituicao.AutoSize = True
        Me.lbInstituicao.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbInstituicao.Location = New System.Drawing.Point(155, 100)
        Me.lbInstituicao.Name = "lbInstituicao"
        Me.lbInstituicao.Size = New System.Drawing.Size(82, 19)
        Me.lbInstituicao.TabIndex = 161
        Me.lbInstituicao.Text = "Instituicao"
        '
        'lbNome
        '
        Me.lbNome.AutoSize = True
        Me.lbNome.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbNome.Location = New System.Drawing.Point(155, 64)
        Me.lbNome.Name = "lbNome"
        Me.lbNome.Size = New System.Drawing.Size(51, 19)
        Me.lbNome.TabIndex = 159
        Me.lbNome.Text = "Nome"
        '
        'lbValor
        '
        Me.lbValor.AutoSize = True
        Me.lbValor.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbValor.Location = New System.Drawing.Point(155, 26)
        Me.lbValor.Name = "lbValor"
        Me.lbValor.Size = New System.Drawing.Size(65, 19)
        Me.lbValor.TabIndex = 158
        Me.lbValor.Text = "R$ 0,00"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(18, 247)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(54, 19)
        Me.Label8.TabIndex = 157
        Me.Label8.Text = "Data:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(18, 209)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(97, 19)
        Me.Label7.TabIndex = 156
        Me.Label7.Text = "CNPJ/CPF:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(18, 64)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(62, 19)
        Me.Label6.TabIndex = 155
        Me.Label6.Text = "Nome:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(18, 171)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(63, 19)
        Me.Label5.TabIndex = 154
        Me.Label5.Text = "Conta:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(18, 133)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(80, 19)
        Me.Label4.TabIndex = 153
        Me.Label4.Text = "Agência:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(18, 100)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(102, 19)
        Me.Label3.TabIndex = 152
        Me.Label3.Text = "Instituição:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(18, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(119, 19)
        Me.Label1.TabIndex = 150
        Me.Label1.Text = "Transferindo:"
        '
        'btnVoltar
        '
        Me.btnVoltar.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(78, Byte), Integer), CType(CType(50, Byte), Integer))
        Me.btnVoltar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnVoltar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnVoltar.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnVoltar.ForeColor = System.Drawing.Color.White
        Me.btnVoltar.Location = New System.Drawing.Point(20, 447)
        Me.btnVoltar.Name = "btnVoltar"
        Me.btnVoltar.Size = New System.Drawing.Size(144, 33)
        Me.btnVoltar.TabIndex = 149
        Me.btnVoltar.Text = "Esc - Voltar"
        Me.btnVoltar.UseVisualStyleBackColor = False
        '
        'btnConfirmar
        '
        Me.btnConfirmar.BackColor = System.Drawing.Color.FromArgb(CType(CType(88, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(110, Byte), Integer))
        Me.btnConfirmar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnConfirmar.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnConfirmar.ForeColor = System.Drawing.Color.White
        Me.btnConfirmar.Location = New System.Drawing.Point(272, 447)
        Me.btnConfirmar.Name = "btnConfirmar"
        Me.btnConfirmar.Size = New System.Drawing.Size(144, 33)
        Me.btnConfirmar.TabIndex = 148
        Me.btnConfirmar.Text = "F3 - Continuar"
        Me.btnConfirmar.UseVisualStyleBackColor = False
        '
        'FrmPixTransfeirConfirmar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnVoltar
        Me.ClientSize = New System.Drawing.Size(439, 563)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.barraTitulo)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.Name = "FrmPixTransfeirConfirmar"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FrmPixTransfeirConfirmar"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents barraTitulo As Alrarel.BarraDeTitulo.BarraTitulo
    Friend WithEvents Panel1 As Panel
    Friend WithEvents btnVoltar As Button
    Friend WithEvents btnConfirmar As Button
    Friend WithEvents lbData As Label
    Friend WithEvents lbCPF As Label
    Friend WithEvents lbConta As Label
    Friend WithEvents lbAgencia As Label
    Friend WithEvents lbInstituicao As Label
    Friend WithEvents lbNome As Label
    Friend WithEvents lbValor As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents lbMsg As Label
    Friend WithEvents lbMsgLabel As Label
    Friend WithEvents Panel2 As Panel
End Class
End Namespace
