' Settings for a raffle-coupon campaign. Only Habilitar is a property; the rest are public fields,
' so anything that reflects over properties, such as data binding, sees only Habilitar.
Namespace ViewModels.CupomSorteio
Public Class CupomSorteioViewModel
    Public Property Habilitar As Boolean
    Public NomeSorteio As String
    Public DataInicio As DateTime
    Public DataFinal As DateTime
    Public DataSorteio As DateTime
    Public PremioDescricao As String
    Public ValorCupom As Decimal
    Public TipoCupom As TipoGeracaoCupomSorteio
    Public PerguntaSorteio As String
    Public MensagemFinalCupom As String
    Public RespostaSorteio As String

End Class
End Namespace
