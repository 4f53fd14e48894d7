Namespace Modelo
    ''' <summary>
    ''' Card acquirer registered for a store's MF-e (table A_CAIXA_INTEGRAR_LOJAS_MFE_ADQUIRENTE): the
    ''' acquirer's request key for the fiscal integrator.
    ''' </summary>
    <Serializable>
    Public Class IntegrarLojasMFeAdquirente
        Inherits ModeloBase

        Public Property idLoja As Integer
        Public Property idAdquirente As Integer
        Public Property AdquirenteDescricao As String
        Public Property CNPJAdquirente As String
        Public Property ChaveRequisicao As String
    End Class
End Namespace
