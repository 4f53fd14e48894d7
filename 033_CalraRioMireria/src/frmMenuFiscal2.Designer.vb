<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMenuFiscal2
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
    'Ele pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMenuFiscal2))
        Me.pnPrincipal = New System.Windows.Forms.Panel()
        Me.TableLayoutPanelContent = New System.Windows.Forms.TableLayoutPanel()
        Me.gpECF = New CalraRio.Mireria.GroupBoxComBorda()
        Me.TableLayoutPanelECF = New System.Windows.Forms.TableLayoutPanel()
        Me.btnEmitirD1 = New System.Windows.Forms.Button()
        Me.btnMenuFiscal = New System.Windows.Forms.Button()
        Me.btnLeituraX = New System.Windows.Forms.Button()
        Me.btnReducaoZ = New System.Windows.Forms.Button()
        Me.btnExibirLeiturax = New System.Windows.Forms.Button()
        Me.btnConfigurarECF = New System.Windows.Forms.Button()
        Me.btnSintegra = New System.Windows.Forms.Button()
        Me.btnCadastrarAliquotaECF = New System.Windows.Forms.Button()
        Me.gbTEF = New CalraRio.Mireria.GroupBoxComBorda()
        Me.TableLayoutPanelTEF = New System.Windows.Forms.TableLayoutPanel()
        Me.btnCorrespondenteBancario = New System.Windows.Forms.Button()
        Me.btnRecargaCartao = New System.Windows.Forms.Button()
        Me.gpTEFPayGo = New CalraRio.Mireria.GroupBoxComBorda()
        Me.TableLayoutPanelTEFPayGo = New System.Windows.Forms.TableLayoutPanel()
        Me.btnBarContaInterativaTerminais = New System.Windows.Forms.Button()
        Me.gbModulos = New CalraRio.Mireria.GroupBoxComBorda()
        Me.TableLayoutPanelModulos = New System.Windows.Forms.TableLayoutPanel()
        Me.btnPreVendas = New System.Windows.Forms.Button()
        Me.btnFuncoesCaixa = New System.Windows.Forms.Button()
        Me.btnCupomSorteio = New System.Windows.Forms.Button()
        Me.btnTroca = New System.Windows.Forms.Button()
        Me.btnCartaoPresente = New System.Windows.Forms.Button()
        Me.gpPosto = New CalraRio.Mireria.GroupBoxComBorda()
        Me.TableLayoutPanelPosto = New System.Windows.Forms.TableLayoutPanel()
        Me.btnCarregarConfiguracaoBomba = New System.Windows.Forms.Button()
        Me.bpBarCatraca = New CalraRio.Mireria.GroupBoxComBorda()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnLiberarCatraca = New System.Windows.Forms.Button()
        Me.gbFuncoes = New CalraRio.Mireria.GroupBoxComBorda()
        Me.TableLayoutPanelFuncoes = New System.Windows.Forms.TableLayoutPanel()
        Me.btnCaixaParcial = New System.Windows.Forms.Button()
        Me.btnReimprimirCupom = New System.Windows.Forms.Button()
        Me.btnAbrirGaveta = New System.Windows.Forms.Button()
        Me.btnSuprimento = New System.Windows.Forms.Button()
        Me.btnSangria = New System.Windows.Forms.Button()
        Me.btnRecebimento = New System.Windows.Forms.Button()
        Me.btnNFCE_MFE_CE = New System.Windows.Forms.Button()
        Me.btnCancelarCupom = New System.Windows.Forms.Button()
        Me.gbOutros = New CalraRio.Mireria.GroupBoxComBorda()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.gpFuncoes = New System.Windows.Forms.Button()
        Me.btnAtualizarCadastros = New System.Windows.Forms.Button()
        Me.btnCache = New System.Windows.Forms.Button()
        Me.btnAcessoRemoto = New System.Windows.Forms.Button()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.barraTitulo = New Alrarel.BarraDeTitulo.BarraTitulo()
        Me.pnPrincipal.SuspendLayout
        Me.TableLayoutPanelContent.SuspendLayout
        Me.gpECF.SuspendLayout
        Me.TableLayoutPanelECF.SuspendLayout
        Me.gbTEF.SuspendLayout
        Me.TableLayoutPanelTEF.SuspendLayout
        Me.gpTEFPayGo.SuspendLayout
        Me.TableLayoutPanelTEFPayGo.SuspendLayout
        Me.gbModulos.SuspendLayout
        Me.TableLayoutPanelModulos.SuspendLayout
        Me.gpPosto.SuspendLayout
        Me.TableLayoutPanelPosto.SuspendLayout
        Me.bpBarCatraca.SuspendLayout
        Me.TableLayoutPanel1.SuspendLayout
        Me.gbFuncoes.SuspendLayout
        Me.TableLayoutPanelFuncoes.SuspendLayout
        Me.gbOutros.SuspendLayout
        Me.TableLayoutPanel2.SuspendLayout
        Me.SuspendLayout
        '
        'pnPrincipal
        '
        Me.pnPrincipal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnPrincipal.Controls.Add(Me.TableLayoutPanelContent)
        Me.pnPrincipal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnPrincipal.Location = New System.Drawing.Point(0, 42)
        Me.pnPrincipal.Name = "pnPrincipal"
        Me.pnPrincipal.Size = New System.Drawing.Size(497, 723)
        Me.pnPrincipal.TabIndex = 2
        '
        'TableLayoutPanelContent
        '
        Me.TableLayoutPanelContent.BackColor = System.Drawing.Color.White
        Me.TableLayoutPanelContent.ColumnCount = 1
        Me.TableLayoutPanelContent.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100!))
        Me.TableLayoutPanelContent.Controls.Add(Me.gpECF, 0, 0)
        Me.TableLayoutPanelContent.Controls.Add(Me.gbTEF, 0, 1)
        Me.TableLayoutPanelContent.Controls.Add(Me.gpTEFPayGo, 0, 2)
        Me.TableLayoutPanelContent.Controls.Add(Me.gbModulos, 0, 3)
        Me.TableLayoutPanelContent.Controls.Add(Me.gpPosto, 0, 4)
        Me.TableLayoutPanelContent.Controls.Add(Me.bpBarCatraca, 0, 5)
        Me.TableLayoutPanelContent.Controls.Add(Me.gbFuncoes, 0, 6)
        Me.TableLayoutPanelContent.Controls.Add(Me.gbOutros, 0, 7)
        Me.TableLayoutPanelContent.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanelContent.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanelContent.Name = "TableLayoutPanelContent"
        Me.TableLayoutPanelContent.Padding = New System.Windows.Forms.Padding(15, 5, 15, 15)
        Me.TableLayoutPanelContent.RowCount = 8
        Me.TableLayoutPanelContent.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 21.49391!))
        Me.TableLayoutPanelContent.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.924807!))
        Me.TableLayoutPanelContent.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.924807!))
        Me.TableLayoutPanelContent.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.2024!))
        Me.TableLayoutPanelContent.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.924807!))
        Me.TableLayoutPanelContent.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.924807!))
        Me.TableLayoutPanelContent.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 19.4502!))
        Me.TableLayoutPanelContent.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 11.15427!))
        Me.TableLayoutPanelContent.Size = New System.Drawing.Size(495, 721)
        Me.TableLayoutPanelContent.TabIndex = 2
        '
        'gpECF
        '
        Me.gpECF.Controls.Add(Me.TableLayoutPanelECF)
        Me.gpECF.CorDaBorda = System.Drawing.Color.Black
        Me.gpECF.CorDeFundoDoTitulo = System.Drawing.Color.Transparent
        Me.gpECF.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gpECF.Location = New System.Drawing.Point(18, 8)
        Me.gpECF.Name = "gpECF"
        Me.gpECF.Size = New System.Drawing.Size(459, 144)
        Me.gpECF.TabIndex = 9
        Me.gpECF.TabStop = false
        Me.gpECF.Text = "ECF"
        '
        'TableLayoutPanelECF
        '
        Me.TableLayoutPanelECF.ColumnCount = 2
        Me.TableLayoutPanelECF.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50!))
        Me.TableLayoutPanelECF.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50!))
        Me.TableLayoutPanelECF.Controls.Add(Me.btnEmitirD1, 1, 1)
        Me.TableLayoutPanelECF.Controls.Add(Me.btnMenuFiscal, 0, 3)
        Me.TableLayoutPanelECF.Controls.Add(Me.btnLeituraX, 0, 0)
        Me.TableLayoutPanelECF.Controls.Add(Me.btnReducaoZ, 1, 0)
        Me.TableLayoutPanelECF.Controls.Add(Me.btnExibirLeiturax, 0, 1)
        Me.TableLayoutPanelECF.Controls.Add(Me.btnConfigurarECF, 0, 2)
        Me.TableLayoutPanelECF.Controls.Add(Me.btnSintegra, 1, 2)
        Me.TableLayoutPanelECF.Controls.Add(Me.btnCadastrarAliquotaECF, 1, 3)
        Me.TableLayoutPanelECF.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanelECF.Location = New System.Drawing.Point(3, 16)
        Me.TableLayoutPanelECF.Name = "TableLayoutPanelECF"
        Me.TableLayoutPanelECF.RowCount = 4
        Me.TableLayoutPanelECF.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25!))
        Me.TableLayoutPanelECF.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25!))
        Me.TableLayoutPanelECF.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25!))
        Me.TableLayoutPanelECF.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25!))
        Me.TableLayoutPanelECF.Size = New System.Drawing.Size(453, 125)
        Me.TableLayoutPanelECF.TabIndex = 0
        '
        'btnEmitirD1
        '
        Me.btnEmitirD1.BackColor = System.Drawing.Color.Transparent
        Me.btnEmitirD1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnEmitirD1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnEmitirD1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.btnEmitirD1.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnEmitirD1.Location = New System.Drawing.Point(229, 34)
        Me.btnEmitirD1.Name = "btnEmitirD1"
        Me.btnEmitirD1.Size = New System.Drawing.Size(221, 25)
        Me.btnEmitirD1.TabIndex = 22
        Me.btnEmitirD1.Text = "Nota D1"
        Me.btnEmitirD1.UseVisualStyleBackColor = false
        '
        'btnMenuFiscal
        '
        Me.btnMenuFiscal.BackColor = System.Drawing.Color.Transparent
        Me.btnMenuFiscal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnMenuFiscal.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMenuFiscal.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.btnMenuFiscal.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnMenuFiscal.Location = New System.Drawing.Point(3, 96)
        Me.btnMenuFiscal.Name = "btnMenuFiscal"
        Me.btnMenuFiscal.Size = New System.Drawing.Size(220, 26)
        Me.btnMenuFiscal.TabIndex = 20
        Me.btnMenuFiscal.Text = "F3 - Menu Fiscal"
        Me.btnMenuFiscal.UseVisualStyleBackColor = false
        '
        'btnLeituraX
        '
        Me.btnLeituraX.BackColor = System.Drawing.Color.Transparent
        Me.btnLeituraX.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnLeituraX.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnLeituraX.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.btnLeituraX.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnLeituraX.Location = New System.Drawing.Point(3, 3)
        Me.btnLeituraX.Name = "btnLeituraX"
        Me.btnLeituraX.Size = New System.Drawing.Size(220, 25)
        Me.btnLeituraX.TabIndex = 1
        Me.btnLeituraX.Text = "Leitura X"
        Me.btnLeituraX.UseVisualStyleBackColor = false
        '
        'btnReducaoZ
        '
        Me.btnReducaoZ.BackColor = System.Drawing.Color.Transparent
        Me.btnReducaoZ.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnReducaoZ.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnReducaoZ.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.btnReducaoZ.ForeColor = System.Drawing.Color.Red
        Me.btnReducaoZ.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnReducaoZ.Location = New System.Drawing.Point(229, 3)
        Me.btnReducaoZ.Name = "btnReducaoZ"
        Me.btnReducaoZ.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnReducaoZ.Size = New System.Drawing.Size(221, 25)
        Me.btnReducaoZ.TabIndex = 4
        Me.btnReducaoZ.Text = "Redução Z"
        Me.btnReducaoZ.UseVisualStyleBackColor = false
        '
        'btnExibirLeiturax
        '
        Me.btnExibirLeiturax.BackColor = System.Drawing.Color.Transparent
        Me.btnExibirLeiturax.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnExibirLeiturax.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnExibirLeiturax.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.btnExibirLeiturax.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnExibirLeiturax.Location = New System.Drawing.Point(3, 34)
        Me.btnExibirLeiturax.Name = "btnExibirLeiturax"
        Me.btnExibirLeiturax.Size = New System.Drawing.Size(220, 25)
        Me.btnExibirLeiturax.TabIndex = 7
        Me.btnExibirLeiturax.Text = "Exibir Leitura X"
        Me.btnExibirLeiturax.UseVisualStyleBackColor = false
        '
        'btnConfigurarECF
        '
        Me.btnConfigurarECF.BackColor = System.Drawing.Color.Transparent
        Me.btnConfigurarECF.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnConfigurarECF.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnConfigurarECF.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.btnConfigurarECF.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnConfigurarECF.Location = New System.Drawing.Point(3, 65)
        Me.btnConfigurarECF.Name = "btnConfigurarECF"
        Me.btnConfigurarECF.Size = New System.Drawing.Size(220, 25)
        Me.btnConfigurarECF.TabIndex = 10
        Me.btnConfigurarECF.Text = "Configurar Relatórios Gerenciais PAF-ECF"
        Me.btnConfigurarECF.UseVisualStyleBackColor = false
        '
        'btnSintegra
        '
        Me.btnSintegra.BackColor = System.Drawing.Color.Transparent
        Me.btnSintegra.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnSintegra.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSintegra.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.btnSintegra.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnSintegra.Location = New System.Drawing.Point(229, 65)
        Me.btnSintegra.Name = "btnSintegra"
        Me.btnSintegra.Size = New System.Drawing.Size(221, 25)
        Me.btnSintegra.TabIndex = 19
        Me.btnSintegra.Text = "Sintegra"
        Me.btnSintegra.UseVisualStyleBackColor = false
        '
        'btnCadastrarAliquotaECF
        '
        Me.btnCadastrarAliquotaECF.BackColor = System.Drawing.Color.Transparent
        Me.btnCadastrarAliquotaECF.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnCadastrarAliquotaECF.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCadastrarAliquotaECF.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.btnCadastrarAliquotaECF.ForeColor = System.Drawing.Color.Red
        Me.btnCadastrarAliquotaECF.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnCadastrarAliquotaECF.Location = New System.Drawing.Point(229, 96)
        Me.btnCadastrarAliquotaECF.Name = "btnCadastrarAliquotaECF"
        Me.btnCadastrarAliquotaECF.Size = New System.Drawing.Size(221, 26)
        Me.btnCadastrarAliquotaECF.TabIndex = 21
        Me.btnCadastrarAliquotaECF.Text = "Cadastro Aliquota ECF"
        Me.btnCadastrarAliquotaECF.UseVisualStyleBackColor = false
        '
        'gbTEF
        '
        Me.gbTEF.Controls.Add(Me.TableLayoutPanelTEF)
        Me.gbTEF.CorDaBorda = System.Drawing.Color.Black
        Me.gbTEF.CorDeFundoDoTitulo = System.Drawing.Color.Transparent
        Me.gbTEF.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbTEF.Location = New System.Drawing.Point(18, 158)
        Me.gbTEF.Name = "gbTEF"
        Me.gbTEF.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.gbTEF.Size = New System.Drawing.Size(459, 49)
        Me.gbTEF.TabIndex = 1
        Me.gbTEF.TabStop = false
        Me.gbTEF.Text = "TEF"
        '
        'TableLayoutPanelTEF
        '
        Me.TableLayoutPanelTEF.ColumnCount = 2
        Me.TableLayoutPanelTEF.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50!))
        Me.TableLayoutPanelTEF.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50!))
        Me.TableLayoutPanelTEF.Controls.Add(Me.btnCorrespondenteBancario, 0, 0)
        Me.TableLayoutPanelTEF.Controls.Add(Me.btnRecargaCartao, 0, 0)
        Me.TableLayoutPanelTEF.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanelTEF.Location = New System.Drawing.Point(3, 16)
        Me.TableLayoutPanelTEF.Name = "TableLayoutPanelTEF"
        Me.TableLayoutPanelTEF.RowCount = 1
        Me.TableLayoutPanelTEF.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100!))
        Me.TableLayoutPanelTEF.Size = New System.Drawing.Size(453, 30)
        Me.TableLayoutPanelTEF.TabIndex = 0
        '
        'btnCorrespondenteBancario
        '
        Me.btnCorrespondenteBancario.BackColor = System.Drawing.Color.Transparent
        Me.btnCorrespondenteBancario.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnCorrespondenteBancario.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCorrespondenteBancario.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.btnCorrespondenteBancario.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnCorrespondenteBancario.Location = New System.Drawing.Point(229, 3)
        Me.btnCorrespondenteBancario.Name = "btnCorrespondenteBancario"
        Me.btnCorrespondenteBancario.Size = New System.Drawing.Size(221, 24)
        Me.btnCorrespondenteBancario.TabIndex = 24
        Me.btnCorrespondenteBancario.Text = "Pagamentos"
        Me.btnCorrespondenteBancario.UseVisualStyleBackColor = false
        '
        'btnRecargaCartao
        '
        Me.btnRecargaCartao.BackColor = System.Drawing.Color.Transparent
        Me.btnRecargaCartao.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnRecargaCartao.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRecargaCartao.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.btnRecargaCartao.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnRecargaCartao.Location = New System.Drawing.Point(3, 3)
        Me.btnRecargaCartao.Name = "btnRecargaCartao"
        Me.btnRecargaCartao.Size = New System.Drawing.Size(220, 24)
        Me.btnRecargaCartao.TabIndex = 22
        Me.btnRecargaCartao.Text = "Recarga Celular"
        Me.btnRecargaCartao.UseVisualStyleBackColor = false
        '
        'gpTEFPayGo
        '
        Me.gpTEFPayGo.Controls.Add(Me.TableLayoutPanelTEFPayGo)
        Me.gpTEFPayGo.CorDaBorda = System.Drawing.Color.Black
        Me.gpTEFPayGo.CorDeFundoDoTitulo = System.Drawing.Color.Transparent
        Me.gpTEFPayGo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gpTEFPayGo.Location = New System.Drawing.Point(18, 213)
        Me.gpTEFPayGo.Name = "gpTEFPayGo"
        Me.gpTEFPayGo.Size = New System.Drawing.Size(459, 49)
        Me.gpTEFPayGo.TabIndex = 2
        Me.gpTEFPayGo.TabStop = false
        Me.gpTEFPayGo.Text = "TEF"
        '
        'TableLayoutPanelTEFPayGo
        '
        Me.TableLayoutPanelTEFPayGo.ColumnCount = 2
        Me.TableLayoutPanelTEFPayGo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50!))
        Me.TableLayoutPanelTEFPayGo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50!))
        Me.TableLayoutPanelTEFPayGo.Controls.Add(Me.btnBarContaInterativaTerminais, 0, 0)
        Me.TableLayoutPanelTEFPayGo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanelTEFPayGo.Location = New System.Drawing.Point(3, 16)
        Me.TableLayoutPanelTEFPayGo.Name = "TableLayoutPanelTEFPayGo"
        Me.TableLayoutPanelTEFPayGo.RowCount = 1
        Me.TableLayoutPanelTEFPayGo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100!))
        Me.TableLayoutPanelTEFPayGo.Size = New System.Drawing.Size(453, 30)
        Me.TableLayoutPanelTEFPayGo.TabIndex = 0
        '
        'btnBarContaInterativaTerminais
        '
        Me.btnBarContaInterativaTerminais.BackColor = System.Drawing.Color.Transparent
        Me.btnBarContaInterativaTerminais.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnBarContaInterativaTerminais.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnBarContaInterativaTerminais.Font = New System.Drawing.Font("Tahoma", 9!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.btnBarContaInterativaTerminais.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnBarContaInterativaTerminais.Location = New System.Drawing.Point(3, 3)
        Me.btnBarContaInterativaTerminais.Name = "btnBarContaInterativaTerminais"
        Me.btnBarContaInterativaTerminais.Size = New System.Drawing.Size(220, 24)
        Me.btnBarContaInterativaTerminais.TabIndex = 25
        Me.btnBarContaInterativaTerminais.Text = "Terminais Ativos"
        Me.btnBarContaInterativaTerminais.UseVisualStyleBackColor = false
        '
        'gbModulos
        '
        Me.gbModulos.Controls.Add(Me.TableLayoutPanelModulos)
        Me.gbModulos.CorDaBorda = System.Drawing.Color.Black
        Me.gbModulos.CorDeFundoDoTitulo = System.Drawing.Color.Transparent
        Me.gbModulos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbModulos.Location = New System.Drawing.Point(18, 268)
        Me.gbModulos.Name = "gbModulos"
        Me.gbModulos.Size = New System.Drawing.Size(459, 107)
        Me.gbModulos.TabIndex = 3
        Me.gbModulos.TabStop = false
        Me.gbModulos.Text = "Módulos"
        '
        'TableLayoutPanelModulos
        '
        Me.TableLayoutPanelModulos.ColumnCount = 2
        Me.TableLayoutPanelModulos.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50!))
        Me.TableLayoutPanelModulos.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50!))
        Me.TableLayoutPanelModulos.Controls.Add(Me.btnPreVendas, 0, 2)
        Me.TableLayoutPanelModulos.Controls.Add(Me.btnFuncoesCaixa, 1, 1)
        Me.TableLayoutPanelModulos.Controls.Add(Me.btnCupomSorteio, 0, 1)
        Me.TableLayoutPanelModulos.Controls.Add(Me.btnTroca, 0, 0)
        Me.TableLayoutPanelModulos.Controls.Add(Me.btnCartaoPresente, 1, 0)
        Me.TableLayoutPanelModulos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanelModulos.Location = New System.Drawing.Point(3, 16)
        Me.TableLayoutPanelModulos.Name = "TableLayoutPanelModulos"
        Me.TableLayoutPanelModulos.RowCount = 3
        Me.TableLayoutPanelModulos.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanelModulos.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33334!))
        Me.TableLayoutPanelModulos.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33334!))
        Me.TableLayoutPanelModulos.Size = New System.Drawing.Size(453, 88)
        Me.TableLayoutPanelModulos.TabIndex = 0
        '
        'btnPreVendas
        '
        Me.btnPreVendas.BackColor = System.Drawing.Color.Transparent
        Me.btnPreVendas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnPreVendas.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPreVendas.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.btnPreVendas.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnPreVendas.Location = New System.Drawing.Point(3, 61)
        Me.btnPreVendas.Name = "btnPreVendas"
        Me.btnPreVendas.Size = New System.Drawing.Size(220, 24)
        Me.btnPreVendas.TabIndex = 29
        Me.btnPreVendas.Text = "Pré-Venda"
        Me.btnPreVendas.UseVisualStyleBackColor = false
        '
        'btnFuncoesCaixa
        '
        Me.btnFuncoesCaixa.BackColor = System.Drawing.Color.Transparent
        Me.btnFuncoesCaixa.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnFuncoesCaixa.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnFuncoesCaixa.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.btnFuncoesCaixa.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnFuncoesCaixa.Location = New System.Drawing.Point(229, 32)
        Me.btnFuncoesCaixa.Name = "btnFuncoesCaixa"
        Me.btnFuncoesCaixa.Size = New System.Drawing.Size(221, 23)
        Me.btnFuncoesCaixa.TabIndex = 13
        Me.btnFuncoesCaixa.Text = "Funções Caixa"
        Me.btnFuncoesCaixa.UseVisualStyleBackColor = false
        '
        'btnCupomSorteio
        '
        Me.btnCupomSorteio.BackColor = System.Drawing.Color.Transparent
        Me.btnCupomSorteio.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnCupomSorteio.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCupomSorteio.Font = New System.Drawing.Font("Tahoma", 9!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.btnCupomSorteio.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnCupomSorteio.Location = New System.Drawing.Point(3, 32)
        Me.btnCupomSorteio.Name = "btnCupomSorteio"
        Me.btnCupomSorteio.Size = New System.Drawing.Size(220, 23)
        Me.btnCupomSorteio.TabIndex = 28
        Me.btnCupomSorteio.Text = "Cupom Sorteio"
        Me.btnCupomSorteio.UseVisualStyleBackColor = false
        '
        'btnTroca
        '
        Me.btnTroca.BackColor = System.Drawing.Color.Transparent
        Me.btnTroca.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnTroca.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnTroca.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.btnTroca.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnTroca.Location = New System.Drawing.Point(3, 3)
        Me.btnTroca.Name = "btnTroca"
        Me.btnTroca.Size = New System.Drawing.Size(220, 23)
        Me.btnTroca.TabIndex = 16
        Me.btnTroca.Text = "Trocas"
        Me.btnTroca.UseVisualStyleBackColor = false
        '
        'btnCartaoPresente
        '
        Me.btnCartaoPresente.BackColor = System.Drawing.Color.Transparent
        Me.btnCartaoPresente.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnCartaoPresente.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCartaoPresente.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.btnCartaoPresente.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnCartaoPresente.Location = New System.Drawing.Point(229, 3)
        Me.btnCartaoPresente.Name = "btnCartaoPresente"
        Me.btnCartaoPresente.Size = New System.Drawing.Size(221, 23)
        Me.btnCartaoPresente.TabIndex = 17
        Me.btnCartaoPresente.Text = "Cartão Presente"
        Me.btnCartaoPresente.UseVisualStyleBackColor = false
        '
        'gpPosto
        '
        Me.gpPosto.Controls.Add(Me.TableLayoutPanelPosto)
        Me.gpPosto.CorDaBorda = System.Drawing.Color.Black
        Me.gpPosto.CorDeFundoDoTitulo = System.Drawing.Color.Transparent
        Me.gpPosto.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gpPosto.Location = New System.Drawing.Point(18, 381)
        Me.gpPosto.Name = "gpPosto"
        Me.gpPosto.Size = New System.Drawing.Size(459, 49)
        Me.gpPosto.TabIndex = 4
        Me.gpPosto.TabStop = false
        Me.gpPosto.Text = "Posto"
        '
        'TableLayoutPanelPosto
        '
        Me.TableLayoutPanelPosto.ColumnCount = 2
        Me.TableLayoutPanelPosto.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50!))
        Me.TableLayoutPanelPosto.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50!))
        Me.TableLayoutPanelPosto.Controls.Add(Me.btnCarregarConfiguracaoBomba, 0, 0)
        Me.TableLayoutPanelPosto.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanelPosto.Location = New System.Drawing.Point(3, 16)
        Me.TableLayoutPanelPosto.Name = "TableLayoutPanelPosto"
        Me.TableLayoutPanelPosto.RowCount = 1
        Me.TableLayoutPanelPosto.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100!))
        Me.TableLayoutPanelPosto.Size = New System.Drawing.Size(453, 30)
        Me.TableLayoutPanelPosto.TabIndex = 0
        '
        'btnCarregarConfiguracaoBomba
        '
        Me.btnCarregarConfiguracaoBomba.BackColor = System.Drawing.Color.Transparent
        Me.btnCarregarConfiguracaoBomba.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnCarregarConfiguracaoBomba.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCarregarConfiguracaoBomba.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.btnCarregarConfiguracaoBomba.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnCarregarConfiguracaoBomba.Location = New System.Drawing.Point(3, 3)
        Me.btnCarregarConfiguracaoBomba.Name = "btnCarregarConfiguracaoBomba"
        Me.btnCarregarConfiguracaoBomba.Size = New System.Drawing.Size(220, 24)
        Me.btnCarregarConfiguracaoBomba.TabIndex = 11
        Me.btnCarregarConfiguracaoBomba.Text = "Configurar Bombas"
        Me.btnCarregarConfiguracaoBomba.UseVisualStyleBackColor = false
        '
        'bpBarCatraca
        '
        Me.bpBarCatraca.Controls.Add(Me.TableLayoutPanel1)
        Me.bpBarCatraca.CorDaBorda = System.Drawing.Color.Black
        Me.bpBarCatraca.CorDeFundoDoTitulo = System.Drawing.Color.Transparent
        Me.bpBarCatraca.Dock = System.Windows.Forms.DockStyle.Fill
        Me.bpBarCatraca.Location = New System.Drawing.Point(18, 436)
        Me.bpBarCatraca.Name = "bpBarCatraca"
        Me.bpBarCatraca.Size = New System.Drawing.Size(459, 49)
        Me.bpBarCatraca.TabIndex = 5
        Me.bpBarCatraca.TabStop = false
        Me.bpBarCatraca.Text = "Catraca"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50!))
        Me.TableLayoutPanel1.Controls.Add(Me.btnLiberarCatraca, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(3, 16)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(453, 30)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'btnLiberarCatraca
        '
        Me.btnLiberarCatraca.BackColor = System.Drawing.Color.Transparent
        Me.btnLiberarCatraca.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnLiberarCatraca.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnLiberarCatraca.Font = New System.Drawing.Font("Tahoma", 9!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.btnLiberarCatraca.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnLiberarCatraca.Location = New System.Drawing.Point(3, 3)
        Me.btnLiberarCatraca.Name = "btnLiberarCatraca"
        Me.btnLiberarCatraca.Size = New System.Drawing.Size(220, 24)
        Me.btnLiberarCatraca.TabIndex = 23
        Me.btnLiberarCatraca.Text = "Liberar Comanda na Catraca"
        Me.btnLiberarCatraca.UseVisualStyleBackColor = false
        '
        'gbFuncoes
        '
        Me.gbFuncoes.Controls.Add(Me.TableLayoutPanelFuncoes)
        Me.gbFuncoes.CorDaBorda = System.Drawing.Color.Black
        Me.gbFuncoes.CorDeFundoDoTitulo = System.Drawing.Color.Transparent
        Me.gbFuncoes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbFuncoes.Location = New System.Drawing.Point(18, 491)
        Me.gbFuncoes.Name = "gbFuncoes"
        Me.gbFuncoes.Size = New System.Drawing.Size(459, 130)
        Me.gbFuncoes.TabIndex = 6
        Me.gbFuncoes.TabStop = false
        Me.gbFuncoes.Text = "Funções"
        '
        'TableLayoutPanelFuncoes
        '
        Me.TableLayoutPanelFuncoes.ColumnCount = 2
        Me.TableLayoutPanelFuncoes.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50!))
        Me.TableLayoutPanelFuncoes.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50!))
        Me.TableLayoutPanelFuncoes.Controls.Add(Me.btnCaixaParcial, 0, 3)
        Me.TableLayoutPanelFuncoes.Controls.Add(Me.btnReimprimirCupom, 0, 3)
        Me.TableLayoutPanelFuncoes.Controls.Add(Me.btnAbrirGaveta, 0, 2)
        Me.TableLayoutPanelFuncoes.Controls.Add(Me.btnSuprimento, 0, 0)
        Me.TableLayoutPanelFuncoes.Controls.Add(Me.btnSangria, 1, 0)
        Me.TableLayoutPanelFuncoes.Controls.Add(Me.btnRecebimento, 0, 1)
        Me.TableLayoutPanelFuncoes.Controls.Add(Me.btnNFCE_MFE_CE, 1, 1)
        Me.TableLayoutPanelFuncoes.Controls.Add(Me.btnCancelarCupom, 1, 2)
        Me.TableLayoutPanelFuncoes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanelFuncoes.Location = New System.Drawing.Point(3, 16)
        Me.TableLayoutPanelFuncoes.Name = "TableLayoutPanelFuncoes"
        Me.TableLayoutPanelFuncoes.RowCount = 4
        Me.TableLayoutPanelFuncoes.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25!))
        Me.TableLayoutPanelFuncoes.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25!))
        Me.TableLayoutPanelFuncoes.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25!))
        Me.TableLayoutPanelFuncoes.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25!))
        Me.TableLayoutPanelFuncoes.Size = New System.Drawing.Size(453, 111)
        Me.TableLayoutPanelFuncoes.TabIndex = 0
        '
        'btnCaixaParcial
        '
        Me.btnCaixaParcial.BackColor = System.Drawing.Color.Transparent
        Me.btnCaixaParcial.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnCaixaParcial.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCaixaParcial.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.btnCaixaParcial.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnCaixaParcial.Location = New System.Drawing.Point(3, 84)
        Me.btnCaixaParcial.Name = "btnCaixaParcial"
        Me.btnCaixaParcial.Size = New System.Drawing.Size(220, 24)
        Me.btnCaixaParcial.TabIndex = 14
        Me.btnCaixaParcial.Text = "Caixa Parcial"
        Me.btnCaixaParcial.UseVisualStyleBackColor = false
        '
        'btnReimprimirCupom
        '
        Me.btnReimprimirCupom.BackColor = System.Drawing.Color.Transparent
        Me.btnReimprimirCupom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnReimprimirCupom.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnReimprimirCupom.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.btnReimprimirCupom.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnReimprimirCupom.Location = New System.Drawing.Point(229, 84)
        Me.btnReimprimirCupom.Name = "btnReimprimirCupom"
        Me.btnReimprimirCupom.Size = New System.Drawing.Size(221, 24)
        Me.btnReimprimirCupom.TabIndex = 13
        Me.btnReimprimirCupom.Text = "Reimprimir NFC-e"
        Me.btnReimprimirCupom.UseVisualStyleBackColor = false
        '
        'btnAbrirGaveta
        '
        Me.btnAbrirGaveta.BackColor = System.Drawing.Color.Transparent
        Me.btnAbrirGaveta.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnAbrirGaveta.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAbrirGaveta.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.btnAbrirGaveta.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnAbrirGaveta.Location = New System.Drawing.Point(3, 57)
        Me.btnAbrirGaveta.Name = "btnAbrirGaveta"
        Me.btnAbrirGaveta.Size = New System.Drawing.Size(220, 21)
        Me.btnAbrirGaveta.TabIndex = 9
        Me.btnAbrirGaveta.Text = "Abrir Gaveta"
        Me.btnAbrirGaveta.UseVisualStyleBackColor = false
        '
        'btnSuprimento
        '
        Me.btnSuprimento.BackColor = System.Drawing.Color.Transparent
        Me.btnSuprimento.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnSuprimento.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSuprimento.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.btnSuprimento.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnSuprimento.Location = New System.Drawing.Point(3, 3)
        Me.btnSuprimento.Name = "btnSuprimento"
        Me.btnSuprimento.Size = New System.Drawing.Size(220, 21)
        Me.btnSuprimento.TabIndex = 3
        Me.btnSuprimento.Text = "Suprimento"
        Me.btnSuprimento.UseVisualStyleBackColor = false
        '
        'btnSangria
        '
        Me.btnSangria.BackColor = System.Drawing.Color.Transparent
        Me.btnSangria.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnSangria.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSangria.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.btnSangria.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnSangria.Location = New System.Drawing.Point(229, 3)
        Me.btnSangria.Name = "btnSangria"
        Me.btnSangria.Size = New System.Drawing.Size(221, 21)
        Me.btnSangria.TabIndex = 4
        Me.btnSangria.Text = "Sangria"
        Me.btnSangria.UseVisualStyleBackColor = false
        '
        'btnRecebimento
        '
        Me.btnRecebimento.BackColor = System.Drawing.Color.Transparent
        Me.btnRecebimento.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnRecebimento.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRecebimento.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.btnRecebimento.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnRecebimento.Location = New System.Drawing.Point(3, 30)
        Me.btnRecebimento.Name = "btnRecebimento"
        Me.btnRecebimento.Size = New System.Drawing.Size(220, 21)
        Me.btnRecebimento.TabIndex = 6
        Me.btnRecebimento.Text = "Recebimento"
        Me.btnRecebimento.UseVisualStyleBackColor = false
        '
        'btnNFCE_MFE_CE
        '
        Me.btnNFCE_MFE_CE.BackColor = System.Drawing.Color.Transparent
        Me.btnNFCE_MFE_CE.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnNFCE_MFE_CE.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnNFCE_MFE_CE.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.btnNFCE_MFE_CE.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnNFCE_MFE_CE.Location = New System.Drawing.Point(229, 30)
        Me.btnNFCE_MFE_CE.Name = "btnNFCE_MFE_CE"
        Me.btnNFCE_MFE_CE.Size = New System.Drawing.Size(221, 21)
        Me.btnNFCE_MFE_CE.TabIndex = 11
        Me.btnNFCE_MFE_CE.Text = "MFE"
        Me.btnNFCE_MFE_CE.UseVisualStyleBackColor = false
        '
        'btnCancelarCupom
        '
        Me.btnCancelarCupom.BackColor = System.Drawing.Color.Transparent
        Me.btnCancelarCupom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnCancelarCupom.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancelarCupom.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.btnCancelarCupom.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnCancelarCupom.Location = New System.Drawing.Point(229, 57)
        Me.btnCancelarCupom.Name = "btnCancelarCupom"
        Me.btnCancelarCupom.Size = New System.Drawing.Size(221, 21)
        Me.btnCancelarCupom.TabIndex = 7
        Me.btnCancelarCupom.Text = "Cancelar Último Cupom"
        Me.btnCancelarCupom.UseVisualStyleBackColor = false
        '
        'gbOutros
        '
        Me.gbOutros.Controls.Add(Me.TableLayoutPanel2)
        Me.gbOutros.CorDaBorda = System.Drawing.Color.Black
        Me.gbOutros.CorDeFundoDoTitulo = System.Drawing.Color.Transparent
        Me.gbOutros.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbOutros.Location = New System.Drawing.Point(18, 627)
        Me.gbOutros.Name = "gbOutros"
        Me.gbOutros.Size = New System.Drawing.Size(459, 76)
        Me.gbOutros.TabIndex = 7
        Me.gbOutros.TabStop = false
        Me.gbOutros.Text = "Outros"
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50!))
        Me.TableLayoutPanel2.Controls.Add(Me.gpFuncoes, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.btnAtualizarCadastros, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.btnCache, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.btnAcessoRemoto, 1, 1)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 16)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 2
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(453, 57)
        Me.TableLayoutPanel2.TabIndex = 0
        '
        'gpFuncoes
        '
        Me.gpFuncoes.BackColor = System.Drawing.Color.Transparent
        Me.gpFuncoes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gpFuncoes.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.gpFuncoes.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.gpFuncoes.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.gpFuncoes.Location = New System.Drawing.Point(3, 3)
        Me.gpFuncoes.Name = "gpFuncoes"
        Me.gpFuncoes.Size = New System.Drawing.Size(220, 22)
        Me.gpFuncoes.TabIndex = 12
        Me.gpFuncoes.Text = "Verificar Conexão"
        Me.gpFuncoes.UseVisualStyleBackColor = false
        '
        'btnAtualizarCadastros
        '
        Me.btnAtualizarCadastros.BackColor = System.Drawing.Color.Transparent
        Me.btnAtualizarCadastros.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnAtualizarCadastros.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAtualizarCadastros.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.btnAtualizarCadastros.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnAtualizarCadastros.Location = New System.Drawing.Point(229, 3)
        Me.btnAtualizarCadastros.Name = "btnAtualizarCadastros"
        Me.btnAtualizarCadastros.Size = New System.Drawing.Size(221, 22)
        Me.btnAtualizarCadastros.TabIndex = 15
        Me.btnAtualizarCadastros.Text = "Atualizar Cadastros"
        Me.btnAtualizarCadastros.UseVisualStyleBackColor = false
        '
        'btnCache
        '
        Me.btnCache.BackColor = System.Drawing.Color.Transparent
        Me.btnCache.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnCache.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCache.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.btnCache.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnCache.Location = New System.Drawing.Point(3, 31)
        Me.btnCache.Name = "btnCache"
        Me.btnCache.Size = New System.Drawing.Size(220, 23)
        Me.btnCache.TabIndex = 17
        Me.btnCache.Text = "Pedidos no Cache"
        Me.btnCache.UseVisualStyleBackColor = false
        '
        'btnAcessoRemoto
        '
        Me.btnAcessoRemoto.BackColor = System.Drawing.Color.Transparent
        Me.btnAcessoRemoto.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnAcessoRemoto.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAcessoRemoto.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.btnAcessoRemoto.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnAcessoRemoto.Location = New System.Drawing.Point(229, 31)
        Me.btnAcessoRemoto.Name = "btnAcessoRemoto"
        Me.btnAcessoRemoto.Size = New System.Drawing.Size(221, 23)
        Me.btnAcessoRemoto.TabIndex = 20
        Me.btnAcessoRemoto.Text = "Permitir Acesso Remoto"
        Me.btnAcessoRemoto.UseVisualStyleBackColor = false
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = true
        '
        'barraTitulo
        '
        Me.barraTitulo.BackColor = System.Drawing.Color.Black
        Me.barraTitulo.Dock = System.Windows.Forms.DockStyle.Top
        Me.barraTitulo.DragForm = Me
        Me.barraTitulo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.barraTitulo.ForeColor = System.Drawing.Color.Black
        Me.barraTitulo.Icone = Nothing
        Me.barraTitulo.IdAjuda = ""
        Me.barraTitulo.IdVideo = ""
        Me.barraTitulo.Location = New System.Drawing.Point(0, 0)
        Me.barraTitulo.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.barraTitulo.MinimumSize = New System.Drawing.Size(0, 42)
        Me.barraTitulo.Name = "barraTitulo"
        Me.barraTitulo.Padding = New System.Windows.Forms.Padding(1)
        Me.barraTitulo.Size = New System.Drawing.Size(497, 42)
        Me.barraTitulo.TabIndex = 136
        Me.barraTitulo.Titulo = "Funções"
        Me.barraTitulo.TituloVideo = ""
        Me.barraTitulo.VisibleAjuda = Alrarel.BarraDeTitulo.ViewOptions.AutoHide
        Me.barraTitulo.VisibleFechar = true
        Me.barraTitulo.VisibleIcone = false
        Me.barraTitulo.VisibleMaximizar = false
        Me.barraTitulo.VisibleVideo = Alrarel.BarraDeTitulo.ViewOptions.AutoHide
        '
        'frmMenuFiscal2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(497, 765)
        Me.Controls.Add(Me.pnPrincipal)
        Me.Controls.Add(Me.barraTitulo)
        Me.DoubleBuffered = true
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
        Me.KeyPreview = true
        Me.MinimumSize = New System.Drawing.Size(0, 400)
        Me.Name = "frmMenuFiscal2"
        Me.ShowInTaskbar = false
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "    "
        Me.pnPrincipal.ResumeLayout(false)
        Me.TableLayoutPanelContent.ResumeLayout(false)
        Me.gpECF.ResumeLayout(false)
        Me.TableLayoutPanelECF.ResumeLayout(false)
        Me.gbTEF.ResumeLayout(false)
        Me.TableLayoutPanelTEF.ResumeLayout(false)
        Me.gpTEFPayGo.ResumeLayout(false)
        Me.TableLayoutPanelTEFPayGo.ResumeLayout(false)
        Me.gbModulos.ResumeLayout(false)
        Me.TableLayoutPanelModulos.ResumeLayout(false)
        Me.gpPosto.ResumeLayout(false)
        Me.TableLayoutPanelPosto.ResumeLayout(false)
        Me.bpBarCatraca.ResumeLayout(false)
        Me.TableLayoutPanel1.ResumeLayout(false)
        Me.gbFuncoes.ResumeLayout(false)
        Me.TableLayoutPanelFuncoes.ResumeLayout(false)
        Me.gbOutros.ResumeLayout(false)
        Me.TableLayoutPanel2.ResumeLayout(false)
        Me.ResumeLayout(false)

