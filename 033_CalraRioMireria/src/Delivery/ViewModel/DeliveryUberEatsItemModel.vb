' Extends the Uber Eats API ItemModel with a category name and an enabled flag. The constructor
' fills the inherited fields by assigning each one from an existing ItemModel. The catalog grid
' rows read both added properties. These stay Nothing and False until a caller sets them.
Imports UberEats.Api.Models.UberEatsModel.Menus

Namespace Delivery.ViewModel
    Public Class DeliveryUberEatsItemModel
        Inherits ItemModel

        Private mCategoria As String
        Private mItemAtivado As Boolean

        Public Sub New(itemModel As ItemModel)
            SetProperties(itemModel)
        End Sub

        Public Property CategoriaItem As String
            Get
                Return mCategoria
            End Get
            Set(value As String)
                mCategoria = value
            End Set
        End Property


        Public Property ItemAtivado As Boolean
            Get
                Return mItemAtivado
            End Get
            Set(value As Boolean)
                mItemAtivado = value
            End Set
        End Property

        ''' <summary>
        ''' Assigns each inherited field listed here from the source. Any ItemModel field not listed
        ''' keeps its default, so a newly added API field must also be added here to carry over.
        ''' Passing Nothing throws on the first read.
        ''' </summary>
        Private Sub SetProperties(itemModel As ItemModel)
            id = itemModel.id
            external_data = itemModel.external_data
            title = itemModel.title
            description = itemModel.description
            image_url = itemModel.image_url
            price_info = itemModel.price_info
            quantity_info = itemModel.quantity_info
            suspension_info = itemModel.suspension_info
            modifier_group_ids = itemModel.modifier_group_ids
            tax_info = itemModel.tax_info
            nutritional_info = itemModel.nutritional_info
            dish_info = itemModel.dish_info
            visibility_info = itemModel.visibility_info
            tax_label_info = itemModel.tax_label_info
        End Sub
    End Class
End Namespace
