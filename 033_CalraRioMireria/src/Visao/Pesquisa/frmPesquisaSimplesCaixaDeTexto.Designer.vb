Namespace Visao.Pesquisa
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPesquisaSimplesCaixaDeTexto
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
        Me.imgMain = New System.Windows.Forms.PictureBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblFechar = New System.Windows.Forms.Label()
        Me.lblPesquisa = New System.Windows.Forms.Label()
        Me.lblDigiteAqui = New System.Windows.Forms.Label()
        Me.txtPesquisa = New System.Windows.Forms.TextBox()
        Me.lblDadosNaoEncontrados = New System.Windows.Forms.Label()
        CType(Me.imgMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        'imgMain
        Me.imgMain.Image = My.Resources.Resources.bkgPesquisaSimples
        Me.imgMain.Location = New System.Drawing.Point(0, 0)
        Me.imgMain.Name = "imgMain"
        Me.imgMain.Size = New System.Drawing.Size(881, 169)
        Me.imgMain.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgMain.TabIndex = 0
        Me.imgMain.TabStop = False
        'Panel1
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.lblFechar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(880, 23)
        Me.Panel1.TabIndex = 1
        'lblFechar
        Me.lblFechar.AutoSize = True
        Me.lblFechar.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblFechar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFechar.Location = New System.Drawing.Point(859, 4)
        Me.lblFechar.Name = "lblFechar"
        Me.lblFechar.Size = New System.Drawing.Size(15, 13)
        Me.lblFechar.TabIndex = 0
        Me.lblFechar.Text = "X"
        'lblPesquisa
        Me.lblPesquisa.AutoSize = True
        Me.lblPesquisa.BackColor = System.Drawing.Color.White
        Me.lblPesquisa.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblPesquisa.Location = New System.Drawing.Point(17, 28)
        Me.lblPesquisa.Name = "lblPesquisa"
        Me.lblPesquisa.Size = New System.Drawing.Size(361, 20)
        Me.lblPesquisa.TabIndex = 2
        Me.lblPesquisa.Text = "Pesquise por Mesa, Comanda ou Atendente"
        'lblDigiteAqui
        Me.lblDigiteAqui.AutoSize = True
        Me.lblDigiteAqui.BackColor = System.Drawing.Color.White
        Me.lblDigiteAqui.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.0!)
        Me.lblDigiteAqui.ForeColor = System.Drawing.SystemColors.AppWorkspace
        Me.lblDigiteAqui.Location = New System.Drawing.Point(68, 86)
        Me.lblDigiteAqui.Name = "lblDigiteAqui"
        Me.lblDigiteAqui.Size = New System.Drawing.Size(461, 31)
        Me.lblDigiteAqui.TabIndex = 3
        Me.lblDigiteAqui.Text = "Digite aqui o que desejar pesquisar..."
        'txtPesquisa
        Me.txtPesquisa.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtPesquisa.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.0!)
        Me.txtPesquisa.Location = New System.Drawing.Point(68, 86)
        Me.txtPesquisa.Name = "txtPesquisa"
        Me.txtPesquisa.Size = New System.Drawing.Size(774, 31)
        Me.txtPesquisa.TabIndex = 4
        'lblDadosNaoEncontrados
        Me.lblDadosNaoEncontrados.AutoSize = True
        Me.lblDadosNaoEncontrados.BackColor = System.Drawing.Color.White
        Me.lblDadosNaoEncontrados.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.lblDadosNaoEncontrados.ForeColor = System.Drawing.Color.Red
        Me.lblDadosNaoEncontrados.Location = New System.Drawing.Point(55, 125)
        Me.lblDadosNaoEncontrados.Name = "lblDadosNaoEncontrados"
        Me.lblDadosNaoEncontrados.Size = New System.Drawing.Size(318, 20)
        Me.lblDadosNaoEncontrados.TabIndex = 5
        Me.lblDadosNaoEncontrados.Text = "Não encontramos nada para esta pesquisa."
        'frmPesquisaSimplesCaixaDeTexto
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(880, 168)
        Me.Controls.Add(Me.lblDadosNaoEncontrados)
        Me.Controls.Add(Me.lblDigiteAqui)
        Me.Controls.Add(Me.txtPesquisa)
        Me.Controls.Add(Me.lblPesquisa)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.imgMain)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmPesquisaSimplesCaixaDeTexto"
        Me.Text = "frmPesquisaSimplesCaixaDeTexto"
        CType(Me.imgMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents imgMain As System.Windows.Forms.PictureBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblFechar As System.Windows.Forms.Label
    Friend WithEvents lblPesquisa As System.Windows.Forms.Label
    Friend WithEvents lblDigiteAqui As System.Windows.Forms.Label
    Friend WithEvents txtPesquisa As System.Windows.Forms.TextBox
    Friend WithEvents lblDadosNaoEncontrados As System.Windows.Forms.Label
End Class
End Namespace
