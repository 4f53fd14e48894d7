' Builds the fixed-width text records of a fiscal export and produces sales-period files. The R01
' header comes from configuration, the logged session and Informacoes, and the R02–R07 detail
' lines come from the remote database. Each detail row is joined to its stored fingerprint in
' PAFECF_MD5; GetExprComparacaoR supplies the SQL that flags a mismatch, and RegistrosGetR masks
' flagged rows. GerarArquivoVendasPeriodo either drives Microsoft Access to write and sign a SPED
' file or delegates to the Sintegra generator. Option Compare Text makes comparisons such as
' alterado = "S" and layout = "SPED" case-insensitive.
Option Compare Text

Imports CalraRio.Mireria.Util
Imports CalraRio.Mireria.Util.EAD

Imports Microsoft.Office
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Access
Imports Microsoft.Office.Interop.Excel
Imports Microsoft.Office.Interop.Access.Dao

Imports System.Linq
Imports System.Globalization

Imports Mireria.Config
Imports Mireria.Modelo
Imports Mireria.DataManager
Imports Mireria.DataManager.Driver
Imports Mireria.Configuracao
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util
Imports Mireria.Fachadas
Imports Mireria.PrintManager.Modelo
Imports Mireria.PrintManager.Fachada
Imports System.Linq.Expressions
Imports Mireria.DataManager.ModeloPAF
Imports Sentry

Namespace Util