End Sub
    Friend WithEvents btnFuncoesCaixa As System.Windows.Forms.Button
    Friend WithEvents pnPrincipal As System.Windows.Forms.Panel
    Friend WithEvents TableLayoutPanelContent As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents gbModulos As CalraRio.Mireria.GroupBoxComBorda
    Friend WithEvents TableLayoutPanelModulos As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnCupomSorteio As System.Windows.Forms.Button
    Friend WithEvents btnTroca As System.Windows.Forms.Button
    Friend WithEvents btnCartaoPresente As System.Windows.Forms.Button
    Friend WithEvents gpTEFPayGo As CalraRio.Mireria.GroupBoxComBorda
    Friend WithEvents TableLayoutPanelTEFPayGo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnBarContaInterativaTerminais As System.Windows.Forms.Button
    Friend WithEvents gbTEF As CalraRio.Mireria.GroupBoxComBorda
    Friend WithEvents TableLayoutPanelTEF As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnCorrespondenteBancario As System.Windows.Forms.Button
    Friend WithEvents btnRecargaCartao As System.Windows.Forms.Button
    Friend WithEvents gpPosto As CalraRio.Mireria.GroupBoxComBorda
    Friend WithEvents TableLayoutPanelPosto As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnCarregarConfiguracaoBomba As System.Windows.Forms.Button
    Friend WithEvents bpBarCatraca As CalraRio.Mireria.GroupBoxComBorda
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnLiberarCatraca As System.Windows.Forms.Button
    Friend WithEvents gbFuncoes As CalraRio.Mireria.GroupBoxComBorda
    Friend WithEvents TableLayoutPanelFuncoes As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents gbOutros As CalraRio.Mireria.GroupBoxComBorda
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents gpFuncoes As System.Windows.Forms.Button
    Friend WithEvents btnAtualizarCadastros As System.Windows.Forms.Button
    Friend WithEvents btnCache As System.Windows.Forms.Button
    Friend WithEvents btnAcessoRemoto As System.Windows.Forms.Button
    Friend WithEvents btnAbrirGaveta As System.Windows.Forms.Button
    Friend WithEvents btnSuprimento As System.Windows.Forms.Button
    Friend WithEvents btnSangria As System.Windows.Forms.Button
    Friend WithEvents btnCancelarCupom As System.Windows.Forms.Button
    Friend WithEvents btnRecebimento As System.Windows.Forms.Button
    Friend WithEvents gpECF As CalraRio.Mireria.GroupBoxComBorda
    Friend WithEvents TableLayoutPanelECF As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnEmitirD1 As System.Windows.Forms.Button
    Friend WithEvents btnMenuFiscal As System.Windows.Forms.Button
    Friend WithEvents btnLeituraX As System.Windows.Forms.Button
    Friend WithEvents btnReducaoZ As System.Windows.Forms.Button
    Friend WithEvents btnExibirLeiturax As System.Windows.Forms.Button
    Friend WithEvents btnConfigurarECF As System.Windows.Forms.Button
    Friend WithEvents btnSintegra As System.Windows.Forms.Button
    Friend WithEvents btnCadastrarAliquotaECF As System.Windows.Forms.Button
    Friend WithEvents barraTitulo As Alrarel.BarraDeTitulo.BarraTitulo
    Friend WithEvents btnNFCE_MFE_CE As System.Windows.Forms.Button
    Friend WithEvents btnReimprimirCupom As System.Windows.Forms.Button
    Friend WithEvents btnCaixaParcial As System.Windows.Forms.Button
    Friend WithEvents btnPreVendas As System.Windows.Forms.Button
End Class
