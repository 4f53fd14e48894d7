Namespace KDS
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKDSAlerta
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
        components = New System.ComponentModel.Container()
        lblTexto = New Label()
        timerSegundos = New Timer(components)
        prgEncerramento = New ProgressBar()
        timerEncerramento = New Timer(components)
        timerEfeitoSonoro = New Timer(components)
        pnlMain = New Panel()
        pnlMain.SuspendLayout()
        SuspendLayout()
        ' 
        ' lblTexto
        ' 
        lblTexto.AutoSize = True
        lblTexto.BackColor = SystemColors.ActiveCaption
        lblTexto.Font = New Font("Tahoma", 15F, FontStyle.Bold)
        lblTexto.Location = New Point(39, 24)
        lblTexto.Name = "lblTexto"
        lblTexto.Size = New Size(243, 24)
        lblTexto.TabIndex = 1
        lblTexto.Text = "Temos um novo pedido"
        ' 
        ' timerSegundos
        ' 
        timerSegundos.Enabled = True
        timerSegundos.Interval = 1000
        ' 
        ' prgEncerramento
        ' 
        prgEncerramento.Location = New Point(25, 48)
        prgEncerramento.Name = "prgEncerramento"
        prgEncerramento.Size = New Size(277, 14)
        prgEncerramento.TabIndex = 2
        ' 
        ' timerEncerramento
        ' 
        timerEncerramento.Enabled = True
        timerEncerramento.Interval = 10000
        ' 
        ' timerEfeitoSonoro
        ' 
        timerEfeitoSonoro.Enabled = True
        timerEfeitoSonoro.Interval = 5000
        ' 
        ' pnlMain
        ' 
        pnlMain.BackColor = SystemColors.ActiveCaption
        pnlMain.Controls.Add(lblTexto)
        pnlMain.Controls.Add(prgEncerramento)
        pnlMain.Dock = DockStyle.Fill
        pnlMain.Location = New Point(2, 2)
        pnlMain.Name = "pnlMain"
        pnlMain.Size = New Size(321, 81)
        pnlMain.TabIndex = 3
        ' 
        ' frmKDSAlerta
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        BackColor = SystemColors.ControlDarkDark
        ClientSize = New Size(325, 85)
        Controls.Add(pnlMain)
        FormBorderStyle = FormBorderStyle.None
        Name = "frmKDSAlerta"
        Padding = New Padding(2)
        StartPosition = FormStartPosition.CenterParent
        Text = "frmKDSAlerta"
        pnlMain.ResumeLayout(False)
        pnlMain.PerformLayout()
        ResumeLayout(False)
    End Sub
    Friend WithEvents lblTexto As Label
    Friend WithEvents timerSegundos As Timer
    Friend WithEvents prgEncerramento As ProgressBar
    Friend WithEvents timerEncerramento As Timer
    Friend WithEvents timerEfeitoSonoro As Timer
    Friend WithEvents pnlMain As Panel
End Class
End Namespace
