Imports System.Drawing
Imports PrintManager.PrintManager.Enums

Namespace Util
    ''' <summary>
    ''' Collects the body lines of one printout (FichaConsumo's tickets): text padded to the
    ''' column width of its font size, separators and images.
    ''' </summary>
    Public Class Util_Impressoes
        Public Property ListaCorpo As New List(Of LinhaImpressao)

        ''' <summary>Columns per line for each font size; sizes not listed get 48 (size 8).</summary>
        Public Function GetQuantidadeDeColunas(tamanhoFonte As Integer) As Integer
            Select Case tamanhoFonte
                Case 10 : Return 38
                Case 12 : Return 31
                Case 14 : Return 27
                Case 16 : Return 23
                Case 18 : Return 20
                Case Else : Return 48
            End Select
        End Function

        ''' <summary>Cuts the text to the width and pads it with spaces for the alignment.</summary>
        Public Function AlinhaTexto(texto As String, alinhamento As TipoAlinhamento, quantColunas As Integer) As String
            texto = Left(If(texto, ""), quantColunas)
            Dim espaco = quantColunas - texto.Length
            Select Case alinhamento
                Case TipoAlinhamento.Centro
                    Dim direita = espaco \ 2
                    Return New String(" "c, espaco - direita) & texto & New String(" "c, direita)
                Case TipoAlinhamento.Direita
                    Return New String(" "c, espaco) & texto
            End Select
            Return texto
        End Function

        Public Sub AdicionarLinha(texto As String, tamanhoFonte As Integer, alinhamento As TipoAlinhamento, Optional negrito As Boolean = False)
            ListaCorpo.Add(New LinhaImpressao With {
                .Texto = texto,
                .Formatacao = New FormatacaoLinhaImpressao With {.Fonte = New Font("Courier New", tamanhoFonte), .Estilo = If(negrito, FontStyle.Bold, FontStyle.Regular)},
                .Alinhamento = alinhamento,
                .Negrito = negrito})
        End Sub

        ''' <summary>Splits the text into lines of quantidadeColunas characters, each aligned.</summary>
        Public Sub AdicionarLinha(texto As String, tamanhoFonte As Integer, quantidadeColunas As Integer, alinhamento As TipoAlinhamento, Optional negrito As Boolean = False)
            For Each parte In Tools.DividirString(texto, quantidadeColunas)
                AdicionarLinha(AlinhaTexto(parte, alinhamento, quantidadeColunas), tamanhoFonte, alinhamento, negrito)
            Next
        End Sub

        ''' <summary>A line of the separator's first character across the width.</summary>
        Public Sub AdicionarLinhaSeparador(separador As String, tamanhoFonte As Integer, quantidadeColunas As Integer)
            AdicionarLinha(New String(separador(0), quantidadeColunas), tamanhoFonte, TipoAlinhamento.PADRAO)
        End Sub

        Public Sub AdicionarImagem(imagem As Image, espacamento As Integer)
            ListaCorpo.Add(New LinhaImpressao With {.Imagem = imagem, .Espacamento = espacamento, .Texto = String.Empty,
                           .Formatacao = New FormatacaoLinhaImpressao With {.Fonte = New Font("Courier New", 10)}})
        End Sub
    End Class
End Namespace
