' Builds the text lines for a non-fiscal order receipt from a Pedido, as two lists: header lines
' with the company's identification, and body lines with items, totals, payments, customer, order
' data and closing messages. GetCabecalho and GetImpressao fill these lists. The lists live in
' fields and are never cleared, so each call appends to what earlier calls added. Every line
' passes through AdicionarLinha or AdicionarCabecalho, which wrap text at QtdCol columns,
' round-trip it through Windows-1252 and attach a Courier New font, style and alignment. Seller,
' company, product and store-product records are read through controllers that are created on
' first use and kept for the life of the instance.
Imports PrintManager.PrintManager.Enums
Imports PrintManager.Util
Imports Mireria.Configuracao
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util

Namespace PrintManager.Layouts.Venda
    Public Class PedidoNaoFiscal

        ''' <summary>
        ''' The order being printed; ImprimirItens also writes back into its items (DescricaoItem,
        ''' and ValorDescontoPromocao for VALIDADE items).
        ''' </summary>
        Dim mPedido As Pedido

        ''' <summary>
        ''' Accumulators returned by GetCabecalho and GetImpressao. The same list object is returned
        ''' each time and keeps growing on repeated calls, so one instance serves one print.
        ''' </summary>
        Dim listaLinhasCabecalho As New List(Of LinhaCabecalho)
        Dim listaLinhas As New List(Of LinhaImpressao)

        ''' <summary>
        ''' Column width used for wrapping, separators and justification. It starts at 54, and the
        ''' constructor lowers it to 36 when the 58 mm roll setting is on.
        ''' </summary>
        Dim QtdCol As Integer = 54


        Const TamanhoFonteDefault = 7
        Const EstiloFonteDefault = FontStyle.Regular
        Const AlinhamentoFonteDefault = TipoAlinhamento.PADRAO

#Region "Controles"
        Private mControleEmpresa As ControleEmpresa
        Private mControleVendedor As ControleVendedor
        Private mControleMercadoria As ControleMercadoria
        Private mControleMercadoriaLoja As ControleMercadoriaLoja
#End Region


        Public Sub New(ByVal pedido As Pedido)
            Me.mPedido = pedido
            ' GetQuantidadeCaracteresImprimiveis returns either 36 or the current QtdCol, so after
            ' this line QtdCol is 36 or 54.
            QtdCol = GetQuantidadeCaracteresImprimiveis()
        End Sub

        Public Function GetCabecalho(Optional ByVal vendedorLogado As Vendedor = Nothing) As List(Of LinhaCabecalho)
            Dim ControleVendedor = GetControleVendedor()
            ' A logged seller, when given, wins over a lookup by the order's VendedorID; the
            ' company is then matched by name against that seller's Loja.
            Dim vendedor = If(vendedorLogado Is Nothing, ControleVendedor.BuscarById(mPedido.VendedorID), vendedorLogado)
            If MireriaConfig.PMImprimirCabecalho Then
                Dim controlEmp = GetControleEmpresa()
                ' Single quotes in the store name are doubled so the name stays inside the SQL
                ' string literal of the filter; only the first matching company is used.
                Dim empresa = controlEmp.BuscarByWhere($"Nome='{vendedor?.Loja?.Replace("'", "''")}'").FirstOrDefault()
                ' Without the header setting or a matching company, no header lines are added and
                ' the list is returned as it stands.
                If empresa IsNot Nothing Then
                AdicionarCabecalho(empresa.RazaoSocial, TamanhoFonte:=7, Estilo:=FontStyle.Bold, Alinhamento:=TipoAlinhamento.CENTRALIZADO)
                AdicionarCabecalho($"{empresa.Endereco},{empresa.Numero} - {empresa.Bairro}", TamanhoFonte:=7, Estilo:=FontStyle.Bold, Alinhamento:=TipoAlinhamento.CENTRALIZADO)
                AdicionarCabecalho($"{empresa.CEP} - {empresa.Cidade} - {empresa.UF}", TamanhoFonte:=7, Estilo:=FontStyle.Bold, Alinhamento:=TipoAlinhamento.CENTRALIZADO)
                AdicionarCabecalho($"CPF\CNPJ: {empresa.CNPJ}", TamanhoFonte:=7, Estilo:=FontStyle.Bold, Alinhamento:=TipoAlinhamento.CENTRALIZADO)
                AdicionarCabecalho($"Telefone: {empresa.Fone}", TamanhoFonte:=7, Estilo:=FontStyle.Bold, Alinhamento:=TipoAlinhamento.CENTRALIZADO)
                End If
            End If

            Return listaLinhasCabecalho
        End Function
        Public Function GetImpressao(Optional ByVal segundaVia As Boolean = False, Optional ByVal vendedorLogado As Vendedor = Nothing) As List(Of LinhaImpressao)

            ' The calls below fix the receipt layout: title and optional reprint mark, items,
            ' totals and payments, customer, a blank row, order date and number, then messages,
            ' with each block bounded by dash rows.
            AdicionarLinhaSeparador()
            AdicionarLinha("MEI - MICROEMPREENDEDOR INDIVIDUAL", TamanhoFonte:=7, Estilo:=FontStyle.Bold, Alinhamento:=TipoAlinhamento.CENTRALIZADO)

            If segundaVia Then
                AdicionarLinha("***REIMPRESSÃO***", TamanhoFonte:=7, Estilo:=FontStyle.Bold, Alinhamento:=TipoAlinhamento.CENTRALIZADO)
            End If

            AdicionarLinhaSeparador()
            ImprimirItens()
            AdicionarLinhaSeparador()
            ImprimirTotaisPagamentos()
            AdicionarLinhaSeparador()
            ImprimirCliente()
            ' A space separator yields a full-width row of spaces, which prints as a blank gap
            ' between the customer block and the order data.
            AdicionarLinhaSeparador(" ")
            ImprimirDadosPedido()
            AdicionarLinhaSeparador()

            ' vendedorLogado here only selects the company whose default message is printed; the
            ' seller name at the end still comes from the order's VendedorID.
            ImprimirObservacoes(vendedorLogado)

            AdicionarLinhaSeparador()

            Return listaLinhas
        End Function

        Private Sub ImprimirItens()

            ' The abbreviated column header is used on the 36-column roll.
            If GetQuantidadeCaracteresImprimiveis() > 36 Then
                AdicionarLinha("COD| REF| DESCRICAO| QTD| UND| VL UNI| VL TOTAL", TamanhoFonte:=7, Estilo:=FontStyle.Bold)
            Else
                AdicionarLinha("COD|REF|DESCRI|QTD|UND|VL UNI|TOTAL", TamanhoFonte:=7, Estilo:=FontStyle.Bold)
            End If

            AdicionarLinhaSeparador()
            ' Items print in ascending Indice order, whatever their order in the list.
            For Each item In mPedido.Itens.OrderBy(Function(e) e.Indice)
                Dim mercadoria = GetControleMercadoria().BuscarById(item.MercadoriaID)
                Dim codigoMercadoria As String = item.MercadoriaID
                Dim value As String = ""
                ' When both settings are on and both values exist, the reference replaces the
                ' barcode because it is assigned second. With neither, value stays empty and the
                ' line has two spaces between code and description.
                If MireriaConfig.Vendas_ImprimirCodigoBarra Then
                    If Not String.IsNullOrEmpty(item.CodigoBarras) Then
                        value = $" {item.CodigoBarras} "
                    End If
                End If
                If MireriaConfig.Vendas_ImprimirReferencia Then
                    If Not String.IsNullOrEmpty(mercadoria.Referencia) Then
                        value = $"{mercadoria.Referencia}"
                    End If
                End If
                ' The chosen description is stored back on the item before printing, so the order
                ' carries it afterwards.
                item.DescricaoItem = GetDescricaoMercadoria(item)
                AdicionarLinhasDividir($"{codigoMercadoria} {value} {item.DescricaoItem}")

                If Not String.IsNullOrEmpty(item.NFCe_infAdprod) Then
                    AdicionarLinhasDividir($"{item.NFCe_infAdprod}")
                End If

                ' The grade details line is printed only when grade search is on and the server
                ' type is not MireriaWebServer.
                If MireriaConfig.Modulos_PesquisaNaGrade And Not MireriaConfig.ServidorTipo = Enuns.TipoServidor.MireriaWebServer Then
                    AdicionarLinhasDividir($"OBS: Codigo barras: {item.CodigoBarras} Tamanho: {item.Tamanho} Cor: {item.Cor}")
                End If

                Dim precoUnitario As String
                Dim total As String

                ' A pre-sale item with DescontoItem above zero shows the Preco field, unless the
                ' setting to highlight pre-sale discounts is on; every other item shows
                ' PrecoBruto. The total is the quantity times the shown price.
                If mPedido.PreVenda And Not MireriaConfig.Modulos_Destacar_DescontoAcrecimo_Prevenda And item.DescontoItem > 0 Then
                    precoUnitario = item.Preco.ToString("N2")
                    total = (item.Quantidade * item.Preco).ToString("N2")
                Else
                    precoUnitario = $"{item.PrecoBruto.ToString("N2")}"
                    total = (item.Quantidade * item.PrecoBruto).ToString("N2")
                End If


                ' The quantity prints as its absolute value while the total keeps its sign. For
                ' example, Quantidade -2 at 5 prints "2" before the unit and -10 as the total,
                ' formatted by N2 in the current culture.
                Dim line2 As String = $"{Math.Abs(item.Quantidade)} {mercadoria.Unidade} X {precoUnitario}   {total}"
                ' Left padding right-aligns the line: a 20-character line at 54 columns gets 34
                ' leading spaces.
                line2 = Space(QtdCol - Len(line2)) & line2
                AdicionarLinha(line2)
                If item.TipoPromocao = "VALIDADE" Then
                    ' For VALIDADE promotions the saving is recomputed as the quantity times
                    ' (original sale price minus Preco): 3 units marked down from 10.00 to 8.00
                    ' give 6.00.
                    item.ValorDescontoPromocao = (item.Quantidade * (item.Mercadoria.PrecoVendaOriginal - item.Preco))
                End If
                ' The generic discount line is suppressed whenever a promotional saving is
                ' recorded, so an item never shows both lines; the discount is printed negated.
                If item.DescontoItem > 0 And item.ValorDescontoPromocao = 0 Then
                    AdicionarLinha(Definir2ColunasEsquerdaDireita("Desconto sobre item:", (item.DescontoItem * -1D).ToString("N2"), QtdCol))
                End If

                If item.TipoPromocao = "VALIDADE" And item.ValorDescontoPromocao > 0 Then
                    AdicionarLinha(Definir2ColunasEsquerdaDireita("Preço promocional, você economizou:", item.ValorDescontoPromocao.ToString("N2"), QtdCol))
                End If
            Next

            ' Non-VALIDADE promotional discounts are summed per MercadoriaID, so two rows of the
            ' same product with 1.50 and 0.50 produce one entry of 2.00.
            Dim DescontoPromocao = (
                From o In Me.mPedido.Itens
                Where o.DescontoPromocaoValor > 0 And o.TipoPromocao <> "VALIDADE"
                Group o By MercadoriaID = o.MercadoriaID Into g = Group
                Select CodigoItem = MercadoriaID, Valor = g.Sum(Function(x) x.DescontoPromocaoValor))


            For Each dp In DescontoPromocao

                ' The shorter wording suits the 36-column roll; either text still wraps if it is
                ' longer than QtdCol.
                If QtdCol <= 36 Then
                    AdicionarLinha($"Desconto promo. no item Cód. {dp.CodigoItem}: {dp.Valor.ToString("N2")}")

                Else
                    AdicionarLinha($"Desconto promocional no item Cód. {dp.CodigoItem}: {dp.Valor.ToString("N2")}")

                End If
            Next

        End Sub


        Private Sub ImprimirTotaisPagamentos()

            Dim totalGeral As Double
            Dim valorTotalvenda As Double
            Dim qtdItens As Double
            Dim outros As Double
            Dim valordesconto As Decimal
            Dim descontoTotal As Double
            ' Running sums over all items: gross product value through Truncar.ValorECF, item
            ' totals, quantity, other charges and per-item discounts. The lambda returns True only
            ' to fit the Function form; ForEach discards the result.
            mPedido.Itens.ForEach(Function(f)
                                      totalGeral += Truncar.ValorECF(f.NFCe_ValorProd)
                                      valorTotalvenda += Truncar.ValorECF(f.Total)
                                      ' qtdItens adds quantities, not item rows: 2 units plus 0.5
                                      ' of another item give 2.5.
                                      qtdItens += f.Quantidade
                                      outros += f.ValorOutros
                                      valordesconto += f.DescontoItem
                                      Return True
                                  End Function)

            ' The printed discount combines the order-level DescontoValor with the sum of the item
            ' discounts.
            descontoTotal = mPedido.DescontoValor + valordesconto

            valorTotalvenda -= If(valorTotalvenda < totalGeral, 0, descontoTotal)
            Dim troco As Double = Me.mPedido.Troco

            ' At 36 columns the count goes on a plain line instead of being spread across the
            ' width.
            If Me.QtdCol > 36 Then
                AdicionarLinhaJustificar("Qtde. Total de Itens", qtdItens.ToString)
            Else
                AdicionarLinha($"Qtde. Total de Itens {qtdItens.ToString}")
            End If
            AdicionarLinhaJustificar("Valor Total R$", totalGeral.ToString("N2"))

            If descontoTotal > 0 Then
                AdicionarLinhaJustificar("Desconto R$", descontoTotal.ToString("N2"))
            End If

            If outros > 0 Then
                Dim Texto = "Acrescimo R$"
                ' With a table number above zero, the extra charge is labelled as a service fee.
                If Me.mPedido.Mesa > 0 Then Texto = "+TAXA SERVIÇO R$"
                AdicionarLinhaJustificar(Texto, outros.ToString("N2"))
            End If


            ' The amount due is the gross total plus other charges, minus the combined discount
            ' when it is positive: 100.00 + 10.00 - 5.00 = 105.00. A zero or negative discount
            ' subtracts nothing.
            Dim valorPagar As Double = (totalGeral + outros) - IIf(descontoTotal > 0, descontoTotal, 0)


            AdicionarLinhaJustificar("Valor a Pagar R$", valorPagar.ToString("N2"))

            AdicionarLinhaJustificar("FORMA DE PAGAMENTO", "VALOR PAGO R$")

            For Each pagamento As Pagamento In mPedido.Pagamentos
                ' ValorDigitado is shown when it is above zero, otherwise ValorPago.
                AdicionarLinhaJustificarPagamento(pagamento.Descricao, If(pagamento.ValorDigitado > 0, pagamento.ValorDigitado.ToString("N2"), pagamento.ValorPago.ToString("N2")))
            Next

            If troco > 0 Then
                AdicionarLinhaJustificar("Troco", troco.ToString("N2"))
            End If


        End Sub

        Private Sub ImprimirCliente()
            ' The name defaults to CONSUMIDOR when there is no client or the client has no
            ' RazaoSocial; when Cliente is Nothing, only this line prints.
            Dim str = "Nome: CONSUMIDOR"
            If mPedido.Cliente Is Nothing Then
                AdicionarLinha($"{str}")
            Else
                Dim nome = If(String.IsNullOrEmpty(mPedido.Cliente.RazaoSocial), str, $"Nome: {mPedido.Cliente.RazaoSocial}")
                AdicionarLinhasDividir($"{nome}")
                ' A client document of eleven zeros counts as absent, and a non-empty
                ' NFCe_Documento on the order replaces the client's document either way.
                Dim cpf = If(String.IsNullOrEmpty(mPedido.Cliente.CNPJ) Or mPedido.Cliente.CNPJ = "00000000000", "", mPedido.Cliente.CNPJ)
                If Not String.IsNullOrEmpty(mPedido.NFCe_Documento) Then
                    cpf = mPedido.NFCe_Documento
                End If
                If Not String.IsNullOrEmpty(cpf) Then
                    AdicionarLinha($"CPF: {cpf}")
                End If

                ' A missing street number prints as 000, but only alongside a street; without
                ' Endereco the address line is dropped.
                Dim numero = If(String.IsNullOrEmpty(mPedido.Cliente.EnderecoNumero), "000", mPedido.Cliente.EnderecoNumero)
                Dim endereco = If(String.IsNullOrEmpty(mPedido.Cliente.Endereco), "", $"End.: {mPedido.Cliente.Endereco}, {numero}")
                Dim bairro = If(String.IsNullOrEmpty(mPedido.Cliente.Bairro), "", $"Bairro: {mPedido.Cliente.Bairro}")
                Dim cidade = If(String.IsNullOrEmpty(mPedido.Cliente.Cidade), "", $"Cidade: {mPedido.Cliente.Cidade}")
                Dim uf = If(String.IsNullOrEmpty(mPedido.Cliente.UF), "", $"UF: {mPedido.Cliente.UF}")
                Dim cep = If(String.IsNullOrEmpty(mPedido.Cliente.CEP), "", $"CEP: {mPedido.Cliente.CEP}")
                ' Joins the non-empty pieces, each with a trailing space, for example "Cidade: X
                ' CEP: Y " when UF is missing. If all three are empty the result is empty and the
                ' line is skipped.
                Dim cidadeUFCEP = $"{If(String.IsNullOrEmpty(cidade), "", $"{cidade} ")}{If(String.IsNullOrEmpty(uf), "", $"{uf} ")}{If(String.IsNullOrEmpty(cep), "", $"{cep} ")}"
                If Not String.IsNullOrEmpty(endereco) Then
                    AdicionarLinhasDividir($"{endereco}")
                End If

                If Not String.IsNullOrEmpty(bairro) Then
                    AdicionarLinhasDividir($"{bairro}")
                End If

                If Not String.IsNullOrEmpty(cidadeUFCEP) Then
                    AdicionarLinhasDividir($"{cidadeUFCEP}")
                End If
            End If

        End Sub

        Private Sub ImprimirDadosPedido()
            AdicionarLinha($"Data/Hora: {mPedido.HoraVenda}")
            If mPedido.NFCe_NRO > 0 Then
                ' The register number comes from NFCe_Serie, falling back to the
                ' PAF_ECF_NumeroSequencial setting when the series is empty; the whole line
                ' appears only when NFCe_NRO is above zero.
                Dim numeroCaixa As String = If(String.IsNullOrEmpty(mPedido.NFCe_Serie), MireriaConfig.PAF_ECF_NumeroSequencial, mPedido.NFCe_Serie)
                AdicionarLinha($"Número Doc.: {mPedido.NFCe_NRO} Número Caixa: {numeroCaixa}")
            End If

        End Sub

        Private Sub ImprimirObservacoes(Optional ByVal vendedorLogado As Vendedor = Nothing)
            Dim controlEmp = GetControleEmpresa()
            ' The company comes only from vendedorLogado's Loja, with quotes doubled as in
            ' GetCabecalho.
            Dim empresa = controlEmp.BuscarByWhere($"Nome='{vendedorLogado?.Loja?.Replace("'", "''")}'").FirstOrDefault
            Dim chamIsVend = False


            If Not String.IsNullOrEmpty(mPedido.Mensagem) Then
                ' Any mention of "vendedor" in the message, in any letter case, suppresses the
                ' seller line printed further down.
                chamIsVend = mPedido.Mensagem.ToLower.Contains("vendedor")
                ' Each piece is trimmed before printing, which removes surrounding spaces and any
                ' line-break characters left at its ends.
                Dim linhas = mPedido.Mensagem.Split(vbCrLf)
                For Each linha In linhas
                    ' Lines containing CHAMADA, matched case-sensitively, print at size 16 in
                    ' bold; wrapping still uses the same QtdCol width.
                    If linha.Contains("CHAMADA") Then
                        AdicionarLinhasDividir($"{linha.Trim}", TamanhoFonte:=16, Estilo:=FontStyle.Bold)
                    Else
                        AdicionarLinhasDividir($"{linha.Trim}")
                    End If
                Next
            End If

            If Not String.IsNullOrEmpty(empresa?.MensagemPadraoECF) Then
                ' The company's default message is split, trimmed and printed the same way,
                ' without the large-font rule.
                Dim linhas = empresa.MensagemPadraoECF.Split(vbCrLf)
                For Each linha In linhas
                    AdicionarLinhasDividir($"{linha.Trim}")
                Next
            End If



            ' Vehicle fields print one per line, and only when filled; Km prints only when it is
            ' above zero.
            If Not String.IsNullOrEmpty(mPedido.Veiculo_Placa) Then
                AdicionarLinha($"Placa: {mPedido.Veiculo_Placa}")
            End If
            If mPedido.Veiculo_Km > 0 Then
                AdicionarLinha($"Km: {mPedido.Veiculo_Km}")
            End If
            If Not String.IsNullOrEmpty(mPedido.Veiculo_Marca) Then
                AdicionarLinha($"Marca: {mPedido.Veiculo_Marca}")
            End If
            If Not String.IsNullOrEmpty(mPedido.Veiculo_Modelo) Then
                AdicionarLinha($"Modelo: {mPedido.Veiculo_Modelo}")
            End If
            ' The seller is looked up by the order's VendedorID. The line is skipped when the
            ' message already mentioned a seller or when no seller is found.
            Dim vendedor = GetControleVendedor().BuscarById(mPedido.VendedorID)
            If chamIsVend = False Then

                If vendedor IsNot Nothing Then
                    AdicionarLinhasDividir($"Vendedor: {vendedor.Nome}")
                End If
            End If

            ' The configured promotional message always closes the body, with a fixed fallback
            ' text when the setting is empty.
            Dim mensagemPromocional = If(String.IsNullOrEmpty(MireriaConfig.MensagemPromocional), "EXEMPLO SISTEMAS - 0800 000 0000", ($"{MireriaConfig.MensagemPromocional}"))
            AdicionarLinhasDividir($"{mensagemPromocional}")
        End Sub


        ''' <summary>
        ''' Creates one LinhaImpressao for each piece that Tools.DividirString returns for QtdCol,
        ''' each with its own font. The style is stored in Estilo, while the Font object itself is
        ''' always built Regular.
        ''' </summary>
        Private Sub AdicionarLinha(ByVal texto As String,
                                        Optional ByVal TamanhoFonte As Integer = 7,
                                        Optional ByVal Estilo As FontStyle = FontStyle.Regular,
                                        Optional ByVal Alinhamento As TipoAlinhamento = TipoAlinhamento.PADRAO)
            Dim x As String
            Dim linha As LinhaImpressao
            For Each x In Tools.DividirString(texto, QtdCol)
                linha = New LinhaImpressao
                ' A Courier New font of the requested size is used only to derive the Regular font
                ' kept in the formatting, and is then disposed; the derived font stays with the
                ' line.
                Dim fonte As Font = New Font("Courier New", TamanhoFonte)
                Dim fonteFormatada As Font = New Font(fonte, FontStyle.Regular)
                fonte.Dispose()
                linha.Texto = encode(texto.ToString)
                Dim formatacao As New FormatacaoLinhaImpressao
                formatacao.Estilo = Estilo
                formatacao.Fonte = fonteFormatada
                linha.Formatacao = formatacao

                linha.Alinhamento = Alinhamento

                ' The stored text is the encoded piece, not the whole input.
                linha.Texto = encode(x)

                listaLinhas.Add(linha)
            Next
        End Sub
        ''' <summary>
        ''' Returns 36 for the 58 mm roll, otherwise the current QtdCol, which holds 54 unless it
        ''' has been changed.
        ''' </summary>
        Private Function GetQuantidadeCaracteresImprimiveis() As Integer
            If MireriaConfig.NFCe_Imprimir_Bobina_58mm Then
                Return 36
            Else
                Return QtdCol
            End If

        End Function

        ''' <summary>
        ''' Same building steps as AdicionarLinha, but the lines go to the header list.
        ''' </summary>
        Private Sub AdicionarCabecalho(ByVal texto As String,
                                       Optional ByVal TamanhoFonte As Integer = 7,
                                       Optional ByVal Estilo As FontStyle = FontStyle.Regular,
                                       Optional ByVal Alinhamento As TipoAlinhamento = TipoAlinhamento.PADRAO)
            Dim x As String
            Dim linha As LinhaCabecalho
            For Each x In Tools.DividirString(texto, QtdCol)
                linha = New LinhaCabecalho
                linha.Texto = encode(x.ToString())

                Dim formatacao As New FormatacaoLinhaImpressao
                formatacao.Estilo = Estilo
                Dim fonte As Font = New Font("Courier New", TamanhoFonte)
                Dim fonteFormatada As Font = New Font(fonte, FontStyle.Regular)
                fonte.Dispose()
                formatacao.Fonte = fonteFormatada
                linha.Formatacao = formatacao
                linha.Alinhamento = Alinhamento
                listaLinhasCabecalho.Add(linha)
            Next
        End Sub

        ''' <summary>
        ''' Builds a full-width row from the first character of separador: 54 dashes on the wide
        ''' roll, 36 on the narrow one.
        ''' </summary>
        Private Sub AdicionarLinhaSeparador(Optional ByVal separador As String = "-")
            AdicionarLinha(New String(separador, QtdCol))
        End Sub

        Private Sub AdicionarLinhasDividir(ByVal strLinha As String,
            Optional ByVal TamanhoFonte As Integer = 7,
            Optional ByVal Estilo As FontStyle = FontStyle.Regular,
            Optional ByVal Alinhamento As TipoAlinhamento = TipoAlinhamento.PADRAO)

            ' Empty or Nothing text adds no line. Each wrapped piece goes through AdicionarLinha,
            ' which splits again at the same width.
            If Not String.IsNullOrEmpty(strLinha) Then
                Dim x As String
                For Each x In Tools.DividirString(strLinha, QtdCol)
                    AdicionarLinha(x, TamanhoFonte, Estilo, Alinhamento)
                Next
            End If

        End Sub

        Private Sub AdicionarLinhaJustificar(ByVal textoEsquerdo As String,
            ByVal textoDireito As String,
            Optional ByVal TamanhoFonte As Integer = 7,
            Optional ByVal Estilo As FontStyle = FontStyle.Regular,
            Optional ByVal Alinhamento As TipoAlinhamento = TipoAlinhamento.PADRAO)
            ' When computing the gap, each side's length counts only up to half the width (27 of
            ' 54, 18 of 36), but the texts themselves are not cut. "Valor Total R$" (14
            ' characters) and "100,00" (6) at 54 columns get 34 spaces and end at column 54. A
            ' side longer than half the width makes the line overrun and wrap.
            Dim DivisoraoColuna = CInt(QtdCol / 2)
            Dim QtdEspacamento = QtdCol - (Microsoft.VisualBasic.Strings.Left(textoEsquerdo, DivisoraoColuna).Length + Microsoft.VisualBasic.Strings.Left(textoDireito, DivisoraoColuna).Length)

            AdicionarLinha(String.Format("{0}{1}{2}", textoEsquerdo, New String(Chr(32), QtdEspacamento), textoDireito), TamanhoFonte, Estilo, Alinhamento)
        End Sub

        Private Sub AdicionarLinhaJustificarPagamento(ByVal textoEsquerdo As String,
                                               ByVal textoDireito As String,
                                               Optional ByVal TamanhoFonte As Integer = 7,
                                               Optional ByVal Estilo As FontStyle = FontStyle.Regular,
                                               Optional ByVal Alinhamento As TipoAlinhamento = TipoAlinhamento.PADRAO)
            ' Uses the same gap rule as AdicionarLinhaJustificar minus one space, so payment
            ' values end one column before the other right-aligned amounts: 33 spaces instead of
            ' 34 in the same example.
            Dim DivisoraoColuna = CInt(QtdCol / 2)
            Dim QtdEspacamento = QtdCol - (Microsoft.VisualBasic.Strings.Left(textoEsquerdo, DivisoraoColuna).Length + Microsoft.VisualBasic.Strings.Left(textoDireito, DivisoraoColuna).Length)

            AdicionarLinha(String.Format("{0}{1}{2}", textoEsquerdo, New String(Chr(32), QtdEspacamento - 1), textoDireito), TamanhoFonte, Estilo, Alinhamento)
        End Sub

        Private Function GetControleEmpresa() As ControleEmpresa

            ' The controller is created on first use and reused afterwards, bound to the
            ' server-side connection for the configured server type; the three getters below
            ' follow the same pattern.
            If mControleEmpresa Is Nothing Then
                mControleEmpresa = New ControleEmpresa(StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, Mireria.Configuracao.Enuns.TipoLocal.LocalNoServidor))
                mControleEmpresa.Servidor = MireriaConfig.ServidorTipo
                mControleEmpresa.Local = Mireria.Configuracao.Enuns.TipoLocal.LocalNoServidor
            End If

            Return mControleEmpresa
        End Function


        Private Function GetControleVendedor() As ControleVendedor

            If mControleVendedor Is Nothing Then
                mControleVendedor = New ControleVendedor(StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, Mireria.Configuracao.Enuns.TipoLocal.LocalNoServidor))
                mControleVendedor.Servidor = MireriaConfig.ServidorTipo
                mControleVendedor.Local = Mireria.Configuracao.Enuns.TipoLocal.LocalNoServidor
            End If

            Return mControleVendedor
        End Function

        Private Function GetControleMercadoria() As ControleMercadoria

            If mControleMercadoria Is Nothing Then
                mControleMercadoria = New ControleMercadoria(StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, Mireria.Configuracao.Enuns.TipoLocal.LocalNoServidor))
                mControleMercadoria.Servidor = MireriaConfig.ServidorTipo
                mControleMercadoria.Local = Mireria.Configuracao.Enuns.TipoLocal.LocalNoServidor
            End If

            Return mControleMercadoria
        End Function

        Private Function GetControleMercadoriaLoja() As ControleMercadoriaLoja

            If mControleMercadoriaLoja Is Nothing Then
                mControleMercadoriaLoja = New ControleMercadoriaLoja(StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, Mireria.Configuracao.Enuns.TipoLocal.LocalNoServidor))
                mControleMercadoriaLoja.Servidor = MireriaConfig.ServidorTipo
                mControleMercadoriaLoja.Local = Mireria.Configuracao.Enuns.TipoLocal.LocalNoServidor
            End If

            Return mControleMercadoriaLoja
        End Function
        Private Function GetDescricaoMercadoria(ByVal pedidoItem As PedidoItem) As String
            Try
                ' The store-level description is looked up only for server type ALRAREL_SHOP with grade
                ' search on and a barcode present. Any exception falls back to the item's own
                ' description.
                If MireriaConfig.ServidorTipo = Enuns.TipoServidor.ALRAREL_SHOP Then
                    If MireriaConfig.Modulos_PesquisaNaGrade = True Then
                        If Not String.IsNullOrEmpty(pedidoItem.CodigoBarras) Then
                            Return GetDescricaoProduto(pedidoItem)
                        End If
                    End If
                    Return pedidoItem.DescricaoItem
                End If

                Return pedidoItem.DescricaoItem
            Catch
                Return pedidoItem.DescricaoItem
            End Try

        End Function
        ''' <summary>
        ''' Looks up the store-product description, by barcode when grade search is on and a barcode
        ''' exists, otherwise by the product's ID. Any exception, including the one raised when no
        ''' row matches and MercadoriaLoja stays Nothing, falls back to DescricaoItem.
        ''' </summary>
        Public Function GetDescricaoProduto(ByVal item As PedidoItem) As String
            Try
                Dim MercadoriaLoja As MercadoriaLoja
                If MireriaConfig.Modulos_PesquisaNaGrade = True Then
                    If String.IsNullOrEmpty(item.CodigoBarras) Then
                        MercadoriaLoja = GetControleMercadoriaLoja.BuscarByWhere($"MercadoriaCodigo='{item.Mercadoria.ID}'").FirstOrDefault()
                    Else
                        MercadoriaLoja = GetControleMercadoriaLoja.BuscarByWhere($"CodigoBarras='{item.CodigoBarras.Replace("'", "''")}'").FirstOrDefault()
                    End If

                Else
                    MercadoriaLoja = GetControleMercadoriaLoja.BuscarByWhere($"MercadoriaCodigo='{item.Mercadoria.ID}'").FirstOrDefault()
                End If

                Return MercadoriaLoja.BriveVo_Descricao_Mercadoria
            Catch
                Return item.DescricaoItem
            End Try
        End Function
        ''' <summary>
        ''' Round-trips the text through the Windows-1252 code page. Characters it cannot represent
        ''' are replaced by the encoder's fallback. Nothing and empty strings are returned
        ''' unchanged.
        ''' </summary>
        Private Function encode(ByVal str As String) As String
            If Not String.IsNullOrEmpty(str) Then
                Dim enco = System.Text.Encoding.GetEncoding("Windows-1252")
                Dim unicode As Text.Encoding = Text.Encoding.Unicode
                Dim unicodeBytes = unicode.GetBytes(str)

                Dim win1252Bytes = Text.Encoding.Convert(unicode, enco, unicodeBytes)

                Dim win1252Chars(enco.GetCharCount(win1252Bytes, 0, win1252Bytes.Length) - 1) As Char
                enco.GetChars(win1252Bytes, 0, win1252Bytes.Length, win1252Chars, 0)
                Return New String(win1252Chars)
            End If
            Return str
        End Function

        ''' <summary>
        ''' Pads the left text so that the right text ends at column QtdEspacamentoLimite: with
        ''' limit 54 and right text "-1,50", the left text is padded to 49. PadRight never
        ''' truncates, so a longer left text, or a right text that fills the limit, gives a line
        ''' past the limit that AdicionarLinha wraps.
        ''' </summary>
        Private Function Definir2ColunasEsquerdaDireita(ByVal ColunaEsquerda As String, ByVal ColunaDireita As String, ByVal QtdEspacamentoLimite As Integer) As String
            Dim QtdCaracteresColunaDireita = ColunaDireita.Length
            Dim QtdEspacamentoColunaEsquerda = QtdEspacamentoLimite - QtdCaracteresColunaDireita

            Dim c1 = IIf(QtdEspacamentoColunaEsquerda <= 0, ColunaEsquerda, ColunaEsquerda.PadRight(QtdEspacamentoColunaEsquerda))

            Return c1 & ColunaDireita
        End Function
    End Class
End Namespace
