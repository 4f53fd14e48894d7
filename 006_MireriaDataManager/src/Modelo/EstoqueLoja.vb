Namespace Modelo
    ''' <summary>
    ''' Stock of a product in one store.
    ''' </summary>
    <Serializable>
    Public Class EstoqueLoja
        Inherits ModeloBase

        Public Property MercadoriaID As Integer
        Public Property Loja As String
        Public Property Estoque As Double
    End Class
End Namespace
