<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMenuSAT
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMenuSAT))
        Me.btnConsultaEquipamentoSAT = New System.Windows.Forms.Button()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.btnReimprimirSAT = New System.Windows.Forms.Button()
        Me.btnDesbloquearSAT = New System.Windows.Forms.Button()
        Me.btnBloquearSAT = New System.Windows.Forms.Button()
        Me.btnSolicitarAtualizacaoSoftwareBasico = New System.Windows.Forms.Button()
        Me.btnConsultaStatus = New System.Windows.Forms.Button()
        Me.btnTesteFimaFim = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnConsultaEquipamentoSAT
        '
        Me.btnConsultaEquipamentoSAT.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnConsultaEquipamentoSAT.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnConsultaEquipamentoSAT.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnConsultaEquipamentoSAT.Location = New System.Drawing.Point(28, 23)
        Me.btnConsultaEquipamentoSAT.Name = "btnConsultaEquipamentoSAT"
        Me.btnConsultaEquipamentoSAT.Size = New System.Drawing.Size(315, 50)
        Me.btnConsultaEquipamentoSAT.TabIndex = 1
        Me.btnConsultaEquipamentoSAT.Text = "Consulta entre AC e Equipamento SAT"
        Me.btnConsultaEquipamentoSAT.UseVisualStyleBackColor = True
        '
        'btnCancelar
        '
        Me.btnCancelar.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(78, Byte), Integer), CType(CType(50, Byte), Integer))
        Me.btnCancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancelar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancelar.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancelar.ForeColor = System.Drawing.Color.White
        Me.btnCancelar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancelar.Location = New System.Drawing.Point(28, 451)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(315, 37)
        Me.btnCancelar.TabIndex = 12
        Me.btnCancelar.Text = "Fechar"
        Me.btnCancelar.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Button1)
        Me.Panel1.Controls.Add(Me.btnReimprimirSAT)
        Me.Panel1.Controls.Add(Me.btnDesbloquearSAT)
        Me.Panel1.Controls.Add(Me.btnBloquearSAT)
        Me.Panel1.Controls.Add(Me.btnSolicitarAtualizacaoSoftwareBasico)
        Me.Panel1.Controls.Add(Me.btnConsultaStatus)
        Me.Panel1.Controls.Add(Me.btnTesteFimaFim)
        Me.Panel1.Controls.Add(Me.btnCancelar)
        Me.Panel1.Controls.Add(Me.btnConsultaEquipamentoSAT)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(373, 501)
        Me.Panel1.TabIndex = 0
        '
        'Button1
        '
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Button1.Location = New System.Drawing.Point(28, 405)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(315, 41)
        Me.Button1.TabIndex = 19
        Me.Button1.Text = "MFE"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'btnReimprimirSAT
        '
        Me.btnReimprimirSAT.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnReimprimirSAT.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnReimprimirSAT.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnReimprimirSAT.Location = New System.Drawing.Point(28, 349)
        Me.btnReimprimirSAT.Name = "btnReimprimirSAT"
        Me.btnReimprimirSAT.Size = New System.Drawing.Size(315, 50)
        Me.btnReimprimirSAT.TabIndex = 18
        Me.btnReimprimirSAT.Text = "Reimprimir SAT CFe"
        Me.btnReimprimirSAT.UseVisualStyleBackColor = True
        '
        'btnDesbloquearSAT
        '
        Me.btnDesbloquearSAT.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDesbloquearSAT.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnDesbloquearSAT.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnDesbloquearSAT.Location = New System.Drawing.Point(28, 293)
        Me.btnDesbloquearSAT.Name = "btnDesbloquearSAT"
        Me.btnDesbloquearSAT.Size = New System.Drawing.Size(315, 50)
        Me.btnDesbloquearSAT.TabIndex = 17
        Me.btnDesbloquearSAT.Text = "Desbloqueio das funções fiscais do Equipamento SAT"
        Me.btnDesbloquearSAT.UseVisualStyleBackColor = True
        '
        'btnBloquearSAT
        '
        Me.btnBloquearSAT.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnBloquearSAT.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnBloquearSAT.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnBloquearSAT.Location = New System.Drawing.Point(28, 239)
        Me.btnBloquearSAT.Name = "btnBloquearSAT"
        Me.btnBloquearSAT.Size = New System.Drawing.Size(315, 50)
        Me.btnBloquearSAT.TabIndex = 16
        Me.btnBloquearSAT.Text = "Bloqueio das funções fiscais do Equipamento SAT"
        Me.btnBloquearSAT.UseVisualStyleBackColor = True
        '
        'btnSolicitarAtualizacaoSoftwareBasico
        '
        Me.btnSolicitarAtualizacaoSoftwareBasico.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSolicitarAtualizacaoSoftwareBasico.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnSolicitarAtualizacaoSoftwareBasico.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnSolicitarAtualizacaoSoftwareBasico.Location = New System.Drawing.Point(28, 185)
        Me.btnSolicitarAtualizacaoSoftwareBasico.Name = "btnSolicitarAtualizacaoSoftwareBasico"
        Me.btnSolicitarAtualizacaoSoftwareBasico.Size = New System.Drawing.Size(315, 50)
        Me.btnSolicitarAtualizacaoSoftwareBasico.TabIndex = 15
        Me.btnSolicitarAtualizacaoSoftwareBasico.Text = "Atualização do Software Básico do SAT"
        Me.btnSolicitarAtualizacaoSoftwareBasico.UseVisualStyleBackColor = True
        '
        'btnConsultaStatus
        '
        Me.btnConsultaStatus.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnConsultaStatus.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnConsultaStatus.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnConsultaStatus.Location = New System.Drawing.Point(28, 131)
        Me.btnConsultaStatus.Name = "btnConsultaStatus"
        Me.btnConsultaStatus.Size = New System.Drawing.Size(315, 50)
        Me.btnConsultaStatus.TabIndex = 14
        Me.btnConsultaStatus.Text = "Status"
        Me.btnConsultaStatus.UseVisualStyleBackColor = True
        '
        'btnTesteFimaFim
        '
        Me.btnTesteFimaFim.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnTesteFimaFim.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnTesteFimaFim.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnTesteFimaFim.Location = New System.Drawing.Point(28, 77)
        Me.btnTesteFimaFim.Name = "btnTesteFimaFim"
        Me.btnTesteFimaFim.Size = New System.Drawing.Size(315, 50)
        Me.btnTesteFimaFim.TabIndex = 13
        Me.btnTesteFimaFim.Text = "Teste Fim-a-Fim"
        Me.btnTesteFimaFim.UseVisualStyleBackColor = True
        '
        'frmMenuSAT
        '
        Me.AccessibleRole = System.Windows.Forms.AccessibleRole.MenuBar
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CancelButton = Me.btnCancelar
        Me.ClientSize = New System.Drawing.Size(373, 501)
        Me.Controls.Add(Me.Panel1)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmMenuSAT"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Menu Fiscal"
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnConsultaEquipamentoSAT As System.Windows.Forms.Button
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnDesbloquearSAT As Button
    Friend WithEvents btnBloquearSAT As Button
    Friend WithEvents btnSolicitarAtualizacaoSoftwareBasico As Button
    Friend WithEvents btnConsultaStatus As Button
    Friend WithEvents btnTesteFimaFim As Button
    Friend WithEvents btnReimprimirSAT As Button
    Friend WithEvents Button1 As Button
End Class
