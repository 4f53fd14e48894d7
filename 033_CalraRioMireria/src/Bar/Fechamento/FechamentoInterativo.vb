Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util
Imports CalraRio.Mireria.Util

Namespace Bar.Fechamento

    ''' <summary>
    ''' A table's bill closed and paid on a payment terminal (the Bluetooth PG Wi-Fi one or the web
    ''' NTK one that TEF.Util.GetTEFApi gives): the check printed there when asked, the balance (the
    ''' table's items less its advances) paid in cash or card on the terminal, the sale saved (its
    ''' NFC-e issued when NFC-e is on) in the name of the closing operator, and the table gone. While
    ''' it runs the table is listed in TEF.Util.FechamentoMesasSolicitados (frmStatusFechamento).
    ''' </summary>
    Public Class FechamentoInterativo

        Private Const STATUS_EM_EXECUCAO As String = "Em Execucao"

        Public mDispositivoSelecionado As Integer = -1
        Public mImprimirConferencia As Boolean = True
        Public mOperadorFechamento As Vendedor

        Private mTEFApi As Object = TEF.Util.GetTEFApi()

        ''' <summary>True once the table is paid and its sale saved; False when the payment was cancelled or the NFC-e not issued.</summary>
        Public Function SolicitarFechamentoMesa(mesa As Mesa) As Boolean
            Dim operacao As New TEF.Util.Operacao With {.ID = mesa.ID, .Status = STATUS_EM_EXECUCAO}
            TEF.Util.FechamentoMesasSolicitados.Add(operacao)
            Try
                If mImprimirConferencia Then ImprimirConferencia(mesa)

                Dim pedido = Conversao.MesaToPedido(mesa, Sessao.EmpresaLogada, Nothing, True, True, 0)
                Bar.Util.Util_RotinasBar.CompletarItensPedido(pedido)
                ' The conversion leaves the sale's sums at 0: the items' (the service fee in them), the discount apart.
                pedido.ValorProd = pedido.Itens.Sum(Function(i) i.Quantidade * i.Preco) : pedido.ValorSubTotal = pedido.ValorProd : pedido.ValorTotal = pedido.ValorProd
                pedido.Chave = Guid.NewGuid.ToString()
                pedido.LojaOrigem = Sessao.EmpresaLogada.Nome
                pedido.Pagamentos = GetControleMesaAdiantamento().BuscarByWhere($"PedidoID={mesa.ID} AND Cancelado=0").Select(AddressOf AdiantamentoToPagamento).ToList()

                If Not mTEFApi.SolicitarFinalizacao(mDispositivoSelecionado, pedido) Then Return False

                Dim operador = If(mOperadorFechamento, Sessao.VendedorLogado)
                pedido.UsuarioCaixaCod = operador.ID
                pedido.UsuarioCaixa = operador.Nome
                For Each pagamento In pedido.Pagamentos
                    pagamento.Tag = ControleFactory(Of FormaPagamento).GetLocal().BuscarByField("Descricao", pagamento.Descricao).FirstOrDefault()
                Next

                If MireriaConfig.NFCe_Ativado AndAlso Not New Utils.NFCeWrapper(pedido, Sessao.EmpresaLogada, mesa).Enviar() Then
                    mTEFApi.MostrarMensagemDisplay(mDispositivoSelecionado, $"Nao foi possivel{vbCr}emitir a NFCe.{vbCr}Feche no caixa.")
                    Return False
                End If

                Servicos.SalvarVendaTask.GetInstance().SalvarVendaBancoDados(pedido, Enuns.TipoLocal.Local, MireriaConfig.ServidorTipo = Enuns.TipoServidor.BriveVo)
                Servicos.SalvarVendaTask.GetInstance().BaixarEstoque(Enuns.TipoLocal.Local, pedido.Itens)

                GetControleMesaAdiantamento().Deletar($"PedidoID={mesa.ID}")
                Call New DataManager.Controle.ControleMesaItem(GetConexaoMesas()).Deletar($"IDMesa={mesa.ID}")
                GetControleMesa().Deletar($"ID={mesa.ID}")

                mTEFApi.MostrarMensagemDisplay(mDispositivoSelecionado, "Finalizado")
                Return True
            Finally
                TEF.Util.FechamentoMesasSolicitados.Remove(operacao)
            End Try
        End Function

        ''' <summary>The table's check on the terminal's printer, 40 columns wide.</summary>
        Private Sub ImprimirConferencia(mesa As Mesa)
            Dim conferencia As New Impressao.ConferenciaMesa(mesa) With {.QuantidadeCaracteres = 40}
            If TypeOf mTEFApi Is Web.Core Then
                Dim linhas = conferencia.GetCabecalho.Select(Function(l) l.Texto).Concat(conferencia.GetImpressao.Select(Function(l) l.Texto)).ToList()
                mTEFApi.ImprimirDocumento(New Global.Mireria.Api.TEF.Modelo.TerminalInfo With {.TerminalId = mDispositivoSelecionado}, linhas, 0)
            Else
                mTEFApi.ImprimirDocumento(mDispositivoSelecionado, conferencia.GetImpressao, conferencia.GetCabecalho)
            End If
        End Sub

        ''' <summary>An advance already paid on the table, as a payment of its sale.</summary>
        Private Function AdiantamentoToPagamento(adiantamento As MesaAdiantamento) As Pagamento
            Return New Pagamento With {.DataVenda = adiantamento.DataVenda, .Descricao = adiantamento.Descricao, .NomeCartao = adiantamento.NomeCartao,
                .NumeroDocumento = adiantamento.NumeroDocumento, .NumeroParcelas = adiantamento.NumeroParcelas, .Rede = adiantamento.Rede,
                .TpIntegra = adiantamento.TpIntegra, .ValorDigitado = adiantamento.ValorDigitado, .ValorPago = adiantamento.ValorPago, .Vencimento = adiantamento.Vencimento}
        End Function

        Private Function GetConexaoMesas() As String
            Return StringConexaoFactory.GetStringConexao(MireriaConfig.BAR_TipoBanco, Enuns.TipoLocal.Bar)
        End Function

        Private Function GetControleMesa() As DataManager.Controle.ControleMesa
            Return New DataManager.Controle.ControleMesa(GetConexaoMesas()) With {.Servidor = MireriaConfig.BAR_TipoBanco, .Local = Enuns.TipoLocal.Bar}
        End Function

        Private Function GetControleMesaAdiantamento() As DataManager.Controle.ControleMesaAdiantamento
            Return New DataManager.Controle.ControleMesaAdiantamento(GetConexaoMesas())
        End Function

    End Class

End Namespace
