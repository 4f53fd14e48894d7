''' <summary>
''' View models for an order: a customer name and its product list, where each product's Total
''' always equals Quantidade × Preco (3 × 2.50 = 7.50) because the setter discards assigned values.
''' </summary>
Public Class TaNoMenuPedidoViewModel
    Public Property NomeCliente As String
    Public Property Produtos As New List(Of TaNoMenuProdutoViewModel)

End Class

Public Class TaNoMenuProdutoViewModel
    Public Property Codigo As Integer
    Public Property Descricao As String
    Public Property Quantidade As Integer
    Public Property Preco As Double
    Public Property Total As Double
        Get
            Return Me.Quantidade * Me.Preco
        End Get
        Set(value As Double)

        End Set
    End Property
End Class
