' Converts configuration words to and from search, focus and price-table enums. Most converters
' upper-case their input first. The three TipoPesquisa converters each test for a single keyword
' and otherwise give Referencia, while FormaPesquisa and FocoInicial leave the ByRef target
' untouched when nothing matches.
Namespace Modelos.Tipos

Public Class CancelarPorConversor

    Public Shared Sub TryParse(valor As String, ByRef resultado As TipoPesquisa)
        ' Only "ITEM" in any letter case selects Codigo, and every other value, including empty,
        ' selects Referencia. A null valor throws at ToUpper.
        If valor.ToUpper = "ITEM" Then
            resultado = TipoPesquisa.Codigo
        Else
            resultado = TipoPesquisa.Referencia
        End If
    End Sub

End Class

Public Class TipoCodigoConversor

    Public Shared Sub TryParse(valor As String, ByRef resultado As TipoPesquisa)
        ' Works the same way, with "NUMERICO" as the only word that selects Codigo.
        If valor.ToUpper = "NUMERICO" Then
            resultado = TipoPesquisa.Codigo
        Else
            resultado = TipoPesquisa.Referencia
        End If
    End Sub

End Class
Public Class TipoEtiquetaBalancaConversor

    Public Shared Sub TryParse(valor As String, ByRef resultado As TipoPesquisa)
        ' Works the same way, with "PRECO" as the only word that selects Codigo.
        If valor.ToUpper = "PRECO" Then
            resultado = TipoPesquisa.Codigo
        Else
            resultado = TipoPesquisa.Referencia
        End If
    End Sub

End Class

Public Class FormaPesquisaConversor

    Public Shared Sub TryParse(valor As String, ByRef resultado As FormaPesquisa)
        ' When neither word matches, resultado keeps the caller's value, so that value acts as the
        ' default.
        If valor.ToUpper = "EXATA" Then
            resultado = FormaPesquisa.Exata
        ElseIf valor.ToUpper = "ALEATORIA" Then
            resultado = FormaPesquisa.Aleatoria
        End If
    End Sub

End Class

Public Class FocoInicialConversor

    Public Shared Sub TryParse(valor As String, ByRef resultado As FocoInicial)
        ' Unmatched text leaves resultado unchanged.
        Select Case valor.ToUpper
            Case "CODIGO"
                resultado = FocoInicial.Codigo
            Case "CODIGOBARRAS"
                resultado = FocoInicial.CodigoBarras
            Case "DESCRICAO"
                resultado = FocoInicial.Descricao
            Case "REFERENCIA"
                resultado = FocoInicial.Referencia
        End Select
    End Sub

End Class

Public Class TabelaPrecoConversor

    ''' <summary>
    ''' Unlisted Preco values leave resultado unchanged. For example, PrecoC gives "C", and
    ''' Parse("C") returns PrecoC again.
    ''' </summary>
    Public Shared Sub TryParse(valor As Preco, ByRef resultado As String)
        Select Case valor
            Case TipoPrecoVenda.Preco.PrecoVenda
                resultado = "PADRAO"
            Case TipoPrecoVenda.Preco.PrecoA
                resultado = "A"
            Case TipoPrecoVenda.Preco.PrecoB
                resultado = "B"
            Case TipoPrecoVenda.Preco.PrecoC
                resultado = "C"
            Case TipoPrecoVenda.Preco.PrecoD
                resultado = "D"
            Case TipoPrecoVenda.Preco.PrecoE
                resultado = "E"
        End Select
    End Sub

    Public Shared Function Parse(valor As String) As Preco
        ' This compares without upper-casing, so "a", empty or null all fall to Case Else and give
        ' PrecoVenda.
        Select Case valor
            Case "PADRAO"
                Return Preco.PrecoVenda
            Case "A"
                Return Preco.PrecoA
            Case "B"
                Return Preco.PrecoB
            Case "C"
                Return Preco.PrecoC
            Case "D"
                Return Preco.PrecoD
            Case "E"
                Return Preco.PrecoE
            Case Else
                Return Preco.PrecoVenda
        End Select
    End Function

End Class


''' <summary>
''' The program's code at the help-message service (033's My.Settings.Codigo_App), which its help
''' messages carry as CodigoProduto.
''' </summary>
Public Enum Produto
    Mireria = 6
End Enum

End Namespace
