' Builds a copy of a menu item detail field by field, then adds a local activation flag and one
' decimal price taken from the item's price list.
Imports PedeAi.Api.Models.PedeAiModels.Menu

Namespace Delivery.PedeAi

  Public Class DeliveryPedeaiItemModel
    Inherits ItemDetailModel

    ''' <summary>
    ''' The constructor never sets this, so new items start deactivated until a caller assigns it.
    ''' </summary>
    Private mItemAtivado As Boolean

    Public Property ItemAtivado() As Boolean
      Get
        Return Me.mItemAtivado
      End Get
      Set
        Me.mItemAtivado = Value
      End Set
    End Property

    Public Property Preco As Decimal

    Public Sub New(itemModel As ItemDetailModel)
      SetProperties(itemModel)
    End Sub

    Private Sub SetProperties(itemModel As ItemDetailModel)
      id = itemModel.id
      name = itemModel.name
      description = itemModel.description
      discount = itemModel.discount
      fast_order = itemModel.fast_order
      sequence = itemModel.sequence
      charge_pack = itemModel.charge_pack
      category_name = itemModel.category_name
      higher_price = itemModel.higher_price
      available = itemModel.available
      ' Only the first price counts: prices 12.5 then 15 give 12.5, and an empty list gives 0.
      If itemModel.prices.Count > 0 Then
        Me.Preco = Convert.ToDecimal(itemModel.prices.First.price)
      Else
        Me.Preco = 0
      End If
    End Sub

  End Class
End Namespace
