Namespace Modelo
    ''' <summary>
    ''' Payment of a sale (table A_CAIXA_VENDA_PAGAMENTO), linked by PedidoID.
    ''' </summary>
    <Serializable>
    Public Class Pagamento
        Inherits ModeloBase

        Public Property PedidoID As Integer
        Public Property FormaPagamentoId As Integer
        Public Property Descricao As String
        Public Property NomeCartao As String
        Public Property Rede As String
        Public Property DataVenda As Date
        Public Property Vencimento As Date
        Public Property NumeroDocumento As String
        Public Property NumeroParcelas As Integer
        Public Property ValorPago As Decimal
        Public Property ValorDigitado As Decimal
        Public Property TpIntegra As Integer
        Public Property ChaveSMobile As String
        Public Property Bandeira As String
        Public Property CNPJRedeAutorizadoraCartao As String
        Public Property SitefNomeBandeira As String
        Public Property tpCred As String
        Public Property cnpj_instituicao_financeira As String
        Public Property codigo_autorizacao As String
        Public Property MFeAutorizacaoOnline As Boolean
        Public Property MFeBandeiraCartao As String
        Public Property MFeCodigoAutorizacaoAdquirente As String
        Public Property MFeCodigoNSUAdquirente As String
        Public Property MFeCodigoNSUSefaz As String
        Public Property MFeIDFechamento As String
        Public Property MFeInstituicaoFinanceira As String
        Public Property MFePOSID As Integer
        ''' <summary>
        ''' The FormaPagamento (or other object) the payment was made with.
        ''' </summary>
        <IgnorarPropriedade> Public Property Tag As Object
        <IgnorarPropriedade> Public ReadOnly Property TagTipada As FormaPagamento
            Get
                Return TryCast(Tag, FormaPagamento)
            End Get
        End Property
        <IgnorarPropriedade> Public Property Transacao As ModeloTEF.TransacaoTD
        Public Property Prazo As Integer
        Public Property PosHabilitar As Boolean
        ''' <summary>The AlrarelPay transaction as JSON (its receipt runs past 255 characters).</summary>
        <MemoPropriedade>
        Public Property TransacaoPix As String
        Public Property GuidLancamento As String
        Public Property Lacrar As Boolean
        Public Property MFeOperacaoDigitada As Boolean
        Public Property CodigoDestino As String
        Public Property cartao_credito_id As Integer
        Public Property CacheEnviado As Boolean
        Public Property Impresso As Boolean
        <IgnorarPropriedade> Public Property Cheques As List(Of Cheque)
        ''' <summary>Other name of FormaPagamentoId (no column of its own).</summary>
        <IgnorarPropriedade> Public Property IDFormaPagamento As Integer
            Get
                Return FormaPagamentoId
            End Get
            Set(value As Integer)
                FormaPagamentoId = value
            End Set
        End Property
    End Class
End Namespace
