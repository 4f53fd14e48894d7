' Builds and reads the key/value map for a cancellation (CNC) operation. A TransacaoTD given to
' the second constructor is flattened by GetIntPos into a fresh map of "NNN-NNN" keys. That map
' carries the original identification, amount, network, NSU, date, time, finalization and trailer.
' A map given to the first constructor goes to OperacaoBase instead, and GetIntPos leaves it
' untouched. GetTransacao works the other way: it turns whatever mIntPos holds into a new
' TransacaoTD plus a text dump of every entry, so mIntPos must be set before it is called.
Namespace Client.Operacoes

    ''' <summary>
    ''' Operação de Cancelamento
    ''' </summary>
    <Serializable()> Public Class OperacaoCNC
        Inherits OperacaoBase

#Region "Contrutores"

        ''' <summary>
        ''' Used when a map already exists: it is handed to the base constructor and mTransacao
        ''' stays unset, so GetIntPos skips rebuilding and returns mIntPos as it is.
        ''' </summary>
        Public Sub New(Optional mOperacao As Dictionary(Of String, String) = Nothing)
            MyBase.New(mOperacao)

            Tipo = Tipos.Operacoes.CNC
        End Sub

        ''' <summary>
        ''' Used to cancel a known transaction: the base gets no map, and the transaction is kept so
        ''' GetIntPos can flatten it later.
        ''' </summary>
        Public Sub New(Transacao As Mireria.DataManager.ModeloTEF.TransacaoTD)
            MyBase.New(Nothing)

            mTransacao = Transacao
            Tipo = Tipos.Operacoes.CNC
        End Sub

#End Region

#Region "Métodos"

        ''' <summary>
        ''' Rebuilds mIntPos from mTransacao on every call and discards earlier entries, so repeated
        ''' calls give the same map and Add never meets a duplicate key. With no transaction, the
        ''' current mIntPos is returned unchanged.
        ''' </summary>
        Public Overrides Function GetIntPos() As Dictionary(Of String, String)

            If mTransacao IsNot Nothing Then

                mIntPos = New Dictionary(Of String, String)

                mIntPos.Add("000-000", Tipos.Operacoes.CNC.ToString)
                mIntPos.Add("001-000", mTransacao.Identificacao)
                mIntPos.Add("002-000", mTransacao.CupomVinculado)
                ' The amount goes through Util.GetValorStringFormatado rather than a plain
                ' ToString; GetTransacao reads the same key back through Util.GetValorDecimal.
                mIntPos.Add("003-000", Util.GetValorStringFormatado(mTransacao.Valor))
                mIntPos.Add("010-000", mTransacao.Rede)
                mIntPos.Add("012-000", mTransacao.NSU)
                ' Of the operations here, only the cancellation sends the original transaction's
                ' date and time; CNF and NCN omit keys 022 and 023.
                mIntPos.Add("022-000", mTransacao.Data)
                mIntPos.Add("023-000", mTransacao.Hora)
                mIntPos.Add("027-000", mTransacao.Finalizacao)
                ' IIf returns Object, so an empty or Nothing Trailer becomes the Integer 0 and is
                ' stored as the string "0"; any other trailer is copied as is.
                mIntPos.Add("999-999", IIf(String.IsNullOrEmpty(mTransacao.Trailer), 0, mTransacao.Trailer))
            End If

            Return mIntPos

        End Function

        ''' <summary>
        ''' Copies each known key of mIntPos onto a new TransacaoTD. An absent key leaves that
        ''' property at its default, so a sparse response still yields an object. mIntPos must not
        ''' be Nothing, because ContainsKey is called on it directly.
        ''' </summary>
        Public Function GetTransacao() As Mireria.DataManager.ModeloTEF.TransacaoTD

            Dim Transacao = New Mireria.DataManager.ModeloTEF.TransacaoTD

            If mIntPos.ContainsKey("001-000") Then Transacao.Identificacao = mIntPos.Item("001-000")
            If mIntPos.ContainsKey("002-000") Then Transacao.CupomVinculado = mIntPos.Item("002-000")
            ' Only the amount (003) and 004 are parsed through Util helpers; the other single keys
            ' are assigned straight from their string values.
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

            ' Multi-entry fields get only their three-digit prefix plus the whole map, unlike
            ' single fields, which are looked up by the full "NNN-000" key.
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
            ' Read only by the cancellation's mapping; the CRT version of GetTransacao has no
            ' 200-000 line.
            If mIntPos.ContainsKey("200-000") Then Transacao.IdentificacaoTransacaoSaque = mIntPos.Item("200-000")

            If mIntPos.ContainsKey("707-000") Then Transacao.ValorOriginal = mIntPos.Item("707-000")
            If mIntPos.ContainsKey("709-000") Then Transacao.DescontoImediato = mIntPos.Item("709-000")
            If mIntPos.ContainsKey("710-000") Then Transacao.TamanhoCupomReduzido = mIntPos.Item("710-000")

            Transacao.CupomReduzido = Util.GetLista("711", mIntPos)

            If mIntPos.ContainsKey("712-000") Then Transacao.TamanhoViaCliente = mIntPos.Item("712-000")

            Transacao.ViaCliente = Util.GetLista("713", mIntPos)

            If mIntPos.ContainsKey("714-000") Then Transacao.TamanhoViaEstabelecimento = mIntPos.Item("714-000")

            Transacao.ViaEstabelecimento = Util.GetLista("715", mIntPos)

            If mIntPos.ContainsKey("999-999") Then Transacao.Trailer = mIntPos.Item("999-999")

            ' Keeps a readable copy of the whole map, one "key = value" per line in the
            ' dictionary's enumeration order, including keys not mapped above. An empty map yields
            ' an empty string.
            Transacao.ArquivoResposta = String.Join(Environment.NewLine, mIntPos.Select(Function(kv) kv.Key & " = " & kv.Value))

            Return Transacao
        End Function

#End Region

    End Class
End Namespace
