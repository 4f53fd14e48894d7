Namespace Visao.Alerta
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AlertaControl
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AlertaControl))
        Me.lbCount = New System.Windows.Forms.Label()
        Me.OvalPictureBox1 = New CalraRio.Mireria.Visao.Alerta.OvalPictureBox()
        Me.pic = New CalraRio.Mireria.Visao.Alerta.OvalPictureBox()
        CType(Me.OvalPictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pic, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lbCount
        '
        Me.lbCount.AccessibleDescription = "/"
        Me.lbCount.AutoSize = True
        Me.lbCount.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(112, Byte), Integer), CType(CType(112, Byte), Integer))
        Me.lbCount.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbCount.Location = New System.Drawing.Point(33, 3)
        Me.lbCount.Name = "lbCount"
        Me.lbCount.Size = New System.Drawing.Size(14, 13)
        Me.lbCount.TabIndex = 3
        Me.lbCount.Text = "0"
        Me.lbCount.Visible = False
        '
        'OvalPictureBox1
        '
        Me.OvalPictureBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(112, Byte), Integer), CType(CType(112, Byte), Integer))
        Me.OvalPictureBox1.Location = New System.Drawing.Point(30, 0)
        Me.OvalPictureBox1.Name = "OvalPictureBox1"
        Me.OvalPictureBox1.Size = New System.Drawing.Size(20, 20)
        Me.OvalPictureBox1.TabIndex = 2
        Me.OvalPictureBox1.TabStop = False
        Me.OvalPictureBox1.Visible = False
        '
        'pic
        '
        Me.pic.BackColor = System.Drawing.Color.Gold
        Me.pic.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pic.Image = CType(resources.GetObject("pic.Image"), System.Drawing.Image)
        Me.pic.Location = New System.Drawing.Point(0, 0)
        Me.pic.Name = "pic"
        Me.pic.Size = New System.Drawing.Size(38, 38)
        Me.pic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.pic.TabIndex = 1
        Me.pic.TabStop = False
        '
        'AlertaControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lbCount)
        Me.Controls.Add(Me.OvalPictureBox1)
        Me.Controls.Add(Me.pic)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "AlertaControl"
        Me.Size = New System.Drawing.Size(52, 44)
        CType(Me.OvalPictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pic, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents pic As OvalPictureBox
    Friend WithEvents OvalPictureBox1 As OvalPictureBox
    Friend WithEvents lbCount As Label
End Class
End Namespace
