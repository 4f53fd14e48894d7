' Describes one printable line that can carry text, an image, spacing, QR or barcode data, plus
' alignment and font options.
Imports System.Drawing

Public Class LinhaImpressao
    Sub New()
        ' Created here so Formatacao starts non-null on a new instance.
        Formatacao = New FormatacaoLinhaImpressao
    End Sub
    Property Texto As String
    Property Imagem As Image
    Property Espacamento As Integer
    Property QRCode As String
    Property BarCode As String
    Property Formatacao As FormatacaoLinhaImpressao
    Property Alinhamento As Global.PrintManager.PrintManager.Enums.TipoAlinhamento
    Property Fonte As Global.PrintManager.PrintManager.Enums.TipoFonte
    Property TipoFonte As Global.PrintManager.PrintManager.Enums.TipoFonte
    Property Negrito As Boolean
End Class
