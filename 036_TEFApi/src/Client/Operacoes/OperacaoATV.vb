Imports TEFApi.Client.Tipos

Namespace Client.Operacoes

  ''' <summary>
  ''' Opearação relacionada a ativação do pin-pad,
  ''' que deve ser executada antes da primeira transação.
  ''' </summary>
  <Serializable>
  Public Class OperacaoATV : Inherits OperacaoBase

    Public Sub New(Optional mOperacao As Dictionary(Of String, String) = Nothing)
      MyBase.New(mOperacao)
      Me.Tipo = Tipos.Operacoes.ATV
    End Sub

    ''' <summary>
    ''' Same request layout as OperacaoADM with only the 000-000 code changed; built anew on each
    ''' call, so each call draws its own identification.
    ''' </summary>
    Public Overrides Function GetIntPos() As Dictionary(Of String, String)
      Dim mRetorno = New Dictionary(Of String, String)
      mRetorno.Add("000-000", Tipos.Operacoes.ATV.ToString)
      mRetorno.Add("001-000", Util.GerarIdentificacao.ToString)
      mRetorno.Add("999-999", 0)

      Return mRetorno
    End Function

  End Class

End Namespace
