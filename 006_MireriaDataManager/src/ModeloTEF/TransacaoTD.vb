Namespace ModeloTEF
    ''' <summary>
    ''' One TEF (card terminal) transaction as the TEF clients return it: the fields of the
    ''' terminal's reply and the receipt lines.
    ''' </summary>
    <Serializable>
    Public Class TransacaoTD
        Public Property Valor As Decimal
        Public Property QuantidadeParcelas As Integer
        Public Property Confirmada As Boolean
        Public Property ViaCliente As New ArrayList
        Public Property ViaEstabelecimento As New ArrayList
        Public Property LinhasComprovante As New ArrayList
        Public Property CupomReduzido As New ArrayList
        Public Property Administradora As String
        Public Property Agencia As String
        Public Property ArquivoResposta As String
        Public Property Autenticacao As String
        Public Property Banco As String
        Public Property Bandeira As String
        Public Property BandeiraOrigem As String
        Public Property CMC7 As String
        Public Property CPF_CNPJ As String
        Public Property CarteiraDigitalQrCode As String
        Public Property CodigoAutorizacao As String
        Public Property CodigoBandeira As String
        Public Property ContaCorrente As String
        Public Property CupomVinculado As String
        Public Property Data As String
        Public Property DataCheque As String
        Public Property DataPreDatado As String
        Public Property DataVencimentoParcela As New ArrayList
        Public Property DescontoImediato As String
        Public Property DigitoAgencia As String
        Public Property DigitoContaCorrente As String
        Public Property Finalizacao As String
        Public Property Hora As String
        Public Property Identificacao As String
        Public Property IdentificacaoTransacaoSaque As String
        Public Property Moeda As String
        Public Property NSU As String
        Public Property NSUParcela As New ArrayList
        Public Property NSUTransacaoCancelada As String
        Public Property NumeroCheque As String
        Public Property NumeroCupom As String
        Public Property NumeroLote As String
        Public Property QuantidadeLinhas As String
        Public Property Rede As String
        Public Property RedeOrigem As String
        Public Property Status As String
        Public Property TamanhoCupomReduzido As String
        Public Property TamanhoViaCliente As String
        Public Property TamanhoViaEstabelecimento As String
        Public Property TextoCliente As String
        Public Property TextoOperador As String
        Public Property TimeStampCancelamento As String
        Public Property TimeStampHost As String
        Public Property TimeStampLocal As String
        Public Property Tipo As String
        Public Property TipoParcelamento As String
        Public Property TipoPessoa As String
        Public Property Trailer As String
        Public Property ValorOriginal As String
        Public Property ValorParcela As New ArrayList
    End Class
End Namespace
