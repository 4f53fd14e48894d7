Imports System.Reflection
Imports Mireria.Configuracao
Imports Mireria.Configuracao.Enuns
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util
Imports CalraRio.Mireria
Imports CalraRio.Mireria.Utils.Pix
Imports CalraRio.Mireria.Utils.Vendas.VendaMais

''' <summary>
''' The closing screen's outside clients: the QueroBonus programme (customer by phone and PIN, coupon
''' chosen) over its in-memory stand-in, the AlrarelPay account chosen and a Pix charge paid, and the
''' VendaMais coupons checked against its stand-in server.
''' </summary>
Partial Public Class InicioTests

    Private Shared ReadOnly CampoMensagem As FieldInfo = GetType(Form).Assembly.GetType("System.Windows.Forms.MessageBox+MessageBoxForm").GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)

    ''' <summary>
    ''' Runs acao while a timer answers the windows it opens: message boxes get responder's answer to
    ''' their text (closed without one) and their texts are returned; other modal windows go to janela.
    ''' </summary>
    Private Shared Function Dialogos(acao As Action, Optional janela As Action(Of Form) = Nothing, Optional responder As Func(Of String, DialogResult) = Nothing) As List(Of String)
        Dim mensagens As New List(Of String)
        Using relogio As New Timer With {.Interval = 100}
            AddHandler relogio.Tick, Sub()
                                         For Each aberta In Application.OpenForms.Cast(Of Form)().ToList()
                                             If CampoMensagem.DeclaringType.IsInstanceOfType(aberta) Then
                                                 Dim texto = CStr(CampoMensagem.GetValue(aberta))
                                                 mensagens.Add(texto)
                                                 If responder Is Nothing Then aberta.Close() Else aberta.DialogResult = responder(texto)
                                             ElseIf aberta.Modal AndAlso janela IsNot Nothing Then
                                                 janela(aberta)
                                             End If
                                         Next
                                     End Sub
            relogio.Start()
            acao()
            Application.DoEvents()
        End Using
        Return mensagens
    End Function

    Private Shared ReadOnly Sorteio As New Random()

    ''' <summary>A CPF with its check digits right, of random digits.</summary>
    Private Shared Function NovoCpf() As String
        Dim d = Enumerable.Range(0, 9).Select(Function(i) Sorteio.Next(10)).ToList()
        For Each n In {9, 10}
            Dim soma = Enumerable.Range(0, n).Sum(Function(i) d(i) * (n + 1 - i))
            d.Add(If(soma Mod 11 < 2, 0, 11 - soma Mod 11))
        Next
        Return String.Concat(d)
    End Function

    ''' <summary>A mobile number of this run ("9" and a digit 1-9 first, as the screen requires).</summary>
    Private Shared Function NovoCelular() As String
        Return "9" & Sorteio.Next(1, 10) & Sorteio.Next(0, 10000000).ToString("0000000")
    End Function

    ''' <summary>A customer of the store with the phone and CPF, in the local database.</summary>
    Private Shared Function SentarCliente(ddd As String, fone As String, cpf As String) As Cliente
        Dim cliente As New Cliente With {.RazaoSocial = "CLIENTE QB " & fone, .NomeFantasia = "CLIENTE QB " & fone, .Fone = ddd & fone, .CNPJ = cpf, .TipoPessoa = "F"}
        cliente.ID = New ControleCliente(StringConexaoFactory.GetDefaultStringConnectionLocal).Inserir(cliente)
        Return cliente
    End Function

    ''' <summary>The click as the user's (the screens' BotaoSemFoco buttons take no focus, so PerformClick skips them).</summary>
    Private Shared Sub Clicar(botao As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(botao, {EventArgs.Empty})
    End Sub

    Private Shared Sub ClicarCelula(grade As DataGridView, coluna As Integer, linha As Integer)
        grade.CurrentCell = grade.Rows(linha).Cells(coluna)
        GetType(DataGridView).GetMethod("OnCellClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(grade, {New DataGridViewCellEventArgs(coluna, linha)})
    End Sub

    ''' <summary>Types the phone (step 1, which sends the PIN) and then pin (step 2, which lists the coupons).</summary>
    Private Shared Function AutenticarQueroBonus(frm As frmQueroBonusAutenticarCliente, ddd As String, fone As String, pin As Func(Of String), Optional cupomId As Integer? = Nothing) As List(Of String)
        Return Dialogos(Sub()
                            frm.Show()
                            frm.txtNumero.Text = ddd & fone
                            Clicar(frm.btnAvancar)
                            frm.txtNumero.Text = pin()
                            Clicar(frm.btnAvancar)
                        End Sub,
                        Sub(janela)
                            Dim cupons = TryCast(janela, frmQueroBonusSelecionarCupom)
                            If cupons Is Nothing OrElse Not cupons.Visible OrElse cupons.Tag IsNot Nothing Then Return
                            cupons.Tag = "respondida"
                            If cupomId.HasValue Then
                                Dim linha = cupons.dgCupons.Rows.Cast(Of DataGridViewRow)().FirstOrDefault(Function(r) CStr(r.Cells("id").Value) = cupomId.ToString())
                                If linha IsNot Nothing Then ClicarCelula(cupons.dgCupons, 0, linha.Index)
                            End If
                            cupons.BeginInvoke(New Action(Sub() Clicar(cupons.btnAvancar)))
                        End Sub)
    End Function

    Private Shared Function UltimoPin(ddd As String, fone As String) As String
        Dim sms = AlrarelQueroBonus.Programa.Sms.Last(Function(s) s.Key = ddd & fone).Value
        Return sms.Substring(sms.Length - 6)
    End Function

    <Fact>
    Public Sub QueroBonusAutenticaOClientePeloPinEFicaComOCupomEscolhido()
        MireriaConfig.QueroBonus_VerificationCodeActive = True
        Dim ddd = "11", fone = NovoCelular(), cpf = NovoCpf()
        Dim local = SentarCliente(ddd, fone, cpf)
        Dim participante = AlrarelQueroBonus.Programa.AdicionarCliente("CLIENTE QB", cpf, ddd, fone)
        Dim cupom = AlrarelQueroBonus.Programa.AdicionarCupom(participante.Id.Value, 15, 50, Date.Today.AddDays(10))
        AlrarelQueroBonus.Programa.AdicionarCupom(participante.Id.Value, 40, 500, Date.Today.AddDays(10))
        Dim pedido As New Pedido With {.ValorTotal = 100D, .ValorSubTotal = 100D}

        Using frm As New frmQueroBonusAutenticarCliente(pedido)
            Dim avisos = AutenticarQueroBonus(frm, ddd, fone, Function() UltimoPin(ddd, fone), cupom.Id)

            Assert.Empty(avisos)
            Assert.Equal(DialogResult.OK, frm.DialogResult)
            Assert.Equal(participante.Id, frm.GetClienteQueroBonus.Id)
            Assert.Equal(local.ID, frm.GetClienteSelecionado.ID)
            Assert.Equal(cupom.Id, frm.GetCupomSelecionado.Id)
            Assert.Equal(UltimoPin(ddd, fone), frm.GetCupomSelecionado.Code)
            Assert.Equal(UltimoPin(ddd, fone), frm.GetCodigo)
        End Using
    End Sub

    <Fact>
    Public Sub QueroBonusRecusaPinErradoECpfJaCadastradoComOutroCelular()
        MireriaConfig.QueroBonus_VerificationCodeActive = True
        Dim ddd = "21", fone = NovoCelular(), cpf = NovoCpf()
        SentarCliente(ddd, fone, cpf)
        AlrarelQueroBonus.Programa.AdicionarCliente("CLIENTE QB", cpf, ddd, fone)
        Using frm As New frmQueroBonusAutenticarCliente(New Pedido With {.ValorTotal = 10D, .ValorSubTotal = 10D})
            Dim avisos = AutenticarQueroBonus(frm, ddd, fone, Function() If(UltimoPin(ddd, fone) = "000000", "111111", "000000"))
            Assert.Equal({"Não foi possível carregar os cupons! O Código informado é inválido!"}, avisos)
            Assert.Null(frm.GetCupomSelecionado)
            Assert.NotEqual(DialogResult.OK, frm.DialogResult)
        End Using

        ' The store's customer has another phone than the programme's customer of the same CPF.
        Dim outro = NovoCelular()
        SentarCliente(ddd, outro, cpf)
        Using frm As New frmQueroBonusAutenticarCliente(New Pedido With {.ValorTotal = 10D, .ValorSubTotal = 10D})
            Dim avisos = Dialogos(Sub()
                                      frm.Show()
                                      frm.txtNumero.Text = ddd & outro
                                      Clicar(frm.btnAvancar)
                                  End Sub)
            Assert.Equal({"O CPF está cadastrado com outro celular, favor verificar o cadastro no QueroBonus!"}, avisos)
            Assert.Null(frm.GetClienteQueroBonus)
            Assert.DoesNotContain(AlrarelQueroBonus.Programa.Sms, Function(s) s.Key = ddd & outro)
        End Using
    End Sub

    <Fact>
    Public Sub PixContaEscolhidaRecebeACobrancaQueOClientePaga()
        Dim contaA = AlrarelPay.Api.Conta.AdicionarConta("BANCO A " & Guid.NewGuid().ToString("N").Substring(0, 6), "INSTITUICAO A")
        Dim contaB = AlrarelPay.Api.Conta.AdicionarConta("BANCO B " & Guid.NewGuid().ToString("N").Substring(0, 6), "INSTITUICAO B")
        MireriaConfig.Pix_ContasBancarias = ""
        MireriaConfig.Pix_ContaPrincipalId = contaA.Id
        MireriaConfig.Pix_ContaPrincipalBankName = contaA.BankName
        MireriaConfig.Pix_ContaPrincipalInstitutionName = contaA.InstitutionName

        Using frm As New frmPixContasBancarias("SUPERVISOR")
            Dim avisos = Dialogos(Sub()
                                      frm.Show()
                                      Assert.Equal(contaA.Id, CStr(frm.cbConta.SelectedValue))
                                      Clicar(frm.btnBuscarContas)
                                      frm.cbConta.SelectedValue = contaB.Id
                                      Clicar(frm.btnSalvar)
                                  End Sub, responder:=Function(texto) DialogResult.Yes)
            Assert.Equal({"A conta principal do Alrarelpay será alterada! Tem certeza?"}, avisos)
            Assert.Equal(DialogResult.Yes, frm.DialogResult)
        End Using
        Assert.Equal(contaB.Id, MireriaConfig.Pix_ContaPrincipalId)
        Assert.Equal(contaB.BankName, MireriaConfig.Pix_ContaPrincipalBankName)
        Assert.Equal("INSTITUICAO B", MireriaConfig.Pix_ContaPrincipalInstitutionName)
        Dim salvas = Newtonsoft.Json.JsonConvert.DeserializeObject(Of List(Of PixBank))(MireriaConfig.Pix_ContasBancarias)
        Assert.Contains(salvas, Function(c) c.Id = contaA.Id)

        ' The sale's Pix payment: the customer pays only after the cashier's first "paid".
        Dim paga As AlrarelPay.Api.Model.PixTransaction = Nothing
        Dim perguntas = 0
        Dim cobrancaAvisos = Dialogos(Sub() paga = PixUtils.GetInstancia().ReceberPagamento(25.5D, "VENDA 1"),
                                      responder:=Function(texto)
                                         If Not texto.StartsWith("Cobrança Pix") Then Return DialogResult.OK
                                         perguntas += 1
                                         If perguntas = 2 Then AlrarelPay.Api.Conta.Pagar(IdDaCobranca(texto))
                                         Return DialogResult.Yes
                                     End Function)
        Assert.Equal(3, cobrancaAvisos.Count)
        Assert.Equal("O pagamento Pix ainda não foi confirmado.", cobrancaAvisos(1))
        Assert.Equal(AlrarelPay.Api.Model.PixTransactionStatus.Approved, paga.Status)
        Assert.Equal(contaB.Id, paga.BankAccountId)
        Assert.Equal(25.5, paga.Amount)
        Assert.Contains(contaB.BankName, paga.Receipt)
    End Sub

    Private Shared Function IdDaCobranca(texto As String) As Integer
        Return CInt(Text.RegularExpressions.Regex.Match(texto, "tx=(\d+)").Groups(1).Value)
    End Function

    <Fact>
    Public Sub PixDesistidaCancelaAPagaEstornaEContaQueNaoExisteERecusada()
        Dim conta = AlrarelPay.Api.Conta.AdicionarConta("BANCO C", "INSTITUICAO C")
        MireriaConfig.Pix_ContaPrincipalId = conta.Id
        ' The cashier gives up waiting: the charge is cancelled.
        Dim desistida As AlrarelPay.Api.Model.PixTransaction = Nothing
        Dim cobranca = 0
        Dialogos(Sub() desistida = PixUtils.GetInstancia().ReceberPagamento(10D, "VENDA 2"),
                 responder:=Function(texto)
                                cobranca = IdDaCobranca(texto)
                                Return DialogResult.No
                            End Function)
        Assert.Null(desistida)
        Assert.Equal(AlrarelPay.Api.Model.PixTransactionStatus.Canceled, AlrarelPay.Api.Conta.Consultar(cobranca).Status)
        Dim paga = PixUtils.GetInstancia().GerarTransacao(12, "VENDA 3")
        AlrarelPay.Api.Conta.Pagar(paga.Id.Value)
        Assert.Equal(AlrarelPay.Api.Model.PixTransactionStatus.Refunded, PixUtils.GetInstancia().IniciarCancelamentoTransacao(paga.Id.Value, 12, "DESISTIU").Status)

        MireriaConfig.Pix_ContaPrincipalId = "conta-que-nao-existe"
        Dim erro = Assert.Throws(Of AlrarelPay.Api.Client.ApiException)(Sub() PixUtils.GetInstancia().GerarTransacao(10, "VENDA 4"))
        Assert.Equal("404 - NotFound | Bank account not found", PixUtils.ApiExeceptionComoString(erro.ErrorContent, erro.ErrorCode))
    End Sub

    ''' <summary>The VendaMais stand-in on a free port with two coupons of the company 77, and the settings pointing at it.</summary>
    Private Shared Function ServidorVendaMais() As VendaMais.ServidorVendaMais
        Dim dados = IO.Path.Combine(IO.Path.GetTempPath(), "vendamais-" & Guid.NewGuid().ToString("N") & ".json")
        IO.File.WriteAllText(dados, "{""empresas"": [""77""], ""cupons"": [" &
            "{""code"": ""DEZ"", ""company_id"": ""77"", ""discount_type"": ""percentage"", ""discount_value"": 10, ""min_order_value"": 0, ""expires_at"": ""2099-12-31""}," &
            "{""code"": ""CINCO"", ""company_id"": ""77"", ""discount_type"": ""value"", ""discount_value"": 5, ""min_order_value"": 50, ""expires_at"": ""2099-12-31""}]}")
        Dim servidor As New VendaMais.ServidorVendaMais(StandInHttp.Portas.Livre(), dados)
        servidor.Start()
        MireriaConfig.CupomDescontoVendaMais_Url = servidor.Url
        MireriaConfig.vendamais_company_id = "77"
        Return servidor
    End Function

    Private Shared Function AplicarCupomVendaMais(frm As frmVendaMaisCupomDesconto, codigo As String) As List(Of String)
        Return Dialogos(Sub()
                            frm.Show()
                            frm.txtCodigo.Text = codigo
                            Clicar(frm.btnAplicarOuRemoverCupom)
                        End Sub)
    End Function

    <Fact>
    Public Sub VendaMaisAplicaOCupomValidoERecusaOAbaixoDoMinimo()
        Using servidor = ServidorVendaMais()
            Using frm As New frmVendaMaisCupomDesconto("5", 40, False, Nothing, TipoDesconto.NONE, 0, Nothing)
                Assert.Empty(AplicarCupomVendaMais(frm, "DEZ"))
                Assert.Equal(10.0, frm.mDescontoCupom)
                Assert.Equal(TipoDesconto.PERCENTAGE, frm.mTipoDesconto)
                Assert.Equal("DEZ", frm.mCodigoCupom)
                Clicar(frm.btnAvancar)
                Assert.Equal(DialogResult.OK, frm.DialogResult)
            End Using

            Using frm As New frmVendaMaisCupomDesconto("5", 40, False, Nothing, TipoDesconto.NONE, 0, Nothing)
                Assert.Equal({"O valor mínimo do pedido para este cupom é R$ 50,00."}, AplicarCupomVendaMais(frm, "CINCO"))
                Assert.Equal(0.0, frm.mDescontoCupom)
                Assert.True(frm.txtCodigo.Enabled)
                Assert.Equal("Aplicar Cupom", frm.btnAplicarOuRemoverCupom.Text)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub VendaMaisForaDoArOuEmpresaRecusadaNaoAplicaCupom()
        Using fechada As New StandInHttp.PortaFechada()
            MireriaConfig.CupomDescontoVendaMais_Url = fechada.Url
            Using frm As New frmVendaMaisCupomDesconto("5", 40, False, Nothing, TipoDesconto.NONE, 0, Nothing)
                Assert.Empty(AplicarCupomVendaMais(frm, "DEZ"))
                Assert.Equal("Aplicar Cupom", frm.btnAplicarOuRemoverCupom.Text)
            End Using
        End Using
        Using servidor = ServidorVendaMais()
            MireriaConfig.vendamais_company_id = "78"
            Using frm As New frmVendaMaisCupomDesconto("5", 40, False, Nothing, TipoDesconto.NONE, 0, Nothing)
                Assert.Empty(AplicarCupomVendaMais(frm, "DEZ"))
                Assert.Equal(0.0, frm.mDescontoCupom)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub VendaMaisRemoverCupomResgatadoEstornaOResgate()
        Using servidor = ServidorVendaMais()
            Assert.True(VendasMaisUtil.GetToken())
            Dim resgate = Newtonsoft.Json.Linq.JToken.Parse(VendasMaisUtil.ResgatarCupom("DEZ", 40, "5").Data)("id").ToString()
            Using frm As New frmVendaMaisCupomDesconto("5", 40, False, "DEZ", TipoDesconto.PERCENTAGE, 10, resgate)
                Assert.Empty(Dialogos(Sub()
                                          frm.Show()
                                          Clicar(frm.btnAplicarOuRemoverCupom)
                                      End Sub))
                Assert.True(frm.mCupomEstornado)
                Assert.Equal("", frm.mCodigoCupom)
                ' Another coupon applied after the reversal is the one confirmed.
                Assert.Empty(AplicarCupomVendaMais(frm, "DEZ"))
                Clicar(frm.btnAvancar)
                Assert.Equal(DialogResult.OK, frm.DialogResult)
                Assert.Equal("DEZ", frm.mCodigoCupom)
            End Using
            Assert.Empty(servidor.Resgates)

            ' A redemption the service no longer holds: its error is shown and nothing counts as reversed.
            Using frm As New frmVendaMaisCupomDesconto("5", 40, False, "DEZ", TipoDesconto.PERCENTAGE, 10, resgate)
                Assert.Equal({"Resgate não encontrado."}, Dialogos(Sub()
                                                                       frm.Show()
                                                                       Clicar(frm.btnAplicarOuRemoverCupom)
                                                                   End Sub))
                Assert.False(frm.mCupomEstornado)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub QueroBonusPeloCpfDaACadaClienteSoOsSeusTelefones()
        Dim ddd = "31", fone = NovoCelular(), cpf = NovoCpf()
        SentarCliente(ddd, NovoCelular(), cpf)
        SentarCliente(ddd, NovoCelular(), cpf)
        Using frm As New frmQueroBonusAutenticarCliente(New Pedido With {.ValorTotal = 10D, .ValorSubTotal = 10D})
            Dim achado = CType(GetType(frmQueroBonusAutenticarCliente).GetMethod("BuscarClientePeloCnpj", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, {cpf, ddd, fone}), Cliente)
            Assert.All(achado.TelefonesContatos, Sub(t) Assert.Equal(achado.ID, t.CodigoCliente))
        End Using
    End Sub

End Class
