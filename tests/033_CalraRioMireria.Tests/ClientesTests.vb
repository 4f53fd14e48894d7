Imports Mireria.Configuracao
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util
Imports CalraRio.Mireria

''' <summary>
''' The clients' register (F6 of the main window): a client saved with the address its CEP gives
''' through the postal-code stand-in (stubs/CorreiosCep), a CPF whose check digits fail refused, and
''' the client list that finds a client by name.
''' </summary>
Partial Public Class InicioTests

    Private Shared Function ClienteDoFone(fone As String) As Cliente
        Return ControleFactory(Of Cliente).GetLocal.BuscarByField("Fone", fone).SingleOrDefault()
    End Function

    <Fact>
    Public Sub F6CadastraOClienteComOEnderecoDoCEP()
        Dim fone = "11" & NovoCelular(), cpf = NovoCpf()
        Using correios As New CorreiosCep.ServidorCorreiosCep(StandInHttp.Portas.Livre())
            correios.Start()
            MireriaConfig.CorreiosCep_UrlWebService = correios.Url
            Dim abertas As New List(Of Type)
            Using principal As New frmPrincipal
                principal.Show()
                Application.DoEvents()
                Dim mensagens = Dialogos(Sub() Tecla(principal, Keys.F6),
                                         Sub(janela)
                                             If janela.Tag IsNot Nothing OrElse Not janela.Visible Then Return
                                             janela.Tag = "respondida"
                                             abertas.Add(janela.GetType())
                                             Dim frm = TryCast(janela, frmClienteCadastro)
                                             If frm Is Nothing Then janela.Close() : Return
                                             frm.BeginInvoke(New Action(Sub()
                                                                            frm.txtTelefonePrincipal.Text = fone
                                                                            frm.txtNomeCliente.Text = "Cliente do cep"
                                                                            frm.txtCPF.Text = cpf
                                                                            frm.txtCEP.Text = "01310100"
                                                                            Chamar(frm, "txtCEP_Leave", frm.txtCEP, EventArgs.Empty)
                                                                            frm.txtNumero.Text = "1000"
                                                                            Tecla(frm, Keys.F3)
                                                                            frm.btnCancelar.PerformClick()
                                                                        End Sub))
                                         End Sub)
                Assert.Equal({GetType(frmClienteCadastro)}, abertas)
                Assert.Single(mensagens, Function(m) m.Contains("CLIENTE DO CEP salvo"))
            End Using
            Assert.Equal(1, correios.Consultas)
        End Using
        Dim salvo = ClienteDoFone(fone)
        Assert.Equal({"CLIENTE DO CEP", cpf, "F", "01310-100", "AVENIDA PAULISTA", "1000", "BELA VISTA", "SAO PAULO", "SP"},
                     {salvo.NomeFantasia, salvo.CNPJ, salvo.TipoPessoa, salvo.CEP, salvo.Endereco, salvo.EnderecoNumero, salvo.Bairro, salvo.Cidade, salvo.UF})
        Assert.Equal(3550308, salvo.CodigoCidade)
    End Sub

    <Fact>
    Public Sub CadastroRecusaOCPFInvalidoEDevolveOClienteSalvoComOCorreto()
        Dim fone = "11" & NovoCelular(), cpf = NovoCpf()
        Dim invalido = cpf.Substring(0, 10) & ((CInt(cpf.Substring(10)) + 1) Mod 10).ToString()
        Using frm As New frmClienteCadastro(False)
            Dim mensagens = Dialogos(Sub()
                                         frm.Show()
                                         frm.txtTelefonePrincipal.Text = fone
                                         frm.txtNomeCliente.Text = "CLIENTE CPF"
                                         frm.txtCPF.Text = invalido
                                         Tecla(frm, Keys.F3)
                                     End Sub)
            Assert.Equal({Global.CalraRio.Mireria.My.MySettings.Default.msg_cpf_invalido}, mensagens)
            Assert.NotEqual(DialogResult.OK, frm.DialogResult)
            Assert.Null(ClienteDoFone(fone))

            frm.txtCPF.Text = cpf
            Assert.Empty(Dialogos(Sub() Tecla(frm, Keys.F3)))
            Assert.Equal(DialogResult.OK, frm.DialogResult)
            Assert.Equal(cpf, ClienteDoFone(fone).CNPJ)
            Assert.Equal(ClienteDoFone(fone).ID, frm.GetClienteSelecionado.ID)
        End Using
    End Sub

    ''' <summary>The register's client list (its F6): the name filter and Enter on the row.</summary>
    <Fact>
    Public Sub ListaDeClientesFiltraPeloNomeEDevolveOEscolhido()
        Dim fone = "11" & NovoCelular()
        Dim nome = "CLIENTE LISTA " & fone
        Dim cliente As New Cliente With {.NomeFantasia = nome, .RazaoSocial = nome, .Fone = fone}
        cliente.ID = ControleFactory(Of Cliente).GetLocal.Inserir(cliente)
        Using frm As New frmBarSelecionarCliente
            Assert.Empty(Dialogos(Sub()
                                      frm.Show()
                                      frm.textFiltro.Text = "lista " & fone
                                  End Sub))
            Assert.Equal(1, frm.datagridClientes.Rows.Count)
            Tecla(frm.datagridClientes, Keys.Enter)
            Assert.Equal(DialogResult.OK, frm.DialogResult)
            Assert.Equal(cliente.ID, frm.Cliente.ID)
        End Using
    End Sub

End Class
