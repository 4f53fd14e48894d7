' Drives a fiscal printer through the BematechFuncoes calls, implementing IECF for receipts,
' reports, reductions and file exports, and IECF_INFORMACOES for counters, dates and totals. Each
' method turns its arguments into the fixed-width strings those calls take, or passes space-filled
' buffers that the call fills and the code then slices by position. Almost every call's integer
' result goes to TratarRetorno, which throws on the listed zero or negative codes and then reads
' ST1, ST2 and ST3 through TratarRetornoExtendido, throwing on any flagged error. Report output
' follows a fixed order: AbrirGerencial closes a pending report, ImprimirLinhaRelatorio sends
' text, and FecharRelatorio ends it. File exports first point the Path key of an ini file at a
' target folder with Profile.Escrever, and some then read retorno.txt back from that folder.
' Option Compare Text makes every = comparison of strings in the file ignore case, including the
' checks against "VAZIO", "ISS" and "0000".
Option Compare Text

Imports Dep.Uteis
Imports Newtonsoft.Json
Imports Sentry
Imports DorvoTia.Lib
Imports CalraRio.Mireria.Dao
Imports CalraRio.Mireria.Fiscal
Imports CalraRio.Mireria.Fiscal.Interface
Imports CalraRio.Mireria.Fiscal.Tipos
Imports Mireria.Configuracao.Kernel
Imports CalraRio.Mireria.Modelos.Dados
Imports CalraRio.Mireria.Modelos.PAF.Docs
Imports CalraRio.Mireria.Util
Imports Mireria.Configuracao
Imports Mireria.DataManager.Helper
Imports Mireria.DataManager.Modelo
Imports Mireria.PrintManager
Imports System.Globalization
Imports System.Text
Imports System.Windows.Forms
Namespace Fiscal.BematechFI

