Namespace ModeloPAF
    ''' <summary>
    ''' Other document issued by the ECF (PAF-ECF register R06, table PAFECF_R06); text fields like R04.
    ''' </summary>
    <Serializable>
    Public Class R06
        Inherits Modelo.ModeloBase

        Public Property Tipo As String
        Public Property NumeroFabricacao As String
        Public Property MFAdicional As String
        Public Property ModeloECF As String
        Public Property NumeroUsuario As String
        Public Property COO As String
        Public Property GNF As String
        Public Property GRG As String
        Public Property CDC As String
        Public Property Denominacao As String
        Public Property DataFinalEmissao As String
        Public Property HoraFinalEmissao As String
        Public Property LojaOrigem As String
        Public Property DataReferencia As Date
    End Class
End Namespace
