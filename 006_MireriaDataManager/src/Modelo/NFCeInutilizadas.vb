Namespace Modelo
    ''' <summary>
    ''' NFC-e number voided at SEFAZ (table A_CAIXA_NFCE_INUTILIZADAS), with who voided it and when.
    ''' </summary>
    <Serializable>
    Public Class NFCeInutilizadas
        Inherits ModeloBase

        Public Property Numero As Integer
        Public Property Serie As Integer
        Public Property Usuario_Codigo As Integer
        Public Property Usuario_Nome As String
        Public Property LojaOrigem As String
        Public Property Data_Inutilizacao As Date
    End Class
End Namespace
