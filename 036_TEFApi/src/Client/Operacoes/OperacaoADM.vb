' Models an administrative TEF operation on top of OperacaoBase. The constructor hands an optional
' key/value dictionary to the base, which keeps it as mIntPos, and tags the object as ADM.
' GetIntPos ignores that stored dictionary and builds a small fresh request of three fields.
' GetTransacao goes the other way, reading the stored dictionary back into a TransacaoTD. Keys are
' field codes written like "001-000".
Imports TEFApi.Client.Tipos
Imports Mireria.DataManager.ModeloTEF

Namespace Client.Operacoes

  ''' <summary>
  ''' Operaçao de Administração
  ''' </summary>
  <Serializable>
  Public Class OperacaoADM
    Inherits OperacaoBase

    ''' <summary>
    ''' Passing Nothing leaves mIntPos unset, and GetTransacao then has no dictionary to read.
    ''' </summary>
    Public Sub New(Optional mOperacao As Dictionary(Of String, String) = Nothing)
      MyBase.New(mOperacao)
      Me.Tipo = Tipos.Operacoes.ADM
    End Sub

    ''' <summary>
    ''' Builds a new dictionary on every call instead of returning mIntPos. Each call draws a fresh
    ''' identification from Util.GerarIdentificacao and leaves out anything in the stored
    ''' dictionary.
    ''' </summary>
    Public Overrides Function GetIntPos() As Dictionary(Of String, String)
      Dim mRetorno = New Dictionary(Of String, String)
      mRetorno.Add("000-000", Tipos.Operacoes.ADM.ToString)
      mRetorno.Add("001-000", Util.GerarIdentificacao.ToString)
      ' The integer 0 goes through implicit conversion and is stored as the string "0". This is
      ' the same key GetTransacao reads back as Trailer.
      mRetorno.Add("999-999", 0)

      Return mRetorno
    End Function

    ''' <summary>
    ''' Copies each field present in mIntPos onto a new TransacaoTD, and a missing key leaves that
    ''' property at its default. mIntPos must not be Nothing, or the first ContainsKey call throws.
    ''' </summary>
    Function GetTransacao() As TransacaoTD
      Dim mRetorno = New TransacaoTD

      If mIntPos.ContainsKey("001-000") Then mRetorno.Identificacao = mIntPos("001-000")
      If mIntPos.ContainsKey("002-000") Then mRetorno.CupomVinculado = mIntPos("002-000")
      ' Only this value field and the currency field below are parsed through Util helpers. The
      ' other single fields are assigned as read.
      If mIntPos.ContainsKey("003-000") Then mRetorno.Valor = Util.GetValorDecimal(mIntPos("003-000"))
      If mIntPos.ContainsKey("004-000") Then mRetorno.Moeda = Util.GetValorInteiro(mIntPos("004-000"))
      If mIntPos.ContainsKey("005-000") Then mRetorno.CMC7 = mIntPos("005-000")
      If mIntPos.ContainsKey("006-000") Then mRetorno.TipoPessoa = mIntPos("006-000")
      If mIntPos.ContainsKey("007-000") Then mRetorno.CPF_CNPJ = mIntPos("007-000")
      If mIntPos.ContainsKey("008-000") Then mRetorno.DataCheque = mIntPos("008-000")
      If mIntPos.ContainsKey("009-000") Then mRetorno.Status = mIntPos("009-000")
      If mIntPos.ContainsKey("010-000") Then mRetorno.Rede = mIntPos("010-000")
      If mIntPos.ContainsKey("011-000") Then mRetorno.Tipo = mIntPos("011-000")
      If mIntPos.ContainsKey("012-000") Then mRetorno.NSU = mIntPos("012-000")
      If mIntPos.ContainsKey("013-000") Then mRetorno.CodigoAutorizacao = mIntPos("013-000")
      If mIntPos.ContainsKey("014-000") Then mRetorno.NumeroLote = mIntPos("014-000")
      If mIntPos.ContainsKey("015-000") Then mRetorno.TimeStampHost = mIntPos("015-000")
      If mIntPos.ContainsKey("016-000") Then mRetorno.TimeStampLocal = mIntPos("016-000")
      If mIntPos.ContainsKey("017-000") Then mRetorno.TipoParcelamento = mIntPos("017-000")
      If mIntPos.ContainsKey("018-000") Then mRetorno.QuantidadeParcelas = mIntPos("018-000")
      ' Multi-line fields are looked up by their three-digit prefix alone and gathered by
      ' Util.GetLista. They are therefore assigned even when no single "-000" key is checked
      ' first.
      mRetorno.DataVencimentoParcela = Util.GetLista("019", mIntPos)
      mRetorno.ValorParcela = Util.GetLista("020", mIntPos)
      mRetorno.NSUParcela = Util.GetLista("021", mIntPos)
      If mIntPos.ContainsKey("022-000") Then mRetorno.Data = mIntPos("022-000")
      If mIntPos.ContainsKey("023-000") Then mRetorno.Hora = mIntPos("023-000")
      If mIntPos.ContainsKey("024-000") Then mRetorno.DataPreDatado = mIntPos("024-000")
      If mIntPos.ContainsKey("025-000") Then mRetorno.NSUTransacaoCancelada = mIntPos("025-000")
      If mIntPos.ContainsKey("026-000") Then mRetorno.TimeStampCancelamento = mIntPos("026-000")
      If mIntPos.ContainsKey("027-000") Then mRetorno.Finalizacao = mIntPos("027-000")
      If mIntPos.ContainsKey("028-000") Then mRetorno.QuantidadeLinhas = mIntPos("028-000")
      mRetorno.LinhasComprovante = Util.GetLista("029", mIntPos)
      If mIntPos.ContainsKey("030-000") Then mRetorno.TextoOperador = mIntPos("030-000")
      If mIntPos.ContainsKey("031-000") Then mRetorno.TextoCliente = mIntPos("031-000")
      If mIntPos.ContainsKey("032-000") Then mRetorno.Autenticacao = mIntPos("032-000")
      If mIntPos.ContainsKey("033-000") Then mRetorno.Banco = mIntPos("033-000")
      If mIntPos.ContainsKey("034-000") Then mRetorno.Agencia = mIntPos("034-000")
      If mIntPos.ContainsKey("035-000") Then mRetorno.DigitoAgencia = mIntPos("035-000")
      If mIntPos.ContainsKey("036-000") Then mRetorno.ContaCorrente = mIntPos("036-000")
      If mIntPos.ContainsKey("037-000") Then mRetorno.DigitoContaCorrente = mIntPos("037-000")
      If mIntPos.ContainsKey("038-000") Then mRetorno.NumeroCheque = mIntPos("038-000")
      If mIntPos.ContainsKey("039-000") Then mRetorno.DigitoContaCorrente = mIntPos("039-000")
      If mIntPos.ContainsKey("040-000") Then mRetorno.Administradora = mIntPos("040-000")
      If mIntPos.ContainsKey("707-000") Then mRetorno.ValorOriginal = mIntPos("707-000")
      If mIntPos.ContainsKey("709-000") Then mRetorno.DescontoImediato = mIntPos("709-000")
      ' Each size field (710, 712, 714) is read just before its list field (711, 713, 715).
      If mIntPos.ContainsKey("710-000") Then mRetorno.TamanhoCupomReduzido = mIntPos("710-000")
      mRetorno.CupomReduzido = Util.GetLista("711", mIntPos)
      If mIntPos.ContainsKey("712-000") Then mRetorno.TamanhoViaCliente = mIntPos("712-000")
      mRetorno.ViaCliente = Util.GetLista("713", mIntPos)
      If mIntPos.ContainsKey("714-000") Then mRetorno.TamanhoViaEstabelecimento = mIntPos("714-000")
      mRetorno.ViaEstabelecimento = Util.GetLista("715", mIntPos)
      ' The trailer comes from the stored dictionary, not from the "0" that GetIntPos writes.
      If mIntPos.ContainsKey("999-999") Then mRetorno.Trailer = mIntPos("999-999")

      Return mRetorno
    End Function

  End Class

End Namespace
