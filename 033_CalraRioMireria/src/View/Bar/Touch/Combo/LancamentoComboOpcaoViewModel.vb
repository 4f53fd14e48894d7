' One option group of a combo, with its allowed item range and its items. Reading Itens fills each
' item's full name from this group's description, and CampoPesquisa builds a search text from the
' same data.
Imports System.Text.Json.Serialization
Imports Newtonsoft.Json

Namespace View.Bar.Touch.Combo
    <JsonObject("produto_combo")>
    Public Class LancamentoComboOpcaoViewModel

        <JsonPropertyName("id")>
        Public Property Id As Integer

        <JsonPropertyName("descricao")>
        Public Property Descricao As String

        <JsonPropertyName("quantidade_minima")>
        Public Property QuantidadeMinimaItens As Integer

        <JsonPropertyName("quantidade_maxima")>
        Public Property QuantidadeMaximaItens As Integer

        <JsonPropertyName("quantidade_selecionada")>
        Public Property QuantidadeSelecionada As Integer

        Private Property _itens As List(Of LancamentoComboOpcaoItemViewModel)

        <JsonPropertyName("produto_combo_item")>
        Public Property Itens As List(Of LancamentoComboOpcaoItemViewModel)
            Get
                ' Reading Itens returns Nothing if it was never set. Each read fills empty full names, e.g.
                ' option "Drink" and item "Cola" give "Drink Cola"; an existing name is kept even
                ' if Descricao changes.
                For Each item As LancamentoComboOpcaoItemViewModel In If(_itens, New List(Of LancamentoComboOpcaoItemViewModel)())
                    If String.IsNullOrEmpty(item.MercadoriaNomeCompleto) Then
                        item.MercadoriaNomeCompleto = $"{Descricao} {item.Descricao}"
                    End If
                Next

                Return _itens
            End Get
            Set
                ' Storing a list fills no names; that waits for the next read of Itens.
                _itens = Value
            End Set
        End Property

        Private Property _campoPesquisa As String

        <Newtonsoft.Json.JsonIgnore>
        Public Property CampoPesquisa As String
            Get

                ' The value is rebuilt on every read, so whatever the private setter stored is
                ' replaced. It reads _itens directly and so does not fill the full names.
                _campoPesquisa = Descricao

                For Each itemCombo As LancamentoComboOpcaoItemViewModel In If(_itens, New List(Of LancamentoComboOpcaoItemViewModel)())
                    ' Each item adds its text followed by a space, with no space after Descricao:
                    ' group "Drink" with items "Cola" and "Lima" gives "DrinkCola Lima ".
                    _campoPesquisa &= $"{itemCombo.Descricao} "
                Next

                Return _campoPesquisa

            End Get
            Private Set
                _campoPesquisa = Value
            End Set
        End Property


        ''' <summary>
        ''' These two properties carry no JSON name attribute, so they serialize under their
        ''' property names.
        ''' </summary>
        Public Property RestaurantePizza As Boolean

        Public Property RestauranteTipoCalculo As Enums.TipoCalculoPizza


    End Class
End Namespace
