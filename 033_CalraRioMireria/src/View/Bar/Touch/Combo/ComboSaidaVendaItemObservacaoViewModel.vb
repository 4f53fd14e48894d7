' Wraps one observation text for a sale item under the "descricao" key.
Imports System.Text.Json.Serialization
Imports Newtonsoft.Json

Namespace View.Bar.Touch.Combo
    <JsonObject("venda_item_observacao")>
    Public Class ComboSaidaVendaItemObservacaoViewModel

        <JsonPropertyName("descricao")>
        Public Property Descricao As String

    End Class
End Namespace
