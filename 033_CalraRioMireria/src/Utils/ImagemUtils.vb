Namespace Utils
    ''' <summary>Image helpers of the printouts (the Pix QR code slip).</summary>
    Public NotInheritable Class ImagemUtils

        ''' <summary>A copy of the image drawn at largura x altura pixels.</summary>
        Public Shared Function ResizeImage(imagem As Image, largura As Integer, altura As Integer) As Image
            Dim copia As New Bitmap(largura, altura)
            Using g = Graphics.FromImage(copia)
                g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                g.DrawImage(imagem, 0, 0, largura, altura)
            End Using
            Return copia
        End Function

    End Class
End Namespace
