<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCupomSorteioCadastro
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCupomSorteioCadastro))
        Me.pnContent = New System.Windows.Forms.Panel()
        Me.TableLayoutPanelContent = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanelBody = New System.Windows.Forms.TableLayoutPanel()
        Me.pnColuna2 = New System.Windows.Forms.Panel()
        Me.lbdescr6 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pnImgCupom = New System.Windows.Forms.Panel()
        Me.lbImgCupomNomeSorteio = New System.Windows.Forms.Label()
        Me.lbImgCupomMensagemFinal = New System.Windows.Forms.Label()
        Me.lbImgCupomResposta = New System.Windows.Forms.Label()
        Me.lbImgCupomPerguntaSorteio = New System.Windows.Forms.Label()
        Me.lbImgCupomLinha2 = New System.Windows.Forms.Label()
        Me.lbImgCupomCidade = New System.Windows.Forms.Label()
        Me.lbImgCupomEmail = New System.Windows.Forms.Label()
        Me.lbImgCupomTelefone = New System.Windows.Forms.Label()
        Me.lbImgCupomCPFAssinatura = New System.Windows.Forms.Label()
        Me.lbImgCupomNomeAssinatura = New System.Windows.Forms.Label()
        Me.lbImgCupomInformacaoSorteio = New System.Windows.Forms.Label()
        Me.lbImgCupomInformacoesNota = New System.Windows.Forms.Label()
        Me.lbImgCupomLinha1 = New System.Windows.Forms.Label()
        Me.lbImgCupomEmpresaEnderecoCidade = New System.Windows.Forms.Label()
        Me.lbImgCupomEmpresaEndereco = New System.Windows.Forms.Label()
        Me.lbImgCupomEmpresaCNPJ = New System.Windows.Forms.Label()
        Me.lbImgCupomEmpresa = New System.Windows.Forms.Label()
        Me.lbResumoSorteio = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.pnColuna1 = New System.Windows.Forms.Panel()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtRespostaSugerida = New System.Windows.Forms.TextBox()
        Me.txtMensagemFinal = New System.Windows.Forms.TextBox()
        Me.lbdescr4 = New System.Windows.Forms.Label()
        Me.lbdescr5 = New System.Windows.Forms.Label()
        Me.lb5 = New System.Windows.Forms.Label()
        Me.lb4 = New System.Windows.Forms.Label()
        Me.txtPerguntaSorteio = New System.Windows.Forms.TextBox()
        Me.lbdescr3 = New System.Windows.Forms.Label()
        Me.lb3 = New System.Windows.Forms.Label()
        Me.gbTipoGeracaoCupom = New CalraRio.Mireria.GroupBoxComBorda()
        Me.rbMultiplosDe = New System.Windows.Forms.RadioButton()
        Me.rbAPartirDe = New System.Windows.Forms.RadioButton()
        Me.txtValorCupom = New System.Windows.Forms.TextBox()
        Me.lbValorCupom = New System.Windows.Forms.Label()
        Me.lbdescr2 = New System.Windows.Forms.Label()
        Me.lb2 = New System.Windows.Forms.Label()
        Me.txtPremioDescricao = New System.Windows.Forms.TextBox()
        Me.lbPremioDescricao = New System.Windows.Forms.Label()
        Me.lbdtSorteio = New System.Windows.Forms.Label()
        Me.dtSorteio = New System.Windows.Forms.DateTimePicker()
        Me.lbdtFinal = New System.Windows.Forms.Label()
        Me.dtFinal = New System.Windows.Forms.DateTimePicker()
        Me.lbdtInicial = New System.Windows.Forms.Label()
        Me.dtInicial = New System.Windows.Forms.DateTimePicker()
        Me.lbdescr1 = New System.Windows.Forms.Label()
        Me.txtNomeSorteio = New System.Windows.Forms.TextBox()
        Me.cbHabilitarCupomSorteio = New JCS.ToggleSwitch()
        Me.lbHabilitar = New System.Windows.Forms.Label()
        Me.lbNome = New System.Windows.Forms.Label()
        Me.lb1 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.btnConfirmar = New System.Windows.Forms.Button()
        Me.barraTitulo = New Alrarel.BarraDeTitulo.BarraTitulo()
        Me.pnContent.SuspendLayout()
        Me.TableLayoutPanelContent.SuspendLayout()
        Me.TableLayoutPanelBody.SuspendLayout()
        Me.pnColuna2.SuspendLayout()
        Me.pnImgCupom.SuspendLayout()
        Me.pnColuna1.SuspendLayout()
        Me.gbTipoGeracaoCupom.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnContent
        '
        Me.pnContent.BackColor = System.Drawing.Color.Transparent
        Me.pnContent.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnContent.Controls.Add(Me.TableLayoutPanelContent)
        Me.pnContent.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnContent.Location = New System.Drawing.Point(0, 35)
        Me.pnContent.Name = "pnContent"
        Me.pnContent.Size = New System.Drawing.Size(921, 627)
        Me.pnContent.TabIndex = 107
        '
        'TableLayoutPanelContent
        '
        Me.TableLayoutPanelContent.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanelContent.ColumnCount = 1
        Me.TableLayoutPanelContent.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanelContent.Controls.Add(Me.TableLayoutPanelBody, 0, 0)
        Me.TableLayoutPanelContent.Controls.Add(Me.Panel2, 0, 1)
        Me.TableLayoutPanelContent.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanelContent.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanelContent.Name = "TableLayoutPanelContent"
        Me.TableLayoutPanelContent.RowCount = 2
        Me.TableLayoutPanelContent.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 89.22829!))
        Me.TableLayoutPanelContent.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 10.7717!))
        Me.TableLayoutPanelContent.Size = New System.Drawing.Size(919, 625)
        Me.TableLayoutPanelContent.TabIndex = 107
        '
        'TableLayoutPanelBody
        '
        Me.TableLayoutPanelBody.ColumnCount = 3
        Me.TableLayoutPanelBody.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanelBody.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 8.0!))
        Me.TableLayoutPanelBody.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanelBody.Controls.Add(Me.pnColuna2, 2, 0)
        Me.TableLayoutPanelBody.Controls.Add(Me.Panel1, 1, 0)
        Me.TableLayoutPanelBody.Controls.Add(Me.pnColuna1, 0, 0)
        Me.TableLayoutPanelBody.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanelBody.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanelBody.Name = "TableLayoutPanelBody"
        Me.TableLayoutPanelBody.RowCount = 1
        Me.TableLayoutPanelBody.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 64.11483!))
        Me.TableLayoutPanelBody.Size = New System.Drawing.Size(913, 551)
        Me.TableLayoutPanelBody.TabIndex = 105
        '
        'pnColuna2
        '
        Me.pnColuna2.Controls.Add(Me.lbdescr6)
        Me.pnColuna2.Controls.Add(Me.Label3)
        Me.pnColuna2.Controls.Add(Me.Label1)
        Me.pnColuna2.Controls.Add(Me.pnImgCupom)
        Me.pnColuna2.Controls.Add(Me.lbResumoSorteio)
        Me.pnColuna2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnColuna2.Location = New System.Drawing.Point(463, 3)
        Me.pnColuna2.Name = "pnColuna2"
        Me.pnColuna2.Size = New System.Drawing.Size(447, 545)
        Me.pnColuna2.TabIndex = 108
        '
        'lbdescr6
        '
        Me.lbdescr6.AutoSize = True
        Me.lbdescr6.BackColor = System.Drawing.Color.Transparent
        Me.lbdescr6.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbdescr6.Location = New System.Drawing.Point(37, 31)
        Me.lbdescr6.Name = "lbdescr6"
        Me.lbdescr6.Size = New System.Drawing.Size(358, 14)
        Me.lbdescr6.TabIndex = 126
        Me.lbdescr6.Text = "Confira se a promoção está de acordo com o configurado"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(6, 7)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(40, 45)
        Me.Label3.TabIndex = 125
        Me.Label3.Text = "6"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("M+ 1m", 9.0!)
        Me.Label1.Location = New System.Drawing.Point(66, 523)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(315, 14)
        Me.Label1.TabIndex = 127
        Me.Label1.Text = "Imagens meramente ilustrativas"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnImgCupom
        '
        Me.pnImgCupom.BackColor = System.Drawing.Color.Khaki
        Me.pnImgCupom.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnImgCupom.Controls.Add(Me.lbImgCupomNomeSorteio)
        Me.pnImgCupom.Controls.Add(Me.lbImgCupomMensagemFinal)
        Me.pnImgCupom.Controls.Add(Me.lbImgCupomResposta)
        Me.pnImgCupom.Controls.Add(Me.lbImgCupomPerguntaSorteio)
        Me.pnImgCupom.Controls.Add(Me.lbImgCupomLinha2)
        Me.pnImgCupom.Controls.Add(Me.lbImgCupomCidade)
        Me.pnImgCupom.Controls.Add(Me.lbImgCupomEmail)
        Me.pnImgCupom.Controls.Add(Me.lbImgCupomTelefone)
        Me.pnImgCupom.Controls.Add(Me.lbImgCupomCPFAssinatura)
        Me.pnImgCupom.Controls.Add(Me.lbImgCupomNomeAssinatura)
        Me.pnImgCupom.Controls.Add(Me.lbImgCupomInformacaoSorteio)
        Me.pnImgCupom.Controls.Add(Me.lbImgCupomInformacoesNota)
        Me.pnImgCupom.Controls.Add(Me.lbImgCupomLinha1)
        Me.pnImgCupom.Controls.Add(Me.lbImgCupomEmpresaEnderecoCidade)
        Me.pnImgCupom.Controls.Add(Me.lbImgCupomEmpresaEndereco)
        Me.pnImgCupom.Controls.Add(Me.lbImgCupomEmpresaCNPJ)
        Me.pnImgCupom.Controls.Add(Me.lbImgCupomEmpresa)
        Me.pnImgCupom.Location = New System.Drawing.Point(68, 116)
        Me.pnImgCupom.Name = "pnImgCupom"
        Me.pnImgCupom.Size = New System.Drawing.Size(319, 406)
        Me.pnImgCupom.TabIndex = 126
        '
        'lbImgCupomNomeSorteio
        '
        Me.lbImgCupomNomeSorteio.BackColor = System.Drawing.Color.Transparent
        Me.lbImgCupomNomeSorteio.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbImgCupomNomeSorteio.Location = New System.Drawing.Point(2, 91)
        Me.lbImgCupomNomeSorteio.Name = "lbImgCupomNomeSorteio"
        Me.lbImgCupomNomeSorteio.Size = New System.Drawing.Size(316, 19)
        Me.lbImgCupomNomeSorteio.TabIndex = 120
        Me.lbImgCupomNomeSorteio.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbImgCupomMensagemFinal
        '
        Me.lbImgCupomMensagemFinal.AccessibleDescription = ""
        Me.lbImgCupomMensagemFinal.BackColor = System.Drawing.Color.Transparent
        Me.lbImgCupomMensagemFinal.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbImgCupomMensagemFinal.Location = New System.Drawing.Point(28, 365)
        Me.lbImgCupomMensagemFinal.Name = "lbImgCupomMensagemFinal"
        Me.lbImgCupomMensagemFinal.Size = New System.Drawing.Size(276, 35)
        Me.lbImgCupomMensagemFinal.TabIndex = 119
        Me.lbImgCupomMensagemFinal.Text = "Boa sorte! Deus Abençoe a todos"
        Me.lbImgCupomMensagemFinal.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbImgCupomResposta
        '
        Me.lbImgCupomResposta.BackColor = System.Drawing.Color.Transparent
        Me.lbImgCupomResposta.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbImgCupomResposta.Location = New System.Drawing.Point(0, 344)
        Me.lbImgCupomResposta.Name = "lbImgCupomResposta"
        Me.lbImgCupomResposta.Size = New System.Drawing.Size(317, 22)
        Me.lbImgCupomResposta.TabIndex = 118
        Me.lbImgCupomResposta.Text = "--------------------------------------------"
        Me.lbImgCupomResposta.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbImgCupomPerguntaSorteio
        '
        Me.lbImgCupomPerguntaSorteio.AccessibleDescription = ""
        Me.lbImgCupomPerguntaSorteio.BackColor = System.Drawing.Color.Transparent
        Me.lbImgCupomPerguntaSorteio.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbImgCupomPerguntaSorteio.Location = New System.Drawing.Point(28, 293)
        Me.lbImgCupomPerguntaSorteio.Name = "lbImgCupomPerguntaSorteio"
        Me.lbImgCupomPerguntaSorteio.Size = New System.Drawing.Size(267, 50)
        Me.lbImgCupomPerguntaSorteio.TabIndex = 117
        Me.lbImgCupomPerguntaSorteio.Text = "Qual o Supermercado que lhe sorteia Um Fogao 5 bocas no dia das Crianças?"
        Me.lbImgCupomPerguntaSorteio.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbImgCupomLinha2
        '
        Me.lbImgCupomLinha2.BackColor = System.Drawing.Color.Transparent
        Me.lbImgCupomLinha2.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbImgCupomLinha2.Location = New System.Drawing.Point(0, 284)
        Me.lbImgCupomLinha2.Name = "lbImgCupomLinha2"
        Me.lbImgCupomLinha2.Size = New System.Drawing.Size(317, 14)
        Me.lbImgCupomLinha2.TabIndex = 116
        Me.lbImgCupomLinha2.Text = "--------------------------------------------"
        Me.lbImgCupomLinha2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbImgCupomCidade
        '
        Me.lbImgCupomCidade.BackColor = System.Drawing.Color.Transparent
        Me.lbImgCupomCidade.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbImgCupomCidade.Location = New System.Drawing.Point(24, 262)
        Me.lbImgCupomCidade.Name = "lbImgCupomCidade"
        Me.lbImgCupomCidade.Size = New System.Drawing.Size(292, 14)
        Me.lbImgCupomCidade.TabIndex = 115
        Me.lbImgCupomCidade.Text = "Cidade:   __________________________________"
        Me.lbImgCupomCidade.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbImgCupomEmail
        '
        Me.lbImgCupomEmail.BackColor = System.Drawing.Color.Transparent
        Me.lbImgCupomEmail.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbImgCupomEmail.Location = New System.Drawing.Point(24, 238)
        Me.lbImgCupomEmail.Name = "lbImgCupomEmail"
        Me.lbImgCupomEmail.Size = New System.Drawing.Size(292, 14)
        Me.lbImgCupomEmail.TabIndex = 114
        Me.lbImgCupomEmail.Text = "E-mail:   __________________________________"
        Me.lbImgCupomEmail.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbImgCupomTelefone
        '
        Me.lbImgCupomTelefone.BackColor = System.Drawing.Color.Transparent
        Me.lbImgCupomTelefone.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbImgCupomTelefone.Location = New System.Drawing.Point(24, 215)
        Me.lbImgCupomTelefone.Name = "lbImgCupomTelefone"
        Me.lbImgCupomTelefone.Size = New System.Drawing.Size(292, 14)
        Me.lbImgCupomTelefone.TabIndex = 113
        Me.lbImgCupomTelefone.Text = "Telefone: __________________________________"
        Me.lbImgCupomTelefone.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbImgCupomCPFAssinatura
        '
        Me.lbImgCupomCPFAssinatura.BackColor = System.Drawing.Color.Transparent
        Me.lbImgCupomCPFAssinatura.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbImgCupomCPFAssinatura.Location = New System.Drawing.Point(23, 192)
        Me.lbImgCupomCPFAssinatura.Name = "lbImgCupomCPFAssinatura"
        Me.lbImgCupomCPFAssinatura.Size = New System.Drawing.Size(292, 14)
        Me.lbImgCupomCPFAssinatura.TabIndex = 112
        Me.lbImgCupomCPFAssinatura.Text = "CPF:      __________________________________"
        Me.lbImgCupomCPFAssinatura.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbImgCupomNomeAssinatura
        '
        Me.lbImgCupomNomeAssinatura.BackColor = System.Drawing.Color.Transparent
        Me.lbImgCupomNomeAssinatura.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbImgCupomNomeAssinatura.Location = New System.Drawing.Point(23, 168)
        Me.lbImgCupomNomeAssinatura.Name = "lbImgCupomNomeAssinatura"
        Me.lbImgCupomNomeAssinatura.Size = New System.Drawing.Size(292, 14)
        Me.lbImgCupomNomeAssinatura.TabIndex = 111
        Me.lbImgCupomNomeAssinatura.Text = "Nome:     __________________________________"
        Me.lbImgCupomNomeAssinatura.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbImgCupomInformacaoSorteio
        '
        Me.lbImgCupomInformacaoSorteio.AccessibleDescription = ""
        Me.lbImgCupomInformacaoSorteio.BackColor = System.Drawing.Color.Transparent
        Me.lbImgCupomInformacaoSorteio.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbImgCupomInformacaoSorteio.Location = New System.Drawing.Point(26, 105)
        Me.lbImgCupomInformacaoSorteio.Name = "lbImgCupomInformacaoSorteio"
        Me.lbImgCupomInformacaoSorteio.Size = New System.Drawing.Size(292, 66)
        Me.lbImgCupomInformacaoSorteio.TabIndex = 110
        Me.lbImgCupomInformacaoSorteio.Text = "Sorteio de : {0} no dia {1}"
        Me.lbImgCupomInformacaoSorteio.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbImgCupomInformacoesNota
        '
        Me.lbImgCupomInformacoesNota.BackColor = System.Drawing.Color.Transparent
        Me.lbImgCupomInformacoesNota.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbImgCupomInformacoesNota.Location = New System.Drawing.Point(-1, 73)
        Me.lbImgCupomInformacoesNota.Name = "lbImgCupomInformacoesNota"
        Me.lbImgCupomInformacoesNota.Size = New System.Drawing.Size(317, 19)
        Me.lbImgCupomInformacoesNota.TabIndex = 109
        Me.lbImgCupomInformacoesNota.Text = "NFC-e N°:123 - Serie:1 - 01/01/2018 10:15"
        Me.lbImgCupomInformacoesNota.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbImgCupomLinha1
        '
        Me.lbImgCupomLinha1.BackColor = System.Drawing.Color.Transparent
        Me.lbImgCupomLinha1.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbImgCupomLinha1.Location = New System.Drawing.Point(0, 59)
        Me.lbImgCupomLinha1.Name = "lbImgCupomLinha1"
        Me.lbImgCupomLinha1.Size = New System.Drawing.Size(315, 14)
        Me.lbImgCupomLinha1.TabIndex = 108
        Me.lbImgCupomLinha1.Text = "--------------------------------------------"
        Me.lbImgCupomLinha1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbImgCupomEmpresaEnderecoCidade
        '
        Me.lbImgCupomEmpresaEnderecoCidade.BackColor = System.Drawing.Color.Transparent
        Me.lbImgCupomEmpresaEnderecoCidade.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbImgCupomEmpresaEnderecoCidade.Location = New System.Drawing.Point(-1, 45)
        Me.lbImgCupomEmpresaEnderecoCidade.Name = "lbImgCupomEmpresaEnderecoCidade"
        Me.lbImgCupomEmpresaEnderecoCidade.Size = New System.Drawing.Size(315, 14)
        Me.lbImgCupomEmpresaEnderecoCidade.TabIndex = 107
        Me.lbImgCupomEmpresaEnderecoCidade.Text = "Centro - Cidade Exemplo - UF"
        Me.lbImgCupomEmpresaEnderecoCidade.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbImgCupomEmpresaEndereco
        '
        Me.lbImgCupomEmpresaEndereco.BackColor = System.Drawing.Color.Transparent
        Me.lbImgCupomEmpresaEndereco.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbImgCupomEmpresaEndereco.Location = New System.Drawing.Point(-1, 31)
        Me.lbImgCupomEmpresaEndereco.Name = "lbImgCupomEmpresaEndereco"
        Me.lbImgCupomEmpresaEndereco.Size = New System.Drawing.Size(315, 14)
        Me.lbImgCupomEmpresaEndereco.TabIndex = 106
        Me.lbImgCupomEmpresaEndereco.Text = "Rua Exemplo, 100"
        Me.lbImgCupomEmpresaEndereco.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbImgCupomEmpresaCNPJ
        '
        Me.lbImgCupomEmpresaCNPJ.BackColor = System.Drawing.Color.Transparent
        Me.lbImgCupomEmpresaCNPJ.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbImgCupomEmpresaCNPJ.Location = New System.Drawing.Point(-1, 18)
        Me.lbImgCupomEmpresaCNPJ.Name = "lbImgCupomEmpresaCNPJ"
        Me.lbImgCupomEmpresaCNPJ.Size = New System.Drawing.Size(315, 14)
        Me.lbImgCupomEmpresaCNPJ.TabIndex = 105
        Me.lbImgCupomEmpresaCNPJ.Text = "CNPJ: 00.000.000/0001-00"
        Me.lbImgCupomEmpresaCNPJ.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbImgCupomEmpresa
        '
        Me.lbImgCupomEmpresa.BackColor = System.Drawing.Color.Transparent
        Me.lbImgCupomEmpresa.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbImgCupomEmpresa.Location = New System.Drawing.Point(-1, 4)
        Me.lbImgCupomEmpresa.Name = "lbImgCupomEmpresa"
        Me.lbImgCupomEmpresa.Size = New System.Drawing.Size(315, 14)
        Me.lbImgCupomEmpresa.TabIndex = 104
        Me.lbImgCupomEmpresa.Text = "CalraRio LTDA"
        Me.lbImgCupomEmpresa.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbResumoSorteio
        '
        Me.lbResumoSorteio.BackColor = System.Drawing.Color.Transparent
        Me.lbResumoSorteio.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbResumoSorteio.Location = New System.Drawing.Point(40, 54)
        Me.lbResumoSorteio.Name = "lbResumoSorteio"
        Me.lbResumoSorteio.Size = New System.Drawing.Size(386, 61)
        Me.lbResumoSorteio.TabIndex = 125
        Me.lbResumoSorteio.Text = "Sorteio {0}, {1} em compras ganhe um cupom de sorteio. Acumule cupons entre os dia" &
    "s {2} e {3} e concorra a {4} que sera sorteado no dia {5}" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(455, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(2, 545)
        Me.Panel1.TabIndex = 106
        '
        'pnColuna1
        '
        Me.pnColuna1.Controls.Add(Me.Label7)
        Me.pnColuna1.Controls.Add(Me.Label6)
        Me.pnColuna1.Controls.Add(Me.Label5)
        Me.pnColuna1.Controls.Add(Me.Label4)
        Me.pnColuna1.Controls.Add(Me.Label2)
        Me.pnColuna1.Controls.Add(Me.txtRespostaSugerida)
        Me.pnColuna1.Controls.Add(Me.txtMensagemFinal)
        Me.pnColuna1.Controls.Add(Me.lbdescr4)
        Me.pnColuna1.Controls.Add(Me.lbdescr5)
        Me.pnColuna1.Controls.Add(Me.lb5)
        Me.pnColuna1.Controls.Add(Me.lb4)
        Me.pnColuna1.Controls.Add(Me.txtPerguntaSorteio)
        Me.pnColuna1.Controls.Add(Me.lbdescr3)
        Me.pnColuna1.Controls.Add(Me.lb3)
        Me.pnColuna1.Controls.Add(Me.gbTipoGeracaoCupom)
        Me.pnColuna1.Controls.Add(Me.txtValorCupom)
        Me.pnColuna1.Controls.Add(Me.lbValorCupom)
        Me.pnColuna1.Controls.Add(Me.lbdescr2)
        Me.pnColuna1.Controls.Add(Me.lb2)
        Me.pnColuna1.Controls.Add(Me.txtPremioDescricao)
        Me.pnColuna1.Controls.Add(Me.lbPremioDescricao)
        Me.pnColuna1.Controls.Add(Me.lbdtSorteio)
        Me.pnColuna1.Controls.Add(Me.dtSorteio)
        Me.pnColuna1.Controls.Add(Me.lbdtFinal)
        Me.pnColuna1.Controls.Add(Me.dtFinal)
        Me.pnColuna1.Controls.Add(Me.lbdtInicial)
        Me.pnColuna1.Controls.Add(Me.dtInicial)
        Me.pnColuna1.Controls.Add(Me.lbdescr1)
        Me.pnColuna1.Controls.Add(Me.txtNomeSorteio)
        Me.pnColuna1.Controls.Add(Me.cbHabilitarCupomSorteio)
        Me.pnColuna1.Controls.Add(Me.lbHabilitar)
        Me.pnColuna1.Controls.Add(Me.lbNome)
        Me.pnColuna1.Controls.Add(Me.lb1)
        Me.pnColuna1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnColuna1.Location = New System.Drawing.Point(3, 3)
        Me.pnColuna1.Name = "pnColuna1"
        Me.pnColuna1.Size = New System.Drawing.Size(446, 545)
        Me.pnColuna1.TabIndex = 107
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.Label7.ForeColor = System.Drawing.Color.Red
        Me.Label7.Location = New System.Drawing.Point(297, 528)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(135, 13)
        Me.Label7.TabIndex = 129
        Me.Label7.Text = "*Informações Obrigatórias"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Red
        Me.Label6.Location = New System.Drawing.Point(350, 296)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(14, 14)
        Me.Label6.TabIndex = 128
        Me.Label6.Text = "*"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Red
        Me.Label5.Location = New System.Drawing.Point(110, 228)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(14, 14)
        Me.Label5.TabIndex = 127
        Me.Label5.Text = "*"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Red
        Me.Label4.Location = New System.Drawing.Point(98, 161)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(14, 14)
        Me.Label4.TabIndex = 126
        Me.Label4.Text = "*"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Red
        Me.Label2.Location = New System.Drawing.Point(73, 80)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(14, 14)
        Me.Label2.TabIndex = 125
        Me.Label2.Text = "*"
        '
        'txtRespostaSugerida
        '
        Me.txtRespostaSugerida.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRespostaSugerida.Location = New System.Drawing.Point(40, 408)
        Me.txtRespostaSugerida.MaxLength = 0
        Me.txtRespostaSugerida.Name = "txtRespostaSugerida"
        Me.txtRespostaSugerida.Size = New System.Drawing.Size(393, 22)
        Me.txtRespostaSugerida.TabIndex = 9
        '
        'txtMensagemFinal
        '
        Me.txtMensagemFinal.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMensagemFinal.Location = New System.Drawing.Point(41, 484)
        Me.txtMensagemFinal.MaxLength = 0
        Me.txtMensagemFinal.Multiline = True
        Me.txtMensagemFinal.Name = "txtMensagemFinal"
        Me.txtMensagemFinal.Size = New System.Drawing.Size(392, 39)
        Me.txtMensagemFinal.TabIndex = 10
        '
        'lbdescr4
        '
        Me.lbdescr4.AutoSize = True
        Me.lbdescr4.BackColor = System.Drawing.Color.Transparent
        Me.lbdescr4.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbdescr4.Location = New System.Drawing.Point(38, 384)
        Me.lbdescr4.Name = "lbdescr4"
        Me.lbdescr4.Size = New System.Drawing.Size(277, 14)
        Me.lbdescr4.TabIndex = 122
        Me.lbdescr4.Text = "Digite uma Resposta sugerida para o cliente"
        '
        'lbdescr5
        '
        Me.lbdescr5.AutoSize = True
        Me.lbdescr5.BackColor = System.Drawing.Color.Transparent
        Me.lbdescr5.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbdescr5.Location = New System.Drawing.Point(39, 460)
        Me.lbdescr5.Name = "lbdescr5"
        Me.lbdescr5.Size = New System.Drawing.Size(316, 14)
        Me.lbdescr5.TabIndex = 124
        Me.lbdescr5.Text = "Digite uma mensagem que sairá no final do cupom"
        '
        'lb5
        '
        Me.lb5.AutoSize = True
        Me.lb5.BackColor = System.Drawing.Color.Transparent
        Me.lb5.Font = New System.Drawing.Font("Tahoma", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb5.Location = New System.Drawing.Point(8, 436)
        Me.lb5.Name = "lb5"
        Me.lb5.Size = New System.Drawing.Size(40, 45)
        Me.lb5.TabIndex = 123
        Me.lb5.Text = "5"
        '
        'lb4
        '
        Me.lb4.AutoSize = True
        Me.lb4.BackColor = System.Drawing.Color.Transparent
        Me.lb4.Font = New System.Drawing.Font("Tahoma", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb4.Location = New System.Drawing.Point(7, 360)
        Me.lb4.Name = "lb4"
        Me.lb4.Size = New System.Drawing.Size(40, 45)
        Me.lb4.TabIndex = 121
        Me.lb4.Text = "4"
        '
        'txtPerguntaSorteio
        '
        Me.txtPerguntaSorteio.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPerguntaSorteio.Location = New System.Drawing.Point(41, 318)
        Me.txtPerguntaSorteio.MaxLength = 0
        Me.txtPerguntaSorteio.Multiline = True
        Me.txtPerguntaSorteio.Name = "txtPerguntaSorteio"
        Me.txtPerguntaSorteio.Size = New System.Drawing.Size(392, 41)
        Me.txtPerguntaSorteio.TabIndex = 8
        '
        'lbdescr3
        '
        Me.lbdescr3.AutoSize = True
        Me.lbdescr3.BackColor = System.Drawing.Color.Transparent
        Me.lbdescr3.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbdescr3.Location = New System.Drawing.Point(38, 297)
        Me.lbdescr3.Name = "lbdescr3"
        Me.lbdescr3.Size = New System.Drawing.Size(316, 14)
        Me.lbdescr3.TabIndex = 119
        Me.lbdescr3.Text = "Digite uma pergunta que valida o cupom sorteado"
        '
        'lb3
        '
        Me.lb3.AutoSize = True
        Me.lb3.BackColor = System.Drawing.Color.Transparent
        Me.lb3.Font = New System.Drawing.Font("Tahoma", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb3.Location = New System.Drawing.Point(7, 273)
        Me.lb3.Name = "lb3"
        Me.lb3.Size = New System.Drawing.Size(40, 45)
        Me.lb3.TabIndex = 118
        Me.lb3.Text = "3"
        '
        'gbTipoGeracaoCupom
        '
        Me.gbTipoGeracaoCupom.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.gbTipoGeracaoCupom.Controls.Add(Me.rbMultiplosDe)
        Me.gbTipoGeracaoCupom.Controls.Add(Me.rbAPartirDe)
        Me.gbTipoGeracaoCupom.CorDaBorda = System.Drawing.Color.Black
        Me.gbTipoGeracaoCupom.CorDeFundoDoTitulo = System.Drawing.Color.White
        Me.gbTipoGeracaoCupom.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.gbTipoGeracaoCupom.ForeColor = System.Drawing.Color.Black
        Me.gbTipoGeracaoCupom.Location = New System.Drawing.Point(218, 218)
        Me.gbTipoGeracaoCupom.Name = "gbTipoGeracaoCupom"
        Me.gbTipoGeracaoCupom.Size = New System.Drawing.Size(215, 71)
        Me.gbTipoGeracaoCupom.TabIndex = 7
        Me.gbTipoGeracaoCupom.TabStop = False
        Me.gbTipoGeracaoCupom.Text = "Tipo Geração Cupom"
        '
        'rbMultiplosDe
        '
        Me.rbMultiplosDe.AutoSize = True
        Me.rbMultiplosDe.Checked = True
        Me.rbMultiplosDe.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.rbMultiplosDe.ForeColor = System.Drawing.Color.Black
        Me.rbMultiplosDe.Location = New System.Drawing.Point(6, 19)
        Me.rbMultiplosDe.Name = "rbMultiplosDe"
        Me.rbMultiplosDe.Size = New System.Drawing.Size(152, 18)
        Me.rbMultiplosDe.TabIndex = 0
        Me.rbMultiplosDe.TabStop = True
        Me.rbMultiplosDe.Text = "Um cupom a cada 0,00"
        Me.rbMultiplosDe.UseVisualStyleBackColor = True
        '
        'rbAPartirDe
        '
        Me.rbAPartirDe.AutoSize = True
        Me.rbAPartirDe.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.rbAPartirDe.ForeColor = System.Drawing.Color.Black
        Me.rbAPartirDe.Location = New System.Drawing.Point(6, 44)
        Me.rbAPartirDe.Name = "rbAPartirDe"
        Me.rbAPartirDe.Size = New System.Drawing.Size(173, 18)
        Me.rbAPartirDe.TabIndex = 1
        Me.rbAPartirDe.Text = "Um cupom a partir de 0,00"
        '
        'txtValorCupom
        '
        Me.txtValorCupom.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtValorCupom.Location = New System.Drawing.Point(124, 225)
        Me.txtValorCupom.MaxLength = 0
        Me.txtValorCupom.Name = "txtValorCupom"
        Me.txtValorCupom.Size = New System.Drawing.Size(85, 22)
        Me.txtValorCupom.TabIndex = 6
        Me.txtValorCupom.Text = "0,00"
        '
        'lbValorCupom
        '
        Me.lbValorCupom.AutoSize = True
        Me.lbValorCupom.BackColor = System.Drawing.Color.Transparent
        Me.lbValorCupom.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbValorCupom.Location = New System.Drawing.Point(35, 228)
        Me.lbValorCupom.Name = "lbValorCupom"
        Me.lbValorCupom.Size = New System.Drawing.Size(80, 14)
        Me.lbValorCupom.TabIndex = 115
        Me.lbValorCupom.Text = "Valor Cupom:"
        '
        'lbdescr2
        '
        Me.lbdescr2.AutoSize = True
        Me.lbdescr2.BackColor = System.Drawing.Color.Transparent
        Me.lbdescr2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbdescr2.Location = New System.Drawing.Point(38, 201)
        Me.lbdescr2.Name = "lbdescr2"
        Me.lbdescr2.Size = New System.Drawing.Size(282, 14)
        Me.lbdescr2.TabIndex = 114
        Me.lbdescr2.Text = "Defina o valor e o tipo de geração do Cupom"
        '
        'lb2
        '
        Me.lb2.AutoSize = True
        Me.lb2.BackColor = System.Drawing.Color.Transparent
        Me.lb2.Font = New System.Drawing.Font("Tahoma", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb2.Location = New System.Drawing.Point(7, 177)
        Me.lb2.Name = "lb2"
        Me.lb2.Size = New System.Drawing.Size(40, 45)
        Me.lb2.TabIndex = 113
        Me.lb2.Text = "2"
        '
        'txtPremioDescricao
        '
        Me.txtPremioDescricao.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPremioDescricao.Location = New System.Drawing.Point(124, 159)
        Me.txtPremioDescricao.MaxLength = 0
        Me.txtPremioDescricao.Name = "txtPremioDescricao"
        Me.txtPremioDescricao.Size = New System.Drawing.Size(309, 22)
        Me.txtPremioDescricao.TabIndex = 5
        '
        'lbPremioDescricao
        '
        Me.lbPremioDescricao.AutoSize = True
        Me.lbPremioDescricao.BackColor = System.Drawing.Color.Transparent
        Me.lbPremioDescricao.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbPremioDescricao.Location = New System.Drawing.Point(35, 162)
        Me.lbPremioDescricao.Name = "lbPremioDescricao"
        Me.lbPremioDescricao.Size = New System.Drawing.Size(68, 14)
        Me.lbPremioDescricao.TabIndex = 111
        Me.lbPremioDescricao.Text = "Sorteio de:"
        '
        'lbdtSorteio
        '
        Me.lbdtSorteio.AutoSize = True
        Me.lbdtSorteio.BackColor = System.Drawing.Color.Transparent
        Me.lbdtSorteio.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbdtSorteio.Location = New System.Drawing.Point(35, 137)
        Me.lbdtSorteio.Name = "lbdtSorteio"
        Me.lbdtSorteio.Size = New System.Drawing.Size(79, 14)
        Me.lbdtSorteio.TabIndex = 110
        Me.lbdtSorteio.Text = "Data Sorteio:"
        '
        'dtSorteio
        '
        Me.dtSorteio.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtSorteio.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtSorteio.Location = New System.Drawing.Point(124, 131)
        Me.dtSorteio.Name = "dtSorteio"
        Me.dtSorteio.Size = New System.Drawing.Size(111, 22)
        Me.dtSorteio.TabIndex = 4
        '
        'lbdtFinal
        '
        Me.lbdtFinal.AutoSize = True
        Me.lbdtFinal.BackColor = System.Drawing.Color.Transparent
        Me.lbdtFinal.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbdtFinal.Location = New System.Drawing.Point(245, 110)
        Me.lbdtFinal.Name = "lbdtFinal"
        Me.lbdtFinal.Size = New System.Drawing.Size(63, 14)
        Me.lbdtFinal.TabIndex = 108
        Me.lbdtFinal.Text = "Data Final:"
        '
        'dtFinal
        '
        Me.dtFinal.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtFinal.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtFinal.Location = New System.Drawing.Point(322, 104)
        Me.dtFinal.Name = "dtFinal"
        Me.dtFinal.Size = New System.Drawing.Size(111, 22)
        Me.dtFinal.TabIndex = 3
        '
        'lbdtInicial
        '
        Me.lbdtInicial.AutoSize = True
        Me.lbdtInicial.BackColor = System.Drawing.Color.Transparent
        Me.lbdtInicial.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbdtInicial.Location = New System.Drawing.Point(35, 110)
        Me.lbdtInicial.Name = "lbdtInicial"
        Me.lbdtInicial.Size = New System.Drawing.Size(69, 14)
        Me.lbdtInicial.TabIndex = 106
        Me.lbdtInicial.Text = "Data Inicial:"
        '
        'dtInicial
        '
        Me.dtInicial.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtInicial.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtInicial.Location = New System.Drawing.Point(124, 104)
        Me.dtInicial.Name = "dtInicial"
        Me.dtInicial.Size = New System.Drawing.Size(111, 22)
        Me.dtInicial.TabIndex = 2
        '
        'lbdescr1
        '
        Me.lbdescr1.AutoSize = True
        Me.lbdescr1.BackColor = System.Drawing.Color.Transparent
        Me.lbdescr1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbdescr1.Location = New System.Drawing.Point(37, 29)
        Me.lbdescr1.Name = "lbdescr1"
        Me.lbdescr1.Size = New System.Drawing.Size(299, 14)
        Me.lbdescr1.TabIndex = 100
        Me.lbdescr1.Text = "Informe o Nome, Período e o que será sorteado"
        '
        'txtNomeSorteio
        '
        Me.txtNomeSorteio.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNomeSorteio.Location = New System.Drawing.Point(124, 77)
        Me.txtNomeSorteio.MaxLength = 0
        Me.txtNomeSorteio.Name = "txtNomeSorteio"
        Me.txtNomeSorteio.Size = New System.Drawing.Size(309, 22)
        Me.txtNomeSorteio.TabIndex = 1
        '
        'cbHabilitarCupomSorteio
        '
        Me.cbHabilitarCupomSorteio.Location = New System.Drawing.Point(124, 51)
        Me.cbHabilitarCupomSorteio.Name = "cbHabilitarCupomSorteio"
        Me.cbHabilitarCupomSorteio.OffFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbHabilitarCupomSorteio.OnFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbHabilitarCupomSorteio.Size = New System.Drawing.Size(45, 20)
        Me.cbHabilitarCupomSorteio.Style = JCS.ToggleSwitch.ToggleSwitchStyle.IOS5
        Me.cbHabilitarCupomSorteio.TabIndex = 0
        '
        'lbHabilitar
        '
        Me.lbHabilitar.AutoSize = True
        Me.lbHabilitar.BackColor = System.Drawing.Color.Transparent
        Me.lbHabilitar.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbHabilitar.Location = New System.Drawing.Point(35, 53)
        Me.lbHabilitar.Name = "lbHabilitar"
        Me.lbHabilitar.Size = New System.Drawing.Size(53, 14)
        Me.lbHabilitar.TabIndex = 102
        Me.lbHabilitar.Text = "Habilitar:"
        '
        'lbNome
        '
        Me.lbNome.AutoSize = True
        Me.lbNome.BackColor = System.Drawing.Color.Transparent
        Me.lbNome.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbNome.Location = New System.Drawing.Point(35, 80)
        Me.lbNome.Name = "lbNome"
        Me.lbNome.Size = New System.Drawing.Size(43, 14)
        Me.lbNome.TabIndex = 103
        Me.lbNome.Text = "Nome:"
        '
        'lb1
        '
        Me.lb1.AutoSize = True
        Me.lb1.BackColor = System.Drawing.Color.Transparent
        Me.lb1.Font = New System.Drawing.Font("Tahoma", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb1.Location = New System.Drawing.Point(6, 5)
        Me.lb1.Name = "lb1"
        Me.lb1.Size = New System.Drawing.Size(40, 45)
        Me.lb1.TabIndex = 99
        Me.lb1.Text = "1"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.btnConfirmar)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(3, 560)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(913, 62)
        Me.Panel2.TabIndex = 106
        '
        'btnConfirmar
        '
        Me.btnConfirmar.BackColor = System.Drawing.Color.FromArgb(CType(CType(88, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(110, Byte), Integer))
        Me.btnConfirmar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnConfirmar.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnConfirmar.ForeColor = System.Drawing.Color.White
        Me.btnConfirmar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnConfirmar.Location = New System.Drawing.Point(316, 9)
        Me.btnConfirmar.Name = "btnConfirmar"
        Me.btnConfirmar.Size = New System.Drawing.Size(261, 43)
        Me.btnConfirmar.TabIndex = 0
        Me.btnConfirmar.Text = "Confirmar"
        Me.btnConfirmar.UseVisualStyleBackColor = False
        '
        'barraTitulo
        '
        Me.barraTitulo.BackColor = System.Drawing.Color.Black
        Me.barraTitulo.Dock = System.Windows.Forms.DockStyle.Top
        Me.barraTitulo.DragForm = Me
        Me.barraTitulo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barraTitulo.ForeColor = System.Drawing.Color.White
        Me.barraTitulo.IdAjuda = ""
        Me.barraTitulo.IdVideo = ""
        Me.barraTitulo.Location = New System.Drawing.Point(0, 0)
        Me.barraTitulo.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.barraTitulo.Name = "barraTitulo"
        Me.barraTitulo.Size = New System.Drawing.Size(921, 35)
        Me.barraTitulo.TabIndex = 136
        Me.barraTitulo.Titulo = "Cupom Sorteio"
        Me.barraTitulo.TituloVideo = ""
        Me.barraTitulo.VisibleAjuda = Alrarel.BarraDeTitulo.ViewOptions.Novo
        Me.barraTitulo.VisibleMaximizar = False
        Me.barraTitulo.VisibleVideo = Alrarel.BarraDeTitulo.ViewOptions.Novo
        '
        'frmCupomSorteioCadastro
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(921, 662)
        Me.Controls.Add(Me.pnContent)
        Me.Controls.Add(Me.barraTitulo)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmCupomSorteioCadastro"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Cupom Sorteio"
        Me.pnContent.ResumeLayout(False)
        Me.TableLayoutPanelContent.ResumeLayout(False)
        Me.TableLayoutPanelBody.ResumeLayout(False)
        Me.pnColuna2.ResumeLayout(False)
        Me.pnColuna2.PerformLayout()
        Me.pnImgCupom.ResumeLayout(False)
        Me.pnColuna1.ResumeLayout(False)
        Me.pnColuna1.PerformLayout()
        Me.gbTipoGeracaoCupom.ResumeLayout(False)
        Me.gbTipoGeracaoCupom.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnContent As Panel
    Friend WithEvents TableLayoutPanelContent As TableLayoutPanel
    Friend WithEvents TableLayoutPanelBody As TableLayoutPanel
    Friend WithEvents pnColuna2 As Panel
    Friend WithEvents Panel1 As Panel
    Friend WithEvents pnColuna1 As Panel
    Friend WithEvents lbdescr1 As Label
    Friend WithEvents txtNomeSorteio As TextBox
    Friend WithEvents cbHabilitarCupomSorteio As JCS.ToggleSwitch
    Friend WithEvents lbHabilitar As Label
    Friend WithEvents lbNome As Label
    Friend WithEvents lb1 As Label
    Friend WithEvents lbdtInicial As Label
    Friend WithEvents dtInicial As DateTimePicker
    Friend WithEvents lbdtSorteio As Label
    Friend WithEvents dtSorteio As DateTimePicker
    Friend WithEvents lbdtFinal As Label
    Friend WithEvents dtFinal As DateTimePicker
    Friend WithEvents txtValorCupom As TextBox
    Friend WithEvents lbValorCupom As Label
    Friend WithEvents lbdescr2 As Label
    Friend WithEvents lb2 As Label
    Friend WithEvents txtPremioDescricao As TextBox
    Friend WithEvents lbPremioDescricao As Label
    Friend WithEvents gbTipoGeracaoCupom As GroupBoxComBorda
    Friend WithEvents rbMultiplosDe As RadioButton
    Friend WithEvents rbAPartirDe As RadioButton
    Friend WithEvents txtPerguntaSorteio As TextBox
    Friend WithEvents lbdescr3 As Label
    Friend WithEvents lb3 As Label
    Friend WithEvents pnImgCupom As Panel
    Friend WithEvents lbImgCupomEmpresa As Label
    Friend WithEvents lbResumoSorteio As Label
    Friend WithEvents lbdescr5 As Label
    Friend WithEvents lb5 As Label
    Friend WithEvents txtMensagemFinal As TextBox
    Friend WithEvents lbdescr4 As Label
    Friend WithEvents lb4 As Label
    Friend WithEvents lbImgCupomMensagemFinal As Label
    Friend WithEvents lbImgCupomResposta As Label
    Friend WithEvents lbImgCupomPerguntaSorteio As Label
    Friend WithEvents lbImgCupomLinha2 As Label
    Friend WithEvents lbImgCupomCidade As Label
    Friend WithEvents lbImgCupomEmail As Label
    Friend WithEvents lbImgCupomTelefone As Label
    Friend WithEvents lbImgCupomCPFAssinatura As Label
    Friend WithEvents lbImgCupomNomeAssinatura As Label
    Friend WithEvents lbImgCupomInformacaoSorteio As Label
    Friend WithEvents lbImgCupomInformacoesNota As Label
    Friend WithEvents lbImgCupomLinha1 As Label
    Friend WithEvents lbImgCupomEmpresaEnderecoCidade As Label
    Friend WithEvents lbImgCupomEmpresaEndereco As Label
    Friend WithEvents lbImgCupomEmpresaCNPJ As Label
    Friend WithEvents Panel2 As Panel
    Friend WithEvents btnConfirmar As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents lbImgCupomNomeSorteio As Label
    Friend WithEvents lbdescr6 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents txtRespostaSugerida As TextBox
    Friend WithEvents barraTitulo As Alrarel.BarraDeTitulo.BarraTitulo
    Friend WithEvents Label7 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label2 As Label
End Class
