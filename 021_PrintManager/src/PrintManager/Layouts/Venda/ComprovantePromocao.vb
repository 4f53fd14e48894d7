' Builds the printable lines of a promotion receipt for a list of order items: a body with one
' discount row per item plus a total, and an optional store header. GetImpressao and GetCabecalho
' append to their own field lists through AdicionarLinha and AdicionarCabecalho and return those
' same lists, so a second call on one instance repeats every line. Each line's text passes through
' encode and gets a Tahoma font of the requested size, a style and an alignment. The header reads
' the seller and the store from the cloud database through controllers that are created on first
' use and kept for the instance's lifetime.
Imports System.Text
Imports PrintManager.PrintManager
Imports PrintManager.PrintManager.Enums
Imports Mireria.Configuracao
Imports Mireria.Configuracao.Enuns
Imports Mireria.DataManager
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Util

Namespace PrintManager.Layouts.Venda
    Public Class ComprovantePromocao
        ''' <summary>
        ''' Items given to the constructor; the body prints one row per item and the header looks up
        ''' the attendant of the first item only.
        ''' </summary>
        Private mListaItens As List(Of Modelo.PedidoItem)
        Private mEmpresa As Modelo.Empresa

        ''' <summary>
        ''' Header lines accumulate here across calls and GetCabecalho returns this list itself, not
        ''' a copy.
        ''' </summary>
        Private listaLinhasCabecalho As New List(Of LinhaCabecalho)
        Private pularLinha As Boolean
        Private mControleEmpresa As ControleEmpresa
        Private mControleVendedor As ControleVendedor
        Private mControleMercadoria As ControleMercadoria


        ''' <summary>
        ''' Body lines accumulate here in print order; GetImpressao returns this same list.
        ''' </summary>
        Private listaLinhas As New List(Of LinhaImpressao)

        Sub New(ListaItens As List(Of Modelo.PedidoItem))
            mListaItens = ListaItens

        End Sub

        Public Function GetImpressao() As List(Of LinhaImpressao)
            AdicionarLinha("", 10, FontStyle.Regular, TipoAlinhamento.PADRAO)
            AdicionarLinha("COMPROVANTE PROMOÇÃO", 10, FontStyle.Bold, TipoAlinhamento.CENTRALIZADO)
            AdicionarLinha("PROMOÇÃO CONCEDIDA NOS ITENS ABAIXO            ", 10, FontStyle.Regular)
            AdicionarLinha("", 10, FontStyle.Bold)
            AdicionarLinha("DESCRICAO          QTDE    DESC.UN        TOTAL", 10, FontStyle.Bold)
            AdicionarLinha("-----------------------------------------------", 10, FontStyle.Bold)
            ' Sums the same Truncar.ValorECF values that the TOTAL column prints, not the raw
            ' discounts, so the footer agrees with the rows above it.
            Dim TotalDesconto As Decimal
            For Each itemimpressao In mListaItens
                Dim strItem As String = String.Empty
                ' Row layout is description 14, quantity 8, unit discount 10 and total 12, each
                ' followed by a space; Left cuts long descriptions and Right keeps the rightmost
                ' characters if a number outgrows its width.
                strItem += Left(itemimpressao.DescricaoItem.PadRight(14), 14) & " "
                strItem += Right(itemimpressao.Quantidade.ToString("0.000").PadLeft(8), 8) & " "
                ' Unit discount is the item discount divided by quantity; a discount of 5 over
                ' quantity 2 gives ValorECF of 2.5, and a zero quantity makes Decimal.Divide throw
                ' DivideByZeroException.
                strItem += Right(Truncar.ValorECF(Decimal.Divide(itemimpressao.DescontoValor, itemimpressao.Quantidade)).ToString("0.00").PadLeft(10), 10) & " "
                strItem += Right(Truncar.ValorECF(itemimpressao.DescontoValor).ToString("0.00").PadLeft(12), 12) & " "
                AdicionarLinha(strItem, 10, FontStyle.Bold)
                TotalDesconto += Truncar.ValorECF(itemimpressao.DescontoValor)
            Next

            AdicionarLinha("-----------------------------------------------", 10, FontStyle.Bold)
            ' "TOTAL " is 6 characters and the amount is padded to 41, so the line is 47 wide like
            ' the dash rule.
            AdicionarLinha("TOTAL " & Right(TotalDesconto.ToString("0.00").PadLeft(41), 41), 10, FontStyle.Bold)
            AdicionarLinha("", 10, FontStyle.Regular)
            ' The width of 47 matches the dash rule, so the wrapped notice lines up with the rest
            ' of the receipt.
            AdicionarDividirLinhas("PROMOCAO VALIDA SOMENTE NO MOMENTO DA COMPRA. A APRESENTACAO DESTE CUPOM E OBRIGATORIA EM CASO DE DEVOLUCAO OU TROCA DESTAS MERCADORIAS", 47, 10, FontStyle.Regular, TipoAlinhamento.CENTRALIZADO)

            Return listaLinhas
        End Function

        Public Function GetCabecalho() As List(Of LinhaCabecalho)
            ' When the setting is off, nothing is added and the list is returned as it stands,
            ' which is empty on a first call.
            If MireriaConfig.PMImprimirCabecalho Then
                ' The item list must not be empty and the seller must be found, because both
                ' results are dereferenced without a check and would raise NullReferenceException.
                Dim vendedor = GetControleVendedor.BuscarById(mListaItens.FirstOrDefault.AtendenteItemID)
                ' Single quotes in the store name are doubled so it stays inside the SQL literal
                ' (a'b becomes Nome='a''b'); a Nothing Loja gives Nome='', and only the first
                ' matching store is used.
                Dim empresa = GetControleEmpresa.BuscarByWhere($"Nome='{vendedor.Loja?.Replace("'", "''")}'").FirstOrDefault
                If empresa IsNot Nothing Then
                AdicionarCabecalho(empresa.RazaoSocial, 10, FontStyle.Bold, TipoAlinhamento.PADRAO)
                AdicionarCabecalho($"{empresa.Endereco} {empresa.Bairro}-{empresa.UF}", 10, FontStyle.Bold, TipoAlinhamento.PADRAO)
                Dim CNPJCaption As String = "CNPJ:"
                If (MireriaConfig.MEI_Ativado) Then
                    CNPJCaption = "CPF\CNPJ:"
                End If
                AdicionarCabecalho($"{CNPJCaption}{empresa.CNPJ}        IE:{empresa.IE}", 10, FontStyle.Bold, TipoAlinhamento.PADRAO)
                End If
                ' Added whenever the setting is on, even when no store was found; DateTime.Now is
                ' formatted with the current culture.
                AdicionarCabecalho($"Data/Hora {DateTime.Now}   ", 10, FontStyle.Bold, TipoAlinhamento.PADRAO)
            End If
            Return listaLinhasCabecalho
        End Function

        Private Shared Function FormataTexto(ByVal texto As String, limitedaLinha As Long) As String
            ' Integer division counts the full-width chunks; 70 characters at width 32 give 2
            ' chunks of 32 plus a 6-character remainder.
            Dim qtdLinhas As Long = texto.Length \ limitedaLinha
            Dim retorno As String
            For i As Long = 0 To qtdLinhas - 1
                retorno += texto.Substring(i * limitedaLinha, limitedaLinha) & vbCrLf
            Next
            ' The remainder is appended with no line break; when the length is an exact multiple
            ' it is empty, so the text ends with vbCrLf.
            retorno += texto.Substring(qtdLinhas * limitedaLinha, (texto.Length Mod limitedaLinha))
            Return retorno
        End Function

        Private Shared Function TratarFonteTexto(strTexto As String) As String
            ' Maps the configured font size to a characters-per-line width; any size not listed
            ' returns Nothing.
            Select Case MireriaConfig.BAR_ViasTamanhoFonte
                Case 10
                    Return FormataTexto(strTexto, 32) & vbCrLf
                Case 12
                    Return FormataTexto(strTexto, 27) & vbCrLf
                Case 14
                    Return FormataTexto(strTexto, 22) & vbCrLf
                Case 16
                    Return FormataTexto(strTexto, 19) & vbCrLf
                Case 18
                    Return FormataTexto(strTexto, 18) & vbCrLf
            End Select
            Return Nothing
        End Function

        ''' <summary>
        ''' Created on first call with the cloud connection string and cached in the field, so later
        ''' calls reuse the same controller.
        ''' </summary>
        Private Function GetControleEmpresa() As ControleEmpresa
            If mControleEmpresa Is Nothing Then
                mControleEmpresa = New ControleEmpresa(StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, TipoLocal.Nuvem))
                mControleEmpresa.Servidor = MireriaConfig.ServidorTipo
                mControleEmpresa.Local = TipoLocal.Nuvem
            End If

            Return mControleEmpresa
        End Function

        Private Function GetControleVendedor() As ControleVendedor
            If mControleVendedor Is Nothing Then
                mControleVendedor = New ControleVendedor(StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, TipoLocal.Nuvem))
                mControleVendedor.Servidor = MireriaConfig.ServidorTipo
                mControleVendedor.Local = TipoLocal.Nuvem
            End If

            Return mControleVendedor
        End Function
        Private Function GetControleMercadoria() As ControleMercadoria
            If mControleMercadoria Is Nothing Then
                mControleMercadoria = New ControleMercadoria(StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, TipoLocal.Nuvem))
                mControleMercadoria.Servidor = MireriaConfig.ServidorTipo
                mControleMercadoria.Local = TipoLocal.Nuvem
            End If
            Return mControleMercadoria
        End Function

        ''' <summary>
        ''' Adds one header line with the same encoding and font handling as AdicionarLinha, but
        ''' into the header list.
        ''' </summary>
        Private Sub AdicionarCabecalho(texto As String, TamanhoFonte As Integer, Estilo As FontStyle, Alinhamento As TipoAlinhamento)
            Dim Linha = New LinhaCabecalho()
            Linha.Texto = encode(texto.ToString())
            Dim Formatacao = New FormatacaoLinhaImpressao()
            Formatacao.Estilo = Estilo
            Formatacao.Fonte = New Font("Tahoma", TamanhoFonte)
            Linha.Formatacao = Formatacao
            Linha.Alinhamento = Alinhamento
            listaLinhasCabecalho.Add(Linha)
        End Sub

        ''' <summary>
        ''' Alignment defaults to PADRAO; the style is kept in Estilo while the Font itself carries
        ''' only the size.
        ''' </summary>
        Private Sub AdicionarLinha(texto As String, TamanhoFonte As Integer, Estilo As FontStyle, Optional Alinhamento As TipoAlinhamento = TipoAlinhamento.PADRAO)
            Dim Linha = New LinhaImpressao()
            Linha.Texto = encode(texto.ToString())
            Dim Formatacao = New FormatacaoLinhaImpressao()
            Formatacao.Estilo = Estilo
            Formatacao.Fonte = New Font("Tahoma", TamanhoFonte)
            Linha.Formatacao = Formatacao
            Linha.Alinhamento = Alinhamento
            listaLinhas.Add(Linha)
        End Sub

        Private Sub AdicionarDividirLinhas(strLinha As String, quantdadeCaracteres As Integer, TamanhoFonte As Integer, Estilo As FontStyle, Alinhamento As TipoAlinhamento)
            If Not String.IsNullOrEmpty(strLinha) Then
                ' A null or empty text adds no lines; otherwise each piece from DividirString
                ' becomes one body line with the same formatting.
                Dim listaLinha As List(Of String) = Util.Tools.DividirString(strLinha, quantdadeCaracteres)
                For Each item In listaLinha
                    AdicionarLinha(item, TamanhoFonte, Estilo, Alinhamento)
                Next
            End If
        End Sub


        ''' <summary>
        ''' Converte o texto pela codificação Windows-1252
        ''' </summary>
        ''' <param name="str">texto para encoding</param>
        ''' <returns>texto convertido pela codificação Windows-1252</returns>
        ''' <remarks></remarks>
        Private Function encode(str As String) As String
            If Not String.IsNullOrEmpty(str) Then
                Dim c1252 As Encoding = Encoding.GetEncoding("Windows-1252")
                Dim uni As Encoding = Encoding.Unicode
                Dim bytes = uni.GetBytes(str)
                ' A character that Windows-1252 cannot hold is replaced by the encoding's fallback
                ' character, so the printed text may differ from the input.
                Dim c1252bytes As Byte() = Encoding.Convert(uni, c1252, bytes)
                ' VB array bounds are upper indexes, so the count minus 1 sizes the array to
                ' exactly the decoded character count.
                Dim c1252chars(c1252.GetCharCount(c1252bytes, 0, c1252bytes.Length) - 1) As Char
                c1252.GetChars(c1252bytes, 0, c1252bytes.Length, c1252chars, 0)
                Return New String(c1252chars)
            Else
                ' Nothing and empty strings are returned unchanged without any conversion.
                Return str
            End If
        End Function

    End Class
End Namespace
