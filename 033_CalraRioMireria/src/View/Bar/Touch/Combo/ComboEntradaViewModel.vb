' Input model for the touch combo screen: the base product, its option groups and its add-ons
' (both lists of the same element type), and the observation texts offered for choice.
Imports System.Text.Json.Serialization
Imports Newtonsoft.Json

Namespace View.Bar.Touch.Combo
    <JsonObject("combo")>
    Public Class ComboEntradaViewModel

        <JsonPropertyName("produto")>
        Public Property Produto As ComboEntradaProdutoViewModel

        <JsonPropertyName("produto_combo")>
        Public Property ProdutoCombos As List(Of ComboEntradaProdutoComboViewModel)

        <JsonPropertyName("combo_adicionais")>
        Public Property ComboAdicionais As List(Of ComboEntradaProdutoComboViewModel)


        <JsonPropertyName("combo_observacoes")>
        Public Property Observacoes As List(Of String)
        ''' <summary>
        ''' The chosen observations are held as one string, unlike the list of observations offered.
        ''' </summary>
        Public Property ObservacoesSelecionadas As String
        Public Property HabilitarObservacoes As Boolean
#Region "Variaveis de controle"
        Public Property PrecoInicial As Decimal
        Public Property TituloPrincipal As String
        Public Property Exibir_ApartirDe As Boolean
#End Region
    End Class
End Namespace
