Namespace Modelo
    ''' <summary>
    ''' Standard note of a product group in the tables database (table mesaobservacao), copied from the
    ''' restaurant notes.
    ''' </summary>
    <Serializable>
    <BaseRestaurante>
    Public Class MesaObservacao
        Inherits ModeloBase

        Public Property Grupo As String
        Public Property Observacao As String
    End Class
End Namespace
