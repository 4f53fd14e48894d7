Namespace Modelo
    ''' <summary>
    ''' City of the NF-e table of municipalities (table A_CAIXA_NFE_CIDADES): name and state.
    ''' </summary>
    <Serializable>
    Public Class NFeCidade
        Inherits ModeloBase

        Public Property Cidade As String
        Public Property sUF As String
    End Class
End Namespace
