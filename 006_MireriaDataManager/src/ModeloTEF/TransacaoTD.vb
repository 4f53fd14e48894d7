Namespace ModeloTEF
    ''' <summary>
    ''' One TEF (card terminal) transaction as the TEF clients return it: the fields of the
    ''' terminal's reply and the receipt lines.
    ''' </summary>
    <Serializable>
    Public Class TransacaoTD
        Implements ICloneable

        Public Sub New()
        End Sub

        ''' <summary>
        ''' The TEF-discado manager's reply: the fields of the response file (lines "NNN-NNN = value",
        ''' read with the given encoding) and the paths of the exchange it answers, which the
        ''' confirmation, non-confirmation and cancellation of this transaction are sent through.
        ''' </summary>
        Public Sub New(encoding As System.Text.Encoding, arquivoSolicitacao As String, arquivoResposta As String, arquivoStatus As String)
            Me.ArquivoSolicitacao = arquivoSolicitacao
            Me.ArquivoResposta = arquivoResposta
            Me.ArquivoStatus = arquivoStatus
            Dim campos As New Dictionary(Of String, String)
            For Each linha As String In System.IO.File.ReadAllLines(arquivoResposta, encoding)
                Dim igual As Integer = linha.IndexOf("="c)
                If igual > 0 Then campos(linha.Substring(0, igual).Trim()) = linha.Substring(igual + 1).Trim()
            Next
            Dim campo = Function(chave As String) If(campos.ContainsKey(chave), campos(chave), Nothing)
            ' Lines of the multi-line fields ("029-001", "029-002"…) in order, without their quotes.
            Dim lista = Function(prefixo As String)
                            Dim linhas As New ArrayList
                            For Each c In campos.Where(Function(x) x.Key.StartsWith(prefixo & "-") AndAlso x.Key <> prefixo & "-000").OrderBy(Function(x) x.Key, StringComparer.Ordinal)
                                linhas.Add(If(c.Value.Length >= 2 AndAlso c.Value.StartsWith("""") AndAlso c.Value.EndsWith(""""), c.Value.Substring(1, c.Value.Length - 2), c.Value))
                            Next
                            Return linhas
                        End Function
            Header = campo("000-000")
            Identificacao = campo("001-000")
            CupomVinculado = campo("002-000")
            ' The amount comes in cents: "000000001250" is 12.50.
            If Not String.IsNullOrWhiteSpace(campo("003-000")) Then Valor = Decimal.Parse(campo("003-000"), Globalization.CultureInfo.InvariantCulture) / 100D
            Moeda = campo("004-000")
            CMC7 = campo("005-000")
            TipoPessoa = campo("006-000")
            CPF_CNPJ = campo("007-000")
            DataCheque = campo("008-000")
            Status = campo("009-000")
            Rede = campo("010-000")
            Tipo = campo("011-000")
            NSU = campo("012-000")
            CodigoAutorizacao = campo("013-000")
            NumeroLote = campo("014-000")
            TimeStampHost = campo("015-000")
            TimeStampLocal = campo("016-000")
            TipoParcelamento = campo("017-000")
            QuantidadeParcelas = campo("018-000")
            DataVencimentoParcela = lista("019")
            ValorParcela = lista("020")
            NSUParcela = lista("021")
            Data = campo("022-000")
            Hora = campo("023-000")
            DataPreDatado = campo("024-000")
            NSUTransacaoCancelada = campo("025-000")
            TimeStampCancelamento = campo("026-000")
            Finalizacao = campo("027-000")
            QuantidadeLinhas = campo("028-000")
            LinhasComprovante = lista("029")
            TextoOperador = campo("030-000")
            TextoCliente = campo("031-000")
            Autenticacao = campo("032-000")
            Banco = campo("033-000")
            Agencia = campo("034-000")
            DigitoAgencia = campo("035-000")
            ContaCorrente = campo("036-000")
            DigitoContaCorrente = campo("037-000")
            NumeroCheque = campo("038-000")
            Administradora = campo("040-000")
            IdentificacaoTransacaoSaque = campo("200-000")
            ValorOriginal = campo("707-000")
            DescontoImediato = campo("709-000")
            TamanhoCupomReduzido = campo("710-000")
            CupomReduzido = lista("711")
            TamanhoViaCliente = campo("712-000")
            ViaCliente = lista("713")
            TamanhoViaEstabelecimento = campo("714-000")
            ViaEstabelecimento = lista("715")
            ' The store copy as the interactive print takes it: the dedicated one when the reply has it.
            LinhasComprovanteEstabelecimento = New ArrayList(ViaEstabelecimento)
            Trailer = campo("999-999")
        End Sub

        ''' <summary>A deep copy (receipt lists included).</summary>
        Public Function Clone() As Object Implements ICloneable.Clone
            Using ms As New System.IO.MemoryStream()
                Dim bf As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter()
                bf.Serialize(ms, Me)
                ms.Position = 0
                Return bf.Deserialize(ms)
            End Using
        End Function

        Public Property Valor As Decimal
        ''' <summary>As the manager sends it (field 018-000): "" or "00" when the sale is not split.</summary>
        Public Property QuantidadeParcelas As String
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
        Public Property ArquivoSolicitacao As String
        Public Property ArquivoStatus As String
        ''' <summary>The operation of the reply (field 000-000): CRT, CHQ, CNC, ADM…</summary>
        Public Property Header As String
        Public Property FormaPagamento As String
        Public Property ValorFormaPagamento As Decimal
        Public Property CCF As String
        Public Property Doc As String
        Public Property Impressa As Boolean
        Public Property Cancelada As Boolean
        Public Property NomeImpresso As String
        Public Property PrimeiroSeisDigitos As String
        Public Property QuatroUltimosDigitos As String
        Public Property ValidadeCartao As String
        Public Property LinhasComprovanteEstabelecimento As New ArrayList
        ''' <summary>The receipt lines printed for the customer and for the store.</summary>
        Public Property ViaClienteImpressa As New ArrayList
        Public Property ViaEstabelecimentoImpressa As New ArrayList
    End Class
End Namespace
