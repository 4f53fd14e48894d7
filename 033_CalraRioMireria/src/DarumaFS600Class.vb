' Drives a fiscal printer through the Daruma library to implement IECF and IECF_INFORMACOES. That
' covers coupons, item sales, payments, reports, fiscal-memory and MFD exports, and reads of
' counters, dates and totals. Most calls keep the library's code in the shared Int_Retorno field
' and branch on it: 0 means a communication error, -27 sends control to ProcessarRetorno, and 1 is
' success. ProcessarRetorno reads the extended error and throws its message. Exports point the
' library's registry Path at a configured folder, rename the reply file written there and sign it
' through AssinaturaEAD. Option Compare Text makes string = and Select Case comparisons here
' case-insensitive.
Option Compare Text

Imports CalraRio.Mireria.Fiscal.Interface
Imports Microsoft.Win32
Imports Microsoft.VisualBasic.Compatibility
Imports CalraRio.Mireria.Util
Imports CalraRio.Mireria.Fiscal.Tipos
Imports CalraRio.Mireria.Modelos.Dados
Imports CalraRio.Mireria.Modelos.PAF.Docs
Imports Mireria.DataManager.Modelo
Imports CalraRio.Mireria.Util.EAD
Imports Mireria.Configuracao

Partial Public Class DarumaFS600Class

    Implements IECF, IECF_INFORMACOES

    ''' <summary>
    ''' Thrown when a library call returns 0, which this class treats as a failed exchange with the
    ''' printer rather than as a printer-side error.
    ''' </summary>
    Private Const MSG_ERRO_COM As String = "Erro de comunicação com o ECF."

    ''' <summary>
    ''' IniciarFechamento and TerminarFechamento keep the codes of their closing calls here, apart
    ''' from Int_Retorno. A printer check that fails sets it back to 0 before throwing.
    ''' </summary>
    Private Int_Sts_Func As Integer
    Private Int_Impressao_TEF As Integer
    Private Int_Numero_Vias As Integer
    ''' <summary>
    ''' Three-character buffer for the coupon-status reply in IniciarFechamento; its trimmed text is
    ''' parsed into Int_Sts_CF.
    ''' </summary>
    Private Str_Sts_CF As String
    Private Str_Sts_CNFV As String
    Private Str_Sts_Gerencial As String
    Private Str_Confirma As String
    ''' <summary>
    ''' Coupon status parsed from Str_Sts_CF. IniciarFechamento applies discount and surcharge only
    ''' when it equals 1, the same value StatusCupomFiscal reads as an open coupon.
    ''' </summary>
    Private Int_Sts_CF As Integer
    Private Int_Sts_CNFV As Integer
    Private Int_Sts_Gerencial As Integer
    Private Int_Flag_Vinculado As Integer
    ''' <summary>
    ''' Passed with Int_Sts1 and Int_Sts2 to Daruma_FI_VerificaEstadoImpressora after a coupon's
    ''' closing is started or finished.
    ''' </summary>
    Private Int_Ack_Retorno As Integer
    Private Int_Sts1 As Integer
    Private Int_Sts2 As Integer
    Private Int_Contador As Integer

    'Verificação de Erros
    Private Int_Retorno As Integer

    ''' <summary>
    ''' Programs a new tax rate only after checking that the printer does not already hold it. The
    ''' programmed rates are read, the code is built from valor and compared against them, and only
    ''' then is Daruma_FI_ProgramaAliquota called, with index 1 for "ISS" and 0 for anything else.
    ''' </summary>
    Public Sub CadastrarAliquota(icmsIss As String, valor As Decimal) Implements IECF.CadastrarAliquota
        ' A 79-character buffer of spaces receives the comma-separated list of rates already
        ' programmed.
        Dim bufRetorno As String = Space(79)
        Daruma_FI_RetornoAliquotas(bufRetorno)
        Dim bufSplit = bufRetorno.Split(","c)
        Dim IndiceTributo As Integer
        ' Under Option Compare Text, "iss" or "Iss" also selects the service index.
        If icmsIss = "ISS" Then
            IndiceTributo = 1
        Else
            IndiceTributo = 0
        End If

        ' The percentage becomes a four-digit code of hundredths: 18 gives 1800 and "1800", and
        ' 7.5 gives 750 and "0750". A value of 100 or more gives five digits, since the padding
        ' only lengthens.
        Dim aliquota As String = (valor * 100).ToString("0000").Replace(",", String.Empty).PadLeft(4, "0"c)
        ' A match must be exact, so an entry in the reply that carries spaces or has another width
        ' is not taken as a duplicate.
        If bufSplit.ToList.Exists(Function(x) x = aliquota) Then
            Throw New Exception("Aliquota já cadastrada")
        End If

        Int_Retorno = Daruma_FI_ProgramaAliquota(aliquota, IndiceTributo)
        If Int_Retorno = 0 Then Throw New Exception(MSG_ERRO_COM)
        ' ProcessarRetorno throws for any extended code except zero. It also overwrites
        ' Int_Retorno with its own call's result, so the check below then tests that result rather
        ' than the programming call's -27.
        If Int_Retorno = -27 Then ProcessarRetorno()
        ' Any other code, such as a negative one other than -27, ends with the generic rate
        ' message.
        If Int_Retorno <> 1 Then Throw New Exception("Erro ao cadastrar alíquota no ECF.")
    End Sub

    ''' <summary>
    ''' The body is empty, so the call returns without sending anything to the printer.
    ''' </summary>
    Public Sub AcionarGilhotina() Implements IECF.AcionarGilhotina
    End Sub

    ''' <summary>
    ''' Opens the serial port through the library. Codes other than 0, -27 and 1 return without an
    ''' error here; VerificarEstado makes the same call with a stricter check.
    ''' </summary>
    Public Sub AbrirPorta() Implements IECF.AbrirPorta
        Int_Retorno = Daruma_FI_AbrePortaSerial()
        If Int_Retorno = 0 Then Throw New Exception(MSG_ERRO_COM)
        If Int_Retorno = -27 Then ProcessarRetorno()
    End Sub

    ''' <summary>
    ''' Feeds paper by sending linhas lines of two spaces through ImprimirLinhaRelatorio as report
    ''' text, so the first line that fails throws DarumaException. A linhas of 0 or less sends
    ''' nothing.
    ''' </summary>
    Public Sub AvancarPapel(linhas As Integer, Optional tipoDoc As TipoRelatorio = TipoRelatorio.Gerencial) Implements IECF.AvancarPapel
        Try
            For n = 0 To linhas - 1
                ImprimirLinhaRelatorio("  ")
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Turns the printer's extended error into an exception. The code is read into a
    ''' three-character buffer, reduced as the comment below shows, and matched against the known
    ''' codes. The method returns only for zero; every other value throws. It replaces Int_Retorno
    ''' with the extended-error call's result, and callers that test Int_Retorno afterwards see that
    ''' value.
    ''' </summary>
    Private Sub ProcessarRetorno()
        Dim bufRetorno As String = Space(3)
        Int_Retorno = Daruma_FI_RetornaErroExtendido(bufRetorno)


        ' The reply goes through CInt and back to a string of at least two digits, except
        ' zero: "013" becomes "13", "001" becomes "01" and "000" becomes "0". A reply that is
        ' not numeric, such as the untouched spaces, makes CInt throw InvalidCastException
        ' before any case is matched.
        Dim bufInt As Integer = CInt(New String(CType(bufRetorno.ToString(), Char())))
        Dim Resposta As String = If(bufInt = 0, "0", bufInt.ToString("00"))

        ' Codes of three digits keep all of them, so 180 gives "180" and 999 gives "999". A code
        ' such as 9, 33 or 150 has no case of its own and reaches the generic message at the end.
        Select Case Resposta
            Case "0"
                Exit Sub
            Case "00"
                Throw New Exception("IF em modo Manutenção. Foi ligada sem o Jumper de Operação.")
            Case "01"
                Throw New Exception("Método disponível somente em modo Manutenção.")
            Case "02"
                Throw New Exception("Erro durante a gravação da Memória Fiscal.")
            Case "03"
                Throw New Exception("Memória Fiscal esgotada.")
            Case "04"
                Throw New Exception("Erro no relógio interno da IF.")
            Case "05"
                Throw New Exception("Falha mecânica na IF.")
            Case "06"
                Throw New Exception("Erro durante a leitura da Memória Fiscal.")
            Case "07"
                Throw New Exception("Metodo permitido apenas em modo fiscal (IF sem jmper).")
            Case "08"
                Throw New Exception("Relatório Gerêncial não aberto.")
            Case "10"
                Throw New Exception("Documento sendo emitido.")
            Case "11"
                Throw New Exception("Documento não foi aberto.")
            Case "12"
                Throw New Exception("Não existe documento a cancelar.")
            Case "13"
                Throw New Exception("Dígito não numérico não esperado, foi encontrado nos Parâmetros do Método.")
            Case "14"
                Throw New Exception("Não há mais memória disponível para esta operação/Não há nenhuma posição de méria disponível.")
            Case "15"
                Throw New Exception("Item a cancelar não foi encontrado.")
            Case "16"
                Throw New Exception("Erro de sintaxe no método.")
            Case "17"
                Throw New Exception("Estouro de capacidade numérica (overflow).")
            Case "18"
                Throw New Exception("Selecionado totalizador tributado com alíquota de imposto não definida.")
            Case "19"
                Throw New Exception("Memória Fiscal vazia.")
            Case "20"
                Throw New Exception("Não existem campos que requerem atualização.")
            Case "21"
                Throw New Exception("Detectado proximidade do final da bobina de papel.")
            Case "22"
                Throw New Exception("Cupom de Redução Z já foi emitido. IF inoperante até 0:00h do próximo dia.")
            Case "23"
                Throw New Exception("Redução Z do período anterior ainda pendente. IF inoperante.")
            Case "24"
                Throw New Exception("Valor de desconto ou acréscimo inválido (limitado a 100%).")
            Case "25"
                Throw New Exception("Caráctere inválido foi encontrado nos Parâmetros do Métodos.")
            Case "26"
                Throw New Exception("Médoto não pode ser executado.")
            Case "27"
                Throw New Exception("Impressora fora de Linha/Nenhum periférico conectado a interface auxiliar.")
            Case "28"
                Throw New Exception("Foi encontrado um campo em zero.")
            Case "29"
                Throw New Exception("Documento anterior não foi Cupom Fiscal. Não pode emitir Cupom Adicional.")
            Case "30"
                Throw New Exception("Acumulador Não Fiscal selecionado não é válido ou não está disponível.")
            Case "31"
                Throw New Exception("Não pode autenticar. Excedeu 4 repetições ou não é permitida nesta fase.")
            Case "32"
                Throw New Exception("Cupom adicional inibido por configuração.")
            Case "35"
                Throw New Exception("Relógio Interno Inoperante.")
            Case "36"
                Throw New Exception("Versão do firmware gravada na Memória Fiscal não é a esperada.")
            Case "37"
                Throw New Exception("Alíquota de imposto informada já está carregada na memória.")
            Case "38"
                Throw New Exception("Forma de pagamento selecionada não é válida.")
            Case "39"
                Throw New Exception("Erro na seqüência de fechamento do Cupom Fiscal.")
            Case "40"
                Throw New Exception("IF em Jornada Fiscal. Alteração da configuração não é permitida.")
            Case "41"
                Throw New Exception("Data inválida. Data fornecida é inferior à última gravada na Memória Fiscal.")
            Case "42"
                Throw New Exception("Leitura X inicial ainda não foi emitida.")
            Case "43"
                Throw New Exception("Não pode emitir Comprovante Vinculado.")
            Case "44"
                Throw New Exception("Cupom de Orçamento não permitido para este estabelecimento(Mensagem do Aplicativo Não Programada.")
            Case "45"
                Throw New Exception("Campo obrigatório em branco.")
            Case "48"
                Throw New Exception("Não pode estornar.")
            Case "49"
                Throw New Exception("Forma de pagamento indicada não encontrada.")
            Case "50"
                Throw New Exception("Fim da bobina de papel.")
            Case "51"
                Throw New Exception("Nenhum usuário cadastrado na MF.")
            Case "52"
                Throw New Exception("MF não instalada ou não inicializada.")
            Case "56"
                Throw New Exception("Documento já aberto.")
            Case "61"
                Throw New Exception("Queda de energia durante a emissão de Cupom Fiscal.")
            Case "75"
                Throw New Exception(
                    "Operação com ISS não permitida (se a sua impressora for uma FS600 ou FS2100T, então será preciso ter uma inscrição municipal gravada em sua impressora para que seja possível programar/utilizar alíquota de serviço.")
            Case "76"
                Throw New Exception(
                    "Desconto em ISS não permitido neste ECF (a programação deverá ser feita por meio de intervenção técnica e caso o Estado permita.")
            Case "77"
                Throw New Exception("Acréscimo em IOF inibido.")
            Case "80"
                Throw New Exception("Periférico na interface auxiliar não pode ser reconhecido.")
            Case "81"
                Throw New Exception("Solicitado preenchimento de cheque de banco desconhecido.")
            Case "82"
                Throw New Exception("Solicitado transmissão de mensagem nula pela interface auxiliar.")
            Case "83"
                Throw New Exception("Extenso do cheque não cabe no espaço disponível.")
            Case "84"
                Throw New Exception("Erro na comunicação com a interface auxiliar.")
            Case "85"
                Throw New Exception("Erro no dígito verificador durante comunicação com a PertoCheck.")
            Case "86"
                Throw New Exception("Falha na carga de geometria de folha de cheque.")
            Case "87"
                Throw New Exception("Parâmetros do Método: invállido para o campo de data do cheque.")
            Case "90"
                Throw New Exception("Sequência de validação de número de série inválida.")
            Case "180"
                Throw New Exception("Mensagem do aplicativo não programada.")
            Case "181"
                Throw New Exception(
                    "Não é possivel realizar Redução Z entre 00:00am e 02:00am (Meia Noite e Duas da Manhã) nesta versão de firmware da FS600.")
            Case "182"
                Throw New Exception("Tampa aberta.")
            Case "999"
                Throw New Exception("Time Out.")
            ' Any code not listed above ends here with a generic execution error, including every
            ' number from 100 to 179.
            Case Else
                Throw New Exception("Erro de execução do Método no ECF.")
        End Select
    End Sub

    ''' <summary>
    ''' Gives the 1-based slot of a management report name, which CER uses to pick a field from the
    ''' printer's reply. Names not listed, including "ABAST PENDENTE" and "CONT ENCERRANTE", get
    ''' slot 1. Under Option Compare Text the match ignores case, and the .ToString calls on the
    ''' literals change nothing.
    ''' </summary>
    Private Function GetCodigoGerencialByName(nomeGerencial As String) As Integer
        Select Case nomeGerencial
            Case "MEIOS DE PAGTO"
                Return 2
            Case "IDENT PAF-ECF".ToString
                Return 3
            Case "DAV EMITIDOS".ToString
                Return 4
            Case "CONFERENCIA MES".ToString
                Return 5
            Case "MESAS ABERTAS".ToString
                Return 6
            Case "TRANS ENTRE MES".ToString
                Return 7
            Case Else
                Return 1
        End Select
    End Function

    ''' <summary>
    ''' Reverse of GetCodigoGerencialByName for codes 2 to 7, used by AbrirGerencial(indice). Any
    ''' other code, including 1, returns the number 1 converted to the text "1".
    ''' </summary>
    Private Function GetCodigoGerencialByCodigo(codigo As Short) As String
        Select Case codigo
            Case 2
                Return "MEIOS DE PAGTO"
            Case 3
                Return "IDENT PAF-ECF"
            Case 4
                Return "DAV EMITIDOS"
            Case 5
                Return "CONFERENCIA MES"
            Case 6
                Return "MESAS ABERTAS"
            Case 7
                Return "TRANS ENTRE MES"
            Case Else
                Return 1
        End Select
    End Function

    ''' <summary>
    ''' StatusCupomFiscal runs first and throws a DarumaException with CupomFiscalAberto when a
    ''' coupon is already open. Otherwise a coupon is opened with no consumer document.
    ''' </summary>
    Public Sub AbrirCupomFiscal() Implements IECF.AbrirCupomFiscal
        Try
            StatusCupomFiscal()
            Int_Retorno = Daruma_FI_AbreCupom(String.Empty)

            ' A 0 result is raised as a DarumaException with ErroDeComunicacao, so callers can
            ' tell it from other failures by its code.
            If Int_Retorno = 0 Then Throw New DarumaException(MSG_ERRO_COM, DarumaCodigoDeErro.Codigo.ErroDeComunicacao)
            If Int_Retorno = -27 Then ProcessarRetorno()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Same steps as the overload above, sending cliente.CNPJ as the consumer document. cliente
    ''' must not be Nothing, since its CNPJ is read before the call.
    ''' </summary>
    Public Sub AbrirCupomFiscal(cliente As Cliente) Implements IECF.AbrirCupomFiscal
        Try
            StatusCupomFiscal()
            Int_Retorno = Daruma_FI_AbreCupom(cliente.CNPJ)

            If Int_Retorno = 0 Then Throw New DarumaException(MSG_ERRO_COM, DarumaCodigoDeErro.Codigo.ErroDeComunicacao)
            If Int_Retorno = -27 Then ProcessarRetorno()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Triggers the cash drawer. The library's code is stored in Int_Retorno and is not turned into
    ''' an exception.
    ''' </summary>
    Public Sub AbrirGaveta() Implements IECF.AbrirGaveta
        Try
            Int_Retorno = Daruma_FI_AcionaGaveta()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Opens the default management report after closing any management report or non-fiscal linked
    ''' receipt found open. Both kinds are closed through FecharRelatorio. The status queries are
    ''' joined with Or, which in VB evaluates both sides, so two queries run each time.
    ''' </summary>
    Public Sub AbrirGerencial() Implements IECF.AbrirGerencial
        Try
            If StatusGerencial() = 1 Or StatusNaoVinculado() = 1 Then
                FecharRelatorio(TipoRelatorio.Gerencial)
            End If
            Int_Retorno = Daruma_FI_AbreRelatorioGerencial()
            ' On failure, if a report is now found open, it is closed and the open is tried
            ' once more. If that also fails, or no report was open, the failure throws.
            If Int_Retorno <> 1 Then
                If StatusGerencial() = 1 Or StatusNaoVinculado() = 1 Then
                    FecharRelatorio(TipoRelatorio.Gerencial)
                    Int_Retorno = Daruma_FI_AbreRelatorioGerencial()
                    If Int_Retorno = 1 Then Exit Sub
                End If
                Throw New Exception("Erro na abertura do Gerencial.")
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Opens a report by name for EmitirMeiosPagto. Unlike the public overload, it closes only an
    ''' open management report first. A code other than 0, -27 and 1 returns without an error.
    ''' </summary>
    Private Sub AbrirGerencial(nomeGerencial As String)
        If StatusGerencial() = 1 Then
            FecharRelatorio(TipoRelatorio.Gerencial)
        End If
        Int_Retorno = Daruma_FIMFD_AbreRelatorioGerencial(nomeGerencial)
        If Int_Retorno = -27 Then
            ProcessarRetorno()
        ElseIf Int_Retorno = 0 Then
            Throw New Exception(MSG_ERRO_COM)
        End If
    End Sub

    ''' <summary>
    ''' Opens a report by code through GetCodigoGerencialByCodigo: codes 2 to 7 use their names and
    ''' any other code sends "1". ProcessarRetorno runs whatever the open returned, so the extended
    ''' error alone decides whether this throws.
    ''' </summary>
    Public Sub AbrirGerencial(indice As Short) Implements IECF.AbrirGerencial
        Int_Retorno = Daruma_FIMFD_AbreRelatorioGerencial(GetCodigoGerencialByCodigo(indice))
        ProcessarRetorno()
    End Sub

    ''' <summary>
    ''' Opens a named report for each listed type. Any other type goes to the parameterless
    ''' AbrirGerencial and its close-and-retry logic; Gerenciais.IdentPafEcf, used by
    ''' EmitirIdentificacaoPAFECF, is one of these. The named opens are not tested here: the
    ''' ProcessarRetorno call at the end reads the extended error after either path.
    ''' </summary>
    Public Sub AbrirGerencial(tipoGerencial As Gerenciais) Implements IECF.AbrirGerencial
        Try
            Dim nomeGerencial As String

            If tipoGerencial = Gerenciais.ConferenciaMesa Then
                nomeGerencial = "CONFERENCIA MES"
                Int_Retorno = Daruma_FIMFD_AbreRelatorioGerencial(nomeGerencial)
            ElseIf tipoGerencial = Gerenciais.DavEmitidos Then
                nomeGerencial = "DAV EMITIDOS"
                Int_Retorno = Daruma_FIMFD_AbreRelatorioGerencial(nomeGerencial)
            ElseIf tipoGerencial = Gerenciais.MesasAbertas Then
                nomeGerencial = "MESAS ABERTAS"
                Int_Retorno = Daruma_FIMFD_AbreRelatorioGerencial(nomeGerencial)
            ElseIf tipoGerencial = Gerenciais.TransferenciaEntreMesas Then
                nomeGerencial = "TRANS ENTRE MES"
                Int_Retorno = Daruma_FIMFD_AbreRelatorioGerencial(nomeGerencial)
            ElseIf tipoGerencial = Gerenciais.MeiosPagto Then
                nomeGerencial = "MEIOS DE PAGTO"
                Int_Retorno = Daruma_FIMFD_AbreRelatorioGerencial(nomeGerencial)
            ElseIf tipoGerencial = Gerenciais.AbastecimentosPendentes Then
                ' This name and "CONT ENCERRANTE" are not in GetCodigoGerencialByName, so CER
                ' looks them up in slot 1.
                nomeGerencial = "ABAST PENDENTE"
                Int_Retorno = Daruma_FIMFD_AbreRelatorioGerencial(nomeGerencial)
            ElseIf tipoGerencial = Gerenciais.ControleEncerrantes Then
                nomeGerencial = "CONT ENCERRANTE"
                Int_Retorno = Daruma_FIMFD_AbreRelatorioGerencial(nomeGerencial)
            Else
                AbrirGerencial()
            End If
            ProcessarRetorno()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Opens a linked non-fiscal receipt. The library receives the fixed payment name "Tef", the
    ''' amount and the coupon number; codes other than 0 and -27 return silently.
    ''' </summary>
    Public Sub AbrirVinculado(formaPagamento As String, valorFormaPagamento As Decimal, numeroCupom As String) _
        Implements IECF.AbrirVinculado
        Try
            ' The amount is sent in cents as fourteen digits: 25.90 gives 2590 and
            ' "00000000002590".
            Dim valor As String = (valorFormaPagamento * 100).ToString("00000000000000")

            Int_Retorno = Daruma_FI_AbreComprovanteNaoFiscalVinculado("Tef", valor, numeroCupom)

            If Int_Retorno = 0 Then Throw New Exception(MSG_ERRO_COM)
            If Int_Retorno = -27 Then ProcessarRetorno()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub AcrescentarUmCentavo(Optional numeroItem As Long = 1) Implements IECF.AcrescentarUmCentavo
    End Sub

    Public Sub AcrescentarValorItem(valor As Decimal) Implements IECF.AcrescentarValorItem
    End Sub

    ''' <summary>
    ''' Cancels the coupon and then runs ProcessarRetorno without looking at the cancel's own code,
    ''' so only a non-zero extended error throws.
    ''' </summary>
    Public Sub CancelarCupom(Optional vendaNaoSalva As Boolean = False) Implements IECF.CancelarCupom
        Int_Retorno = Daruma_FI_CancelaCupom()
        ProcessarRetorno()
    End Sub

    ''' <summary>
    ''' The item number goes through a one-decimal format and has its comma removed. With a comma as
    ''' decimal separator, 7 gives "0,7" and then "07", 12 gives "12", and 123 gives "123". Under a
    ''' culture that uses a point, the point stays in the text.
    ''' </summary>
    Public Sub CancelarItem(strItem As Int32) Implements IECF.CancelarItem
        Dim numero As String = String.Format("{0:F1}", strItem / 10).Replace(",", "")
        Int_Retorno = Daruma_FI_CancelaItemGenerico(numero)
        If Int_Retorno = 0 Then Throw New Exception(MSG_ERRO_COM)
        If Int_Retorno = -27 Then ProcessarRetorno()
    End Sub

    ''' <summary>
    ''' Cancels the item sold last. Codes other than 0 and -27 return silently.
    ''' </summary>
    Public Sub CancelarItem() Implements IECF.CancelarItem
        Int_Retorno = Daruma_FI_CancelaItemAnterior()
        If Int_Retorno = 0 Then Throw New Exception(MSG_ERRO_COM)
        If Int_Retorno = -27 Then ProcessarRetorno()
    End Sub

    ''' <summary>
    ''' Always throws NotImplementedException; its message asks for technical intervention instead.
    ''' </summary>
    Public Sub ConfigurarRelatorios() Implements IECF.ConfigurarRelatorios
        Throw New NotImplementedException("Função indisponível. Solicite intervenção técnica para configuração dos relatórios.")
    End Sub

    ''' <summary>
    ''' The amount is sent as whole cents: 10.50 gives "1050". Convert.ToInt32 rounds half to even,
    ''' so 10.505 gives 1050 and 10.515 gives 1052. An amount beyond the Int32 range throws
    ''' OverflowException.
    ''' </summary>
    Public Sub EfetuarPagamento(forma As String, valor As Decimal) Implements IECF.EfetuarPagamento
        Int_Retorno = Daruma_FI_EfetuaFormaPagamento(forma, CStr(Convert.ToInt32(valor * 100)))
        If Int_Retorno = 0 Then Throw New Exception(MSG_ERRO_COM)
        If Int_Retorno = -27 Then ProcessarRetorno()
    End Sub

    ''' <summary>
    ''' Prints an X reading; only 0 and -27 are turned into exceptions.
    ''' </summary>
    Public Sub EmitirLeituraX() Implements IECF.EmitirLeituraX
        Int_Retorno = Daruma_FI_LeituraX()
        If Int_Retorno = 0 Then Throw New Exception(MSG_ERRO_COM)
        If Int_Retorno = -27 Then ProcessarRetorno()
    End Sub

    ''' <summary>
    ''' Reads the fiscal memory between two dates. In Documento mode it is printed. In Arquivo mode
    ''' the library writes retorno.txt into the fiscal-memory folder, which is then renamed
    ''' MEMORIAFISCAL.txt and signed. Dates are sent as ddMMyyyy: 5 March 2016 gives "05032016".
    ''' </summary>
    Public Sub EmitirMemoriaFiscal(dataInicial As Date, dataFinal As Date, simples As Boolean,
                                   modo As ImpressaoMF) _
        Implements IECF.EmitirMemoriaFiscal
        Try
            Dim datai As String =
                    String.Format("{0:D2}", dataInicial.Day) & String.Format("{0:D2}", dataInicial.Month) &
                    String.Format("{0:D4}", dataInicial.Year)
            Dim dataf As String = String.Format("{0:D2}", dataFinal.Day) & String.Format("{0:D2}", dataFinal.Month) &
                                  String.Format("{0:D4}", dataFinal.Year)
            Dim simplificada As String
            ' The library option MFDLeituraMFCompleta gets "0" for a simplified reading and "1"
            ' for a complete one, written before either read.
            If simples Then
                simplificada = "0"
                Daruma_Registry_AlteraRegistry("MFDLeituraMFCompleta", simplificada)
            Else
                simplificada = "1"
                Daruma_Registry_AlteraRegistry("MFDLeituraMFCompleta", simplificada)
            End If

            If modo = ImpressaoMF.Arquivo Then
                ' The library's Path is set to the folder with a trailing backslash before the
                ' read, because the file steps below look for retorno.txt there.
                Daruma_Registry_AlteraRegistry("Path", MireriaConfig.PAF_PastaMemoriaFiscal & "\")
                Int_Retorno = Daruma_FI_LeituraMemoriaFiscalSerialData(datai, dataf)
                ' The old file is deleted first because File.Move throws IOException when the
                ' target exists. The move spells the target MemoriaFiscal.txt, which the
                ' case-insensitive Windows file system treats as the same name. If retorno.txt is
                ' missing, File.Move throws before the library code is checked below.
                If IO.File.Exists(MireriaConfig.PAF_PastaMemoriaFiscal & "\MEMORIAFISCAL.txt") Then _
                    IO.File.Delete(MireriaConfig.PAF_PastaMemoriaFiscal & "\MEMORIAFISCAL.txt")
                IO.File.Move(MireriaConfig.PAF_PastaMemoriaFiscal & "\retorno.txt",
                             MireriaConfig.PAF_PastaMemoriaFiscal & "\MemoriaFiscal.txt")
                AssinaturaEAD.AssinarArquivo(MireriaConfig.PAF_PastaMemoriaFiscal & "\MEMORIAFISCAL.txt", False)
            Else
                Int_Retorno = Daruma_FI_LeituraMemoriaFiscalData(datai, dataf)
            End If

            If Int_Retorno = -27 Then
                ProcessarRetorno()
            Else
                If Int_Retorno = 0 Then
                    Throw New Exception(MSG_ERRO_COM)
                Else
                    If Int_Retorno <> 1 Then Throw New Exception("Erro ao emitir memória fiscal do ECF.")
                End If
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as the date overload, keyed by a range of Z reduction counters. The counters are
    ''' converted with no padding, so 5 becomes "5" and 120 becomes "120".
    ''' </summary>
    Public Sub EmitirMemoriaFiscal(crzInicial As Integer, crzFinal As Integer, simples As Boolean,
                                   modo As ImpressaoMF) _
        Implements IECF.EmitirMemoriaFiscal
        Try
            Dim simplificada As String
            If simples Then
                simplificada = "0"
                Daruma_Registry_AlteraRegistry("MFDLeituraMFCompleta", simplificada)
            Else
                simplificada = "1"
                Daruma_Registry_AlteraRegistry("MFDLeituraMFCompleta", simplificada)
            End If

            Dim inicio As String = CType(crzInicial, String)
            Dim fim As String = CType(crzFinal, String)

            If modo = ImpressaoMF.Arquivo Then
                Daruma_Registry_AlteraRegistry("Path", MireriaConfig.PAF_PastaMemoriaFiscal & "\")
                Int_Retorno = Daruma_FI_LeituraMemoriaFiscalSerialReducao(inicio, fim)
                If IO.File.Exists(MireriaConfig.PAF_PastaMemoriaFiscal & "\MEMORIAFISCAL.txt") Then _
                    IO.File.Delete(MireriaConfig.PAF_PastaMemoriaFiscal & "\MEMORIAFISCAL.txt")
                IO.File.Move(MireriaConfig.PAF_PastaMemoriaFiscal & "\retorno.txt",
                             MireriaConfig.PAF_PastaMemoriaFiscal & "\MEMORIAFISCAL.txt")
                AssinaturaEAD.AssinarArquivo(MireriaConfig.PAF_PastaMemoriaFiscal & "\MEMORIAFISCAL.txt", False)
            Else
                Int_Retorno = Daruma_FI_LeituraMemoriaFiscalReducao(inicio, fim)
            End If

            If Int_Retorno = -27 Then
                ProcessarRetorno()
            Else
                If Int_Retorno = 0 Then
                    Throw New Exception(MSG_ERRO_COM)
                Else
                    If Int_Retorno <> 1 Then Throw New Exception("Erro ao emitir memória fiscal do ECF.")
                End If
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Prints the complete fiscal memory of the last Z's month when the printer clock has moved
    ''' into another month or year. It reads DadosReducaoZ, which parses the whole reduction reply,
    ''' and DataHoraAtual, both from the printer.
    ''' </summary>
    Public Sub EmitirMemoriaFiscalAutomatica() Implements IECF.EmitirMemoriaFiscalAutomatica
        Try
            Dim dataultimazfeita As Date = DadosReducaoZ.DataMovimento
            Dim dataultimarz As Date = Me.DataHoraAtual
            ' The month and the year are compared. When either differs, the whole
            ' month of the last Z is printed, from day 1 to DaysInMonth: February 2016 ends on
            ' the 29th.
            If dataultimazfeita.Month <> dataultimarz.Month Or dataultimazfeita.Year <> dataultimarz.Year Then
                Dim di As New Date(dataultimazfeita.Year, dataultimazfeita.Month, 1)
                Dim df As New Date(dataultimazfeita.Year, dataultimazfeita.Month,
                                   Date.DaysInMonth(dataultimazfeita.Year, dataultimazfeita.Month))
                ' Passes simples False, so MFDLeituraMFCompleta is set to "1", and Documento mode,
                ' so the file steps are skipped. With the last Z in December 2015 and the clock in
                ' January 2016, 1 to 31 December 2015 is printed.
                EmitirMemoriaFiscal(di, df, False, ImpressaoMF.Documento)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Downloads the MFD mirror for a date range into the mirror folder. When the library leaves
    ''' retorno.txt there, it is renamed ESPELHO.txt and signed. The "dd/MM/yy" pattern swaps "/"
    ''' for the current culture's date separator, so 5 March 2016 gives "05/03/16" under a culture
    ''' that uses a slash.
    ''' </summary>
    Public Sub EmitirEspelhoMFD(dataInicial As Date, dataFinal As Date) Implements IECF.EmitirEspelhoMFD
        Dim datai As String = dataInicial.ToString("dd/MM/yy")
        Dim dataf As String = dataFinal.ToString("dd/MM/yy")
        Daruma_Registry_AlteraRegistry("Path", MireriaConfig.PAF_PastaEspelhoMFD & "\")
        Int_Retorno = Daruma_FIMFD_DownloadDaMFD(datai, dataf)
        ' Unlike the fiscal-memory export, the code is checked before any file step, and the file
        ' steps run only when retorno.txt exists.
        If Int_Retorno = -27 Then
            ProcessarRetorno()
        Else
            If Int_Retorno = 0 Then
                Throw New Exception(MSG_ERRO_COM)
            Else
                If Int_Retorno <> 1 Then Throw New Exception("Erro ao emitir Espelho MFD do ECF.")
            End If
        End If

        If IO.File.Exists(MireriaConfig.PAF_PastaEspelhoMFD & "\retorno.txt") Then
            ' Deleted first so that File.Move does not throw on an existing ESPELHO.txt.
            If IO.File.Exists(MireriaConfig.PAF_PastaEspelhoMFD & "\ESPELHO.txt") Then _
                IO.File.Delete(MireriaConfig.PAF_PastaEspelhoMFD & "\ESPELHO.txt")
            IO.File.Move(MireriaConfig.PAF_PastaEspelhoMFD & "\retorno.txt",
                         MireriaConfig.PAF_PastaEspelhoMFD & "\ESPELHO.txt")
            AssinaturaEAD.AssinarArquivo(MireriaConfig.PAF_PastaEspelhoMFD & "\ESPELHO.txt", False)
        End If
    End Sub

    ''' <summary>
    ''' Same as the date overload, but by COO range, with each number padded to six digits: 123
    ''' gives "000123".
    ''' </summary>
    Public Sub EmitirEspelhoMFD(cooInicial As Integer, cooFinal As Integer) Implements IECF.EmitirEspelhoMFD
        Daruma_Registry_AlteraRegistry("Path", MireriaConfig.PAF_PastaEspelhoMFD & "\")
        Int_Retorno = Daruma_FIMFD_DownloadDaMFD(cooInicial.ToString("000000"), cooFinal.ToString("000000"))
        If Int_Retorno = -27 Then
            ProcessarRetorno()
        Else
            If Int_Retorno = 0 Then
                Throw New Exception(MSG_ERRO_COM)
            Else
                If Int_Retorno <> 1 Then Throw New Exception("Erro ao emitir Espelho MFD do ECF.")
            End If
        End If

        If IO.File.Exists(MireriaConfig.PAF_PastaEspelhoMFD & "\retorno.txt") Then
            If IO.File.Exists(MireriaConfig.PAF_PastaEspelhoMFD & "\ESPELHO.txt") Then _
                IO.File.Delete(MireriaConfig.PAF_PastaEspelhoMFD & "\ESPELHO.txt")
            IO.File.Move(MireriaConfig.PAF_PastaEspelhoMFD & "\retorno.txt",
                         MireriaConfig.PAF_PastaEspelhoMFD & "\ESPELHO.txt")
            AssinaturaEAD.AssinarArquivo(MireriaConfig.PAF_PastaEspelhoMFD & "\ESPELHO.txt", False)
        End If
    End Sub

    ''' <summary>
    ''' Generates the MFD file for a date range. Path and Beep are written straight into the
    ''' AtoCotepe key under HKEY_LOCAL_MACHINE, and the library's own Path is set too. The library
    ''' then builds ATOCOTEPE_DARUMA.txt, which is signed if it exists. Dates are sent as ddMMyyyy.
    ''' </summary>
    Public Sub EmitirArquivoMFD(dataInicial As Date, dataFinal As Date) Implements IECF.EmitirArquivoMFD
        Dim datai As String = dataInicial.ToString("ddMMyyyy")
        Dim dataf As String = dataFinal.ToString("ddMMyyyy")
        ' Registry.SetValue creates the key if it is missing. Writing under HKEY_LOCAL_MACHINE
        ' needs rights the process may lack, and then it throws before the library is called.
        Registry.SetValue("HKEY_LOCAL_MACHINE\SOFTWARE\DARUMA\AtoCotepe\", "Path",
                          MireriaConfig.PAF_PastaArquivoMFD & "\")
        ' Beep is "1" in both date overloads and "0" in both COO overloads.
        Registry.SetValue("HKEY_LOCAL_MACHINE\SOFTWARE\DARUMA\AtoCotepe\", "Beep", "1")
        Daruma_Registry_AlteraRegistry("Path", MireriaConfig.PAF_PastaArquivoMFD & "\")
        Int_Retorno = Daruma_FIMFD_GerarAtoCotepePafData(datai, dataf)
        If Int_Retorno = -27 Then
            ProcessarRetorno()
        Else
            If Int_Retorno = 0 Then
                Throw New Exception(MSG_ERRO_COM)
            Else
                If Int_Retorno <> 1 Then Throw New Exception("Erro ao emitir Espelho MFD do ECF.")
            End If
        End If

        ' No rename here: the file is signed under the name the library gives it, and a missing
        ' file is skipped without an error.
        If IO.File.Exists(MireriaConfig.PAF_PastaArquivoMFD & "\ATOCOTEPE_DARUMA.txt") Then _
            AssinaturaEAD.AssinarArquivo(MireriaConfig.PAF_PastaArquivoMFD & "\ATOCOTEPE_DARUMA.txt", False)
    End Sub

    ''' <summary>
    ''' COO-range version of the overload above. Both numbers are padded to six digits and Beep is
    ''' set to "0".
    ''' </summary>
    Public Sub EmitirArquivoMFD(cooInicial As Integer, cooFinal As Integer) Implements IECF.EmitirArquivoMFD
        Registry.SetValue("HKEY_LOCAL_MACHINE\SOFTWARE\DARUMA\AtoCotepe\", "Path",
                          MireriaConfig.PAF_PastaArquivoMFD & "\")
        Registry.SetValue("HKEY_LOCAL_MACHINE\SOFTWARE\DARUMA\AtoCotepe\", "Beep", "0")
        Daruma_Registry_AlteraRegistry("Path", MireriaConfig.PAF_PastaArquivoMFD & "\")
        Int_Retorno = Daruma_FIMFD_GerarAtoCotepePafCOO(cooInicial.ToString("000000"), cooFinal.ToString("000000"))
        If Int_Retorno = -27 Then
            ProcessarRetorno()
        Else
            If Int_Retorno = 0 Then
                Throw New Exception(MSG_ERRO_COM)
            Else
                If Int_Retorno <> 1 Then Throw New Exception("Erro ao emitir Espelho MFD do ECF.")
            End If
        End If

        If IO.File.Exists(MireriaConfig.PAF_PastaArquivoMFD & "\ATOCOTEPE_DARUMA.txt") Then _
            AssinaturaEAD.AssinarArquivo(MireriaConfig.PAF_PastaArquivoMFD & "\ATOCOTEPE_DARUMA.txt", False)
    End Sub

    ''' <summary>
    ''' Takes the same steps and makes the same library call as the two-argument date overload.
    ''' </summary>
    Public Sub EmitirArquivoMFD(dataInicial As Date, dataFinal As Date, tipoDownload As Integer) _
        Implements IECF.EmitirArquivoMFD
        Dim datai As String = dataInicial.ToString("ddMMyyyy")
        Dim dataf As String = dataFinal.ToString("ddMMyyyy")
        Registry.SetValue("HKEY_LOCAL_MACHINE\SOFTWARE\DARUMA\AtoCotepe\", "Path",
                          MireriaConfig.PAF_PastaArquivoMFD & "\")
        Registry.SetValue("HKEY_LOCAL_MACHINE\SOFTWARE\DARUMA\AtoCotepe\", "Beep", "1")
        Daruma_Registry_AlteraRegistry("Path", MireriaConfig.PAF_PastaArquivoMFD & "\")
        Int_Retorno = Daruma_FIMFD_GerarAtoCotepePafData(datai, dataf)
        If Int_Retorno = -27 Then
            ProcessarRetorno()
        Else
            If Int_Retorno = 0 Then
                Throw New Exception(MSG_ERRO_COM)
            Else
                If Int_Retorno <> 1 Then Throw New Exception("Erro ao emitir Espelho MFD do ECF.")
            End If
        End If

        If IO.File.Exists(MireriaConfig.PAF_PastaArquivoMFD & "\ATOCOTEPE_DARUMA.txt") Then _
            AssinaturaEAD.AssinarArquivo(MireriaConfig.PAF_PastaArquivoMFD & "\ATOCOTEPE_DARUMA.txt", False)
    End Sub

    ''' <summary>
    ''' Takes the same steps and makes the same library call as the two-argument COO overload.
    ''' </summary>
    Public Sub EmitirArquivoMFD(cooInicial As Integer, cooFinal As Integer, tipoDownload As Integer) _
        Implements IECF.EmitirArquivoMFD
        Registry.SetValue("HKEY_LOCAL_MACHINE\SOFTWARE\DARUMA\AtoCotepe\", "Path",
                          MireriaConfig.PAF_PastaArquivoMFD & "\")
        Registry.SetValue("HKEY_LOCAL_MACHINE\SOFTWARE\DARUMA\AtoCotepe\", "Beep", "0")
        Daruma_Registry_AlteraRegistry("Path", MireriaConfig.PAF_PastaArquivoMFD & "\")
        Int_Retorno = Daruma_FIMFD_GerarAtoCotepePafCOO(cooInicial.ToString("000000"), cooFinal.ToString("000000"))
        If Int_Retorno = -27 Then
            ProcessarRetorno()
        Else
            If Int_Retorno = 0 Then
                Throw New Exception(MSG_ERRO_COM)
            Else
                If Int_Retorno <> 1 Then Throw New Exception("Erro ao emitir Espelho MFD do ECF.")
            End If
        End If

        If IO.File.Exists(MireriaConfig.PAF_PastaArquivoMFD & "\ATOCOTEPE_DARUMA.txt") Then _
            AssinaturaEAD.AssinarArquivo(MireriaConfig.PAF_PastaArquivoMFD & "\ATOCOTEPE_DARUMA.txt", False)
    End Sub

    ''' <summary>
    ''' Prints a payment-methods report and then closes it. It programs and opens the report and
    ''' prints a header. Then come the fiscal and non-fiscal totals per payment method and date, the
    ''' per-day totals gathered in TotaisPorFormaAgrupado, and a total for the period.
    ''' </summary>
    Public Sub EmitirMeiosPagto(dataInicial As Date, dataFinal As Date) Implements IECF.EmitirMeiosPagto
        Try
            ' This call's code is overwritten by the open that follows, so its outcome is not
            ' checked.
            Int_Retorno = Daruma_FIMFD_ProgramaRelatoriosGerenciais("MEIOS DE PGTO")
            AbrirGerencial("MEIOS DE PGTO")
            ImprimirLinhaRelatorio("IDENTIF.         TIPO DOC.      VL. ACUMUL. (R$)", False)
            ImprimirLinhaRelatorio("        DATA", False)
            ImprimirLinhaRelatorio("------------------------------------------------", False)

            ImprimirLinhaRelatorio("------------------------------------------------")
            ImprimirLinhaRelatorio(Environment.NewLine & "Operações fiscais: " & dataInicial.ToShortDateString() & " a " &
                                   dataFinal.ToShortDateString() & Environment.NewLine)
            ImprimirLinhaRelatorio("------------------------------------------------")

            Dim totaisFiscal As ArrayList = Nothing
            Dim totaisGeral As New TotaisPorFormaAgrupado

            For Each totalForma As TotaisPorForma In totaisFiscal
                ' Linha do gerencial
                Dim espacos As Integer = 15
                ' The form name is padded to 15 characters so the values line up: "DINHEIRO" has
                ' 8, so 7 spaces follow it. A name longer than 15 makes the count negative, and
                ' Space throws ArgumentException.
                Dim totalEspacos As Integer = espacos - totalForma.FormaPagamento.Length
                ' Linha com a data
                Dim espacosRodape As Integer = 8
                ' Each total is added under its date, so fiscal and non-fiscal amounts of the same
                ' day are grouped together in the per-day section.
                totaisGeral.Add(CStr(totalForma.DataAcumulado), totalForma.ValorAcumulado)
                ImprimirLinhaRelatorio(
                    totalForma.IdDoc & Space(espacos) & totalForma.FormaPagamento & Space(totalEspacos) &
                    totalForma.ValorAcumulado.ToString("0.00"), False)
                ImprimirLinhaRelatorio(Space(espacosRodape) & totalForma.DataAcumulado, False)
            Next

            ImprimirLinhaRelatorio("------------------------------------------------")
            ImprimirLinhaRelatorio(Environment.NewLine & "Operações não fiscais: " & dataInicial.ToShortDateString() & " a " &
                                   dataFinal.ToShortDateString() & Environment.NewLine)
            ImprimirLinhaRelatorio("------------------------------------------------")

            Dim ltotaisNaoFiscal As ArrayList = Nothing

            For Each totalForma As TotaisPorForma In ltotaisNaoFiscal
                ' Linha do gerencial
                Dim espacos As Integer = 15
                Dim totalEspacos As Integer = espacos - totalForma.FormaPagamento.Length
                Dim espacosRodape As Integer = 8
                totaisGeral.Add(CStr(totalForma.DataAcumulado), totalForma.ValorAcumulado)
                ' Here the amount and date go in one call joined by line breaks, instead of the
                ' two calls used for fiscal totals.
                ImprimirLinhaRelatorio(
                    totalForma.IdDoc & Space(espacos) & totalForma.FormaPagamento & Space(totalEspacos) &
                    totalForma.ValorAcumulado.ToString("0.00") & Environment.NewLine &
                    Space(espacosRodape) & totalForma.DataAcumulado & Environment.NewLine)
            Next

            ImprimirLinhaRelatorio("------------------------------------------------")
            ImprimirLinhaRelatorio(Environment.NewLine & "Totalizador por dia" & Environment.NewLine)
            ImprimirLinhaRelatorio("------------------------------------------------")

            For Each linha As String In totaisGeral.LinhaAcumulada
                ImprimirLinhaRelatorio(linha)
            Next

            ImprimirLinhaRelatorio("------------------------------------------------")
            ImprimirLinhaRelatorio(
                Environment.NewLine & "Totalizador no periodo: " & dataInicial.ToShortDateString() & " a " &
                dataFinal.ToShortDateString() & Environment.NewLine)

            ' The period total sums only the fiscal totals. Non-fiscal amounts appear in the
            ' per-day lines but not here.
            Dim total As Decimal = New Decimal
            For Each totalForma As TotaisPorForma In totaisFiscal
                total += totalForma.ValorAcumulado
            Next
            ImprimirLinhaRelatorio(total.ToString("0.00") & Environment.NewLine)

            FecharRelatorio(TipoRelatorio.Gerencial)
        Catch ex As Exception
            ' The report opened above is closed, so it does not block the next document.
            If StatusGerencial() = 1 Then FecharRelatorio(TipoRelatorio.Gerencial)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Prints the identification report and closes it: configuration and Informacoes data, each
    ''' program file followed by its MD5, the requirements version, and the printer's serial number.
    ''' Gerenciais.IdentPafEcf is not a named type in AbrirGerencial(tipoGerencial), so the default
    ''' report is opened. With no Try block, an error leaves the report open, and the next
    ''' AbrirGerencial() closes it before opening.
    ''' </summary>
    Public Sub EmitirIdentificacaoPAFECF() Implements IECF.EmitirIdentificacaoPAFECF
        AbrirGerencial(Gerenciais.IdentPafEcf)
        ImprimirLinhaRelatorio("Número Laudo: " & MireriaConfig.PAF_NumeroLaudo, False)
        ImprimirLinhaRelatorio("CNPJ Empresa Desenvolvedora: " & Informacoes.CNPJ())
        ImprimirLinhaRelatorio("Razão Social: " & Informacoes.RazaoSocial())
        ImprimirLinhaRelatorio("Endereço: " & Informacoes.Endereco())
        ImprimirLinhaRelatorio("Tefefone: " & Informacoes.Fone())
        ImprimirLinhaRelatorio("Contato: " & Informacoes.Contato())
        ImprimirLinhaRelatorio("Nome Comercial: " & Informacoes.NomeComercial)
        ImprimirLinhaRelatorio("Versão: " & Informacoes.Versao)
        ImprimirLinhaRelatorio("Principal Arquivo Executável: Mireria.exe")
        ImprimirLinhaRelatorio(Informacoes.MD5Aplicativo)
        ImprimirLinhaRelatorio("Demais arquivos")
        ImprimirLinhaRelatorio("Mireria.exe")
        ImprimirLinhaRelatorio(Informacoes.MD5Aplicativo)
        ImprimirLinhaRelatorio("Arquivo: " & Informacoes.NomeMireriaLib1)
        ImprimirLinhaRelatorio(Informacoes.MD5Lib1)
        ImprimirLinhaRelatorio("Arquivo: Bemafi32.dll")
        ImprimirLinhaRelatorio(Informacoes.MD5Bematech)
        ImprimirLinhaRelatorio("Arquivo: DarumaFrameWork.dll")
        ImprimirLinhaRelatorio(Informacoes.MD5Daruma)
        ImprimirLinhaRelatorio("Arquivo: Elgin.dll")
        ImprimirLinhaRelatorio(Informacoes.MD5Elgin)
        ImprimirLinhaRelatorio("Arquivo: InterfaceEpson.dll")
        ImprimirLinhaRelatorio(Informacoes.MD5Epson)
        ImprimirLinhaRelatorio("Arquivo: SWMFD.DLL")
        ImprimirLinhaRelatorio(Informacoes.MD5Sweda)
        ImprimirLinhaRelatorio("Arquivo: DLLG2.dll")
        ImprimirLinhaRelatorio(Informacoes.MD5Urano)
        ImprimirLinhaRelatorio("Arquivo: ListaArquivos.txt:")
        ImprimirLinhaRelatorio(Informacoes.MD5)
        ImprimirLinhaRelatorio("Versão ER PAF-ECF: " & Informacoes.VersaoER_PAF_ECF)
        ImprimirLinhaRelatorio("ECF: " & MireriaConfig.PAF_ECF_NumeroSerie)
        FecharRelatorio(TipoRelatorio.Gerencial)
    End Sub

    ''' <summary>
    ''' Runs the Z reduction, passing a single space for each of its two text arguments.
    ''' </summary>
    Public Sub EmitirReducaoZ() Implements IECF.EmitirReducaoZ
        Int_Retorno = Daruma_FI_ReducaoZ(" ", " ")
        If Int_Retorno = 0 Then Throw New Exception(MSG_ERRO_COM)
        If Int_Retorno = -27 Then ProcessarRetorno()
    End Sub

    ''' <summary>
    ''' The amount goes as Decimal.ToString in the current culture: 50.5 gives "50,5" where the
    ''' comma is the decimal separator and "50.5" where it is a point.
    ''' </summary>
    Public Sub EmitirSangria(valor As Decimal, mensagem As String) Implements IECF.EmitirSangria
        Int_Retorno = Daruma_FI_Sangria(valor.ToString)
        If Int_Retorno = 0 Then Throw New Exception(MSG_ERRO_COM)
        If Int_Retorno = -27 Then ProcessarRetorno()
    End Sub

    ''' <summary>
    ''' Same amount formatting as EmitirSangria, with the fixed form "Dinheiro".
    ''' </summary>
    Public Sub EmitirSuprimento(valor As Decimal, mensagem As String) Implements IECF.EmitirSuprimento
        Int_Retorno = Daruma_FI_Suprimento(valor.ToString, "Dinheiro")
        If Int_Retorno = 0 Then Throw New Exception(MSG_ERRO_COM)
        If Int_Retorno = -27 Then ProcessarRetorno()
    End Sub

    ''' <summary>
    ''' Generates Sintegra records for a date range into the Sintegra folder, using the logged
    ''' company's data from Sessao.EmpresaLogada. convenio fills cConvenio, and the fixed "1" and
    ''' "3" fill cNatureza and cFinalidade. Dates are sent as ddMMyyyy.
    ''' </summary>
    Public Sub EmitirSintegra(dataInicial As Date, dataFinal As Date, Optional registro As Short = 0,
                              Optional convenio As String = "1") _
        Implements IECF.EmitirSintegra
        Try
            Dim di As String = Format(dataInicial.Day, "00") & Format(dataInicial.Month, "00") &
                               Format(dataInicial.Year, "0000")
            Dim df As String = Format(dataFinal.Day, "00") & Format(dataFinal.Month, "00") &
                               Format(dataFinal.Year, "0000")
            Int_Retorno = Daruma_Registry_SintegraPath(MireriaConfig.PAF_PastaSintegra & "\")
            ' Only -4 becomes an exception; any other code continues to the generation step.
            Select Case Int_Retorno
                Case 1
                    'OK
                Case -4
                    Throw New Exception("A chave ou Valor no Arquivo Registry não Foi Encontada")
            End Select
            Int_Retorno = Daruma_Sintegra_GerarRegistrosArq(di, df, Sessao.EmpresaLogada.Cidade,
                                                            Sessao.EmpresaLogada.Fax,
                                                            convenio, "1", "3", Sessao.EmpresaLogada.Endereco,
                                                            Sessao.EmpresaLogada.Numero,
                                                            Sessao.EmpresaLogada.Complemento,
                                                            Sessao.EmpresaLogada.Bairro,
                                                            Sessao.EmpresaLogada.CEP,
                                                            Sessao.EmpresaLogada.Contato,
                                                            Sessao.EmpresaLogada.Fone)
            ' Codes not listed here return without an error.
            Select Case Int_Retorno
                Case 1
                    'OK
                Case -2
                    Throw New Exception("Datas inválidas.")
                Case -11
                    Throw New Exception("Comando incompativel.")
                Case -52
                    Throw New Exception("Erro de abertura de arquivos.")
                Case 0
                    Throw New Exception("Erro em arquivos binarios.")
            End Select
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Prints each entry of dados as one line of the "DAV EMITIDOS" report, after programming and
    ''' opening it, then closes the report. For Each casts every entry to String, so an entry of
    ''' another type throws InvalidCastException.
    ''' </summary>
    Public Sub EmitirDAVGerencial(dados As ArrayList) Implements IECF.EmitirDAVGerencial
        Try
            Int_Retorno = Daruma_FIMFD_ProgramaRelatoriosGerenciais("DAV EMITIDOS")
            AbrirGerencial(Gerenciais.DavEmitidos)
            For Each linha As String In dados
                ImprimirLinhaRelatorio(linha, False)
            Next
            FecharRelatorio(TipoRelatorio.Gerencial)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' The body is empty, so discounts and surcharges on single items are not sent to the printer.
    ''' </summary>
    Public Sub EfetuarDescontoAcrescimoItem(item As String, ad As ItemTipoOperacao, vp As ItemFormaOperacao,
                                            valor As Decimal) _
        Implements IECF.EfetuarDescontoAcrescimoItem
    End Sub

    ''' <summary>
    ''' Closes the serial port; only a 0 result throws.
    ''' </summary>
    Public Sub FecharPorta() Implements IECF.FecharPorta
        Int_Retorno = Daruma_FI_FechaPortaSerial()
        If Int_Retorno = 0 Then Throw New Exception(MSG_ERRO_COM)
    End Sub

    ''' <summary>
    ''' Every report type is closed through Daruma_TEF_FechaRelatorio, and a 0 result throws a
    ''' DarumaException with RelatorioNaoImpresso. AbrirGerencial and the report methods call it to
    ''' clear an open report.
    ''' </summary>
    Public Sub FecharRelatorio(tipo As TipoRelatorio) Implements IECF.FecharRelatorio
        Int_Retorno = Daruma_TEF_FechaRelatorio()
        If Int_Retorno = 0 Then Throw New DarumaException("Comprovante não foi impresso, operação será cancelada.", DarumaCodigoDeErro.Codigo.RelatorioNaoImpresso)
    End Sub

    ''' <summary>
    ''' Every line goes through Daruma_FI_EnviarTextoCNF. Any result other than 1, including -27,
    ''' throws DarumaException without reading the extended error, so the printer's reason is not in
    ''' the message.
    ''' </summary>
    Public Sub ImprimirLinhaRelatorio(texto As String, Optional parteTexto As Boolean = True,
                                      Optional tipoDoc As TipoRelatorio = TipoRelatorio.Gerencial,
                                      Optional tipoFonteECF As FonteECF.TipoFonte = FonteECF.TipoFonte.Padrao) _
        Implements IECF.ImprimirLinhaRelatorio
        Try
            Int_Retorno = Daruma_FI_EnviarTextoCNF(texto)
            If Int_Retorno <> 1 Then Throw New DarumaException("Erro na impressão do texto.")
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Prints a non-fiscal receipt under a totalizer named "Receb.Debitos". The totalizer is named,
    ''' the receipt is opened with the amount and textoLivre, and the payment is recorded. Payment
    ''' uses forma cut to 16 characters and "Pago em" followed by today's short date.
    ''' </summary>
    Public Sub ImprimirRecebimentoNaoFiscal(totalizador As String, valor As Decimal, forma As String,
                                            textoLivre As String) _
        Implements IECF.ImprimirRecebimentoNaoFiscal

        Int_Retorno = Daruma_FI_NomeiaTotalizadorNaoSujeitoIcms(0, "Receb.Debitos")
        ' "0.00" follows the current culture, so 12.5 gives "12,50" where the comma is the decimal
        ' separator.
        Dim vlr As String = valor.ToString("0.00")

        Int_Retorno = Daruma_FI_AbreRecebimentoNaoFiscal("Receb.Debitos", "A", "$", "0,00", vlr, textoLivre)
        Int_Retorno = Daruma_FI_EfetuaFormaPagamentoNaoFiscal(Left(forma, 16), vlr, "Pago em " & Date.Today.ToShortDateString)

        ' Only the payment call's code is checked; the codes of the naming and opening calls are
        ' overwritten before this point. -27 and any other code but 1 give the same generic
        ' message.
        If Int_Retorno = 0 Then Throw New DarumaException(MSG_ERRO_COM, DarumaCodigoDeErro.Codigo.ErroDeComunicacao)
        If Int_Retorno = -27 Or Int_Retorno <> 1 Then Throw New Exception("Erro ao imprimir comprovante não fiscal.")
    End Sub

    ''' <summary>
    ''' Starts closing an open coupon with a total discount or surcharge in cents, then checks that
    ''' the printer still answers, and then waits one second. If no coupon is open, only the status
    ''' read and the wait happen.
    ''' </summary>
    Public Sub IniciarFechamento(desconto As Decimal, acrescimo As Decimal, _
        Optional itensDescontoAcrescimo As List(Of PedidoItem) = Nothing) Implements IECF.IniciarFechamento
        Try
            Int_Sts_CF = 0
            Str_Sts_CF = Space(3)

            Int_Sts_Func = Daruma_FI_StatusCupomFiscal(Str_Sts_CF)

            ' A blank or non-numeric status reply makes CInt throw InvalidCastException.
            Int_Sts_CF = CInt(Str_Sts_CF.TrimEnd)

            ' The loop ends with Exit While on its first pass, so it acts as an If on an open
            ' coupon.
            While Int_Sts_CF = 1
                ' A discount call is also made when both values are 0, which starts the closing
                ' with "D" and "0000000"; a discount of 2.50 sends "0000250". A surcharge alone,
                ' such as 1.00, skips this and sends only "A" with "0000100". When both are
                ' positive, both calls are made.
                If (desconto > 0) Or acrescimo = 0 Then
                    Int_Sts_Func = Daruma_FI_IniciaFechamentoCupom("D", "$", CStr((desconto * 100).ToString("0000000")))
                    If Int_Sts_Func <> 1 Then ProcessarRetorno()
                End If
                If acrescimo > 0 Then
                    Int_Sts_Func = Daruma_FI_IniciaFechamentoCupom("A", "$", CStr((acrescimo * 100).ToString("0000000")))
                    If Int_Sts_Func <> 1 Then ProcessarRetorno()
                End If
                Int_Sts_Func = Daruma_FI_VerificaImpressoraLigada()
                If Int_Sts_Func = 1 Then
                    Int_Sts_Func = Daruma_FI_VerificaEstadoImpressora(Int_Ack_Retorno, Int_Sts1, Int_Sts2)
                End If
                ' A value of 16 or more in Int_St1 is reported as a printer that does not answer,
                ' with ErroDeComunicacao.
                If Int_St1 >= 16 Then
                    Int_Sts_Func = 0
                    Throw New DarumaException("Impressora não responde.", DarumaCodigoDeErro.Codigo.ErroDeComunicacao)
                End If
                Exit While
            End While
            ' The one-second pause blocks the calling thread every time the method runs, even when
            ' no coupon was open.
            Threading.Thread.Sleep(1000)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Throws when a coupon is open, and raises the usual errors when the status query fails.
    ''' AbrirCupomFiscal calls it first, and VerificarStatusCupomFiscalAberto turns its exceptions
    ''' into True.
    ''' </summary>
    Private Sub StatusCupomFiscal()
        Dim bufRetorno As String = Space(2)
        Int_Retorno = Daruma_FI_StatusCupomFiscal(bufRetorno)
        If Int_Retorno = -27 Then
            ProcessarRetorno()
        Else
            If Int_Retorno = 0 Then
                Throw New Exception(MSG_ERRO_COM)
            Else
                If Int_Retorno <> 1 Then Throw New Exception("Erro ao obter status do cupom fiscal.")
            End If
        End If

        ' Any "1" in the two-character reply counts as an open coupon.
        If bufRetorno.Contains("1") Then
            Throw New DarumaException("Existe um cupom fiscal aberto.", DarumaCodigoDeErro.Codigo.CupomFiscalAberto)
        End If
    End Sub

    ''' <summary>
    ''' Returns 1 if the two-character reply contains "1", else 0. The call's code is not checked,
    ''' so a failed query that leaves the spaces in place reads as no open report.
    ''' </summary>
    Private Function StatusGerencial() As Integer
        Dim bufRetorno As String = Space(2)
        Int_Retorno = Daruma_FI_StatusRelatorioGerencial(bufRetorno)

        If bufRetorno.Contains("1") Then Return 1
        Return 0
    End Function

    ''' <summary>
    ''' Same check for a non-fiscal linked receipt, used only by the parameterless AbrirGerencial.
    ''' </summary>
    Private Function StatusNaoVinculado() As Integer
        Dim bufRetorno As String = Space(2)
        Int_Retorno = Daruma_FI_StatusComprovanteNaoFiscalVinculado(bufRetorno)

        If bufRetorno.Contains("1") Then Return 1
        Return 0
    End Function

    ''' <summary>
    ''' Ends the coupon: it joins the messages, identifies the consumer when one is given, sends the
    ''' closing, and checks the printer state.
    ''' </summary>
    Public Sub TerminarFechamento(msg As ArrayList, Optional cliente As Cliente = Nothing) _
        Implements IECF.TerminarFechamento
        Dim msgText As String = String.Empty
        ' Each line is followed by a carriage return, so {"Obrigado", "Volte"} gives "Obrigado",
        ' CR, "Volte", CR. An empty msg gives an empty text; msg must not be Nothing.
        For Each linha As String In msg
            msgText &= linha & Chr(13)
        Next

        ' Name and address are cut to 48 characters and the CNPJ to 42. This call's code is
        ' overwritten by the closing below.
        If Not cliente Is Nothing Then
            Dim nome As String = Left(cliente.NomeFantasia, 48)
            Dim endereco As String = Left(cliente.Endereco, 48)
            Dim cnpj As String = Left(cliente.CNPJ, 42)
            Int_Retorno = Daruma_FI_IdentificaConsumidor(nome, endereco, cnpj)
        End If

        Int_Sts_Func = Daruma_FI_TerminaFechamentoCupom(msgText)
        If Int_Sts_Func = 0 Then Throw New DarumaException(MSG_ERRO_COM, DarumaCodigoDeErro.Codigo.ErroDeComunicacao)
        ' -27 and any other code but 1 go to ProcessarRetorno, which throws unless the extended
        ' error is zero.
        If Int_Sts_Func <> 1 Then ProcessarRetorno()

        Int_Sts_Func = Daruma_FI_VerificaImpressoraLigada()

        If Int_Sts_Func = 1 Then Int_Sts_Func = Daruma_FI_VerificaEstadoImpressora(Int_Ack_Retorno, Int_Sts1, Int_Sts2)

        If Int_St1 >= 16 Then
            Int_Sts_Func = 0
            Throw New DarumaException("Impressora não responde.", DarumaCodigoDeErro.Codigo.ErroDeComunicacao)
        End If
    End Sub

    ''' <summary>
    ''' Registers one item on the open coupon. Quantity and price are scaled to thousandths, the
    ''' unit is set, and an item code is chosen from configuration. Daruma_FI_VendeItem receives
    ''' them with the rate converted by Fiscal.ECF.ConverterAliquota. With quebraDecimal the
    ''' truncated quantity is used.
    ''' </summary>
    Public Sub VenderItem(ByRef mercadoria As PedidoItem, quebraDecimal As Boolean) Implements IECF.VenderItem
        Dim quantidade As Decimal = CDec(IIf(quebraDecimal, mercadoria.QuantidadeTruncada, mercadoria.Quantidade))

        ' Quantity has seven digits of thousandths, so 1.5 gives "0001500". Price has eight, so
        ' 3.99 gives "00003990".
        Dim qtdString As String = CStr((quantidade * 1000).ToString("0000000"))
        Dim precoString As String = CStr((mercadoria.PrecoCupomFiscal * 1000).ToString("00000000"))

        Dim codigoItem As String
        ' Only the first two characters of the unit are sent, so "UNID" becomes "UN". This call's
        ' result is not checked.
        Daruma_FI_UsaUnidadeMedida(Left(mercadoria.Mercadoria.Unidade, 2))

        ' The reference is used when enabled and filled, then the bar code when enabled and
        ' filled, and MercadoriaID in every other case. "VAZIO" counts as empty, and under Option
        ' Compare Text so does "vazio". Or evaluates both tests, so Referencia or CodigoBarra must
        ' not be Nothing when its option is on.
        If MireriaConfig.Vendas_ImprimirReferencia = True Then
            If mercadoria.Mercadoria.Referencia = "VAZIO" Or _
                mercadoria.Mercadoria.Referencia.Length = 0 Then
                codigoItem = mercadoria.MercadoriaID
            Else
                codigoItem = mercadoria.Mercadoria.Referencia
            End If
        Else
            If MireriaConfig.Vendas_ImprimirCodigoBarra Then
                If mercadoria.Mercadoria.CodigoBarra = "VAZIO" Or _
                    mercadoria.Mercadoria.CodigoBarra.Length = 0 Then
                    codigoItem = mercadoria.MercadoriaID
                Else
                    codigoItem = mercadoria.Mercadoria.CodigoBarra
                End If
            Else
                codigoItem = mercadoria.MercadoriaID
            End If
        End If

        Int_Retorno = Daruma_FI_VendeItem(codigoItem, mercadoria.Mercadoria.Descricao,
                                          Fiscal.ECF.ConverterAliquota(mercadoria.Mercadoria.AliquotaCodigo), "F", qtdString,
                                          "3", precoString, "$", "0")

        If Int_Retorno = -27 Then
            ProcessarRetorno()
        Else
            If Int_Retorno = 0 Then
                ' A 0 result uses its own message text here instead of MSG_ERRO_COM.
                Throw New Exception("Erro de comunicação com a impressora fiscal.")
            Else
                If Int_Retorno <> 1 Then Throw New Exception("Erro ao enviar comando vender item ao ECF.")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Tests communication: three library registry options are written, then the port is opened and
    ''' closed, and either step returning anything but 1 throws. The codes of the registry calls are
    ''' not checked.
    ''' </summary>
    Public Sub VerificarEstado() Implements IECF.VerificarEstado
        Try
            Daruma_Registry_AlteraRegistry("StatusFuncao", "1")
            Daruma_Registry_ZAutomatica("0")
            Daruma_Registry_AbrirDiaFiscal("0")

            Int_Retorno = Daruma_FI_AbrePortaSerial()
            If Int_Retorno <> 1 Then Throw New Exception("Houve um erro de comunicação com o ECF.")

            Int_Retorno = Daruma_FI_FechaPortaSerial()
            If Int_Retorno <> 1 Then Throw New Exception("Houve um erro de comunicação com o ECF.")
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Classifies the fiscal day from two printer flags and the movement date. A movement date that
    ''' differs from the printer's date, with the day open and a Z pending, gives the fiscal-limit
    ''' state. No Z pending plus the 1/1/1900 marker from DataMovimento means the Z was issued.
    ''' Every other case counts as a Z pending during sales.
    ''' </summary>
    Public Function VerificarStatusFiscal() As SituacaoFiscal Implements IECF.VerificarStatusFiscal
        Try
            Dim hoje As Date = DataMovimento
            Dim buffer As String = Space(1)
            ' The one-character buffer is reused for the second flag; each flag is true when the
            ' reply holds "1".
            Daruma_FI_VerificaZPendente(buffer)
            Dim Z_Pendente As Boolean = CBool(IIf(buffer.Contains("1"), True, False))
            Daruma_FI_VerificaDiaAberto(buffer)
            Dim diaAberto As Boolean = CBool(IIf(buffer.Contains("1"), True, False))

            ' And evaluates both sides, so DataMovimento and DataHoraAtual are read from the
            ' printer even when the flags are false. With movement 10/03/2016, printer date
            ' 11/03/2016, the day open and a Z pending, this returns ReducaoZPendenteLimiteFiscal.
            ' With matching dates the same flags fall to ReducaoZPendenteEmVendas.
            If DataMovimento <> Me.DataHoraAtual.Date And diaAberto And Z_Pendente Then
                Return SituacaoFiscal.ReducaoZPendenteLimiteFiscal
            ElseIf Not Z_Pendente And Not diaAberto And DataMovimento = #1/1/1900# Then
                Return SituacaoFiscal.ReducaoZEmitida
            ElseIf Not Z_Pendente And diaAberto And DataMovimento = #1/1/1900# Then
                Return SituacaoFiscal.ReducaoZEmitida
            Else
                Return SituacaoFiscal.ReducaoZPendenteEmVendas
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Returns True when StatusCupomFiscal throws for any reason, including a communication error.
    ''' When it returns normally, the function ends without a Return, and VB gives the default
    ''' False.
    ''' </summary>
    Public Function VerificarStatusCupomFiscalAberto() As Boolean Implements IECF.VerificarStatusCupomFiscalAberto
        Try
            StatusCupomFiscal()
        Catch ex As Exception
            Return True
        End Try
    End Function

#Region " Informações "

    ''' <summary>
    ''' Reads information "30" into six characters. A code other than 0, -27 and 1 returns "000000"
    ''' instead of throwing; on success the buffer is returned as read.
    ''' </summary>
    Public ReadOnly Property CCF As String Implements IECF_INFORMACOES.CCF
        Get
            Dim bufRetorno As String = Space(6)
            Int_Retorno = Daruma_FIMFD_RetornaInformacao("30", bufRetorno)

            If Int_Retorno = -27 Then
                ProcessarRetorno()
            Else
                If Int_Retorno = 0 Then
                    Throw New Exception("Erro de comunicação, não foi possível enviar o método.")
                Else
                    If Int_Retorno <> 1 Then
                        Return "000000"
                    End If
                End If
            End If
            Return bufRetorno
        End Get
    End Property

    ''' <summary>
    ''' Same pattern with information "45" and four characters, except that any other code throws.
    ''' </summary>
    Public ReadOnly Property CDC As String Implements IECF_INFORMACOES.CDC
        Get
            Dim bufRetorno As String = Space(4)
            Int_Retorno = Daruma_FIMFD_RetornaInformacao("45", bufRetorno)

            If Int_Retorno = -27 Then
                ProcessarRetorno()
            Else
                If Int_Retorno = 0 Then
                    Throw New Exception("Erro de comunicação, não foi possível enviar o método.")
                Else
                    If Int_Retorno <> 1 Then
                        Throw New Exception("Erro ao obter CDC do ECF.")
                    End If
                End If
            End If
            Return bufRetorno
        End Get
    End Property

    ''' <summary>
    ''' Reads CNPJ and state registration together and returns the CNPJ without its punctuation:
    ''' "11.222.333/0001-44" gives "11222333000144". Trailing spaces of the 18-character buffer
    ''' remain. Only -27 is checked, and it throws a generic message instead of reading the extended
    ''' error.
    ''' </summary>
    Public ReadOnly Property CNPJUsuario As String Implements IECF_INFORMACOES.CNPJUsuario
        Get
            Dim buff As String = Space(18)
            Dim IE As String = Space(18)

            Int_Retorno = Daruma_FI_CGC_IE(buff, IE)

            If Int_Retorno = -27 Then
                Throw New Exception("Erro ao executar função.")
            End If

            Return buff.Replace(".", "").Replace("-", "").Replace("/", "")
        End Get
    End Property

    ''' <summary>
    ''' Returns the four-character buffer as read; only -27 throws.
    ''' </summary>
    Public ReadOnly Property CRO As String Implements IECF_INFORMACOES.CRO
        Get
            Dim bufRetorno As String = Space(4)
            Int_Retorno = Daruma_FI_RetornaCRO(bufRetorno)
            If Int_Retorno = -27 Then
                Throw New Exception("Erro ao obter CRO do ECF.")
            End If
            Return bufRetorno
        End Get
    End Property

    ''' <summary>
    ''' Same as CRO, for the Z counter.
    ''' </summary>
    Public ReadOnly Property CRZ As String Implements IECF_INFORMACOES.CRZ
        Get
            Dim bufRetorno As String = Space(4)
            Int_Retorno = Daruma_FI_RetornaCRZ(bufRetorno)
            If Int_Retorno = -27 Then
                Throw New Exception("Erro ao obter CRZ do ECF.")
            End If
            Return bufRetorno
        End Get
    End Property

    ''' <summary>
    ''' Reads information "44" into 120 characters and splits the first 80 into twenty
    ''' four-character slots. It returns the slot at GetCodigoGerencialByName minus one; a slot
    ''' "0003" becomes the Short 3 and then the text "3". Any exception is logged through
    ''' LogException.Main and turns into "0". That includes a non-zero extended error from the
    ''' unconditional ProcessarRetorno.
    ''' </summary>
    Public ReadOnly Property CER(nomeGerencial As String) As String
        Get
            Try
                Dim bufRetorno As String = Space(120)
                Int_Retorno = Daruma_FIMFD_RetornaInformacao("44", bufRetorno)
                ProcessarRetorno()

                'Descobrir em que índice esta o paf ecf
                Dim listaretorno As New List(Of String)
                Dim leitura As String
                Dim iretorno As Short = 0
                ' The loop stops when the offset reaches 80, after twenty slots.
                Do
                    leitura = bufRetorno.Substring(iretorno, 4)
                    listaretorno.Add(leitura)
                    iretorno += 4
                Loop Until iretorno = 20 * 4

                ' Unknown names get code 1, so the first slot is read.
                Dim tipo As Short = CShort(listaretorno(GetCodigoGerencialByName(nomeGerencial) - 1))

                Return tipo
            Catch ex As Exception
                LogException.Main(ex, "", True)
                Return 0
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Builds a ReducaoZ by cutting fields at fixed offsets from the 1164-character reply to
    ''' information "140". Emission date and time come from two further calls through DataEmissaoZ
    ''' and HoraEmissaoZ.
    ''' </summary>
    Public ReadOnly Property DadosReducaoZ As ReducaoZ Implements IECF_INFORMACOES.DadosReducaoZ
        Get
            Dim bufRetorno As String = Space(1164)
            Int_Retorno = Daruma_FIMFD_RetornaInformacao("140", bufRetorno)
            If Int_Retorno = -27 Then
                ProcessarRetorno()
            Else
                If Int_Retorno = 0 Then
                    Throw New Exception("Erro de comunicação, não foi possível enviar o método.")
                Else
                    If Int_Retorno <> 1 Then
                        Throw New Exception("Erro ao obter dados da redução z do ECF.")
                    End If
                End If
            End If

            ' The date part comes from DataEmissaoZ and the time from HoraEmissaoZ, each a
            ' separate library call. The combined value goes into both DataEmissao and
            ' HoraEmissao.
            Dim dataEmissao As Date = New Date(Me.DataEmissaoZ.Year, Me.DataEmissaoZ.Month, Me.DataEmissaoZ.Day,
                                               Me.HoraEmissaoZ.Hour, Me.HoraEmissaoZ.Minute, Me.HoraEmissaoZ.Second)

            ' The first eight characters are the movement date as ddMMyyyy, so "10032016" gives 10
            ' March 2016. A blank field makes CShort throw.
            Dim dia As Short = CShort(bufRetorno.Substring(0, 2))
            Dim mes As Short = CShort(bufRetorno.Substring(2, 2))
            Dim ano As Short = CShort(bufRetorno.Substring(4, 4))
            Dim dataMovimento As New Date(ano, mes, dia)

            Dim z As New ReducaoZ
            z.DataEmissao = dataEmissao
            z.HoraEmissao = dataEmissao
            z.DataMovimento = dataMovimento

            ' The CRZ is kept as the four characters at offset 926, without parsing.
            Dim pCRZ As String = bufRetorno.Substring(926, 4)
            z.CRZ = pCRZ

            ' The rate header holds sixteen entries of five characters, with each rate in
            ' characters 2 to 5 of its entry. The bases are sixteen fourteen-digit fields from
            ' offset 128, read in the same order.
            Dim palIndexCabecalho As String = bufRetorno.Substring(842, 80)
            Dim palVlrTributado As String = bufRetorno.Substring(128, 224)

            Dim vlrtributo As Integer = 0
            Dim indxtributo As Integer = 1

            Dim palIndexTributo As Integer = 0

            Dim rzt As ReducaoZTributos
            ' The loop stops at the first blank rate, which is not added, or after the sixteenth
            ' entry, when palIndexTributo passes 79. Indices run from 1 in the order read.
            Do
                rzt = New ReducaoZTributos
                rzt.Tipo = palIndexCabecalho.Substring(palIndexTributo + 1, 4).Trim
                rzt.Indice = indxtributo
                indxtributo += 1

                If rzt.Tipo = String.Empty Then
                    Exit Do
                Else
                    ' The rate, in hundredths of a percent, becomes a fraction: "1800" gives 0.18.
                    ' The base is in cents, so "00000000003333" is 33.33, and 18% of it, 5.9994,
                    ' is stored as 5.99: cut to whole cents, not rounded.
                    Dim aliq As Decimal = CDec(rzt.Tipo) / 100 / 100
                    rzt.Valor = Math.Truncate(CDbl(palVlrTributado.Substring(vlrtributo, 14)) / 100 * aliq * 100) / 100
                End If
                vlrtributo += 14

                z.Tributos.Add(rzt)

                palIndexTributo += 5
            Loop While palIndexTributo <= 79

            ' Desconto caixa
            Dim palDescontoICMS As String = bufRetorno.Substring(44, 14)
            ' Discounts, surcharges and cancellations are fourteen-character fields stored as
            ' read, without the division by 100 applied to TotalizadorGeral.
            z.DescontoICMS = CDec(palDescontoICMS)

            Dim palDescontoISSQN As String = bufRetorno.Substring(58, 14)
            z.DescontoISSQN = CDec(palDescontoISSQN)

            ' Acréscimo caixa
            Dim palAcrescimoICMS As String = bufRetorno.Substring(100, 14)
            z.AcrescimoICMS = CDec(palAcrescimoICMS)

            Dim palAcrescimoISSQN As String = bufRetorno.Substring(114, 14)
            z.AcrescimoISSQN = CDec(palAcrescimoISSQN)

            ' Cancelamento
            Dim palCancelamentoICMS As String = bufRetorno.Substring(72, 14)
            z.CancelamentoICMS = CDec(palCancelamentoICMS)

            Dim palCancelamentoISSQN As String = bufRetorno.Substring(86, 14)
            z.CancelamentoISSQN = CDec(palCancelamentoISSQN)

            ' Trib Isentos

            Dim ISENTO As Decimal = Convert.ToDecimal(bufRetorno.Substring(352, 14))
            ' The fixed totalizers F, FS, I, IS, N and NS are added after the rates, each with
            ' index 1 and its value stored as read.
            z.Tributos.Add(New ReducaoZTributos(1, "F", ISENTO))

            Dim ISENTO1800 As Decimal = Convert.ToDecimal(bufRetorno.Substring(436, 14))
            z.Tributos.Add(New ReducaoZTributos(1, "FS", ISENTO1800))

            Dim IcmsST As Decimal = Convert.ToDecimal(bufRetorno.Substring(380, 14))
            z.Tributos.Add(New ReducaoZTributos(1, "I", IcmsST))

            Dim IssISen As Decimal = Convert.ToDecimal(bufRetorno.Substring(464, 14))
            z.Tributos.Add(New ReducaoZTributos(1, "IS", IssISen))

            Dim NAOTRIB As Decimal = Convert.ToDecimal(bufRetorno.Substring(408, 14))
            z.Tributos.Add(New ReducaoZTributos(1, "N", NAOTRIB))

            Dim IssNTrib As Decimal = Convert.ToDecimal(bufRetorno.Substring(492, 14))
            z.Tributos.Add(New ReducaoZTributos(1, "NS", IssNTrib))

            ' Operações não fiscais
            Dim palOpFiscal As String = bufRetorno.Substring(520, 14 * 20)
            Dim vlrOPNFiscal As Decimal = 0
            Dim palFiscalIndex As Integer = 0
            Dim iNOFiscal As Integer = 0
            ' Twenty fourteen-character fields from offset 520 are summed; a blank field makes
            ' CDec throw InvalidCastException.
            Do Until iNOFiscal >= 14 * 20
                vlrOPNFiscal += CDec(palOpFiscal.Substring(iNOFiscal, 14).Trim)
                iNOFiscal += 14
            Loop
            z.OperacoesNaoFiscais = vlrOPNFiscal

            Dim palGT As String = bufRetorno.Substring(8, 18)
            ' The grand total is eighteen digits in cents, so "000000000000123456" gives 1234.56.
            z.TotalizadorGeral = Convert.ToDecimal(palGT) / 100

            Return z
        End Get
    End Property

    ''' <summary>
    ''' Reads information "73" as ddMMyyyyHHmmss, so "05032016143015" gives 5 March 2016, 14:30:15.
    ''' </summary>
    Public ReadOnly Property DataEmissaoRodape As Date Implements IECF_INFORMACOES.DataEmissaoRodape
        Get
            Dim bufRetorno As String = Space(14)
            Int_Retorno = Daruma_FIMFD_RetornaInformacao("73", bufRetorno)

            If Int_Retorno = -27 Then
                ProcessarRetorno()
            Else
                If Int_Retorno = 0 Then
                    Throw New Exception("Erro de comunicação, não foi possível enviar o método.")
                Else
                    If Int_Retorno <> 1 Then
                        Throw New Exception("Erro ao obter a data de fechamento do documento do ECF.")
                    End If
                End If
            End If

            Dim dataHora As New Date(CInt(bufRetorno.Substring(4, 4)), CInt(bufRetorno.Substring(2, 2)),
                                             CInt(bufRetorno.Substring(0, 2)), CInt(bufRetorno.Substring(8, 2)),
                                             CInt(bufRetorno.Substring(10, 2)), CInt(bufRetorno.Substring(12, 2)))

            Return dataHora
        End Get
    End Property

    ''' <summary>
    ''' Reads the last Z's date as ddMMyy, with the year placed in the 2000s: "290216" gives 29
    ''' February 2016. The call's code is not checked, so a blank reply makes CInt throw.
    ''' </summary>
    Public ReadOnly Property DataEmissaoZ As Date Implements IECF_INFORMACOES.DataEmissaoZ
        Get
            Dim Datacompleta As String = Space(6)
            Dim Tempo As String = Space(6)
            Int_Retorno = Daruma_FI_DataHoraReducao(Datacompleta, Tempo)
            Dim data As New Date(CInt(2000 + CDbl(Datacompleta.Substring(4, 2))), CInt(Datacompleta.Substring(2, 2)),
                                 CInt(Datacompleta.Substring(0, 2)))
            Return data
        End Get
    End Property

    ''' <summary>
    ''' Reads the printer's date and time as ddMMyy and HHmmss: "150316" and "093005" give 15 March
    ''' 2016, 09:30:05. Each part that is not numeric is replaced separately from the computer's
    ''' clock, so a blank reply still yields a date.
    ''' </summary>
    Public ReadOnly Property DataHoraAtual As Date Implements IECF_INFORMACOES.DataHoraAtual
        Get
            Dim Datacompleta As String = Space(6)
            Dim Tempo As String = Space(6)
            Int_Retorno = Daruma_FI_DataHoraImpressora(Datacompleta, Tempo)

            If Not IsNumeric(Datacompleta) Then
                Datacompleta = Now.Date.ToString("ddMMyy")
            End If
            If Not IsNumeric(Tempo) Then
                Tempo = Now.ToString("HHmmss")
            End If

            Dim dia As Short = CShort(Left(Datacompleta, 2))
            Dim mes As Short = CShort(Datacompleta.Substring(2, 2))
            Dim ano As Integer = 2000 + CInt(Right(Datacompleta, 2))
            Dim hora As Short = CShort(Left(Tempo, 2))
            Dim minuto As Short = CShort(Tempo.Substring(2, 2))
            Dim segundo As Short = CShort(Right(Tempo, 2))

            Dim data As New Date(ano, mes, dia, hora, minuto, segundo)

            Return data
        End Get
    End Property

    ''' <summary>
    ''' Same information "85" and layout as HoraInstalacaoSB, keeping only the date in the first
    ''' eight characters.
    ''' </summary>
    Public ReadOnly Property DataInstalacaoSB As Date Implements IECF_INFORMACOES.DataInstalacaoSB
        Get
            Dim bufRetorno As String = Space(14)
            Int_Retorno = Daruma_FIMFD_RetornaInformacao("85", bufRetorno)

            If Int_Retorno = -27 Then
                ProcessarRetorno()
            Else
                If Int_Retorno = 0 Then
                    Throw New Exception("Erro de comunicação, não foi possível enviar o método.")
                Else
                    If Int_Retorno <> 1 Then
                        Throw New Exception("Erro ao obter número de fabricação do ECF.")
                    End If
                End If
            End If

            Dim dataHora As New Date(CInt(bufRetorno.Substring(4, 4)), CInt(bufRetorno.Substring(2, 2)), CInt(bufRetorno.Substring(0, 2)))

            Return dataHora
        End Get
    End Property

    ''' <summary>
    ''' Reads the movement date as ddMMyy, so "100316" gives 10 March 2016. "000000" and "010100"
    ''' become 1/1/1900, the value VerificarStatusFiscal compares against. Only -27 is checked.
    ''' </summary>
    Public ReadOnly Property DataMovimento As Date Implements IECF_INFORMACOES.DataMovimento
        Get
            Dim bufRetorno As String = Space(6)
            Int_Retorno = Daruma_FI_DataMovimento(bufRetorno)

            If Int_Retorno = -27 Then
                ProcessarRetorno()
            End If

            If bufRetorno = "000000" Or bufRetorno = "010100" Then
                Return #1/1/1900#
            Else
                Dim data As New DateTime(CInt(2000 + CDbl(Right(bufRetorno, 2))), CInt(bufRetorno.Substring(2, 2)),
                                         CInt(Left(bufRetorno, 2)))
                Return data
            End If
        End Get
    End Property

    ''' <summary>
    ''' Parses the whole reduction reply through DadosReducaoZ, which takes three library calls, to
    ''' return one date.
    ''' </summary>
    Public ReadOnly Property DataMovimentoRZ As Date Implements IECF_INFORMACOES.DataMovimentoRZ
        Get
            Return DadosReducaoZ.DataMovimento
        End Get
    End Property

    ''' <summary>
    ''' Information "28" into six characters, returned as read.
    ''' </summary>
    Public ReadOnly Property GNF As String Implements IECF_INFORMACOES.GNF
        Get
            Dim bufRetorno As String = Space(6)
            Int_Retorno = Daruma_FIMFD_RetornaInformacao("28", bufRetorno)

            If Int_Retorno = -27 Then
                ProcessarRetorno()
            Else
                If Int_Retorno = 0 Then
                    Throw New Exception("Erro de comunicação, não foi possível enviar o método.")
                Else
                    If Int_Retorno <> 1 Then
                        Throw New Exception("Erro ao obter GNF do ECF.")
                    End If
                End If
            End If
            Return bufRetorno
        End Get
    End Property

    ''' <summary>
    ''' Eighteen digits in cents, so "000000000001000000" gives 10000.00.
    ''' </summary>
    Public ReadOnly Property GrandeTotal As Decimal Implements IECF_INFORMACOES.GrandeTotal
        Get
            Dim bufRetorno As String = Space(18)
            Int_Retorno = Daruma_FI_GrandeTotal(bufRetorno)

            If Int_Retorno = -27 Then
                ProcessarRetorno()
            Else
                If Int_Retorno = 0 Then
                    Throw New Exception(MSG_ERRO_COM)
                Else
                    If Int_Retorno <> 1 Then
                        Throw New Exception("Erro ao enviar comando grande total do ECF.")
                    End If
                End If
            End If

            Return Convert.ToDecimal(bufRetorno) / 100
        End Get
    End Property

    ''' <summary>
    ''' Information "33" into six characters, returned as read.
    ''' </summary>
    Public ReadOnly Property GRG As String Implements IECF_INFORMACOES.GRG
        Get
            Dim bufRetorno As String = Space(6)
            Int_Retorno = Daruma_FIMFD_RetornaInformacao("33", bufRetorno)

            If Int_Retorno = -27 Then
                ProcessarRetorno()
            Else
                If Int_Retorno = 0 Then
                    Throw New Exception("Erro de comunicação, não foi possível enviar o método.")
                Else
                    If Int_Retorno <> 1 Then
                        Throw New Exception("Erro ao obter GRG do ECF.")
                    End If
                End If
            End If

            Return bufRetorno
        End Get
    End Property

    ''' <summary>
    ''' Makes the same call and builds the same value as DataEmissaoRodape.
    ''' </summary>
    Public ReadOnly Property HoraEmissaoRodape As Date Implements IECF_INFORMACOES.HoraEmissaoRodape
        Get
            Dim bufRetorno As String = Space(14)
            Int_Retorno = Daruma_FIMFD_RetornaInformacao("73", bufRetorno)

            If Int_Retorno = -27 Then
                ProcessarRetorno()
            Else
                If Int_Retorno = 0 Then
                    Throw New Exception("Erro de comunicação, não foi possível enviar o método.")
                Else
                    If Int_Retorno <> 1 Then
                        Throw New Exception("Erro ao obter a data de fechamento do documento do ECF.")
                    End If
                End If
            End If

            Dim dataHora As New Date(CInt(bufRetorno.Substring(4, 4)), CInt(bufRetorno.Substring(2, 2)),
                                             CInt(bufRetorno.Substring(0, 2)), CInt(bufRetorno.Substring(8, 2)),
                                             CInt(bufRetorno.Substring(10, 2)), CInt(bufRetorno.Substring(12, 2)))

            Return dataHora
        End Get
    End Property

    ''' <summary>
    ''' Same call as DataEmissaoZ, adding the HHmmss from the second buffer. Neither call's code is
    ''' checked.
    ''' </summary>
    Public ReadOnly Property HoraEmissaoZ As Date Implements IECF_INFORMACOES.HoraEmissaoZ
        Get
            Dim Datacompleta As String = Space(6)
            Dim Tempo As String = Space(6)
            Int_Retorno = Daruma_FI_DataHoraReducao(Datacompleta, Tempo)
            Dim hora As New Date(CInt(2000 + CDbl(Datacompleta.Substring(4, 2))), CInt(Datacompleta.Substring(2, 2)),
                                 CInt(Datacompleta.Substring(0, 2)), CInt(Tempo.Substring(0, 2)),
                                 CInt(Tempo.Substring(2, 2)), CInt(Tempo.Substring(4, 2)))
            Return hora
        End Get
    End Property

    ''' <summary>
    ''' Reads information "85" as ddMMyyyyHHmmss, the same layout as DataEmissaoRodape.
    ''' </summary>
    Public ReadOnly Property HoraInstalacaoSB As Date Implements IECF_INFORMACOES.HoraInstalacaoSB
        Get
            Dim bufRetorno As String = Space(14)
            Int_Retorno = Daruma_FIMFD_RetornaInformacao("85", bufRetorno)

            If Int_Retorno = -27 Then
                ProcessarRetorno()
            Else
                If Int_Retorno = 0 Then
                    Throw New Exception("Erro de comunicação, não foi possível enviar o método.")
                Else
                    If Int_Retorno <> 1 Then
                        Throw New Exception("Erro ao obter número de fabricação do ECF.")
                    End If
                End If
            End If

            Dim dataHora As New Date(CInt(bufRetorno.Substring(4, 4)), CInt(bufRetorno.Substring(2, 2)), CInt(bufRetorno.Substring(0, 2)), CInt(bufRetorno.Substring(8, 2)), CInt(bufRetorno.Substring(10, 2)), CInt(bufRetorno.Substring(12, 2)))

            Return dataHora
        End Get
    End Property

    ''' <summary>
    ''' Returns "T" when the last character of the one-character reply is "1" and "A" otherwise,
    ''' including for a blank reply. Only -27 throws.
    ''' </summary>
    Public ReadOnly Property IAT As Char Implements IECF_INFORMACOES.IAT
        Get
            Str_Informacao = Space(1)

            Int_Retorno = Daruma_FI_VerificaTruncamento(Str_Informacao)

            If Int_Retorno = -27 Then
                Throw New Exception("Erro ao obter IAT do ECF.")
            End If

            If Right(Str_Informacao, 1) = "1" Then
                Return "T"c
            End If
            Return "A"c
        End Get
    End Property

    ''' <summary>
    ''' Same call as CNPJUsuario. The registration loses dots and hyphens but keeps slashes and
    ''' trailing spaces.
    ''' </summary>
    Public ReadOnly Property InscricaoEstadualUsuario As String Implements IECF_INFORMACOES.InscricaoEstadualUsuario
        Get
            Dim buff As String = Space(18)
            Dim IE As String = Space(18)

            Int_Retorno = Daruma_FI_CGC_IE(buff, IE)

            If Int_Retorno = -27 Then
                ProcessarRetorno()
            Else
                If Int_Retorno <> 1 Then
                    Throw New Exception("Erro ao obter incriação estadual do ECF.")
                End If
            End If
            Return IE.Replace(".", "").Replace("-", "")
        End Get
    End Property

    ''' <summary>
    ''' Information "80" into twenty characters, returned with its padding.
    ''' </summary>
    Public ReadOnly Property MarcaECF As String Implements IECF_INFORMACOES.MarcaECF
        Get
            Dim bufRetorno As String = Space(20)
            Int_Retorno = Daruma_FIMFD_RetornaInformacao("80", bufRetorno)

            If Int_Retorno = -27 Then
                ProcessarRetorno()
            Else
                If Int_Retorno = 0 Then
                    Throw New Exception("Erro de comunicação, não foi possível enviar o método.")
                Else
                    If Int_Retorno <> 1 Then
                        Throw New Exception("Erro ao obter marca do ECF.")
                    End If
                End If
            End If
            Return bufRetorno
        End Get
    End Property

    ''' <summary>
    ''' Reads information "78" into 21 characters and returns only the last one. NumeroFabricacao
    ''' reads the same information into 20 characters and returns them all.
    ''' </summary>
    Public ReadOnly Property MFAdicional As String Implements IECF_INFORMACOES.MFAdicional
        Get
            Dim bufRetorno As String = Space(21)
            Int_Retorno = Daruma_FIMFD_RetornaInformacao("78", bufRetorno)

            If Int_Retorno = -27 Then
                ProcessarRetorno()
            Else
                If Int_Retorno = 0 Then
                    Throw New Exception("Erro de comunicação, não foi possível enviar o método.")
                Else
                    If Int_Retorno <> 1 Then
                        Throw New Exception("Erro ao obter MFAdicional do ECF.")
                    End If
                End If
            End If
            Return Right(bufRetorno, 1)
        End Get
    End Property

    ''' <summary>
    ''' Information "81" into twenty characters. Its error text is the same as MarcaECF's.
    ''' </summary>
    Public ReadOnly Property ModeloECF As String Implements IECF_INFORMACOES.ModeloECF
        Get
            Dim bufRetorno As String = Space(20)
            Int_Retorno = Daruma_FIMFD_RetornaInformacao("81", bufRetorno)

            If Int_Retorno = -27 Then
                ProcessarRetorno()
            Else
                If Int_Retorno = 0 Then
                    Throw New Exception("Erro de comunicação, não foi possível enviar o método.")
                Else
                    If Int_Retorno <> 1 Then
                        Throw New Exception("Erro ao obter marca do ECF.")
                    End If
                End If
            End If
            Return bufRetorno
        End Get
    End Property

    ''' <summary>
    ''' Parsed as Decimal and reformatted to six digits, so "123" and "000123" both give "000123". A
    ''' blank reply makes Convert.ToDecimal throw FormatException.
    ''' </summary>
    Public ReadOnly Property NumeroCupom As String Implements IECF_INFORMACOES.NumeroCupom
        Get
            Dim bufRetorno As String = Space(6)
            Int_Retorno = Daruma_FI_NumeroCupom(bufRetorno)
            If Int_Retorno = -27 Then
                ProcessarRetorno()
            Else
                If Int_Retorno = 0 Then
                    Throw New Exception(MSG_ERRO_COM)
                Else
                    If Int_Retorno <> 1 Then
                        Throw New Exception("Erro ao obter número do cupom fiscal do ECF.")
                    End If
                End If
            End If
            Return Convert.ToDecimal(bufRetorno).ToString("000000")
        End Get
    End Property

    Public ReadOnly Property NumeroCupomFiscal As String Implements IECF_INFORMACOES.NumeroCupomFiscal
        Get
            Return NumeroCupom
        End Get
    End Property

    ''' <summary>
    ''' Reads the same reply as DadosReducaoZ and returns the six characters at offset 934 without
    ''' parsing.
    ''' </summary>
    Public ReadOnly Property NumeroCupomReducao As String Implements IECF_INFORMACOES.NumeroCupomReducao
        Get
            Dim bufRetorno As String = Space(1164)
            Int_Retorno = Daruma_FIMFD_RetornaInformacao("140", bufRetorno)

            If Int_Retorno = -27 Then
                ProcessarRetorno()
            Else
                If Int_Retorno = 0 Then
                    Throw New Exception("Erro de comunicação, não foi possível enviar o método.")
                Else
                    If Int_Retorno <> 1 Then
                        Throw New Exception("Erro ao obter dados da redução z do ECF.")
                    End If
                End If
            End If
            Return bufRetorno.Substring(934, 6)
        End Get
    End Property

    Public ReadOnly Property NumeroFabricacao As String Implements IECF_INFORMACOES.NumeroFabricacao
        Get
            Dim bufRetorno As String = Space(20)
            Int_Retorno = Daruma_FIMFD_RetornaInformacao("78", bufRetorno)

            If Int_Retorno = -27 Then
                ProcessarRetorno()
            Else
                If Int_Retorno = 0 Then
                    Throw New Exception("Erro de comunicação, não foi possível enviar o método.")
                Else
                    If Int_Retorno <> 1 Then
                        Throw New Exception("Erro ao obter número de fabricação do ECF.")
                    End If
                End If
            End If

            Return bufRetorno
        End Get
    End Property

    ''' <summary>
    ''' Information "107" into three characters, parsed with CInt; a blank reply throws
    ''' InvalidCastException.
    ''' </summary>
    Public ReadOnly Property NumeroSequencial As Integer Implements IECF_INFORMACOES.NumeroSequencial
        Get
            Dim bufRetorno As String = Space(3)
            Int_Retorno = Daruma_FIMFD_RetornaInformacao("107", bufRetorno)

            If Int_Retorno = -27 Then
                ProcessarRetorno()
            Else
                If Int_Retorno = 0 Then
                    Throw New Exception("Erro de comunicação, não foi possível enviar o método.")
                Else
                    If Int_Retorno <> 1 Then
                        Throw New Exception("Erro ao obter o sequencial do ECF.")
                    End If
                End If
            End If

            Return CInt(bufRetorno)
        End Get
    End Property

    ''' <summary>
    ''' Information "94" into two characters, parsed with CInt.
    ''' </summary>
    Public ReadOnly Property NumeroUsuario As Integer Implements IECF_INFORMACOES.NumeroUsuario
        Get
            Dim bufRetorno As String = Space(2)
            Int_Retorno = Daruma_FIMFD_RetornaInformacao("94", bufRetorno)

            If Int_Retorno = -27 Then
                ProcessarRetorno()
            Else
                If Int_Retorno = 0 Then
                    Throw New Exception("Erro de comunicação, não foi possível enviar o método.")
                Else
                    If Int_Retorno <> 1 Then
                        Throw New Exception("Erro ao obter número de fabricação do ECF.")
                    End If
                End If
            End If
            Return CInt(bufRetorno)
        End Get
    End Property

    ''' <summary>
    ''' Any code but 1 goes to ProcessarRetorno, which returns only when the extended error is zero.
    ''' The fourteen-character reply is in cents, so "00000000001990" gives 19.90.
    ''' </summary>
    Public ReadOnly Property SubTotalCupomFiscal As Decimal Implements IECF_INFORMACOES.SubTotalCupomFiscal
        Get
            Str_Informacao = Space(14)
            Int_Retorno = Daruma_FI_SubTotal(Str_Informacao)
            If Int_Retorno <> 1 Then
                ProcessarRetorno()
            End If
            Return CDec(Str_Informacao) / 100
        End Get
    End Property

    ''' <summary>
    ''' Information "79" into seven characters, returned as read.
    ''' </summary>
    Public ReadOnly Property TipoECF As String Implements IECF_INFORMACOES.TipoECF
        Get
            Dim bufRetorno As String = Space(7)
            Int_Retorno = Daruma_FIMFD_RetornaInformacao("79", bufRetorno)

            If Int_Retorno = -27 Then
                ProcessarRetorno()
            Else
                If Int_Retorno = 0 Then
                    Throw New Exception("Erro de comunicação, não foi possível enviar o método.")
                Else
                    If Int_Retorno <> 1 Then
                        Throw New Exception("Erro ao obter tipo do ECF.")
                    End If
                End If
            End If
            Return bufRetorno
        End Get
    End Property

    ''' <summary>
    ''' Eighteen digits in cents, like GrandeTotal. Here 0 is not told apart and gets the generic
    ''' message.
    ''' </summary>
    Public ReadOnly Property VendaBrutaDiariaAnterior As Decimal Implements IECF_INFORMACOES.VendaBrutaDiariaAnterior
        Get
            Dim bufRetorno As String = Space(18)
            Int_Retorno = Daruma_FI_VendaBrutaAcumulada(bufRetorno)

            If Int_Retorno = -27 Then
                ProcessarRetorno()
            Else
                If Int_Retorno <> 1 Then
                    Throw New Exception("Erro ao obter venda bruta acumulada.")
                End If
            End If

            Return Convert.ToDecimal(bufRetorno) / 100
        End Get
    End Property

    ''' <summary>
    ''' Same as VendaBrutaDiariaAnterior, for the current gross sales.
    ''' </summary>
    Public ReadOnly Property VendaBrutaDiariaAtual As Decimal Implements IECF_INFORMACOES.VendaBrutaDiariaAtual
        Get
            Dim bufRetorno As String = Space(18)
            Int_Retorno = Daruma_FI_VendaBruta(bufRetorno)

            If Int_Retorno = -27 Then
                ProcessarRetorno()
            Else
                If Int_Retorno <> 1 Then
                    Throw New Exception("Erro ao obter venda bruta atual.")
                End If
            End If

            Return Convert.ToDecimal(bufRetorno) / 100
        End Get
    End Property

    ''' <summary>
    ''' Firmware version as four characters, returned as read.
    ''' </summary>
    Public ReadOnly Property VersaoSB As String Implements IECF_INFORMACOES.VersaoSB
        Get
            Dim bufRetorno As String = Space(4)
            Int_Retorno = Daruma_FI_VersaoFirmware(bufRetorno)

            If Int_Retorno = -27 Then
                ProcessarRetorno()
            Else
                If Int_Retorno <> 1 Then
                    Throw New Exception("Erro ao obter versão do sb do ECF.")
                End If
            End If

            Return bufRetorno
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Returns an empty string without querying the printer.
    ''' </summary>
    Public ReadOnly Property InscricaoMunicipal As String Implements IECF_INFORMACOES.InscricaoMunicipal
        Get
            Return ""
        End Get
    End Property

    ''' <summary>The X reading as text: the library writes it to Retorno.txt in its registry Path.</summary>
    Public Function ReceberLeituraX() As String Implements IECF.ReceberLeituraX
        ' Path is set here without a trailing backslash, unlike the other exports; the file is
        ' then found with Path.Combine, which inserts the separator.
        Daruma_Registry_AlteraRegistry("Path", MireriaConfig.PAF_PastaDemaisArquivos)
        Int_Retorno = Daruma_FI_LeituraXSerial()
        If Int_Retorno = 0 Then Throw New Exception(MSG_ERRO_COM)
        If Int_Retorno = -27 Then ProcessarRetorno()
        ' Encoding.Default reads the text in the system's ANSI code page on .NET Framework.
        Return IO.File.ReadAllText(IO.Path.Combine(MireriaConfig.PAF_PastaDemaisArquivos, "Retorno.txt"), System.Text.Encoding.Default)
    End Function

    ''' <summary>
    ''' Binds to the export of the same name in DARUMA32.DLL. With no Ansi or Unicode keyword, VB
    ''' marshals the strings as ANSI. Arguments are positional, so the call in EmitirSintegra must
    ''' keep this order.
    ''' </summary>
    Private Declare Function Daruma_Sintegra_GerarRegistrosArq Lib "DARUMA32.DLL" (
        ByVal cInicial As String,
        ByVal cFinal As String,
        ByVal cCidade As String,
        ByVal cFax As String,
        ByVal cConvenio As String,
        ByVal cNatureza As String,
        ByVal cFinalidade As String,
        ByVal cEndereco As String,
        ByVal cNumero As String,
        ByVal cComplemento As String,
        ByVal cBairro As String,
        ByVal cCEP As String,
        ByVal cContato As String,
        ByVal cTelefone As String) As Integer

    ''' <summary>
    ''' Sets the folder where Sintegra files are written; EmitirSintegra reads a -4 result as a
    ''' missing registry key or value.
    ''' </summary>
    Private Declare Function Daruma_Registry_SintegraPath Lib "DARUMA32.DLL" (ByVal path As String) As Integer

End Class
