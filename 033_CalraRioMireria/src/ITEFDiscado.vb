''' <summary>
''' Declares the members an implementing class must supply; it holds no state and fixes no call
''' order, so any sequencing between these operations is left to the implementation.
''' </summary>
Public Interface ITEFDiscado
    Sub BloquearTeclado(bloquear As Boolean)
    Sub ConfirmarTransacao()
    Sub CancelarTransacaoPendente()
    ''' <summary>
    ''' venda is passed ByRef, so an implementation may replace the caller's Pedido reference, not
    ''' only change its contents.
    ''' </summary>
    Sub ConcluirVenda(ByRef venda As Global.Mireria.DataManager.Modelo.Pedido, cartao As Global.Mireria.DataManager.Modelo.Cartao)
    Sub ConcluirVendaCapturarTransacao(ByRef venda As Global.Mireria.DataManager.Modelo.Pedido, transacao As Global.Mireria.DataManager.ModeloTEF.TransacaoTD, cartao As Global.Mireria.DataManager.Modelo.Cartao)
    Sub ConcluirVendaPagamentoCupom(ByRef v As Global.Mireria.DataManager.Modelo.Pedido, c As Global.Mireria.DataManager.Modelo.Cartao, transacao As Global.Mireria.DataManager.ModeloTEF.TransacaoTD)
    Sub ConcluirVendaMensagem(c As Global.Mireria.DataManager.Modelo.Cartao, transacao As Global.Mireria.DataManager.ModeloTEF.TransacaoTD, Optional cliente As Global.Mireria.DataManager.Modelo.Cliente = Nothing, Optional mensagemAbastecimento As String = Nothing)
    ''' <summary>
    ''' Only req is ByRef, so the request string can come back changed while resp cannot.
    ''' </summary>
    Sub ConfigurarPastaGP(nomeCartao As String, ByRef req As String, resp As String)
    Sub DocumentosPendentes()
    Sub EnviarATV(r As String, retornarException As Boolean)
    Function GerenciadorAtivo(rede As String) As Boolean
    Sub IniciarFechamantoCupom(desconto As Decimal, acrescimo As Decimal, Optional itensDescontoAcrescimo As List(Of Global.Mireria.DataManager.Modelo.PedidoItem) = Nothing)
    ''' <summary>
    ''' When the caller passes a variable for gerencial, the implementation can write a value back
    ''' into it; otherwise it defaults to False.
    ''' </summary>
    Sub ImprimirTransacoes(Optional rede As String = "", Optional ByRef gerencial As Boolean = False)
    Sub IniciarAdministrativo(rede As String)
    Sub ImprimirComprovantes(gerencial As Boolean)
    Sub ImprimirDuplicata(buffer As MensagemDuplicata)
    Sub ImprimirConferenciaPedido(buffer As MensagemConferenciaPedido)
    ''' <summary>
    ''' Both cartao and mTransacao are ByRef, so either reference can be replaced for the caller.
    ''' </summary>
    Sub ImprimirRecebimento(ByRef cartao As Global.Mireria.DataManager.Modelo.Cartao, Optional ByRef mTransacao As Global.Mireria.DataManager.ModeloTEF.TransacaoTD = Nothing)
    Sub NaoConfirmarTransacao()
    Sub TransacaoCancelamento(cnc As Global.Mireria.DataManager.ModeloTEF.TransacaoTD)
End Interface
