Imports System.Globalization
Imports Mireria.Configuracao
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util
Imports SAT.Api.Controller
Imports CalraRio.Mireria.Util

Namespace Utils
    ''' <summary>The SAT of the settings.</summary>
    Public NotInheritable Class SatUtils

        ''' <summary>An MF-e (Ceará) when the settings make the SAT one (SAT_MFE), else the SAT of São Paulo.</summary>
        Public Shared Function GetTipoSat() As Enum_SAT_TipoSAT
            Return If(MireriaConfig.SAT_MFE, Enum_SAT_TipoSAT.MFE_CE, Enum_SAT_TipoSAT.SAT_SP)
        End Function

        ''' <summary>
        ''' The CF-e of a stored sale as the SAT returned it, rebuilt from the sale (frmMenuSAT's
        ''' reprint): its key (Chave, CFe + 44 digits: series at 22, number at 31), number and date;
        ''' the issuer of the SAT settings and the logged-in store; the items not cancelled, the
        ''' totals and the payments saved with it. The QR code's signature is not kept on the sale.
        ''' </summary>
        Public Shared Function ConverterDePedidoParaXmlAsString(pedido As Pedido) As String
            Dim chave = If(pedido.Chave, String.Empty)
            Dim digitos = chave.Replace("CFe", "")
            Dim emissao = pedido.DataVenda.Date.Add(pedido.HoraVenda.TimeOfDay)
            Dim loja = If(Sessao.EmpresaLogada, New Empresa)

            Dim itens = If(pedido.Itens, New List(Of PedidoItem)).Where(Function(i) Not i.Cancelado).OrderBy(Function(i) i.Indice).ToList()
            Dim dets As New List(Of XElement)
            Dim somaProd, somaDesc, somaOutro, somaTributos As Decimal
            For Each item In itens
                Dim desconto = Math.Max(item.DescontoItem, 0D)
                Dim acrescimo = Math.Max(-item.DescontoItem, 0D)
                Dim unitario = If(item.PrecoBruto > 0, item.PrecoBruto, item.Preco)
                Dim vProd = Math.Round(item.Quantidade * unitario, 2)
                somaProd += vProd : somaDesc += desconto : somaOutro += acrescimo : somaTributos += item.ValorTributos
                dets.Add(New XElement("det", New XAttribute("nItem", dets.Count + 1),
                    New XElement("prod",
                        New XElement("cProd", item.MercadoriaID),
                        New XElement("xProd", item.DescricaoItem),
                        New XElement("uCom", If(item.Mercadoria?.Unidade, "")),
                        New XElement("qCom", Valor(item.Quantidade, 4)),
                        New XElement("vUnCom", Valor(unitario, 2)),
                        New XElement("vProd", Valor(vProd)),
                        New XElement("indRegra", "A"),
                        If(desconto > 0, New XElement("vDesc", Valor(desconto)), Nothing),
                        If(acrescimo > 0, New XElement("vOutro", Valor(acrescimo)), Nothing),
                        New XElement("vItem", Valor(vProd - desconto + acrescimo))),
                    New XElement("imposto", New XElement("vItem12741", Valor(item.ValorTributos)))))
            Next
            Dim vCFe = somaProd - somaDesc + somaOutro - pedido.DescontoValor + pedido.Acrescimo

            Dim pagamentos As New List(Of XElement)
            Dim formas = Inicializar.MemoryCache.MemoryCacheManager(Of FormaPagamento).GetItem()
            For Each pagamento In ControleFactory(Of Pagamento).GetLocal.BuscarByField("PedidoID", pedido.ID).Where(Function(p) p.ValorPago > 0)
                Dim forma = formas?.FirstOrDefault(Function(f) f.ID = pagamento.FormaPagamentoId)
                pagamentos.Add(New XElement("MP", New XElement("cMP", If(String.IsNullOrEmpty(forma?.NFCe_tPag), "99", forma.NFCe_tPag)),
                                                  New XElement("vMP", Valor(pagamento.ValorPago))))
            Next
            pagamentos.Add(New XElement("vTroco", Valor(pedido.Troco)))

            Dim dest As New XElement("dest")
            If pedido.Cliente IsNot Nothing AndAlso Not String.IsNullOrEmpty(pedido.Cliente.CNPJ) AndAlso Not pedido.Cliente.CNPJ.Contains("00000000000") Then
                Dim documento = pedido.Cliente.CNPJ.GetApenasNumeros()
                dest.Add(New XElement(If(documento.Length = 11, "CPF", "CNPJ"), documento), New XElement("xNome", pedido.Cliente.NomeFantasia))
            End If

            Dim total As New XElement("total",
                New XElement("ICMSTot", New XElement("vProd", Valor(somaProd)), New XElement("vDesc", Valor(somaDesc)), New XElement("vOutro", Valor(somaOutro))),
                New XElement("vCFe", Valor(vCFe)))
            If pedido.DescontoValor > 0 Then
                total.Add(New XElement("DescAcrEntr", New XElement("vDescSubtot", Valor(pedido.DescontoValor))))
            ElseIf pedido.Acrescimo > 0 Then
                total.Add(New XElement("DescAcrEntr", New XElement("vAcresSubtot", Valor(pedido.Acrescimo))))
            End If
            total.Add(New XElement("vCFeLei12741", Valor(somaTributos)))

            Dim cfe As New XElement("CFe",
                New XElement("infCFe", New XAttribute("Id", chave), New XAttribute("versao", "0.08"),
                    New XElement("ide",
                        New XElement("cUF", Parte(digitos, 0, 2)),
                        New XElement("mod", "59"),
                        New XElement("nserieSAT", Parte(digitos, 22, 9)),
                        New XElement("nCFe", If(pedido.NumeroCupomFiscal, "").PadLeft(6, "0"c)),
                        New XElement("dEmi", emissao.ToString("yyyyMMdd")),
                        New XElement("hEmi", emissao.ToString("HHmmss")),
                        New XElement("CNPJ", ""),
                        New XElement("signAC", MireriaConfig.SAT_AssinaturaAplicativo),
                        New XElement("assinaturaQRCODE", ""),
                        New XElement("numeroCaixa", MireriaConfig.SAT_NumeroCaixa)),
                    New XElement("emit",
                        New XElement("CNPJ", MireriaConfig.SAT_CNPJ),
                        New XElement("xNome", loja.Nome),
                        New XElement("xFant", loja.NomeFantasia),
                        New XElement("enderEmit", New XElement("xLgr", loja.Endereco), New XElement("nro", loja.Numero), New XElement("xCpl", loja.Complemento),
                                                  New XElement("xBairro", loja.Bairro), New XElement("xMun", loja.Cidade)),
                        New XElement("IE", MireriaConfig.SAT_InscricaoEstadual)),
                    dest,
                    dets,
                    total,
                    New XElement("pgto", pagamentos),
                    If(String.IsNullOrEmpty(pedido.Mensagem), Nothing, New XElement("infAdic", New XElement("infCpl", pedido.Mensagem)))))
            Return cfe.ToString(SaveOptions.DisableFormatting)
        End Function

        Private Shared Function Valor(numero As Decimal, Optional casas As Integer = 2) As String
            Return numero.ToString("F" & casas, CultureInfo.InvariantCulture)
        End Function

        Private Shared Function Parte(texto As String, inicio As Integer, tamanho As Integer) As String
            Return If(texto.Length >= inicio + tamanho, texto.Substring(inicio, tamanho), "")
        End Function

    End Class
End Namespace
