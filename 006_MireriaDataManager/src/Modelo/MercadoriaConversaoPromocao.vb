Namespace Modelo
    ''' <summary>
    ''' Product row copied from the back office while its promotions still have to be converted
    ''' (BaseComparer/BaseCopia use it below back-office version 68 or fiscal-memory version 2):
    ''' the same table and columns as Mercadoria.
    ''' </summary>
    <Serializable>
    Public Class MercadoriaConversaoPromocao
        Inherits Mercadoria
    End Class
End Namespace
