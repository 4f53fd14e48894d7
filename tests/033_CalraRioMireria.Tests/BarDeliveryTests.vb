Imports System.Reflection
Imports Mireria.Configuracao
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util
Imports CalraRio.Mireria

''' <summary>
''' The older phone-order screen (frmBarDelivery): a call rung on the caller-ID box's stand-in
''' (stubs/IcBox, through 009) finds the client, and the order taken is saved once the deliverer is
''' confirmed in frmBarDeliveryConfirmar (an item's accompaniment asked by F11), and its delivery via
''' reprinted; F12 there opens the delivery manager.
''' </summary>
Partial Public Class InicioTests

    ''' <summary>A client of its own, with the phone, an address and a neighbourhood whose fee is 7,50.</summary>
    Private Shared Function SentarClienteDelivery(fone As String) As Cliente
        Dim bairro As New Bairro With {.tl = "B" & Guid.NewGuid().ToString("N").Substring(0, 12).ToUpper(), .TaxaEntrega = 7.5D}
        ControleFactory(Of Bairro).GetLocal.Inserir(bairro)
        Dim cliente As New Cliente With {.RazaoSocial = "CLIENTE " & fone, .NomeFantasia = "CLIENTE " & fone, .Fone = fone, .TipoPessoa = "F",
            .Endereco = "RUA DO PEDIDO", .EnderecoNumero = "10", .Bairro = bairro.tl}
        cliente.ID = New ControleCliente(StringConexaoFactory.GetDefaultStringConnectionLocal).Inserir(cliente)
        Return cliente
    End Function

    ''' <summary>The screen, open with the attendant entered (its first box: leaving it empty is refused).</summary>
    Private Shared Function AbrirBarDelivery(atendente As Vendedor) As frmBarDelivery
        Dim frm As New frmBarDelivery(TipoFormularioLancamento.Delivery)
        frm.Show()
        frm.txtAtendente.Text = CStr(atendente.ID)
        Chamar(frm, "txtAtendente_KeyPress", frm.txtAtendente, New KeyPressEventArgs(ChrW(Keys.Enter)))
        Assert.Equal(atendente.Nome, frm.lbAtendenteNome.Text)
        Return frm
    End Function

    <Fact>
    Public Sub LigacaoNoIdentificadorPreencheOTelefoneEAchaOCliente()
        Dim fone = "11" & NovoCelular()
        Dim cliente = SentarClienteDelivery(fone)
        Dim aparelho = IcBoxClassLibrary.IcBox.InstalarAparelho("COM33")
        MireriaConfig.Modulos_IdentificadorChamadasHabilitar = True
        MireriaConfig.Modulos_IdentificadorChamadasPorta = "33"
        MireriaConfig.Modulos_IdentificadorChamadas_TipoRetono = Enuns.IdentificadorChamadas.Tipos.RetornoTelefone.telefoneCompleto
        Try
            Using frm = AbrirBarDelivery(SentarVendedor("a", False))
                aparelho.Tocar(fone)
                Assert.True(Aguardar(Function() frm.txtFoneIdentificador.Text <> String.Empty, 10))
                Assert.Equal(fone, frm.dgLigacoesRecebidas.Rows(0).Cells(0).Value)
                GetType(DataGridView).GetMethod("OnCellClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm.dgLigacoesRecebidas, {New DataGridViewCellEventArgs(0, 0)})
                Assert.True(Aguardar(Function() frm.txtCliente.Text <> String.Empty, 10))
                Assert.Equal({fone, cliente.NomeFantasia, "RUA DO PEDIDO, 10, " & cliente.Bairro, "7,50"},
                             {frm.txtTelefone.Text, frm.txtCliente.Text, frm.txtEndenrecoEntrega.Text, frm.txtTaxadeEntrega.Text})
                ' FormClosed stops the monitoring and frees the port.
                frm.Close()
                Assert.False(aparelho.PortaAberta)
            End Using
        Finally
            MireriaConfig.Modulos_IdentificadorChamadasHabilitar = False
            aparelho.Desinstalar()
        End Try
    End Sub

    <Fact>
    Public Sub PedidoPorTelefoneConfirmadoComOEntregadorESalvoEReimpresso()
        MireriaConfig.Modulos_IdentificadorChamadasHabilitar = False
        Dim fone = "11" & NovoCelular()
        Dim cliente = SentarClienteDelivery(fone)
        Dim atendente = SentarVendedor("a", False)
        Dim entregador = SentarVendedor("e", False, 2)
        Dim mercadoria = SentarMercadoria(12.5D)
        ' The product's group offers the products of its accompaniment group.
        mercadoria.Grupo = "G" & Guid.NewGuid().ToString("N").Substring(0, 10).ToUpper()
        ControleFactory(Of Mercadoria).GetLocal.Atualizar(mercadoria)
        ControleFactory(Of Grupo).GetLocal.Inserir(New Grupo With {.Grupo = mercadoria.Grupo, .GrupoAcompanhamento = mercadoria.Grupo & "A"})
        ControleFactory(Of Mercadoria).GetLocal.Inserir(New Mercadoria With {.Descricao = "ARROZ " & mercadoria.Grupo, .Grupo = mercadoria.Grupo & "A", .Unidade = "UN", .AliquotaCodigo = "F", .Referencia = "", .CodigoBarra = ""})
        Using frm = AbrirBarDelivery(atendente)
            frm.txtTelefone.Text = fone
            Tecla(frm.txtTelefone, Keys.Enter)
            Assert.True(Aguardar(Function() frm.txtCliente.Text <> String.Empty, 10))
            frm.txtMercadoria.Text = CStr(mercadoria.ID)
            Tecla(frm.txtMercadoria, Keys.Enter)
            frm.txtQuantidade.Text = "2"
            Chamar(frm, "txtQuantidade_KeyPress", frm.txtQuantidade, New KeyPressEventArgs(ChrW(Keys.Enter)))
            Assert.Equal("Total a pagar 32,50", frm.lbTotalaPagar.Text)
            ' F11: the item's accompaniment chosen in frmSelecionarAcomp.
            frm.dgMercadorias.CurrentCell = frm.dgMercadorias.Rows(0).Cells.Cast(Of DataGridViewCell)().First(Function(c) c.Visible)
            Dialogos(Sub() Tecla(frm, Keys.F11), Sub(janela)
                                                     Dim acomp = TryCast(janela, frmSelecionarAcomp)
                                                     If acomp Is Nothing OrElse acomp.Tag IsNot Nothing Then Return
                                                     acomp.Tag = "escolhido"
                                                     acomp.lstAcompanhamentos.SetItemChecked(0, True)
                                                     acomp.btnOK.PerformClick()
                                                 End Sub)
            Assert.Equal("ARROZ " & mercadoria.Grupo, frm.dgMercadorias.Rows(0).Cells(frm.observacao.Index).Value)
            frm.cbEntregador.SelectedValue = entregador.ID
            Dim confirmacoes As New List(Of Object)
            Dim mensagens = Dialogos(Sub() Tecla(frm, Keys.F3),
                                     Sub(janela)
                                         Dim confirmar = TryCast(janela, frmBarDeliveryConfirmar)
                                         If confirmar Is Nothing OrElse confirmar.Tag IsNot Nothing Then Return
                                         confirmar.Tag = "confirmado"
                                         confirmacoes.Add(confirmar.cbAtendente.SelectedValue)
                                         Tecla(confirmar, Keys.F3)
                                     End Sub)
            Assert.Empty(mensagens)
            Assert.Equal({CObj(entregador.ID)}, confirmacoes)
            Assert.Equal(0, frm.dgMercadorias.Rows.Count)
            ' The order just saved: its delivery via reprinted.
            MireriaConfig.PMTipoImpressao = Enuns.TipoImpressao.Spooler
            MireriaConfig.PMPorta = "PDF"
            Dim antes = PdfsNaFila()
            frm.btnViaDelivery.PerformClick()
            Assert.NotEqual(0, NovosPdfs(antes))
        End Using
        Dim pedido = ControleFactory(Of Pedido).GetLocal.BuscarByField("ClienteID", cliente.ID).Single()
        Assert.Equal({CObj(True), atendente.ID, entregador.ID, 32.5D, 7.5D}, {pedido.TeleEntrega, pedido.VendedorID, pedido.EntregadorCodigo, pedido.ValorTotal, pedido.Acrescimo})
        Dim item = ControleFactory(Of PedidoItem).GetLocal.BuscarByField("PedidoID", pedido.ID).Single()
        Assert.Equal({CObj(mercadoria.ID), 2D, 12.5D}, {item.MercadoriaID, item.Quantidade, item.Preco})
    End Sub

    <Fact>
    Public Sub F12DoPedidoPorTelefoneAbreOGerenciadorDeDelivery()
        PrepararDelivery()
        MireriaConfig.Modulos_DeliveryNovo = False
        MireriaConfig.Modulos_IdentificadorChamadasHabilitar = False
        MireriaConfig.IFOOD_Ativado = False
        Dim abertas As New List(Of Type)
        Using principal As New frmPrincipal, relogio As New Timer With {.Interval = 100}
            principal.Show()
            Application.DoEvents()
            AddHandler relogio.Tick, Sub()
                                         For Each janela In Application.OpenForms.Cast(Of Form)().Where(Function(f) f IsNot principal AndAlso f.Visible AndAlso f.Tag Is Nothing).ToList()
                                             janela.Tag = "vista"
                                             abertas.Add(janela.GetType())
                                             ' From the message loop: F12 on the phone-order screen, any other window closed.
                                             janela.BeginInvoke(New MethodInvoker(Sub() If TypeOf janela Is frmBarDelivery Then Tecla(janela, Keys.F12) Else janela.Close()))
                                         Next
                                     End Sub
            relogio.Start()
            Tecla(principal, Keys.F7)
        End Using
        Assert.Equal({GetType(frmBarDelivery), GetType(frmDeliveryManager)}, abertas)
    End Sub

End Class
