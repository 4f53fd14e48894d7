<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDeliveryItemEditar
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDeliveryItemEditar))
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnFinalizar = New System.Windows.Forms.Button()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.TableLayoutMain = New System.Windows.Forms.TableLayoutPanel()
        Me.barraTitulo = New Alrarel.BarraDeTitulo.BarraTitulo()
        Me.TableLayoutContent = New System.Windows.Forms.TableLayoutPanel()
        Me.FlowLayoutRodapeBotoes = New System.Windows.Forms.FlowLayoutPanel()
        Me.TableLayoutComponentes = New System.Windows.Forms.TableLayoutPanel()
        Me.DeliveryItemObservacaoControl1 = New CalraRio.Mireria.DeliveryItemObservacaoControl()
        Me.DeliveryItemAdicionalControl1 = New CalraRio.Mireria.DeliveryItemAdicionalControl()
        Me.DeliveryItemAcompanhamentoControl1 = New CalraRio.Mireria.DeliveryItemAcompanhamentoControl()
        Me.DeliveryItemSaborControl1 = New CalraRio.Mireria.DeliveryItemSaborControl()
        Me.TableLayoutDescricao = New System.Windows.Forms.TableLayoutPanel()
        Me.lblCodigoExibicao = New System.Windows.Forms.Label()
        Me.lblCodigo = New System.Windows.Forms.Label()
        Me.lblQuantidade = New System.Windows.Forms.Label()
        Me.lblDescricao = New System.Windows.Forms.Label()
        Me.TableLayoutMain.SuspendLayout()
        Me.TableLayoutContent.SuspendLayout()
        Me.FlowLayoutRodapeBotoes.SuspendLayout()
        Me.TableLayoutComponentes.SuspendLayout()
        Me.TableLayoutDescricao.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label3
        '
        Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(71, 1)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(93, 17)
        Me.Label3.TabIndex = 108
        Me.Label3.Text = "Quantidade:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(170, 1)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(78, 17)
        Me.Label7.TabIndex = 110
        Me.Label7.Text = "Descrição:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnFinalizar
        '
        Me.btnFinalizar.BackColor = System.Drawing.Color.FromArgb(CType(CType(88, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(110, Byte), Integer))
        Me.btnFinalizar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnFinalizar.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnFinalizar.ForeColor = System.Drawing.Color.White
        Me.btnFinalizar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnFinalizar.Location = New System.Drawing.Point(1264, 3)
        Me.btnFinalizar.Name = "btnFinalizar"
        Me.btnFinalizar.Size = New System.Drawing.Size(132, 32)
        Me.btnFinalizar.TabIndex = 1
        Me.btnFinalizar.Text = "Confirmar"
        Me.ToolTip1.SetToolTip(Me.btnFinalizar, "[F3] - Confirmar")
        Me.btnFinalizar.UseVisualStyleBackColor = False
        '
        'btnCancelar
        '
        Me.btnCancelar.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(78, Byte), Integer), CType(CType(50, Byte), Integer))
        Me.btnCancelar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancelar.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnCancelar.ForeColor = System.Drawing.Color.White
        Me.btnCancelar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancelar.Location = New System.Drawing.Point(1126, 3)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(132, 32)
        Me.btnCancelar.TabIndex = 2
        Me.btnCancelar.Text = "Cancelar"
        Me.ToolTip1.SetToolTip(Me.btnCancelar, "[Esc] - Cancelar")
        Me.btnCancelar.UseVisualStyleBackColor = False
        '
        'TableLayoutMain
        '
        Me.TableLayoutMain.AutoSize = True
        Me.TableLayoutMain.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.TableLayoutMain.ColumnCount = 1
        Me.TableLayoutMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutMain.Controls.Add(Me.barraTitulo, 0, 0)
        Me.TableLayoutMain.Controls.Add(Me.TableLayoutContent, 0, 1)
        Me.TableLayoutMain.Dock = System.Windows.Forms.DockStyle.Left
        Me.TableLayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutMain.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutMain.Name = "TableLayoutMain"
        Me.TableLayoutMain.RowCount = 2
        Me.TableLayoutMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutMain.Size = New System.Drawing.Size(1409, 560)
        Me.TableLayoutMain.TabIndex = 2
        '
        'barraTitulo
        '
        Me.barraTitulo.BackColor = System.Drawing.Color.Transparent
        Me.barraTitulo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.barraTitulo.Dock = System.Windows.Forms.DockStyle.Top
        Me.barraTitulo.DragForm = Me
        Me.barraTitulo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barraTitulo.ForeColor = System.Drawing.Color.Black
        Me.barraTitulo.Icone = Nothing
        Me.barraTitulo.IdAjuda = ""
        Me.barraTitulo.IdVideo = ""
        Me.barraTitulo.Location = New System.Drawing.Point(1, 1)
        Me.barraTitulo.Margin = New System.Windows.Forms.Padding(0)
        Me.barraTitulo.MinimumSize = New System.Drawing.Size(0, 40)
        Me.barraTitulo.Name = "barraTitulo"
        Me.barraTitulo.Padding = New System.Windows.Forms.Padding(1)
        Me.barraTitulo.Size = New System.Drawing.Size(1407, 40)
        Me.barraTitulo.TabIndex = 139
        Me.barraTitulo.TabStop = False
        Me.barraTitulo.Titulo = "Editar Item"
        Me.barraTitulo.TituloVideo = ""
        Me.barraTitulo.VisibleAjuda = Alrarel.BarraDeTitulo.ViewOptions.Inativo
        Me.barraTitulo.VisibleIcone = True
        Me.barraTitulo.VisibleMaximizar = False
        Me.barraTitulo.VisibleVideo = Alrarel.BarraDeTitulo.ViewOptions.Inativo
        '
        'TableLayoutContent
        '
        Me.TableLayoutContent.AutoSize = True
        Me.TableLayoutContent.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.TableLayoutContent.ColumnCount = 1
        Me.TableLayoutContent.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutContent.Controls.Add(Me.FlowLayoutRodapeBotoes, 0, 2)
        Me.TableLayoutContent.Controls.Add(Me.TableLayoutComponentes, 0, 1)
        Me.TableLayoutContent.Controls.Add(Me.TableLayoutDescricao, 0, 0)
        Me.TableLayoutContent.Dock = System.Windows.Forms.DockStyle.Left
        Me.TableLayoutContent.Location = New System.Drawing.Point(4, 45)
        Me.TableLayoutContent.Name = "TableLayoutContent"
        Me.TableLayoutContent.RowCount = 3
        Me.TableLayoutContent.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutContent.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutContent.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutContent.Size = New System.Drawing.Size(1401, 511)
        Me.TableLayoutContent.TabIndex = 140
        '
        'FlowLayoutRodapeBotoes
        '
        Me.FlowLayoutRodapeBotoes.AutoSize = True
        Me.FlowLayoutRodapeBotoes.Controls.Add(Me.btnFinalizar)
        Me.FlowLayoutRodapeBotoes.Controls.Add(Me.btnCancelar)
        Me.FlowLayoutRodapeBotoes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutRodapeBotoes.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.FlowLayoutRodapeBotoes.Location = New System.Drawing.Point(1, 472)
        Me.FlowLayoutRodapeBotoes.Margin = New System.Windows.Forms.Padding(0)
        Me.FlowLayoutRodapeBotoes.Name = "FlowLayoutRodapeBotoes"
        Me.FlowLayoutRodapeBotoes.Size = New System.Drawing.Size(1399, 38)
        Me.FlowLayoutRodapeBotoes.TabIndex = 110
        Me.FlowLayoutRodapeBotoes.WrapContents = False
        '
        'TableLayoutComponentes
        '
        Me.TableLayoutComponentes.AutoSize = True
        Me.TableLayoutComponentes.ColumnCount = 4
        Me.TableLayoutComponentes.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutComponentes.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutComponentes.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutComponentes.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutComponentes.Controls.Add(Me.DeliveryItemObservacaoControl1, 0, 0)
        Me.TableLayoutComponentes.Controls.Add(Me.DeliveryItemAdicionalControl1, 3, 0)
        Me.TableLayoutComponentes.Controls.Add(Me.DeliveryItemAcompanhamentoControl1, 1, 0)
        Me.TableLayoutComponentes.Controls.Add(Me.DeliveryItemSaborControl1, 2, 0)
        Me.TableLayoutComponentes.Dock = System.Windows.Forms.DockStyle.Left
        Me.TableLayoutComponentes.Location = New System.Drawing.Point(6, 57)
        Me.TableLayoutComponentes.Margin = New System.Windows.Forms.Padding(5)
        Me.TableLayoutComponentes.Name = "TableLayoutComponentes"
        Me.TableLayoutComponentes.RowCount = 1
        Me.TableLayoutComponentes.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutComponentes.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 409.0!))
        Me.TableLayoutComponentes.Size = New System.Drawing.Size(1389, 409)
        Me.TableLayoutComponentes.TabIndex = 109
        '
        'DeliveryItemObservacaoControl1
        '
        Me.DeliveryItemObservacaoControl1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.DeliveryItemObservacaoControl1.DeliveryItem = Nothing
        Me.DeliveryItemObservacaoControl1.Dock = System.Windows.Forms.DockStyle.Left
        Me.DeliveryItemObservacaoControl1.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.DeliveryItemObservacaoControl1.Location = New System.Drawing.Point(3, 3)
        Me.DeliveryItemObservacaoControl1.Name = "DeliveryItemObservacaoControl1"
        Me.DeliveryItemObservacaoControl1.Size = New System.Drawing.Size(240, 403)
        Me.DeliveryItemObservacaoControl1.TabIndex = 1
        '
        'DeliveryItemAdicionalControl1
        '
        Me.DeliveryItemAdicionalControl1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.DeliveryItemAdicionalControl1.DeliveryItem = Nothing
        Me.DeliveryItemAdicionalControl1.Dock = System.Windows.Forms.DockStyle.Left
        Me.DeliveryItemAdicionalControl1.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.DeliveryItemAdicionalControl1.Location = New System.Drawing.Point(1011, 3)
        Me.DeliveryItemAdicionalControl1.Name = "DeliveryItemAdicionalControl1"
        Me.DeliveryItemAdicionalControl1.Size = New System.Drawing.Size(375, 403)
        Me.DeliveryItemAdicionalControl1.TabIndex = 4
        '
        'DeliveryItemAcompanhamentoControl1
        '
        Me.DeliveryItemAcompanhamentoControl1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.DeliveryItemAcompanhamentoControl1.DeliveryItem = Nothing
        Me.DeliveryItemAcompanhamentoControl1.Dock = System.Windows.Forms.DockStyle.Left
        Me.DeliveryItemAcompanhamentoControl1.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.DeliveryItemAcompanhamentoControl1.Location = New System.Drawing.Point(249, 3)
        Me.DeliveryItemAcompanhamentoControl1.Name = "DeliveryItemAcompanhamentoControl1"
        Me.DeliveryItemAcompanhamentoControl1.Size = New System.Drawing.Size(375, 403)
        Me.DeliveryItemAcompanhamentoControl1.TabIndex = 2
        '
        'DeliveryItemSaborControl1
        '
        Me.DeliveryItemSaborControl1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.DeliveryItemSaborControl1.CalculoPrecoId = 0
        Me.DeliveryItemSaborControl1.DeliveryItem = Nothing
        Me.DeliveryItemSaborControl1.Dock = System.Windows.Forms.DockStyle.Left
        Me.DeliveryItemSaborControl1.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.DeliveryItemSaborControl1.Location = New System.Drawing.Point(630, 3)
        Me.DeliveryItemSaborControl1.Name = "DeliveryItemSaborControl1"
        Me.DeliveryItemSaborControl1.Size = New System.Drawing.Size(375, 403)
        Me.DeliveryItemSaborControl1.TabIndex = 3
        '
        'TableLayoutDescricao
        '
        Me.TableLayoutDescricao.AutoSize = True
        Me.TableLayoutDescricao.ColumnCount = 3
        Me.TableLayoutDescricao.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutDescricao.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutDescricao.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutDescricao.Controls.Add(Me.lblCodigoExibicao, 0, 0)
        Me.TableLayoutDescricao.Controls.Add(Me.lblCodigo, 0, 1)
        Me.TableLayoutDescricao.Controls.Add(Me.Label3, 1, 0)
        Me.TableLayoutDescricao.Controls.Add(Me.lblQuantidade, 1, 1)
        Me.TableLayoutDescricao.Controls.Add(Me.lblDescricao, 2, 1)
        Me.TableLayoutDescricao.Controls.Add(Me.Label7, 2, 0)
        Me.TableLayoutDescricao.Dock = System.Windows.Forms.DockStyle.Top
        Me.TableLayoutDescricao.Location = New System.Drawing.Point(6, 6)
        Me.TableLayoutDescricao.Margin = New System.Windows.Forms.Padding(5)
        Me.TableLayoutDescricao.Name = "TableLayoutDescricao"
        Me.TableLayoutDescricao.RowCount = 2
        Me.TableLayoutDescricao.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutDescricao.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutDescricao.Size = New System.Drawing.Size(1389, 40)
        Me.TableLayoutDescricao.TabIndex = 107
        '
        'lblCodigoExibicao
        '
        Me.lblCodigoExibicao.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblCodigoExibicao.AutoSize = True
        Me.lblCodigoExibicao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCodigoExibicao.Location = New System.Drawing.Point(3, 1)
        Me.lblCodigoExibicao.Name = "lblCodigoExibicao"
        Me.lblCodigoExibicao.Size = New System.Drawing.Size(62, 17)
        Me.lblCodigoExibicao.TabIndex = 104
        Me.lblCodigoExibicao.Text = "Código:"
        Me.lblCodigoExibicao.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCodigo
        '
        Me.lblCodigo.AutoSize = True
        Me.lblCodigo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblCodigo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCodigo.Location = New System.Drawing.Point(3, 23)
        Me.lblCodigo.Margin = New System.Windows.Forms.Padding(3)
        Me.lblCodigo.Name = "lblCodigo"
        Me.lblCodigo.Size = New System.Drawing.Size(62, 14)
        Me.lblCodigo.TabIndex = 105
        Me.lblCodigo.Text = "0000"
        Me.lblCodigo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblQuantidade
        '
        Me.lblQuantidade.AutoSize = True
        Me.lblQuantidade.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblQuantidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblQuantidade.Location = New System.Drawing.Point(71, 23)
        Me.lblQuantidade.Margin = New System.Windows.Forms.Padding(3)
        Me.lblQuantidade.Name = "lblQuantidade"
        Me.lblQuantidade.Size = New System.Drawing.Size(93, 14)
        Me.lblQuantidade.TabIndex = 109
        Me.lblQuantidade.Text = "0"
        Me.lblQuantidade.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDescricao
        '
        Me.lblDescricao.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblDescricao.AutoSize = True
        Me.lblDescricao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescricao.Location = New System.Drawing.Point(170, 21)
        Me.lblDescricao.Name = "lblDescricao"
        Me.lblDescricao.Size = New System.Drawing.Size(133, 17)
        Me.lblDescricao.TabIndex = 106
        Me.lblDescricao.Text = "Descrição do Item"
        Me.lblDescricao.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmDeliveryItemEditar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1410, 560)
        Me.Controls.Add(Me.TableLayoutMain)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(0, 400)
        Me.Name = "frmDeliveryItemEditar"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Editar Item"
        Me.TableLayoutMain.ResumeLayout(False)
        Me.TableLayoutMain.PerformLayout()
        Me.TableLayoutContent.ResumeLayout(False)
        Me.TableLayoutContent.PerformLayout()
        Me.FlowLayoutRodapeBotoes.ResumeLayout(False)
        Me.TableLayoutComponentes.ResumeLayout(False)
        Me.TableLayoutDescricao.ResumeLayout(False)
        Me.TableLayoutDescricao.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label3 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents TableLayoutMain As TableLayoutPanel
    Friend WithEvents barraTitulo As Alrarel.BarraDeTitulo.BarraTitulo
    Friend WithEvents TableLayoutContent As TableLayoutPanel
    Friend WithEvents TableLayoutDescricao As TableLayoutPanel
    Friend WithEvents lblCodigoExibicao As Label
    Friend WithEvents lblCodigo As Label
    Friend WithEvents lblQuantidade As Label
    Friend WithEvents lblDescricao As Label
    Friend WithEvents TableLayoutComponentes As TableLayoutPanel
    Friend WithEvents FlowLayoutRodapeBotoes As FlowLayoutPanel
    Friend WithEvents btnFinalizar As Button
    Friend WithEvents btnCancelar As Button
    Friend WithEvents DeliveryItemObservacaoControl1 As DeliveryItemObservacaoControl
    Friend WithEvents DeliveryItemAdicionalControl1 As DeliveryItemAdicionalControl
    Friend WithEvents DeliveryItemAcompanhamentoControl1 As DeliveryItemAcompanhamentoControl
    Friend WithEvents DeliveryItemSaborControl1 As DeliveryItemSaborControl
End Class
