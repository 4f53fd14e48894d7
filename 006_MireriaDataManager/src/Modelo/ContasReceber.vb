Namespace Modelo
    ''' <summary>
    ''' Receivable instalment of a sale (table A_CAIXA_CONTAS_RECEBER).
    ''' </summary>
    <Serializable>
    Public Class ContasReceber
        Inherits ModeloBase

        Public Property PedidoID As Integer
        Public Property DataVenda As Date
        Public Property Vencimento As Date
        Public Property Parcela As String
        Public Property FormaPagamento As String
        Public Property FormaVencimento As String
        Public Property Bandeira As String
        Public Property ValorParcela As Decimal
        Public Property ValorPago As Decimal
        Public Property ChequeBanco As String
        Public Property ChequeAgencia As String
        Public Property ChequeConta As String
        Public Property ChequeNumero As String
        Public Property ChequeEmitente As String
    End Class
End Namespace
