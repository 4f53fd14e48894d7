' One component of a combo sale item, tied back to that item because its ParentGuid holds the
' item's GuidItem.
Imports System.Text.Json.Serialization
Imports Newtonsoft.Json

Namespace View.Bar.Touch.Combo
    <JsonObject("venda_item_composicao")>
    Public Class ComboSaidaVendaItemComposicaoViewModel 
        <JsonPropertyName("produto_id")>
        Public Property ProdutoId As Integer
        
        <JsonPropertyName("combo_item_id")>
        Public Property ComboItemId As Integer
        
        <JsonPropertyName("descricao")>
        Public Property Descricao As String
        
        ''' <summary>
        ''' The component quantity is a whole number, while the sale item's own quantity is a
        ''' Double.
        ''' </summary>
        <JsonPropertyName("quantidade")>
        Public Property Quantidade As Integer
        
        <JsonPropertyName("preco")>
        Public Property Preco As Double
        
        <JsonPropertyName("parent_guid")>
        Public Property ParentGuid As String
        
    End Class
End Namespace
