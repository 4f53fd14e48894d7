' One selectable item within a combo option group, carrying its price, display order and combo
' item id.
Imports System.Text.Json.Serialization
Imports Newtonsoft.Json

Namespace View.Bar.Touch.Combo
    <JsonObject("produto_combo_item")>
    Public Class LancamentoComboOpcaoItemViewModel

        <JsonPropertyName("id")>
        Public Property Id As Integer

        <JsonPropertyName("descricao")>
        Public Property Descricao As String

        <JsonPropertyName("quantidade")>
        Public Property Quantidade As Integer

        <JsonPropertyName("preco_venda")>
        Public Property Preco As Double

        ''' <summary>
        ''' Only Newtonsoft.Json skips this property; System.Text.Json still writes it. The owning
        ''' option's Itens getter fills it in.
        ''' </summary>
        <Newtonsoft.Json.JsonIgnore>
        Public Property MercadoriaNomeCompleto As String


        <JsonPropertyName("ordem")>
        Public Property Ordem As Integer


        <JsonPropertyName("combo_item_id")>
        Public Property ComboItemId As Integer

    End Class
End Namespace
