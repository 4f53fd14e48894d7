''' <summary>
''' Interface usando tanto em MesaItem quando em PedidoItem
''' </summary>
Public Interface IMesaDeliveryItem
    ''' <summary>
    ''' Any member added here must be implemented by every item class using this interface.
    ''' </summary>
    Property DataHoraRegistro As Date
    Property Mercadoria As Modelo.Mercadoria
    Property Cancelado As Boolean
End Interface
