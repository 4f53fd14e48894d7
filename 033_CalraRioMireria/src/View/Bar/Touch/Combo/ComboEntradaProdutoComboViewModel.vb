' Describes a combo or add-on group of a product, with its selectable items in ProdutoComboItens
' and its selection bounds in QuantidadeMinima and QuantidadeMaxima. The snake_case keys come from
' System.Text.Json's JsonPropertyName attributes. Newtonsoft's JsonObject attribute on the class
' does not read those names.
Imports System.Text.Json.Serialization
Imports Newtonsoft.Json

Namespace View.Bar.Touch.Combo
    <JsonObject("produto_combo_ou_adicional")>
    Public Class ComboEntradaProdutoComboViewModel

        Sub New()

        End Sub

        <JsonPropertyName("id")>
        Public Property Id As Integer

        <JsonPropertyName("produto_id")>
        Public Property ProdutoId As Integer

        <JsonPropertyName("descricao")>
        Public Property Descricao As String

        ''' <summary>
        ''' The bounds are Double while QuantidadeSelecionada is Integer, so comparing them widens
        ''' the count to Double.
        ''' </summary>
        <JsonPropertyName("quantidade_minima")>
        Public Property QuantidadeMinima As Double

        <JsonPropertyName("quantidade_maxima")>
        Public Property QuantidadeMaxima As Double

        <JsonPropertyName("produto_combo_item")>
        Public Property ProdutoComboItens As List(Of ComboEntradaProdutoComboItemViewModel)

        <JsonPropertyName("quantidade_selecionada")>
        Public Property QuantidadeSelecionada As Integer

        <JsonPropertyName("ordem")>
        Public Property Ordem As Integer

        <JsonPropertyName("pizza")>
        Public Property RestaurantePizza As Boolean

        <JsonPropertyName("pizza_tipo_calculo")>
        Public Property RestauranteTipoCalculo As Enums.TipoCalculoPizza

    End Class

End Namespace
