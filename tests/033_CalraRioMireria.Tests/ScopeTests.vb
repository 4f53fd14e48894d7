Imports System.IO
Imports Mireria.Configuracao

''' <summary>
''' The counter sale from the main window's F1 paid by card through Scope, the interactive TEF the
''' settings choose (TEF_InterativoTipo SCOPE): TEF.Util completes the store's section of scope.ini,
''' shipped beside the program, and the card goes to the Scope client's stand-in (stubs/Scope, the
''' pin-pad card in SCOPE_CARTAO), typed through its window (frmInterativoScope).
''' </summary>
Partial Public Class InicioTests

    <Fact>
    Public Sub VendaDoPrincipalNoScopeRecusaOCartaoInvalidoESalvaComOBom()
        PrepararVenda()
        Dim impresso = PrepararCaixa()
        PrepararTef()
        MireriaConfig.TEF_InterativoTipo = "SCOPE"
        MireriaConfig.SCOPE_CodigoEmpresa = "0001"
        MireriaConfig.SCOPE_CodigoLoja = "0001"
        MireriaConfig.SCOPE_CodigoTerminal = "001"
        Environment.SetEnvironmentVariable("SCOPE_CARTAO", "4111111111111112")
        Dim cafe = SentarMercadoria(10.5D)
        Dim aberta As Boolean
        Dim mensagens As List(Of String) = Nothing
        ' Credit, one instalment; the refused card's window is left (F4) once it shows the refusal.
        Dim operador = Digitar({"1", "1"}, Sub(janela)
                                                If Controle(Of Label)(janela, "lbMensagemOperador").Text = "TRANSACAO NEGADA" Then Terminal.Sair(janela)
                                            End Sub)
        Try
            ComJanelas(Function() VenderPeloPrincipal(cafe, mensagens, outra:=SentarMercadoria(4D), fechar:=Sub(fechamento)
                                                                                                         Pagar(fechamento, "_txtTEF", "25,00")
                                                                                                         Teclar(fechamento, Keys.F9)
                                                                                                         aberta = fechamento.Visible AndAlso fechamento.btnFinalizar.Enabled AndAlso VendaDoProduto(cafe) Is Nothing
                                                                                                         ' The good card (the stand-in's default) on the next F9.
                                                                                                         Environment.SetEnvironmentVariable("SCOPE_CARTAO", Nothing)
                                                                                                         operador = Digitar({"1", "1"})
                                                                                                         Teclar(fechamento, Keys.F9)
                                                                                                     End Sub), Sub(janela) operador(janela))
        Finally
            Environment.SetEnvironmentVariable("SCOPE_CARTAO", Nothing)
            DesligarTef()
        End Try

        Assert.True(aberta)
        Assert.Matches("^\s*Transação não aprovada\.\s+Aviso$", Assert.Single(mensagens))
        Dim cartao = PagamentosSalvos(VendaDoProduto(cafe)).Single()
        Assert.Equal("CARTÃO", cartao("Descricao"))
        Assert.Equal(25D, CDec(cartao("ValorPago")))
        Assert.Equal("VISA", cartao("NomeCartao"))
        Dim texto = File.ReadAllText(impresso)
        Assert.Matches("CUPOM FECHADO COO=\d{6} CCF=\d{6} TOTAL=25\.00 PAGO=25\.00", texto)
        ' The approved sale's receipt, with its control number (the transaction's NSU).
        Assert.Matches("VALOR R\$ 25,00 1X\s+LINHA CONTROLE: \d{10}", texto)
    End Sub

End Class
