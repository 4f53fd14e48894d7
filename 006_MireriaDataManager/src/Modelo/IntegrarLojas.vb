Namespace Modelo
    ''' <summary>
    ''' Store of the network linked to this one (table A_CAIXA_INTEGRAR_LOJAS); only declared by the sale
    ''' closing, no column is read.
    ''' </summary>
    <Serializable>
    Public Class IntegrarLojas
        Inherits ModeloBase

    End Class
End Namespace
