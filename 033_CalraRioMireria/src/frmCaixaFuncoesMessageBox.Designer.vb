<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCaixaFuncoesMessageBox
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCaixaFuncoesMessageBox))
        Me.tabCtlPrincipal = New System.Windows.Forms.TabControl()
        Me.tabLoad = New System.Windows.Forms.TabPage()
        Me.tblLayoutLoad = New System.Windows.Forms.TableLayoutPanel()
        Me.imgLoad = New System.Windows.Forms.PictureBox()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.tabMsg = New System.Windows.Forms.TabPage()
        Me.tblLayoutMsg = New System.Windows.Forms.TableLayoutPanel()
        Me.lblTitulo = New System.Windows.Forms.Label()
        Me.imgQuestion = New System.Windows.Forms.PictureBox()
        Me.btnNao = New System.Windows.Forms.Button()
        Me.btnSim = New System.Windows.Forms.Button()
        Me.lblMsg = New System.Windows.Forms.Label()
        Me.timerTimeOut = New System.Windows.Forms.Timer(Me.components)
        Me.tabCtlPrincipal.SuspendLayout()
        Me.tabLoad.SuspendLayout()
        Me.tblLayoutLoad.SuspendLayout()
        CType(Me.imgLoad, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabMsg.SuspendLayout()
        Me.tblLayoutMsg.SuspendLayout()
        CType(Me.imgQuestion, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tabCtlPrincipal
        '
        Me.tabCtlPrincipal.Controls.Add(Me.tabLoad)
        Me.tabCtlPrincipal.Controls.Add(Me.tabMsg)
        Me.tabCtlPrincipal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabCtlPrincipal.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.tabCtlPrincipal.Location = New System.Drawing.Point(2, 2)
        Me.tabCtlPrincipal.Name = "tabCtlPrincipal"
        Me.tabCtlPrincipal.SelectedIndex = 0
        Me.tabCtlPrincipal.Size = New System.Drawing.Size(316, 258)
        Me.tabCtlPrincipal.TabIndex = 0
        '
        'tabLoad
        '
        Me.tabLoad.Controls.Add(Me.tblLayoutLoad)
        Me.tabLoad.Location = New System.Drawing.Point(4, 22)
        Me.tabLoad.Name = "tabLoad"
        Me.tabLoad.Padding = New System.Windows.Forms.Padding(3)
        Me.tabLoad.Size = New System.Drawing.Size(308, 232)
        Me.tabLoad.TabIndex = 0
        Me.tabLoad.Text = "Load"
        Me.tabLoad.UseVisualStyleBackColor = True
        '
        'tblLayoutLoad
        '
        Me.tblLayoutLoad.ColumnCount = 3
        Me.tblLayoutLoad.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tblLayoutLoad.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tblLayoutLoad.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tblLayoutLoad.Controls.Add(Me.imgLoad, 1, 1)
        Me.tblLayoutLoad.Controls.Add(Me.lblStatus, 0, 2)
        Me.tblLayoutLoad.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tblLayoutLoad.Location = New System.Drawing.Point(3, 3)
        Me.tblLayoutLoad.Name = "tblLayoutLoad"
        Me.tblLayoutLoad.RowCount = 3
        Me.tblLayoutLoad.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tblLayoutLoad.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblLayoutLoad.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tblLayoutLoad.Size = New System.Drawing.Size(302, 226)
        Me.tblLayoutLoad.TabIndex = 1
        '
        'imgLoad
        '
        Me.imgLoad.Image = My.Resources.Resources.loading
        Me.imgLoad.Location = New System.Drawing.Point(87, 49)
        Me.imgLoad.Name = "imgLoad"
        Me.imgLoad.Size = New System.Drawing.Size(128, 128)
        Me.imgLoad.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgLoad.TabIndex = 0
        Me.imgLoad.TabStop = False
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.tblLayoutLoad.SetColumnSpan(Me.lblStatus, 3)
        Me.lblStatus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblStatus.Location = New System.Drawing.Point(3, 180)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(296, 46)
        Me.lblStatus.TabIndex = 1
        Me.lblStatus.Text = "Aguarde..."
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'tabMsg
        '
        Me.tabMsg.Controls.Add(Me.tblLayoutMsg)
        Me.tabMsg.Location = New System.Drawing.Point(4, 22)
        Me.tabMsg.Name = "tabMsg"
        Me.tabMsg.Padding = New System.Windows.Forms.Padding(3)
        Me.tabMsg.Size = New System.Drawing.Size(308, 232)
        Me.tabMsg.TabIndex = 1
        Me.tabMsg.Text = "Msg"
        Me.tabMsg.UseVisualStyleBackColor = True
        '
        'tblLayoutMsg
        '
        Me.tblLayoutMsg.ColumnCount = 2
        Me.tblLayoutMsg.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tblLayoutMsg.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tblLayoutMsg.Controls.Add(Me.lblTitulo, 0, 1)
        Me.tblLayoutMsg.Controls.Add(Me.imgQuestion, 0, 0)
        Me.tblLayoutMsg.Controls.Add(Me.btnNao, 1, 3)
        Me.tblLayoutMsg.Controls.Add(Me.btnSim, 0, 3)
        Me.tblLayoutMsg.Controls.Add(Me.lblMsg, 0, 2)
        Me.tblLayoutMsg.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tblLayoutMsg.Location = New System.Drawing.Point(3, 3)
        Me.tblLayoutMsg.Name = "tblLayoutMsg"
        Me.tblLayoutMsg.RowCount = 4
        Me.tblLayoutMsg.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.tblLayoutMsg.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 30.0!))
        Me.tblLayoutMsg.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 70.0!))
        Me.tblLayoutMsg.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.tblLayoutMsg.Size = New System.Drawing.Size(302, 226)
        Me.tblLayoutMsg.TabIndex = 0
        '
        'lblTitulo
        '
        Me.lblTitulo.AutoSize = True
        Me.tblLayoutMsg.SetColumnSpan(Me.lblTitulo, 3)
        Me.lblTitulo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTitulo.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lblTitulo.Location = New System.Drawing.Point(3, 100)
        Me.lblTitulo.Name = "lblTitulo"
        Me.lblTitulo.Size = New System.Drawing.Size(296, 27)
        Me.lblTitulo.TabIndex = 2
        Me.lblTitulo.Text = "Cancelar impressão?"
        Me.lblTitulo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'imgQuestion
        '
        Me.tblLayoutMsg.SetColumnSpan(Me.imgQuestion, 2)
        Me.imgQuestion.Dock = System.Windows.Forms.DockStyle.Fill
        Me.imgQuestion.Image = My.Resources.Resources.question_big
        Me.imgQuestion.Location = New System.Drawing.Point(10, 10)
        Me.imgQuestion.Margin = New System.Windows.Forms.Padding(10)
        Me.imgQuestion.Name = "imgQuestion"
        Me.imgQuestion.Size = New System.Drawing.Size(282, 80)
        Me.imgQuestion.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.imgQuestion.TabIndex = 0
        Me.imgQuestion.TabStop = False
        '
        'btnNao
        '
        Me.btnNao.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnNao.BackColor = System.Drawing.Color.Silver
        Me.btnNao.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.btnNao.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnNao.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNao.ForeColor = System.Drawing.Color.Black
        Me.btnNao.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNao.Location = New System.Drawing.Point(154, 193)
        Me.btnNao.Name = "btnNao"
        Me.btnNao.Size = New System.Drawing.Size(145, 30)
        Me.btnNao.TabIndex = 200
        Me.btnNao.Text = "Não"
        Me.btnNao.UseVisualStyleBackColor = False
        '
        'btnSim
        '
        Me.btnSim.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnSim.BackColor = System.Drawing.Color.Red
        Me.btnSim.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.btnSim.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSim.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSim.ForeColor = System.Drawing.Color.White
        Me.btnSim.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSim.Location = New System.Drawing.Point(3, 193)
        Me.btnSim.Name = "btnSim"
        Me.btnSim.Size = New System.Drawing.Size(145, 30)
        Me.btnSim.TabIndex = 201
        Me.btnSim.Text = "Sim"
        Me.btnSim.UseVisualStyleBackColor = False
        '
        'lblMsg
        '
        Me.lblMsg.AutoSize = True
        Me.tblLayoutMsg.SetColumnSpan(Me.lblMsg, 2)
        Me.lblMsg.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMsg.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.lblMsg.Location = New System.Drawing.Point(3, 127)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.Size = New System.Drawing.Size(296, 63)
        Me.lblMsg.TabIndex = 202
        Me.lblMsg.Text = "Caixa fechado, porém notamos que a impressão está demorando, você pode gerar esse " &
    "relatório na retaguarda." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Deseja finaliz" &
    "ar sem imprimir? "
        Me.lblMsg.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'timerTimeOut
        '
        Me.timerTimeOut.Interval = 60000
        '
        'frmCaixaFuncoesMessageBox
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.ClientSize = New System.Drawing.Size(320, 262)
        Me.Controls.Add(Me.tabCtlPrincipal)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmCaixaFuncoesMessageBox"
        Me.Padding = New System.Windows.Forms.Padding(2)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.tabCtlPrincipal.ResumeLayout(False)
        Me.tabLoad.ResumeLayout(False)
        Me.tblLayoutLoad.ResumeLayout(False)
        Me.tblLayoutLoad.PerformLayout()
        CType(Me.imgLoad, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabMsg.ResumeLayout(False)
        Me.tblLayoutMsg.ResumeLayout(False)
        Me.tblLayoutMsg.PerformLayout()
        CType(Me.imgQuestion, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tabCtlPrincipal As TabControl
    Friend WithEvents tabLoad As TabPage
    Friend WithEvents tabMsg As TabPage
    Friend WithEvents imgLoad As PictureBox
    Friend WithEvents tblLayoutLoad As TableLayoutPanel
    Friend WithEvents lblStatus As Label
    Friend WithEvents tblLayoutMsg As TableLayoutPanel
    Friend WithEvents imgQuestion As PictureBox
    Friend WithEvents lblTitulo As Label
    Friend WithEvents btnNao As Button
    Friend WithEvents btnSim As Button
    Friend WithEvents lblMsg As Label
    Friend WithEvents timerTimeOut As Timer
End Class
