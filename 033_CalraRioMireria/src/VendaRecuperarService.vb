' Manages pre-sale numbering, cancels suspended pre-sales and prints pre-sale receipts. Numbering
' is a counter kept in MireriaConfig. Cancelling a suspended pre-sale sets the order's
' PreVendaNumero to 0. That change goes back either through the BriveVo orders API (TEF servers or
' back-office pre-sales) or straight to the remote database. Cancelling can run on a background
' thread. Printing sends a roll layout whose line width comes from configuration.
Imports System.Threading
Imports Newtonsoft.Json
Imports RestSharp
Imports Mireria.Aplicacao
Imports Mireria.Configuracao
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Modelo
Imports CalraRio.Mireria.Util

Public Class VendaRecuperarService

    ''' <summary>
    ''' Reads the stored counter without advancing it.
    ''' </summary>
    Public Shared Function GetUltimoNumeroPreVenda() As Integer
        Return MireriaConfig.VendaRecuperar_UltimoNumeroPreVenda
    End Function

    ''' <summary>
    ''' Read, add one, write back: a stored 41 returns 42 and leaves 42 stored.
    ''' </summary>
    Public Shared Function GetProximoNumeroPreVenda() As Integer
        Dim numero As Integer = MireriaConfig.VendaRecuperar_UltimoNumeroPreVenda + 1
        MireriaConfig.VendaRecuperar_UltimoNumeroPreVenda = numero
        Return numero
    End Function

    ''' <summary>
    ''' True means only that the thread started, not that cancelling succeeded; errors inside the
    ''' thread are swallowed. False comes only when creating or starting the thread throws.
    ''' </summary>
    Public Shared Function CancelarPreVendaSuspensaAsync(PreVendaOrigemID As Integer) As Boolean
        Try
            Dim threadCancelamento As Thread = New Thread(Sub()
                                                              Try
                                                                  CancelarPreVendaSuspensa(PreVendaOrigemID)
                                                              Catch exCancelamento As Exception
                                                                  ' Already logged by CancelarPreVendaSuspensa.
                                                              End Try
                                                          End Sub) With {
                .IsBackground = True
            }
            threadCancelamento.Start()
            Return True
        Catch ex As Exception
            LogException.Main(ex, "", True)
            Return False
        End Try
    End Function

    Public Shared Function CancelarPreVendaSuspensa(PreVendaOrigemID As Integer) As Boolean
        Try

            ' An ID of 0 means there is no origin pre-sale, so nothing is touched.
            If PreVendaOrigemID = 0 Then
                Return False
            End If

            ' The back office's pre-sales (those the pre-sale list reads through its API) are cleared there, as TEF's.
            Dim isTEF = MireriaConfig.ServidorTipo = Enuns.TipoServidor.TEF OrElse frmListaPreVendasPDV.PreVendasDoBackOffice()
            ' Waits 3 seconds before fetching the full order from the API.
            If isTEF Then
                Thread.Sleep(3000)
                Dim pedido As Pedido = BriveVo.Requests.ApiPedidos.GetVendaCompleta(PreVendaOrigemID, False)
                ' If the API returns no order, nothing is sent, yet the method still returns True.
                If Not IsNothing(pedido) Then
                    pedido.PreVendaNumero = 0
                    ' The back office's payment forms in its cache, which its sender's mapping names the payments by, as IntegracaoBriveVoWorker hands them on.
                    Dim formas = If(DB.Util.CacheUtil.ModoBackOffice(), Global.Mireria.DataManager.Util.ControleFactory(Of BriveVoFormaPagamento).GetLocal.BuscarTodos(), Nothing)
                    ' The whole order goes back with its pre-sale number cleared; the forms list
                    ' is Nothing outside back-office mode.
                    BriveVo.Requests.ApiPedidos.EnviarPedido(pedido, Nothing, Nothing, Sessao.EmpresaLogada, formas, Nothing, Nothing)
                End If
            End If

            ' isTEF is computed once, so exactly one of the two branches runs.
            If Not isTEF Then
                Dim controlePedido = New ControlePedido(Global.Mireria.DataManager.Util.StringConexaoFactory.GetDefaultStringConnectionRemoto)
                Dim pedido As Pedido = controlePedido.BuscarById(PreVendaOrigemID)
                If Not IsNothing(pedido) Then
                    pedido.PreVendaNumero = 0
                    controlePedido.Atualizar(pedido)
                End If
            End If

        Catch ex As Exception
            LogException.Main(ex, "", True)
            ' Callers get a plain Exception carrying only the original message.
            Throw New Exception($"Erro ao cancelar pre venda suspensa: {ex.Message}")
        End Try

        Return True
    End Function

    Public Shared Sub ImprimirComprovantePreVenda(pedidoParaSalvarImprimir As Pedido)
        Try
            Dim layoutPedidoVenda = New PrintManager.PrintManager.Layouts.Venda.PedidoPreVenda(pedidoParaSalvarImprimir, Sessao.EmpresaLogada.RegimeTributario, True)
            Dim impressao = New PrintManager.PrintManager.Impressao(Enuns.TipoImpressao.Bobina)

            ' The last argument is the line width in characters from GetQuantidadeCaracteres.
            impressao.Imprimir(layoutPedidoVenda.GetImpressao(False, Sessao.VendedorLogado), layoutPedidoVenda.GetCabecalho(Sessao.VendedorLogado), True, GetQuantidadeCaracteres)

            layoutPedidoVenda = Nothing
        Catch ex As Exception
            LogException.Main(ex, "", True)
            Throw New Exception(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns 36 characters per line for a 58mm roll and 54 otherwise.
    ''' </summary>
    Private Shared Function GetQuantidadeCaracteres() As Integer
        If MireriaConfig.NFCe_Imprimir_Bobina_58mm = True Then
            Return 36
        Else
            Return 54
        End If
    End Function

End Class
