Namespace Modelo
    ''' <summary>
    ''' Card / payment network (table A_CAIXA_CARTAO_CREDITO).
    ''' </summary>
    <Serializable>
    Public Class Cartao
        Inherits ModeloBase

        Public Property Bandeira As String
        Public Property AliasCartao As String
        Public Property TaxaAdministracao As Decimal
        Public Property Dias As Integer
        Public Property MaximoParcelas As Integer
        Public Property CnpjFornecedor As String
        Public Property LojaOrigem As String
        Public Property TipoCred As String
        Public Property CodigoDestino As String
        ''' <summary>The card payment of a sale or receipt (TEF): its amount as typed (pt-BR text), installments and what was paid by card.</summary>
        <IgnorarPropriedade>
        Public Property Valor As String
        <IgnorarPropriedade>
        Public Property Parcelas As Integer
        <IgnorarPropriedade>
        Public Property ValorPagoTD As Decimal
        <IgnorarPropriedade>
        Public Property ValorPagoCartaoTD As Decimal

        Public Sub New()
        End Sub

        ''' <summary>A card payment (a table's advance by TEF): the brand, the amount, the installments and what the card paid.</summary>
        Public Sub New(bandeira As String, valor As Decimal, parcelas As Integer, valorPagoCartao As Decimal)
            Me.Bandeira = bandeira
            Me.Valor = CStr(valor)
            Me.Parcelas = parcelas
            Me.ValorPagoCartaoTD = valorPagoCartao
        End Sub
    End Class
End Namespace
