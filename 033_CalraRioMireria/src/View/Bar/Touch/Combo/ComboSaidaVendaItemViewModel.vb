' One sale line produced by a combo. GuidItem identifies the line, so other lines and compositions
' can point back to it through ParentGuid, forming parent and child entries within
' ComboSaidaViewModel.VendaItens.
Imports System.Text.Json.Serialization
Imports Newtonsoft.Json

Namespace View.Bar.Touch.Combo
    <JsonObject("venda_item")>
    Public Class ComboSaidaVendaItemViewModel


        <JsonPropertyName("guid_item")>
        Public Property GuidItem As String

        <JsonPropertyName("parent_guid")>
        Public Property ParentGuid As String

        <JsonPropertyName("produto_id")>
        Public Property ProdutoId As Integer

        <JsonPropertyName("tem_acompanhamento")>
        Public Property TemAcompanhamento As Boolean

        <JsonPropertyName("tipo_faturamento")>
        Public Property TipoFaturamento As Enums.TipoFaturamento

        <JsonPropertyName("descricao")>
        Public Property Descricao As String

        <JsonPropertyName("preco")>
        Public Property Preco As Double

        ''' <summary>
        ''' The quantity is a Double here, so fractional amounts fit, unlike the Integer quantities
        ''' in compositions.
        ''' </summary>
        <JsonPropertyName("quantidade")>
        Public Property Quantidade As Double

        <JsonPropertyName("adicional")>
        Public Property Adicional As Boolean

        <JsonPropertyName("habilitar_pizza")>
        Public Property HabilitarPizza As Boolean

        <JsonPropertyName("venda_item_composicao")>
        Public Property VendaItemComposicoes As List(Of ComboSaidaVendaItemComposicaoViewModel)

        ''' <summary>
        ''' Observations travel as one string here, not as ComboSaidaVendaItemObservacaoViewModel
        ''' entries.
        ''' </summary>
        <JsonPropertyName("venda_item_observacao")>
        Public Property VendaItemObservacoes As String

        <JsonPropertyName("pizza_tipo_calculo")>
        Public Property PizzaTipoCalculo As Enums.TipoCalculoPizza


    End Class
End Namespace
