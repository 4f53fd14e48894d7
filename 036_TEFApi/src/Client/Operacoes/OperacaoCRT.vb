' Builds the request map for a CRT operation from a total amount and a linked fiscal document, and
' turns a map back into a TransacaoTD. GetIntPos appends fixed and configured entries to mIntPos,
' creating the map only if it is absent, and stamps a new identification from
' Util.GerarIdentificacao. GetTransacao reads every known key of mIntPos into a new TransacaoTD
' and keeps the whole map as text. It therefore needs mIntPos set first, either by GetIntPos or by
' the map constructor.
Namespace Client.Operacoes
    <Serializable()>
    Public Class OperacaoCRT
        Inherits OperacaoBase


        ''' <summary>
        ''' Filled only by the amount constructor; after the map constructor it stays Nothing and is
        ''' written as such by GetIntPos.
        ''' </summary>
        Private mDocumentoFiscalVinculado As String
        ''' <summary>
        ''' Filled only by the amount constructor; otherwise it stays 0, which GetIntPos writes as
        ''' twelve zeros.
        ''' </summary>
        Private mValorTotal As Decimal

        ''' <summary>
        ''' Passes an existing map to the base; the amount and document fields keep their defaults.
        ''' </summary>
        Public Sub New(Optional mOperacao As Dictionary(Of String, String) = Nothing)
            MyBase.New(mOperacao)
            Tipo = Tipos.Operacoes.CRT
        End Sub

        ''' <summary>
        ''' The parameters share the field names, so the Me. qualifier below is what makes the
        ''' assignments write the fields and not the parameters.
        ''' </summary>
        Public Sub New(ByVal mValorTotal As Decimal, mDocumentoFiscalVinculado As String)
            MyBase.New(Nothing)
            Tipo = Tipos.Operacoes.CRT

            Me.mValorTotal = mValorTotal
            Me.mDocumentoFiscalVinculado = mDocumentoFiscalVinculado
        End Sub

        ''' <summary>
        ''' Unlike CNC, CNF and NCN, this adds to any existing mIntPos instead of replacing it.
        ''' Dictionary.Add therefore throws ArgumentException on a second call, or when a map given
        ''' to the constructor already holds one of these keys, so call it once per instance.
        ''' </summary>
        Public Overrides Function GetIntPos() As Dictionary(Of String, String)

            If mIntPos Is Nothing Then mIntPos = New Dictionary(Of String, String)

            mIntPos.Add("000-000", Tipos.Operacoes.CRT.ToString)
            ' A new identification is generated on every call and is not kept in a field, so the
            ' map entry is its only record.
            mIntPos.Add("001-000", Util.GerarIdentificacao.ToString)
            mIntPos.Add("002-000", mDocumentoFiscalVinculado)
            ' The amount goes as whole hundredths, zero-padded to twelve digits: 12.34 becomes
            ' 1234 and then "000000001234". Any fraction of a hundredth is rounded by the format.
            mIntPos.Add("003-000", (mValorTotal * 100).ToString("000000000000"))
            mIntPos.Add("004-000", "0")
            ' Written as "<NomeComercial> - <VersaoAplicativo>", with both values read from
            ' ClientApi.Config at call time.
            mIntPos.Add("701-000", String.Format("{0} - {1}", ClientApi.Config.NomeComercial, ClientApi.Config.VersaoAplicativo))
            mIntPos.Add("706-000", "2")
            mIntPos.Add("716-000", ClientApi.Config.RazaoSocial)
            mIntPos.Add("999-999", "0")

            Return mIntPos
        End Function

        ''' <summary>
        ''' Same mapping as the cancellation's GetTransacao except that 200-000 is not read. Absent
        ''' keys leave defaults, and a Nothing mIntPos makes the first ContainsKey throw.
        ''' </summary>
        Public Function GetTransacao() As Mireria.DataManager.ModeloTEF.TransacaoTD

            Dim Transacao = New Mireria.DataManager.ModeloTEF.TransacaoTD

            If mIntPos.ContainsKey("001-000") Then Transacao.Identificacao = mIntPos.Item("001-000")
            If mIntPos.ContainsKey("002-000") Then Transacao.CupomVinculado = mIntPos.Item("002-000")
            If mIntPos.ContainsKey("003-000") Then Transacao.Valor = Util.GetValorDecimal(mIntPos.Item("003-000"))
            If mIntPos.ContainsKey("004-000") Then Transacao.Moeda = Util.GetValorInteiro(mIntPos.Item("004-000"))
            If mIntPos.ContainsKey("005-000") Then Transacao.CMC7 = mIntPos.Item("005-000")
            If mIntPos.ContainsKey("006-000") Then Transacao.TipoPessoa = mIntPos.Item("006-000")
            If mIntPos.ContainsKey("007-000") Then Transacao.CPF_CNPJ = mIntPos.Item("007-000")
            If mIntPos.ContainsKey("008-000") Then Transacao.DataCheque = mIntPos.Item("008-000")
            If mIntPos.ContainsKey("009-000") Then Transacao.Status = mIntPos.Item("009-000")
            If mIntPos.ContainsKey("010-000") Then Transacao.Rede = mIntPos.Item("010-000")
            If mIntPos.ContainsKey("011-000") Then Transacao.Tipo = mIntPos.Item("011-000")
            If mIntPos.ContainsKey("012-000") Then Transacao.NSU = mIntPos.Item("012-000")
            If mIntPos.ContainsKey("013-000") Then Transacao.CodigoAutorizacao = mIntPos.Item("013-000")
            If mIntPos.ContainsKey("014-000") Then Transacao.NumeroLote = mIntPos.Item("014-000")
            If mIntPos.ContainsKey("015-000") Then Transacao.TimeStampHost = mIntPos.Item("015-000")
            If mIntPos.ContainsKey("016-000") Then Transacao.TimeStampLocal = mIntPos.Item("016-000")
            If mIntPos.ContainsKey("017-000") Then Transacao.TipoParcelamento = mIntPos.Item("017-000")
            If mIntPos.ContainsKey("018-000") Then Transacao.QuantidadeParcelas = mIntPos.Item("018-000")

            ' The list fields are fetched by their three-digit prefix and the whole map, not by a
            ' single "NNN-000" key.
            Transacao.DataVencimentoParcela = Util.GetLista("019", mIntPos)
            Transacao.ValorParcela = Util.GetLista("020", mIntPos)
            Transacao.NSUParcela = Util.GetLista("021", mIntPos)

            If mIntPos.ContainsKey("022-000") Then Transacao.Data = mIntPos.Item("022-000")
            If mIntPos.ContainsKey("023-000") Then Transacao.Hora = mIntPos.Item("023-000")
            If mIntPos.ContainsKey("024-000") Then Transacao.DataPreDatado = mIntPos.Item("024-000")
            If mIntPos.ContainsKey("025-000") Then Transacao.NSUTransacaoCancelada = mIntPos.Item("025-000")
            If mIntPos.ContainsKey("026-000") Then Transacao.TimeStampCancelamento = mIntPos.Item("026-000")
            If mIntPos.ContainsKey("027-000") Then Transacao.Finalizacao = mIntPos.Item("027-000")
            If mIntPos.ContainsKey("028-000") Then Transacao.QuantidadeLinhas = mIntPos.Item("028-000")

            Transacao.LinhasComprovante = Util.GetLista("029", mIntPos)

            If mIntPos.ContainsKey("030-000") Then Transacao.TextoOperador = mIntPos.Item("030-000")
            If mIntPos.ContainsKey("031-000") Then Transacao.TextoCliente = mIntPos.Item("031-000")
            If mIntPos.ContainsKey("032-000") Then Transacao.Autenticacao = mIntPos.Item("032-000")
            If mIntPos.ContainsKey("033-000") Then Transacao.Banco = mIntPos.Item("033-000")
            If mIntPos.ContainsKey("034-000") Then Transacao.Agencia = mIntPos.Item("034-000")
            If mIntPos.ContainsKey("035-000") Then Transacao.DigitoAgencia = mIntPos.Item("035-000")
            If mIntPos.ContainsKey("036-000") Then Transacao.ContaCorrente = mIntPos.Item("036-000")
            If mIntPos.ContainsKey("037-000") Then Transacao.DigitoContaCorrente = mIntPos.Item("037-000")
            If mIntPos.ContainsKey("038-000") Then Transacao.NumeroCheque = mIntPos.Item("038-000")
            If mIntPos.ContainsKey("039-000") Then Transacao.DigitoContaCorrente = mIntPos.Item("039-000")
            If mIntPos.ContainsKey("040-000") Then Transacao.Administradora = mIntPos.Item("040-000")

            If mIntPos.ContainsKey("707-000") Then Transacao.ValorOriginal = mIntPos.Item("707-000")
            If mIntPos.ContainsKey("709-000") Then Transacao.DescontoImediato = mIntPos.Item("709-000")
            If mIntPos.ContainsKey("710-000") Then Transacao.TamanhoCupomReduzido = mIntPos.Item("710-000")

            Transacao.CupomReduzido = Util.GetLista("711", mIntPos)

            If mIntPos.ContainsKey("712-000") Then Transacao.TamanhoViaCliente = mIntPos.Item("712-000")

            Transacao.ViaCliente = Util.GetLista("713", mIntPos)

            If mIntPos.ContainsKey("714-000") Then Transacao.TamanhoViaEstabelecimento = mIntPos.Item("714-000")

            Transacao.ViaEstabelecimento = Util.GetLista("715", mIntPos)

            If mIntPos.ContainsKey("999-999") Then Transacao.Trailer = mIntPos.Item("999-999")

            ' Stores every entry as "key = value" lines in enumeration order, including keys with
            ' no property above.
            Transacao.ArquivoResposta = String.Join(Environment.NewLine, mIntPos.Select(Function(p) p.Key & " = " & p.Value))

            Return Transacao
        End Function

    End Class
End Namespace
