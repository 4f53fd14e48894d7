Namespace My.Resources
    ''' <summary>
    ''' The project's images. ValeUm58mm and ValeUm80mm (the ticket banner of FichaConsumo for 58 and
    ''' 80 mm paper) are blank placeholders.
    ''' </summary>
    Friend Module Resources
        Private Function Imagem(nome As String) As Global.System.Drawing.Bitmap
            Return New Global.System.Drawing.Bitmap(GetType(Resources).Assembly.GetManifestResourceStream("PrintManager." & nome & ".png"))
        End Function

        Friend ReadOnly Property ValeUm58mm As Global.System.Drawing.Bitmap
            Get
                Return Imagem("ValeUm58mm")
            End Get
        End Property

        Friend ReadOnly Property ValeUm80mm As Global.System.Drawing.Bitmap
            Get
                Return Imagem("ValeUm80mm")
            End Get
        End Property
    End Module
End Namespace
