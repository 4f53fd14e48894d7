Namespace Util.CodigoBarras
    ''' <summary>The barcode checks the fiscal documents need, as 003's NFC-e applies them.</summary>
    Public NotInheritable Class Validador
        ''' <summary>True for a GTIN-8/12/13/14 whose check digit is right.</summary>
        Public Shared Function GTIN(codigoBarras As String) As Boolean
            Return Global.Mireria.ApiFiscalNFeManager.Util.ValidaFormato.GTIN(codigoBarras)
        End Function
    End Class
End Namespace
