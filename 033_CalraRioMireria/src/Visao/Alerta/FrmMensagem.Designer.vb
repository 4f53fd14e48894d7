Namespace Visao.Alerta
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmMensagem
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmMensagem))
        Me.barraTitulo = New Alrarel.BarraDeTitulo.BarraTitulo()
        Me.pnBody = New System.Windows.Forms.Panel()
        Me.lbSemNotificacao = New System.Windows.Forms.Label()
        Me.picSemNotificacao = New System.Windows.Forms.PictureBox()
        Me.pnBottom = New System.Windows.Forms.Panel()
        Me.lbBottom = New System.Windows.Forms.Label()
        Me.pnBody.SuspendLayout()
        CType(Me.picSemNotificacao, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnBottom.SuspendLayout()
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
        Me.barraTitulo.Size = New System.Drawing.Size(458, 42)
        Me.barraTitulo.TabIndex = 137
        Me.barraTitulo.Titulo = "Notificações"
        Me.barraTitulo.TituloVideo = ""
        Me.barraTitulo.VisibleAjuda = Alrarel.BarraDeTitulo.ViewOptions.NoDefinido
        Me.barraTitulo.VisibleIcone = False
        Me.barraTitulo.VisibleMaximizar = False
        Me.barraTitulo.VisibleVideo = Alrarel.BarraDeTitulo.ViewOptions.NoDefinido
        '
        'pnBody
        '
        Me.pnBody.BackColor = System.Drawing.Color.White
        Me.pnBody.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnBody.Controls.Add(Me.lbSemNotificacao)
        Me.pnBody.Controls.Add(Me.picSemNotificacao)
        Me.pnBody.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnBody.Location = New System.Drawing.Point(0, 42)
        Me.pnBody.Name = "pnBody"
        Me.pnBody.Size = New System.Drawing.Size(458, 443)
        Me.pnBody.TabIndex = 138
        '
        'lbSemNotificacao
        '
        Me.lbSemNotificacao.AutoSize = True
        Me.lbSemNotificacao.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbSemNotificacao.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbSemNotificacao.Location = New System.Drawing.Point(216, 178)
        Me.lbSemNotificacao.Name = "lbSemNotificacao"
        Me.lbSemNotificacao.Size = New System.Drawing.Size(191, 20)
        Me.lbSemNotificacao.TabIndex = 1
        Me.lbSemNotificacao.Text = "Nenhuma nova notificação!"
        Me.lbSemNotificacao.Visible = False
        '
        'picSemNotificacao
        '
        Me.picSemNotificacao.Image = CType(resources.GetObject("picSemNotificacao.Image"), System.Drawing.Image)
        Me.picSemNotificacao.Location = New System.Drawing.Point(21, 60)
        Me.picSemNotificacao.Name = "picSemNotificacao"
        Me.picSemNotificacao.Size = New System.Drawing.Size(174, 259)
        Me.picSemNotificacao.TabIndex = 0
        Me.picSemNotificacao.TabStop = False
        Me.picSemNotificacao.Visible = False
        '
        'pnBottom
        '
        Me.pnBottom.BackColor = System.Drawing.Color.White
        Me.pnBottom.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnBottom.Controls.Add(Me.lbBottom)
        Me.pnBottom.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pnBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnBottom.Location = New System.Drawing.Point(0, 454)
        Me.pnBottom.Name = "pnBottom"
        Me.pnBottom.Size = New System.Drawing.Size(458, 31)
        Me.pnBottom.TabIndex = 139
        '
        'lbBottom
        '
        Me.lbBottom.AutoSize = True
        Me.lbBottom.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbBottom.Location = New System.Drawing.Point(169, 5)
        Me.lbBottom.Name = "lbBottom"
        Me.lbBottom.Size = New System.Drawing.Size(131, 17)
        Me.lbBottom.TabIndex = 0
        Me.lbBottom.Text = "Limpar Notificações"
        '
        'FrmMensagem
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(458, 485)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnBottom)
        Me.Controls.Add(Me.pnBody)
        Me.Controls.Add(Me.barraTitulo)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmMensagem"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Alertas"
        Me.pnBody.ResumeLayout(False)
        Me.pnBody.PerformLayout()
        CType(Me.picSemNotificacao, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnBottom.ResumeLayout(False)
        Me.pnBottom.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents barraTitulo As Alrarel.BarraDeTitulo.BarraTitulo
    Friend WithEvents pnBottom As Panel
    Friend WithEvents pnBody As Panel
    Friend WithEvents lbBottom As Label
    Friend WithEvents lbSemNotificacao As Label
    Friend WithEvents picSemNotificacao As PictureBox
End Class
End Namespace
