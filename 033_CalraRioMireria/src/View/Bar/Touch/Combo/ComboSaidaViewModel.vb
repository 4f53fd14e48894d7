' Output of the combo screen: the list of sale lines, linked to each other by their guids.
Imports System.Text.Json.Serialization
Imports Newtonsoft.Json

Namespace View.Bar.Touch.Combo
    <JsonObject("combo")>
    Public Class ComboSaidaViewModel

        <JsonPropertyName("venda_item")>
        Public Property VendaItens As List(Of ComboSaidaVendaItemViewModel)
        
    End Class
End Namespace
