Namespace Modelo
    ''' <summary>
    ''' NFC-e numbering parameters (table A_CAIXA_NFCE_PARAMETROS).
    ''' </summary>
    <Serializable>
    Public Class NFCeParametros
        Inherits ModeloBase

        Public Property NumeroBaseEmissao As Integer
    End Class
End Namespace
