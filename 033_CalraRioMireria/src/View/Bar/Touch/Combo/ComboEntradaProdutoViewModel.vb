' Holds a product's summary for the combo flow: identity, description, combo and billing kinds,
' and a starting price, each under a snake_case JSON key.
Imports System.Text.Json.Serialization
Imports Newtonsoft.Json

Namespace View.Bar.Touch.Combo
    <JsonObject("produto")>
    Public Class ComboEntradaProdutoViewModel

        Sub New()

        End Sub

        <JsonPropertyName("id")>
        Public Property Id As Integer

        <JsonPropertyName("descricao")>
        Public Property Descricao As String

        <JsonPropertyName("tem_acompanhamento")>
        Public Property TemAcompanhamento As Boolean

        <JsonPropertyName("tipo_combo")>
        Public Property TipoCombo As Enums.TipoCombo

        ''' <summary>
        ''' This is typed as the TipoFaturamento enum here, but LancamentoComboViewModel keeps the
        ''' same key as a plain Integer.
        ''' </summary>
        <JsonPropertyName("tipo_faturamento")>
        Public Property TipoFaturamento As Enums.TipoFaturamento

        <JsonPropertyName("preco_apartir_de")>
        Public Property PrecoApartirDe As Double

    End Class

End Namespace
