Namespace Modelo
    ''' <summary>
    ''' How a pizza with several flavours is priced (table A_CAIXA_RESTAURANTE_TIPO_CALCULO): TipoCalculo
    ''' "MÉDIA" averages the flavours, anything else takes the highest price.
    ''' </summary>
    <Serializable>
    Public Class RestauranteTipoCalculo
        Inherits ModeloBase

        Public Property TipoCalculo As String
    End Class
End Namespace
