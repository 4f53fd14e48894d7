' Row data for a delivery in transit: table and order ids, customer, neighborhood, courier and
' device.
Namespace ViewModels.Bar
Public Class LinhaBarDeliverySelfHostGerenciarEmTransito
    Public Property idMesa As Integer
    Public Property idPedido As Integer
    Public Property Cliente As String
    Public Property Bairro As String
    Public Property Entregador As String
    Public Property DataTransito As DateTime
    ''' <summary>
    ''' TempoTotal is stored on its own, not computed from process and transit times.
    ''' </summary>
    Public Property TempoProcesso As Long
    Public Property TempoTransito As Long
    Public Property TempoTotal As Long
    Public Property ShDispositivo As String

End Class
End Namespace
