Namespace Modelo
    ''' <summary>
    ''' Kitchen note offered for restaurant items (table A_CAIXA_RESTAURANTE_OBSERVACOES).
    ''' </summary>
    <Serializable>
    Public Class RestauranteObservacao
        Inherits ModeloBase

        Public Property Grupo As String
        Public Property Observacao As String
    End Class
End Namespace
