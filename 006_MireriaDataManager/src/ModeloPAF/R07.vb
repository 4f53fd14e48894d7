Namespace ModeloPAF
    ''' <summary>
    ''' Payment of a fiscal receipt (PAF-ECF register R07, table PAFECF_R07); text fields like R04.
    ''' </summary>
    <Serializable>
    Public Class R07
        Inherits Modelo.ModeloBase

        Public Property Tipo As String
        Public Property NumeroFabricacao As String
        Public Property MFAdicional As String
        Public Property ModeloECF As String
        Public Property NumeroUsuario As String
        Public Property COO As String
        Public Property CCF As String
        Public Property GNF As String
        Public Property MeioPagamento As String
        Public Property ValorPago As String
        Public Property IndicadorEstorno As String
        Public Property ValorEstornado As String
        Public Property LojaOrigem As String
        Public Property DataReferencia As Date
    End Class
End Namespace
