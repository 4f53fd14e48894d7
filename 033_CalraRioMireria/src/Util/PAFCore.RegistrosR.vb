' Builds PAF-ECF R records from stored orders and saves each through InserirRegistroR, and names
' and writes the records file. The Capturar methods load one order by id and fill an R04 record
' for the order or one R05 record per item; the Salvar methods take a record the caller has
' already built. InserirRegistroR writes the record to PAFECF_ plus its Tipo and then adds its
' PAFECF_MD5 row, so Tipo must be set before any insert. Option Compare Text makes the string =
' and <> comparisons below case-insensitive, including "F" and "Dados".
Option Compare Text

Imports System.Text
Imports Mireria.DataManager
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.Driver
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.ModeloPAF
Imports Mireria.DataManager.Util
Imports Mireria.Configuracao
Imports Mireria.Configuracao.Enuns
Imports CalraRio.Mireria.Util

Namespace Util

    Partial Public Class PAFCore


        ''' <summary>
        ''' Fills a single R04 from the order with this id and inserts it once; any error, such as a
        ''' non-numeric CCF or COO in CInt, is logged and swallowed.
        ''' </summary>
        Public Sub CapturarDadosR04(id As Integer, coo As String)

            Try

                Dim r04 As New R04
                ' Orders for R04 are read through the local connection, while CapturarDadosR05
                ' reads them through the remote one.
                Dim string_conexao As String = StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, TipoLocal.Local)
                Dim controlePedido As New ControlePedido(string_conexao)
                controlePedido.Servidor = MireriaConfig.ServidorTipo

                ' Quotes in the store code are doubled so the value stays one SQL literal, e.g.
                ' O'B becomes O''B.
                Dim whereSql As String =
                    $"numeroccf<>'{String.Empty}' AND numerocupomfiscal {"IS NOT NULL"} AND LojaOrigem='{Replace(CStr(Sessao.VendedorLogado.Loja), "'", "''")}' AND id={id} "

                ' r04 is one instance filled inside the loop and inserted once after it. When
                ' several orders match, the last one's values are saved. When none match, r04
                ' has no Tipo, so its save below fails and is only logged.
                For Each pedido As Pedido In controlePedido.BuscarByWhereComDependencias(whereSql, False)

                    ' These are declared without an initializer, so they are not reset between
                    ' orders; with one matching order they hold that order's totals.
                    Dim acrescimoCentavos As Double
                    Dim descontoCentavos As Double

                    For Each item In pedido.Itens.Where(Function(f) f.Preco > 0 And f.Quantidade > 0)
                        ' The markup counts only items sold above PrecoBruto, in cents: PrecoBruto
                        ' 10.00, Preco 10.50 and Quantidade 2 give 0.50 × 2 × 100 = 100.
                        acrescimoCentavos += IIf(item.Preco > item.PrecoBruto, (item.Preco - item.PrecoBruto) * item.Quantidade, 0) * 100
                        descontoCentavos += IIf(item.Preco < item.PrecoBruto, (item.PrecoBruto - item.Preco) * item.Quantidade, 0) * 100
                    Next

                    r04.Tipo = "R04"
                    r04.NumeroFabricacao = MireriaConfig.PAF_ECF_NumeroSerie
                    r04.MFAdicional = MireriaConfig.PAF_ECF_MFAdicional
                    r04.ModeloECF = MireriaConfig.PAF_ECF_Modelo
                    r04.NumeroUsuario = MireriaConfig.PAF_ECF_NumeroUsuario
                    r04.DataInicioEmissao = pedido.DataVenda
                    ' CCF is padded to 7 digits and COO to 6, e.g. "42" becomes "0000042" and
                    ' "000042".
                    r04.CCF = Format(CInt(pedido.NumeroCCF), "0000000")
                    r04.COO = Format(CInt(pedido.NumeroCupomFiscal), "000000")
                    ' Money fields are cents padded to 14 digits: 123.45 becomes "00000000012345".
                    r04.SubTotalDocumento = (pedido.ValorSubTotal * 100).ToString("00000000000000")
                    r04.SubTotalDocumento = (pedido.ValorSubTotal * 100).ToString("00000000000000")
                    r04.DescontoSubTotal = (pedido.DescontoCupom * 100).ToString("00000000000000")
                    r04.IndicadorTipoDesconto = IIf(pedido.DescontoCupom > 0, "V", " ")
                    r04.AcrescimoSubTotal = acrescimoCentavos.ToString("00000000000000")
                    r04.IndicadorTipoAcrescimo = IIf(acrescimoCentavos > 0, "V", " ")
                    r04.ValorTotalLiquido = (pedido.ValorTotal * 100).ToString("00000000000000")
                    r04.IndicadorCancelamento = IIf(pedido.NumeroCooCancelado Is Nothing, "N", "S")
                    r04.CancelamentoAcrescimoSubTotal = "0000000000000"
                    ' A negative DescontoCupom is read as a markup ("A"), a positive one as a
                    ' discount ("D"), and zero gives a blank.
                    r04.OrdemDescontoAcrescimo = IIf(pedido.DescontoCupom < 0, "A", IIf(pedido.DescontoCupom > 0, "D", " "))
                    r04.NomeAdquirente = Left(pedido.Cliente.NomeFantasia, 40)
                    r04.CPFCNPJAdquirente = pedido.Cliente.CNPJ
                    r04.LojaOrigem = Sessao.VendedorLogado.Loja
                    ' Formatting as day/month/year and parsing back drops the time of day; CDate
                    ' reads the text with the current culture, so this depends on that culture
                    ' reading day first.
                    r04.DataReferencia = CDate(pedido.DataVenda.ToString("dd/MM/yyyy"))

                Next

                InserirRegistroR(r04)

            Catch ex As Exception

                LogException.Main(ex, "", True)

            End Try

        End Sub

        ''' <summary>
        ''' Inserts a caller-built R04 as it stands, so its Tipo must already be "R04"; errors are
        ''' logged and then rethrown to the caller.
        ''' </summary>
        Public Sub SalvarRegistroR04(r04 As R04)

            Try

                'Insere na nuvem
                InserirRegistroR(r04)

            Catch ex As Exception

                LogException.Main(ex, "", True)

                Throw ex

            End Try


        End Sub

        ''' <summary>
        ''' Same lookup as CapturarDadosR04, but every amount is zero and the cancel flag is "S".
        ''' DataReferencia keeps the full DataVenda with its time, and errors are also shown to the
        ''' user.
        ''' </summary>
        Public Sub CapturarDadosR04Cancelado(id As Integer, coo As String)

            Try

                Dim r04 As New R04
                Dim string_conexao As String = StringConexaoFactory.GetStringConexao(MireriaConfig.ServidorTipo, TipoLocal.Local)
                Dim controlePedido As New ControlePedido(string_conexao)
                controlePedido.Servidor = MireriaConfig.ServidorTipo

                Dim whereSql As String =
                    $"numeroccf<>'{String.Empty}' AND numerocupomfiscal {"IS NOT NULL"} AND LojaOrigem='{Replace(CStr(Sessao.VendedorLogado.Loja), "'", "''")}' AND id={id} "

                For Each pedido As Pedido In controlePedido.BuscarByWhereComDependencias(whereSql, False)

                    r04.Tipo = "R04"
                    r04.NumeroFabricacao = MireriaConfig.PAF_ECF_NumeroSerie
                    r04.MFAdicional = MireriaConfig.PAF_ECF_MFAdicional
                    r04.ModeloECF = MireriaConfig.PAF_ECF_Modelo
                    r04.NumeroUsuario = MireriaConfig.PAF_ECF_NumeroUsuario
                    r04.DataInicioEmissao = pedido.DataVenda
                    r04.CCF = Format(CInt(pedido.NumeroCCF), "0000000")
                    r04.COO = Format(CInt(pedido.NumeroCupomFiscal), "000000")
                    r04.SubTotalDocumento = "00000000000000"
                    r04.SubTotalDocumento = "00000000000000"
                    r04.DescontoSubTotal = "00000000000000"
                    r04.IndicadorTipoDesconto = " "
                    r04.AcrescimoSubTotal = "00000000000000"
                    r04.IndicadorTipoAcrescimo = " "
                    r04.ValorTotalLiquido = "00000000000000"
                    r04.IndicadorCancelamento = "S"
                    r04.CancelamentoAcrescimoSubTotal = "0000000000000"
                    r04.OrdemDescontoAcrescimo = " "
                    r04.NomeAdquirente = Left(pedido.Cliente.NomeFantasia, 40)
                    r04.CPFCNPJAdquirente = pedido.Cliente.CNPJ
                    r04.LojaOrigem = Sessao.VendedorLogado.Loja
                    r04.DataReferencia = pedido.DataVenda

                Next

                InserirRegistroR(r04)


            Catch ex As Exception

                LogException.Main(ex, "", True)

                MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error)

            End Try

        End Sub

        ''' <summary>
        ''' Inserts one R05 per item that has a positive price and quantity. The same R05 instance
        ''' is refilled and inserted for each item, so each insert saves that item's values. An
        ''' exception stops the remaining items, but the rows already inserted stay.
        ''' </summary>
        Public Sub CapturarDadosR05(id As Integer, coo As String)

            Try

                Dim r05 As New R05
                ' The totalizer table is loaded once and reused for every item.
                Dim totalizador = GetTotalizadoresST()
                Dim string_conexao As String = StringConexaoFactory.GetDefaultStringConnectionRemoto
                Dim controlePedido As New ControlePedido(string_conexao)
                controlePedido.Servidor = MireriaConfig.ServidorTipo

                Dim whereSql As String =
                    $"numeroccf<>'{String.Empty}' AND numerocupomfiscal {"IS NOT NULL"} AND LojaOrigem='{Replace(CStr(Sessao.VendedorLogado.Loja), "'", "''")}' AND id={id} "

                For Each pedido As Pedido In controlePedido.BuscarByWhereComDependencias(whereSql, False)

                    For Each item In pedido.Itens.Where(Function(f) f.Preco > 0 And f.Quantidade > 0)

                        r05.Tipo = "R05"
                        r05.NumeroFabricacao = MireriaConfig.PAF_ECF_NumeroSerie
                        r05.MFAdicional = MireriaConfig.PAF_ECF_MFAdicional
                        r05.ModeloECF = MireriaConfig.PAF_ECF_Modelo
                        r05.NumeroUsuario = MireriaConfig.PAF_ECF_NumeroUsuario
                        r05.CCF = Format(CInt(pedido.NumeroCCF), "0000000")
                        r05.COO = Format(CInt(pedido.NumeroCupomFiscal), "000000")
                        r05.LojaOrigem = Sessao.VendedorLogado.Loja
                        r05.DataReferencia = pedido.DataVenda
                        r05.NumeroItem = item.Indice
                        r05.CodigoProdutoServico = item.MercadoriaID
                        r05.Descricao = item.Mercadoria.Descricao
                        r05.Quantidade = item.Quantidade
                        r05.Unidade = item.Mercadoria.Unidade
                        r05.ValorUnitario = item.Preco
                        r05.DescontoItem = item.DescontoValor
                        ' Takes the first decimal digit of Preco × Quantidade formatted as
                        ' "0.000": 10.5 gives "10,500", digit 5, so "00000001"; 10.25 gives digit
                        ' 2, so "00000000". If the text has no comma, InStr returns 0 and the
                        ' first digit of the whole text is used instead.
                        r05.AcrescimoItem = IIf(CInt(Left(Mid(Format(CDec(item.Preco * item.Quantidade), "0.000"), InStr(1, Format(CDec(item.Preco * item.Quantidade), "0.000"), ",") + 1), 1)) >= 5, "00000001", "00000000")
                        ' Line total in cents padded to 13 digits: 10.5 × 2 × 100 = 2100 becomes
                        ' "0000000002100".
                        r05.ValorTotalLiquido = Format(System.Convert.ToDouble(item.Preco) * System.Convert.ToDouble(item.Quantidade) * 100, "0000000000000")
                        If item.Cancelado Then
                            ' The first totalizer with Tributacao "F" supplies the code:
                            ' CodigoCancelado for cancelled items, CodigoSPED otherwise. If there
                            ' is none, FirstOrDefault gives Nothing and the read throws, which
                            ' ends the loop through the Catch.
                            r05.TotalizadorParcial = totalizador.Where(Function(f) f.Tributacao = "F").FirstOrDefault.CodigoCancelado
                            r05.IndicadorCancelamento = "S"
                        Else
                            r05.TotalizadorParcial = totalizador.Where(Function(f) f.Tributacao = "F").FirstOrDefault.CodigoSPED
                            r05.IndicadorCancelamento = "N"
                        End If
                        r05.QuantidadeCancelada = "0000000"
                        r05.ValorCancelado = "0000000000000"
                        r05.CancelamentoAcrescimoItem = "0000000000000"
                        r05.IAT = item.Mercadoria.IAT
                        r05.IPPT = item.Mercadoria.IPPT
                        ' Quantities are recorded with 3 decimal places and unit values with 2.
                        r05.CasasDecimaisQuantidade = 3
                        r05.CasasDecimaisValorUnitario = 2
                        r05.LojaOrigem = Sessao.VendedorLogado.Loja
                        r05.DataReferencia = pedido.DataVenda

                        InserirRegistroR(r05)

                    Next

                Next


            Catch ex As Exception

                LogException.Main(ex, "", True)

            End Try

        End Sub

        ''' <summary>
        ''' Reads every PAF_TotalizadorST row from the local connection and maps the rows into a
        ''' list through the driver.
        ''' </summary>
        Private Function GetTotalizadoresST() As List(Of TotalizadorST)

            Dim driver As New Driver(Of TotalizadorST)(StringConexaoFactory.GetDefaultStringConnectionLocal)
            Dim sql = "SELECT * FROM PAF_TotalizadorST"
            Dim dt = driver.GetDataTable(sql)

            Dim list As New List(Of TotalizadorST)
            driver.Mapear(list, dt)

            Return list


        End Function

        Public Sub SalvarRegistroR06(r06 As R06)

            Try

                'Insere na nuvem
                r06.Tipo = "R06"
                InserirRegistroR(r06)

            Catch ex As Exception

                LogException.Main(ex, "", True)

                Throw ex

            End Try


        End Sub

        Public Sub SalvarRegistroR07(r07 As R07)

            Try

                'Insere na nuvem
                r07.Tipo = "R07"
                InserirRegistroR(r07)

            Catch ex As Exception

                LogException.Main(ex, "", True)

                Throw ex

            End Try

        End Sub

        ''' <summary>
        ''' Saves a PAF-ECF record R02 to R07 in PAFECF_&lt;its Tipo&gt; and writes its PAFECF_MD5 row, by which
        ''' RegistrosGetR takes it into the records file: R its Tipo, ID the new row's ID, Dados the fields
        ''' GetExprComparacaoR compares, run together, NumeroFabricacaoOriginal the printer's number.
        ''' </summary>
        Private Sub InserirRegistroR(registro As ModeloBase)
            ' Tipo is read late-bound so that any record type can be passed; "R05", for example,
            ' targets table PAFECF_R05.
            Dim tipo As String = CallByName(registro, "Tipo", CallType.Get)
            Dim driver = GenericDriver.Criar(StringConexaoFactory.GetDefaultStringConnectionRemoto)
            Dim cmd = driver.CreateCommand()
            SQLCreator.ConfigurarComandoParaInserirModelo(registro, cmd, "PAFECF_" & tipo)
            ' The new row's ID is kept so that the MD5 row can point back to the record it was
            ' built from.
            Dim id = driver.ExecuteNoQueryID(cmd)
            ' Field names are the bracketed words in the comparison expression, e.g. "[COO]" gives
            ' COO, in the order they appear; Dados itself is left out.
            Dim campos = System.Text.RegularExpressions.Regex.Matches(GetExprComparacaoR(tipo), "\[(\w+)\]").Cast(Of System.Text.RegularExpressions.Match)().Select(Function(m) m.Groups(1).Value).Where(Function(campo) campo <> "Dados")
            cmd = driver.CreateCommand()
            cmd.CommandText = "INSERT INTO PAFECF_MD5 (R, ID, Dados, NumeroFabricacaoOriginal) VALUES (@R, @ID, @Dados, @NumeroFabricacaoOriginal)"
            ' Dados joins the field values, converted to text, in that order with no separator.
            ' The two inserts run as separate commands, so if this one fails the record row
            ' remains without its MD5 row.
            AdicionarParametros(cmd, New Dictionary(Of String, Object) From {{"@R", tipo}, {"@ID", id}, {"@Dados", String.Concat(campos.Select(Function(campo) CallByName(registro, campo, CallType.Get)))}, {"@NumeroFabricacaoOriginal", MireriaConfig.PAF_ECF_NumeroFabricacao}})
            driver.ExecuteNoQuery(cmd)
        End Sub

        ''' <summary>Each name (e.g. "@coo") and its value as a parameter of cmd.</summary>
        Private Shared Sub AdicionarParametros(cmd As IDbCommand, valores As Dictionary(Of String, Object))
            For Each valor In valores
                ' Each parameter is created by the command itself so that it matches the command's
                ' provider.
                Dim p = cmd.CreateParameter()
                p.ParameterName = valor.Key
                p.Value = valor.Value
                cmd.Parameters.Add(p)
            Next
        End Sub

        ''' <summary>
        ''' Builds the file path and hands the period and the ECF to RegistroGravarArquivo. It
        ''' returns the path, or an empty string after showing the error.
        ''' </summary>
        Public Function GerarArquivoRegistroPAFECF(ecf As String, dataInicial As Date, dataFinal As String) As String

            Try

                ' The name is the ECF code, then the last 14 characters of the fabrication number
                ' (all of it if shorter), then the start date as ddMMyyyy, e.g. day 5 of month 3
                ' gives "0503" followed by the year.
                Dim strNomeArquivo As String = MireriaConfig.PAF_PastaDemaisArquivos & "\" & MireriaConfig.PAF_ECF_Codigo & Right(MireriaConfig.PAF_ECF_NumeroFabricacao, 14) & dataInicial.ToString("ddMMyyyy") & ".txt"

                ' dataFinal arrives as text and is parsed with CDate under the current culture.
                RegistroGravarArquivo(dataInicial, CDate(dataFinal), ecf, strNomeArquivo)

                Return strNomeArquivo

            Catch ex As Exception

                MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error)

            End Try

            Return String.Empty

        End Function

    End Class

End Namespace
