' Wraps the BriveVo order API for listing pre-sales, loading one full sale, sending a sale or
' exchange, and unlocking a pre-sale, each through a fresh ApiManager and BriveVoProvider built
' from MireriaConfig. A loaded sale goes through local card lookups that fill each payment's card
' name, POS flag and integration type. Its card payments are then merged into summary CARTÃO
' entries. Sends are serialized through a shared lock, and any exception becomes a False result
' with the message kept on the order.
Option Compare Text

Imports DorvoTia.Lib.Core
Imports DorvoTia.Lib.Core.ApiProviders
Imports Mireria
Imports Mireria.Configuracao

Namespace BriveVo.Requests
Public Class ApiPedidos
    ''' <summary>
    ''' Shared by every EnviarPedido call, so only one order is sent at a time across threads.
    ''' </summary>
    Private Shared ReadOnly _locker As New Object()
    Public Shared Function GetPreVendas(Optional data_inicial As Date? = Nothing, Optional data_final As Date? = Nothing, Optional serie As String = Nothing, Optional faturada As Boolean? = Nothing, Optional cancelada As Boolean? = Nothing, Optional inutilizada As Boolean? = Nothing, Optional pendente As Boolean? = Nothing, Optional pre_venda_pdv As Boolean? = Nothing, Optional numero_nfce As String = Nothing, Optional venda_id As Integer? = Nothing, Optional caixa_funcoes_id As Integer? = Nothing, Optional integracao_delivery As Boolean? = Nothing, Optional entregador_id As Integer? = Nothing, Optional numero_pre_venda As String = Nothing, Optional numero_documento As Integer? = Nothing) As List(Of DataManager.Modelo.Pedido)

        Dim manager = DorvoTia.Lib.Core.ApiManager.Create()
        Dim provider As BriveVoProvider = manager.UseProvider(Of BriveVoProvider)(MireriaConfig.BRIVEVO_Config, MireriaConfig.BrivevoTimeout)
        ' Dates go out as yyyy-MM-dd strings and the page size comes from configuration; serie is
        ' passed after pre_venda_pdv, not in this method's parameter order.
        Dim pedidos As List(Of DataManager.Modelo.Pedido) = provider.Orders.GetOrders(Nothing, MireriaConfig.BRIVEVO_PerPagePedidos, TratamentoData(data_inicial), TratamentoData(data_final), faturada, cancelada, inutilizada, pendente, pre_venda_pdv, serie, numero_nfce, venda_id, caixa_funcoes_id, integracao_delivery, entregador_id, numero_pre_venda, numero_documento)

        Return pedidos
    End Function

    Public Shared Function GetVendaCompleta(id As Integer, Optional bloquear As Boolean = False) As DataManager.Modelo.Pedido
        Dim manager = DorvoTia.Lib.Core.ApiManager.Create()
        Dim provider As BriveVoProvider = manager.UseProvider(Of BriveVoProvider)(MireriaConfig.BRIVEVO_Config, MireriaConfig.BrivevoTimeout)
        Dim erro As String
        Dim pedido As DataManager.Modelo.Pedido = provider.Orders.GetFullOrder(id, erro, bloquear)

        ' When no order comes back, the error text left by GetFullOrder decides the outcome: a
        ' lock message becomes a hint to unlock the sale in the back office, other text is
        ' rethrown, and no text gives Nothing.
        If IsNothing(pedido) Then
            If Not String.IsNullOrEmpty(erro) Then
                If erro.Contains("desbloquear manualmente") Then
                    Throw New Exception(String.Format("O pedido {0} foi carregado em outro PDV. Acesse a listagem de vendas do retaguarda, localize o pedido {1} e no menu Ações, clique em 'Desbloquear Venda'", id, id))
                Else
                    Throw New Exception(erro)
                End If
            Else
                Return Nothing
            End If
        End If

        ' The card name must be filled before PreVendaAgruparFormaPagamentoCartao runs, since the
        ' summary entries copy it. An unknown cartao_credito_id yields an empty name, which forces
        ' PosHabilitar to False and TpIntegra to 1, unless TpIntegra was empty, which gives 0.
        For Each pagamento As DataManager.Modelo.Pagamento In pedido.Pagamentos
            pagamento.NomeCartao = ObterNomeCartao(pagamento.cartao_credito_id)
            pagamento.PosHabilitar = ObterPosHabilitar(pagamento.PosHabilitar, ObterNomeCartao(pagamento.cartao_credito_id))
            pagamento.TpIntegra = ObterTpIntegra(pagamento.TpIntegra, ObterNomeCartao(pagamento.cartao_credito_id))
        Next

        PreVendaAgruparFormaPagamentoCartao(pedido)

        Return pedido
    End Function

    Public Shared Function EnviarPedido(ByVal pedido As DataManager.Modelo.Pedido, ByVal contasReceber As List(Of DataManager.Modelo.ContasReceber), cartoes As List(Of DataManager.Modelo.Cartao), empresa As DataManager.Modelo.Empresa, formasPagamentoWeb As List(Of DataManager.Modelo.BriveVoFormaPagamento), Optional pedidoTroca As DataManager.Modelo.Pedido = Nothing, Optional listaComposicao As List(Of DataManager.Modelo.PedidoItemComposicao) = Nothing) As Boolean
        SyncLock _locker
            Dim returnValue As Boolean
            Try
                ' An exchange order always goes through ControllerPedido.EnviarPedidoTroca. A
                ' normal order uses the provider's InsertOrder when BRIVEVO_ApiVendas_V2 is on,
                ' and ControllerPedido.EnviarPedido otherwise.
                If IsNothing(pedidoTroca) Then
                    If MireriaConfig.BRIVEVO_ApiVendas_V2 Then
                        Dim manager = DorvoTia.Lib.Core.ApiManager.Create()
                        Dim provider As BriveVoProvider = manager.UseProvider(Of BriveVoProvider)(MireriaConfig.BRIVEVO_Config, MireriaConfig.BrivevoTimeout)
                        returnValue = provider.Orders.InsertOrder(pedido, contasReceber, cartoes, empresa, formasPagamentoWeb, pedidoTroca, listaComposicao)
                    Else
                        returnValue = CalraRio.ApiManager.Controller.Integracao.Pedido.ControllerPedido.EnviarPedido(pedido, contasReceber, cartoes, empresa, formasPagamentoWeb, pedidoTroca, listaComposicao)
                    End If
                Else
                    returnValue = CalraRio.ApiManager.Controller.Integracao.Pedido.ControllerPedido.EnviarPedidoTroca(pedido, contasReceber, cartoes, empresa, formasPagamentoWeb, pedidoTroca, listaComposicao)
                End If
            Catch ex As Exception
                ' Failures never propagate: the message is kept on the order's CacheErro and the
                ' method returns False.
                pedido.CacheErro = ex.Message
                LogException.Main(ex, "", True)
                returnValue = False
            End Try
            Return returnValue
        End SyncLock
    End Function

    Public Shared Sub DesbloquearPreVenda(chave As String)
        Dim manager = DorvoTia.Lib.Core.ApiManager.Create()
        Dim provider As BriveVoProvider = manager.UseProvider(Of BriveVoProvider)(MireriaConfig.BRIVEVO_Config, MireriaConfig.BrivevoTimeout)

        provider.Orders.UnlockOrder(chave)
    End Sub
#Region "Métodos privados"

    ''' <summary>
    ''' A missing date stays Nothing; any other becomes yyyy-MM-dd text, dropping the time of day.
    ''' </summary>
    Private Shared Function TratamentoData(data As Date?) As String
        If Not data.HasValue Then Return Nothing

        Return If(data.HasValue, data.Value.ToString("yyyy-MM-dd"), Nothing)
    End Function

    Private Shared Function ObterNomeCartao(id As Integer) As String
        ' Looks up the local card record by ID and returns its Bandeira, or an empty string when
        ' none exists.
        Dim cartao = DataManager.Util.ControleFactory(Of DataManager.Modelo.Cartao).GetLocal.BuscarById(id)
        Return If(cartao IsNot Nothing, cartao.Bandeira, String.Empty)
    End Function

    Private Shared Function ObterPosHabilitar(habilitar As Boolean, nomeCartao As String) As Boolean
        If String.IsNullOrEmpty(nomeCartao) Then
            Return False
        End If
        Return habilitar
    End Function

    Private Shared Function ObterTpIntegra(tpIntegra As String, nomeCartao As String) As Integer
        If String.IsNullOrEmpty(tpIntegra) Then
            Return 0
        End If
        If String.IsNullOrEmpty(nomeCartao) Then
            Return 1
        End If
        ' Reached only with a card name and a non-empty value, which must be numeric or
        ' Integer.Parse throws.
        Return Integer.Parse(tpIntegra)
    End Function

    ''' <summary>
    ''' Merges the card payments of each ChaveSMobile group into at most two summary entries, then
    ''' gives every payment a new GUID key. With no local payment forms at all it returns before any
    ''' change, keys included.
    ''' </summary>
    Private Shared Sub PreVendaAgruparFormaPagamentoCartao(ByRef pedido As DataManager.Modelo.Pedido)
        Dim formasPagamento = DataManager.Util.ControleFactory(Of DataManager.Modelo.BriveVoFormaPagamento).GetLocal.BuscarTodos()

        If formasPagamento Is Nothing OrElse Not formasPagamento.Any() Then
            Return
        End If

        ' GroupBy reads the whole payment list when iteration starts, so removals and additions
        ' made inside the loop don't change which groups are visited; each group is represented by
        ' its first payment's key.
        For Each p As DataManager.Modelo.Pagamento In pedido.Pagamentos.GroupBy(Function(x) x.ChaveSMobile).Select(Function(g) g.First())
            Dim totalCartoes As Decimal = 0
            Dim totalPosCartoes As Decimal = 0
            Dim parcelas As Integer = 0
            Dim NomeDoCartao = String.Empty
            Dim lista As List(Of DataManager.Modelo.Pagamento) = New List(Of DataManager.Modelo.Pagamento)
            ' lista is a separate copy, so removing from pedido.Pagamentos inside the inner loop
            ' doesn't disturb its enumeration.
            pedido.Pagamentos.Where(Function(e) e.ChaveSMobile = p.ChaveSMobile).ToList.ForEach(Sub(e) lista.Add(e))
            For Each pagamento As DataManager.Modelo.Pagamento In lista
                Dim cartoes = formasPagamento.Where(Function(e) e.ID = pagamento.IDFormaPagamento)
                If cartoes.Any() Then

                    '"|| modo = '03' ---> 03	CARTÃO DE CRÉDITO"
                    '"|| modo = '04' ---> 04	CARTÃO DE DÉBITO"
                    If (cartoes.First().CodigoNFCe = "03" OrElse cartoes.First().CodigoNFCe = "04") AndAlso pagamento.PosHabilitar = False Then
                        '"|| tipo = 0 ''---> sem interação"
                        totalCartoes += pagamento.ValorPago
                        NomeDoCartao = pagamento.NomeCartao
                        pedido.Pagamentos.Remove(pagamento)
                        ' parcelas counts both POS and non-POS card payments of the group, and
                        ' NomeDoCartao keeps the last one seen.
                        parcelas += 1
                    End If
                    '"|| modo = '03' ---> 03	CARTÃO DE CRÉDITO"
                    '"|| modo = '04' ---> 04	CARTÃO DE DÉBITO"
                    If (cartoes.First().CodigoNFCe = "03" OrElse cartoes.First().CodigoNFCe = "04") AndAlso pagamento.PosHabilitar = True Then
                        '"|| tipo = 1 ''---> COM INTEGRAÇÃO-PAG ELETRÔNICO"
                        totalPosCartoes += pagamento.ValorPago
                        NomeDoCartao = pagamento.NomeCartao
                        pedido.Pagamentos.Remove(pagamento)
                        parcelas += 1
                    End If

                End If
            Next

            ' Example: a group with a non-POS credit payment of 50 and a POS debit payment of 30
            ' gives parcelas 2 and two entries, 50 and 30. Each entry has NumeroParcelas 2 and ID
            ' pedido.ID + 2, and payments of other forms stay as they were.
            If totalCartoes > 0 Then
                pedido.Pagamentos.Add(New DataManager.Modelo.Pagamento() With {.ValorPago = totalCartoes, .NomeCartao = NomeDoCartao, .Descricao = "CARTÃO", .NumeroParcelas = parcelas, .ID = pedido.ID + parcelas})
            End If
            If totalPosCartoes > 0 Then
                pedido.Pagamentos.Add(New DataManager.Modelo.Pagamento() With {.ValorPago = totalPosCartoes, .Descricao = "CARTÃO", .NumeroParcelas = parcelas, .ID = pedido.ID + parcelas, .PosHabilitar = True, .TpIntegra = 2, .NomeCartao = NomeDoCartao})
            End If
        Next

        ' Runs after all groups, so the new summary entries also get keys and the old group keys
        ' are replaced.
        pedido.Pagamentos.ForEach(Sub(e) e.ChaveSMobile = Guid.NewGuid().ToString())
    End Sub

#End Region

End Class
End Namespace
