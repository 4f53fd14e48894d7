<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPixContasBancarias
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
        Me.barraTitulo = New Alrarel.BarraDeTitulo.BarraTitulo()
        Me.pnSelecaoConta = New System.Windows.Forms.Panel()
        Me.btnVoltar = New System.Windows.Forms.Button()
        Me.btnSalvar = New System.Windows.Forms.Button()
        Me.cbConta = New System.Windows.Forms.ComboBox()
        Me.lblSelecioneConta = New System.Windows.Forms.Label()
        Me.btnBuscarContas = New System.Windows.Forms.Button()
        Me.pnSelecaoConta.SuspendLayout()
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
        Me.barraTitulo.Size = New System.Drawing.Size(325, 42)
        Me.barraTitulo.TabIndex = 138
        Me.barraTitulo.TabStop = False
        Me.barraTitulo.Titulo = "Contas AlrarelPay"
        Me.barraTitulo.TituloVideo = ""
        Me.barraTitulo.VisibleAjuda = Alrarel.BarraDeTitulo.ViewOptions.Invisible
        Me.barraTitulo.VisibleFechar = False
        Me.barraTitulo.VisibleIcone = True
        Me.barraTitulo.VisibleMaximizar = False
        Me.barraTitulo.VisibleVideo = Alrarel.BarraDeTitulo.ViewOptions.Invisible
        '
        'pnSelecaoConta
        '
        Me.pnSelecaoConta.BackColor = System.Drawing.Color.White
        Me.pnSelecaoConta.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnSelecaoConta.Controls.Add(Me.btnBuscarContas)
        Me.pnSelecaoConta.Controls.Add(Me.btnVoltar)
        Me.pnSelecaoConta.Controls.Add(Me.btnSalvar)
        Me.pnSelecaoConta.Controls.Add(Me.cbConta)
        Me.pnSelecaoConta.Controls.Add(Me.lblSelecioneConta)
        Me.pnSelecaoConta.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnSelecaoConta.Location = New System.Drawing.Point(0, 42)
        Me.pnSelecaoConta.Name = "pnSelecaoConta"
        Me.pnSelecaoConta.Size = New System.Drawing.Size(325, 198)
        Me.pnSelecaoConta.TabIndex = 139
        '
        'btnVoltar
        '
        Me.btnVoltar.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(78, Byte), Integer), CType(CType(50, Byte), Integer))
        Me.btnVoltar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnVoltar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnVoltar.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnVoltar.ForeColor = System.Drawing.Color.White
        Me.btnVoltar.Location = New System.Drawing.Point(20, 129)
        Me.btnVoltar.Name = "btnVoltar"
        Me.btnVoltar.Size = New System.Drawing.Size(122, 33)
        Me.btnVoltar.TabIndex = 3
        Me.btnVoltar.Text = "Esc - Voltar"
        Me.btnVoltar.UseVisualStyleBackColor = False
        '
        'btnSalvar
        '
        Me.btnSalvar.BackColor = System.Drawing.Color.FromArgb(CType(CType(88, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(110, Byte), Integer))
        Me.btnSalvar.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnSalvar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSalvar.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSalvar.ForeColor = System.Drawing.Color.White
        Me.btnSalvar.Location = New System.Drawing.Point(170, 129)
        Me.btnSalvar.Name = "btnSalvar"
        Me.btnSalvar.Size = New System.Drawing.Size(122, 33)
        Me.btnSalvar.TabIndex = 2
        Me.btnSalvar.Text = "F1 - Salvar"
        Me.btnSalvar.UseVisualStyleBackColor = False
        '
        'cbConta
        '
        Me.cbConta.DisplayMember = "Name"
        Me.cbConta.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbConta.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbConta.FormattingEnabled = True
        Me.cbConta.Location = New System.Drawing.Point(20, 57)
        Me.cbConta.Name = "cbConta"
        Me.cbConta.Size = New System.Drawing.Size(236, 27)
        Me.cbConta.TabIndex = 141
        Me.cbConta.ValueMember = "id"
        '
        'lblSelecioneConta
        '
        Me.lblSelecioneConta.AutoSize = True
        Me.lblSelecioneConta.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSelecioneConta.Location = New System.Drawing.Point(16, 26)
        Me.lblSelecioneConta.Name = "lblSelecioneConta"
        Me.lblSelecioneConta.Size = New System.Drawing.Size(161, 19)
        Me.lblSelecioneConta.TabIndex = 140
        Me.lblSelecioneConta.Text = "Selecione a Conta:"
        '
        'btnBuscarContas
        '
        Me.btnBuscarContas.Image = My.Resources.Resources.BtnAtualizar
        Me.btnBuscarContas.Location = New System.Drawing.Point(262, 57)
        Me.btnBuscarContas.Name = "btnBuscarContas"
        Me.btnBuscarContas.Size = New System.Drawing.Size(30, 26)
        Me.btnBuscarContas.TabIndex = 145
        Me.btnBuscarContas.UseVisualStyleBackColor = True
        '
        'frmPixContasBancarias
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnVoltar
        Me.ClientSize = New System.Drawing.Size(325, 240)
        Me.Controls.Add(Me.pnSelecaoConta)
        Me.Controls.Add(Me.barraTitulo)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.Name = "frmPixContasBancarias"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmPixContasBancarias"
        Me.pnSelecaoConta.ResumeLayout(False)
        Me.pnSelecaoConta.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents barraTitulo As Alrarel.BarraDeTitulo.BarraTitulo
    Friend WithEvents pnSelecaoConta As Panel
    Friend WithEvents cbConta As ComboBox
    Friend WithEvents lblSelecioneConta As Label
    Friend WithEvents btnVoltar As Button
    Friend WithEvents btnSalvar As Button
    Friend WithEvents btnBuscarContas As Button
End Class
