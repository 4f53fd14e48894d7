<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MensagemControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MensagemControl))
        Me.lbMensagem = New System.Windows.Forms.Label()
        Me.lbTitulo = New System.Windows.Forms.Label()
        Me.lbDataHora = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.picDricaAviso = New System.Windows.Forms.PictureBox()
        Me.picDricaNovidade = New System.Windows.Forms.PictureBox()
        Me.picDricaErro = New System.Windows.Forms.PictureBox()
        CType(Me.picDricaAviso, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picDricaNovidade, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picDricaErro, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lbMensagem
        '
        Me.lbMensagem.BackColor = System.Drawing.Color.White
        Me.lbMensagem.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbMensagem.Location = New System.Drawing.Point(72, 3)
        Me.lbMensagem.Name = "lbMensagem"
        Me.lbMensagem.Size = New System.Drawing.Size(381, 47)
        Me.lbMensagem.TabIndex = 0
        Me.lbMensagem.Text = "Label2"
        '
        'lbTitulo
        '
        Me.lbTitulo.BackColor = System.Drawing.Color.White
        Me.lbTitulo.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTitulo.Location = New System.Drawing.Point(207, 22)
        Me.lbTitulo.Name = "lbTitulo"
        Me.lbTitulo.Size = New System.Drawing.Size(236, 28)
        Me.lbTitulo.TabIndex = 2
        Me.lbTitulo.Text = "Label1"
        Me.lbTitulo.Visible = False
        '
        'lbDataHora
        '
        Me.lbDataHora.AutoSize = True
        Me.lbDataHora.BackColor = System.Drawing.Color.White
        Me.lbDataHora.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbDataHora.Location = New System.Drawing.Point(72, 50)
        Me.lbDataHora.Name = "lbDataHora"
        Me.lbDataHora.Size = New System.Drawing.Size(46, 17)
        Me.lbDataHora.TabIndex = 3
        Me.lbDataHora.Text = "Label1"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.DarkGray
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 67)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(459, 1)
        Me.Panel1.TabIndex = 4
        '
        'picDricaAviso
        '
        Me.picDricaAviso.BackgroundImage = CType(resources.GetObject("picDricaAviso.BackgroundImage"), System.Drawing.Image)
        Me.picDricaAviso.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.picDricaAviso.Image = My.Resources.Resources.drica_aviso
        Me.picDricaAviso.Location = New System.Drawing.Point(3, 3)
        Me.picDricaAviso.Name = "picDricaAviso"
        Me.picDricaAviso.Size = New System.Drawing.Size(63, 63)
        Me.picDricaAviso.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picDricaAviso.TabIndex = 6
        Me.picDricaAviso.TabStop = False
        Me.picDricaAviso.Visible = False
        '
        'picDricaNovidade
        '
        Me.picDricaNovidade.BackgroundImage = CType(resources.GetObject("picDricaNovidade.BackgroundImage"), System.Drawing.Image)
        Me.picDricaNovidade.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.picDricaNovidade.Image = My.Resources.Resources.drica_novidade
        Me.picDricaNovidade.Location = New System.Drawing.Point(3, 3)
        Me.picDricaNovidade.Name = "picDricaNovidade"
        Me.picDricaNovidade.Size = New System.Drawing.Size(63, 63)
        Me.picDricaNovidade.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picDricaNovidade.TabIndex = 7
        Me.picDricaNovidade.TabStop = False
        Me.picDricaNovidade.Visible = False
        '
        'picDricaErro
        '
        Me.picDricaErro.BackgroundImage = CType(resources.GetObject("picDricaErro.BackgroundImage"), System.Drawing.Image)
        Me.picDricaErro.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.picDricaErro.Image = My.Resources.Resources.drica_erro
        Me.picDricaErro.Location = New System.Drawing.Point(3, 3)
        Me.picDricaErro.Name = "picDricaErro"
        Me.picDricaErro.Size = New System.Drawing.Size(63, 63)
        Me.picDricaErro.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picDricaErro.TabIndex = 8
        Me.picDricaErro.TabStop = False
        Me.picDricaErro.Visible = False
        '
        'MensagemControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.picDricaErro)
        Me.Controls.Add(Me.picDricaNovidade)
        Me.Controls.Add(Me.picDricaAviso)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lbDataHora)
        Me.Controls.Add(Me.lbTitulo)
        Me.Controls.Add(Me.lbMensagem)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "MensagemControl"
        Me.Size = New System.Drawing.Size(459, 68)
        CType(Me.picDricaAviso, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picDricaNovidade, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picDricaErro, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lbMensagem As Label
    Friend WithEvents lbTitulo As Label
    Friend WithEvents lbDataHora As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents picDricaAviso As PictureBox
    Friend WithEvents picDricaNovidade As PictureBox
    Friend WithEvents picDricaErro As PictureBox
End Class
