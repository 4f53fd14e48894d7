Namespace Modelo
    ''' <summary>
    ''' Customer deleted in the back office (table A_CAIXA_CLIENTE_DELETADO): ID is the deletion record,
    ''' cliente_id the customer.
    ''' </summary>
    <Serializable>
    Public Class ClienteDeletado
        Inherits ModeloBase

        Public Property cliente_id As Long
    End Class
End Namespace
