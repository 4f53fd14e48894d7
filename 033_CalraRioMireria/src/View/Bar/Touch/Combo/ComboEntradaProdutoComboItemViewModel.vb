' Describes one product that can be picked inside a combo group, as a plain JSON data holder.
' ComboEntradaProdutoComboViewModel carries a list of these in ProdutoComboItens.
Imports System.Text.Json.Serialization
Imports Newtonsoft.Json

Namespace View.Bar.Touch.Combo
    <JsonObject("produto_combo_Item")>
    Public Class ComboEntradaProdutoComboItemViewModel

        ''' <summary>
        ''' The public parameterless constructor lets a deserializer create the object before it
        ''' sets each property.
        ''' </summary>
        Sub New()

        End Sub

        <JsonPropertyName("id")>
        Public Property Id As Integer

        <JsonPropertyName("produto_combo_id")>
        Public Property ProdutoComboId As Integer

        <JsonPropertyName("produto_descricao")>
        Public Property ProdutoDescricao As String

        <JsonPropertyName("produto_id")>
        Public Property ProdutoId As Integer

        <JsonPropertyName("preco_venda")>
        Public Property PrecoVenda As Double

        <JsonPropertyName("quantidade_selecionada")>
        Public Property QuantidadeSelecionada As Integer

        <JsonPropertyName("combo_item_id")>
        Public Property ComboItemId As Integer

    End Class

End Namespace
