''' <summary>
''' Describes one printable header line; the constructor creates Formatacao so it starts non-null,
''' while text, alignment and font stay unset.
''' </summary>
Public Class LinhaCabecalho
    Sub New()
        Formatacao = New FormatacaoLinhaImpressao
    End Sub
    Property Texto As String
    Property Formatacao As FormatacaoLinhaImpressao
    Property Alinhamento As Global.PrintManager.PrintManager.Enums.TipoAlinhamento
    Property TipoFonte As Global.PrintManager.PrintManager.Enums.TipoFonte
    Property Negrito As Boolean
End Class
