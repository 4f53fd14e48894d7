<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmApiNFCeInutilizarLista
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
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmApiNFCeInutilizarLista))
        Me.pnContent = New System.Windows.Forms.Panel()
        Me.dgNotasInutilizar = New System.Windows.Forms.DataGridView()
        Me.btnConfirmar = New System.Windows.Forms.Button()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtLetrasDigitadas = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.rtbJustificativa = New System.Windows.Forms.RichTextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.label8 = New System.Windows.Forms.Label()
        Me.BarraTitulo1 = New Alrarel.BarraDeTitulo.BarraTitulo()
        Me.pnContent.SuspendLayout()
        CType(Me.dgNotasInutilizar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnContent
        '
        Me.pnContent.BackColor = System.Drawing.Color.Transparent
        Me.pnContent.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnContent.Controls.Add(Me.dgNotasInutilizar)
        Me.pnContent.Controls.Add(Me.btnConfirmar)
        Me.pnContent.Controls.Add(Me.Label9)
        Me.pnContent.Controls.Add(Me.Label3)
        Me.pnContent.Controls.Add(Me.Label7)
        Me.pnContent.Controls.Add(Me.txtLetrasDigitadas)
        Me.pnContent.Controls.Add(Me.Label10)
        Me.pnContent.Controls.Add(Me.Label11)
        Me.pnContent.Controls.Add(Me.rtbJustificativa)
        Me.pnContent.Controls.Add(Me.Label6)
        Me.pnContent.Controls.Add(Me.label8)
        Me.pnContent.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnContent.Location = New System.Drawing.Point(0, 42)
        Me.pnContent.Name = "pnContent"
        Me.pnContent.Size = New System.Drawing.Size(557, 437)
        Me.pnContent.TabIndex = 139
        '
        'dgNotasInutilizar
        '
        Me.dgNotasInutilizar.AllowUserToResizeColumns = False
        Me.dgNotasInutilizar.AllowUserToResizeRows = False
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgNotasInutilizar.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle4
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgNotasInutilizar.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.dgNotasInutilizar.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgNotasInutilizar.DefaultCellStyle = DataGridViewCellStyle6
        Me.dgNotasInutilizar.Location = New System.Drawing.Point(15, 51)
        Me.dgNotasInutilizar.Name = "dgNotasInutilizar"
        Me.dgNotasInutilizar.RowHeadersVisible = False
        Me.dgNotasInutilizar.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgNotasInutilizar.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgNotasInutilizar.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgNotasInutilizar.Size = New System.Drawing.Size(526, 129)
        Me.dgNotasInutilizar.TabIndex = 156
        '
        'btnConfirmar
        '
        Me.btnConfirmar.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnConfirmar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnConfirmar.Location = New System.Drawing.Point(202, 383)
        Me.btnConfirmar.Name = "btnConfirmar"
        Me.btnConfirmar.Size = New System.Drawing.Size(165, 45)
        Me.btnConfirmar.TabIndex = 154
        Me.btnConfirmar.Text = "Confirmar"
        Me.btnConfirmar.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(298, 199)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(105, 14)
        Me.Label9.TabIndex = 150
        Me.Label9.Text = "(Mínimo 15 letras)"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 9.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(35, 199)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(270, 16)
        Me.Label3.TabIndex = 149
        Me.Label3.Text = "Agora, Informe o Motivo da Inutilização:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 27.75!)
        Me.Label7.Location = New System.Drawing.Point(3, 183)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(40, 45)
        Me.Label7.TabIndex = 148
        Me.Label7.Text = "2"
        '
        'txtLetrasDigitadas
        '
        Me.txtLetrasDigitadas.BackColor = System.Drawing.Color.Transparent
        Me.txtLetrasDigitadas.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLetrasDigitadas.Location = New System.Drawing.Point(436, 199)
        Me.txtLetrasDigitadas.Name = "txtLetrasDigitadas"
        Me.txtLetrasDigitadas.Size = New System.Drawing.Size(105, 14)
        Me.txtLetrasDigitadas.TabIndex = 153
        Me.txtLetrasDigitadas.Text = "Letras:32"
        Me.txtLetrasDigitadas.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 9.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(35, 346)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(219, 16)
        Me.Label10.TabIndex = 152
        Me.Label10.Text = "O próximo passo será Confirmar:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 27.75!)
        Me.Label11.Location = New System.Drawing.Point(3, 330)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(40, 45)
        Me.Label11.TabIndex = 151
        Me.Label11.Text = "3"
        '
        'rtbJustificativa
        '
        Me.rtbJustificativa.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.rtbJustificativa.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtbJustificativa.Location = New System.Drawing.Point(15, 231)
        Me.rtbJustificativa.Name = "rtbJustificativa"
        Me.rtbJustificativa.Size = New System.Drawing.Size(526, 86)
        Me.rtbJustificativa.TabIndex = 147
        Me.rtbJustificativa.Text = "Venda cancelada em contingência."
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 9.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(32, 19)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(278, 16)
        Me.Label6.TabIndex = 141
        Me.Label6.Text = "Marque os cupons que serão Inutilizados:"
        '
        'label8
        '
        Me.label8.AutoSize = True
        Me.label8.BackColor = System.Drawing.Color.Transparent
        Me.label8.Font = New System.Drawing.Font("Tahoma", 27.75!)
        Me.label8.Location = New System.Drawing.Point(3, 3)
        Me.label8.Name = "label8"
        Me.label8.Size = New System.Drawing.Size(40, 45)
        Me.label8.TabIndex = 140
        Me.label8.Text = "1"
        '
        'BarraTitulo1
        '
        Me.BarraTitulo1.BackColor = System.Drawing.Color.Black
        Me.BarraTitulo1.Dock = System.Windows.Forms.DockStyle.Top
        Me.BarraTitulo1.DragForm = Me
        Me.BarraTitulo1.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.BarraTitulo1.ForeColor = System.Drawing.Color.Black
        Me.BarraTitulo1.Icone = Nothing
        Me.BarraTitulo1.IdAjuda = Nothing
        Me.BarraTitulo1.IdVideo = Nothing
        Me.BarraTitulo1.Location = New System.Drawing.Point(0, 0)
        Me.BarraTitulo1.MinimumSize = New System.Drawing.Size(0, 42)
        Me.BarraTitulo1.Name = "BarraTitulo1"
        Me.BarraTitulo1.Padding = New System.Windows.Forms.Padding(1)
        Me.BarraTitulo1.Size = New System.Drawing.Size(557, 42)
        Me.BarraTitulo1.TabIndex = 157
        Me.BarraTitulo1.Titulo = "Pendentes de Inutilização"
        Me.BarraTitulo1.TituloVideo = Nothing
        Me.BarraTitulo1.VisibleAjuda = Alrarel.BarraDeTitulo.ViewOptions.Hide
        Me.BarraTitulo1.VisibleIcone = False
        Me.BarraTitulo1.VisibleMaximizar = False
        Me.BarraTitulo1.VisibleVideo = Alrarel.BarraDeTitulo.ViewOptions.Hide
        '
        'frmApiNFCeInutilizarLista
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.linearWhiteVertical
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(557, 479)
        Me.Controls.Add(Me.pnContent)
        Me.Controls.Add(Me.BarraTitulo1)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmApiNFCeInutilizarLista"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Pendentes de Inutilização"
        Me.pnContent.ResumeLayout(False)
        Me.pnContent.PerformLayout()
        CType(Me.dgNotasInutilizar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Protected WithEvents pnContent As Panel
    Private WithEvents Label6 As Label
    Private WithEvents label8 As Label
    Private WithEvents Label9 As Label
    Private WithEvents Label3 As Label
    Private WithEvents Label7 As Label
    Private WithEvents txtLetrasDigitadas As Label
    Private WithEvents Label10 As Label
    Private WithEvents Label11 As Label
    Private WithEvents rtbJustificativa As RichTextBox
    Private WithEvents btnConfirmar As Button
    Friend WithEvents dgNotasInutilizar As DataGridView
    Friend WithEvents BarraTitulo1 As Alrarel.BarraDeTitulo.BarraTitulo
End Class
