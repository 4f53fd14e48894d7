<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMenuFiscal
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMenuFiscal))
        Me.btnLeituraX = New System.Windows.Forms.Button()
        Me.btnMemoriaFiscal = New System.Windows.Forms.Button()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.btnEspelho = New System.Windows.Forms.Button()
        Me.btnArqMFD = New System.Windows.Forms.Button()
        Me.btnMemoriaFiscalSimples = New System.Windows.Forms.Button()
        Me.btnTabProd = New System.Windows.Forms.Button()
        Me.btnEstoque = New System.Windows.Forms.Button()
        Me.btnMovimentoECF = New System.Windows.Forms.Button()
        Me.btnMeiosPagto = New System.Windows.Forms.Button()
        Me.btnIdentPAFECF = New System.Windows.Forms.Button()
        Me.btnVendasPeriodo = New System.Windows.Forms.Button()
        Me.btnTabIndice = New System.Windows.Forms.Button()
        Me.btnDAV = New System.Windows.Forms.Button()
        Me.btnTransfMesa = New System.Windows.Forms.Button()
        Me.btnMesasAberta = New System.Windows.Forms.Button()
        Me.btnAbasPendentes = New System.Windows.Forms.Button()
        Me.btnEncerrantes = New System.Windows.Forms.Button()
        Me.btnConferenciaMesas = New System.Windows.Forms.Button()
        Me.btnManutencaoBombas = New System.Windows.Forms.Button()
        Me.btnParametrosdeConfiguracao = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnLeituraX
        '
        Me.btnLeituraX.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnLeituraX.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnLeituraX.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnLeituraX.Location = New System.Drawing.Point(28, 21)
        Me.btnLeituraX.Name = "btnLeituraX"
        Me.btnLeituraX.Size = New System.Drawing.Size(206, 37)
        Me.btnLeituraX.TabIndex = 1
        Me.btnLeituraX.Text = "Lx"
        Me.btnLeituraX.UseVisualStyleBackColor = True
        '
        'btnMemoriaFiscal
        '
        Me.btnMemoriaFiscal.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMemoriaFiscal.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnMemoriaFiscal.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnMemoriaFiscal.Location = New System.Drawing.Point(28, 66)
        Me.btnMemoriaFiscal.Name = "btnMemoriaFiscal"
        Me.btnMemoriaFiscal.Size = New System.Drawing.Size(206, 37)
        Me.btnMemoriaFiscal.TabIndex = 3
        Me.btnMemoriaFiscal.Text = "LMF"
        Me.btnMemoriaFiscal.UseVisualStyleBackColor = True
        '
        'btnCancelar
        '
        Me.btnCancelar.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(78, Byte), Integer), CType(CType(50, Byte), Integer))
        Me.btnCancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancelar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancelar.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancelar.ForeColor = System.Drawing.Color.White
        Me.btnCancelar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancelar.Location = New System.Drawing.Point(154, 415)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(206, 37)
        Me.btnCancelar.TabIndex = 12
        Me.btnCancelar.Text = "Fechar"
        Me.btnCancelar.UseVisualStyleBackColor = False
        '
        'btnEspelho
        '
        Me.btnEspelho.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnEspelho.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnEspelho.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnEspelho.Location = New System.Drawing.Point(28, 109)
        Me.btnEspelho.Name = "btnEspelho"
        Me.btnEspelho.Size = New System.Drawing.Size(206, 37)
        Me.btnEspelho.TabIndex = 5
        Me.btnEspelho.Text = "Arq. MF (Espelho)"
        Me.btnEspelho.UseVisualStyleBackColor = True
        '
        'btnArqMFD
        '
        Me.btnArqMFD.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnArqMFD.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnArqMFD.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnArqMFD.Location = New System.Drawing.Point(28, 152)
        Me.btnArqMFD.Name = "btnArqMFD"
        Me.btnArqMFD.Size = New System.Drawing.Size(206, 37)
        Me.btnArqMFD.TabIndex = 7
        Me.btnArqMFD.Text = "Arq. MFD"
        Me.btnArqMFD.UseVisualStyleBackColor = True
        '
        'btnMemoriaFiscalSimples
        '
        Me.btnMemoriaFiscalSimples.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnMemoriaFiscalSimples.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnMemoriaFiscalSimples.Location = New System.Drawing.Point(65, 351)
        Me.btnMemoriaFiscalSimples.Name = "btnMemoriaFiscalSimples"
        Me.btnMemoriaFiscalSimples.Size = New System.Drawing.Size(183, 36)
        Me.btnMemoriaFiscalSimples.TabIndex = 99
        Me.btnMemoriaFiscalSimples.TabStop = False
        Me.btnMemoriaFiscalSimples.Text = "LMF Simples"
        Me.btnMemoriaFiscalSimples.UseVisualStyleBackColor = True
        Me.btnMemoriaFiscalSimples.Visible = False
        '
        'btnTabProd
        '
        Me.btnTabProd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnTabProd.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnTabProd.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnTabProd.Location = New System.Drawing.Point(279, 66)
        Me.btnTabProd.Name = "btnTabProd"
        Me.btnTabProd.Size = New System.Drawing.Size(206, 37)
        Me.btnTabProd.TabIndex = 4
        Me.btnTabProd.Text = "Registros do PAF-ECF"
        Me.btnTabProd.UseVisualStyleBackColor = True
        '
        'btnEstoque
        '
        Me.btnEstoque.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnEstoque.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnEstoque.Location = New System.Drawing.Point(533, 147)
        Me.btnEstoque.Name = "btnEstoque"
        Me.btnEstoque.Size = New System.Drawing.Size(183, 36)
        Me.btnEstoque.TabIndex = 13
        Me.btnEstoque.Text = "Registros do PAF-ECF(E)"
        Me.btnEstoque.UseVisualStyleBackColor = True
        '
        'btnMovimentoECF
        '
        Me.btnMovimentoECF.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnMovimentoECF.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnMovimentoECF.Location = New System.Drawing.Point(533, 48)
        Me.btnMovimentoECF.Name = "btnMovimentoECF"
        Me.btnMovimentoECF.Size = New System.Drawing.Size(183, 36)
        Me.btnMovimentoECF.TabIndex = 15
        Me.btnMovimentoECF.Text = "Movimento por ECF"
        Me.btnMovimentoECF.UseVisualStyleBackColor = True
        '
        'btnMeiosPagto
        '
        Me.btnMeiosPagto.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnMeiosPagto.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnMeiosPagto.Location = New System.Drawing.Point(533, 90)
        Me.btnMeiosPagto.Name = "btnMeiosPagto"
        Me.btnMeiosPagto.Size = New System.Drawing.Size(183, 36)
        Me.btnMeiosPagto.TabIndex = 17
        Me.btnMeiosPagto.Text = "Meios de Pagtos"
        Me.btnMeiosPagto.UseVisualStyleBackColor = True
        '
        'btnIdentPAFECF
        '
        Me.btnIdentPAFECF.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnIdentPAFECF.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnIdentPAFECF.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnIdentPAFECF.Location = New System.Drawing.Point(28, 195)
        Me.btnIdentPAFECF.Name = "btnIdentPAFECF"
        Me.btnIdentPAFECF.Size = New System.Drawing.Size(206, 37)
        Me.btnIdentPAFECF.TabIndex = 9
        Me.btnIdentPAFECF.Text = "Identificação do PAF-ECF"
        Me.btnIdentPAFECF.UseVisualStyleBackColor = True
        '
        'btnVendasPeriodo
        '
        Me.btnVendasPeriodo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnVendasPeriodo.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnVendasPeriodo.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnVendasPeriodo.Location = New System.Drawing.Point(279, 195)
        Me.btnVendasPeriodo.Name = "btnVendasPeriodo"
        Me.btnVendasPeriodo.Size = New System.Drawing.Size(206, 37)
        Me.btnVendasPeriodo.TabIndex = 10
        Me.btnVendasPeriodo.Text = "Vendas do Período"
        Me.btnVendasPeriodo.UseVisualStyleBackColor = True
        '
        'btnTabIndice
        '
        Me.btnTabIndice.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnTabIndice.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnTabIndice.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnTabIndice.Location = New System.Drawing.Point(279, 152)
        Me.btnTabIndice.Name = "btnTabIndice"
        Me.btnTabIndice.Size = New System.Drawing.Size(206, 37)
        Me.btnTabIndice.TabIndex = 8
        Me.btnTabIndice.Text = "Tab. Índice Téc Produção"
        Me.btnTabIndice.UseVisualStyleBackColor = True
        '
        'btnDAV
        '
        Me.btnDAV.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnDAV.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnDAV.Location = New System.Drawing.Point(533, 216)
        Me.btnDAV.Name = "btnDAV"
        Me.btnDAV.Size = New System.Drawing.Size(183, 36)
        Me.btnDAV.TabIndex = 8
        Me.btnDAV.Text = "DAV Emitidos"
        Me.btnDAV.UseVisualStyleBackColor = True
        '
        'btnTransfMesa
        '
        Me.btnTransfMesa.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnTransfMesa.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnTransfMesa.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnTransfMesa.Location = New System.Drawing.Point(279, 109)
        Me.btnTransfMesa.Name = "btnTransfMesa"
        Me.btnTransfMesa.Size = New System.Drawing.Size(206, 37)
        Me.btnTransfMesa.TabIndex = 6
        Me.btnTransfMesa.Text = "Transf. Mesas"
        Me.btnTransfMesa.UseVisualStyleBackColor = True
        '
        'btnMesasAberta
        '
        Me.btnMesasAberta.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnMesasAberta.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnMesasAberta.Location = New System.Drawing.Point(533, 261)
        Me.btnMesasAberta.Name = "btnMesasAberta"
        Me.btnMesasAberta.Size = New System.Drawing.Size(183, 36)
        Me.btnMesasAberta.TabIndex = 12
        Me.btnMesasAberta.Text = "Mesas Abertas"
        Me.btnMesasAberta.UseVisualStyleBackColor = True
        '
        'btnAbasPendentes
        '
        Me.btnAbasPendentes.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnAbasPendentes.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnAbasPendentes.Location = New System.Drawing.Point(533, 429)
        Me.btnAbasPendentes.Name = "btnAbasPendentes"
        Me.btnAbasPendentes.Size = New System.Drawing.Size(183, 36)
        Me.btnAbasPendentes.TabIndex = 16
        Me.btnAbasPendentes.Text = "Abastecimentos" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Pendentes"
        Me.btnAbasPendentes.UseVisualStyleBackColor = True
        '
        'btnEncerrantes
        '
        Me.btnEncerrantes.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnEncerrantes.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnEncerrantes.Location = New System.Drawing.Point(533, 345)
        Me.btnEncerrantes.Name = "btnEncerrantes"
        Me.btnEncerrantes.Size = New System.Drawing.Size(183, 36)
        Me.btnEncerrantes.TabIndex = 14
        Me.btnEncerrantes.Text = "Encerrantes"
        Me.btnEncerrantes.UseVisualStyleBackColor = True
        '
        'btnConferenciaMesas
        '
        Me.btnConferenciaMesas.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnConferenciaMesas.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnConferenciaMesas.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnConferenciaMesas.Location = New System.Drawing.Point(279, 238)
        Me.btnConferenciaMesas.Name = "btnConferenciaMesas"
        Me.btnConferenciaMesas.Size = New System.Drawing.Size(206, 37)
        Me.btnConferenciaMesas.TabIndex = 11
        Me.btnConferenciaMesas.Text = "Conferência de Mesas"
        Me.btnConferenciaMesas.UseVisualStyleBackColor = True
        '
        'btnManutencaoBombas
        '
        Me.btnManutencaoBombas.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnManutencaoBombas.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnManutencaoBombas.Location = New System.Drawing.Point(533, 387)
        Me.btnManutencaoBombas.Name = "btnManutencaoBombas"
        Me.btnManutencaoBombas.Size = New System.Drawing.Size(183, 36)
        Me.btnManutencaoBombas.TabIndex = 18
        Me.btnManutencaoBombas.Text = "Manutenção de Bombas"
        Me.btnManutencaoBombas.UseVisualStyleBackColor = True
        '
        'btnParametrosdeConfiguracao
        '
        Me.btnParametrosdeConfiguracao.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnParametrosdeConfiguracao.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnParametrosdeConfiguracao.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnParametrosdeConfiguracao.Location = New System.Drawing.Point(279, 21)
        Me.btnParametrosdeConfiguracao.Name = "btnParametrosdeConfiguracao"
        Me.btnParametrosdeConfiguracao.Size = New System.Drawing.Size(206, 37)
        Me.btnParametrosdeConfiguracao.TabIndex = 2
        Me.btnParametrosdeConfiguracao.Text = "Parâmentros Config"
        Me.btnParametrosdeConfiguracao.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.btnParametrosdeConfiguracao)
        Me.Panel1.Controls.Add(Me.btnConferenciaMesas)
        Me.Panel1.Controls.Add(Me.btnCancelar)
        Me.Panel1.Controls.Add(Me.btnVendasPeriodo)
        Me.Panel1.Controls.Add(Me.btnTabIndice)
        Me.Panel1.Controls.Add(Me.btnIdentPAFECF)
        Me.Panel1.Controls.Add(Me.btnTransfMesa)
        Me.Panel1.Controls.Add(Me.btnTabProd)
        Me.Panel1.Controls.Add(Me.btnArqMFD)
        Me.Panel1.Controls.Add(Me.btnLeituraX)
        Me.Panel1.Controls.Add(Me.btnMemoriaFiscal)
        Me.Panel1.Controls.Add(Me.btnEspelho)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(501, 477)
        Me.Panel1.TabIndex = 0
        '
        'frmMenuFiscal
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CancelButton = Me.btnCancelar
        Me.ClientSize = New System.Drawing.Size(501, 477)
        Me.Controls.Add(Me.btnManutencaoBombas)
        Me.Controls.Add(Me.btnEncerrantes)
        Me.Controls.Add(Me.btnAbasPendentes)
        Me.Controls.Add(Me.btnMesasAberta)
        Me.Controls.Add(Me.btnDAV)
        Me.Controls.Add(Me.btnMeiosPagto)
        Me.Controls.Add(Me.btnMovimentoECF)
        Me.Controls.Add(Me.btnEstoque)
        Me.Controls.Add(Me.btnMemoriaFiscalSimples)
        Me.Controls.Add(Me.Panel1)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmMenuFiscal"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Menu Fiscal"
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnLeituraX As System.Windows.Forms.Button
    Friend WithEvents btnMemoriaFiscal As System.Windows.Forms.Button
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
    Friend WithEvents btnEspelho As System.Windows.Forms.Button
    Friend WithEvents btnArqMFD As System.Windows.Forms.Button
    Friend WithEvents btnMemoriaFiscalSimples As System.Windows.Forms.Button
    Friend WithEvents btnTabProd As Button
    Friend WithEvents btnEstoque As Button
    Friend WithEvents btnMovimentoECF As Button
    Friend WithEvents btnMeiosPagto As Button
    Friend WithEvents btnIdentPAFECF As Button
    Friend WithEvents btnVendasPeriodo As Button
    Friend WithEvents btnTabIndice As Button
    Friend WithEvents btnDAV As Button
    Friend WithEvents btnTransfMesa As Button
    Friend WithEvents btnMesasAberta As Button
    Friend WithEvents btnAbasPendentes As Button
    Friend WithEvents btnEncerrantes As Button
    Friend WithEvents btnConferenciaMesas As Button
    Friend WithEvents btnManutencaoBombas As Button
    Friend WithEvents btnParametrosdeConfiguracao As Button
    Friend WithEvents Panel1 As Panel
End Class