Public Class BamatechFI
    Implements IECF, IECF_INFORMACOES
    ''' <summary>
    ''' Result code of the most recent library call, shared by every method on the instance. Methods
    ''' assign it and pass it straight to TratarRetorno, so its value only means something right
    ''' after the call that set it.
    ''' </summary>
    Private iRetorno As Integer 'retorno dos comandos

    ''' <summary>
    ''' Opens the receipt with an empty string as the only argument, so no client data reaches the
    ''' printer. The overload that takes a Cliente uses the MFD opening call with three fields
    ''' instead.
    ''' </summary>
    Public Sub AbrirCupomFiscal() Implements IECF.AbrirCupomFiscal
        iRetorno = CalraRio.Mireria.Fiscal.CoreModelos.BematechFI.BematechFuncoes.Bematech_FI_AbreCupom(String.Empty)
        TratarRetorno(iRetorno)
    End Sub

    Public Sub AbrirCupomFiscal(cliente As Cliente) Implements IECF.AbrirCupomFiscal
        Dim CNPJCPF As String = nz(cliente.CNPJ, String.Empty)
        Dim Nome As String = cliente.NomeFantasia

        ' The razão social replaces the trade name only when the Vendas_ImprimirRazaoSocial
        ' setting is on and the razão social is not empty. In Visual Basic a Nothing string
        ' compares equal to String.Empty, so a missing razão social keeps the trade name.
        If (MireriaConfig.Vendas_ImprimirRazaoSocial) And cliente.RazaoSocial <> String.Empty Then
            Nome = cliente.RazaoSocial
        End If

        ' Each field is cut to the width passed here: document 29, name 30 and address 80
        ' characters. A 35-character name reaches the printer as its first 30 characters. Shorter
        ' values pass unchanged and are not padded.
        iRetorno = CalraRio.Mireria.Fiscal.CoreModelos.BematechFI.BematechFuncoes.Bematech_FI_AbreCupomMFD(
                            Left(CNPJCPF, 29),
                            Left(nz(Nome, String.Empty), 30),
                            Left(nz(cliente.Endereco, String.Empty), 80))

        TratarRetorno(iRetorno)
    End Sub

    Public Sub AbrirGaveta() Implements IECF.AbrirGaveta
        iRetorno = CalraRio.Mireria.Fiscal.CoreModelos.BematechFI.BematechFuncoes.Bematech_FI_AcionaGaveta()
        TratarRetorno(iRetorno)
    End Sub


    Public Sub AbrirGerencial() Implements IECF.AbrirGerencial
        ' If VerificarStatusRG finds extended status 4, the report that is already open is closed
        ' before a new one is requested. This overload then asks for report "1".
        If VerificarStatusRG() = True Then FecharRelatorio(TipoRelatorio.Gerencial)
        iRetorno = CalraRio.Mireria.Fiscal.CoreModelos.BematechFI.BematechFuncoes.Bematech_FI_AbreRelatorioGerencialMFD("1")
        TratarRetorno(iRetorno)
    End Sub


    Public Sub AbrirGerencial(ByVal indice As Short) Implements IECF.AbrirGerencial
        If VerificarStatusRG() = True Then FecharRelatorio(TipoRelatorio.Gerencial)
        ' The index is shifted by one, so indice 0 opens report "1" and indice 4 opens "5".
        ' EmitirIdentificacaoPAFECF reaches this overload with a value from
        ' ConverterCodigoGerencial, and that value also gets 1 added.
        iRetorno = CalraRio.Mireria.Fiscal.CoreModelos.BematechFI.BematechFuncoes.Bematech_FI_AbreRelatorioGerencialMFD((indice + 1).ToString)
        TratarRetorno(iRetorno)
    End Sub


    Public Sub AbrirGerencial(ByVal tipoGerencial As Gerenciais) Implements IECF.AbrirGerencial
        If VerificarStatusRG() = True Then FecharRelatorio(TipoRelatorio.Gerencial)
        ' The report number is the enum's numeric value plus one, with no lookup through
        ' ConverterCodigoGerencial. EmitirDAVGerencial and EmitirMeiosPagto open their reports
        ' this way, so the configured ECF_RG_ID_* values do not apply to them.
        iRetorno = CalraRio.Mireria.Fiscal.CoreModelos.BematechFI.BematechFuncoes.Bematech_FI_AbreRelatorioGerencialMFD((tipoGerencial + 1).ToString)
        TratarRetorno(iRetorno)
    End Sub


    ''' <summary>
    ''' Left empty, as is FecharPorta. No method in this class calls either one or depends on it
    ''' having run before a library call.
    ''' </summary>
    Public Sub AbrirPorta() Implements IECF.AbrirPorta

    End Sub


    Public Sub AbrirVinculado(ByVal formaPagamento As String, ByVal valorFormaPagamento As Decimal, ByVal numeroCupom As String) Implements IECF.AbrirVinculado
        ' The amount is sent in cents as 14 digits: 12.34 becomes 1234 and then "00000000001234".
        ' A value with more than two decimals, such as 12.345, is rounded to whole cents by the
        ' format. The three trailing empty strings fill the remaining arguments.
        Dim valor As String = (valorFormaPagamento * 100).ToString("00000000000000")
        iRetorno = CalraRio.Mireria.Fiscal.CoreModelos.BematechFI.BematechFuncoes.Bematech_FI_AbreComprovanteNaoFiscalVinculadoMFD(formaPagamento, valor, numeroCupom, String.Empty, String.Empty, String.Empty)
        TratarRetorno(iRetorno)
    End Sub


    ''' <summary>
    ''' The return code is only stored in iRetorno and is not passed to TratarRetorno. A failed cut
    ''' therefore raises nothing here, and the extended status is not read.
    ''' </summary>
    Public Sub AcionarGilhotina() Implements IECF.AcionarGilhotina
        iRetorno = CalraRio.Mireria.Fiscal.CoreModelos.BematechFI.BematechFuncoes.Bematech_FI_AcionaGuilhotinaMFD(0)
    End Sub


    ''' <summary>
    ''' AcrescentarUmCentavo and AcrescentarValorItem have empty bodies, so calling them sends
    ''' nothing to the printer and raises nothing.
    ''' </summary>
    Public Sub AcrescentarUmCentavo(Optional ByVal numeroItem As Long = 1) Implements IECF.AcrescentarUmCentavo

    End Sub


    Public Sub AcrescentarValorItem(ByVal valor As Decimal) Implements IECF.AcrescentarValorItem

    End Sub


    Public Sub AvancarPapel(ByVal linhas As Integer,
                            Optional ByVal tipoDoc As TipoRelatorio = TipoRelatorio.Gerencial) _
        Implements IECF.AvancarPapel

        ' Feeds paper by printing one line feed per requested line through ImprimirLinhaRelatorio,
        ' so it only has an effect while a gerencial report is open. tipoDoc is not read. A count
        ' of zero or less makes the loop run no times.
        For i As Integer = 0 To linhas - 1
            ImprimirLinhaRelatorio(vbLf)
        Next

    End Sub


    ''' <summary>
    ''' Cancels through the library's CancelaCupom call, which takes no arguments. vendaNaoSalva is
    ''' not read, so both of its values take the same path.
    ''' </summary>
    Public Sub CancelarCupom(Optional ByVal vendaNaoSalva As Boolean = False) Implements IECF.CancelarCupom
        iRetorno = CalraRio.Mireria.Fiscal.CoreModelos.BematechFI.BematechFuncoes.Bematech_FI_CancelaCupom
        TratarRetorno(iRetorno)
    End Sub


    Public Sub CancelarItem() Implements IECF.CancelarItem
        iRetorno = CalraRio.Mireria.Fiscal.CoreModelos.BematechFI.BematechFuncoes.Bematech_FI_CancelaItemAnterior
        TratarRetorno(iRetorno)
    End Sub


    Public Sub CancelarItem(ByVal numeroItem As Integer) Implements IECF.CancelarItem
        ' The item number is sent with at least three digits, so 7 becomes "007". The format pads
        ' but does not cut, so 1234 is sent as "1234".
        iRetorno = CalraRio.Mireria.Fiscal.CoreModelos.BematechFI.BematechFuncoes.Bematech_FI_CancelaItemGenerico(numeroItem.ToString("000"))
        TratarRetorno(iRetorno)
    End Sub


    Public Sub ConfigurarRelatorios() Implements IECF.ConfigurarRelatorios
    End Sub


    Public Sub EfetuarPagamento(ByVal forma As String, ByVal valor As Decimal) Implements IECF.EfetuarPagamento
        ' The amount uses the invariant culture, so the decimal separator is a point whatever the
        ' machine's culture: 10.5 is sent as "10.50". EmitirSangria and
        ' ImprimirRecebimentoNaoFiscal format without a culture and so follow the current one.
        iRetorno = CalraRio.Mireria.Fiscal.CoreModelos.BematechFI.BematechFuncoes.Bematech_FI_EfetuaFormaPagamento(forma, valor.ToString("0.00", CultureInfo.InvariantCulture))
        TratarRetorno(iRetorno)
    End Sub


    Public Sub EmitirArquivoMFD(ByVal dataInicial As Date, ByVal dataFinal As Date) _
        Implements IECF.EmitirArquivoMFD
        ' For the export, the Path key of the ini at Informacoes.BematechArquivoConfigIni is
        ' pointed at PAF_PastaArquivoMFD, and afterwards it is set to PAF_PastaMemoriaFiscal. That
        ' second write runs only if TratarRetorno(ret) does not throw, so a failed export leaves
        ' Path on the MFD folder.
        Profile.Escrever("Sistema", "Path", MireriaConfig.PAF_PastaArquivoMFD, Informacoes.BematechArquivoConfigIni)

        Dim arquivo As String = MireriaConfig.PAF_PastaArquivoMFD & "\ARQMFD.MFD"
        Dim arquivoEAD As String = MireriaConfig.PAF_PastaArquivoMFD & "\ARQMFD.txt"

        ' Dates are sent as dd/MM/yyyy with slashes here. The download overloads send eight digits
        ' without separators.
        Dim dataI As String = dataInicial.ToString("dd/MM/yyyy")
        Dim dataF As String = dataFinal.ToString("dd/MM/yyyy")
        TratarRetorno(iRetorno)
        Dim ret As Integer
        ' "D" is sent together with the two date bounds, while the COO overload sends "C" with
        ' counters. The key arguments come from Informacoes rather than from literals.
        ret = CalraRio.Mireria.Fiscal.CoreModelos.BematechFI.BematechFuncoes.Bematech_FI_ArquivoMFD("", dataI, dataF, "D", "01", 2, Informacoes.ChavePublica, Informacoes.ChavePrivada, 1)
        TratarRetorno(ret)
        Profile.Escrever("Sistema", "Path", MireriaConfig.PAF_PastaMemoriaFiscal, Informacoes.BematechArquivoConfigIni)

    End Sub


    Public Sub EmitirArquivoMFD(ByVal dataInicial As Date, ByVal dataFinal As Date, ByVal tipoDownload As Integer) _
        Implements IECF.EmitirArquivoMFD

        Dim arquivo As String = MireriaConfig.PAF_PastaArquivoMFD & "\ARQMFD.MFD"
        Dim arquivoEAD As String = MireriaConfig.PAF_PastaArquivoMFD & "\ARQMFD.txt"

        ' Dates are built as ddMMyyyy from their parts, so day 5 of month 3 gives "0503" followed
        ' by the four-digit year. "1" goes with date bounds, and the COO overload sends "2" with
        ' counters. tipoDownload is not read.
        iRetorno = CalraRio.Mireria.Fiscal.CoreModelos.BematechFI.BematechFuncoes.Bematech_FI_DownloadMFD(arquivo, "1",
                                                     dataInicial.Day.ToString("00") & dataInicial.Month.ToString("00") & dataInicial.Year.ToString("0000"),
                                                     dataFinal.Day.ToString("00") & dataFinal.Month.ToString("00") & dataFinal.Year.ToString("0000"),
                                                     "1")
        TratarRetorno(iRetorno)

        ' Signing runs only after TratarRetorno accepts the download, so a failed download leaves
        ' any earlier ARQMFD.txt as it was. The signature is written with an "EAD" prefix, and the
        ' StreamWriter constructor replaces the file's previous contents.
        Dim assinaturaEAD As String = CalraRio.Mireria.Util.EAD.AssinaturaEAD.AssinarArquivo(arquivo, True)

        Dim stmEAD As IO.StreamWriter = New IO.StreamWriter(arquivoEAD)
        stmEAD.Write("EAD" & assinaturaEAD)
        stmEAD.Flush()
        stmEAD.Close()
    End Sub


    Public Sub EmitirArquivoMFD(ByVal cooInicial As Integer, ByVal cooFinal As Integer) Implements IECF.EmitirArquivoMFD
        Profile.Escrever("Sistema", "Path", MireriaConfig.PAF_PastaArquivoMFD, Informacoes.BematechArquivoConfigIni)

        iRetorno = CalraRio.Mireria.Fiscal.CoreModelos.BematechFI.BematechFuncoes.Bematech_FI_ArquivoMFD(
         String.Empty, cooInicial.ToString, cooFinal.ToString, "C", "01", 2, Informacoes.ChavePublica, Informacoes.ChavePrivada, 1)

        ' Counters are sent as plain numbers without padding, so 15 goes as "15". Here Path is set
        ' back before TratarRetorno runs, so it is restored even when the export fails, unlike in
        ' the date overload.
        Profile.Escrever("Sistema", "Path", MireriaConfig.PAF_PastaMemoriaFiscal, Informacoes.BematechArquivoConfigIni)
        TratarRetorno(iRetorno)

    End Sub


    Public Sub EmitirArquivoMFD(ByVal cooInicial As Integer, ByVal cooFinal As Integer, ByVal tipoDownload As Integer) _
        Implements IECF.EmitirArquivoMFD

        Dim arquivo As String = MireriaConfig.PAF_PastaArquivoMFD & "\ARQMFD.MFD"
        Dim arquivoEAD As String = MireriaConfig.PAF_PastaArquivoMFD & "\ARQMFD.txt"

        ' COO bounds are sent unpadded with "2". The rest mirrors the date download: the same file
        ' names and the same signing and EAD-file step.
        iRetorno = CalraRio.Mireria.Fiscal.CoreModelos.BematechFI.BematechFuncoes.Bematech_FI_DownloadMFD(arquivo,
                                                     "2", cooInicial.ToString, cooFinal.ToString, "1")
        TratarRetorno(iRetorno)

        Dim assinaturaEAD As String = CalraRio.Mireria.Util.EAD.AssinaturaEAD.AssinarArquivo(arquivo, True)

        Dim stmEAD As IO.StreamWriter = New IO.StreamWriter(arquivoEAD)
        stmEAD.Write("EAD" & assinaturaEAD)
        stmEAD.Flush()
        stmEAD.Close()
    End Sub


    Public Sub EmitirDAVGerencial(ByVal dados As ArrayList) Implements IECF.EmitirDAVGerencial
        AbrirGerencial(Gerenciais.DavEmitidos)

        Dim _linha As StringBuilder = New StringBuilder

        For Each linha As String In dados
            _linha.AppendLine(linha)

            ' Lines are gathered and sent in chunks once the buffer reaches 500 characters. The
            ' check comes after each append, so a chunk can pass 500 by up to one line. Ten
            ' 48-character lines take 50 characters each with the CRLF, so they fill the first
            ' chunk at exactly 500.
            If _linha.Length >= 500 Then
                ImprimirLinhaRelatorio(_linha.ToString(), False, TipoRelatorio.Gerencial)
                _linha.Length = 0
            End If

        Next

        ' Sends whatever is left after the loop. With an empty dados list nothing is printed, but
        ' the report is still opened and closed.
        If _linha.Length > 0 Then
            ImprimirLinhaRelatorio(_linha.ToString(), False, TipoRelatorio.Gerencial)
        End If

        FecharRelatorio(TipoRelatorio.Gerencial)
    End Sub


    Public Sub EmitirEspelhoMFD(ByVal dataInicial As Date, ByVal dataFinal As Date) Implements IECF.EmitirEspelhoMFD
        Dim DI As String = dataInicial.Day.ToString("00") & dataInicial.Month.ToString("00") & dataInicial.Year.ToString("0000")
        Dim DF As String = dataFinal.Day.ToString("00") & dataFinal.Month.ToString("00") & dataFinal.Year.ToString("0000")

        ' Date bounds are sent as ddMMyyyy with "D", and the output file is ARQMF.txt, while the
        ' COO overload writes ARQMF.MFD. Both pass the same two literal key strings as their last
        ' arguments, not the Informacoes keys used by EmitirArquivoMFD, and neither one changes
        ' the ini Path.
        iRetorno = CalraRio.Mireria.Fiscal.CoreModelos.BematechFI.BematechFuncoes.Bematech_FI_EspelhoMFD(
           MireriaConfig.PAF_PastaEspelhoMFD & "\ARQMF.txt", DI, DF, "D", "1",
            "A499F300F731F6892F44B83A5DD9D97CFFFD0ABE96E29B4B4B4EB2F9E5BCFFCF0A52EAFDF05779F90B3A199BE5776B13373CB2E71D8AB67F4080CE27B226FFF032B6A7182C90C935EF2F4D343A743B60307EE4961F0C5EB02B1CEEF48D647C02E9BE164DC404B833F80C5B4268C04039547E7D5E242537B02360674B569208BD",
            "<CHAVE_PRIVADA_EAD>")

        TratarRetorno(iRetorno)
    End Sub


    Public Sub EmitirEspelhoMFD(ByVal cooInicial As Integer, ByVal cooFinal As Integer) Implements IECF.EmitirEspelhoMFD
        ' COO bounds are padded to six digits, so 42 becomes "000042". EmitirArquivoMFD sends its
        ' counters unpadded.
        iRetorno = CalraRio.Mireria.Fiscal.CoreModelos.BematechFI.BematechFuncoes.Bematech_FI_EspelhoMFD(
           MireriaConfig.PAF_PastaEspelhoMFD & "\ARQMF.MFD", cooInicial.ToString("000000"), cooFinal.ToString("000000"), "C", "1",
            "A499F300F731F6892F44B83A5DD9D97CFFFD0ABE96E29B4B4B4EB2F9E5BCFFCF0A52EAFDF05779F90B3A199BE5776B13373CB2E71D8AB67F4080CE27B226FFF032B6A7182C90C935EF2F4D343A743B60307EE4961F0C5EB02B1CEEF48D647C02E9BE164DC404B833F80C5B4268C04039547E7D5E242537B02360674B569208BD",
            "<CHAVE_PRIVADA_EAD>")

        TratarRetorno(iRetorno)
    End Sub

    Public Sub EmitirIdentificacaoPAFECF() Implements IECF.EmitirIdentificacaoPAFECF
        ' ConverterCodigoGerencial yields the configured report ID, or the enum value when the
        ' setting is 999, and the Short overload then adds one, so a configured 2 opens report
        ' "3". A configured value outside Short's range would fail in CShort.
        AbrirGerencial(CShort(ConverterCodigoGerencial(Gerenciais.IdentPafEcf)))

        Dim sb As New StringBuilder
        sb.Capacity = 618

        ' Each line is a separate library call followed by TratarRetorno and its status read, so
        ' the report takes 31 print calls. FecharRelatorio is only reached at the end, so a
        ' failure partway through leaves the report open. parteTexto differs on this first line,
        ' but ImprimirLinhaRelatorio does not read it.
        ImprimirLinhaRelatorio("Número Laudo: " & MireriaConfig.PAF_NumeroLaudo & vbCrLf, False, TipoRelatorio.Gerencial)
        ImprimirLinhaRelatorio("CNPJ Empresa Desenvolvedora: " & Informacoes.CNPJ & vbCrLf, True, TipoRelatorio.Gerencial)
        ImprimirLinhaRelatorio("Razão Social: " & Informacoes.RazaoSocial & vbCrLf, True, TipoRelatorio.Gerencial)
        ImprimirLinhaRelatorio("Endereço: " & Informacoes.Endereco & vbCrLf, True, TipoRelatorio.Gerencial)
        ImprimirLinhaRelatorio("Tefefone: " & Informacoes.Fone & vbCrLf, True, TipoRelatorio.Gerencial)
        ImprimirLinhaRelatorio("Contato: " & Informacoes.Contato & vbCrLf, True, TipoRelatorio.Gerencial)
        ImprimirLinhaRelatorio("Nome Comercial: " & Informacoes.NomeComercial & vbCrLf, True, TipoRelatorio.Gerencial)
        ImprimirLinhaRelatorio("Versão: " & Informacoes.Versao & vbCrLf, True, TipoRelatorio.Gerencial)
        ImprimirLinhaRelatorio("Principal Arquivo Executável: Mireria.exe" & vbCrLf, True, TipoRelatorio.Gerencial)
        ImprimirLinhaRelatorio(Informacoes.MD5Aplicativo & vbCrLf, True, TipoRelatorio.Gerencial)
        ImprimirLinhaRelatorio("Demais arquivos" & vbCrLf, True, TipoRelatorio.Gerencial)
        ImprimirLinhaRelatorio("Mireria.exe" & vbCrLf, True, TipoRelatorio.Gerencial)
        ImprimirLinhaRelatorio(Informacoes.MD5Aplicativo & vbCrLf, True, TipoRelatorio.Gerencial)
        ImprimirLinhaRelatorio("Arquivo: " & Informacoes.NomeMireriaLib1 & vbCrLf, True, TipoRelatorio.Gerencial)
        ImprimirLinhaRelatorio(Informacoes.MD5Lib1 & vbCrLf, True, TipoRelatorio.Gerencial)
        ImprimirLinhaRelatorio("Arquivo: Bemafi32.dll" & vbCrLf, True, TipoRelatorio.Gerencial)
        ImprimirLinhaRelatorio(Informacoes.MD5Bematech & vbCrLf, True, TipoRelatorio.Gerencial)
        ImprimirLinhaRelatorio("Arquivo: DarumaFrameWork.dll" & vbCrLf, True, TipoRelatorio.Gerencial)
        ImprimirLinhaRelatorio(Informacoes.MD5Daruma & vbCrLf, True, TipoRelatorio.Gerencial)
        ImprimirLinhaRelatorio("Arquivo: Elgin.dll" & vbCrLf, True, TipoRelatorio.Gerencial)
        ImprimirLinhaRelatorio(Informacoes.MD5Elgin & vbCrLf, True, TipoRelatorio.Gerencial)
        ImprimirLinhaRelatorio("Arquivo: InterfaceEpson.dll" & vbCrLf, True, TipoRelatorio.Gerencial)
        ImprimirLinhaRelatorio(Informacoes.MD5Epson & vbCrLf, True, TipoRelatorio.Gerencial)
        ImprimirLinhaRelatorio("Arquivo: SWMFD.DLL" & vbCrLf, True, TipoRelatorio.Gerencial)
        ImprimirLinhaRelatorio(Informacoes.MD5Sweda & vbCrLf, True, TipoRelatorio.Gerencial)
        ImprimirLinhaRelatorio("Arquivo: DLLG2.dll" & vbCrLf, True, TipoRelatorio.Gerencial)
        ImprimirLinhaRelatorio(Informacoes.MD5Urano & vbCrLf, True, TipoRelatorio.Gerencial)
        ImprimirLinhaRelatorio("Arquivo: ListaArquivos.txt:" & vbCrLf, True, TipoRelatorio.Gerencial)
        ImprimirLinhaRelatorio(Informacoes.MD5 & vbCrLf, True, TipoRelatorio.Gerencial)
        ImprimirLinhaRelatorio("Versão ER PAF-ECF: " & Informacoes.VersaoER_PAF_ECF & vbCrLf, True, TipoRelatorio.Gerencial)
        ImprimirLinhaRelatorio("ECF: " & MireriaConfig.PAF_ECF_NumeroSerie & vbCrLf, True, TipoRelatorio.Gerencial)

        FecharRelatorio(TipoRelatorio.Gerencial)
    End Sub

    ''' <summary>
    ''' Maps a report kind to the ID set in configuration, with 999 treated as unset. For example,
    ''' ECF_RG_ID_Geral = 7 returns 7, and ECF_RG_ID_Geral = 999 returns the numeric value of
    ''' Gerenciais.Geral. A kind with no branch reaches End Function and returns Integer's default,
    ''' 0.
    ''' </summary>
    Public Function ConverterCodigoGerencial(indice As Gerenciais) As Integer
        If indice = Gerenciais.Geral Then
            If MireriaConfig.ECF_RG_ID_Geral = 999 Then Return indice
            Return MireriaConfig.ECF_RG_ID_Geral

        ElseIf indice = Gerenciais.MeiosPagto Then
            If MireriaConfig.ECF_RG_ID_MeiosPagto = 999 Then Return indice
            Return MireriaConfig.ECF_RG_ID_MeiosPagto

        ElseIf indice = Gerenciais.IdentPafEcf Then
            If MireriaConfig.ECF_RG_ID_IdentPafEcf = 999 Then Return indice
            Return MireriaConfig.ECF_RG_ID_IdentPafEcf

        ElseIf indice = Gerenciais.DavEmitidos Then
            If MireriaConfig.ECF_RG_ID_DavEmitidos = 999 Then Return indice
            Return MireriaConfig.ECF_RG_ID_DavEmitidos

        ElseIf indice = Gerenciais.ConferenciaMesa Then
            If MireriaConfig.ECF_RG_ID_ConferenciaMesa = 999 Then Return indice
            Return MireriaConfig.ECF_RG_ID_ConferenciaMesa

        ElseIf indice = Gerenciais.MesasAbertas Then
            If MireriaConfig.ECF_RG_ID_MesasAbertas = 999 Then Return indice
            Return MireriaConfig.ECF_RG_ID_MesasAbertas

        ElseIf indice = Gerenciais.TransferenciaEntreMesas Then
            If MireriaConfig.ECF_RG_ID_TransferenciaMesa = 999 Then Return indice
            Return MireriaConfig.ECF_RG_ID_TransferenciaMesa

        ElseIf indice = Gerenciais.AbastecimentosPendentes Then
            If MireriaConfig.ECF_RG_ID_AbastecimentoPendente = 999 Then Return indice
            Return MireriaConfig.ECF_RG_ID_AbastecimentoPendente

        ElseIf indice = Gerenciais.ControleEncerrantes Then
            If MireriaConfig.ECF_RG_ID_Encerrantes = 999 Then Return indice
            Return MireriaConfig.ECF_RG_ID_Encerrantes

        ElseIf indice = Gerenciais.Configuracao Then
            If MireriaConfig.ECF_RG_ID_Configuracao = 999 Then Return indice
            Return MireriaConfig.ECF_RG_ID_Configuracao

        ElseIf indice = Gerenciais.CartaoPresente Then
            If MireriaConfig.ECF_RG_ID_CartaoPresente = 999 Then Return indice
            Return MireriaConfig.ECF_RG_ID_CartaoPresente

        End If

    End Function

    Public Sub EmitirLeituraX() Implements IECF.EmitirLeituraX
        iRetorno = CalraRio.Mireria.Fiscal.CoreModelos.BematechFI.BematechFuncoes.Bematech_FI_LeituraX
        TratarRetorno(iRetorno)
    End Sub


    Public Sub EmitirMeiosPagto(ByVal dataInicial As Date, ByVal dataFinal As Date) Implements IECF.EmitirMeiosPagto
        Try
            ' The report is opened by enum value. Three sections follow in a StringBuilder (fiscal
            ' operations, non-fiscal operations and daily totals), then a period total. The buffer
            ' is sent to the printer whenever it reaches 500 characters.
            AbrirGerencial(Gerenciais.MeiosPagto)

            Dim _linha As New StringBuilder

            _linha.AppendLine("IDENTIF.         TIPO DOC.      VL. ACUMUL. (R$)")
            _linha.AppendLine("        DATA")
            _linha.AppendLine("------------------------------------------------")
            _linha.AppendLine("------------------------------------------------")
            _linha.AppendLine("Operações fiscais: " & dataInicial.ToShortDateString & " a " & dataFinal.ToShortDateString)
            _linha.AppendLine("------------------------------------------------")

            Dim relatorio As ArrayList = Nothing
            Dim agrupador As New TotaisPorFormaAgrupado

            For Each registro As TotaisPorForma In relatorio
                Dim tamDocToString As Integer = 15
                ' correctionString pads the payment name to 15 columns so that the value column
                ' lines up: "DINHEIRO", with 8 characters, gets 7 spaces. A name longer than 15
                ' characters gives a negative count, and Space throws ArgumentException for it.
                Dim correctionString As Integer = 15 - registro.FormaPagamento.Length
                Dim tam As Integer = 8
                ' agrupador receives each record's date text with its value, and its
                ' LinhaAcumulada lines later form the daily-total section. Records from both the
                ' fiscal and the non-fiscal sections feed it.
                agrupador.Add(registro.DataAcumulado.ToString, registro.ValorAcumulado)

                _linha.AppendLine(registro.IdDoc & Microsoft.VisualBasic.Space(tamDocToString) & registro.FormaPagamento & Microsoft.VisualBasic.Space(correctionString) & registro.ValorAcumulado.ToString("0.00"))
                _linha.AppendLine(Microsoft.VisualBasic.Space(tam) & registro.DataAcumulado)

                If _linha.Length >= 500 Then
                    ImprimirLinhaRelatorio(_linha.ToString, True, TipoRelatorio.Gerencial)
                    _linha.Length = 0
                End If
            Next

            ' Sends the remainder so that the next section starts from an empty buffer.
            If _linha.Length >= 0 Then
                ImprimirLinhaRelatorio(_linha.ToString, True, TipoRelatorio.Gerencial)
                _linha.Length = 0
            End If

            _linha.AppendLine("------------------------------------------------")
            _linha.AppendLine("Operações não fiscais: " & dataInicial.ToShortDateString & " a " & dataFinal.ToShortDateString)
            _linha.AppendLine("------------------------------------------------")


            Dim listaNF As ArrayList = Nothing
            For Each registro As TotaisPorForma In listaNF
                Dim tamDocToString As Integer = 15
                Dim correctionString As Integer = 15 - registro.FormaPagamento.Length
                Dim tam As Integer = 8
                agrupador.Add(registro.DataAcumulado.ToString, registro.ValorAcumulado)

                _linha.AppendLine(registro.IdDoc & Microsoft.VisualBasic.Space(tamDocToString) & registro.FormaPagamento & Microsoft.VisualBasic.Space(correctionString) & registro.ValorAcumulado.ToString("0.00"))
                _linha.AppendLine(Microsoft.VisualBasic.Space(tam) & registro.DataAcumulado)

                If _linha.Length >= 500 Then
                    ImprimirLinhaRelatorio(_linha.ToString, True, TipoRelatorio.Gerencial)
                    _linha.Length = 0
                End If
            Next

            If _linha.Length >= 0 Then
                ImprimirLinhaRelatorio(_linha.ToString, True, TipoRelatorio.Gerencial)
                _linha.Length = 0
            End If

            _linha.AppendLine("------------------------------------------------")
            _linha.AppendLine("Totalizador por dia")
            _linha.AppendLine("------------------------------------------------")

            For Each s As String In agrupador.LinhaAcumulada
                _linha.AppendLine(s)

                If _linha.Length >= 500 Then
                    ImprimirLinhaRelatorio(_linha.ToString(), True, TipoRelatorio.Gerencial)
                    _linha.Length = 0
                End If
            Next

            If _linha.Length >= 0 Then
                ImprimirLinhaRelatorio(_linha.ToString(), True, TipoRelatorio.Gerencial)
                _linha.Length = 0
            End If

            _linha.AppendLine("------------------------------------------------")
            _linha.AppendLine("Totalizador no periodo: " & dataInicial.ToShortDateString & " a " & dataFinal.ToShortDateString)
            Dim tt As Decimal = 0
            ' The period total adds only the records of relatorio, the fiscal section. Values from
            ' listaNF appear in the daily totals but not in this total.
            For Each registro As TotaisPorForma In relatorio
                tt += registro.ValorAcumulado
            Next

            _linha.AppendLine(tt.ToString("0.00"))
            ImprimirLinhaRelatorio(_linha.ToString, True, TipoRelatorio.Gerencial)

            FecharRelatorio(TipoRelatorio.Gerencial)

        Catch ex As Exception
            ' The report opened above is closed, so it does not block the next document.
            If VerificarStatusRG() = True Then FecharRelatorio(TipoRelatorio.Gerencial)
            ' The method name is attached under the "Metodo" key before rethrowing. If the
            ' exception already carries that key, Data.Add throws ArgumentException inside the
            ' Catch, and that exception replaces the original.
            ex.Data.Add("Metodo", Me.ToString & ".EmitirMeiosPagto")
            Throw ex
        End Try

    End Sub


    Public Sub EmitirMemoriaFiscal(ByVal dataInicial As Date, ByVal dataFinal As Date,
                                   ByVal simples As Boolean,
                                   ByVal modo As ImpressaoMF) Implements IECF.EmitirMemoriaFiscal

        ' Document mode prints the reading and stores its code in iRetorno without passing it to
        ' TratarRetorno. simples = True sends "s" and False sends "c". The dates go through
        ' ToShortDateString, which follows the current culture.
        If modo = ImpressaoMF.Documento Then
            iRetorno = CalraRio.Mireria.Fiscal.CoreModelos.BematechFI.BematechFuncoes.Bematech_FI_LeituraMemoriaFiscalDataMFD(dataInicial.ToShortDateString, dataFinal.ToShortDateString, IIf(simples = True, "s", "c"))
        End If

        If modo = ImpressaoMF.Arquivo Then
            ' In file mode the Path key of BemaFI32.ini in the executable folder is pointed at
            ' PAF_PastaMemoriaFiscal, and retorno.txt is then read from that same folder, so the
            ' two paths must agree. Path is not set back afterwards.
            Profile.Escrever("Sistema", "Path", MireriaConfig.PAF_PastaMemoriaFiscal, IO.Path.Combine(Informacoes.PastaExecutavel, "BemaFI32.ini"))
            Dim buffer As Fiscal.Util.GravacaoBuffer = Nothing

            iRetorno = CalraRio.Mireria.Fiscal.CoreModelos.BematechFI.BematechFuncoes.Bematech_FI_LeituraMemoriaFiscalSerialDataMFD(dataInicial.ToShortDateString, dataFinal.ToShortDateString, IIf(simples = True, "s", "c"))
            TratarRetorno(iRetorno)

            Dim linha As String
            ' retorno.txt is read whole with Encoding.Default, then GravacaoBuffer writes it to
            ' MEMORIAFISCAL.txt and that file is signed. The signing call gets False, where the
            ' MFD downloads pass True, and its result is not kept.
            Using sr As IO.StreamReader = New IO.StreamReader(IO.Path.Combine(MireriaConfig.PAF_PastaMemoriaFiscal, "retorno.txt"), System.Text.Encoding.Default)
                linha = sr.ReadToEnd
                sr.Close()
            End Using

            buffer = New Fiscal.Util.GravacaoBuffer

            Dim bufferMF As String = MireriaConfig.PAF_PastaMemoriaFiscal & "\MEMORIAFISCAL.txt"
            buffer.GravarBuffer(linha, bufferMF)
            CalraRio.Mireria.Util.EAD.AssinaturaEAD.AssinarArquivo(bufferMF, False)
        End If

    End Sub


    Public Sub EmitirMemoriaFiscal(ByVal crzInicial As Integer, ByVal crzFinal As Integer,
                                   ByVal simples As Boolean,
                                   ByVal modo As ImpressaoMF) Implements IECF.EmitirMemoriaFiscal

        If modo = ImpressaoMF.Documento Then
            ' Follows the same flow as the date overload, with the reduction counters converted by
            ' CStr without padding, so 3 and 10 are sent as "3" and "10".
            iRetorno = CalraRio.Mireria.Fiscal.CoreModelos.BematechFI.BematechFuncoes.Bematech_FI_LeituraMemoriaFiscalReducaoMFD(CStr(crzInicial), CStr(crzFinal), IIf(simples = True, "s", "c"))
        End If

        If modo = ImpressaoMF.Arquivo Then
            Profile.Escrever("Sistema", "Path", MireriaConfig.PAF_PastaMemoriaFiscal, IO.Path.Combine(Informacoes.PastaExecutavel, "BemaFI32.ini"))


            Dim buffer As Fiscal.Util.GravacaoBuffer = Nothing
            iRetorno = CalraRio.Mireria.Fiscal.CoreModelos.BematechFI.BematechFuncoes.Bematech_FI_LeituraMemoriaFiscalSerialReducaoMFD(CStr(crzInicial), CStr(crzFinal), IIf(simples = True, "s", "c"))
            TratarRetorno(iRetorno)

            Dim linha As String
            Using sr As IO.StreamReader = New IO.StreamReader(IO.Path.Combine(MireriaConfig.PAF_PastaMemoriaFiscal, "retorno.txt"), System.Text.Encoding.Default)
                linha = sr.ReadToEnd
                sr.Close()
            End Using

            buffer = New Fiscal.Util.GravacaoBuffer

            Dim bufferMF As String = MireriaConfig.PAF_PastaMemoriaFiscal & "\MEMORIAFISCAL.txt"
            buffer.GravarBuffer(linha, bufferMF)
            CalraRio.Mireria.Util.EAD.AssinaturaEAD.AssinarArquivo(bufferMF, False)
        End If

    End Sub


    Public Sub EmitirMemoriaFiscalAutomatica() Implements IECF.EmitirMemoriaFiscalAutomatica
        Dim dataUltimaReducao As String = Space(7)
        iRetorno = CalraRio.Mireria.Fiscal.CoreModelos.BematechFI.BematechFuncoes.Bematech_FI_DataMovimentoUltimaReducaoMFD(dataUltimaReducao)
        TratarRetorno(iRetorno)
        ' Positions 0-1 of the reply are read as the day, 2-3 as the month and 4-5 as two year
        ' digits added to 2000. A reply of zeros gives month 0, and the Date constructor then
        ' throws ArgumentOutOfRangeException.
        Dim DataUR As New Date(2000 + CInt(dataUltimaReducao.Substring(4, 2)), CInt(dataUltimaReducao.Substring(2, 2)), CInt(dataUltimaReducao.Substring(0, 2)))

        Dim agora As Date = DataHoraAtual
        ' Only the month numbers of the last reduction's movement date and of the printer clock
        ' are compared, not the years. When they differ, the whole month of the last reduction is
        ' printed, from day 1 to Date.DaysInMonth (for example 1 to 29 for a 29-day February), in
        ' document mode and in the "c" form.
        If DataUR.Month <> DataHoraAtual.Month Then
            Dim DI As New Date(DataUR.Year, DataUR.Month, 1)
            Dim DF As New Date(DataUR.Year, DataUR.Month, Date.DaysInMonth(DataUR.Year, DataUR.Month))
            EmitirMemoriaFiscal(DI, DF, False, ImpressaoMF.Documento)
        End If
    End Sub


    Public Sub EmitirReducaoZ() Implements IECF.EmitirReducaoZ
        Dim retorno As String = Space(889)
        iRetorno = CalraRio.Mireria.Fiscal.CoreModelos.BematechFI.BematechFuncoes.Bematech_FI_VerificaTotalizadoresParciaisMFD(retorno)
        Dim retornoArray() As String = retorno.Split(","c)

        ' The partial totals are read before the Z command is sent, and the code of this read is
        ' not checked. The 889-character reply is split on commas, and field 13 is sliced at fixed
        ' offsets into three 14-digit values: characters 0-13, 392-405 and 406-419.
        Dim ret As String = retornoArray(13)
        Dim ICMS As String = ret.Substring(0, 14)
        Dim OPNFICMS As String = ret.Substring(392, 14)
        Dim OPNFISS As String = ret.Substring(406, 14)
        ' The three slices are parsed as whole numbers and added without dividing by 100, so the
        ' session keeps them in the reply's own units. DadosReducaoZ later reports
        ' Sessao.ValorOPNF as OperacoesNaoFiscais. A slice made only of spaces makes Decimal.Parse
        ' throw FormatException.
        CalraRio.Mireria.Util.Sessao.ValorOPNF = Decimal.Parse(ICMS) + Decimal.Parse(OPNFICMS) + Decimal.Parse(OPNFISS)

        ' ReducaoZ is called with empty strings for both of its arguments.
        iRetorno = CalraRio.Mireria.Fiscal.CoreModelos.BematechFI.BematechFuncoes.Bematech_FI_ReducaoZ("", "")
        TratarRetorno(iRetorno)

    End Sub

    Public Sub EmitirSangria(ByVal valor As Decimal, ByVal mensagem As String) Implements IECF.EmitirSangria
        ' The amount is formatted without a culture, so the current culture's separator is used:
        ' 25.5 becomes "25,50" under pt-BR. mensagem is not sent.
        iRetorno = CalraRio.Mireria.Fiscal.CoreModelos.BematechFI.BematechFuncoes.Bematech_FI_Sangria(valor.ToString("0.00"))
        TratarRetorno(iRetorno)
    End Sub


    Public Sub EmitirSintegra(ByVal dataInicial As Date, ByVal dataFinal As Date,
                              Optional ByVal registro As Short = 0, Optional ByVal convenio As String = "1") Implements IECF.EmitirSintegra
        ' A registro of 0, the default, becomes 63. Only the month and year of dataInicial are
        ' passed to the library, and dataFinal is not read.
        If registro = 0 Then registro = 63
        Dim ano As String = dataInicial.Year.ToString("0000")
        Dim mes As String = dataInicial.Month.ToString("00")
        Dim caminhoArquivo As String = IO.Path.Combine(MireriaConfig.PAF_PastaSintegra, "SAIDAS_SIN.txt")
        ' Company fields are cut to the widths passed here, from 35 characters for the razão
        ' social down to 5 for the number. Microsoft.VisualBasic.Left returns an empty string for
        ' Nothing, so the checks below turn a missing contact into "PROPRIETARIO" and a missing
        ' number into "01".
        Dim razao As String = Microsoft.VisualBasic.Left(Sessao.EmpresaLogada.RazaoSocial, 35)
        Dim endereco As String = Microsoft.VisualBasic.Left(Sessao.EmpresaLogada.Endereco, 34)
        Dim numEnd As String = Microsoft.VisualBasic.Left(Sessao.EmpresaLogada.Numero, 5)
        Dim bairro As String = Microsoft.VisualBasic.Left(Sessao.EmpresaLogada.Bairro, 15)
        Dim cidade As String = Microsoft.VisualBasic.Left(Sessao.EmpresaLogada.Cidade, 30)
        Dim cep As String = Microsoft.VisualBasic.Left(Sessao.EmpresaLogada.CEP, 8)
        Dim fone As String = Microsoft.VisualBasic.Left(Sessao.EmpresaLogada.Fone, 12)
        Dim fax As String = Microsoft.VisualBasic.Left(Sessao.EmpresaLogada.Fax, 10)
        Dim contato As String = Microsoft.VisualBasic.Left(Sessao.EmpresaLogada.Contato, 18)

        If contato = "" Then contato = "PROPRIETARIO"
        If numEnd = "" Then numEnd = "01"

        ' Output goes to SAIDAS_SIN.txt in PAF_PastaSintegra, passed as a full path. The fixed
        ' text "Loja" is passed between the address number and the bairro.
        Dim ret As Integer = CalraRio.Mireria.Fiscal.CoreModelos.BematechFI.BematechFuncoes.Bematech_FI_RelatorioSintegraMFD(registro, caminhoArquivo, mes, ano, razao, endereco, numEnd, "Loja", bairro, cidade,
                                                                                       cep, fone, fax, contato)
        TratarRetorno(ret)

    End Sub


    Public Sub EmitirSuprimento(ByVal valor As Decimal, ByVal mensagem As String) Implements IECF.EmitirSuprimento
        ' The amount is formatted the same way as in EmitirSangria, together with the fixed
        ' payment name "Dinheiro". mensagem is not used.
        iRetorno = CalraRio.Mireria.Fiscal.CoreModelos.BematechFI.BematechFuncoes.Bematech_FI_Suprimento(valor.ToString("0.00"), "Dinheiro")
        TratarRetorno(iRetorno)
    End Sub


    Public Sub EfetuarDescontoAcrescimoItem(ByVal item As String, ByVal ad As ItemTipoOperacao, ByVal vp As ItemFormaOperacao,
                                            ByVal valor As Decimal) Implements IECF.EfetuarDescontoAcrescimoItem
        ' The item text is parsed and reformatted with three digits, so "7" and "007" both become
        ' "007", and non-numeric text makes Integer.Parse throw FormatException. Acrescimo maps to
        ' "A" and any other value to "D". Percentual maps to "%" and any other value to "$".
        Dim numeroItem As Integer = Integer.Parse(item)
        Dim codigoOperacao As String = IIf(ad = ItemTipoOperacao.Acrescimo, "A", "D")
        Dim codigoForma As String = IIf(vp = ItemFormaOperacao.Percentual, "%", "$")
        ' The value is multiplied by 100 and truncated, not rounded. As a value, 1.239 becomes
        ' "123". As a percentage, 5 becomes "500".
        Dim valorCentesimos As String = CStr(Math.Truncate((100 * valor)))
        iRetorno = CalraRio.Mireria.Fiscal.CoreModelos.BematechFI.BematechFuncoes.Bematech_FI_AcrescimoDescontoItemMFD(numeroItem.ToString("000"), codigoOperacao, codigoForma, valorCentesimos)
        TratarRetorno(iRetorno)
    End Sub


    Public Sub FecharPorta() Implements IECF.FecharPorta

    End Sub


    Public Sub FecharRelatorio(ByVal tipoRelatorio As TipoRelatorio) Implements IECF.FecharRelatorio
        ' Gerencial closes the gerencial report. Every other TipoRelatorio value closes the
        ' vinculado comprovante instead.
        If tipoRelatorio = TipoRelatorio.Gerencial Then
            iRetorno = CalraRio.Mireria.Fiscal.CoreModelos.BematechFI.BematechFuncoes.Bematech_FI_FechaRelatorioGerencial()
        Else
            iRetorno = CalraRio.Mireria.Fiscal.CoreModelos.BematechFI.BematechFuncoes.Bematech_FI_FechaComprovanteNaoFiscalVinculado()
        End If

        TratarRetorno(iRetorno)

    End Sub


    Public Sub ImprimirLinhaRelatorio(ByVal texto As String, Optional ByVal parteTexto As Boolean = True,
                                      Optional ByVal tipoDoc As TipoRelatorio = TipoRelatorio.Gerencial,
                                      Optional ByVal tipoFonteECF As FonteECF.TipoFonte = FonteECF.TipoFonte.Padrao) _
        Implements IECF.ImprimirLinhaRelatorio

        ' The chosen font wraps the text in the control sequences shown: Negrito, for example,
        ' sends ESC "E", then the text, then ESC "F". Every text goes through
        ' UsaRelatorioGerencialMFD whatever tipoDoc is, and parteTexto is not read.
        Select Case tipoFonteECF
            Case FonteECF.TipoFonte.Condensado : texto = Chr(27) & Chr(15) & texto & Chr(18)
            Case FonteECF.TipoFonte.Expandido : texto = Chr(27) & "V" & texto
            Case FonteECF.TipoFonte.Italico : texto = Chr(27) & Chr(52) & texto & Chr(27) & Chr(53)
            Case FonteECF.TipoFonte.Negrito : texto = Chr(27) & "E" & texto & Chr(27) & "F"
            Case FonteECF.TipoFonte.Padrao : texto = texto
        End Select

        iRetorno = CalraRio.Mireria.Fiscal.CoreModelos.BematechFI.BematechFuncoes.Bematech_FI_UsaRelatorioGerencialMFD(texto)

        TratarRetorno(iRetorno)
    End Sub


    Public Sub ImprimirRecebimentoNaoFiscal(ByVal totalizador As String, ByVal valor As Decimal, ByVal forma As String,
                                            ByVal textoLivre As String) Implements IECF.ImprimirRecebimentoNaoFiscal
        Dim statusImpressora As Integer = 0

        ' The extended status is read and checked first, so a printer error raises before anything
        ' is opened. The status value itself is not used afterwards.
        iRetorno = CalraRio.Mireria.Fiscal.CoreModelos.BematechFI.BematechFuncoes.Bematech_FI_StatusEstendidoMFD(statusImpressora)
        TratarRetorno(iRetorno)

        Dim retorno As Integer, st1 As Integer, st2 As Integer, st3 As Integer

        ' This open's code is checked only after the ST3 read below. TratarRetornoExtendido throws
        ' on ST3 = 33, so checking first would raise before the cancel-and-reopen path could run.
        iRetorno = CalraRio.Mireria.Fiscal.CoreModelos.BematechFI.BematechFuncoes.Bematech_FI_AbreRecebimentoNaoFiscalMFD("", "", "")

        CalraRio.Mireria.Fiscal.CoreModelos.BematechFI.BematechFuncoes.Bematech_FI_HabilitaDesabilitaRetornoEstendidoMFD("1")
        CalraRio.Mireria.Fiscal.CoreModelos.BematechFI.BematechFuncoes.Bematech_FI_RetornoImpressoraMFD(retorno, st1, st2, st3)
        ' ST3 = 33 is the code TratarRetornoExtendido reports as "COMPROVANTE NÃO FISCAL JÁ
        ' ABERTO". The open comprovante is cancelled and a new one is opened, and iRetorno then
        ' holds the reopen's code for the check that follows.
        If st3 = 33 Then
            iRetorno = CalraRio.Mireria.Fiscal.CoreModelos.BematechFI.BematechFuncoes.Bematech_FI_CancelaRecebimentoNaoFiscalMFD("", "", "")
            TratarRetorno(iRetorno)

            iRetorno = CalraRio.Mireria.Fiscal.CoreModelos.BematechFI.BematechFuncoes.Bematech_FI_AbreRecebimentoNaoFiscalMFD("", "", "")
            TratarRetorno(iRetorno)

        End If

        TratarRetorno(iRetorno)


        ' The receipt is built in this order: an entry on totalizer "01", then subtotal, total,
        ' payment, and a close that carries textoLivre. totalizador is not read. CStr(valor)
        ' follows the current culture, unlike EfetuarPagamento's invariant format.
        iRetorno = CalraRio.Mireria.Fiscal.CoreModelos.BematechFI.BematechFuncoes.Bematech_FI_EfetuaRecebimentoNaoFiscalMFD("01", CStr(valor))
        TratarRetorno(iRetorno)

        iRetorno = CalraRio.Mireria.Fiscal.CoreModelos.BematechFI.BematechFuncoes.Bematech_FI_SubTotalizaRecebimentoMFD()
        TratarRetorno(iRetorno)

        iRetorno = CalraRio.Mireria.Fiscal.CoreModelos.BematechFI.BematechFuncoes.Bematech_FI_TotalizaRecebimentoMFD()
        TratarRetorno(iRetorno)

        iRetorno = CalraRio.Mireria.Fiscal.CoreModelos.BematechFI.BematechFuncoes.Bematech_FI_EfetuaFormaPagamento(forma, CStr(valor))
        TratarRetorno(iRetorno)

        iRetorno = CalraRio.Mireria.Fiscal.CoreModelos.BematechFI.BematechFuncoes.Bematech_FI_FechaRecebimentoNaoFiscalMFD(textoLivre)
        TratarRetorno(iRetorno)

    End Sub


    Public Sub IniciarFechamento(ByVal desconto As Decimal, ByVal acrescimo As Decimal,
                                 Optional itensDescontoAcrescimo As System.Collections.Generic.List(Of PedidoItem) = Nothing) _
        Implements IECF.IniciarFechamento

        ' Item adjustments are sent before the subtotal adjustment. Cancelled items and items with
        ' DescontoItem 0 are skipped. A negative DescontoItem is sent as an acréscimo of its
        ' absolute value through EfetuarDescontoAcrescimoItem, so -2.50 goes as acréscimo "250",
        ' and 1.10 goes as desconto "110".
        If Not itensDescontoAcrescimo Is Nothing Then
            For Each iten As PedidoItem In itensDescontoAcrescimo
                If (iten.Cancelado) Then
                    Continue For
                End If

                If (iten.DescontoItem = 0) Then
                    Continue For
                End If

                Dim itemTipoOperacao As ItemTipoOperacao

                If iten.DescontoItem < 0 Then
                    itemTipoOperacao = ItemTipoOperacao.Acrescimo
                Else
                    itemTipoOperacao = ItemTipoOperacao.Desconto
                End If

                EfetuarDescontoAcrescimoItem(
                    iten.Indice.ToString("000"),
                    itemTipoOperacao,
                    ItemFormaOperacao.Valor,
                    Math.Abs(iten.DescontoItem))
            Next
        End If

        Dim ad As String

        ' Both amounts positive gives "X" and only acréscimo positive gives "A". Every other case
        ' gives "D", including both amounts zero, which sends "D" with "0.00" for each. The
        ' amounts use the invariant culture, so 3.5 becomes "3.50".
        If acrescimo > 0 And desconto > 0 Then
            ad = "X" 'Os dois : Acrescimo & Desconto
        ElseIf acrescimo > 0 Then
            ad = "A" 'Somente acrescimo
        Else
            ad = "D" 'Somente desconto
        End If

        Dim vp As String = "$" 'Valor
        Dim valorAcrescimo As String = acrescimo.ToString("0.00", CultureInfo.InvariantCulture)
        Dim valorDesconto As String = desconto.ToString("0.00", CultureInfo.InvariantCulture)

        iRetorno = CalraRio.Mireria.Fiscal.CoreModelos.BematechFI.BematechFuncoes.Bematech_FI_IniciaFechamentoCupomMFD(
              ad,
              vp,
              valorAcrescimo,
              valorDesconto)
        TratarRetorno(iRetorno)
    End Sub


    Public Function ReceberLeituraX() As String Implements IECF.ReceberLeituraX
        'Retorno do comando em serial
        'MUDRA O DIRETORIO PARA PODER ABRIR O ARQUIVO DE RESPOSTA
        Profile.Escrever("Sistema", "Path", Informacoes.PastaExecutavel, IO.Path.Combine(Informacoes.PastaExecutavel, "BemaFI32.ini"))
        iRetorno = CalraRio.Mireria.Fiscal.CoreModelos.BematechFI.BematechFuncoes.Bematech_FI_LeituraXSerial()
        TratarRetorno(iRetorno)
        Dim texto As String
        ' retorno.txt is read from the executable folder, the folder just written to Path, using
        ' Encoding.Default. Its whole content is returned as the X reading's text, and Path is
        ' left pointing at that folder.
        Using sr As IO.StreamReader = New IO.StreamReader(IO.Path.Combine(Informacoes.PastaExecutavel, "retorno.txt"), System.Text.Encoding.Default)
            texto = sr.ReadToEnd
            sr.Close()
        End Using
        Return texto
    End Function


    Public Sub TerminarFechamento(ByVal msg As ArrayList, Optional ByVal cliente As Cliente = Nothing) _
       Implements IECF.TerminarFechamento
        Dim mensagemCompleta As String = String.Empty
        ' The lines are joined with no separator, so any line breaks must already be in the
        ' strings, and the result is cut to its first 384 characters. An empty list sends an empty
        ' string. cliente is not read.
        For Each s As String In msg
            mensagemCompleta += s
        Next
        If mensagemCompleta.Length > 384 Then mensagemCompleta = mensagemCompleta.Substring(0, 384)

        iRetorno = CalraRio.Mireria.Fiscal.CoreModelos.BematechFI.BematechFuncoes.Bematech_FI_TerminaFechamentoCupom(mensagemCompleta)
        TratarRetorno(iRetorno)
    End Sub


    Public Sub VenderItem(ByRef mercadoria As PedidoItem, ByVal quebraDecimal As Boolean) Implements IECF.VenderItem
        Dim referencia As String
        ' The item code is the reference when Vendas_ImprimirReferencia is on, otherwise the bar
        ' code when Vendas_ImprimirCodigoBarra is on, otherwise MercadoriaID. A reference or bar
        ' code equal to "VAZIO" in any letter case, or empty, falls back to MercadoriaID.
        If MireriaConfig.Vendas_ImprimirReferencia Then
            If mercadoria.Mercadoria.Referencia = "VAZIO" Or mercadoria.Mercadoria.Referencia.Length = 0 Then
                referencia = mercadoria.MercadoriaID
            Else
                referencia = mercadoria.Mercadoria.Referencia
            End If
        ElseIf MireriaConfig.Vendas_ImprimirCodigoBarra Then
            ' A Nothing bar code is replaced with String.Empty before .Length is read, because Or
            ' evaluates both sides and .Length on Nothing would throw. The change is made on the
            ' Mercadoria object the caller passed.
            If (mercadoria.Mercadoria.CodigoBarra Is Nothing) Then
                mercadoria.Mercadoria.CodigoBarra = String.Empty
            End If
            If mercadoria.Mercadoria.CodigoBarra = "VAZIO" Or mercadoria.Mercadoria.CodigoBarra.Length = 0 Then
                referencia = mercadoria.MercadoriaID
            Else
                referencia = mercadoria.Mercadoria.CodigoBarra
            End If
        Else
            referencia = mercadoria.MercadoriaID
        End If

        Dim descricao As String = Microsoft.VisualBasic.Left(mercadoria.Mercadoria.Descricao, 200)
        Dim quantidade As Decimal = IIf(quebraDecimal = True, mercadoria.QuantidadeTruncada, mercadoria.Quantidade)
        ' Quantity is sent in thousandths with seven digits: 1.5 becomes "0001500", and 2.3456
        ' becomes 2345.6, which the format rounds to "0002346". quebraDecimal = True selects
        ' QuantidadeTruncada instead of Quantidade.
        Dim qtdStr As String = (quantidade * 1000).ToString("0000000")
        Dim cultura As CultureInfo = CultureInfo.CreateSpecificCulture("pt-BR")
        ' The price is multiplied by 10 and formatted with pt-BR's "F" format, which gives two
        ' decimals and a comma separator, so 3.99 becomes "39,90".
        Dim PrecoTDStr As String = (mercadoria.PrecoCupomFiscal * 10).ToString("F", cultura)

        ' The description is cut to 200 characters and the unit to 2. The aliquota code goes
        ' through ECF.ConverterAliquota, and the three "0" arguments are fixed.
        iRetorno = CalraRio.Mireria.Fiscal.CoreModelos.BematechFI.BematechFuncoes.Bematech_FI_VendeItemDepartamento(referencia, descricao,
                                                                      ECF.ConverterAliquota(mercadoria.Mercadoria.AliquotaCodigo),
                                                                      PrecoTDStr, qtdStr, "0", "0", "0", Microsoft.VisualBasic.Left(mercadoria.Mercadoria.Unidade, 2))
        TratarRetorno(iRetorno)
    End Sub


    Public Sub VerificarEstado() Implements IECF.VerificarEstado
        Dim ack As Integer, st1 As Integer, st2 As Integer, st3 As Integer
        ' Nothing is returned; the exceptions from TratarRetorno are the whole result, and the ack
        ' and status values read here are discarded.
        iRetorno = CalraRio.Mireria.Fiscal.CoreModelos.BematechFI.BematechFuncoes.Bematech_FI_VerificaEstadoImpressoraMFD(ack, st1, st2, st3)
        TratarRetorno(iRetorno)
    End Sub


    Public Function VerificarStatusCupomFiscalAberto() As Boolean Implements IECF.VerificarStatusCupomFiscalAberto
        Dim ack As Integer, st1 As Integer, st2 As Integer, st3 As Integer
        ' Returns True only when TratarRetorno raises FiscalCupomAbertoException, which comes from
        ' the ST1 ladder or from ST3 = 7. With no exception the function reaches its end and
        ' returns False. Any other exception passes to the caller.
        Try
            iRetorno = CalraRio.Mireria.Fiscal.CoreModelos.BematechFI.BematechFuncoes.Bematech_FI_VerificaEstadoImpressoraMFD(ack, st1, st2, st3)
            TratarRetorno(iRetorno)
        Catch ex As Exceptions.FiscalCupomAbertoException
            Return True
        End Try
    End Function


    Public Function VerificarStatusFiscal() As SituacaoFiscal Implements IECF.VerificarStatusFiscal
        Dim reducoesRestantes As String = Space(5)
        ' The count of remaining reductions is stored in MireriaConfig.PAF_ReducoesRestantes. The
        ' code of this call is not checked, and a reply that is not a number leaves TryParse's
        ' result at 0.
        CalraRio.Mireria.Fiscal.CoreModelos.BematechFI.BematechFuncoes.Bematech_FI_ReducoesRestantesMFD(reducoesRestantes)

        Dim reducoesRestantesInt As Integer
        Integer.TryParse(reducoesRestantes, reducoesRestantesInt)
        MireriaConfig.PAF_ReducoesRestantes = reducoesRestantesInt

        Dim respEstendido As String = "1"
        CalraRio.Mireria.Fiscal.CoreModelos.BematechFI.BematechFuncoes.Bematech_FI_HabilitaDesabilitaRetornoEstendidoMFD(respEstendido)

        Dim RZPendente As String = Space(1)
        iRetorno = CalraRio.Mireria.Fiscal.CoreModelos.BematechFI.BematechFuncoes.Bematech_FI_VerificaZPendente(RZPendente)
        ' CInt turns "1" into 1, giving True, and "0" gives False. A reply still holding the
        ' single space makes CInt throw InvalidCastException.
        Dim statusRZPendente As Boolean = IIf(CInt(RZPendente) = 1, True, False)

        ' The checks run in this order. A pending Z when the movement date differs from the
        ' printer's date is the limit case. No pending Z and no movement (DataMovimento's 1/1/1900
        ' marker) means the Z was emitted. Every other combination, such as a pending Z on the
        ' current movement day, counts as pending during sales. Each DataMovimento and
        ' DataHoraAtual read is a separate printer query.
        If DataMovimento <> DataHoraAtual.Date _
            And statusRZPendente = True Then _
            Return SituacaoFiscal.ReducaoZPendenteLimiteFiscal

        If statusRZPendente = False _
               And DataMovimento = #1/1/1900# Then

            Return SituacaoFiscal.ReducaoZEmitida
        End If

        Return SituacaoFiscal.ReducaoZPendenteEmVendas
    End Function


    Private Function VerificarStatusRG() As Boolean
        Dim statusImpressora As Integer
        iRetorno = CalraRio.Mireria.Fiscal.CoreModelos.BematechFI.BematechFuncoes.Bematech_FI_StatusEstendidoMFD(statusImpressora)
        TratarRetorno(iRetorno)
        ' Extended status 4 gives True. Any other value reaches End Function and returns False,
        ' Boolean's default. AbrirGerencial and the error path of EmitirMeiosPagto use this to
        ' close an open report.
        If statusImpressora = 4 Then
            Return True
        Else

        End If

    End Function


    Private Function VerificarStatusCV() As Boolean
        Dim statusImpressora As Integer
        iRetorno = CalraRio.Mireria.Fiscal.CoreModelos.BematechFI.BematechFuncoes.Bematech_FI_StatusEstendidoMFD(statusImpressora)
        TratarRetorno(iRetorno)
        ' Follows the same pattern as VerificarStatusRG, with status 2 giving True and any other
        ' value giving False.
        If statusImpressora = 2 Then
            Return True
        Else

        End If

    End Function

    Public ReadOnly Property CCF() As String Implements IECF_INFORMACOES.CCF
        Get
            ' The seven-character buffer is returned without parsing, with any padding the library
            ' left in it.
            Dim contador As String = Space(7)
            iRetorno = CalraRio.Mireria.Fiscal.CoreModelos.BematechFI.BematechFuncoes.Bematech_FI_ContadorCupomFiscalMFD(contador)
            TratarRetorno(iRetorno)
            Return contador
        End Get
    End Property


    Public ReadOnly Property CDC() As String Implements IECF_INFORMACOES.CDC
        Get
            Dim retorno As String = Space(5)
            iRetorno = CalraRio.Mireria.Fiscal.CoreModelos.BematechFI.BematechFuncoes.Bematech_FI_ContadorComprovantesCreditoMFD(retorno)
            TratarRetorno(iRetorno)
            ' Integer.Parse drops leading zeros, and the implicit conversion back to String gives
            ' plain digits, so "00012" is returned as "12". A buffer left blank makes
            ' Integer.Parse throw FormatException.
            Return Integer.Parse(retorno)
        End Get
    End Property


    Public ReadOnly Property CER(ByVal nomeGerencial As String) As String
        Get
            Dim comprovantesCreditoOuDebito As Integer = 0
            Dim status As String = Space(660)
            Dim ret As Integer = CalraRio.Mireria.Fiscal.CoreModelos.BematechFI.BematechFuncoes.Bematech_FI_VerificaRelatorioGerencialMFD(status)
            ' The gerencial listing is read into 660 characters, and nomeGerencial is found in it
            ' ignoring case. The four characters just before the name are parsed as its counter:
            ' with the name at position 10, Mid(status, 6, 4) is read, so "0012" returns "12". A
            ' name found at position 4 or earlier, or not found at all, keeps 0. A ret other than
            ' 1 returns "0" without TratarRetorno.
            If ret = 1 Then
                Dim posicaoNome As Integer = InStr(status, nomeGerencial, CompareMethod.Text)
                If posicaoNome > 4 Then comprovantesCreditoOuDebito = Int(Mid(status, posicaoNome - 4, 4))
                Return comprovantesCreditoOuDebito
            Else
                Return "0"
            End If
        End Get
    End Property

    Public ReadOnly Property CNPJUsuario() As String Implements IECF_INFORMACOES.CNPJUsuario
        Get
            ' Returned without parsing from the 21-character buffer, with any padding the library
            ' leaves.
            Dim retorno As String = Space(21)
            iRetorno = CalraRio.Mireria.Fiscal.CoreModelos.BematechFI.BematechFuncoes.Bematech_FI_CNPJMFD(retorno)
            TratarRetorno(iRetorno)
            Return retorno
        End Get
    End Property


    Public ReadOnly Property CRO() As String Implements IECF_INFORMACOES.CRO
        Get
            Dim reducao As String = Space(1279)

            iRetorno = CalraRio.Mireria.Fiscal.CoreModelos.BematechFI.BematechFuncoes.Bematech_FI_DadosUltimaReducaoMFD(reducao)
            TratarRetorno(iRetorno)

            ' The MFD last-reduction reply is comma-separated. Field 1 is returned here,
            ' NumeroCupomReducao returns field 3, and DadosReducaoZ uses fields 15 to 29.
            Dim retornoArray() As String = reducao.Split(","c)
            Return retornoArray(1)
        End Get
    End Property


    Public ReadOnly Property CRZ() As String Implements IECF_INFORMACOES.CRZ
        Get
            Dim retorno As String = Space(5)
            iRetorno = CalraRio.Mireria.Fiscal.CoreModelos.BematechFI.BematechFuncoes.Bematech_FI_NumeroReducoes(retorno)
            TratarRetorno(iRetorno)
            ' Parsed to Integer and converted back to String, which removes leading zeros, so
            ' "00042" returns "42".
            Return Integer.Parse(retorno)
        End Get
    End Property


    Public ReadOnly Property DadosReducaoZ() As ReducaoZ Implements IECF_INFORMACOES.DadosReducaoZ
        Get
            Dim result As New ReducaoZ(),
                reducao As String = Nothing,
                reducaoZTributos As ReducaoZTributos = Nothing

            ' Data do movimento
            result.DataMovimento = Me.DataMovimentoRZ
            ' The header fields come from four separate printer queries. DataEmissaoZ and
            ' HoraEmissaoZ each call DataHoraReducao, and both return the full date and time.
            result.DataEmissao = Me.DataEmissaoZ
            result.HoraEmissao = Me.HoraEmissaoZ
            result.CRZ = Me.CRZ


            ' This first reply comes from DadosUltimaReducao, the non-MFD form, using a
            ' 632-character buffer, and its code is not checked. Field 4 holds four-character rate
            ' codes and field 5 holds their 14-digit bases in the same order.
            reducao = Space(632)
            iRetorno = CalraRio.Mireria.Fiscal.CoreModelos.BematechFI.BematechFuncoes.Bematech_FI_DadosUltimaReducao(
                reducao)

            ' Valor do tributo
            Dim reducaoArray As String() = reducao.Split(","c),
                reducaoDescricaoTributos As String = reducaoArray(4), ' Descrição do tributo
                reducaoValorTributos As String = reducaoArray(5), ' Valor do tributo
                reducaoIndexV As Integer = 0,
                reducaoIndex As Integer = 1

            ' The loop steps through the codes four characters at a time and stops at the first
            ' blank or "0000" code. Indice counts from 1 and is increased before that stop check.
            ' reducaoIndexV moves 14 characters for each code that is used, which keeps each base
            ' aligned with its code.
            For reducaoI As Integer = 0 To reducaoDescricaoTributos.Length - 4 Step 4
                reducaoZTributos = New ReducaoZTributos
                reducaoZTributos.Tipo = reducaoDescricaoTributos.Substring(reducaoI, 4).Trim
                reducaoZTributos.Indice = reducaoIndex
                reducaoIndex = reducaoIndex + 1

                If (reducaoZTributos.Tipo = String.Empty) Or (reducaoZTributos.Tipo = "0000") Then
                    Exit For
                End If

                ' A code of "1800" gives 1800 / 100 / 100 = 0.18. A base of "00000000010000" is
                ' 100.00, and 100.00 × 0.18 × 100 = 1800, truncated and then divided by 100, gives
                ' 18.00. The truncation drops fractions of a cent instead of rounding them.
                Dim rt As Decimal = CDec(reducaoZTributos.Tipo) / 100 / 100

                reducaoZTributos.Valor = (Math.Truncate((CDbl(reducaoValorTributos.Substring(reducaoIndexV, 14)) / 100 * CDbl(rt) * 100)) / 100)
                reducaoIndexV = reducaoIndexV + 14
                ' The code in third place gets an "S" prefix and every other code a "T", so "1800"
                ' in third place is stored as "S1800".
                reducaoZTributos.Tipo = IIf(reducaoZTributos.Indice = 3, "S", "T") & reducaoZTributos.Tipo

                result.Tributos.Add(reducaoZTributos)
            Next

            ' Desconto e Acrescimo
            reducao = Space(1279)
            ' The second reply is the 1279-character MFD form, and its code is not checked. Fields
            ' 23 to 28 are copied as raw strings into the discount, acréscimo and cancellation
            ' values.
            iRetorno = CalraRio.Mireria.Fiscal.CoreModelos.BematechFI.BematechFuncoes.Bematech_FI_DadosUltimaReducaoMFD(
                reducao)

            reducaoArray = reducao.Split(","c)

            Dim valorDescontoICMS As String = reducaoArray(23)
            result.DescontoICMS = valorDescontoICMS

            Dim valorDescontoISSQN As String = reducaoArray(24)
            result.DescontoISSQN = valorDescontoISSQN

            Dim valorAcrescimoICMS As String = reducaoArray(25)
            result.AcrescimoICMS = valorAcrescimoICMS

            Dim valorAcrescimoISSQN As String = reducaoArray(26)
            result.AcrescimoISSQN = valorAcrescimoISSQN

            ' Cancelamento ICMS / ISS 
            Dim valorCancelamentoICMS As String = reducaoArray(27)
            result.CancelamentoICMS = valorCancelamentoICMS

            Dim valorCancelamentoISSQN As String = reducaoArray(28)
            result.CancelamentoISSQN = valorCancelamentoISSQN

            ' Fields 17 to 22 give the I, N, F, IS, NS and FS totals, each added with Indice 1.
            ' Convert.ToDecimal uses the current culture, and nothing here is divided by 100,
            ' unlike TotalizadorGeral, so these totals keep the reply's units.
            Dim F As Decimal = Convert.ToDecimal(reducaoArray(19))
            result.Tributos.Add(New ReducaoZTributos(1, "F", F))
            Dim FS As Decimal = Convert.ToDecimal(reducaoArray(22))
            result.Tributos.Add(New ReducaoZTributos(1, "FS", FS))

            Dim I As Decimal = Convert.ToDecimal(reducaoArray(17))
            result.Tributos.Add(New ReducaoZTributos(1, "I", I))
            Dim IS1 As Decimal = Convert.ToDecimal(reducaoArray(20))
            result.Tributos.Add(New ReducaoZTributos(1, "IS", IS1))

            Dim N As Decimal = Convert.ToDecimal(reducaoArray(18))
            result.Tributos.Add(New ReducaoZTributos(1, "N", N))
            Dim NS As Decimal = Convert.ToDecimal(reducaoArray(21))
            result.Tributos.Add(New ReducaoZTributos(1, "NS", NS))



            Dim operacoesNaoFiscais As String = reducaoArray(29)
            Dim valorOperacoesNaoFiscais As Decimal = 0
            reducaoIndexV = 0

            For reducaoI As Integer = 0 To 266 Step 14
                valorOperacoesNaoFiscais = valorOperacoesNaoFiscais + CDec(operacoesNaoFiscais.Substring(reducaoI, 14).Trim)
            Next

            ' The non-fiscal total is whatever Sessao.ValorOPNF last received, which
            ' EmitirReducaoZ sets. It only reflects the current reduction when EmitirReducaoZ ran
            ' in the same session.
            result.OperacoesNaoFiscais = CalraRio.Mireria.Util.Sessao.ValorOPNF

            ' Total da Reducao
            result.TotalizadorGeral = Convert.ToDecimal(reducaoArray(15)) / 100
            Return result
        End Get
    End Property


    Public ReadOnly Property DataEmissaoRodape() As Date Implements IECF_INFORMACOES.DataEmissaoRodape
        Get
            Dim retorno As String = Space(13)
            iRetorno = CalraRio.Mireria.Fiscal.CoreModelos.BematechFI.BematechFuncoes.Bematech_FI_DataHoraUltimoDocumentoMFD(retorno)
            TratarRetorno(iRetorno)
            ' Positions 0-5 of the 13-character reply are the day, the month and two year digits.
            ' The year digits are a string that is added to 2000 through implicit conversion.
            Dim utlimaImp As New Date(2000 + retorno.Substring(4, 2), retorno.Substring(2, 2), retorno.Substring(0, 2))
            Return utlimaImp
        End Get
    End Property


    Public ReadOnly Property DataEmissaoZ() As Date Implements IECF_INFORMACOES.DataEmissaoZ
        Get
            Dim Data As String = Space(6)
            Dim Hora As String = Space(6)
            '003  Bematech_FI_DataHoraReducao Retorna a data e hora da última redução Z.
            Dim ret As Integer = CalraRio.Mireria.Fiscal.CoreModelos.BematechFI.BematechFuncoes.Bematech_FI_DataHoraReducao(Data, Hora)
            ' Date and time come back as ddmmyy and hhmmss, and Right, Mid and Left pick out the
            ' year, month and day, then the hour, minute and second. The call's code is not
            ' checked, and a reply left blank makes the string-to-number conversion throw
            ' InvalidCastException.
            Dim emissaoZ As New Date(2000 + Microsoft.VisualBasic.Right(Data, 2), Mid(Data, 3, 2), Microsoft.VisualBasic.Left(Data, 2), Microsoft.VisualBasic.Left(Hora, 2), Mid(Hora, 3, 2), Microsoft.VisualBasic.Right(Hora, 2))
            Return emissaoZ
        End Get
    End Property


    Public ReadOnly Property DataHoraAtual() As Date Implements IECF_INFORMACOES.DataHoraAtual
        Get
            Dim data As String = Space(7)
            Dim hora As String = Space(7)

            iRetorno = CalraRio.Mireria.Fiscal.CoreModelos.BematechFI.BematechFuncoes.Bematech_FI_DataHoraImpressora(data, hora)
            TratarRetorno(iRetorno)
            ' Builds the printer's clock from the ddmmyy and hhmmss replies. VerificarStatusFiscal
            ' and EmitirMemoriaFiscalAutomatica compare against this value, not against the
            ' computer's clock.
            Dim agora As New Date(2000 + data.Substring(4, 2), data.Substring(2, 2), data.Substring(0, 2), hora.Substring(0, 2), hora.Substring(2, 2), hora.Substring(4, 2))
            Return agora

        End Get
    End Property


    Public ReadOnly Property DataInstalacaoSB() As Date Implements IECF_INFORMACOES.DataInstalacaoSB
        Get
            Dim data As String = Space(20)
            Dim hora As String = Space(20)
            Dim subitem As String = Space(2)
            Dim ret As Integer = CalraRio.Mireria.Fiscal.CoreModelos.BematechFI.BematechFuncoes.Bematech_FI_DataHoraGravacaoUsuarioSWBasicoMFAdicional(data, hora, subitem)
            TratarRetorno(ret)
            ' CDate parses the hora buffer using the current culture; the data and subitem buffers
            ' are filled but not read. HoraInstalacaoSB returns the same hora buffer through an
            ' implicit conversion to Date.
            Return CDate(hora)
        End Get
    End Property


    Public ReadOnly Property DataMovimento() As Date Implements IECF_INFORMACOES.DataMovimento
        Get
            Dim dataMovimentoStr As String = Space(7)
            iRetorno = CalraRio.Mireria.Fiscal.CoreModelos.BematechFI.BematechFuncoes.Bematech_FI_DataMovimento(dataMovimentoStr)
            TratarRetorno(iRetorno)
            ' A reply containing "000000" returns the 1/1/1900 marker that VerificarStatusFiscal
            ' tests for. Any other reply is built from ddmmyy, as in the other date properties.
            If dataMovimentoStr.Contains("000000") Then
                Return #1/1/1900#
            End If

            Dim d As New Date(2000 + dataMovimentoStr.Substring(4, 2), dataMovimentoStr.Substring(2, 2), dataMovimentoStr.Substring(0, 2))

            Return d
        End Get
    End Property


    Public ReadOnly Property DataMovimentoRZ() As Date Implements IECF_INFORMACOES.DataMovimentoRZ
        Get
            Dim dataMovimento As String = Space(7)

            iRetorno = CalraRio.Mireria.Fiscal.CoreModelos.BematechFI.BematechFuncoes.
                Bematech_FI_DataMovimentoUltimaReducaoMFD(dataMovimento)

            ' Here the zero-date marker is checked before TratarRetorno, so a zero reply returns
            ' 1/1/1900 without the status check that DataMovimento performs.
            If (dataMovimento.Contains("000000")) Then
                Return #1/1/1900#
            End If

            TratarRetorno(iRetorno)

            Dim d As New Date(2000 + dataMovimento.Substring(4, 2), dataMovimento.Substring(2, 2),
                dataMovimento.Substring(0, 2))

            Return d
        End Get
    End Property

    Public ReadOnly Property GNF() As String Implements IECF_INFORMACOES.GNF
        Get
            Dim retorno As String = Space(7)
            iRetorno = CalraRio.Mireria.Fiscal.CoreModelos.BematechFI.BematechFuncoes.Bematech_FI_NumeroOperacoesNaoFiscais(retorno)
            TratarRetorno(iRetorno)
            ' Parsed and returned as a String without leading zeros, in the same way as CRZ and
            ' GRG.
            Return Integer.Parse(retorno)
        End Get
    End Property


    Public ReadOnly Property GrandeTotal() As Decimal Implements IECF_INFORMACOES.GrandeTotal
        Get
            Dim retorno As String = Space(19)
            iRetorno = CalraRio.Mireria.Fiscal.CoreModelos.BematechFI.BematechFuncoes.Bematech_FI_GrandeTotal(retorno)
            TratarRetorno(iRetorno)
            ' The reply is in cents, so "0000000000000123456" becomes 1234.56.
            Return Decimal.Parse(retorno) / 100
        End Get
    End Property


    Public ReadOnly Property GRG() As String Implements IECF_INFORMACOES.GRG
        Get
            Dim retorno As String = Space(7)
            iRetorno = CalraRio.Mireria.Fiscal.CoreModelos.BematechFI.BematechFuncoes.Bematech_FI_ContadorRelatoriosGerenciaisMFD(retorno)
            TratarRetorno(iRetorno)
            Return Integer.Parse(retorno)
        End Get
    End Property


    Public ReadOnly Property HoraEmissaoRodape() As Date Implements IECF_INFORMACOES.HoraEmissaoRodape
        Get
            Dim retorno As String = Space(13)
            iRetorno = CalraRio.Mireria.Fiscal.CoreModelos.BematechFI.BematechFuncoes.Bematech_FI_DataHoraUltimoDocumentoMFD(retorno)
            TratarRetorno(iRetorno)
            ' Positions 0-5 are the date and 6-11 the time, so a time part of "143005" gives
            ' 14:30:05. DataEmissaoRodape reads only the first six positions.
            Dim utlimaImp As New Date(2000 + retorno.Substring(4, 2), retorno.Substring(2, 2), retorno.Substring(0, 2), retorno.Substring(6, 2), retorno.Substring(8, 2), retorno.Substring(10, 2))
            Return utlimaImp
        End Get
    End Property


    Public ReadOnly Property HoraEmissaoZ() As Date Implements IECF_INFORMACOES.HoraEmissaoZ
        Get
            Dim Data As String = Space(6)
            Dim Hora As String = Space(6)
            Dim ret As Integer = CalraRio.Mireria.Fiscal.CoreModelos.BematechFI.BematechFuncoes.Bematech_FI_DataHoraReducao(Data, Hora)
            Dim horaZ As New Date(2000 + Microsoft.VisualBasic.Right(Data, 2), Mid(Data, 3, 2), Microsoft.VisualBasic.Left(Data, 2), Microsoft.VisualBasic.Left(Hora, 2), Mid(Hora, 3, 2), Microsoft.VisualBasic.Right(Hora, 2))
            Return horaZ
        End Get
    End Property


    Public ReadOnly Property HoraInstalacaoSB() As Date Implements IECF_INFORMACOES.HoraInstalacaoSB
        Get
            Dim data As String = Space(20)
            Dim hora As String = Space(20)
            Dim subitem As String = Space(2)
            iRetorno = CalraRio.Mireria.Fiscal.CoreModelos.BematechFI.BematechFuncoes.Bematech_FI_DataHoraGravacaoUsuarioSWBasicoMFAdicional(data, hora, subitem)
            TratarRetorno(iRetorno)
            Return hora
        End Get
    End Property


    Public ReadOnly Property IAT As Char Implements IECF_INFORMACOES.IAT
        Get
            ' Nothing for a Char is the null character Chr(0), and that is the value callers
            ' receive.
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property InscricaoEstadualUsuario() As String Implements IECF_INFORMACOES.InscricaoEstadualUsuario
        Get
            Dim CNPJ As String = Space(19)
            Dim IE As String = Space(16)
            iRetorno = CalraRio.Mireria.Fiscal.CoreModelos.BematechFI.BematechFuncoes.Bematech_FI_CGC_IE(CNPJ, IE)
            TratarRetorno(iRetorno)

            ' Only dots and dashes are removed, and any spaces left in the 16-character buffer
            ' stay, so "12.345-6" returns "123456".
            Return IE.Replace(".", String.Empty).Replace("-", String.Empty)
        End Get
    End Property


    Public ReadOnly Property InscricaoMunicipal As String Implements IECF_INFORMACOES.InscricaoMunicipal
        Get
            Throw New NotImplementedException()

        End Get
    End Property


    Public ReadOnly Property MarcaECF() As String Implements IECF_INFORMACOES.MarcaECF
        Get
            Dim marca As String = Space(15)
            Dim modelo As String = Space(20)
            Dim tipoImpressora As String = Space(7)
            ' MarcaECF, ModeloECF and TipoECF each make this same call and return one of its three
            ' buffers, padded to 15, 20 and 7 characters.
            Dim retornoMarca As Short = CalraRio.Mireria.Fiscal.CoreModelos.BematechFI.BematechFuncoes.Bematech_FI_MarcaModeloTipoImpressoraMFD(marca, modelo, tipoImpressora)
            TratarRetorno(retornoMarca)
            Return marca
        End Get
    End Property

    Public ReadOnly Property MFAdicional() As String Implements IECF_INFORMACOES.MFAdicional
        Get
            ' Takes the last character of NumeroFabricacao. A letter or any other non-numeric
            ' character is returned as is, and a digit gives " ". A trailing space is also
            ' non-numeric, so it comes back as " " too.
            Dim letra As String = Microsoft.VisualBasic.Right(NumeroFabricacao, 1)
            If Not Microsoft.VisualBasic.IsNumeric(letra) Then : Return letra : Else : Return " " : End If
        End Get
    End Property


    Public ReadOnly Property ModeloECF() As String Implements IECF_INFORMACOES.ModeloECF
        Get
            Dim marca As String = Space(15)
            Dim modelo As String = Space(20)
            Dim tipoImpressora As String = Space(7)
            Dim retornoModelo As Short = CalraRio.Mireria.Fiscal.CoreModelos.BematechFI.BematechFuncoes.Bematech_FI_MarcaModeloTipoImpressoraMFD(marca, modelo, tipoImpressora)
            TratarRetorno(retornoModelo)
            Return modelo

        End Get
    End Property


    Public ReadOnly Property NumeroCupom() As String Implements IECF_INFORMACOES.NumeroCupom
        Get
            Dim retorno As String = Space(7)
            iRetorno = CalraRio.Mireria.Fiscal.CoreModelos.BematechFI.BematechFuncoes.Bematech_FI_NumeroCupom(retorno)
            TratarRetorno(iRetorno)
            Dim ret() As Char = retorno.ToArray
            Dim cupom As String = String.Empty
            ' Returns the first six characters of the seven-character buffer, keeping leading
            ' zeros.
            For index As Short = 0 To 5
                cupom += ret(index)
            Next
            Return cupom
        End Get
    End Property


    Public ReadOnly Property NumeroCupomFiscal() As String Implements IECF_INFORMACOES.NumeroCupomFiscal
        Get
            Return NumeroCupom
        End Get
    End Property


    Public ReadOnly Property NumeroCupomReducao() As String Implements IECF_INFORMACOES.NumeroCupomReducao
        Get
            Dim reducao As String = Space(1279)

            iRetorno = CalraRio.Mireria.Fiscal.CoreModelos.BematechFI.BematechFuncoes.Bematech_FI_DadosUltimaReducaoMFD(reducao)
            TratarRetorno(iRetorno)

            Dim retornoArray() As String = reducao.Split(","c)
            Return retornoArray(3)


        End Get
    End Property

    Public ReadOnly Property NumeroFabricacao() As String Implements IECF_INFORMACOES.NumeroFabricacao
        Get
            Dim retorno As String = Space(21)
            iRetorno = CalraRio.Mireria.Fiscal.CoreModelos.BematechFI.BematechFuncoes.Bematech_FI_NumeroSerieMFD(retorno)
            ' The code is stored but not passed to TratarRetorno, so reading this property, and
            ' MFAdicional through it, adds no status check.
            Return retorno

        End Get
    End Property


    Public ReadOnly Property NumeroSequencial() As Integer Implements IECF_INFORMACOES.NumeroSequencial
        Get
            Dim retorno As String = Space(5)
            iRetorno = CalraRio.Mireria.Fiscal.CoreModelos.BematechFI.BematechFuncoes.Bematech_FI_NumeroCaixa(retorno)
            TratarRetorno(iRetorno)
            ' The string buffer is converted to Integer implicitly, and a blank reply throws
            ' InvalidCastException. NumeroUsuario works the same way.
            Return retorno
        End Get
    End Property


    Public ReadOnly Property NumeroUsuario() As Integer Implements IECF_INFORMACOES.NumeroUsuario
        Get
            Dim retorno As String = Space(5)
            iRetorno = CalraRio.Mireria.Fiscal.CoreModelos.BematechFI.BematechFuncoes.Bematech_FI_NumeroSubstituicoesProprietario(retorno)
            TratarRetorno(iRetorno)
            Return retorno
        End Get
    End Property


    Public ReadOnly Property SubTotalCupomFiscal() As Decimal Implements IECF_INFORMACOES.SubTotalCupomFiscal
        Get
            Dim retorno As String = Space(15)
            iRetorno = CalraRio.Mireria.Fiscal.CoreModelos.BematechFI.BematechFuncoes.Bematech_FI_SubTotal(retorno)
            TratarRetorno(iRetorno)
            ' The reply is in cents, as in GrandeTotal.
            Return Decimal.Parse(retorno) / 100
        End Get
    End Property


    Public ReadOnly Property TipoECF() As String Implements IECF_INFORMACOES.TipoECF
        Get
            Dim marca As String = Space(15)
            Dim modelo As String = Space(20)
            Dim tipoImpressora As String = Space(7)
            Dim retornoTipo As Short = CalraRio.Mireria.Fiscal.CoreModelos.BematechFI.BematechFuncoes.Bematech_FI_MarcaModeloTipoImpressoraMFD(marca, modelo, tipoImpressora)
            TratarRetorno(retornoTipo)
            Return tipoImpressora
        End Get
    End Property

    'ATENÇÃO!!! A LEITURA DA VENDA BRUTA SÓ DEVE SER FEITA DEPOIS DA JANELA DE EMISSÃO DE REDUÇÃO ESTAR FECHADA!!!
    Public ReadOnly Property VendaBrutaDiariaAnterior() As Decimal Implements IECF_INFORMACOES.VendaBrutaDiariaAnterior
        Get
            Dim gtI As String = Space(19)
            Dim gtF As String = Space(19)

            iRetorno = CalraRio.Mireria.Fiscal.CoreModelos.BematechFI.BematechFuncoes.Bematech_FI_InicioFimGTsMFD(gtI, gtF)
            TratarRetorno(iRetorno)

            ' Both grand totals are in cents. gtF / 100 * 100 brings each one back to cents as a
            ' Double, and the difference goes into an Integer: 150000 minus 100000 gives 50000,
            ' which is returned as 500.00. A difference above Integer.MaxValue throws
            ' OverflowException.
            Dim diferencaGT As Integer = CDbl(gtF / 100) * 100 - CDbl(gtI / 100) * 100
            Return New Decimal(CDbl(diferencaGT / 100))
        End Get
    End Property


    Public ReadOnly Property VendaBrutaDiariaAtual() As Decimal Implements IECF_INFORMACOES.VendaBrutaDiariaAtual
        Get
            Dim retorno As String = Space(19)
            iRetorno = CalraRio.Mireria.Fiscal.CoreModelos.BematechFI.BematechFuncoes.Bematech_FI_VendaBruta(retorno)
            TratarRetorno(iRetorno)
            ' Converts cents to currency, so "0000000000000012345" returns 123.45.
            Return Convert.ToDecimal(retorno) / 100
        End Get
    End Property


    Public ReadOnly Property VersaoSB() As String Implements IECF_INFORMACOES.VersaoSB
        Get
            Dim retorno As String = Space(7)
            iRetorno = CalraRio.Mireria.Fiscal.CoreModelos.BematechFI.BematechFuncoes.Bematech_FI_VersaoFirmwareMFD(retorno)
            TratarRetorno(iRetorno)
            Return retorno
        End Get
    End Property

#Region "Metodos Privados"
    Private Sub TratarRetorno(ByVal retorno As Integer, Optional permitirExceptionCupomFiscal As Boolean = False,
                              Optional lancarExecaoGenerica As Boolean = False)
        ' The listed codes 0 and -1 to -27 throw before the printer is asked anything. A 1, or any
        ' code not listed, goes on to the status check. The two Optional flags are not read.
        Select Case retorno
            Case 0 : Throw New Exception("Erro de comunicação com o ECF.")
            Case -1 : Throw New Exception("Erro de execução.")
            Case -2 : Throw New Exception("Parâmetro inválido na função.")
            Case -3 : Throw New Exception("Alíquota não programada.")
            Case -4 : Throw New Exception("O arquivo de inicialização BemaFI32.ini não foi encontrado no diretório de sistema do Windows.")
            Case -5 : Throw New Exception("Erro de comunicação com o ECF.")
            Case -8 : Throw New Exception("Erro ao criar ou gravar no arquivo STATUS.TXT ou RETORNO.TXT.")
            Case -27 : Throw New Exception("Status da impressora diferente de 6,0,0 (ACK, ST1 e ST2).")

        End Select

        ' Every accepted code leads to two more library calls, one to enable the extended reply
        ' and one to read ACK, ST1, ST2 and ST3.
        TratarRetornoExtendido(True)
    End Sub

    Private Sub TratarRetornoExtendido(ByVal x As Boolean)
        Dim retorno As Integer, st1 As Integer, st2 As Integer, st3 As Integer
        ' The extended reply is enabled on every check, and then ST1, ST2 and ST3 are tested in
        ' that order. The first failing test throws, so an ST1 error hides whatever ST2 and ST3
        ' hold. x is not read.
        CalraRio.Mireria.Fiscal.CoreModelos.BematechFI.BematechFuncoes.Bematech_FI_HabilitaDesabilitaRetornoEstendidoMFD("1")
        CalraRio.Mireria.Fiscal.CoreModelos.BematechFI.BematechFuncoes.Bematech_FI_RetornoImpressoraMFD(retorno, st1, st2, st3)

        ' The Is >= ladder reports only the highest set bit of ST1. ST1 = 130 (128 + 2) throws
        ' "Fim de papel" and the open-receipt bit is never seen. ST1 = 3 throws
        ' FiscalCupomAbertoException.
        ' Bit 64 (paper running low) is only a warning and is left out of the ladder.
        Select Case st1 And Not 64
            Case Is >= 128 : Throw New Exception("Fim de papel")
            Case Is >= 64 : Throw New Exception("Comando inexistente")
            Case Is >= 32 : Throw New Exception("Erro no relógio")
            Case Is >= 16 : Throw New Exception("Impressora em erro")
            Case Is >= 8 : Throw New Exception("Primeiro dado de CMd não foi ESC (1Bh")
            Case Is >= 4 : Throw New Exception("Comando inexistente")
            Case Is >= 2 : Throw New Exceptions.FiscalCupomAbertoException("Cupom fiscal aberto")
            Case Is >= 1 : Throw New Exception("Número de parâmetro de CMD inválido")
        End Select

        ' ST2 uses the same highest-bit ladder, so 6 (4 + 2) raises only the bit-4 message. Bit 1
        ' on its own throws only when ST3 is 0; with a nonzero ST3 the ST3 message below is raised
        ' instead.
        Select Case st2
            Case Is >= 128 : Throw New Exception("Tipo de parâmetro de CMD inválido")
            Case Is >= 64 : Throw New Exception("Memória fiscal lotada")
            Case Is >= 32 : Throw New Exception("Erro na memória RAM CMOS não volátil")
            Case Is >= 16 : Throw New Exception("Alíquota não programada")
            Case Is >= 8 : Throw New Exception("Capacidade de alíquotas esgotada")
            Case Is >= 4 : Throw New Exception("Último cupom fiscal já foi cancelado ou já houve documento impresso.")
            Case Is >= 2 : Throw New Exception("CNPJ/IE do proprietário não programados")
            Case Is >= 1 : If st3 = 0 Then Throw New Exception("Comando não executado")

        End Select

        ' ST3 is matched exactly, so 0 and codes with no Case, such as 216 or anything above 218,
        ' pass without an exception. Code 7 raises FiscalCupomAbertoException, the exception type
        ' that VerificarStatusCupomFiscalAberto catches.
        Select Case st3
            Case 0 'Sucesso
            Case 1 : Throw New Exception("COMANDO INVÁLIDO")
            Case 2 : Throw New Exception("ERRO DESCONHECIDO")
            Case 3 : Throw New Exception("NÚMERO DE PARÂMETRO INVÁLIDO")
            Case 4 : Throw New Exception("TIPO DE PARÂMETRO INVÁLIDO")
            Case 5 : Throw New Exception("TODAS ALÍQUOTAS JÁ PROGRAMADAS")
            Case 6 : Throw New Exception("TOTALIZADOR NÃO FISCAL JÁ PROGRAMADO")
            Case 7 : Throw New Exceptions.FiscalCupomAbertoException("CUPOM FISCAL ABERTO")
            Case 8 : Throw New Exception("CUPOM FISCAL FECHADO")
            Case 9 : Throw New Exception("ECF OCUPADO")
            Case 10 : Throw New Exception("IMPRESSORA EM ERRO")
            Case 11 : Throw New Exception("IMPRESSORA SEM PAPEL")
            Case 12 : Throw New Exception("IMPRESSORA COM CABEÇA LEVANTADA")
            Case 13 : Throw New Exception("IMPRESSORA OFF LINE")
            Case 14 : Throw New Exception("ALÍQUOTA NÃO PROGRAMADA")
            Case 15 : Throw New Exception("TERMINADOR DE STRING FALTANDO")
            Case 16 : Throw New Exception("ACRÉSCIMO OU DESCONTO MAIOR QUE O TOTAL DO CUPOM FISCAL")
            Case 17 : Throw New Exception("CUPOM FISCAL SEM ITEM VENDIDO")
            Case 18 : Throw New Exception("COMANDO NÃO EFETIVADO")
            Case 19 : Throw New Exception("SEM ESPAÇO PARA NOVAS FORMAS DE PAGAMENTO")
            Case 20 : Throw New Exception("FORMA DE PAGAMENTO NÃO PROGRAMADA")
            Case 21 : Throw New Exception("ÍNDICE MAIOR QUE NÚMERO DE FORMA DE PAGAMENTO")
            Case 22 : Throw New Exception("FORMAS DE PAGAMENTO ENCERRADAS")
            Case 23 : Throw New Exception("CUPOM NÃO TOTALIZADO")
            Case 24 : Throw New Exception("COMANDO MAIOR QUE 7Fh (127d)")
            Case 25 : Throw New Exception("CUPOM FISCAL ABERTO E SEM ÍTEM")
            Case 26 : Throw New Exception("CANCELAMENTO NÃO IMEDIATAMENTE APÓS")
            Case 27 : Throw New Exception("CANCELAMENTO JÁ EFETUADO")
            Case 28 : Throw New Exception("COMPROVANTE DE CRÉDITO OU DÉBITO NÃO PERMITIDO OU JÁ EMITIDO")
            Case 29 : Throw New Exception("MEIO DE PAGAMENTO NÃO PERMITE TEF")
            Case 30 : Throw New Exception("SEM COMPROVANTE NÃO FISCAL ABERTO")
            Case 31 : Throw New Exception("COMPROVANTE DE CRÉDITO OU DÉBITO JÁ ABERTO")
            Case 32 : Throw New Exception("REIMPRESSÃO NÃO PERMITIDA")
            Case 33 : Throw New Exception("COMPROVANTE NÃO FISCAL JÁ ABERTO")
            Case 34 : Throw New Exception("TOTALIZADOR NÃO FISCAL NÃO PROGRAMADO")
            Case 35 : Throw New Exception("CUPOM NÃO FISCAL SEM ÍTEM VENDIDO")
            Case 36 : Throw New Exception("ACRÉSCIMO E DESCONTO MAIOR QUE TOTAL CNF")
            Case 37 : Throw New Exception("MEIO DE PAGAMENTO NÃO INDICADO")
            Case 38 : Throw New Exception("MEIO DE PAGAMENTO DIFERENTE DO TOTAL DO RECEBIMENTO")
            Case 39 : Throw New Exception("NÃO PERMITIDO MAIS DE UMA SANGRIA OU SUPRIMENTO")
            Case 40 : Throw New Exception("RELATÓRIO GERENCIAL JÁ PROGRAMADO")
            Case 41 : Throw New Exception("RELATÓRIO GERENCIAL NÃO PROGRAMADO")
            Case 42 : Throw New Exception("RELATÓRIO GERENCIAL NÃO PERMITIDO")
            Case 43 : Throw New Exception("MFD NÃO INICIALIZADA")
            Case 44 : Throw New Exception("MFD AUSENTE")
            Case 45 : Throw New Exception("MFD SEM NÚMERO DE SÉRIE")
            Case 46 : Throw New Exception("MFD JÁ INICIALIZADA")
            Case 47 : Throw New Exception("MFD LOTADA")
            Case 48 : Throw New Exception("CUPOM NÃO FISCAL ABERTO")
            Case 49 : Throw New Exception("MEMÓRIA FISCAL DESCONECTADA")
            Case 50 : Throw New Exception("MEMÓRIA FISCAL SEM NÚMERO DE SÉRIE DA MFD")
            Case 51 : Throw New Exception("MEMÓRIA FISCAL LOTADA")
            Case 52 : Throw New Exception("DATA INICIAL INVÁLIDA")
            Case 53 : Throw New Exception("DATA FINAL INVÁLIDA")
            Case 54 : Throw New Exception("CONTADOR DE REDUÇÃO Z INICIAL INVÁLIDO")
            Case 55 : Throw New Exception("CONTADOR DE REDUÇÃO Z FINAL INVÁLIDO")
            Case 56 : Throw New Exception("ERRO DE ALOCAÇÃO")
            Case 57 : Throw New Exception("DADOS DO RTC INCORRETOS")
            Case 58 : Throw New Exception("DATA ANTERIOR AO ÚLTIMO DOCUMENTO EMITIDO")
            Case 59 : Throw New Exception("FORA DE INTERVENÇÃO TÉCNICA")
            Case 60 : Throw New Exception("EM INTERVENÇÃO TÉCNICA")
            Case 61 : Throw New Exception("ERRO NA MEMÓRIA DE TRABALHO")
            Case 62 : Throw New Exception("JÁ HOUVE MOVIMENTO NO DIA")
            Case 63 : Throw New Exception("BLOQUEIO POR RZ")
            Case 64 : Throw New Exception("FORMA DE PAGAMENTO ABERTA")
            Case 65 : Throw New Exception("AGUARDANDO PRIMEIRO PROPRIETÁRIO")
            Case 66 : Throw New Exception("AGUARDANDO RZ")
            Case 67 : Throw New Exception("ECF OU LOJA IGUAL A ZERO")
            Case 68 : Throw New Exception("CUPOM ADICIONAL NÃO PERMITIDO")
            Case 69 : Throw New Exception("DESCONTO MAIOR QUE TOTAL VENDIDO EM ICMS")
            Case 70 : Throw New Exception("RECEBIMENTO NÃO FISCAL NULO NÃO PERMITIDO")
            Case 71 : Throw New Exception("ACRÉSCIMO OU DESCONTO MAIOR QUE TOTAL NÃO FISCAL")
            Case 72 : Throw New Exception("MEMÓRIA FISCAL LOTADA PARA NOVO CARTUCHO")
            Case 73 : Throw New Exception("ERRO DE GRAVAÇÃO NA MF")
            Case 74 : Throw New Exception("ERRO DE GRAVAÇÃO NA MFD")
            Case 75 : Throw New Exception("DADOS DO RTC ANTERIORES AO ÚLTIMO DOC ARMAZENADO")
            Case 76 : Throw New Exception("MEMÓRIA FISCAL SEM ESPAÇO PARA GRAVAR LEITURAS DA MFD")
            Case 77 : Throw New Exception("MEMÓRIA FISCAL SEM ESPAÇO PARA GRAVAR VERSAO DO SB")
            Case 78 : Throw New Exception("DESCRIÇÃO IGUAL A DEFAULT NÃO PERMITIDO")
            Case 79 : Throw New Exception("EXTRAPOLADO NÚMERO DE REPETIÇÕES PERMITIDAS")
            Case 80 : Throw New Exception("SEGUNDA VIA DO COMPROVANTE DE CRÉDITO OU DÉBITO NÃO PERMITIDO")
            Case 81 : Throw New Exception("PARCELAMENTO FORA DA SEQUÊNCIA")
            Case 82 : Throw New Exception("COMPROVANTE DE CRÉDITO OU DÉBITO ABERTO")
            Case 83 : Throw New Exception("TEXTO COM SEQUÊNCIA DE ESC INVÁLIDA")
            Case 84 : Throw New Exception("TEXTO COM SEQUÊNCIA DE ESC INCOMPLETA")
            Case 85 : Throw New Exception("VENDA COM VALOR NULO")
            Case 86 : Throw New Exception("ESTORNO DE VALOR NULO")
            Case 87 : Throw New Exception("FORMA DE PAGAMENTO DIFERENTE DO TOTAL DA SANGRIA")
            Case 88 : Throw New Exception("REDUÇÃO NÃO PERMITIDA EM INTERVENÇÃO TÉCNICA")
            Case 89 : Throw New Exception("AGUARDANDO RZ PARA ENTRADA EM INTERVENÇÃO TÉCNICA")
            Case 90 : Throw New Exception("FORMA DE PAGAMENTO COM VALOR NULO NÃO PERMITIDO")
            Case 91 : Throw New Exception("ACRÉSCIMO E DESCONTO MAIOR QUE VALOR DO ÍTEM")
            Case 92 : Throw New Exception("AUTENTICAÇÃO NÃO PERMITIDA")
            Case 93 : Throw New Exception("TIMEOUT NA VALIDAÇÃO")
            Case 94 : Throw New Exception("COMANDO NÃO EXECUTADO EM IMPRESSORA BILHETE DE PASSAGEM")
            Case 95 : Throw New Exception("COMANDO NÃO EXECUTADO EM IMPRESSORA DE CUPOM FISCAL")
            Case 96 : Throw New Exception("CUPOM NÃO FISCAL FECHADO")
            Case 97 : Throw New Exception("PARÂMETRO NÃO ASCII EM CAMPO ASCII")
            Case 98 : Throw New Exception("PARÂMETRO NÃO ASCII NUMÉRICO EM CAMPO ASCII NUMÉRICO")
            Case 99 : Throw New Exception("TIPO DE TRANSPORTE INVÁLIDO")
            Case 100 : Throw New Exception("DATA E HORA INVÁLIDA")
            Case 101 : Throw New Exception("SEM RELATÓRIO GERENCIAL OU COMPROVANTE DE CRÉDITO OU DÉBITO ABERTO")
            Case 102 : Throw New Exception("NÚMERO DO TOTALIZADOR NÃO FISCAL INVÁLIDO")
            Case 103 : Throw New Exception("PARÂMETRO DE ACRÉSCIMO OU DESCONTO INVÁLIDO")
            Case 104 : Throw New Exception("ACRÉSCIMO OU DESCONTO EM SANGRIA OU SUPRIMENTO NÃO PERMITIDO")
            Case 105 : Throw New Exception("NÚMERO DO RELATÓRIO GERENCIAL INVÁLIDO")
            Case 106 : Throw New Exception("FORMA DE PAGAMENTO ORIGEM NÃO PROGRAMADA")
            Case 107 : Throw New Exception("FORMA DE PAGAMENTO DESTINO NÃO PROGRAMADA")
            Case 108 : Throw New Exception("ESTORNO MAIOR QUE FORMA PAGAMENTO")
            Case 109 : Throw New Exception("CARACTER NUMÉRICO NA CODIFICAÇÃO GT NÃO PERMITIDO")
            Case 110 : Throw New Exception("ERRO NA INICIALIZAÇÃO DA MF")
            Case 111 : Throw New Exception("NOME DO TOTALIZADOR EM BRANCO NÃO PERMITIDO")
            Case 112 : Throw New Exception("DATA E HORA ANTERIORES AO ÚLTIMO DOC ARMAZENADO")
            Case 113 : Throw New Exception("PARÂMETRO DE ACRÉSCIMO OU DESCONTO INVÁLIDO")
            Case 114 : Throw New Exception("ÍTEM ANTERIOR AOS TREZENTOS ÚLTIMOS")
            Case 115 : Throw New Exception("ÍTEM NÃO EXISTE OU JÁ CANCELADO")
            Case 116 : Throw New Exception("CÓDIGO COM ESPAÇOS NÃO PERMITIDO")
            Case 117 : Throw New Exception("DESCRICAO SEM CARACTER ALFABÉTICO NÃO PERMITIDO")

            Case 118 : Throw New Exception("ACRÉSCIMO MAIOR QUE VALOR DO ÍTEM")
            Case 119 : Throw New Exception("DESCONTO MAIOR QUE VALOR DO ÍTEM")
            Case 120 : Throw New Exception("DESCONTO EM ISS NÃO PERMITIDO")
            Case 121 : Throw New Exception("ACRÉSCIMO EM ÍTEM JÁ EFETUADO")
            Case 122 : Throw New Exception("DESCONTO EM ÍTEM JÁ EFETUADO")
            Case 123 : Throw New Exception("ERRO NA MEMÓRIA FISCAL CHAMAR CREDENCIADO")
            Case 124 : Throw New Exception("AGUARDANDO GRAVAÇÃO NA MEMÓRIA FISCAL")
            Case 125 : Throw New Exception("CARACTER REPETIDO NA CODIFICAÇÃO DO GT")
            Case 126 : Throw New Exception("VERSÃO JÁ GRAVADA NA MEMÓRIA FISCAL")
            Case 127 : Throw New Exception("ESTOURO DE CAPACIDADE NO CHEQUE")
            Case 128 : Throw New Exception("TIMEOUT NA LEITURA DO CHEQUE")
            Case 129 : Throw New Exception("MÊS INVÁLIDO")
            Case 130 : Throw New Exception("COORDENADA INVÁLIDA")
            Case 131 : Throw New Exception("SOBREPOSIÇÃO DE TEXTO")
            Case 132 : Throw New Exception("SOBREPOSIÇÃO DE TEXTO NO VALOR")
            Case 133 : Throw New Exception("SOBREPOSIÇÃO DE TEXTO NO EXTENSO")
            Case 134 : Throw New Exception("SOBREPOSIÇÃO DE TEXTO NO FAVORECIDO")
            Case 135 : Throw New Exception("SOBREPOSIÇÃO DE TEXTO NA LOCALIDADE")
            Case 136 : Throw New Exception("SOBREPOSIÇÃO DE TEXTO NO OPCIONAL")
            Case 137 : Throw New Exception("SOBREPOSIÇÃO DE TEXTO NO DIA")
            Case 138 : Throw New Exception("SOBREPOSIÇÃO DE TEXTO NO MÊS")
            Case 139 : Throw New Exception("SOBREPOSIÇÃO DE TEXTO NO ANO")
            Case 140 : Throw New Exception("USANDO MFD DE OUTRO ECF")
            Case 141 : Throw New Exception("PRIMEIRO DADO DIFERENTE DE ESC OU 1C")
            Case 142 : Throw New Exception("NÃO PERMITIDO ALTERAR SEM INTERVENÇÃO TÉCNICA")
            Case 143 : Throw New Exception("DADOS DA ÚLTIMA RZ CORROMPIDOS")

            Case 144 : Throw New Exception("COMANDO NÃO PERMITIDO NO MODO INICIALIZAÇÃO")
            Case 145 : Throw New Exception("AGUARDANDO ACERTO DE RELÓGIO")
            Case 146 : Throw New Exception("MFD JÁ INICIALIZADA PARA OUTRA MF")
            Case 147 : Throw New Exception("AGUARDANDO ACERTO DO RELÓGIO OU DESBLOQUEIO PELO TECLADO")
            Case 148 : Throw New Exception("VALOR FORMA DE PAGAMENTO MAIOR QUE MÁXIMO PERMITIDO")
            Case 149 : Throw New Exception("RAZÃO SOCIAL EM BRANCO")
            Case 150 : Throw New Exception("NOME DE FANTASIA EM BRANCO")
            Case 151 : Throw New Exception("ENDEREÇO EM BRANCO")
            Case 152 : Throw New Exception("ESTORNO DE CDC NÃO PERMITIDO")
            Case 153 : Throw New Exception("DADOS DO PROPRIETÁRIO IGUAIS AO ATUAL")
            Case 154 : Throw New Exception("ESTORNO DE FORMA DE PAGAMENTO NÃO PERMITIDO")
            Case 155 : Throw New Exception("DESCRIÇÃO FORMA DE PAGAMENTO IGUAL JÁ PROGRAMADA")
            Case 156 : Throw New Exception("ACERTO DE HORÁRIO DE VERÃO SÓ IMEDIATAMENTE APÓS RZ")
            Case 157 : Throw New Exception("IT NÃO PERMITIDA MF RESERVADA PARA RZ")
            Case 158 : Throw New Exception("SENHA CNPJ INVÁLIDA")
            Case 159 : Throw New Exception("TIMEOUT NA INICIALIZAÇÃO DA NOVA MF")
            Case 160 : Throw New Exception("NÃO ENCONTRADO DADOS NA MFD")
            Case 161 : Throw New Exception("SANGRIA OU SUPRIMENTO DEVEM SER ÚNICOS NO CNF")
            Case 162 : Throw New Exception("ÍNDICE DA FORMA DE PAGAMENTO NULO NÃO PERMITIDO")
            Case 163 : Throw New Exception("UF DESTINO INVÁLIDA")
            Case 164 : Throw New Exception("TIPO DE TRANSPORTE INCOMPATÍVEL COM UF DESTINO")
            Case 165 : Throw New Exception("DESCRIÇÃO DO PRIMEIRO ÍTEM DO BILHETE DE PASSAGEM DIFERENTE DE TARIFA")
            Case 166 : Throw New Exception("AGUARDANDO IMPRESSÃO DE CHEQUE OU AUTENTICAÇÃO")
            Case 167 : Throw New Exception("NÃO PERMITIDO PROGRAMAÇAO CNPJ IE COM ESPAÇOS EM BRANCO")
            Case 168 : Throw New Exception("NÃO PERMITIDO PROGRAMAÇÃO UF COM ESPAÇOS EM BRANCO")
            Case 169 : Throw New Exception("NÚMERO DE IMPRESSÕES DA FITA DETALHE NESTA INTERVENÇÃO TÉCNICA ESGOTADO")
            Case 170 : Throw New Exception("CF JÁ SUBTOTALIZADO")

            Case 171 : Throw New Exception("CUPOM NÃO SUBTOTALIZADO")
            Case 172 : Throw New Exception("ACRÉSCIMO EM SUBTOTAL JÁ EFETUADO")
            Case 173 : Throw New Exception("DESCONTO EM SUBTOTAL JÁ EFETUADO")
            Case 174 : Throw New Exception("ACRÉSCIMO NULO NÃO PERMITIDO")
            Case 175 : Throw New Exception("DESCONTO NULO NÃO PERMITIDO")
            Case 176 : Throw New Exception("CANCELAMENTO DE ACRÉSCIMO OU DESCONTO EM SUBTOTAL NÃO PERMITIDO")
            Case 177 : Throw New Exception("Data INVÁLIDA")
            Case 178 : Throw New Exception("VALOR DO CHEQUE NULO NÃO PERMITIDO")
            Case 179 : Throw New Exception("VALOR DO CHEQUE INVÁLIDO")
            Case 180 : Throw New Exception("CHEQUE SEM LOCALIDADE NÃO PERMITIDO")
            Case 181 : Throw New Exception("CANCELAMENTO ACRÉSCIMO EM ÍTEM NÃO PERMITIDO")
            Case 182 : Throw New Exception("CANCELAMENTO DESCONTO EM ÍTEM NÃO PERMITIDO")
            Case 183 : Throw New Exception("NÚMERO MÁXIMO DE ÍTENS ATINGIDO")
            Case 184 : Throw New Exception("NÚMERO DE ÍTEM NULO NÃO PERMITIDO")
            Case 185 : Throw New Exception("MAIS QUE DUAS ALÍQUOTAS DIFERENTES NO BILHETE DE PASSAGEM NÃO PERMITIDO")
            Case 186 : Throw New Exception("ACRÉSCIMO OU DESCONTO EM ITEM NÃO PERMITIDO")
            Case 187 : Throw New Exception("CANCELAMENTO DE ACRÉSCIMO OU DESCONTO EM ITEM NÃO PERMITIDO")
            Case 188 : Throw New Exception("CLICHE JÁ IMPRESSO")
            Case 189 : Throw New Exception("TEXTO OPCIONAL DO CHEQUE EXCEDEU O MÁXIMO PERMITIDO")
            Case 190 : Throw New Exception("IMPRESSÃO AUTOMÁTICA NO VERSO NÃO PERMITIDO NESTE EQUIPAMENTO")
            Case 191 : Throw New Exception("TIMEOUT NA INSERÇÃO DO CHEQUE")
            Case 192 : Throw New Exception("OVERFLOW NA CAPACIDADE DE TEXTO DO COMPROVANTE DE CRÉDITO OU DÉBITO")

            Case 193 : Throw New Exception("PROGRAMAÇÃO DE ESPAÇOS ENTRE CUPONS MENOR QUE O MÍNIMO PERMITIDO")
            Case 194 : Throw New Exception("EQUIPAMENTO NÃO POSSUI LEITOR DE CHEQUE")
            Case 195 : Throw New Exception("PROGRAMAÇÃO DE ALÍQUOTA COM VALOR NULO NÃO PERMITIDO")
            Case 196 : Throw New Exception("PARÂMETRO BAUD RATE INVÁLIDO")
            Case 197 : Throw New Exception("CONFIGURAÇÃO PERMITIDA SOMENTE PELA PORTA DOS FISCO")
            Case 198 : Throw New Exception("VALOR TOTAL DO ITEM EXCEDE 11 DÍGITOS")
            Case 199 : Throw New Exception("PROGRAMAÇÃO DA MOEDA COM ESPAÇOS EM BRACO NÃO PERMITIDO")
            Case 200 : Throw New Exception("CASAS DECIMAIS DEVEM SER PROGRAMADAS COM 2 OU 3")
            Case 201 : Throw New Exception("NÃO PERMITE CADASTRAR USUÁRIOS DIFERENTES NA MESMA MFD")
            Case 202 : Throw New Exception("IDENTIFICAÇÃO DO CONSUMIDOR NÃO PERMITIDA PARA SANGRIA OU SUPRIMENTO")

            Case 203 : Throw New Exception("CASAS DECIMAIS EM QUANTIDADE MAIOR DO QUE A PERMITIDA")
            Case 204 : Throw New Exception("CASAS DECIMAIS DO UNITÁRIO MAIOR DO QUE O PERMITIDA")
            Case 205 : Throw New Exception("POSIÇÃO RESERVADA PARA ICMS")
            Case 206 : Throw New Exception("POSIÇÃO RESERVADA PARA ISS")

            Case 207 : Throw New Exception("TODAS AS ALÍQUOTAS COM A MESMA VINCULAÇÃO NÃO PERMITIDO")
            Case 208 : Throw New Exception("DATA DE EMBARQUE ANTERIOR A DATA DE EMISSÃO")
            Case 209 : Throw New Exception("ALÍQUOTA DE ISS NÃO PERMITIDA SEM INSCRIÇÃO MUNICIPAL")
            Case 210 : Throw New Exception("RETORNO PACOTE CLICHE FORA DA SEQUÊNCIA")
            Case 211 : Throw New Exception("ESPAÇO PARA ARMAZENAMENTO DO CLICHE ESGOTADO")
            Case 212 : Throw New Exception("CLICHE GRÁFICO NÃO DISPONÍVEL PARA CONFIRMAÇÃO")
            Case 213 : Throw New Exception("CRC DO CLICHE GRÁFICO DIFERENTE DO INFORMADO")
            Case 214 : Throw New Exception("INTERVALO INVÁLIDO")
            Case 215 : Throw New Exception("USUÁRIO JÁ PROGRAMADO")
            Case 217 : Throw New Exception("DETECTADA ABERTURA DO EQUIPAMENTO")
            Case 218 : Throw New Exception("CANCELAMENTO DE ACRÉSCIMO/DESCONTO NÃO PERMITIDO")

        End Select

    End Sub
#End Region

    ''' <summary>
    ''' Programa aliquota
    ''' </summary>
    ''' <param name="icmsIss">Tipo de imposto do produto 'ICMS' ou 'ISS'</param>
    ''' <param name="valor">Valor da Aliquota</param>
    ''' <remarks></remarks>
    Public Sub CadastrarAliquota(icmsIss As String, valor As Decimal) Implements IECF.CadastrarAliquota
        Dim aliquota As String
        Dim ret As String = Space(80)
        ' The programmed rates come back as one comma-separated string in an 80-character buffer,
        ' and each entry is compared with the new code.
        iRetorno = CoreModelos.BematechFI.BematechFuncoes.Bematech_FI_RetornoAliquotas(ret)
        TratarRetorno(iRetorno)

        Dim aliquotas() As String = ret.Split(","c)

        Dim ISS As Integer
        If icmsIss = "ISS" Then : ISS = 1 : Else : ISS = 0 : End If
        ' The rate is sent in hundredths with four digits: 18 becomes "1800" and 7.5 becomes
        ' "0750". The format rounds extra decimals, so 12.345 becomes "1235". ISS is 1 only when
        ' icmsIss equals "ISS", ignoring case under Option Compare Text.
        aliquota = (valor * 100).ToString("0000").Replace(",", String.Empty).PadLeft(4, "0"c)

        ' An exact match with an entry already programmed throws before ProgramaAliquota is
        ' called, so a duplicate rate is not sent to the printer.
        If aliquotas.ToList.Exists(Function(x) x = aliquota) Then Throw New Exception("Aliquota já cadastrada")

        iRetorno = CoreModelos.BematechFI.BematechFuncoes.Bematech_FI_ProgramaAliquota(aliquota, ISS)
        TratarRetorno(iRetorno)
    End Sub
End Class

End Namespace