Partial Public Class PAFCore
#Region "GERAÇÃO DO ARQUIVO DE DADOS DA LEI - '2-.txt'"
    ''' <summary>
    ''' Runs one query per record type in listaRegistrosR order, so all R02 lines precede all R03
    ''' lines and so on. Every row becomes one line ended by vbNewLine. The lines accumulate in a
    ''' single string built by repeated concatenation.
    ''' </summary>
    Private Function RegistrosGetR(ByVal arquivo As String, ByVal ecf As String, dataInicial As Date, dataFinal As Date) As String
        Dim _driver As New Driver(Of R01)(StringConexaoFactory.GetDefaultStringConnectionRemoto)
        Dim listaRegistrosR As String() = {
            "R02",
            "R03",
            "R04",
            "R05",
            "R06",
            "R07"
        }
        ' Entries pair by index with listaRegistrosR and set how many leading columns of each row
        ' are written. For example, R03 writes columns 0 to 7. Columns past that count, including
        ' the computed Alterado column, are never output.
        Dim tamanhoRegistro As Short() = {13, 8, 19, 25, 12, 12}
        Dim consulta As String
        Dim result As String = String.Empty
        Dim tabela As DataTable
        ' The pt-BR format keeps "/" as the separator, so day 5 of month 3 becomes #03/05/yyyy#.
        ' Access reads that literal in month/day order.
        Dim dataBR As DateTimeFormatInfo = New CultureInfo("pt-BR", False).DateTimeFormat
        For i As Short = 0 To listaRegistrosR.Length - 1
            ' Doubling single quotes keeps the ECF number and store code inside their SQL string
            ' literals. The join keeps only rows that have a fingerprint in PAFECF_MD5 with a
            ' matching type and ID.
            consulta = " SELECT PAFECF_" + listaRegistrosR(i) + ".*, " +
            GetExprComparacaoR(listaRegistrosR(i)) +
            " FROM PAFECF_" + listaRegistrosR(i) +
            " INNER JOIN PAFECF_MD5 ON (PAFECF_" + listaRegistrosR(i) + ".Tipo = PAFECF_MD5.R) AND (PAFECF_" + listaRegistrosR(i) + ".ID = PAFECF_MD5.ID) " +
            " WHERE NumeroFabricacaoOriginal = " +
            "'" + Replace(ecf, "'", "''") + "'" +
            " AND DataReferencia Between #" + dataInicial.ToString("MM/dd/yyyy", dataBR) + "#" +
            " AND #" + dataFinal.ToString("MM/dd/yyyy", dataBR) +
            "#" +
            " AND LojaOrigem = '" & Replace(Sessao.VendedorLogado.Loja, "'", "''") & "'"

            tabela = _driver.GetDataTable(consulta)

            For Each row As DataRow In tabela.Rows
                For e As Integer = 0 To tamanhoRegistro(i) - 1
                    Dim tamanho As Short = row.ItemArray.Length

                    ' The value is "S" when the concatenated key fields differ from the stored
                    ' fingerprint, as computed by GetExprComparacaoR.
                    Dim alterado As String = row("Alterado").ToString

                    Select Case listaRegistrosR(i)
                        Case "R02"
                            If alterado = "S" Then
                                If e = 3 Then
                                    ' For a flagged row, column 3 is written as "?" followed by 19
                                    ' spaces, for 20 characters in all, instead of its stored
                                    ' value.
                                    result += "?" + Space(19)
                                ElseIf e = 2 Then
                                    Dim _valor = row(e)
                                    ' IIf evaluates both branches, so row(e) is read either way. A
                                    ' null or empty column 2 is written as a single space so the
                                    ' line still holds a character there.
                                    If _valor.GetType Is GetType(DBNull) Then _valor = ""
                                    result += IIf(_valor = "", " ", row(e))
                                Else
                                    result += row(e)
                                End If

                            Else
                                If e = 2 Then
                                    Dim _valor = row(e)
                                    If _valor.GetType Is GetType(DBNull) Then _valor = ""
                                    result += IIf(_valor = "", " ", row(e))
                                Else
                                    result += row(e)
                                End If
                            End If
                        Case "R03"
                            'R03 - Tributos
                            If alterado = "S" Then
                                If e = 3 Then
                                    result += "?" + Space(19)
                                Else
                                    result += row(e)
                                End If

                            Else
                                If e = 2 Then
                                    Dim _valor = row(e)
                                    If _valor.GetType Is GetType(DBNull) Then _valor = ""
                                    result += IIf(_valor = "", " ", row(e))
                                Else
                                    result += row(e)
                                End If
                            End If
                        Case "R04"
                            'R04 - Cupom Fiscal / Bilhete de Passagem
                            If alterado = "S" Then
                                If e = 3 Then
                                    result += "?" + Space(19)
                                ElseIf e = 18 Then
                                    Dim _valor = row(e)
                                    ' A null value becomes fourteen zeros. Any shorter value is
                                    ' right-padded with zeros to 14, so "123" becomes
                                    ' "12300000000000". A value longer than 14 gives New String a
                                    ' negative count and throws.
                                    If _valor.GetType Is GetType(DBNull) Then _valor = "0".PadLeft(14, "0")
                                    _valor &= New String("0", 14 - _valor.ToString.Length)
                                    result += _valor
                                Else
                                    result += row(e)
                                End If
                            Else
                                If e = 2 Then
                                    Dim _valor = row(e)
                                    If _valor.GetType Is GetType(DBNull) Then _valor = ""
                                    result += IIf(_valor = "", " ", row(e))
                                ElseIf e = 18 Then
                                    Dim _valor = row(e)
                                    If _valor.GetType Is GetType(DBNull) Then _valor = "0".PadLeft(14, "0")
                                    _valor &= New String("0", 14 - _valor.ToString.Length)
                                    result += _valor
                                Else
                                    result += row(e)
                                End If
                            End If
                        Case "R05"
                            'R05 - Detalhamento do Cupom Fiscal / Bilhete de Passagem
                            If alterado = "S" Then
                                If e = 3 Then
                                    result += "?" + Space(19)
                                Else
                                    result += row(e)
                                End If
                            Else
                                'Registro R05
                                If e = 2 Then
                                    Dim _valor = row(e)
                                    If _valor.GetType Is GetType(DBNull) Then _valor = ""
                                    result += IIf(_valor = "", " ", row(e))
                                ElseIf e = 16 Then
                                    ' Column 16 of an unflagged R05 row is forced to 7 characters
                                    ' through FormatarTamanhoString.
                                    result += FormatarTamanhoString(7, row(e).ToString)
                                Else
                                    result += row(e)
                                End If
                            End If
                        Case "R06"
                            If alterado = "S" Then
                                If e = 3 Then
                                    result += "?" + Space(19)
                                Else
                                    result += row(e)
                                End If

                            Else
                                result += row(e)
                            End If
                        Case "R07"
                            'R07 - Detalhamento do Meio de Pagamento do Cupom Fiscal
                            If alterado = "S" Then
                                If e = 3 Then
                                    result += "?" + Space(19)
                                Else
                                    result += row(e)
                                End If
                            Else
                                result += row(e)
                            End If
                        ' Unreachable with the fixed list above; the fallback writes the column
                        ' unchanged.
                        Case Else
                            result += row(e)
                    End Select
                Next
                result += vbNewLine
            Next
        Next
        Return result
    End Function
    ''' <summary>
    ''' Produces the single R01 header line. Field order and widths are fixed, and each piece is
    ''' appended without separators.
    ''' </summary>
    Private Function RegistroGetR01(arquivo As String, dataInicial As Date, dataFinal As Date) As String
        Try
            Dim result As String = String.Empty

            Dim _driver As New Driver(Of R01)(StringConexaoFactory.GetDefaultStringConnectionRemoto)
            ' Only the first row of PAFECF_R01 is used. An empty table makes Rows(0) throw
            ' IndexOutOfRangeException, which the Catch below turns into a message asking the user
            ' to run Configurar.
            Dim _dt As DataTable = _driver.GetDataTable("SELECT NumeroFabricacao, CNPJUsuario FROM PAFECF_R01")
            Dim numeroFabricacao As String = _dt.Rows(0)("NumeroFabricacao")
            Dim cnpjUsuario As String = _dt.Rows(0)("CNPJUsuario")

            numeroFabricacao += String.Empty
            cnpjUsuario += String.Empty

            ' The usual padding rule for these fields: shorter values get trailing spaces up to
            ' 14, and longer ones are cut to 14. An 11-character CNPJ therefore gains 3 spaces.
            ' Len of Nothing is 0, so a missing value becomes 14 spaces.
            Dim cnpjEmpresa As String = IIf(Len(Sessao.EmpresaLogada.CNPJ) < 14,
                                    Sessao.EmpresaLogada.CNPJ + Space(14 - Len(Sessao.EmpresaLogada.CNPJ)),
                                    Left(Sessao.EmpresaLogada.CNPJ, 14))
            result = "R01"
            result += MireriaConfig.PAF_ECF_NumeroSerie
            result += MireriaConfig.PAF_ECF_MFAdicional

            result += MireriaConfig.PAF_ECF_Tipo
            result += MireriaConfig.PAF_ECF_Marca
            result += MireriaConfig.PAF_ECF_Modelo
            ' The software version is cut or space-padded to exactly 10 characters.
            result += Left(MireriaConfig.PAF_ECF_SW_Versao, 10) + Space(10 - Left(MireriaConfig.PAF_ECF_SW_Versao, 10).Length)
            result += MireriaConfig.PAF_ECF_SW_Data.ToString("yyyyMMdd")
            result += MireriaConfig.PAF_ECF_SW_Hora.ToString("HHmmss")
            result &= MireriaConfig.PAF_ECF_NumeroSequencial
            result += cnpjEmpresa
            result &= IIf(Len(Sessao.EmpresaLogada.IE) < 14,
                                            Sessao.EmpresaLogada.IE + Space(14 - Len(Sessao.EmpresaLogada.IE)),
                                            Left(Sessao.EmpresaLogada.IE, 14))
            result &= IIf(Len(Informacoes.CNPJ) < 14,
                                            Informacoes.CNPJ + Space(14 - Len(Informacoes.CNPJ)),
                                            Left(Informacoes.CNPJ, 14))
            result &= IIf(Len(Informacoes.InscricaoEstadual) < 14,
                                            Informacoes.InscricaoEstadual + Space(14 - Len(Informacoes.InscricaoEstadual)),
                                            Left(Informacoes.InscricaoEstadual, 14))
            result &= IIf(Len(Informacoes.InscricaoMunicipal) < 14,
                                            Informacoes.InscricaoMunicipal + Space(14 - Len(Informacoes.InscricaoMunicipal)),
                                            Left(Informacoes.InscricaoMunicipal, 14))
            result += FormatarTamanhoString(50, Informacoes.Denominacao)
            result += Informacoes.NomePAF_ECF
            result += Informacoes.Versao
            ' Strips the "MD-5: " label so only the hash text is written.
            result += Informacoes.MD5.Replace("MD-5: ", "")
            result += dataInicial.ToString("yyyyMMdd")
            result += dataFinal.ToString("yyyyMMdd")
            result += Informacoes.VersaoER_PAF_ECF
            result += vbNewLine

            Return result
        Catch ex As IndexOutOfRangeException
            Throw New Exception("Não foi encontrado informações do PAF-ECF no banco de dados." + vbNewLine + "Execute o comando [Configurar] na tela de opções para resolver.", ex)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Returns an Access SQL column named Alterado. It compares the concatenation of the key fields
    ''' with the stored Dados value and yields 'S' on any difference and 'N' otherwise. An unknown
    ''' type always yields 'N', so nothing is masked for it.
    ''' </summary>
    Private Function GetExprComparacaoR(tipoR As String) As String
        Select Case tipoR
            Case "R02"
                Return " IIf(([NumeroFabricacao] & [CRZ] & [COO] & [CRO] & [DataMovimento] & [DataEmissao] & [HoraEmissao] & [VendaBrutaDiaria])<>[Dados],'S','N') AS Alterado "

            Case "R03"  '- Tributos
                Return " IIf(([NumeroFabricacao] & [CRZ] & [TotalizadorParcial] )<>[Dados],'S','N') AS Alterado "

            Case "R04"  '- Cupom Fiscal / Bilhete de Passagem
                Return " IIf(([NumeroFabricacao] & [CCF] & [COO] & [ValorTotalLiquido] & [IndicadorCancelamento] )<>[Dados],'S','N') AS Alterado "

            Case "R05"
                Return " IIf(([NumeroFabricacao] & [COO] & [CCF] & [CodigoProdutoServico] & [Quantidade] & [ValorUnitario] & [ValorTotalLiquido] & [TotalizadorParcial] & [IndicadorCancelamento] )<>[Dados],'S','N') AS Alterado "

            Case "R06"
                Return " IIf(([NumeroFabricacao] & [COO] & [GNF] & [CDC] & [Denominacao] & [DataFinalEmissao] )<>[Dados],'S','N') AS Alterado "

            Case "R07"
                Return " IIf(([NumeroFabricacao] & [COO] & [GNF] & [GNF] )<>[Dados],'S','N') AS Alterado "
            Case Else
                Return " 'N' AS Alterado"
        End Select
    End Function

    ''' <summary>
    ''' Any layout other than "SPED", in any letter case, goes to the signed Sintegra generator.
    ''' </summary>
    Public Function GerarArquivoVendasPeriodo(dataInicial As Date,
                                              dataFinal As Date, layout As String) As String
        Try
            If layout = "SPED" Then
                Return GerarArquivoEFDAccess(dataInicial, dataFinal)
            Else
                Return GerarArquivoSintegraAssinado(dataInicial, dataFinal)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' The output is written to disk and signed; the caller always receives an empty string.
    ''' </summary>
    Private Function GerarArquivoEFDAccess(dataInicial As Date, dataFinal As Date) As String
        Try
            Dim _wApp As Object
            ' Hour, minute and second are appended unpadded, so a time of 9:05:07 adds "957". The
            ' name is the report number plus the ddMMyyyy date plus that suffix.
            Dim _NomeArquivo As String = MireriaConfig.PAF_NumeroLaudo + Date.Now.ToString("ddMMyyyy") & Date.Now.Hour & Date.Now.Minute & Date.Now.Second

            ' Late-bound COM automation needs Microsoft Access installed on the machine. If
            ' creation fails, the inner Finally is never entered, and the outer Catch rethrows.
            _wApp = CreateObject("Access.Application")
            Try
                _wApp.Visible = False
                ' The False argument opens the cache database non-exclusively. The PDV_GerarSPED
                ' routine inside it writes the file to the configured folder under _NomeArquivo.
                _wApp.OpenCurrentDatabase(Informacoes.PastaExecutavel + "\cache\cache.mdb", False, "<ACCESS_DB_PASSWORD>")
                _wApp.Run("PDV_GerarSPED", dataInicial, dataFinal, MireriaConfig.PAF_PastaDemaisArquivos, _NomeArquivo)

                ' Signs the .txt file the Access routine just produced. This step relies on that
                ' exact path and name.
                CalraRio.Mireria.Util.EAD.AssinaturaEAD.AssinarArquivo(MireriaConfig.PAF_PastaDemaisArquivos & "\" & _NomeArquivo & ".txt", False)
                Return ""
            Finally
                ' This cleanup also runs if the routine or the signing throws. Quit(2) closes
                ' Access without saving, and ReleaseComObject drops the COM reference so the
                ' Access process can exit.
                _wApp.Quit(2) ' acQuitSaveNone
                System.Runtime.InteropServices.Marshal.ReleaseComObject(_wApp)
            End Try
        Catch ex As Exception
            Throw ex
        End Try
    End Function


#End Region
End Class
End Namespace
