' Carries a product being launched as a combo. It has the header fields of
' ComboEntradaProdutoViewModel plus option groups, add-ons, observations, prices, quantity and
' four display-state properties.
Imports System.Text.Json.Serialization
Imports Newtonsoft.Json

Namespace View.Bar.Touch.Combo
    <JsonObject("produto")>
    Public Class LancamentoComboViewModel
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
        <JsonPropertyName("tipo_faturamento")>
        Public Property TipoFaturamento As Integer
        <JsonPropertyName("preco_apartir_de")>
        Public Property PrecoApartirDe As Double
        ''' <summary>
        ''' Opcoes and Adicionais share the element type LancamentoComboOpcaoViewModel and differ
        ''' only in their JSON keys.
        ''' </summary>
        <JsonPropertyName("produto_combos")>
        Public Property Opcoes As List(Of LancamentoComboOpcaoViewModel)
        <JsonPropertyName("produto_adicionais")>
        Public Property Adicionais As List(Of LancamentoComboOpcaoViewModel)
        <JsonPropertyName("observacoes")>
        Public Property Observacoes As List(Of String)
        <JsonPropertyName("preco")>
        Public Property PrecoFinal As Double
        <JsonPropertyName("preco_incial")>
        Public Property PrecoInicial As Double
        ''' <summary>
        ''' Quantidade is a Double, unlike the Integer QuantidadeSelecionada counts in the combo
        ''' group and item types.
        ''' </summary>
        <JsonPropertyName("quantidade")>
        Public Property Quantidade As Double
        ''' <summary>
        ''' These four properties have no JsonPropertyName, so System.Text.Json reads and writes
        ''' them under their own property names unless a naming policy is configured.
        ''' </summary>
        Public Property ObservacoesSelecionadas As String
        Public Property TituloPrincipal As String
        Public Property Exibir_ApartirDe As Boolean
        Public Property HabilitarObservacoes As Boolean
    End Class
End Namespace
