Namespace Modelo
    ''' <summary>
    ''' Payment method offered at the till (table A_CAIXA_FORMAS_PAGAMENTO).
    ''' </summary>
    <Serializable>
    Public Class FormaPagamento
        Inherits ModeloBase

        Public Property Descricao As String
        Public Property PDV_DescricaoPagamento As String
        Public Property PDV_TEF As Boolean
        Public Property NFCe_tPag As String
        Public Property IndicadorPagamento As Integer
        Public Property PDV_POS As Boolean
        Public Property PDV_GerarReceber As Boolean
    End Class
End Namespace
