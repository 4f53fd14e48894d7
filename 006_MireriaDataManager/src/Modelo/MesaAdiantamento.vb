Namespace Modelo
    ''' <summary>
    ''' Advance payment made on a table (table mesaadiantamentos).
    ''' </summary>
    <Serializable>
    Public Class MesaAdiantamento
        Inherits ModeloBase

        Public Property PedidoID As Integer
        Public Property ClienteNome As String
        Public Property Descricao As String
        Public Property ValorPago As Decimal
        Public Property ChaveSMobile As String
        Public Property DataVenda As Date
        Public Property Vencimento As Date
        Public Property NomeCartao As String
        Public Property Bandeira As String
        Public Property Rede As String
        Public Property tpCred As String
        Public Property CNPJRedeAutorizadoraCartao As String
        Public Property NumeroDocumento As String
        Public Property NumeroParcelas As Integer
        Public Property TpIntegra As Integer
        Public Property ValorDigitado As Decimal
        Public Property Prazo As Integer
        Public Property PDV_POS As Boolean
        Public Property PDV_TEF As Boolean
        Public Property Impresso As Boolean
        Public Property CacheEnviado As Boolean
        Public Property Cancelado As Boolean
        <MemoPropriedade>
        Public Property CartaoViaCliente As String
        <MemoPropriedade>
        Public Property CartaoViaEstabelecimento As String
        <IgnorarPropriedade>
        Public Property Cheques As List(Of Cheque)
        <IgnorarPropriedade>
        Public Property Transacao As ModeloTEF.TransacaoTD
    End Class
End Namespace
