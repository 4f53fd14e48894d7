' Builds the printable lines of a sales order slip. GetCabecalho produces optional company header
' lines, and GetImpressao produces the body: the cart banner, client and attendants, one row per
' item, and right-aligned totals. Both methods append to list fields owned by the instance and
' return those same lists. Nothing in the class clears them, so a second call on one instance
' appends a second copy. Every line passes through AdicionarLinha or AdicionarCabecalho, which
' attach a Courier New font, style and alignment and run the text through encode. Company, vendor
' and product lookups share controllers created lazily and kept for the instance's life.
Imports Mireria.DataManager
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Util
Imports System.Drawing
Imports System.Text
Imports Mireria.Configuracao
Imports PrintManager.PrintManager.Enums

Namespace PrintManager.Layouts.Venda
    Public Class PedidoDeVenda

        ''' <summary>
        ''' The order being printed; CabecalhoConferencia may fill in its Vendedor as a side effect
        ''' on the caller's object.
        ''' </summary>
        Dim mPedido As Pedido

        Dim totalParcial As Decimal
        ''' <summary>
        ''' Set from Pedido.DescontoValor in GetImpressao just before the discount line is written.
        ''' </summary>
        Dim valorDesconto As Decimal
        ''' <summary>
        ''' Filled only by AdicionarCabecalho and returned as is by GetCabecalho, so callers receive
        ''' this live list rather than a copy.
        ''' </summary>
        Dim listaLinhasCabecalho As New List(Of LinhaCabecalho)
        ''' <summary>
        ''' Filled only by AdicionarLinha, in the order the sections of GetImpressao run, and
        ''' returned directly by GetImpressao.
        ''' </summary>
        Dim listaLinhas As New List(Of LinhaImpressao)
        Private mControleEmpresa As ControleEmpresa
        Private mControleVendedor As ControleVendedor
        Private mControleMercadoria As ControleMercadoria

        ReadOnly Property Pedido As Pedido
            Get
                Return mPedido
            End Get
        End Property

        Public Sub New(mPedido As Pedido)
            Me.mPedido = mPedido
        End Sub

        ''' <summary>
        ''' Returns the header list; when PMImprimirCabecalho is off, or no company matches, the
        ''' list comes back without new lines (empty on a first call).
        ''' </summary>
        Public Function GetCabecalho() As List(Of LinhaCabecalho)
            If MireriaConfig.PMImprimirCabecalho Then
                Dim mVendedor = GetControleVendedor.BuscarById(mPedido.VendedorID)
                ' The company is found by the vendor's store name, with single quotes doubled to
                ' fit the SQL literal. A missing vendor or store gives Nome=''. Without a
                ' matching company no header lines are added.
                Dim mEmpresa = GetControleEmpresa.BuscarByWhere("Nome='" & mVendedor?.Loja?.Replace("'", "''") & "'").FirstOrDefault
                If mEmpresa Is Nothing Then Return listaLinhasCabecalho

                AdicionarCabecalho(mEmpresa.RazaoSocial, 10, FontStyle.Bold, TipoAlinhamento.PADRAO)
                AdicionarCabecalho(mEmpresa.Endereco & " " & mEmpresa.Bairro & "-" & mEmpresa.UF, 10, FontStyle.Bold, TipoAlinhamento.PADRAO)

                Dim classifCpfCnpj = "CNPJ:"
                ' With MEI enabled, the label also admits a CPF, since the CNPJ field may hold
                ' either.
                If MireriaConfig.MEI_Ativado Then classifCpfCnpj = "CPF\CNPJ:"

                AdicionarCabecalho(String.Format("{0}{1}        IE:{2}", classifCpfCnpj, mEmpresa.CNPJ, mEmpresa.IE), 10, FontStyle.Bold, TipoAlinhamento.PADRAO)
                ' Date.Now is taken when the header is built and formatted with the current
                ' culture's default date and time pattern.
                AdicionarCabecalho(String.Format("Data/Hora {0}   ", Date.Now, mEmpresa.IE), 10, FontStyle.Bold, TipoAlinhamento.PADRAO)
                AdicionarCabecalho(String.Format("Cliente:{0}   ", mPedido.Cliente.NomeFantasia), 10, FontStyle.Bold, TipoAlinhamento.PADRAO)

                Return listaLinhasCabecalho
            End If

            Return listaLinhasCabecalho
        End Function

        ''' <summary>
        ''' Sections are written in a fixed order: conference header, item column header and rows,
        ''' separator, optional discount, total and footer. Reordering the calls reorders the
        ''' printout.
        ''' </summary>
        Public Function GetImpressao() As List(Of LinhaImpressao)
            Dim quant As Double = 0
            Dim descontoValorItem = False

            CabecalhoConferencia()

            Dim continua = False
            Dim listaItems As New List(Of PedidoItem)
            listaItems = mPedido.Itens
            ImprimirItens(listaItems)

            AdicionarLinha("------------------------------------------------", 10, FontStyle.Regular, TipoAlinhamento.PADRAO)

            ' The total is the sum of each item's Total, truncated by Truncar.ValorECF, over every
            ' item in the order. The discount is printed separately and is not subtracted here.
            Pedido.Itens.ForEach(Function(f)

                                     quant = quant + Truncar.ValorECF(Convert.ToDouble(f.Total))

                                     Return True
                                 End Function)

            valorDesconto = Pedido.DescontoValor

            quant = quant

            Dim descontoDescricao = "VALOR TOTAL: "

            If Pedido.DescontoValor > 0 Then
                ' Right-aligns to 47 columns. For a discount of 5, "5.00" plus the 13-character
                ' label is 17 characters, so 30 spaces are prepended. Text longer than 47 makes
                ' Space receive a negative count, which throws.
                AdicionarLinha(Space(47 - Len(Convert.ToDouble(valorDesconto).ToString("0.00") & "Desconto(-): ")) & "Desconto(-): " & Convert.ToDouble(valorDesconto).ToString("0.00"), 30, FontStyle.Regular, TipoAlinhamento.PADRAO)
            End If

            AdicionarLinha("", 10, FontStyle.Bold, TipoAlinhamento.PADRAO)

            ' Same 47-column right alignment. For a total of 123.45, "123.45" plus "VALOR TOTAL: "
            ' is 19 characters, giving 28 leading spaces.
            AdicionarLinha(Space(47 - Len(quant.ToString("0.00") & "VALOR TOTAL: ")) & "VALOR TOTAL: " & quant.ToString("0.00"), 30, FontStyle.Bold, TipoAlinhamento.PADRAO)

            AdicionarLinha("", 8, FontStyle.Regular, TipoAlinhamento.CENTRALIZADO)
            AdicionarLinha("EMPRESA EXEMPLO - 00 00000000", 10, FontStyle.Regular, TipoAlinhamento.CENTRALIZADO)

            Return listaLinhas
        End Function


        ''' <summary>
        ''' Writes one fixed-width row per item. The description is cut to 22 characters and padded
        ''' to 23, and the quantity is padded to 6, followed by " x ", the price, " = " and the
        ''' truncated subtotal. A quantity wider than 6 characters makes Space receive a negative
        ''' count and throw.
        ''' </summary>
        Private Sub ImprimirItens(ListaItens As List(Of PedidoItem))
            Dim line = String.Empty
            Dim linhaPreco = String.Empty
            Dim valorTotal As Decimal = 0
            CabecalhoItens()

            For Each item In ListaItens

                Dim mMercadoria = GetControleMercadoria.BuscarById(item.MercadoriaID)

                '1 col
                line += Left(item.Mercadoria.Descricao, 22) & Space(23 - Len(Left(item.Mercadoria.Descricao, 22)))
                line += item.Quantidade & Space(6 - item.Quantidade.ToString.Length)
                line += " x "
                ' The padding uses the distance from 7 characters. "12.50" (5 characters) gets 2
                ' spaces, a 7-character price gets none, and a 9-character price also gets 2.
                line += Convert.ToDouble(item.Preco).ToString("0.00") & Space(Math.Abs(Len(Convert.ToDouble(item.Preco).ToString("0.00")) - 7))

                line += " = "
                line += Truncar.ValorECF(Convert.ToDouble(item.SubTotal)).ToString("0.00")

                Dim t = Truncar.ValorECF(Convert.ToDouble(item.SubTotal))

                AdicionarLinha(line, 10, FontStyle.Regular, TipoAlinhamento.PADRAO)

                ' Cancelled items still print their full row, followed by a separate "cancelado"
                ' line.
                If item.Cancelado Then
                    AdicionarLinha("cancelado", 10, FontStyle.Regular, TipoAlinhamento.PADRAO)
                End If

                ' Reset so the next item starts a fresh row instead of concatenating onto this
                ' one.
                line = String.Empty

                If Not item.Cancelado Then
                    valorTotal = valorTotal + (item.Preco * item.Quantidade)
                End If
            Next

        End Sub

        ''' <summary>
        ''' The header text is spaced to line up with the 23-column description and 6-column
        ''' quantity used in ImprimirItens.
        ''' </summary>
        Private Sub CabecalhoItens()
            'Cabeçalho
            AdicionarLinha("DESC                   QTD    X PRECO   =  TOTAL", 10, FontStyle.Bold, TipoAlinhamento.PADRAO)
            AdicionarLinha("------------------------------------------------", 10, FontStyle.Regular, TipoAlinhamento.PADRAO)
        End Sub

        ''' <summary>
        ''' Writes the conference block: an optional panel code, the cart number in large type, a
        ''' notice, the client name and the list of attendants.
        ''' </summary>
        Private Sub CabecalhoConferencia()
            Dim mPedidoTitulo As String = IIf(MireriaConfig.Vendas_PesquisarPorComanda, "Comanda", "Mesa")

            ' The "hmss" pattern yields hour (12-hour, no leading zero), minute (no leading zero)
            ' and two-digit seconds. At least four characters always result, so Substring(0, 4) is
            ' safe. For 11:45:30 it gives "114530", printed as "1145"; for 1:05:08 it gives
            ' "1508".
            If MireriaConfig.Modulos_PainelEletronico Then AdicionarLinha("Painel: " & mPedido.DataVenda.ToString("hmss").Substring(0, 4), 10, FontStyle.Regular, TipoAlinhamento.PADRAO)
            AdicionarLinha("------------------------------------------------", 10, FontStyle.Regular, TipoAlinhamento.PADRAO)

            AdicionarLinha(String.Format("CARRINHO - {0}", Pedido.ID), 30, FontStyle.Bold, TipoAlinhamento.CENTRALIZADO)
            AdicionarLinha(vbCrLf, 10, FontStyle.Bold, TipoAlinhamento.CENTRALIZADO)
            AdicionarLinha(("AGUARDE A EMISSÃO DO CUPOM FISCAL"), 7, FontStyle.Bold, TipoAlinhamento.CENTRALIZADO)

            AdicionarLinha("------------------------------------------------", 10, FontStyle.Regular, TipoAlinhamento.PADRAO)

            AdicionarLinha("Nome:" & mPedido.Cliente.NomeFantasia, 30, FontStyle.Bold, TipoAlinhamento.PADRAO)

            Dim ListaAtendentes As New List(Of String)

            ' VB string equality treats Nothing as equal to String.Empty, so items with a missing
            ' attendant name are excluded along with blank ones.
            ListaAtendentes = mPedido.Itens.Where(Function(f) Not f.AtendenteItemNome = String.Empty).ToList().[Select](Function(item) item.AtendenteItemNome).Distinct().ToList

            If mPedido.Vendedor Is Nothing Then
                'O atributo de pedido é populado por meio do vendedorID
                mPedido.Vendedor = GetControleVendedor.BuscarById(mPedido.VendedorID)
            End If

            ' The vendor's name is appended after the item attendants, so it may duplicate one of
            ' them; the Distinct in the loop below removes that repeat.
            If mPedido.Vendedor IsNot Nothing Then ListaAtendentes.Add(mPedido.Vendedor.Nome)

            Dim atendentes As String
            Dim i = 1
            ' Joins names with ", " except after the last. Items "Ana", "Ana", "Bia" plus vendor
            ' "Ana" give "Ana, Bia". With no names, atendentes stays Nothing and the line reads
            ' "ATENDENTES: ".
            For Each atendente As String In ListaAtendentes.Distinct
                atendentes += atendente & IIf(i < ListaAtendentes.Distinct.Count, ", ", String.Empty)
                i += 1
            Next

            AdicionarLinha("ATENDENTES: " & atendentes, 30, FontStyle.Regular, TipoAlinhamento.PADRAO)

        End Sub


        ''' <summary>
        ''' Consolidates table items. Rows with NaoAgrupar False are grouped by origin table,
        ''' product code, description, price, table id, cancelled and remove flags, with quantity,
        ''' value and subtotal summed and an empty GUID. Rows with NaoAgrupar True are keyed by
        ''' their own quantities and GUID, so each stays separate. Both halves are then unioned.
        ''' </summary>
        Private Function GetTotalItemAgupado(mListaItens As List(Of MesaItem))

            Dim mListaItensUnion As IEnumerable

            ' Only building the query runs inside the Try. A Nothing list makes it throw here, and
            ' the exception is swallowed, so Nothing is returned. Because LINQ execution is
            ' deferred, errors during enumeration surface in the caller instead.
            Try
                mListaItensUnion = (From f In (From item In mListaItens Where item.NaoAgrupar = False).GroupBy(Function(item) New With {.NumeroMesaOrigem = item.NumeroMesaOrigem, .CodigoMercadoria = item.CodigoMercadoria, .Descricao = item.Descricao, .PrecoVendido = item.PrecoVendido, .IDMesa = item.IDMesa, .Cancelado = item.Cancelado, .Remover = item.Remover, .StrGuidItem = String.Empty}, Function(g) g, Function(g, queryAgrupada) New With {g.NumeroMesaOrigem, g.CodigoMercadoria, g.Descricao, g.PrecoVendido, g.IDMesa, g.Cancelado, g.Remover, g.StrGuidItem, queryAgrupada})
                                    Select f.NumeroMesaOrigem, f.CodigoMercadoria, f.Descricao, f.PrecoVendido, f.IDMesa, f.Cancelado, f.Remover, f.StrGuidItem, QuantidadeVendida = f.queryAgrupada.Sum(Function(q) q.QuantidadeVendida), ValorItem = f.queryAgrupada.Sum(Function(q) q.ValorItem), ValorSubTotalItem = f.queryAgrupada.Sum(Function(q) q.ValorSubTotalItem)).Union( _
                (From f In (From item In mListaItens Where item.NaoAgrupar = True).GroupBy(Function(item) New With {.NumeroMesaOrigem = item.NumeroMesaOrigem, .CodigoMercadoria = item.CodigoMercadoria, .Descricao = item.Descricao, .PrecoVendido = item.PrecoVendido, .IDMesa = item.IDMesa, .Cancelado = item.Cancelado, .Remover = item.Remover, .QuantidadeVendida = item.QuantidadeVendida, .ValorItem = item.ValorItem, .ValorSubTotalItem = item.ValorSubTotalItem, .StrGuidItem = item.GUIDItem}, Function(g) g, Function(g, queryAgrupada) New With {g.NumeroMesaOrigem, g.CodigoMercadoria, g.Descricao, g.PrecoVendido, g.IDMesa, g.Cancelado, g.Remover, g.QuantidadeVendida, g.ValorItem, g.ValorSubTotalItem, g.StrGuidItem, queryAgrupada})
                                    Select f.NumeroMesaOrigem, f.CodigoMercadoria, f.Descricao, f.PrecoVendido, f.IDMesa, f.Cancelado, f.Remover, f.StrGuidItem, f.QuantidadeVendida, f.ValorItem, f.ValorSubTotalItem))
            Catch ex As Exception
            End Try

            Return mListaItensUnion

        End Function

        ''' <summary>
        ''' The font is always Regular at the given size; the requested style travels separately in
        ''' FormatacaoLinhaImpressao.Estilo. The base font is disposed once the derived one exists,
        ''' and the derived font is owned by the line.
        ''' </summary>
        Private Sub AdicionarLinha(texto As String, TamanhoFonte As Integer, Estilo As FontStyle, Alinhamento As TipoAlinhamento)
            Dim l As New LinhaImpressao

            Dim defFont As New Font("Courier New", TamanhoFonte)
            Dim bold As New Font(defFont, FontStyle.Regular)
            defFont.Dispose()

            l.Texto = encode(texto.ToString)

            Dim fmt As New FormatacaoLinhaImpressao
            fmt.Estilo = Estilo
            fmt.Fonte = bold
            l.Formatacao = fmt

            l.Alinhamento = Alinhamento

            listaLinhas.Add(l)
        End Sub

        ''' <summary>
        ''' Same construction as AdicionarLinha, but the line goes to the header list used by
        ''' GetCabecalho.
        ''' </summary>
        Private Sub AdicionarCabecalho(texto As String, TamanhoFonte As Integer, Estilo As FontStyle, Alinhamento As TipoAlinhamento)
            Dim l As New LinhaCabecalho
            l.Texto = encode(texto.ToString)
            Dim fmt As New FormatacaoLinhaImpressao
            fmt.Estilo = Estilo

            Dim defFont As New Font("Courier New", TamanhoFonte)
            Dim bold As New Font(defFont, FontStyle.Regular)
            defFont.Dispose()

            fmt.Fonte = bold
            l.Formatacao = fmt
            l.Alinhamento = Alinhamento
            'linhas cabeçalho
            listaLinhasCabecalho.Add(l)
        End Sub

        ''' <summary>
        ''' Created on first use and reused by this instance, always against the server location
        ''' from MireriaConfig.
        ''' </summary>
        Private Function GetControleEmpresa() As ControleEmpresa
            If mControleEmpresa Is Nothing Then
                mControleEmpresa = New ControleEmpresa(StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, Enuns.TipoLocal.Servidor))
                mControleEmpresa.Servidor = MireriaConfig.ServidorTipo
                mControleEmpresa.Local = Enuns.TipoLocal.Servidor
            End If

            Return mControleEmpresa
        End Function

        ''' <summary>
        ''' Same lazy pattern as GetControleEmpresa. One instance serves both the header lookup and
        ''' the vendor fill-in in CabecalhoConferencia.
        ''' </summary>
        Private Function GetControleVendedor() As ControleVendedor
            If mControleVendedor Is Nothing Then
                mControleVendedor = New ControleVendedor(StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, Enuns.TipoLocal.Servidor))
                mControleVendedor.Servidor = MireriaConfig.ServidorTipo
                mControleVendedor.Local = Enuns.TipoLocal.Servidor
            End If

            Return mControleVendedor
        End Function

        ''' <summary>
        ''' Same lazy pattern; created the first time ImprimirItens looks up a product.
        ''' </summary>
        Private Function GetControleMercadoria() As ControleMercadoria
            If mControleMercadoria Is Nothing Then
                mControleMercadoria = New ControleMercadoria(StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, Enuns.TipoLocal.Servidor))
                mControleMercadoria.Servidor = MireriaConfig.ServidorTipo
                mControleMercadoria.Local = Enuns.TipoLocal.Servidor
            End If

            Return mControleMercadoria
        End Function

        Private Function encode(ByVal str As String) As String

            If Not String.IsNullOrEmpty(str) Then

                ' Round-trips the text through Windows-1252, so the returned string only holds
                ' characters that code page can represent; anything it cannot map comes back
                ' substituted. Nothing or empty text is returned as is.
                Dim cp1252 As Encoding = Encoding.GetEncoding("Windows-1252")
                Dim utf16 As Encoding = Encoding.Unicode

                Dim utf16Bytes As Byte() = utf16.GetBytes(str)
                Dim win1252Bytes As Byte() = Encoding.Convert(utf16, cp1252, utf16Bytes)

                ' VB array declarations take the upper bound, hence the count minus one.
                Dim win1252Chars(cp1252.GetCharCount(win1252Bytes, 0, win1252Bytes.Length) - 1) As Char

                cp1252.GetChars(win1252Bytes, 0, win1252Bytes.Length, win1252Chars, 0)

                Return New String(win1252Chars)


            Else
                Return str
            End If
        End Function

    End Class
End Namespace
