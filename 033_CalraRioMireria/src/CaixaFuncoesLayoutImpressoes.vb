' Builds and prints a non-fiscal, detailed cash-register closing report for one CaixaRegistro.
' Imprimir is the entry point. It first calls GetCaixaDetalhado, which resets the body list, sets
' the column width QtdCol and runs each section in a fixed order: gross billing, sales by origin,
' cash movements, optional audits, then the system-versus-typed reconciliation. Each section
' writes through the AdicionarLinha* helpers, which fit text to QtdCol, re-encode it to
' Windows-1252 and append it to the shared lists. GetCabecalho then fills the header list, and
' both lists go to the PrintManager. Option Compare Text makes every = and <> string test in this
' class case-insensitive.
Option Compare Text
Imports System.Drawing.Printing
Imports System.Globalization
Imports Mireria.DataManager.Modelo
Imports Newtonsoft.Json
Imports PrintManager
Imports PrintManager.Util
Imports DorvoTia.Lib.Models.Dtos.BriveVo.Pedido
Imports Mireria.Configuracao
Imports Mireria.Configuracao.Enuns
Imports System.Text
Imports PrintManager.PrintManager.Enums
Imports CalraRio.ApiManager.Integracao.Auditoria.Model
Imports CalraRio.ApiManager.Controller.Integracao.Auditoria.Model
Public Class CaixaFuncoesLayoutImpressoes
    Inherits Impressao.ImpressaoBase
    ''' <summary>
    ''' Inputs stored by the constructor. The totalizer supplies all system figures, and the typed
    ''' list is matched against them by payment name in GetConfereciaCaixa.
    ''' </summary>
    Private _caixa As CaixaRegistro
    Private _totalizador As PedidoTotalizadorDto
    Private _listaDigitacao As List(Of CaixaRegistroDigitacao)
    ''' <summary>
    ''' Header lines, appended only through AdicionarCabecalho. It is created once per instance,
    ''' while the body list is replaced on each GetCaixaDetalhado call.
    ''' </summary>
    Dim listaLinhasCabecalho As List(Of LinhaCabecalho) = New List(Of LinhaCabecalho)
    ''' <summary>
    ''' Body lines appended by AdicionarLinha. GetCaixaDetalhado assigns a new list before any
    ''' section runs.
    ''' </summary>
    Dim listaLinhas As List(Of LinhaImpressao) = New List(Of LinhaImpressao)
    ''' <summary>
    ''' Column width that every alignment, truncation and separator uses. GetCaixaDetalhado sets it
    ''' from the font size; size 8 gives 48, the same as this initial value.
    ''' </summary>
    Private QtdCol As Integer = 48
    ''' <summary>
    ''' ReadOnly, but the constructor may still assign it. It stays 8, so every line and both
    ''' PrintManager font sizes use 8.
    ''' </summary>
    Private ReadOnly TamanhoFonteDefault As Integer = 8
    Private Const EstiloFonteDefault As FontStyle = FontStyle.Regular
    Private Const AlinhamentoFonteDefault As TipoAlinhamento = TipoAlinhamento.Justificado
    ''' <summary>
    ''' Chosen once per instance: FontSystem when the OS description contains "Windows 7", otherwise
    ''' FonteCmd. IIf returns Object, hence the CInt. Every header and body line gets this
    ''' TipoFonte.
    ''' </summary>
    Private ReadOnly tipoFonteImpressao As TipoFonte = CInt(IIf(PCHelper.getInfo(PCHelper.ENUN_INFO_PC.SISTEMAOPERACIONAL).Contains("Windows 7"), TipoFonte.FontSystem, TipoFonte.FonteCmd))
    ''' <summary>
    ''' Reference width for AdicionarEspacamentos. The layout methods use QtdCol instead.
    ''' </summary>
    Public Property QuantidadeCaracteres As Integer = 48
    Private ReadOnly TamanhoFonteCabecalho As Integer = 14
    Private ReadOnly TamanhoFonteInformacao As Integer = 10
    Public Shared FonteCorpo As Short
    Public Shared FonteCabecalho As Short
    Public Shared FonteEspacamento As Short = 3
    Public Shared TamanhoFonteEspacamento As Short = 3
    ''' <summary>
    ''' Target type for deserializing Audit.additional JSON with Newtonsoft. The property names
    ''' follow the JSON keys, so renaming a property stops that key from being read.
    ''' </summary>
    Public Class AuditAdditionalWrapper
        Public Property produtos As List(Of AuditAdditionalProduto)
        Public Property comanda_id As String
        Public Property mesa_id As String
        Public Property nfce_serie As String
    End Class

    ''' <summary>
    ''' Keeps the caller's object references without copying them. GetVendasPorOrigem later reorders
    ''' the totalizer's vendas_origem list in place.
    ''' </summary>
    Public Sub New(caixa As CaixaRegistro, totalizador As PedidoTotalizadorDto, listaDigitacao As List(Of CaixaRegistroDigitacao))
        _caixa = caixa
        _totalizador = totalizador
        _listaDigitacao = listaDigitacao
        TamanhoFonteDefault = 8
    End Sub


    ''' <summary>
    ''' Fills the header list. MEI mode widens the tax-id label. Name and address lines are split
    ''' into 48-column chunks by AdicionarLinhaDividirCabecalho, but the tax-id line goes through
    ''' AdicionarCabecalho directly, so AlinhaTexto cuts it at QtdCol instead of wrapping it.
    ''' </summary>
    Private Function GetCabecalho() As List(Of LinhaCabecalho)
        Dim empresaLogada As Empresa = Util.Sessao.EmpresaLogada
        Dim strCnpj As String = "CNPJ "
        If MireriaConfig.MEI_Ativado Then
            strCnpj = "CPF\CNPJ "
        End If
        ' A single space is not empty, so this yields one blank header line above the company
        ' name.
        AdicionarLinhaDividirCabecalho(" ")
        AdicionarLinhaDividirCabecalho(empresaLogada.RazaoSocial, , , TipoAlinhamento.Centro, True)
        AdicionarLinhaDividirCabecalho($"{empresaLogada.Endereco},{empresaLogada.Numero}", , , TipoAlinhamento.Centro)
        AdicionarLinhaDividirCabecalho($"{empresaLogada.Bairro} - {empresaLogada.Cidade} - {empresaLogada.UF}", , , TipoAlinhamento.Centro)
        AdicionarCabecalho($"{strCnpj}{empresaLogada.CNPJ} INSC EST {empresaLogada.IE}", , , TipoAlinhamento.Centro)
        Return listaLinhasCabecalho
    End Function

    ''' <summary>
    ''' Section order here is the printed order. QtdCol must be set before any Adicionar call,
    ''' because separators and column positions are all computed from it.
    ''' </summary>
    Private Function GetCaixaDetalhado() As List(Of LinhaImpressao)
        listaLinhas = New List(Of LinhaImpressao)
        QtdCol = GetQuantidadeDeColunas(TamanhoFonteDefault)
        AdicionarLinhaSeparador(" ")
        AdicionarLinhaSeparador()

        AdicionarLinha("RELATÓRIO DE CAIXA DETALHADO", TamanhoFonteDefault, FontStyle.Regular, TipoAlinhamento.Centro, True)
        Dim dataFechamento As String = DateTime.Now.ToString("dd/MM/yyyy - HH:mm:ss")
        AdicionarLinha(dataFechamento, TamanhoFonteDefault, FontStyle.Regular, TipoAlinhamento.Centro, True)
        AdicionarLinhaSeparador("=")

        AdicionarLinhaSeparador(" ")
        GetFaturamentoBruto()
        AdicionarLinhaSeparador(" ")
        AdicionarLinhaSeparador("=")


        AdicionarLinhaSeparador(" ")
        GetVendasPorOrigem()
        AdicionarLinhaSeparador(" ")
        AdicionarLinhaSeparador("=")

        AdicionarLinhaSeparador(" ")
        GetMovimentacoesCaixa()
        AdicionarLinhaSeparador(" ")
        AdicionarLinhaSeparador("=")


        ' The audit block needs both settings. Its trailing separator is printed only when at
        ' least one audit list produced output, so an empty audit leaves a single blank line.
        If MireriaConfig.Auditoria_Habilitar AndAlso MireriaConfig.Auditoria_ImprimirFechamentoCaixa Then

            AdicionarLinhaSeparador(" ")
            If GetAuditorias() Then
                AdicionarLinhaSeparador(" ")
                AdicionarLinhaSeparador("=")
            End If

        End If

        AdicionarLinhaSeparador(" ")
        GetConfereciaCaixa()
        AdicionarLinhaSeparador(" ")
        AdicionarLinhaSeparador("=")

        Return listaLinhas
    End Function


    ''' <summary>
    ''' Uses Or rather than OrElse so that both audit sections always run. With short-circuiting, a
    ''' non-empty cancelled-sales section would suppress the loose-cancellation section.
    ''' </summary>
    Private Function GetAuditorias() As Boolean
        Dim auditorias As Boolean
        If GetAuditoriasCanceladas() Or GetAuditoriasAvulsas() Then
            auditorias = True

        End If
        Return auditorias
    End Function

    ''' <summary>
    ''' Prints cancelled sales for the shift identified by opening date and shift number. Returns
    ''' True only when the fetch returned at least one record.
    ''' </summary>
    Private Function GetAuditoriasCanceladas() As Boolean

        Dim auditorias As Boolean

        Dim auditoriaCancelamento As List(Of Audit) = Util.Auditoria.ObterAuditoriasCaixaCanceladas(_caixa.DataAbertura, CInt(_caixa.Turno))

        If auditoriaCancelamento IsNot Nothing AndAlso auditoriaCancelamento.Any() Then

            AdicionarLinha("VENDAS - CANCELADAS", TamanhoFonteDefault, FontStyle.Regular, TipoAlinhamento.Justificado, True)
            AdicionarLinhaSeparador(" ")
            For Each itemAudit As Audit In auditoriaCancelamento
                ' A missing additional payload, or a JSON null, leaves the wrapper Nothing. The ?.
                ' and If below then fall back to an empty product list and a Nothing series.
                Dim adicionalAudit As AuditAdditionalWrapper = If(itemAudit.additional Is Nothing, Nothing, JsonConvert.DeserializeObject(Of AuditAdditionalWrapper)(itemAudit.additional.ToString()))
                Dim produtos As List(Of AuditAdditionalProduto) = If(adicionalAudit?.produtos, New List(Of AuditAdditionalProduto))
                Dim nfceSerie As String = adicionalAudit?.nfce_serie

                ' Total of price times quantity over the products. For example, 12.50 × 2 plus
                ' 3.00 × 1 gives 28.00, printed as "28,00". An empty list gives 0.
                Dim total As Decimal = produtos.Sum(Function(p) CDbl(p.preco) * p.quantidade)

                ' The case-insensitive comparison picks the NFCe layout: user name cut to 14
                ' characters, NFCe number, series. Other screens print user and origin screen. In
                ' both layouts the value is capped at 9 characters, and AdicionarLinha later cuts
                ' the whole line at QtdCol, so an overlong left part can push the value off the
                ' line.
                If itemAudit.screen = "Gerenciamento de NFCe" Then
                    If String.IsNullOrEmpty(nfceSerie) Then
                        nfceSerie = ""
                    End If
                    AdicionarLinha(AlinhaTextoEsquerdaDireita(String.Format("{0} - NFCe {1} S. {2}", Left(itemAudit.user_name, 14), itemAudit.origin_launch_id, nfceSerie), FormatarValorMonetario(total), 0, 0, 9), TamanhoFonteDefault, FontStyle.Regular, TipoAlinhamento.Justificado)
                Else
                    AdicionarLinha(AlinhaTextoEsquerdaDireita(String.Format("{0} - ORIGEM: {1}", itemAudit.user_name, itemAudit.screen), FormatarValorMonetario(total), 0, 0, 9), TamanhoFonteDefault, FontStyle.Regular, TipoAlinhamento.Justificado)
                End If
                AdicionarLinhaSeparador(" ")
                For Each prod As AuditAdditionalProduto In produtos
                    If prod IsNot Nothing AndAlso prod.nome IsNot Nothing Then
                        ' Columns start at 0, 6 and 35, giving widths of 6 for the id, 29 for the
                        ' name and 13 for the quantity. Text past its width is cut, and products
                        ' without a name are skipped.
                        AdicionarLinhaMultiplos(New List(Of String) From {prod.id, prod.nome, prod.quantidade},
                                                 New List(Of TipoAlinhamento) From {TipoAlinhamento.Esquerda, TipoAlinhamento.Esquerda, TipoAlinhamento.Esquerda},
                                                 New List(Of Integer) From {0, 6, 35})
                    End If

                Next
                AdicionarLinhaSeparador(" ")
            Next
            AdicionarLinhaSeparador(" ")
            auditorias = True
        Else
            auditorias = False
        End If
        Return auditorias
    End Function

    ''' <summary>
    ''' Prints one block per cancelled product: name, quantity, optional comanda and table ids,
    ''' justification, operator and authorizer. Records without an additional payload print nothing.
    ''' The method still returns True whenever the fetched list is non-empty.
    ''' </summary>
    Private Function GetAuditoriasAvulsas() As Boolean
        Dim auditoriasAvulsas As List(Of Audit) = Util.Auditoria.ObterAuditoriasCaixaItensCancelados(_caixa.DataAbertura, CInt(_caixa.Turno))

        If auditoriasAvulsas IsNot Nothing AndAlso auditoriasAvulsas.Any() Then
            AdicionarLinha("CANCELAMENTOS AVULSOS", TamanhoFonteDefault, FontStyle.Regular, TipoAlinhamento.Justificado, True)
            AdicionarLinhaSeparador(" ")

            For Each itemAudit As Audit In auditoriasAvulsas
                If itemAudit.additional IsNot Nothing Then
                    Dim adicionalAudit As AuditAdditionalWrapper = JsonConvert.DeserializeObject(Of AuditAdditionalWrapper)(itemAudit.additional.ToString())
                    Dim produtos As List(Of AuditAdditionalProduto) = If(adicionalAudit.produtos, New List(Of AuditAdditionalProduto))
                    ' The comanda and table ids are read once per audit record and repeated on
                    ' every product block of that record.
                    Dim mesaId As String = adicionalAudit.mesa_id
                    Dim comanda_id As String = adicionalAudit.comanda_id
                    For Each prod As AuditAdditionalProduto In produtos
                        AdicionarLinha($"PROD:    {prod.nome}", TamanhoFonteDefault, FontStyle.Regular, TipoAlinhamento.Justificado)
                        AdicionarLinha($"QTDE:    {prod.quantidade}", TamanhoFonteDefault, FontStyle.Regular, TipoAlinhamento.Justificado)
                        ' Each id is printed under its own label.
                        If Not String.IsNullOrEmpty(comanda_id) Then
                            AdicionarLinha($"COMANDA: {comanda_id}", TamanhoFonteDefault, FontStyle.Regular, TipoAlinhamento.Justificado)
                        End If
                        If Not String.IsNullOrEmpty(mesaId) Then
                            AdicionarLinha($"MESA: {mesaId}", TamanhoFonteDefault, FontStyle.Regular, TipoAlinhamento.Justificado)
                        End If

                        AdicionarLinha($"JUST:    {itemAudit.justification}", TamanhoFonteDefault, FontStyle.Regular, TipoAlinhamento.Justificado)
                        AdicionarLinha($"OPE:     {itemAudit.user_name}", TamanhoFonteDefault, FontStyle.Regular, TipoAlinhamento.Justificado)
                        AdicionarLinha($"AUT:     {itemAudit.user_authorization_name}", TamanhoFonteDefault, FontStyle.Regular, TipoAlinhamento.Justificado)
                        AdicionarLinhaSeparador(" ")

                    Next
                Else
                End If
            Next
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Entries and exits are rounded to two places by formatting them through
    ''' FormatarValorMonetario and converting back. The balance is entries minus exits; for example,
    ''' 500.00 − 120.50 gives 379.50. Each value is then capped at 13 characters and left-padded to
    ''' 13 so the columns line up at the right edge.
    ''' </summary>
    Private Sub GetMovimentacoesCaixa()
        Dim cAEntradas As Decimal = CType(FormatarValorMonetario(_totalizador.movimentacoes_caixa.entradas), Decimal)
        Dim cASaidas As Decimal = CType(FormatarValorMonetario(_totalizador.movimentacoes_caixa.saidas), Decimal)
        Dim cASaldo As Decimal = Decimal.Subtract(cAEntradas, cASaidas)

        Dim entradasVP As String = FormatarValorMonetario(CStr(cAEntradas))
        entradasVP = entradasVP.Substring(0, Math.Min(13, entradasVP.Length)).PadLeft(13)

        Dim saidasVP As String = FormatarValorMonetario(CStr(cASaidas))
        saidasVP = saidasVP.Substring(0, Math.Min(13, saidasVP.Length)).PadLeft(13)

        Dim saldoVP As String = FormatarValorMonetario(CStr(cASaldo))
        saldoVP = saldoVP.Substring(0, Math.Min(13, saldoVP.Length)).PadLeft(13)


        ' AdicionarLinhaJustificar puts the label at the left and the padded value at the right of
        ' a full QtdCol-wide line. The Direita alignment passed along therefore adds no further
        ' padding.
        AdicionarLinha("MOVIMENTACOES DO CAIXA", TamanhoFonteDefault, FontStyle.Regular, TipoAlinhamento.Justificado, True)
        AdicionarLinhaSeparador(" ")
        With _totalizador.movimentacoes_caixa
            AdicionarLinhaJustificar("ENTRADAS (+)", $"{entradasVP}", TamanhoFonteDefault, FontStyle.Regular, TipoAlinhamento.Direita)
            AdicionarLinhaJustificar("SAIDAS (-)", $"{saidasVP}", TamanhoFonteDefault, FontStyle.Regular, TipoAlinhamento.Direita)
            AdicionarLinhaSeparador("-")
            AdicionarLinhaJustificar("SALDO", $"{saldoVP}", TamanhoFonteDefault, FontStyle.Regular, TipoAlinhamento.Direita, True)
        End With
    End Sub

    ''' <summary>
    ''' Reconciles each payment form in the totalizer with the first typed entry whose Pagamento
    ''' equals its name, compared case-insensitively. The difference is system minus typed, and a
    ''' form with no typed entry counts as typed 0. Rows use fixed widths 9 + 12 + 13 + 14 = 48,
    ''' matching the default QtdCol.
    ''' </summary>
    Private Sub GetConfereciaCaixa()

        AdicionarLinha("CONFERÊNCIA DE CAIXA", TamanhoFonteDefault, FontStyle.Regular, TipoAlinhamento.Justificado, True)
        AdicionarLinhaSeparador(" ")

        AdicionarLinha("PAGAMENTO     SISTEMA     DIGITADO     DIFERENÇA")
        AdicionarLinhaSeparador(" ")

        Dim sistemaT As Decimal = 0
        Dim digitadoT As Decimal = 0
        Dim difST As Decimal = 0

        For Each pagamento As VendasFormaPagamento In _totalizador.vendas_forma_pagamento
            Dim digitacao As CaixaRegistroDigitacao = _listaDigitacao.FirstOrDefault(Function(p) p.Pagamento = pagamento.nome)

            ' Example: system value 150.00 and typed 140.00 give a difference of 10.00. If nothing
            ' was typed, the difference is the full system value.
            Dim dif As Decimal = CDbl(FormatarValorMonetario(pagamento.valor)) - If(digitacao IsNot Nothing, digitacao.ValorInformado, 0)

            ' The credit-card name is shortened so it survives the 9-character name column. Other
            ' names are cut at 9 and padded on the right.
            Dim nomePagamento As String = If(pagamento.nome = "CARTÃO DE CRÉDITO", "CARTAO", pagamento.nome)
            nomePagamento = nomePagamento.Substring(0, Math.Min(9, nomePagamento.Length)).PadRight(9) ' Garante 9 caracteres alinhados à esquerda

            ' Zero amounts print as "-". Each string is cut to its column width before padding, so
            ' a longer formatted value loses its rightmost characters rather than shifting the
            ' row.
            Dim valorSistema As String = If(pagamento.valor = 0, "-", FormatarValorMonetario(pagamento.valor.ToString()))
            valorSistema = valorSistema.Substring(0, Math.Min(12, valorSistema.Length)).PadLeft(12)

            Dim valorDigitado As String = If(digitacao IsNot Nothing AndAlso digitacao.ValorInformado <> 0, FormatarValorMonetario(digitacao.ValorInformado.ToString()), "-")
            valorDigitado = valorDigitado.Substring(0, Math.Min(13, valorDigitado.Length)).PadLeft(13)

            Dim valorDiferenca As String = If(dif = 0, "-", FormatarValorMonetario(dif.ToString()))
            valorDiferenca = valorDiferenca.Substring(0, Math.Min(14, valorDiferenca.Length)).PadLeft(14)

            AdicionarLinhaJustificar(nomePagamento, $"{valorSistema}{valorDigitado}{valorDiferenca}", TamanhoFonteDefault, FontStyle.Regular, TipoAlinhamento.Esquerda)

            ' Running totals for the SALDO row. The system and typed totals are added from their
            ' formatted two-place values, and the difference total from the unformatted Decimal.
            sistemaT += FormatarValorMonetario(pagamento.valor.ToString())
            digitadoT += If(digitacao IsNot Nothing, FormatarValorMonetario(digitacao.ValorInformado.ToString()), 0)
            difST += dif
        Next
        ' Formats each total to pt-BR, cuts it to its column width, and converts the string back
        ' into the Decimal. The SALDO row below prints it again with Decimal.ToString.
        sistemaT = FormatarValorMonetario(sistemaT.ToString()).Substring(0, Math.Min(12, FormatarValorMonetario(sistemaT.ToString()).Length))
        digitadoT = FormatarValorMonetario(digitadoT.ToString()).Substring(0, Math.Min(13, FormatarValorMonetario(digitadoT.ToString()).Length))

        AdicionarLinhaSeparador("-")
        ' Totals row with the same 9/12/13/14 layout. A zero typed total shows "-", and the
        ' difference total is printed with its plain ToString.
        AdicionarLinhaJustificar("SALDO".PadRight(9), $"{sistemaT.ToString.PadLeft(12)}{(If(digitadoT = 0, "-", digitadoT.ToString)).PadLeft(13)}{difST.ToString.PadLeft(14)}", TamanhoFonteDefault, FontStyle.Regular, TipoAlinhamento.Esquerda)


    End Sub

    ''' <summary>
    ''' Lists sales per origin with percentage of count, count and value, with RESTAURANTE moved to
    ''' the top. Columns at 0, 24, 35 and 38 give widths of 24, 11, 3 and 10, and only the value is
    ''' right-aligned.
    ''' </summary>
    Private Sub GetVendasPorOrigem()
        AdicionarLinha("VENDAS - POR ORIGEM DA VENDA", TamanhoFonteDefault, FontStyle.Regular, TipoAlinhamento.Justificado, True)
        AdicionarLinhaSeparador(" ")

        Dim listaVendasOrigem As List(Of VendasOrigem) = _totalizador.vendas_origem
        ' Denominator for the percentages. For example, 30 restaurant sales out of 120 in total
        ' print as "25.00%" or "25,00%", depending on the current culture.
        Dim totalQuantidadeOrigem As Integer = listaVendasOrigem.Sum(Function(v) CInt(v.quantidade))
        Dim restauranteOrigem As VendasOrigem = listaVendasOrigem.FirstOrDefault(Function(v) v.origem = "RESTAURANTE")

        If restauranteOrigem IsNot Nothing Then
            ' Reorders the totalizer's own list, not a copy, so any later reader of vendas_origem
            ' sees RESTAURANTE first.
            listaVendasOrigem.Remove(restauranteOrigem)
            listaVendasOrigem.Insert(0, restauranteOrigem)
        End If

        For Each venda As VendasOrigem In listaVendasOrigem
            Dim nomeOrigem As String = If(venda.origem = "RESTAURANTE", "MESAS (SALÃO)", venda.origem)
            Dim porcentagem As Double = (CDbl(venda.quantidade) / totalQuantidadeOrigem) * 100
            AdicionarLinhaMultiplos(New List(Of String) From {nomeOrigem, $"{porcentagem.ToString("F2")}%",
                                             venda.quantidade.ToString(),
                                             FormatarValorMonetario(venda.total.ToString())},
                                                       New List(Of TipoAlinhamento) From {TipoAlinhamento.Esquerda, TipoAlinhamento.Esquerda, TipoAlinhamento.Esquerda, TipoAlinhamento.Direita},
                                                       New List(Of Integer) From {0, 24, 35, 38})

            ' Either spelling matches case-insensitively. Only the restaurant row gets the people
            ' count and the average ticket, which is total divided by number of sales; for
            ' example, 900.00 / 30 gives 30,00.
            If (venda.origem = "RESTAURANTE") Or (venda.origem = "Mesas (Salao)") Then
                AdicionarLinhaSeparador("-")

                AdicionarLinhaMultiplos(New List(Of String) From {"QTD PESSOAS", _totalizador.vendas_faturamento_total.total_quantidade_pessoas.ToString},
                                                          New List(Of TipoAlinhamento) From {TipoAlinhamento.Esquerda, TipoAlinhamento.Direita},
                                                          New List(Of Integer) From {24, 38})

                Dim ticketMedio As Decimal = CDbl(FormatarValorMonetario(venda.total)) / CDbl(FormatarValorMonetario(venda.quantidade))

                AdicionarLinhaMultiplos(New List(Of String) From {"TICKET MÉDIO", FormatarValorMonetario(ticketMedio.ToString())},
                                                          New List(Of TipoAlinhamento) From {TipoAlinhamento.Esquerda, TipoAlinhamento.Direita},
                                                          New List(Of Integer) From {24, 38})

                AdicionarLinhaSeparador("-")

            End If
        Next

    End Sub

    ''' <summary>
    ''' Gross billing by payment form. Credit card comes first with its breakdown lines, then every
    ''' other form, each with its share of the sum of all forms. The closing block derives gross
    ''' from net + discount + service, shows discount and service, and ends with the net value.
    ''' </summary>
    Private Sub GetFaturamentoBruto()
        AdicionarLinha("VENDAS - FATURAMENTO BRUTO", TamanhoFonteDefault, FontStyle.Regular, TipoAlinhamento.Justificado, True)
        AdicionarLinhaSeparador(" ")

        Dim porcentage As Double = 0


        'Calcula o total das formas - para obter calculo de % nas formas 
        Dim VTotalFormasPagamento As Decimal = _totalizador.vendas_forma_pagamento.Sum(Function(p) Convert.ToDecimal(FormatarValorMonetario(p.valor)))


        'CREDITO

        For Each fp As VendasFormaPagamento In _totalizador.vendas_forma_pagamento
            If (fp.nome <> "CARTÃO DE CRÉDITO") Then
                Continue For
            End If
            ' The share is rounded to two decimals through an F2 string. For example, 250.00 of
            ' 1000.00 gives 25, printed as "25%" because Double.ToString drops the trailing zeros.
            porcentage = CDbl((CDbl(FormatarValorMonetario(fp.valor)) * 100 / Convert.ToDouble(VTotalFormasPagamento)).ToString("F2"))

            AdicionarLinhaMultiplos(New List(Of String) From {fp.nome, porcentage.ToString + "%", FormatarValorMonetario(fp.valor)},
                                        New List(Of TipoAlinhamento) From {TipoAlinhamento.Esquerda, TipoAlinhamento.Esquerda, TipoAlinhamento.Direita},
                                        New List(Of Integer) From {0, 30, 38})
            AdicionarLinhaSeparador("-")

            If (fp.detalhamento Is Nothing) Then
                Continue For
            End If

            ' Breakdown rows put the name right-aligned in columns 11–35 and the value
            ' right-aligned in columns 36–47.
            For Each detalhe As Detalhamento In fp.detalhamento
                AdicionarLinhaMultiplos(New List(Of String) From {detalhe.nome, FormatarValorMonetario(detalhe.valor)},
                                         New List(Of TipoAlinhamento) From {TipoAlinhamento.Direita, TipoAlinhamento.Direita},
                                         New List(Of Integer) From {11, 36})
            Next

        Next
        AdicionarLinhaSeparador("-")
        ' Second pass over the same list for every form except credit card, so credit card always
        ' prints first whatever its position in the data.
        For Each fp As VendasFormaPagamento In _totalizador.vendas_forma_pagamento
            If (fp.nome = "CARTÃO DE CRÉDITO") Then
                Continue For
            End If
            porcentage = CDbl((CDbl(FormatarValorMonetario(fp.valor)) * 100 / Convert.ToDouble(VTotalFormasPagamento)).ToString("F2"))
            AdicionarLinhaMultiplos(New List(Of String) From {fp.nome, porcentage.ToString + "%", FormatarValorMonetario(fp.valor)},
                                        New List(Of TipoAlinhamento) From {TipoAlinhamento.Esquerda, TipoAlinhamento.Direita, TipoAlinhamento.Direita},
                                        New List(Of Integer) From {0, 30, 36})

        Next


        AdicionarLinhaSeparador("-")
        Dim vendaLiquida As Decimal = CDec(FormatarValorMonetario(_totalizador.vendas_faturamento_total.total_valor_venda_liquido))
        Dim vendaDesconto As Decimal = CDec(FormatarValorMonetario(_totalizador.vendas_faturamento_total.total_valor_desconto))
        Dim vendaServico As Decimal = CDec(FormatarValorMonetario(_totalizador.vendas_faturamento_total.total_valor_taxa_servico))
        Dim vendaQuantidade As Integer = _totalizador.vendas_faturamento_total.total_quantidade_vendas
        ' Gross is reconstructed from the totalizer: net 900 + discount 50 + service 90 gives
        ' 1040. It is printed with its plain ToString on a bold row.
        Dim totalBruto As Decimal = vendaLiquida + vendaDesconto + vendaServico

        AdicionarLinhaMultiplos(New List(Of String) From {"1. TOTAL BRUTO DE VENDAS", vendaQuantidade.ToString, totalBruto.ToString},
                                        New List(Of TipoAlinhamento) From {TipoAlinhamento.Esquerda, TipoAlinhamento.Esquerda, TipoAlinhamento.Direita},
                                        New List(Of Integer) From {0, 35, 38}, Nothing, Nothing, True)

        AdicionarLinhaJustificar("2. DESCONTOS (-)", $"{FormatarValorMonetario(CStr(vendaDesconto)).PadLeft(13)}", TamanhoFonteDefault, FontStyle.Regular, TipoAlinhamento.Direita)
        AdicionarLinhaJustificar("3. TAXA DE SERVIÇO (-)", $"{FormatarValorMonetario(CStr(vendaServico)).PadLeft(13)}", TamanhoFonteDefault, FontStyle.Regular, TipoAlinhamento.Direita)
        AdicionarLinha("----", TamanhoFonteDefault, FontStyle.Regular, TipoAlinhamento.Esquerda)
        AdicionarLinhaJustificar("VENDA LÍQUIDA", $"{FormatarValorMonetario(CStr(vendaLiquida)).PadLeft(13)}", TamanhoFonteDefault, FontStyle.Regular, TipoAlinhamento.Direita, True)

    End Sub

    ''' <summary>
    ''' Entry point. The body is built before the header so QtdCol is already set when the header
    ''' text is aligned. The two fixed arguments are handed to PrintManager unchanged.
    ''' </summary>
    Public Sub Imprimir()

        Dim impressaoCaixa As Global.PrintManager.PrintManager.Impressao = New Global.PrintManager.PrintManager.Impressao(TipoImpressao.Nao_Fiscal)
        impressaoCaixa.TamanhoFonteCabecalho = TamanhoFonteDefault
        impressaoCaixa.TamanhoFonteCorpo = TamanhoFonteDefault


        Dim itens As List(Of LinhaImpressao) = GetCaixaDetalhado()
        Dim cabecalhos As List(Of LinhaCabecalho) = GetCabecalho()
        impressaoCaixa.Imprimir(itens, cabecalhos, False, 54)
    End Sub



    ''' <summary>
    ''' Spaces needed to pad a text of length tamanhoLimite up to QuantidadeCaracteres. For example,
    ''' 48 − 30 gives 30 → 18 spaces; limits at or above the width give an empty string.
    ''' </summary>
    Private Function AdicionarEspacamentos(ByVal tamanhoLimite As Integer) As String
        If (QuantidadeCaracteres > tamanhoLimite) Then
            Return Space(QuantidadeCaracteres - tamanhoLimite)
        End If
        Return String.Empty
    End Function


    ''' <summary>
    ''' Fills a whole QtdCol-wide line with the first character of separador; " " yields a blank
    ''' line. -1 stands for the default font size.
    ''' </summary>
    Private Sub AdicionarLinhaSeparador(Optional separador As String = "-", Optional tamanhoFonte As Integer = -1)
        If tamanhoFonte = -1 Then
            tamanhoFonte = TamanhoFonteDefault
        End If
        AdicionarLinha(New String(separador, QtdCol), tamanhoFonte, FontStyle.Regular, TipoAlinhamento.Justificado, False)
    End Sub

    ''' <summary>
    ''' Maps a font size to how many characters fit on a line. Sizes not listed fall back to 48, the
    ''' size-8 value.
    ''' </summary>
    Public Function GetQuantidadeDeColunas(tamanhoFonte As Integer)
        Dim quantidadeColunas As Integer = 48 'Fonte 8

        Select Case tamanhoFonte
            Case 8
                quantidadeColunas = 48
            Case 10
                quantidadeColunas = 38
            Case 12
                quantidadeColunas = 31
            Case 14
                quantidadeColunas = 27
            Case 16
                quantidadeColunas = 23
            Case 18
                quantidadeColunas = 20
        End Select
        Return quantidadeColunas
    End Function

    ''' <summary>
    ''' Same construction as AdicionarLinha but appends to the header list. The Font is always
    ''' created with the regular style; estilo reaches only formato.Estilo. The new Font is handed
    ''' to the line, while the temporary one it was built from is disposed.
    ''' </summary>
    Private Sub AdicionarCabecalho(texto As String, Optional tamanhoFonte As Integer = -1, Optional estilo As FontStyle = FontStyle.Regular, Optional alinhamento As TipoAlinhamento = TipoAlinhamento.Justificado, Optional negrito As Boolean = False)
        If tamanhoFonte = -1 Then
            tamanhoFonte = TamanhoFonteDefault
        End If
        Dim linha As New LinhaCabecalho
        Dim fonte As New Font("Courier New", tamanhoFonte)
        Dim fonteComEstilo As New Font(fonte, FontStyle.Regular)
        fonte.Dispose()

        linha.Texto = Encode(AlinhaTexto(texto, alinhamento))
        Dim formato As New FormatacaoLinhaImpressao()
        formato.Estilo = estilo
        formato.Fonte = fonteComEstilo
        linha.Formatacao = formato
        linha.TipoFonte = tipoFonteImpressao
        linha.Negrito = negrito

        listaLinhasCabecalho.Add(linha)

    End Sub

    ''' <summary>
    ''' Every body line passes through here: text is fitted to QtdCol by AlinhaTexto, encoded, then
    ''' stored with a Courier New font of the requested size.
    ''' </summary>
    Private Sub AdicionarLinha(texto As String, Optional tamanhoFonte As Integer = -1, Optional estilo As FontStyle = FontStyle.Regular, Optional alinhamento As TipoAlinhamento = TipoAlinhamento.Justificado, Optional negrito As Boolean = False)
        If tamanhoFonte = -1 Then
            tamanhoFonte = TamanhoFonteDefault
        End If
        Dim linha As New LinhaImpressao
        Dim fonte As New Font("Courier New", tamanhoFonte)
        Dim fonteComEstilo As New Font(fonte, FontStyle.Regular)
        fonte.Dispose()

        linha.Texto = Encode(AlinhaTexto(texto, alinhamento))
        Dim formato As New FormatacaoLinhaImpressao()
        formato.Estilo = estilo
        formato.Fonte = fonteComEstilo
        linha.Formatacao = formato
        linha.TipoFonte = tipoFonteImpressao
        linha.Negrito = negrito

        listaLinhas.Add(linha)

    End Sub
    ''' <summary>
    ''' Round-trips the text through the Windows-1252 code page. Characters that page cannot hold
    ''' are replaced by its fallback, so the result may differ from the input. Empty or Nothing is
    ''' returned unchanged.
    ''' </summary>
    Private Function Encode(ByVal str As String) As String
        If Not String.IsNullOrEmpty(str) Then

            Dim w1252 As Encoding = Encoding.GetEncoding("Windows-1252")
            Dim codificacaoUnicode As Encoding = Encoding.Unicode
            Dim bytesConvertidos As Byte() = Encoding.Convert(codificacaoUnicode, w1252, codificacaoUnicode.GetBytes(str))
            Dim chars As Char() = New Char(w1252.GetCharCount(bytesConvertidos, 0, bytesConvertidos.Length) - 1) {}
            w1252.GetChars(bytesConvertidos, 0, bytesConvertidos.Length, chars, 0)
            Return New String(chars)

        Else
            Return str
        End If
    End Function

    ''' <summary>
    ''' Wraps long header text into chunks sized for the font's column count, adding one header line
    ''' per chunk. Empty or Nothing input adds no line.
    ''' </summary>
    Private Sub AdicionarLinhaDividirCabecalho(strLinha As String, Optional tamanhoFonte As Integer = -1, Optional estilo As FontStyle = FontStyle.Regular, Optional alinhamento As TipoAlinhamento = TipoAlinhamento.Justificado, Optional negrito As Boolean = False)
        If tamanhoFonte = -1 Then
            tamanhoFonte = TamanhoFonteDefault
        End If
        Dim quantidadeColunas As Integer = GetQuantidadeDeColunas(tamanhoFonte)
        If Not String.IsNullOrEmpty(strLinha) Then
            For Each l As String In Tools.DividirString(strLinha, quantidadeColunas)
                AdicionarCabecalho(l, tamanhoFonte, estilo, alinhamento, negrito)
            Next
        End If
    End Sub



    ''' <summary>
    ''' Cuts the text to quantColunas, then pads it. Centro splits the free space with CInt, which
    ''' rounds halves to even: 5 free spaces give 3 before and 2 after, and 7 give 3 before and 4
    ''' after. Direita puts all the space before the text. Any other alignment returns the cut text
    ''' unpadded.
    ''' </summary>
    Private Function AlinhaTexto(texto As String, alinhamento As TipoAlinhamento, Optional quantColunas As Integer = 0) As String

        If quantColunas = 0 Then
            quantColunas = QtdCol
        End If

        texto = Left(Dep.Uteis.nz(texto, ""), quantColunas)

        Dim espacosATerminar As Integer = quantColunas - texto.Length
        Dim espacosAIniciar As Integer
        Dim espacosAFinalizar As Integer

        Select Case alinhamento
            Case TipoAlinhamento.Centro
                espacosAFinalizar = CInt((espacosATerminar) / 2)
                espacosAIniciar = espacosATerminar - espacosAFinalizar
            Case TipoAlinhamento.Direita
                espacosAIniciar = espacosATerminar
        End Select


        Return $"{New String(" ", espacosAIniciar)}{texto}{New String(" ", espacosAFinalizar)}"
    End Function


    ''' <summary>
    ''' Places the left text at the start and the right text at the end of a quantColunas-wide line,
    ''' each first capped by its own maximum; 0 means the full width. Example: 30 + 8 characters in
    ''' 48 columns leaves a gap of 10 spaces. When the texts overflow, the gap is clamped to 0 and
    ''' they touch.
    ''' </summary>
    Private Function AlinhaTextoEsquerdaDireita(textoEsquerdo As String, textoDireito As String, Optional quantColunas As Integer = 0, Optional maxEsquerdo As Integer = 0, Optional maxDireito As Integer = 0) As String

        If quantColunas = 0 Then
            quantColunas = QtdCol
        End If
        If maxEsquerdo = 0 Then
            maxEsquerdo = quantColunas
        End If
        If maxDireito = 0 Then
            maxDireito = quantColunas
        End If

        textoEsquerdo = Left(Dep.Uteis.nz(textoEsquerdo, ""), maxEsquerdo)
        textoDireito = Left(Dep.Uteis.nz(textoDireito, ""), maxDireito)

        Dim espacosATerminar As Integer = quantColunas - (textoEsquerdo.Length + textoDireito.Length)
        espacosATerminar = IIf(espacosATerminar < 0, 0, espacosATerminar)

        Return $"{textoEsquerdo}{New String(" ", espacosATerminar)}{textoDireito}"
    End Function

    ''' <summary>
    ''' Same wrapping as AdicionarLinhaDividirCabecalho, but for body lines and always at QtdCol.
    ''' </summary>
    Private Sub AdicionarLinhaDividir(strLinha As String, Optional tamanhoFonte As Integer = -1, Optional estilo As FontStyle = FontStyle.Regular, Optional alinhamento As TipoAlinhamento = TipoAlinhamento.Justificado, Optional negrito As Boolean = False)
        If tamanhoFonte = -1 Then
            tamanhoFonte = TamanhoFonteDefault
        End If
        If Not String.IsNullOrEmpty(strLinha) Then
            For Each l As String In Tools.DividirString(strLinha, QtdCol)
                AdicionarLinha(l, tamanhoFonte, estilo, alinhamento, negrito)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Turns every "." into "," before Convert.ToDecimal, which reads the string with the current
    ''' culture. It then formats in pt-BR with two decimals and thousands dots: "1234.5" becomes
    ''' "1234,5" and then "1.234,50" when the current culture uses a comma decimal separator.
    ''' Callers convert this text back with CDbl, CDec or CType to obtain two-place values.
    ''' </summary>
    Private Function FormatarValorMonetario(ByVal valor As String) As String
        Dim valorFormatado As String = valor.Replace(".", ",")
        Return Convert.ToDecimal(valorFormatado).ToString("N2", CultureInfo.GetCultureInfo("pt-BR"))

    End Function

    ''' <summary>
    ''' Lays several texts into one QtdCol-wide line at fixed start columns. Each text's width runs
    ''' to the next start, or to QtdCol for the last one, and it is aligned inside that width and
    ''' overwrites the spaces there. Starts must ascend and stay below QtdCol for Remove to succeed.
    ''' The line is emitted at the default size, with only negrito applied.
    ''' </summary>
    Private Sub AdicionarLinhaMultiplos(
    textos As List(Of String),
    alinhamentos As List(Of TipoAlinhamento),
    posicoesIniciais As List(Of Integer),
    Optional tamanhosFonte As List(Of Integer) = Nothing,
    Optional estilos As List(Of FontStyle) = Nothing,
    Optional negrito As Boolean = False)

        Dim linha As String = New String(" "c, QtdCol)
        For i As Integer = 0 To textos.Count - 1
            Dim texto As String = textos(i)
            Dim alinhamento As TipoAlinhamento = alinhamentos(i)
            Dim tamanhoFonteAtual As Integer = If(tamanhosFonte IsNot Nothing AndAlso tamanhosFonte.Count > i, tamanhosFonte(i), TamanhoFonteDefault)
            Dim estiloAtual As FontStyle = If(estilos IsNot Nothing AndAlso estilos.Count > i, estilos(i), FontStyle.Regular)
            Dim posicaoInicial As Integer = If(posicoesIniciais IsNot Nothing AndAlso posicoesIniciais.Count > i, posicoesIniciais(i), 0)

            ' Example with starts {0, 24, 35, 38} at 48 columns: widths of 24, 11, 3 and 10.
            Dim larguraMaxima As Integer = If(i < posicoesIniciais.Count - 1, posicoesIniciais(i + 1) - posicaoInicial, QtdCol - posicaoInicial)
            texto = Left(texto, larguraMaxima)

            Dim textoAlinhado As String = AlinhaTexto(texto, alinhamento, larguraMaxima)

            linha = linha.Remove(posicaoInicial, textoAlinhado.Length).Insert(posicaoInicial, textoAlinhado)
        Next

        AdicionarLinha(linha, TamanhoFonteDefault, FontStyle.Regular, TipoAlinhamento.Justificado, negrito)

    End Sub
    ''' <summary>
    ''' Left text is capped at half the width (24 of 48), the right text at whatever remains, and
    ''' spaces fill the gap. For example, "SALDO" with a 13-character value gets 30 spaces between
    ''' them.
    ''' </summary>
    Private Sub AdicionarLinhaJustificar(textoEsquerdo As String, textoDireito As String, Optional tamanhoFonte As Integer = -1, Optional estilo As FontStyle = FontStyle.Regular, Optional alinhamento As TipoAlinhamento = TipoAlinhamento.Justificado, Optional negrito As Boolean = False)
        If tamanhoFonte = -1 Then
            tamanhoFonte = TamanhoFonteDefault
        End If
        Dim quantColunasPorDivisao As Integer = CInt(QtdCol / 2)
        textoEsquerdo = Left(textoEsquerdo, quantColunasPorDivisao)
        textoDireito = Left(textoDireito, QtdCol - textoEsquerdo.Length)

        Dim espacosATerminar As Integer = QtdCol - (textoEsquerdo.Length + textoDireito.Length)
        Dim linha As String = $"{textoEsquerdo}{textoDireito}"
        If espacosATerminar > 0 Then
            linha = $"{textoEsquerdo}{New String(" ", espacosATerminar)}{textoDireito}"
        End If
        AdicionarLinha(linha, tamanhoFonte, estilo, alinhamento, negrito)
    End Sub
End Class
