' Holds four printing-related settings as plain properties with no logic.
Namespace Modelos.Dados
Public Class ImpressaoConfig

    Public Property ViaCancelamentoItem As Boolean
    Public Property ViasTamanhoFonte As Integer
    Public Property DeliveryQuantidadeVias As Integer
    Public Property SetoresImpressaoJuntar As Boolean

End Class
End Namespace
