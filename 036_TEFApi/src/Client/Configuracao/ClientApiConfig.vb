' Settings holder for the TEF client: two directory paths, commercial and corporate names,
' application version and a TipoViaTEF value, all filled by the constructor and still writable
' through public setters.
Imports TEFApi.Client.Tipos

Namespace Client.Configuracao
  Public Class ClientApiConfig
    Public Property DretorioResposta As String
    Public Property DretorioRequisicao As String

    Public Property NomeComercial As String
    Public Property RazaoSocial As String
    Public Property VersaoAplicativo As String
    Public Property TipoVia As TipoViaTEF

    Public Sub New(DretorioResposta As String,
                   DretorioRequisicao As String,
                   NomeComercial As String,
                   RazaoSocial As String,
                   VersaoAplicativo As String,
                   TipoVia As TipoViaTEF)


      ' Values are stored exactly as given, with no null or path checks.
      Me.DretorioResposta = DretorioResposta
      Me.DretorioRequisicao = DretorioRequisicao

      Me.NomeComercial = NomeComercial
      Me.RazaoSocial = RazaoSocial
      Me.VersaoAplicativo = VersaoAplicativo
      Me.TipoVia = TipoVia
    End Sub

  End Class

End Namespace
