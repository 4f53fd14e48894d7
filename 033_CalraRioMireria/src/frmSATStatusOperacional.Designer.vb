<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSATStatusOperacional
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSATStatusOperacional))
        Me.pnContent = New System.Windows.Forms.Panel()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.VersaoSoftwareBasico = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.VersaoLayout = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.UltimoCFeSat = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.TipoLan = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.StatusLan = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.NumeroSerie = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.NivelBateria = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.MemoriaTrabalhoUsada = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.MemoriaTrabalhoTotal = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.ListaFinal = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.ListaInicial = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.LanMask = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.LanMAC = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.LanIP = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.LanGateway = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.LanDNS2 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.LanDNS1 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.EstadoOperacaoSAT = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.DataHoraUltimaComunicacaoSefaz = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.DataHoraUltimaCFe = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.DataCertificadoValidade = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.DataCertificadoEmissao = New System.Windows.Forms.Label()
        Me.lbAtendenteItemNome = New System.Windows.Forms.Label()
        Me.lbAtendenteItem = New System.Windows.Forms.Label()
        Me.pnContent.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnContent
        '
        Me.pnContent.BackColor = System.Drawing.Color.Transparent
        Me.pnContent.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnContent.Controls.Add(Me.btnCancelar)
        Me.pnContent.Controls.Add(Me.VersaoSoftwareBasico)
        Me.pnContent.Controls.Add(Me.Label43)
        Me.pnContent.Controls.Add(Me.VersaoLayout)
        Me.pnContent.Controls.Add(Me.Label39)
        Me.pnContent.Controls.Add(Me.UltimoCFeSat)
        Me.pnContent.Controls.Add(Me.Label41)
        Me.pnContent.Controls.Add(Me.TipoLan)
        Me.pnContent.Controls.Add(Me.Label29)
        Me.pnContent.Controls.Add(Me.StatusLan)
        Me.pnContent.Controls.Add(Me.Label31)
        Me.pnContent.Controls.Add(Me.NumeroSerie)
        Me.pnContent.Controls.Add(Me.Label33)
        Me.pnContent.Controls.Add(Me.NivelBateria)
        Me.pnContent.Controls.Add(Me.Label35)
        Me.pnContent.Controls.Add(Me.MemoriaTrabalhoUsada)
        Me.pnContent.Controls.Add(Me.Label37)
        Me.pnContent.Controls.Add(Me.MemoriaTrabalhoTotal)
        Me.pnContent.Controls.Add(Me.Label15)
        Me.pnContent.Controls.Add(Me.ListaFinal)
        Me.pnContent.Controls.Add(Me.Label17)
        Me.pnContent.Controls.Add(Me.ListaInicial)
        Me.pnContent.Controls.Add(Me.Label19)
        Me.pnContent.Controls.Add(Me.LanMask)
        Me.pnContent.Controls.Add(Me.Label21)
        Me.pnContent.Controls.Add(Me.LanMAC)
        Me.pnContent.Controls.Add(Me.Label23)
        Me.pnContent.Controls.Add(Me.LanIP)
        Me.pnContent.Controls.Add(Me.Label25)
        Me.pnContent.Controls.Add(Me.LanGateway)
        Me.pnContent.Controls.Add(Me.Label27)
        Me.pnContent.Controls.Add(Me.LanDNS2)
        Me.pnContent.Controls.Add(Me.Label13)
        Me.pnContent.Controls.Add(Me.LanDNS1)
        Me.pnContent.Controls.Add(Me.Label11)
        Me.pnContent.Controls.Add(Me.EstadoOperacaoSAT)
        Me.pnContent.Controls.Add(Me.Label9)
        Me.pnContent.Controls.Add(Me.DataHoraUltimaComunicacaoSefaz)
        Me.pnContent.Controls.Add(Me.Label7)
        Me.pnContent.Controls.Add(Me.DataHoraUltimaCFe)
        Me.pnContent.Controls.Add(Me.Label5)
        Me.pnContent.Controls.Add(Me.DataCertificadoValidade)
        Me.pnContent.Controls.Add(Me.Label3)
        Me.pnContent.Controls.Add(Me.DataCertificadoEmissao)
        Me.pnContent.Controls.Add(Me.lbAtendenteItemNome)
        Me.pnContent.Controls.Add(Me.lbAtendenteItem)
        Me.pnContent.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnContent.Location = New System.Drawing.Point(0, 0)
        Me.pnContent.Name = "pnContent"
        Me.pnContent.Size = New System.Drawing.Size(557, 694)
        Me.pnContent.TabIndex = 0
        '
        'btnCancelar
        '
        Me.btnCancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancelar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancelar.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancelar.Image = CType(resources.GetObject("btnCancelar.Image"), System.Drawing.Image)
        Me.btnCancelar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancelar.Location = New System.Drawing.Point(112, 633)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(315, 37)
        Me.btnCancelar.TabIndex = 412
        Me.btnCancelar.Text = "Fechar"
        Me.btnCancelar.UseVisualStyleBackColor = True
        '
        'VersaoSoftwareBasico
        '
        Me.VersaoSoftwareBasico.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VersaoSoftwareBasico.ForeColor = System.Drawing.Color.Black
        Me.VersaoSoftwareBasico.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.VersaoSoftwareBasico.Location = New System.Drawing.Point(275, 592)
        Me.VersaoSoftwareBasico.Name = "VersaoSoftwareBasico"
        Me.VersaoSoftwareBasico.Size = New System.Drawing.Size(255, 14)
        Me.VersaoSoftwareBasico.TabIndex = 411
        Me.VersaoSoftwareBasico.Text = "Nome"
        Me.VersaoSoftwareBasico.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.ForeColor = System.Drawing.Color.Black
        Me.Label43.Location = New System.Drawing.Point(25, 592)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(163, 16)
        Me.Label43.TabIndex = 410
        Me.Label43.Text = "Versão Software Básico"
        '
        'VersaoLayout
        '
        Me.VersaoLayout.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VersaoLayout.ForeColor = System.Drawing.Color.Black
        Me.VersaoLayout.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.VersaoLayout.Location = New System.Drawing.Point(275, 567)
        Me.VersaoLayout.Name = "VersaoLayout"
        Me.VersaoLayout.Size = New System.Drawing.Size(255, 14)
        Me.VersaoLayout.TabIndex = 409
        Me.VersaoLayout.Text = "Nome"
        Me.VersaoLayout.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.ForeColor = System.Drawing.Color.Black
        Me.Label39.Location = New System.Drawing.Point(25, 567)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(103, 16)
        Me.Label39.TabIndex = 408
        Me.Label39.Text = "Versão Layout"
        '
        'UltimoCFeSat
        '
        Me.UltimoCFeSat.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltimoCFeSat.ForeColor = System.Drawing.Color.Black
        Me.UltimoCFeSat.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.UltimoCFeSat.Location = New System.Drawing.Point(275, 546)
        Me.UltimoCFeSat.Name = "UltimoCFeSat"
        Me.UltimoCFeSat.Size = New System.Drawing.Size(255, 14)
        Me.UltimoCFeSat.TabIndex = 407
        Me.UltimoCFeSat.Text = "Nome"
        Me.UltimoCFeSat.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.ForeColor = System.Drawing.Color.Black
        Me.Label41.Location = New System.Drawing.Point(25, 542)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(79, 16)
        Me.Label41.TabIndex = 406
        Me.Label41.Text = "Último CF-e"
        '
        'TipoLan
        '
        Me.TipoLan.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TipoLan.ForeColor = System.Drawing.Color.Black
        Me.TipoLan.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TipoLan.Location = New System.Drawing.Point(274, 522)
        Me.TipoLan.Name = "TipoLan"
        Me.TipoLan.Size = New System.Drawing.Size(255, 14)
        Me.TipoLan.TabIndex = 405
        Me.TipoLan.Text = "Nome"
        Me.TipoLan.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.ForeColor = System.Drawing.Color.Black
        Me.Label29.Location = New System.Drawing.Point(24, 518)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(61, 16)
        Me.Label29.TabIndex = 404
        Me.Label29.Text = "Tipo Lan"
        '
        'StatusLan
        '
        Me.StatusLan.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusLan.ForeColor = System.Drawing.Color.Black
        Me.StatusLan.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.StatusLan.Location = New System.Drawing.Point(274, 497)
        Me.StatusLan.Name = "StatusLan"
        Me.StatusLan.Size = New System.Drawing.Size(255, 14)
        Me.StatusLan.TabIndex = 403
        Me.StatusLan.Text = "Nome"
        Me.StatusLan.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.ForeColor = System.Drawing.Color.Black
        Me.Label31.Location = New System.Drawing.Point(24, 493)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(78, 16)
        Me.Label31.TabIndex = 402
        Me.Label31.Text = "Status Lan"
        '
        'NumeroSerie
        '
        Me.NumeroSerie.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NumeroSerie.ForeColor = System.Drawing.Color.Black
        Me.NumeroSerie.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.NumeroSerie.Location = New System.Drawing.Point(274, 467)
        Me.NumeroSerie.Name = "NumeroSerie"
        Me.NumeroSerie.Size = New System.Drawing.Size(255, 14)
        Me.NumeroSerie.TabIndex = 401
        Me.NumeroSerie.Text = "Nome"
        Me.NumeroSerie.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.ForeColor = System.Drawing.Color.Black
        Me.Label33.Location = New System.Drawing.Point(24, 467)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(114, 16)
        Me.Label33.TabIndex = 400
        Me.Label33.Text = "Número de Série"
        '
        'NivelBateria
        '
        Me.NivelBateria.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NivelBateria.ForeColor = System.Drawing.Color.Black
        Me.NivelBateria.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.NivelBateria.Location = New System.Drawing.Point(274, 444)
        Me.NivelBateria.Name = "NivelBateria"
        Me.NivelBateria.Size = New System.Drawing.Size(255, 14)
        Me.NivelBateria.TabIndex = 399
        Me.NivelBateria.Text = "Nome"
        Me.NivelBateria.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.ForeColor = System.Drawing.Color.Black
        Me.Label35.Location = New System.Drawing.Point(24, 440)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(89, 16)
        Me.Label35.TabIndex = 398
        Me.Label35.Text = "Nível Bateria"
        '
        'MemoriaTrabalhoUsada
        '
        Me.MemoriaTrabalhoUsada.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MemoriaTrabalhoUsada.ForeColor = System.Drawing.Color.Black
        Me.MemoriaTrabalhoUsada.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.MemoriaTrabalhoUsada.Location = New System.Drawing.Point(274, 418)
        Me.MemoriaTrabalhoUsada.Name = "MemoriaTrabalhoUsada"
        Me.MemoriaTrabalhoUsada.Size = New System.Drawing.Size(255, 14)
        Me.MemoriaTrabalhoUsada.TabIndex = 397
        Me.MemoriaTrabalhoUsada.Text = "Nome"
        Me.MemoriaTrabalhoUsada.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.ForeColor = System.Drawing.Color.Black
        Me.Label37.Location = New System.Drawing.Point(24, 414)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(191, 16)
        Me.Label37.TabIndex = 396
        Me.Label37.Text = "Memória de Trabalho Usada:"
        '
        'MemoriaTrabalhoTotal
        '
        Me.MemoriaTrabalhoTotal.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MemoriaTrabalhoTotal.ForeColor = System.Drawing.Color.Black
        Me.MemoriaTrabalhoTotal.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.MemoriaTrabalhoTotal.Location = New System.Drawing.Point(275, 395)
        Me.MemoriaTrabalhoTotal.Name = "MemoriaTrabalhoTotal"
        Me.MemoriaTrabalhoTotal.Size = New System.Drawing.Size(255, 14)
        Me.MemoriaTrabalhoTotal.TabIndex = 395
        Me.MemoriaTrabalhoTotal.Text = "Nome"
        Me.MemoriaTrabalhoTotal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Black
        Me.Label15.Location = New System.Drawing.Point(25, 391)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(179, 16)
        Me.Label15.TabIndex = 394
        Me.Label15.Text = "Memória de Trabalho Total"
        '
        'ListaFinal
        '
        Me.ListaFinal.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListaFinal.ForeColor = System.Drawing.Color.Black
        Me.ListaFinal.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ListaFinal.Location = New System.Drawing.Point(275, 370)
        Me.ListaFinal.Name = "ListaFinal"
        Me.ListaFinal.Size = New System.Drawing.Size(255, 14)
        Me.ListaFinal.TabIndex = 393
        Me.ListaFinal.Text = "Nome"
        Me.ListaFinal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.Black
        Me.Label17.Location = New System.Drawing.Point(25, 366)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(71, 16)
        Me.Label17.TabIndex = 392
        Me.Label17.Text = "Lista Final"
        '
        'ListaInicial
        '
        Me.ListaInicial.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListaInicial.ForeColor = System.Drawing.Color.Black
        Me.ListaInicial.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ListaInicial.Location = New System.Drawing.Point(275, 344)
        Me.ListaInicial.Name = "ListaInicial"
        Me.ListaInicial.Size = New System.Drawing.Size(255, 14)
        Me.ListaInicial.TabIndex = 391
        Me.ListaInicial.Text = "Nome"
        Me.ListaInicial.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.Black
        Me.Label19.Location = New System.Drawing.Point(25, 340)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(80, 16)
        Me.Label19.TabIndex = 390
        Me.Label19.Text = "Lista Inicial"
        '
        'LanMask
        '
        Me.LanMask.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LanMask.ForeColor = System.Drawing.Color.Black
        Me.LanMask.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LanMask.Location = New System.Drawing.Point(275, 317)
        Me.LanMask.Name = "LanMask"
        Me.LanMask.Size = New System.Drawing.Size(255, 14)
        Me.LanMask.TabIndex = 389
        Me.LanMask.Text = "Nome"
        Me.LanMask.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.Black
        Me.Label21.Location = New System.Drawing.Point(25, 313)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(68, 16)
        Me.Label21.TabIndex = 388
        Me.Label21.Text = "Lan Mask"
        '
        'LanMAC
        '
        Me.LanMAC.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LanMAC.ForeColor = System.Drawing.Color.Black
        Me.LanMAC.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LanMAC.Location = New System.Drawing.Point(275, 291)
        Me.LanMAC.Name = "LanMAC"
        Me.LanMAC.Size = New System.Drawing.Size(255, 14)
        Me.LanMAC.TabIndex = 387
        Me.LanMAC.Text = "Nome"
        Me.LanMAC.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.Black
        Me.Label23.Location = New System.Drawing.Point(25, 287)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(69, 16)
        Me.Label23.TabIndex = 386
        Me.Label23.Text = "Lab MAC:"
        '
        'LanIP
        '
        Me.LanIP.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LanIP.ForeColor = System.Drawing.Color.Black
        Me.LanIP.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LanIP.Location = New System.Drawing.Point(275, 263)
        Me.LanIP.Name = "LanIP"
        Me.LanIP.Size = New System.Drawing.Size(255, 14)
        Me.LanIP.TabIndex = 385
        Me.LanIP.Text = "Nome"
        Me.LanIP.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.ForeColor = System.Drawing.Color.Black
        Me.Label25.Location = New System.Drawing.Point(25, 259)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(53, 16)
        Me.Label25.TabIndex = 384
        Me.Label25.Text = "Lan IP:"
        '
        'LanGateway
        '
        Me.LanGateway.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LanGateway.ForeColor = System.Drawing.Color.Black
        Me.LanGateway.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LanGateway.Location = New System.Drawing.Point(275, 236)
        Me.LanGateway.Name = "LanGateway"
        Me.LanGateway.Size = New System.Drawing.Size(255, 14)
        Me.LanGateway.TabIndex = 383
        Me.LanGateway.Text = "Nome"
        Me.LanGateway.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.ForeColor = System.Drawing.Color.Black
        Me.Label27.Location = New System.Drawing.Point(25, 232)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(97, 16)
        Me.Label27.TabIndex = 382
        Me.Label27.Text = "Lan Gateway:"
        '
        'LanDNS2
        '
        Me.LanDNS2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LanDNS2.ForeColor = System.Drawing.Color.Black
        Me.LanDNS2.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LanDNS2.Location = New System.Drawing.Point(274, 212)
        Me.LanDNS2.Name = "LanDNS2"
        Me.LanDNS2.Size = New System.Drawing.Size(255, 14)
        Me.LanDNS2.TabIndex = 381
        Me.LanDNS2.Text = "Nome"
        Me.LanDNS2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Black
        Me.Label13.Location = New System.Drawing.Point(25, 208)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(72, 16)
        Me.Label13.TabIndex = 380
        Me.Label13.Text = "Lan DNS 2"
        '
        'LanDNS1
        '
        Me.LanDNS1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LanDNS1.ForeColor = System.Drawing.Color.Black
        Me.LanDNS1.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LanDNS1.Location = New System.Drawing.Point(274, 187)
        Me.LanDNS1.Name = "LanDNS1"
        Me.LanDNS1.Size = New System.Drawing.Size(255, 14)
        Me.LanDNS1.TabIndex = 379
        Me.LanDNS1.Text = "Nome"
        Me.LanDNS1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Location = New System.Drawing.Point(25, 183)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(72, 16)
        Me.Label11.TabIndex = 378
        Me.Label11.Text = "Lan DNS 1"
        '
        'EstadoOperacaoSAT
        '
        Me.EstadoOperacaoSAT.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EstadoOperacaoSAT.ForeColor = System.Drawing.Color.Black
        Me.EstadoOperacaoSAT.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.EstadoOperacaoSAT.Location = New System.Drawing.Point(274, 161)
        Me.EstadoOperacaoSAT.Name = "EstadoOperacaoSAT"
        Me.EstadoOperacaoSAT.Size = New System.Drawing.Size(255, 14)
        Me.EstadoOperacaoSAT.TabIndex = 377
        Me.EstadoOperacaoSAT.Text = "Nome"
        Me.EstadoOperacaoSAT.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(25, 157)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(167, 16)
        Me.Label9.TabIndex = 376
        Me.Label9.Text = "Estado da Operação SAT"
        '
        'DataHoraUltimaComunicacaoSefaz
        '
        Me.DataHoraUltimaComunicacaoSefaz.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataHoraUltimaComunicacaoSefaz.ForeColor = System.Drawing.Color.Black
        Me.DataHoraUltimaComunicacaoSefaz.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.DataHoraUltimaComunicacaoSefaz.Location = New System.Drawing.Point(277, 135)
        Me.DataHoraUltimaComunicacaoSefaz.Name = "DataHoraUltimaComunicacaoSefaz"
        Me.DataHoraUltimaComunicacaoSefaz.Size = New System.Drawing.Size(252, 14)
        Me.DataHoraUltimaComunicacaoSefaz.TabIndex = 375
        Me.DataHoraUltimaComunicacaoSefaz.Text = "Nome"
        Me.DataHoraUltimaComunicacaoSefaz.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(25, 130)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(257, 16)
        Me.Label7.TabIndex = 374
        Me.Label7.Text = "Data Última Comunicação com a Sefaz:"
        '
        'DataHoraUltimaCFe
        '
        Me.DataHoraUltimaCFe.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataHoraUltimaCFe.ForeColor = System.Drawing.Color.Black
        Me.DataHoraUltimaCFe.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.DataHoraUltimaCFe.Location = New System.Drawing.Point(275, 108)
        Me.DataHoraUltimaCFe.Name = "DataHoraUltimaCFe"
        Me.DataHoraUltimaCFe.Size = New System.Drawing.Size(255, 14)
        Me.DataHoraUltimaCFe.TabIndex = 373
        Me.DataHoraUltimaCFe.Text = "Nome"
        Me.DataHoraUltimaCFe.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(25, 104)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(119, 16)
        Me.Label5.TabIndex = 372
        Me.Label5.Text = "Data Última CF-e:"
        '
        'DataCertificadoValidade
        '
        Me.DataCertificadoValidade.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataCertificadoValidade.ForeColor = System.Drawing.Color.Black
        Me.DataCertificadoValidade.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.DataCertificadoValidade.Location = New System.Drawing.Point(274, 80)
        Me.DataCertificadoValidade.Name = "DataCertificadoValidade"
        Me.DataCertificadoValidade.Size = New System.Drawing.Size(255, 14)
        Me.DataCertificadoValidade.TabIndex = 371
        Me.DataCertificadoValidade.Text = "Nome"
        Me.DataCertificadoValidade.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(25, 76)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(177, 16)
        Me.Label3.TabIndex = 370
        Me.Label3.Text = "Data Validade Certificado:"
        '
        'DataCertificadoEmissao
        '
        Me.DataCertificadoEmissao.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataCertificadoEmissao.ForeColor = System.Drawing.Color.Black
        Me.DataCertificadoEmissao.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.DataCertificadoEmissao.Location = New System.Drawing.Point(275, 53)
        Me.DataCertificadoEmissao.Name = "DataCertificadoEmissao"
        Me.DataCertificadoEmissao.Size = New System.Drawing.Size(255, 14)
        Me.DataCertificadoEmissao.TabIndex = 369
        Me.DataCertificadoEmissao.Text = "Nome"
        Me.DataCertificadoEmissao.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbAtendenteItemNome
        '
        Me.lbAtendenteItemNome.AutoSize = True
        Me.lbAtendenteItemNome.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbAtendenteItemNome.ForeColor = System.Drawing.Color.Black
        Me.lbAtendenteItemNome.Location = New System.Drawing.Point(25, 49)
        Me.lbAtendenteItemNome.Name = "lbAtendenteItemNome"
        Me.lbAtendenteItemNome.Size = New System.Drawing.Size(168, 16)
        Me.lbAtendenteItemNome.TabIndex = 367
        Me.lbAtendenteItemNome.Text = "Data Emissão Certificado"
        '
        'lbAtendenteItem
        '
        Me.lbAtendenteItem.AutoSize = True
        Me.lbAtendenteItem.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lbAtendenteItem.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbAtendenteItem.Location = New System.Drawing.Point(191, 19)
        Me.lbAtendenteItem.Name = "lbAtendenteItem"
        Me.lbAtendenteItem.Size = New System.Drawing.Size(163, 19)
        Me.lbAtendenteItem.TabIndex = 368
        Me.lbAtendenteItem.Text = "Status Operacional"
        '
        'frmSATStatusOperacional
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.linearWhiteVertical
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(557, 694)
        Me.Controls.Add(Me.pnContent)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmSATStatusOperacional"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Status Operacional"
        Me.pnContent.ResumeLayout(False)
        Me.pnContent.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents pnContent As Panel
    Friend WithEvents lbAtendenteItemNome As Label
    Friend WithEvents lbAtendenteItem As Label
    Friend WithEvents MemoriaTrabalhoTotal As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents ListaFinal As Label
    Friend WithEvents Label17 As Label
    Friend WithEvents ListaInicial As Label
    Friend WithEvents Label19 As Label
    Friend WithEvents LanMask As Label
    Friend WithEvents Label21 As Label
    Friend WithEvents LanMAC As Label
    Friend WithEvents Label23 As Label
    Friend WithEvents LanIP As Label
    Friend WithEvents Label25 As Label
    Friend WithEvents LanGateway As Label
    Friend WithEvents Label27 As Label
    Friend WithEvents LanDNS2 As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents LanDNS1 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents EstadoOperacaoSAT As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents DataHoraUltimaComunicacaoSefaz As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents DataHoraUltimaCFe As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents DataCertificadoValidade As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents DataCertificadoEmissao As Label
    Friend WithEvents VersaoSoftwareBasico As Label
    Friend WithEvents Label43 As Label
    Friend WithEvents VersaoLayout As Label
    Friend WithEvents Label39 As Label
    Friend WithEvents UltimoCFeSat As Label
    Friend WithEvents Label41 As Label
    Friend WithEvents TipoLan As Label
    Friend WithEvents Label29 As Label
    Friend WithEvents StatusLan As Label
    Friend WithEvents Label31 As Label
    Friend WithEvents NumeroSerie As Label
    Friend WithEvents Label33 As Label
    Friend WithEvents NivelBateria As Label
    Friend WithEvents Label35 As Label
    Friend WithEvents MemoriaTrabalhoUsada As Label
    Friend WithEvents Label37 As Label
    Friend WithEvents btnCancelar As Button
End Class
