Namespace Modelo
    ''' <summary>
    ''' Fuel pump nozzle (table A_CAIXA_POSTO_BICOS).
    ''' </summary>
    <Serializable>
    Public Class PostoBico
        Inherits ModeloBase

        Public Property Bico As Integer
        Public Property Bomba As Integer
        Public Property CodigoMercadoria As Integer
    End Class
End Namespace
