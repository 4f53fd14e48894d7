Option Compare Text
Imports System.Drawing
Imports System.IO
Imports Mireria.Configuracao

Public Class ImpressaoNfce


#Region "Comprovante NFCe"

    Sub New()

    End Sub

    ''' <summary>
    ''' Returns Nothing when no logo is configured. A value that is not valid Base64 throws.
    ''' </summary>
    Public Function ObterLogomarca() As Bitmap
        If MireriaConfig.PMLogo <> String.Empty Then
            Dim stream As New MemoryStream(Convert.FromBase64String(MireriaConfig.PMLogo))
            Dim newImage As New Bitmap(stream)
            newImage = ToBlackAndWhite(newImage)
            Return newImage
        End If
        Return Nothing
    End Function

    Private Function ToBlackAndWhite(bmp As Bitmap) As Bitmap
        ' On error the partly converted bitmap is returned.
        ' SetPixel throws on indexed pixel formats, leaving such logos unconverted.
        Try

            Dim x As Integer, y As Integer, g As Integer
            ' Gray is the plain average of R, G and B, rounded half to even: (10+20+31)/3 =
            ' 20.33 gives 20. Alpha becomes 255.
            For x = 0 To bmp.Width - 1
                '-> moves through the x pixels
                For y = 0 To bmp.Height - 1
                    '-> moves through the y pixels
                    g = (Convert.ToInt32(bmp.GetPixel(x, y).R) + bmp.GetPixel(x, y).G + bmp.GetPixel(x, y).B) / 3
                    '-> This algorithm converts each pixel to gray. 
                    '-> You can use a better algorithm
                    bmp.SetPixel(x, y, Color.FromArgb(g, g, g))

                Next y
            Next x
            Return bmp
        Catch ex As Exception
            Return bmp
        End Try
    End Function

#End Region

End Class
