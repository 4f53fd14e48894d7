' Cancels a fiscal coupon sale and handles related point-of-sale tasks for PAFCore.
' CancelarCupomFiscal first tries to mark an offline pre-sale record as cancelled. If there is
' none, it finds or builds the matching Pedido on the remote server when that server answers, or
' on the local store otherwise. It then flags and saves that Pedido, returns item quantities to
' stock when online, and writes the cancellation to the audit trail. EmitirCancelarPreVenda prints
' and then cancels coupons for older unbilled sales, recording the coupon numbers through
' AtualizarVendaDav. The remaining helpers write text files, map a payment description to its ECF
' name, and pick the sale date.
Imports CalraRio.Mireria.Fiscal
Imports CalraRio.Mireria.Servicos
Imports Mireria.Configuracao
Imports Mireria.Configuracao.Enuns
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Driver
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.ModeloPAF
Imports Mireria.DataManager.Util

Namespace Util
Partial Public Class PAFCore

#Region "Propriedades"

    ''' <summary>
    ''' Rebuilt against the remote connection on each CancelarCupomFiscal call; here it is used only
    ''' to test whether the server is reachable.
    ''' </summary>
    Private mDriver As Driver(Of Object)

#End Region

#Region "Métodos Públicos"

    Public Sub CancelarCupomFiscal(CCF As String, CCFCancelamento As String, UsuarioCancelamento As String)
        ' In NFC-e, SAT or MEI mode no order is searched or saved; only the audit for whatever
        ' PedidoCancelamentoAuditoria already holds is written, and nothing is logged when it is
        ' empty.
        If MireriaConfig.NFCe_Ativado Or MireriaConfig.SAT_Ativado Or MireriaConfig.MEI_Ativado Then
            LancarAuditoriaCancelamento(Nothing)
            Exit Sub
        End If
        mDriver = New Driver(Of Object)(StringConexaoFactory.GetDefaultStringConnectionRemoto)
        ' A matching offline pre-sale record takes over the whole cancellation, so no Pedido is
        ' changed and no audit line is written in that case.
        If PrevendaOFFLineCancelada(CCF, CCFCancelamento) Then

            Exit Sub
        End If
        Dim StringConexao As String
        Dim ControlePedido As ControlePedido
        Dim Online As Boolean
        ' The data source is chosen once here, and the same connection string is reused below to
        ' load items, so the order and its items come from the same store.
        If mDriver.TestarServidorOnline Then
            ControlePedido = New ControlePedido(StringConexaoFactory.GetDefaultStringConnectionRemoto)
            StringConexao = StringConexaoFactory.GetDefaultStringConnectionRemoto
            Online = True
        Else
            ControlePedido = New ControlePedido(StringConexaoFactory.GetDefaultStringConnectionLocal)
            StringConexao = StringConexaoFactory.GetDefaultStringConnectionLocal
            Online = False
        End If
        ' CCFCancelamento must be numeric, or CInt throws before anything is saved.
        Dim numerocupom As Long = CInt(CCFCancelamento)
        Dim where As String
        If MireriaConfig.NFCe_Ativado Or MireriaConfig.SAT_Ativado Then
            where = $"{NameOf(Pedido.numerocupomfiscal)}='{numerocupom}' AND {NameOf(Pedido.SerieECF)}='{ECF.GetInstancia.NumeroFabricacao}' AND {NameOf(Pedido.lojaorigem)}='{Sessao.VendedorLogado.Loja}'"
        Else
            ' The coupon number is zero-padded to six digits, so "42" is compared as '000042'; the
            ' other branch compares the number unpadded.
            where = $"{NameOf(Pedido.numerocupomfiscal)}='{numerocupom.ToString("000000")}' AND {NameOf(Pedido.SerieECF)}='{MireriaConfig.PAF_ECF_NumeroFabricacao}' AND {NameOf(Pedido.lojaorigem)}='{Sessao.VendedorLogado.Loja}'"
        End If

        Dim pedidos = ControlePedido.BuscarByWhereComDependencias(where, False)
        Dim pedidoCancelado As Pedido = Nothing
        ' With no stored order, a minimal withdrawn-sale record is built from the session seller
        ' and ECF state so the cancellation still leaves a row. It has no items, so the stock step
        ' and the per-item audit skip it.
        If pedidos.Count = 0 Then
            pedidoCancelado = New Pedido
            Dim dataVenda = GetDataVenda()
            pedidoCancelado.DataVenda = CDate(dataVenda.ToString("dd/MM/yyyy"))
            pedidoCancelado.HoraVenda = CDate(dataVenda.ToString("dd/MM/yyyy HH:mm:ss"))
            pedidoCancelado.ClienteID = 1
            pedidoCancelado.NumeroCupomFiscal = ECF.GetInstancia.NumeroCupom
            pedidoCancelado.LojaOrigem = Sessao.VendedorLogado.Loja
            pedidoCancelado.Setor = "VENDAS"
            pedidoCancelado.SerieECF = ECF.GetInstancia.NumeroFabricacao
            pedidoCancelado.Lacrar = True
            pedidoCancelado.Vendedor = Sessao.VendedorLogado
            pedidoCancelado.VendedorID = Sessao.VendedorLogado.ID
            pedidoCancelado.Mensagem = "DESISTÊNCIA DE VENDA"
            pedidoCancelado.DataFatura = CDate(ECF.GetInstancia.DataMovimento.ToString("dd/MM/yyyy"))
            pedidoCancelado.Turno = Sessao.VendedorLogado.Turno
            pedidoCancelado.IntegracaoCaixaId = Sessao.VendedorLogado.IntegracaoCaixaId
            pedidoCancelado.NumeroCooCancelado = ECF.GetInstancia.NumeroUltimoCF
            pedidoCancelado.CancelamentoUsuario = UsuarioCancelamento
        End If
        ' When several orders match, only the first is cancelled. Its items are loaded by order id
        ' from the same connection chosen above.
        If pedidos.Count >= 1 Then
            pedidoCancelado = pedidos(0)
            Dim controlePedidoItem = New ControlePedidoItem(StringConexao) With {.Servidor = MireriaConfig.ServidorTipo}
            pedidoCancelado.Itens = controlePedidoItem.BuscarByField($"{NameOf(PedidoItem.pedidoid)}", pedidoCancelado.ID)
        End If
        ' These fields are set for both found and new orders; for a new order, the
        ' NumeroCooCancelado taken from the ECF above is overwritten here with CCFCancelamento.
        pedidoCancelado.cancelado = True
        pedidoCancelado.NumeroCooCancelado = CCFCancelamento
        pedidoCancelado.CancelamentoUsuario = UsuarioCancelamento
        pedidoCancelado.CancelamentoDataHora = CDate(DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss"))

        ' ID 0 marks the freshly built record, so it is inserted; a loaded order is updated in
        ' place.
        If pedidoCancelado.ID = 0 Then
            ControlePedido.Inserir(pedidoCancelado, False)
        Else
            ControlePedido.Atualizar(pedidoCancelado)
        End If
        If pedidoCancelado.Itens IsNot Nothing AndAlso pedidoCancelado.Itens.Count > 0 Then
            Dim mercadoriaAtualizar As New List(Of Mercadoria)
            Dim controleMercadoria = New ControleMercadoria(StringConexaoFactory.GetDefaultStringConnectionLocal) With {
                .Servidor = MireriaConfig.ServidorTipo, .Local = TipoLocal.Local
            }
            ' Stock is restored only when the remote server answered. Offline cancellations leave
            ' stock unchanged, and the local ControleMercadoria built above is replaced before it
            ' is used.
            If Online Then
                Try
                    controleMercadoria = New ControleMercadoria(StringConexaoFactory.GetDefaultStringConnectionRemoto)
                    For i = 0 To pedidoCancelado.Itens.Count - 1
                        ' Each item's quantity is added back to its goods record, so stock 10 with
                        ' an item quantity of 3 becomes 13.
                        Dim m = controleMercadoria.BuscarById(pedidoCancelado.Itens(i).MercadoriaID)
                        m.Estoque += CDbl(pedidoCancelado.Itens(i).Quantidade)
                        controleMercadoria.Atualizar(m)
                        mercadoriaAtualizar.Add(m)
                    Next

                    ' aqui estamos alterando as quantidades para negativo, pois estamos invertendo a baixa de estoque
                    Dim itensEstorno As List(Of PedidoItem) = CType(pedidoCancelado.Clone, Pedido).Itens
                    ' Each item on the cloned order has its quantity negated, so 3 becomes -3,
                    ' before the list goes to BaixarEstoque. The lambda's True result is
                    ' discarded; ForEach is used only for the side effect.
                    itensEstorno.ForEach(Function(f)
                                             f.Quantidade *= -1
                                             Return True
                                         End Function)
                    ' Any exception in this block is caught and ignored, so the audit still runs
                    ' even if stock updates stop partway through the items.
                    SalvarVendaTask.GetInstance.BaixarEstoque(TipoLocal.Online, itensEstorno)
                Catch ex1 As Exception
                End Try
            End If
        End If
        ' The audit runs last so that it records the final cancelled state and the cancelling
        ' user.
        Me.LancarAuditoriaCancelamento(pedidoCancelado)
    End Sub

    ''' <summary>
    ''' Uses PedidoCancelamentoAuditoria if it is already set, otherwise a clone of the given order.
    ''' The field is cleared at the end, so each call consumes it.
    ''' </summary>
    Private Sub LancarAuditoriaCancelamento(pedido As Pedido)
        If PedidoCancelamentoAuditoria Is Nothing Then
            If pedido Is Nothing Then
                Exit Sub
            Else
                PedidoCancelamentoAuditoria = pedido.Clone()
            End If
        End If
        Dim nomeFantasia As String
        ' A missing client and a missing trade name both fall back to "CONSUMIDOR".
        If PedidoCancelamentoAuditoria.Cliente IsNot Nothing Then
            If PedidoCancelamentoAuditoria.Cliente.NomeFantasia Is Nothing Then
                nomeFantasia = "CONSUMIDOR"
            Else
                nomeFantasia = PedidoCancelamentoAuditoria.Cliente.NomeFantasia
            End If
        Else
            nomeFantasia = "CONSUMIDOR"
        End If
        ' ID 0 leaves the sale number blank, and the total is formatted to two decimals, so 12.5
        ' prints as 12.50.
        Dim text As String = $"Cancelou a Venda {IIf(PedidoCancelamentoAuditoria.ID > 0, PedidoCancelamentoAuditoria.ID, String.Empty)}, Nome do Cliente {nomeFantasia} - Valor total: {PedidoCancelamentoAuditoria.ValorTotal.ToString("0.00")}"
        Dim vendedor As String = Sessao.VendedorLogado.Nome
        ' When the order records a cancelling user, that name replaces the logged-in seller as the
        ' author of the audit entry.
        If Not String.IsNullOrEmpty(PedidoCancelamentoAuditoria.CancelamentoUsuario) Then
            vendedor = PedidoCancelamentoAuditoria.CancelamentoUsuario
        End If
        Dim logado As Boolean = False
        ' One audit line is written per item, each repeating the sale text; an order with no items
        ' gets a single line.
        If PedidoCancelamentoAuditoria.Itens IsNot Nothing Then
            If PedidoCancelamentoAuditoria.Itens.Count > 0 Then
                logado = True
                For Each item In PedidoCancelamentoAuditoria.Itens
                    Dim textoItem As String =
                            $" Item código {item.MercadoriaID} {item.DescricaoItem} Quantidade{item.Quantidade} Preço {item.Preco.ToString("0.00")}"
                    Auditoria.Lancar(text & textoItem, vendedor)
                Next
            End If
        End If
        If Not logado Then
            Auditoria.Lancar(text, vendedor)
        End If

        PedidoCancelamentoAuditoria = Nothing
    End Sub

    ''' <summary>
    ''' Método para verificar se existe prevenda off line igual a ultima emitida para cancelar 
    ''' </summary>
    Private Function PrevendaOFFLineCancelada(CCF As String, CCFCancelamento As String) As Boolean
        ' Reads only the local store, whatever the state of the remote server.
        Dim stringConexao As String = StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, TipoLocal.Local)
        Dim ControleDadosCupom As New ControleDadosCupom(stringConexao) With {
            .Servidor = MireriaConfig.ServidorTipo,
            .Local = TipoLocal.Local
        }

        ' Matches TEFCV against the cancellation number padded to six digits, so "7" searches for
        ' '000007'; a non-numeric value makes CInt throw.
        Dim lista = ControleDadosCupom.BuscarByWhere($"TEFCV='{CInt(CCFCancelamento).ToString("000000")}'")
        If lista.Count > 0 Then
            ' Only the first match is changed. It receives the current ECF CCF, the logged-in user
            ' and the current time, and is then saved.
            lista.FirstOrDefault.Cancelado = True
            lista.FirstOrDefault.TEFCCF = ECF.GetInstancia.CCF
            lista.FirstOrDefault.CancelamentoUsuario = Sessao.VendedorLogado.Nome
            lista.FirstOrDefault.CancelamentoDataHora = CDate(DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss"))
            ControleDadosCupom.Atualizar(lista.FirstOrDefault)
            ' These two fields are set after Atualizar, so they change only the in-memory object.
            lista.FirstOrDefault.UsuarioCaixa = Sessao.VendedorLogado.Nome
            lista.FirstOrDefault.UsuarioCaixaCod = CStr(Sessao.VendedorLogado.ID)
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' For each older unbilled sale, opens a coupon, sells its valid items, closes with a cash
    ''' payment, stores the coupon numbers on the sale, then cancels the coupon.
    ''' </summary>
    Public Sub EmitirCancelarPreVenda()
        Try
            Dim mDriverCupons As New Driver(Of R01)(StringConexaoFactory.GetDefaultStringConnectionRemoto)
            Dim ControlePedido = New ControlePedido(StringConexaoFactory.GetDefaultStringConnectionRemoto) With {
                .Servidor = MireriaConfig.ServidorTipo
            }
            Dim listaPedidos As New List(Of Pedido)
            ' The Access check drives the date format: month/day/year inside # for Access,
            ' day/month/year inside quotes for other servers.
            Dim online As Boolean = MireriaConfig.ServidorTipo = TipoServidor.Access
            Dim dataAtual As String = If(online, DateTime.Now.Date.ToString("MM/dd/yyyy"), DateTime.Now.Date.ToString("dd/MM/yyyy"))
            ' Selects sales in the VENDAS sector that have no coupon number, are dated before
            ' today, have a client and a seller, are not billed and are not cancelled.
            Dim where As String = $"{NameOf(Pedido.setor)}='{"VENDAS"}' AND {NameOf(Pedido.numerocupomfiscal)}{" IS NULL"} AND {NameOf(Pedido.datavenda)}<({If(MireriaConfig.ServidorTipo = TipoServidor.Access, "#", "'")}{dataAtual}{If(MireriaConfig.ServidorTipo = TipoServidor.Access, "#", "'")}) AND {NameOf(Pedido.clienteid)} IS NOT NULL AND {NameOf(Pedido.vendedorid)} IS NOT NULL AND {NameOf(Pedido.DataFatura)} IS NULL AND {NameOf(Pedido.cancelado)}={"0"}"
            listaPedidos = ControlePedido.BuscarByWhereComDependencias(where, False)
            For Each item In listaPedidos
                ' Holds the id of the sale being processed, so after an exception it names the
                ' sale that was in progress.
                CodigoVendaErro = item.ID
                If item.Itens.Count > 0 Then
                    ' Only items that are not cancelled and have a positive quantity and price are
                    ' printed; a sale with none of them is skipped without opening a coupon.
                    Dim buscarPedidos = item.Itens.Where(
                        Function(f)
                            Return Not f.Cancelado And f.Quantidade > 0 And f.Preco > 0
                        End Function)
                    If buscarPedidos.ToList.Count > 0 Then
                        Dim Cliente = item.Cliente
                        ECF.GetInstancia.AbrirCupomFiscal(Cliente)
                        Dim SomaPrevenda As Decimal = 0
                        For Each i In item.Itens.Where(
                        Function(f)
                            Return Not f.Cancelado And f.Quantidade > 0 And f.Preco > 0
                        End Function).ToList
                            ECF.GetInstancia.VenderItem(i, False)
                            ' DescontoPercentual is used as a fraction: price 10, quantity 2 and
                            ' discount 0.1 add 18.
                            SomaPrevenda += (i.PrecoCupomFiscal * i.Quantidade * (1 - (i.DescontoPercentual)))
                        Next
                        ECF.GetInstancia.IniciarFechamento(item.DescontoValor, 0)
                        ' The payment and footer messages are written only when the sum is
                        ' positive; in both branches the sale is updated and the coupon is
                        ' cancelled.
                        If SomaPrevenda > 0 Then
                            ECF.GetInstancia.EfetuarPagamento("Dinheiro", SomaPrevenda)
                            Dim mensagens As New ArrayList
                            ' The footer carries Informacoes.MD5 and the sale id padded to ten
                            ' digits, so 123 prints as PV0000000123.
                            mensagens.Add(Informacoes.MD5 & vbCrLf & "PV" & item.ID.ToString("0000000000"))
                            If item.TemDav Then
                                mensagens.Add(vbCrLf & "DAV" & CStr(item.NumeroDav))
                            End If
                            ECF.GetInstancia.TerminarFechamento(mensagens)
                            ' The coupon numbers are read from the ECF before CancelarCupom, so
                            ' the sale records the coupon that was just closed.
                            Call Me.AtualizarVendaDav(item.ID, item.NumeroDav)
                            ECF.GetInstancia.CancelarCupom(False)
                        Else
                            Call Me.AtualizarVendaDav(item.ID, item.NumeroDav)
                            ECF.GetInstancia.CancelarCupom(False)
                        End If
                    End If
                End If

            Next
        Catch ex As Exception
            ' Tags the exception with the class and method name before rethrowing it.
            ex.Data.Add($"{Me.ToString}.{System.Reflection.MethodBase.GetCurrentMethod().Name}", $"{Me.ToString}.{System.Reflection.MethodBase.GetCurrentMethod().Name}")
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Writes the current ECF coupon number, CCF and serial to the sale row, then writes the CCF to
    ''' the budget row numbered numeroDav. Both commands use the remote connection.
    ''' </summary>
    Private Sub AtualizarVendaDav(codigoVenda As Long, ByRef numeroDav As Long)
        Dim Driver As New Driver(Of R01)(StringConexaoFactory.GetDefaultStringConnectionRemoto)
        Dim cmd = Driver.CreateCommand(TipoLocal.Online)
        cmd.CommandText = $"UPDATE [Cadastro de Vendas] SET [Cadastro de Vendas].TEFCV = '{ECF.GetInstancia().NumeroCupomFiscal}',  [Cadastro de Vendas].TEFCCF = '{ECF.GetInstancia().CCF}' , [Cadastro de Vendas].[serieecf]='{ECF.GetInstancia().NumeroFabricacao}' WHERE [Código da Venda]={codigoVenda};"
        Dim resultadoCliente = Driver.ExecuteNoQuery(cmd)
        cmd.CommandText = $"UPDATE Orçamento SET CCF = {ECF.GetInstancia().CCF} WHERE Numero={numeroDav};"
        resultadoCliente = Driver.ExecuteNoQuery(cmd)
    End Sub

    Public Shared Sub GravarArquivo(dados As String, arquivoDestino As String, append As Boolean)
        Try
            ' With append False the file is overwritten; with True one line is added to the end.
            Using writer As New System.IO.StreamWriter(arquivoDestino, append)
                writer.WriteLine(dados)
                writer.Close()
            End Using
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Returns the ECF name of the payment form whose description equals forma. It falls back to
    ''' forma when no form is found or its FormaECF is Nothing, and a Nothing input gives an empty
    ''' string.
    ''' </summary>
    Public Function AjustarNomeFormaPago(forma As String) As String
        Try
            If forma IsNot Nothing Then
                Dim stringConexao As String = StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, TipoLocal.Local)
                Dim ControleFormaPagamento As New ControleFormaPagamento(stringConexao) With {
                    .Servidor = MireriaConfig.ServidorTipo,
                    .Local = TipoLocal.Local
                }
                Dim formaBuscada As FormaPagamento = ControleFormaPagamento.BuscarByField(NameOf(FormaPagamento.Descricao), forma).FirstOrDefault
                Try
                    If formaBuscada IsNot Nothing Then
                        If formaBuscada.FormaECF Is Nothing Then
                            Return forma
                        Else
                            Return formaBuscada.FormaECF
                        End If
                    Else
                        Return forma
                    End If
                Catch ex As Exception
                    Return forma
                End Try
            Else
                Return String.Empty
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' With turn selection on, uses the opening date of the newest open register for this seller
    ''' and store. Otherwise, or when no register is open, it uses the ECF movement date, and the
    ''' current time if reading the ECF throws.
    ''' </summary>
    Private Function GetDataVenda() As DateTime
        Dim dataFatura As DateTime
        If MireriaConfig.Modulos_SelecionarTurno Then
            Dim listaCaixa = ControleFactory(Of CaixaRegistro).GetLocal.BuscarByWhere($"LojaOrigem='{Sessao.VendedorLogado.Loja}' AND OPERADOR={Sessao.VendedorLogado.ID} AND Fechado = 0")
            Dim caixa = listaCaixa.OrderByDescending(Function(f) f.DataAbertura).FirstOrDefault
            If caixa IsNot Nothing Then
                dataFatura = caixa.DataAbertura
            Else
                Try
                    dataFatura = ECF.GetInstancia.DataMovimento
                Catch ex As Exception
                    dataFatura = DateTime.Now
                End Try
            End If
        Else
            Try
                dataFatura = ECF.GetInstancia.DataMovimento
            Catch ex As Exception
                dataFatura = DateTime.Now
            End Try
        End If
        Return dataFatura
    End Function

#End Region

End Class
End Namespace
