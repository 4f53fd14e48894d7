Imports System.Drawing

Namespace Fiscal
''' <summary>
''' Prints a text file on a named printer as it stands (raw), the way the restaurant printers of
''' RestauranteElginNix and RestauranteGenerica take their slips: the printer's own font prints the
''' text, so the font asked for does not change the bytes sent.
''' </summary>
Public Class Printing

    Public Sub New(arquivo As String, impressora As String, fonte As String, tamanho As Single, estilo As FontStyle)
        If Not Global.Mireria.PrintManager.Util.RawPrinterHelper.SendBytesToPrinter(impressora, IO.File.ReadAllBytes(arquivo)) Then
            Throw New Exception($"Não foi possível imprimir na impressora {impressora}.")
        End If
    End Sub

End Class
End Namespace
