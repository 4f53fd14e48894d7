Namespace Modelo
    ''' <summary>
    ''' Card terminal (POS) registered for a store's MF-e (table A_CAIXA_INTEGRAR_LOJAS_MFE_POS); the ids are
    ''' text as the store-management service hands them on.
    ''' </summary>
    <Serializable>
    Public Class IntegrarLojasMFePOS
        Inherits ModeloBase

        Public Property idLoja As String
        Public Property idAdquirente As String
        Public Property Descricao As String
        Public Property Serial As String
    End Class
End Namespace
