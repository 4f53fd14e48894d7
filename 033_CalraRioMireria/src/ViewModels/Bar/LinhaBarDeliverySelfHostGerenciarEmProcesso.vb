' Row data for a delivery order still in process: id, customer, neighborhood, transit time and
' elapsed process time.
Namespace ViewModels.Bar
Public Class LinhaBarDeliverySelfHostGerenciarEmProcesso
    Public Property idPedido As String
    Public Property Cliente As String
    Public Property Bairro As String
    Public Property DataTransito As DateTime
    Public Property TempoProcesso As Long

End Class
End Namespace
