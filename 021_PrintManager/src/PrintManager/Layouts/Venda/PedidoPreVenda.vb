' Builds the text lines of a non-fiscal pre-sale order receipt from a Pedido, as two lists: header
' lines describing the seller's store, and body lines with items, totals, payments, customer,
' order data and notes. A caller constructs it with the order and the tax regime, then calls
' GetCabecalho and GetImpressao, each of which appends to a per-instance list and returns it. The
' printable width QtdCol is fixed at construction, and every layout helper pads, justifies or
' splits text to it. Store, seller and product lookups go through controller objects that are
' created lazily and reused for the life of the instance.
Imports Mireria
Imports Mireria.Configuracao
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util
Imports PrintManager.PrintManager.Enums
Imports PrintManager.PrintManager.Imp
Imports System.Text

Namespace PrintManager.Layouts.Venda
    Public Class PedidoPreVenda

        Dim mPedido As Pedido
        ''' <summary>
        ''' Header and body lines accumulate in these two lists for the life of the instance, and
        ''' nothing clears them, so each call to GetCabecalho or GetImpressao appends to what
        ''' earlier calls added and returns the same list object.
        ''' </summary>
        Dim listaLinhasCabecalho As New List(Of LinhaCabecalho)
        Dim listaLinhas As New List(Of LinhaImpressao)
        ''' <summary>
        ''' Printable width in characters: 54, unless the constructor finds the 58 mm roll setting
        ''' on, in which case it becomes 36. Separators, right-aligned item lines, two-column lines
        ''' and wrapping all size themselves from this value, and several headings switch to shorter
        ''' wording at 36 or fewer.
        ''' </summary>
        Dim QtdCol As Integer = 54
        Const TamanhoFonteDefault As Integer = 7
        Const EstiloFonteDefault As FontStyle = FontStyle.Regular
        Const AlinhamentoFonteDefault As TipoAlinhamento = TipoAlinhamento.PADRAO
        ''' <summary>
        ''' Compared with 4 in GetImpressao to decide whether the MEI banner line is added.
        ''' </summary>
        Dim _regimeTributario As Integer
        ''' <summary>
        ''' When set, GetImpressao appends a cancellation block with the order's cancelling user and
        ''' timestamp after the non-fiscal footer.
        ''' </summary>
        Dim _vendaSuspensa As Boolean

        ''' <summary>
        ''' Data controllers, each created on first use by its Get accessor and then reused by later
        ''' lookups on this instance.
        ''' </summary>
        Private mControleEmpresa As ControleEmpresa
        Private mControleVendedor As ControleVendedor
        Private mControleMercadoria As ControleMercadoria
        Private mControleMercadoriaLoja As ControleMercadoriaLoja

        Public Sub New(pedido As Pedido, regimeTributario As Integer, Optional vendaSuspensa As Boolean = False)
            _regimeTributario = regimeTributario
            mPedido = pedido
            ' GetQuantidadeCaracteresImprimiveis returns 36 for the 58 mm roll and otherwise the
            ' field's current value, so the 54 initializer is the width kept for any other roll.
            QtdCol = GetQuantidadeCaracteresImprimiveis()
            _vendaSuspensa = vendaSuspensa
        End Sub

        Function GetCabecalho(Optional vendedorLogado As Vendedor = Nothing) As List(Of LinhaCabecalho)

            ' With header printing turned off, the list is returned as it stands, without any
            ' seller or store lookup.
            If Not MireriaConfig.PMImprimirCabecalho Then
                Return listaLinhasCabecalho
            End If

            ' Without a logged seller, the order's own seller is loaded by VendedorID so that its
            ' Loja can select the store.
            If IsNothing(vendedorLogado) Then
                vendedorLogado = GetControleVendedor().BuscarById(mPedido.VendedorID)
            End If

            ' The store is matched by name against the seller's Loja, with apostrophes doubled for
            ' the SQL literal. When no store row matches, the header list comes back without these
            ' lines.
            Dim Empresa As Empresa = GetControleEmpresa().BuscarByWhere($"Nome='{vendedorLogado?.Loja?.Replace("'", "''")}'").FirstOrDefault
            If IsNothing(Empresa) Then Return listaLinhasCabecalho

            ' Five centered bold lines follow: legal name, street with number and district, postal
            ' code with city and state, tax document, and phone. Each goes through
            ' AdicionarCabecalho, which splits it at QtdCol and stores the text after the
            ' Windows-1252 round trip in encode.
            AdicionarCabecalho(Empresa.RazaoSocial, TamanhoFonteDefault, FontStyle.Bold, TipoAlinhamento.CENTRALIZADO)
            AdicionarCabecalho($"{Empresa.Endereco},{Empresa.Numero} - {Empresa.Bairro}", TamanhoFonteDefault, FontStyle.Bold, TipoAlinhamento.CENTRALIZADO)
            AdicionarCabecalho($"{Empresa.CEP} - {Empresa.Cidade} - {Empresa.UF}", TamanhoFonteDefault, FontStyle.Bold, TipoAlinhamento.CENTRALIZADO)
            AdicionarCabecalho($"CPF\CNPJ: {Empresa.CNPJ}", TamanhoFonteDefault, FontStyle.Bold, TipoAlinhamento.CENTRALIZADO)
            AdicionarCabecalho($"Telefone: {Empresa.Fone}", TamanhoFonteDefault, FontStyle.Bold, TipoAlinhamento.CENTRALIZADO)

            Return listaLinhasCabecalho

        End Function

        Function GetImpressao(Optional segundaVia As Boolean = False, Optional vendedorLogado As Vendedor = Nothing) As List(Of LinhaImpressao)

            ' The body is assembled in a fixed order, with sections separated by dashed lines:
            ' title block, items, totals and payments, customer, a blank-character separator,
            ' order number data, notes, then the non-fiscal footer. Reordering these calls
            ' reorders the printed receipt.
            AdicionarLinhaSeparador()

            If _regimeTributario = 4 Then ' Regime tributario MEI - Microempreendor individual
                AdicionarLinha("MEI - MICROEMPREENDOR INDIVIDUAL", TamanhoFonteDefault, FontStyle.Bold, TipoAlinhamento.CENTRALIZADO)
            End If

            AdicionarLinha("PEDIDO PRÉ-VENDA", TamanhoFonteDefault, FontStyle.Bold, TipoAlinhamento.CENTRALIZADO)

            ' A reprint gets an extra marker line directly below the title.
            If segundaVia Then
                AdicionarLinha("***REIMPRESSÃO***", TamanhoFonteDefault, FontStyle.Bold, TipoAlinhamento.CENTRALIZADO)
            End If

            AdicionarLinhaSeparador()
            ImprimirItens()
            AdicionarLinhaSeparador()
            ImprimirTotaisPagamentos()
            AdicionarLinhaSeparador()
            ImprimirCliente()
            AdicionarLinhaSeparador(" ")
            ImprimirDadosPedido()
            AdicionarLinhaSeparador()
            ImprimirObservacoes(vendedorLogado)
            AdicionarLinhaSeparador()
            AdicionarLinha("** COMPROVANTE NÃO FISCAL **", TamanhoFonteDefault, FontStyle.Bold, TipoAlinhamento.CENTRALIZADO)
            ' The cancellation block goes after the footer, framed by a blank separator and dashed
            ' lines.
            If _vendaSuspensa Then
                AdicionarLinhaSeparador(" ")
                AdicionarLinhaSeparador()
                AdicionarLinha($"** VENDA CANCELADA PELO VENDEDOR {mPedido.CancelamentoUsuario} **", TamanhoFonteDefault, FontStyle.Bold, TipoAlinhamento.CENTRALIZADO)
                AdicionarLinha($"** EM {mPedido.CancelamentoDataHora} **", TamanhoFonteDefault, FontStyle.Bold, TipoAlinhamento.CENTRALIZADO)
                AdicionarLinhaSeparador()
            End If
            Return listaLinhas

        End Function

        Private Sub ImprimirItens()

            ' The column heading has a full form above 36 characters and an abbreviated form for
            ' the 58 mm width.
            If GetQuantidadeCaracteresImprimiveis() > 36 Then
                AdicionarLinha("COD| REF| DESCRICAO| QTD| UND| VL UNI| VL TOTAL", TamanhoFonteDefault, FontStyle.Bold, TipoAlinhamento.PADRAO)
            Else
                AdicionarLinha("COD|REF|DESCRI|QTD|UND|VL UNI|TOTAL", TamanhoFonteDefault, FontStyle.Bold, TipoAlinhamento.PADRAO)
            End If

            AdicionarLinhaSeparador()

            ' Items print in Indice order, not list order. The product is loaded for every item
            ' but copied into item.Mercadoria only when the item does not already carry one. Later
            ' lines read Unidade and Referencia from the loaded product, and PrecoVendaOriginal
            ' from item.Mercadoria.
            For Each item As PedidoItem In mPedido.Itens.OrderBy(Function(e) e.Indice)

                Dim mercadoria = GetControleMercadoria().BuscarById(item.MercadoriaID)
                If IsNothing(item.Mercadoria) Then
                    item.Mercadoria = mercadoria
                End If

                ' Definir Codigo
                Dim strCodigo As String = item.MercadoriaID

                ' Definir Codigo de Barras
                Dim strCodigoBarra = ""
                ' The barcode goes between the code and the description only when the setting is
                ' on and the item has one; the surrounding spaces keep it apart from its
                ' neighbours.
                If MireriaConfig.Vendas_ImprimirCodigoBarra Then
                    If Not String.IsNullOrEmpty(item.CodigoBarras) Then
                        strCodigoBarra = $" {item.CodigoBarras} "
                    End If
                End If

                ' Definir Referencia
                If MireriaConfig.Vendas_ImprimirReferencia Then
                    ' When references are printed and the product has one, the reference takes the
                    ' barcode's slot in the line, replacing any barcode chosen above.
                    If Not String.IsNullOrEmpty(mercadoria.Referencia) Then
                        strCodigoBarra = $"{mercadoria.Referencia}"
                    End If
                End If

                ' Definir Descrição
                item.DescricaoItem = GetDescricaoMercadoria(item)
                ' The first item line is the code, then the barcode or reference, then the
                ' description, wrapped at QtdCol. The description comes from
                ' GetDescricaoMercadoria and is also written back to the item.
                AdicionarLinhasDividir($"{strCodigo} {strCodigoBarra} {item.DescricaoItem}", TamanhoFonteDefault, FontStyle.Regular, TipoAlinhamento.PADRAO)

                ' Definir adicional de produto: 
                If Not String.IsNullOrEmpty(item.NFCe_infAdprod) Then
                    AdicionarLinhasDividir($"{item.NFCe_infAdprod}", TamanhoFonteDefault, FontStyle.Regular, TipoAlinhamento.PADRAO)
                End If

                ' On grid-search installs that are not SQL Express, an extra line shows the
                ' barcode, size and colour.
                If (MireriaConfig.Modulos_PesquisaNaGrade) And (MireriaConfig.ServidorTipo <> Configuracao.Enuns.TipoServidor.SQLExpress) Then
                    AdicionarLinhasDividir($"OBS: Codigo barras: {item.CodigoBarras} Tamanho: {item.Tamanho} Cor: {item.Cor}", TamanhoFonteDefault, FontStyle.Regular, TipoAlinhamento.PADRAO)
                End If

                Dim pro, tot As String
                ' For a pre-sale printed without highlighted discounts or surcharges, discounted
                ' items use Preco for the unit price and line total, and all other items use
                ' PrecoBruto. Every other case uses PrecoBruto. For example, 2 units at PrecoBruto
                ' 10,00 print as X 10,00 with a total of 20,00.
                If (mPedido.PreVenda) And (Not MireriaConfig.Modulos_Destacar_DescontoAcrecimo_Prevenda) Then
                    If item.DescontoItem > 0 Then
                        pro = item.Preco.ToString("N2")
                        tot = (item.Quantidade * item.Preco).ToString("N2")
                    Else
                        pro = $"{item.PrecoBruto.ToString("N2")}"
                        tot = (item.Quantidade * item.PrecoBruto).ToString("N2")
                    End If
                Else
                    pro = $"{item.PrecoBruto.ToString("N2")}"
                    tot = (item.Quantidade * item.PrecoBruto).ToString("N2")
                End If

                ' The quantity is printed without its sign. The line is then left-padded with
                ' spaces up to QtdCol so it sits flush right: '2 UN X 10,00   20,00' is 20
                ' characters, so 34 spaces precede it at width 54.
                Dim linha As String = $"{Math.Abs(item.Quantidade)} {mercadoria.Unidade} X {pro}   {tot}"
                linha = Space(QtdCol - Len(linha)) + linha
                AdicionarLinha(linha, TamanhoFonteDefault, FontStyle.Regular, TipoAlinhamento.PADRAO)

                ' Impressao de descontos dos itens
                If item.TipoPromocao = "VALIDADE" Then
                    ' For VALIDADE promotions the saving is recomputed from the product's original
                    ' sale price: 3 units with PrecoVendaOriginal 12,00 and Preco 9,00 give 3 ×
                    ' 3,00 = 9,00.
                    item.ValorDescontoPromocao = item.Quantidade * (item.Mercadoria.PrecoVendaOriginal - item.Preco)
                End If

                ' The item discount line appears only when no promotional saving is recorded, so a
                ' VALIDADE item shows the saving line instead. The discount is printed negated in
                ' two columns, so 5,00 shows as -5,00.
                If (item.DescontoItem > 0) And (item.ValorDescontoPromocao = 0) Then
                    AdicionarLinha(Definir2ColunasEsquerdaDireita("Desconto sobre item:", (item.DescontoItem * -1).ToString("N2"), QtdCol), TamanhoFonteDefault, FontStyle.Regular, TipoAlinhamento.PADRAO)
                End If

                If (item.TipoPromocao = "VALIDADE") And item.ValorDescontoPromocao > 0 Then
                    AdicionarLinha(Definir2ColunasEsquerdaDireita("Preço promocional, você economizou:", item.ValorDescontoPromocao.ToString("N2"), QtdCol), TamanhoFonteDefault, FontStyle.Regular, TipoAlinhamento.PADRAO)
                End If

            Next

            ' Imprimi os desconto dos itens
            Dim query = From o As PedidoItem In mPedido.Itens.Where(Function(o) (o.DescontoPromocaoValor > 0) And (o.TipoPromocao <> "VALIDADE"))
                        Group By MercadoriaID = o.MercadoriaID
                        Into g = Group
                        Select CodigoItem = MercadoriaID, Valor = g.Sum(Function(x) x.DescontoPromocaoValor)

            ' Promotional discounts of non-VALIDADE items are summed per product before printing.
            ' Two entries of the same product with 1,50 and 2,00 therefore give one line of 3,50.
            ' At 36 columns or fewer the wording is shortened.
            For Each i In query
                If QtdCol <= 36 Then
                    AdicionarLinha($"Desconto promo. no item Cód. {i.CodigoItem}: {i.Valor.ToString("N2")}", TamanhoFonteDefault, FontStyle.Regular, TipoAlinhamento.PADRAO)
                Else
                    AdicionarLinha($"Desconto promocional no item Cód. {i.CodigoItem}: {i.Valor.ToString("N2")}", TamanhoFonteDefault, FontStyle.Regular, TipoAlinhamento.PADRAO)
                End If
            Next

        End Sub

        Private Sub ImprimirTotaisPagamentos()

            Dim TotalQuantidade As Double = 0
            Dim TotalValorProduto As Double = 0
            Dim ValorDesconto As Double = 0
            Dim ValorAcrescimo As Double = 0
            Dim ValorTotal As Double = 0
            Dim ValorTotalDesconto As Decimal = 0

            ' A single pass over the items accumulates the totals. TotalQuantidade counts entries,
            ' not units, so an entry of 3 units adds 1. Product values and totals go through
            ' Truncar.ValorECF, while surcharges and item discounts are summed as they are.
            mPedido.Itens.ForEach(Sub(f)
                                      TotalValorProduto += Truncar.ValorECF(f.NFCe_ValorProd)
                                      ValorTotal += Truncar.ValorECF(f.Total)
                                      TotalQuantidade += 1
                                      ValorAcrescimo += f.ValorOutros
                                      ValorTotalDesconto += f.DescontoItem
                                  End Sub)

            ' The discount shown is the order-level DescontoValor plus the sum of item discounts,
            ' e.g. 5,00 + 3,00 = 8,00.
            ValorDesconto = Convert.ToDouble(mPedido.DescontoValor + ValorTotalDesconto)
            ValorTotal = ValorTotal - If(ValorTotal < TotalValorProduto, 0, ValorDesconto)
            Dim vlrTroco As Double = Convert.ToDouble(mPedido.Troco)
            Dim ValorPago As Double

            ' Above 36 columns the item count is justified to the right edge; the narrow layout
            ' prints it inline after the label.
            If QtdCol > 36 Then
                AdicionarLinhaJustificar("Qtde. Total de Itens", TotalQuantidade.ToString, TamanhoFonteDefault, FontStyle.Regular, TipoAlinhamento.PADRAO)
            Else
                AdicionarLinha($"Qtde. Total de Itens {TotalQuantidade.ToString}", TamanhoFonteDefault, FontStyle.Regular, TipoAlinhamento.PADRAO)
            End If
            AdicionarLinhaJustificar("Valor Total R$", TotalValorProduto.ToString("N2"), TamanhoFonteDefault, FontStyle.Regular, TipoAlinhamento.PADRAO)

            If ValorDesconto > 0 Then
                AdicionarLinhaJustificar("Desconto R$", ValorDesconto.ToString("N2"), TamanhoFonteDefault, FontStyle.Regular, TipoAlinhamento.PADRAO)
            End If

            If ValorAcrescimo > 0 Then
                Dim strAcrecimo As String = "Acrescimo R$"
                ' On a table order (Mesa above zero) the surcharge is labelled as a service
                ' charge.
                If mPedido.Mesa > 0 Then
                    strAcrecimo = "+TAXA SERVIÇO R$"
                End If
                AdicionarLinhaJustificar(strAcrecimo, ValorAcrescimo.ToString("N2"), TamanhoFonteDefault, FontStyle.Regular, TipoAlinhamento.PADRAO)
            End If

            ' The amount due is product value plus surcharges minus the combined discount: 100,00
            ' + 10,00 − 8,00 = 102,00. It is built from TotalValorProduto, not from the per-item
            ' totals summed earlier.
            ValorPago = Convert.ToDouble((TotalValorProduto + ValorAcrescimo) - IIf(ValorDesconto > 0, ValorDesconto, 0))
            AdicionarLinhaJustificar("Valor a Pagar R$", ValorPago.ToString("N2"), TamanhoFonteDefault, FontStyle.Regular, TipoAlinhamento.PADRAO)

            ' Impressão de Pagamentos
            AdicionarLinhaJustificar("FORMA DE PAGAMENTO", "VALOR PAGO R$", TamanhoFonteDefault, FontStyle.Regular, TipoAlinhamento.PADRAO)

            If Not IsNothing(mPedido.Pagamentos) Then
                For Each pagamento In mPedido.Pagamentos
                    Dim valor As String
                    ' Each payment shows the typed amount when it is positive and the paid amount
                    ' otherwise. It uses the justification variant that puts one space less
                    ' between its columns.
                    If pagamento.ValorDigitado > 0 Then
                        valor = pagamento.ValorDigitado.ToString("N2")
                    Else
                        valor = pagamento.ValorPago.ToString("N2")
                    End If
                    AdicionarLinhaJustificarPagamento(pagamento.Descricao, valor, TamanhoFonteDefault, FontStyle.Regular, TipoAlinhamento.PADRAO)
                Next
            End If

            ' Change is printed only when it is positive.
            If vlrTroco > 0 Then
                AdicionarLinhaJustificar("Troco", vlrTroco.ToString("N2"), TamanhoFonteDefault, FontStyle.Regular, TipoAlinhamento.PADRAO)
            End If
        End Sub

        Private Sub ImprimirCliente()

            Dim Consumidor As String = "Nome: CONSUMIDOR"

            ' The name prefers RazaoSocial, then NomeFantasia, and falls back to the generic
            ' consumer label when both are empty or no customer is attached.
            If IsNothing(mPedido.Cliente) Then
                AdicionarLinha(Consumidor, TamanhoFonteDefault, FontStyle.Regular, TipoAlinhamento.PADRAO)
            Else
                Dim Nome As String
                If (String.IsNullOrEmpty(mPedido.Cliente.RazaoSocial)) Then
                    If (String.IsNullOrEmpty(mPedido.Cliente.NomeFantasia)) Then
                        Nome = Consumidor
                    Else
                        Nome = $"Nome: {mPedido.Cliente.NomeFantasia}"
                    End If
                Else
                    Nome = $"Nome: {mPedido.Cliente.RazaoSocial}"
                End If

                AdicionarLinhasDividir(Nome, TamanhoFonteDefault, FontStyle.Regular, TipoAlinhamento.PADRAO)

                ' A blank document or eleven zeros counts as none. A document recorded on the
                ' order itself in NFCe_Documento replaces the customer's, and whatever remains is
                ' labelled CPF.
                Dim CNPJ As String = If((String.IsNullOrEmpty(mPedido.Cliente.CNPJ)) Or (mPedido.Cliente.CNPJ = "00000000000"), "", mPedido.Cliente.CNPJ)
                If Not String.IsNullOrEmpty(mPedido.NFCe_Documento) Then
                    CNPJ = mPedido.NFCe_Documento
                End If

                If Not String.IsNullOrEmpty(CNPJ) Then
                    AdicionarLinha($"CPF {CNPJ}", TamanhoFonteDefault, FontStyle.Regular, TipoAlinhamento.PADRAO)
                End If

                ' The street number defaults to 000, but it is used only when a street is present.
                Dim EndNum As String = If(String.IsNullOrEmpty(mPedido.Cliente.EnderecoNumero), "000", mPedido.Cliente.EnderecoNumero)
                Dim End1 As String = If(String.IsNullOrEmpty(mPedido.Cliente.Endereco), "", $"End. {mPedido.Cliente.Endereco}, {EndNum}")
                Dim End2 As String = If(String.IsNullOrEmpty(mPedido.Cliente.Bairro), "", $"Bairro {mPedido.Cliente.Bairro}")
                Dim End3 As String = If(String.IsNullOrEmpty(mPedido.Cliente.Cidade), "", $"Cidade {mPedido.Cliente.Cidade}")
                Dim End4 As String = If(String.IsNullOrEmpty(mPedido.Cliente.UF), "", $"UF {mPedido.Cliente.UF}")
                Dim End5 As String = If(String.IsNullOrEmpty(mPedido.Cliente.CEP), "", $"CEP {mPedido.Cliente.CEP}")

                ' City, state and postal code share one line. Each part is followed by a space
                ' only when present, so missing parts leave no gaps; the line ends with a trailing
                ' space.
                Dim End34 As String = If(String.IsNullOrEmpty(End3), "", $"{End3} ") +
                                      If(String.IsNullOrEmpty(End4), "", $"{End4} ") +
                                      If(String.IsNullOrEmpty(End5), "", $"{End5} ")

                ' Each address line is added only when it is non-empty.
                If Not String.IsNullOrEmpty(End1) Then
                    AdicionarLinhasDividir(End1, TamanhoFonteDefault, FontStyle.Regular, TipoAlinhamento.PADRAO)
                End If

                If Not String.IsNullOrEmpty(End2) Then
                    AdicionarLinhasDividir(End2, TamanhoFonteDefault, FontStyle.Regular, TipoAlinhamento.PADRAO)
                End If

                If Not String.IsNullOrEmpty(End34) Then
                    AdicionarLinhasDividir(End34, TamanhoFonteDefault, FontStyle.Regular, TipoAlinhamento.PADRAO)
                End If
            End If

        End Sub

        Private Sub ImprimirDadosPedido()

            AdicionarLinha($"Data/Hora {mPedido.HoraVenda}", TamanhoFonteDefault, FontStyle.Regular, TipoAlinhamento.PADRAO)

            ' The pre-sale number line appears only for a positive PreVendaNumero.
            If mPedido.PreVendaNumero > 0 Then
                ' The second value is chosen in three steps. With no series on the order and a
                ' server other than SQL Express, it is the sequential register number. With no
                ' series on SQL Express, it is the configured series. Otherwise it is the order's
                ' series. The label is Série on SQL Express and Número Caixa elsewhere. IIf
                ' evaluates every argument before choosing.
                Dim Numero As String = IIf((String.IsNullOrEmpty(mPedido.NFCe_Serie)) AndAlso (MireriaConfig.ServidorTipo <> Configuracao.Enuns.TipoServidor.SQLExpress), MireriaConfig.PAF_ECF_NumeroSequencial, IIf((String.IsNullOrEmpty(mPedido.NFCe_Serie)), MireriaConfig.NFCe_Serie, mPedido.NFCe_Serie))
                Dim Description As String = IIf(MireriaConfig.ServidorTipo = Configuracao.Enuns.TipoServidor.SQLExpress, "Série", "Número Caixa")
                ' With MEI enabled, the register number and its label replace both choices above.
                If MireriaConfig.MEI_Ativado Then
                    Numero = MireriaConfig.PAF_ECF_NumeroSequencial
                    Description = "Número Caixa"
                End If
                AdicionarLinha($"Nº Pré-venda. {mPedido.PreVendaNumero} {Description}: {Numero}", TamanhoFonteDefault, FontStyle.Regular, TipoAlinhamento.PADRAO)
            End If

        End Sub

        Private Sub ImprimirObservacoes(Optional vendedorLogado As Vendedor = Nothing)

            ' Imprimi observações dos pedidos
            Dim Vendedor_Mensagem As Boolean
            ' The store lookup uses the Loja of the seller passed in, not that of the order's
            ' seller. When no store matches, empresa is Nothing and its standard message is
            ' skipped.
            Dim empresa = GetControleEmpresa().BuscarByWhere($"Nome='{vendedorLogado?.Loja?.Replace("'", "''")}'").FirstOrDefault
            If Not String.IsNullOrEmpty(mPedido.Mensagem) Then
                ' A note that contains the word vendedor, in any letter case, suppresses the
                ' seller line printed further down.
                Vendedor_Mensagem = mPedido.Mensagem.ToLower.Contains("vendedor")
                ' Notes are split on carriage return, and Trim strips the line feed left at the
                ' start of each following piece. So 'A' CR LF 'B' prints as 'A' and 'B', and
                ' pieces that are empty after trimming are skipped by AdicionarLinhasDividir.
                For Each item In mPedido.Mensagem.Split(vbCr)
                    AdicionarLinhasDividir(item.Trim, TamanhoFonteDefault, FontStyle.Regular, TipoAlinhamento.PADRAO)
                Next
            End If

            If Not String.IsNullOrEmpty(empresa?.MensagemPadraoECF) Then
                For Each Item In empresa.MensagemPadraoECF.Split(vbCr)
                    AdicionarLinhasDividir(Item.Trim, TamanhoFonteDefault, FontStyle.Regular, TipoAlinhamento.PADRAO)
                Next
            End If

            ' Dados do veiculo
            If Not String.IsNullOrEmpty(mPedido.Veiculo_Placa) Then
                AdicionarLinha($"Placa: {mPedido.Veiculo_Placa}", TamanhoFonteDefault, FontStyle.Regular, TipoAlinhamento.PADRAO)
            End If

            ' Vehicle fields print one per line, each only when present; mileage prints only when
            ' it is positive.
            If mPedido.Veiculo_Km > 0 Then
                AdicionarLinha($"Km: {mPedido.Veiculo_Km}", TamanhoFonteDefault, FontStyle.Regular, TipoAlinhamento.PADRAO)
            End If

            If Not String.IsNullOrEmpty(mPedido.Veiculo_Marca) Then
                AdicionarLinha($"Marca: {mPedido.Veiculo_Marca}", TamanhoFonteDefault, FontStyle.Regular, TipoAlinhamento.PADRAO)
            End If

            If Not String.IsNullOrEmpty(mPedido.Veiculo_Modelo) Then
                AdicionarLinha($"Modelo: {mPedido.Veiculo_Modelo}", TamanhoFonteDefault, FontStyle.Regular, TipoAlinhamento.PADRAO)
            End If

            ' The seller is looked up by the order's VendedorID and printed only if found and not
            ' already mentioned in the note.
            Dim vendedor As Vendedor = GetControleVendedor().BuscarById(mPedido.VendedorID)
            If Not Vendedor_Mensagem Then
                If Not IsNothing(vendedor) Then
                    AdicionarLinhasDividir($"Vendedor: {vendedor.Nome}", TamanhoFonteDefault, FontStyle.Regular, TipoAlinhamento.PADRAO)
                End If
            End If

            ' The configured promotional message closes the notes; when it is empty, a fixed
            ' support text is printed instead.
            Dim Mensagem As String = If(String.IsNullOrEmpty(MireriaConfig.MensagemPromocional), "SUPORTE EXEMPLO - 0800 000 0000", MireriaConfig.MensagemPromocional)
            AdicionarLinhasDividir(Mensagem, TamanhoFonteDefault, FontStyle.Regular, TipoAlinhamento.PADRAO)

        End Sub

        Private Sub AdicionarLinha(texto As String,
                                  Optional TamanhoFonte As Integer = TamanhoFonteDefault,
                                  Optional Estilo As FontStyle = EstiloFonteDefault,
                                  Optional Alinhamento As TipoAlinhamento = AlinhamentoFonteDefault)

            ' DividirString cuts the text into QtdCol-wide pieces, and each piece becomes its own
            ' LinhaImpressao. Each piece gets a fresh Courier New font of the requested size. The
            ' font itself stays Regular, and the requested style is carried separately in Estilo.
            ' The temporary base font is disposed once the styled copy exists.
            For Each linha As String In Util.Tools.DividirString(texto, QtdCol)
                Dim novaLinha As New LinhaImpressao
                Dim mFontDefault = New Font("Courier New", TamanhoFonte)
                Dim mFontEstilo = New Font(mFontDefault, FontStyle.Regular)
                mFontDefault.Dispose()

                novaLinha.Texto = encode(texto.ToString)

                Dim FormFonte As New FormatacaoLinhaImpressao
                FormFonte.Estilo = Estilo
                FormFonte.Fonte = mFontEstilo
                novaLinha.Formatacao = FormFonte
                novaLinha.Alinhamento = Alinhamento
                novaLinha.Texto = linha
                listaLinhas.Add(novaLinha)
            Next

        End Sub

        ''' <summary>
        ''' Returns 36 for the 58 mm roll; otherwise it returns whatever QtdCol holds, which is 54
        ''' at construction.
        ''' </summary>
        Private Function GetQuantidadeCaracteresImprimiveis() As Integer
            If MireriaConfig.NFCe_Imprimir_Bobina_58mm Then Return 36
            Return QtdCol

        End Function

        Private Sub AdicionarCabecalho(texto As String,
                                  Optional TamanhoFonte As Integer = TamanhoFonteDefault,
                                  Optional Estilo As FontStyle = EstiloFonteDefault,
                                  Optional Alinhamento As TipoAlinhamento = AlinhamentoFonteDefault)

            ' Uses the same splitting and font setup as AdicionarLinha, but adds to the header
            ' list and passes each piece through encode first.
            For Each linha As String In Util.Tools.DividirString(texto, QtdCol)
                Dim novaLinha As New LinhaCabecalho
                novaLinha.Texto = encode(linha.ToString)
                Dim FormFonte As New FormatacaoLinhaImpressao
                FormFonte.Estilo = Estilo
                Dim mFontDefault = New Font("Courier New", TamanhoFonte)
                Dim mFontEstilo = New Font(mFontDefault, FontStyle.Regular)
                mFontDefault.Dispose()
                FormFonte.Fonte = mFontEstilo
                novaLinha.Formatacao = FormFonte
                novaLinha.Alinhamento = Alinhamento
                listaLinhasCabecalho.Add(novaLinha)
            Next

        End Sub

        Private Sub AdicionarLinhaSeparador(Optional separador As String = "-")

            ' CType takes the first character of the string and repeats it QtdCol times, so the
            ' default gives 54 dashes at full width and a space gives a blank full-width line.
            AdicionarLinha(New String(CType(separador, Char), QtdCol))

        End Sub

        Private Sub AdicionarLinhasDividir(strLinha As String,
                                  Optional TamanhoFonte As Integer = TamanhoFonteDefault,
                                  Optional Estilo As FontStyle = EstiloFonteDefault,
                                  Optional Alinhamento As TipoAlinhamento = AlinhamentoFonteDefault)

            ' Null or empty text adds nothing. Pieces from DividirString are passed on to
            ' AdicionarLinha, which runs DividirString on them again.
            If Not String.IsNullOrEmpty(strLinha) Then
                For Each linha As String In Util.Tools.DividirString(strLinha, QtdCol)
                    AdicionarLinha(linha, TamanhoFonte, Estilo, Alinhamento)
                Next
            End If

        End Sub

        Private Sub AdicionarLinhaJustificar(textoEsquerdo As String,
                                             textoDireito As String,
                                             Optional TamanhoFonte As Integer = TamanhoFonteDefault,
                                             Optional Estilo As FontStyle = EstiloFonteDefault,
                                             Optional Alinhamento As TipoAlinhamento = AlinhamentoFonteDefault)

            ' When working out the gap, each side is counted only up to half the width, and the
            ' gap fills the rest. At 54 columns, 'Valor Total R$' (14) and '123,45' (6) leave 34
            ' spaces for a 54-character line. Text longer than half the width is still printed
            ' whole, so that line exceeds QtdCol before AdicionarLinha hands it to DividirString.
            Dim colunas As Integer = CInt(QtdCol / 2)
            Dim espacos As Integer = QtdCol
            espacos -= Microsoft.VisualBasic.Left(textoEsquerdo, colunas).Length + Microsoft.VisualBasic.Left(textoDireito, colunas).Length
            AdicionarLinha($"{textoEsquerdo}{ New String(" "c, espacos)}{textoDireito}", TamanhoFonte, Estilo, Alinhamento)
        End Sub

        Private Sub AdicionarLinhaJustificarPagamento(textoEsquerdo As String,
                                                      textoDireito As String,
                                                      Optional TamanhoFonte As Integer = TamanhoFonteDefault,
                                                      Optional Estilo As FontStyle = EstiloFonteDefault,
                                                      Optional Alinhamento As TipoAlinhamento = AlinhamentoFonteDefault)

            ' Works like AdicionarLinhaJustificar but leaves one space less in the gap, so at 54
            ' columns a payment line with short texts is 53 characters long.
            Dim colunas As Integer = CInt(QtdCol / 2)
            Dim espacos As Integer = QtdCol
            espacos -= Microsoft.VisualBasic.Left(textoEsquerdo, colunas).Length + Microsoft.VisualBasic.Left(textoDireito, colunas).Length
            AdicionarLinha($"{textoEsquerdo}{ New String(" "c, espacos - 1)}{textoDireito}", TamanhoFonte, Estilo, Alinhamento)
        End Sub

        ''' <summary>
        ''' The left column is padded so that left plus right equals the limit: 'Desconto sobre
        ''' item:' (20) with '-5,00' (5) at 54 pads the left to 49. When the right text alone
        ''' reaches the limit, the left is used unpadded and the result is longer than the limit.
        ''' </summary>
        Private Function Definir2ColunasEsquerdaDireita(ColunaEsquerda As String, ColunaDireita As String, QtdEspacamentoLimite As Integer) As String
            Dim Lenght_ColunaDireita As Integer = ColunaDireita.Length
            Dim Lenght_ColunaEsquerdaLimite As Integer = QtdEspacamentoLimite - Lenght_ColunaDireita
            Dim ColunaEsquerdaFormated As String = IIf(Lenght_ColunaEsquerdaLimite <= 0, ColunaEsquerda, ColunaEsquerda.PadRight(Lenght_ColunaEsquerdaLimite))
            Return ColunaEsquerdaFormated & ColunaDireita
        End Function

        ''' <summary>
        ''' Created on the first call with a connection string for the configured server type and
        ''' the Desenvolvimento location, which are also set on the controller. Later calls return
        ''' the same instance, and the three accessors below follow the same pattern.
        ''' </summary>
        Private Function GetControleEmpresa() As ControleEmpresa
            If IsNothing(mControleEmpresa) Then
                mControleEmpresa = New ControleEmpresa(StringConexaoFactory.GetStringConexao(Configuracao.MireriaConfig.ServidorTipo, Configuracao.Enuns.TipoLocal.Desenvolvimento))
                mControleEmpresa.Servidor = Configuracao.MireriaConfig.ServidorTipo
                mControleEmpresa.Local = Configuracao.Enuns.TipoLocal.Desenvolvimento
            End If
            Return mControleEmpresa
        End Function

        Private Function GetControleVendedor() As ControleVendedor
            If IsNothing(mControleVendedor) Then
                mControleVendedor = New ControleVendedor(StringConexaoFactory.GetStringConexao(Configuracao.MireriaConfig.ServidorTipo, Configuracao.Enuns.TipoLocal.Desenvolvimento))
                mControleVendedor.Servidor = Configuracao.MireriaConfig.ServidorTipo
                mControleVendedor.Local = Configuracao.Enuns.TipoLocal.Desenvolvimento
            End If
            Return mControleVendedor
        End Function

        Private Function GetControleMercadoria() As ControleMercadoria
            If IsNothing(mControleMercadoria) Then
                mControleMercadoria = New ControleMercadoria(StringConexaoFactory.GetStringConexao(Configuracao.MireriaConfig.ServidorTipo, Configuracao.Enuns.TipoLocal.Desenvolvimento))
                mControleMercadoria.Servidor = Configuracao.MireriaConfig.ServidorTipo
                mControleMercadoria.Local = Configuracao.Enuns.TipoLocal.Desenvolvimento
            End If
            Return mControleMercadoria
        End Function

        Private Function GetControleMercadoriaLoja() As ControleMercadoriaLoja
            If IsNothing(mControleMercadoriaLoja) Then
                mControleMercadoriaLoja = New ControleMercadoriaLoja(StringConexaoFactory.GetStringConexao(Configuracao.MireriaConfig.ServidorTipo, Configuracao.Enuns.TipoLocal.Desenvolvimento))
                mControleMercadoriaLoja.Servidor = Configuracao.MireriaConfig.ServidorTipo
                mControleMercadoriaLoja.Local = Configuracao.Enuns.TipoLocal.Desenvolvimento
            End If
            Return mControleMercadoriaLoja
        End Function

        ''' <summary>
        ''' The description comes from the store product record only on SQL Express with grid search
        ''' and a barcode present. Every other case, and any exception, keeps the item's own
        ''' DescricaoItem.
        ''' </summary>
        Private Function GetDescricaoMercadoria(pedidoItem As PedidoItem) As String
            Dim DescricaoItem As String
            Try
                If MireriaConfig.ServidorTipo = Configuracao.Enuns.TipoServidor.SQLExpress Then
                    If MireriaConfig.Modulos_PesquisaNaGrade Then
                        If Not String.IsNullOrEmpty(pedidoItem.CodigoBarras) Then
                            DescricaoItem = GetDescricaoProduto(pedidoItem)
                        Else
                            DescricaoItem = pedidoItem.DescricaoItem
                        End If
                    Else
                        DescricaoItem = pedidoItem.DescricaoItem
                    End If
                Else
                    DescricaoItem = pedidoItem.DescricaoItem
                End If
            Catch
                DescricaoItem = pedidoItem.DescricaoItem
            End Try
            Return DescricaoItem

        End Function

        Public Function GetDescricaoProduto(item As PedidoItem) As String
            Dim mercadoriaLoja As MercadoriaLoja

            Try
                If MireriaConfig.Modulos_PesquisaNaGrade Then
                    If String.IsNullOrEmpty(item.CodigoBarras) Then
                        ' With grid search and a barcode, the store product is matched by barcode
                        ' with quotes doubled; otherwise it is matched by the product ID.
                        mercadoriaLoja = GetControleMercadoriaLoja().BuscarByWhere($"MercadoriaCodigo='{item.Mercadoria.ID}'").FirstOrDefault
                    Else
                        mercadoriaLoja = GetControleMercadoriaLoja().BuscarByWhere($"CodigoBarras='{item.CodigoBarras.Replace("'", "''")}'").FirstOrDefault
                    End If
                Else
                    mercadoriaLoja = GetControleMercadoriaLoja().BuscarByWhere($"MercadoriaCodigo='{item.Mercadoria.ID}'").FirstOrDefault
                End If

                ' If no row matched, reading the description from Nothing throws, and the Catch
                ' returns the item's DescricaoItem.
                Return mercadoriaLoja.BriveVo_Descricao_Mercadoria
            Catch
                Return item.DescricaoItem
            End Try
        End Function

        ''' <summary>
        ''' Round-trips the text through Windows-1252. Characters it cannot represent come back as
        ''' '?' under the default replacement fallback. Null or empty input is returned unchanged.
        ''' </summary>
        Private Function encode(str As String) As String

            If Not String.IsNullOrEmpty(str) Then
                Dim enDe As Encoding = Encoding.GetEncoding("Windows-1252")
                Dim enUn As Encoding = Encoding.Unicode
                Dim unicodeBytes As Byte() = enUn.GetBytes(str)
                Dim win1252Bytes As Byte() = Encoding.Convert(enUn, enDe, unicodeBytes)

                ' The char array is sized from the decoded character count of the converted bytes
                ' before GetChars fills it.
                Dim win1252Chars(enDe.GetCharCount(win1252Bytes, 0, win1252Bytes.Length) - 1) As Char
                enDe.GetChars(win1252Bytes, 0, win1252Bytes.Length, win1252Chars, 0)

                Return New String(win1252Chars)
            Else
                Return str
            End If

        End Function

    End Class

End Namespace
