' Drives a fiscal printer through the InterfaceEpson library to implement IECF and
' IECF_INFORMACOES. Its jobs are opening and closing coupons, selling items, taking payments,
' printing management and linked reports, issuing X and Z readings, exporting fiscal-memory and
' MFD data, and reading counters, dates and totals. Every library call stores its status in the
' shared field mRetorno, and a nonzero status is turned into an EpsonFiscalException by
' ProcessarRetorno, which asks the printer for its current status and maps the error code to a
' message and a CodigoErro. Management reports are opened by an index that GetNumeroRG finds by
' name in the printer's report table, so a name must be registered before its report can be
' opened. Amounts travel as digit strings scaled by 100 or 1000, and most readings are
' fixed-position slices of space-filled buffers that the library fills. Option Compare Text makes
' every string =, <>, InStr and Select Case comparison in the file ignore letter case.
Option Compare Text

Imports System.Text
Imports CalraRio.Mireria.Fiscal.Tipos
Imports CalraRio.Mireria.Modelos.Dados
Imports CalraRio.Mireria.Modelos.PAF.Docs

Namespace Fiscal.Epson
''' <summary>
''' Each public member maps one interface operation onto one or a few InterfaceEpson calls. All
''' members share mRetorno, so calls interleaved from two threads would read each other's status.
''' </summary>
Public Class Epsonclass : Implements [Interface].IECF, [Interface].IECF_INFORMACOES

    ''' <summary>
    ''' Status of the most recent InterfaceEpson call; zero means success. Helpers such as
    ''' VerificarDocumentoAberto, GetNumeroRG and ObterNumeroFormaPagamento also write it. For that
    ''' reason each check sits directly after its own call, and IniciarFechamento clears it before
    ''' its optional steps.
    ''' </summary>
    Private mRetorno As Integer
    ''' <summary>
    ''' Becomes True only after EPSON_Serial_Abrir_Porta returns zero, and False only after a
    ''' successful close. A close that throws leaves it True.
    ''' </summary>
    Private portaAberta As Boolean = False

    ''' <summary>
    ''' Two-character codes compared with the first two characters of the buffer filled by
    ''' EPSON_Obter_Estado_Cupom (see VerificarDocumentoAberto). ConverterSituacao also reuses "01"
    ''' and "02", but only for their values.
    ''' </summary>
    Private Const NAO_HA_CUPOM_ABERTO = "00"
    Private Const CUPOM_FISCAL_ABERTO = "01"
    Private Const COMPROVANTE_DE_CREDITO_DEBITO_ABERTO = "02"
    Private Const CUPOM_DE_CANCELAMENTO_CCD_ABERTO = "03"
    Private Const RELATORIO_GERENCIAL_ABERTO = "04"
    Private Const CUPOM_NAO_FISCAL_ABERTO = "05"

    ''' <summary>
    ''' The configured printer port, except that the setting "USB" (in any letter case, under Option
    ''' Compare Text) is sent to EPSON_Serial_Abrir_Porta as "0". Any other text passes through
    ''' unchanged.
    ''' </summary>
    Private ReadOnly Property PortaSerial As String
        Get
            If Global.Mireria.Configuracao.MireriaConfig.TEF_PortaImpressora = "USB" Then
                Return "0"
            Else
                Return Global.Mireria.Configuracao.MireriaConfig.TEF_PortaImpressora
            End If
        End Get
    End Property

    ''' <summary>
    ''' Opens a fiscal coupon with no customer data. When ProcessarRetorno's text is "Comando
    ''' inválido para o documento atual" (error code 0102), any open management report and linked
    ''' voucher are closed. The caller then gets an EpsonFiscalException with an empty message and
    ''' the CupomFiscalAberto code, so it must test Codigo, not the message. The coupon is not
    ''' reopened here; retrying is left to the caller.
    ''' </summary>
    Public Sub AbrirCupomFiscal() Implements [Interface].IECF.AbrirCupomFiscal
        Try

            Dim vCNPJCPF As String = ""
            Dim vNome As String = ""
            Dim vEndereco1 As String = ""
            Dim vEndereco2 As String = ""

            ' Four empty buyer fields and 1 as the last argument; the overload that takes a
            ' customer sends 2 instead.
            mRetorno = InterfaceEpson.EPSON_Fiscal_Abrir_Cupom(vCNPJCPF, vNome, vEndereco1, vEndereco2, 1)
            If mRetorno <> 0 Then
                Dim vEX As EpsonFiscalException = ProcessarRetorno(mRetorno, "EPSON_Fiscal_Abrir_Cupom")
                ' The branch is chosen by the message wording, not by a code. Letter case doesn't
                ' matter under Option Compare Text, but any change to the wording in
                ' ProcessarRetorno's table stops this branch from matching.
                Select Case vEX.Message
                    Case "Comando inválido para o documento atual"
                        ' FecharRelatorio swallows its own failures, so both closes are attempted
                        ' whichever document, if any, is open.
                        Me.FecharRelatorio(TipoRelatorio.Gerencial)
                        Me.FecharRelatorio(TipoRelatorio.Vinculado)
                        Throw New EpsonFiscalException("", EpsonFiscalException.CodigoErro.CupomFiscalAberto)
                    Case Else
                        Throw vEX
                End Select
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Same recovery as the overload without a customer. It sends the customer's CNPJ cut to 20
    ''' characters, a name cut to 30 and the address split over two lines, with 2 as the last
    ''' argument.
    ''' </summary>
    Public Sub AbrirCupomFiscal(cliente As Global.Mireria.DataManager.Modelo.Cliente) Implements [Interface].IECF.AbrirCupomFiscal
        Try
            Dim vCNPJCPF As String = ""
            Dim vNome As String = ""
            Dim vEndereco1 As String = ""
            Dim vEndereco2 As String = ""

            vNome = cliente.NomeFantasia

            ' And evaluates both sides. VB string comparison treats Nothing as equal to
            ' String.Empty, so a missing RazaoSocial keeps NomeFantasia even when the setting asks
            ' for the corporate name.
            If Global.Mireria.Configuracao.MireriaConfig.Vendas_ImprimirRazaoSocial And cliente.RazaoSocial <> String.Empty Then vNome = cliente.RazaoSocial

            ' The address is cut into characters 1–40 and 41–79. Mid returns an empty string when
            ' the address has 40 characters or fewer. Example: an 85-character address sends 40
            ' and 39 characters and drops the last 6.
            mRetorno = InterfaceEpson.EPSON_Fiscal_Abrir_Cupom(Left(cliente.CNPJ, 20),
                                                               Left(vNome, 30),
                                                               Left(cliente.Endereco, 40),
                                                               Mid(cliente.Endereco, 41, 39),
                                                               2)
            If mRetorno <> 0 Then
                Dim vEX As EpsonFiscalException = ProcessarRetorno(mRetorno, "EPSON_Fiscal_Abrir_Cupom")
                Select Case vEX.Message
                    Case "Comando inválido para o documento atual"
                        Me.FecharRelatorio(TipoRelatorio.Gerencial)
                        Me.FecharRelatorio(TipoRelatorio.Vinculado)
                        Throw New EpsonFiscalException("", EpsonFiscalException.CodigoErro.CupomFiscalAberto)
                    Case Else
                        Throw vEX
                End Select
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Returns without looking at the library's status, so a drawer failure raises nothing here.
    ''' </summary>
    Public Sub AbrirGaveta() Implements [Interface].IECF.AbrirGaveta
        InterfaceEpson.EPSON_Impressora_Abrir_Gaveta()
    End Sub

    ''' <summary>
    ''' Opens the port at the configured speed on PortaSerial and sets portaAberta. If the open
    ''' fails but the printer's status decodes to "Resultado sem erro" (error code 0000), the
    ''' exception is swallowed: the method returns normally and portaAberta stays False. Every other
    ''' failure is rethrown.
    ''' </summary>
    Public Sub AbrirPorta() Implements [Interface].IECF.AbrirPorta
        Try
            mRetorno = InterfaceEpson.EPSON_Serial_Abrir_Porta(Global.Mireria.Configuracao.MireriaConfig.TEF_PortaVelocidade, PortaSerial)
            If mRetorno <> 0 Then
                Throw ProcessarRetorno(mRetorno, "EPSON_Serial_Abrir_PortaEx")
            Else
                portaAberta = True
            End If
        Catch ex As Exception
            ' Only this method treats a ProcessarRetorno result as success. VerificarEstado
            ' depends on it, because it calls AbrirPorta and only reports failures that get past
            ' this test.
            If ex.Message <> "Resultado sem erro" Then Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Opens the management report whose index is "1", with no lookup by name. Recovery from
    ''' "Comando inválido para o documento atual" works as in the indexed overload.
    ''' </summary>
    Public Sub AbrirGerencial() Implements [Interface].IECF.AbrirGerencial

        Try
            Dim strIndice As String = "1"

            mRetorno = InterfaceEpson.EPSON_NaoFiscal_Abrir_Relatorio_Gerencial(strIndice)
            If mRetorno <> 0 Then
                Dim ex As EpsonFiscalException = ProcessarRetorno(mRetorno, "EPSON_NaoFiscal_Abrir_Relatorio_Gerencial")
                Select Case ex.Message
                    ' Open reports are closed and the open is tried once more; a second failure
                    ' reaches the caller.
                    Case "Comando inválido para o documento atual"
                        Me.FecharRelatorio(TipoRelatorio.Gerencial)
                        Me.FecharRelatorio(TipoRelatorio.Vinculado)
                        mRetorno = InterfaceEpson.EPSON_NaoFiscal_Abrir_Relatorio_Gerencial(strIndice)
                        If mRetorno <> 0 Then Throw ProcessarRetorno(mRetorno, "EPSON_NaoFiscal_Abrir_Relatorio_Gerencial")
                    Case Else
                        Throw ex
                End Select
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Opens the report at a table index such as GetNumeroRG returns. The Short becomes plain
    ''' decimal text, so 3 is sent as "3", not "03". EmitirMeiosPagto, EmitirIdentificacaoPAFECF and
    ''' EmitirDAVGerencial all open their reports through this overload.
    ''' </summary>
    Public Sub AbrirGerencial(indice As Short) Implements [Interface].IECF.AbrirGerencial
        Try
            Dim strIndice As String
            strIndice = indice.ToString()
            mRetorno = InterfaceEpson.EPSON_NaoFiscal_Abrir_Relatorio_Gerencial(strIndice)
            If mRetorno <> 0 Then
                Dim ex As EpsonFiscalException = ProcessarRetorno(mRetorno, "EPSON_NaoFiscal_Abrir_Relatorio_Gerencial")
                Select Case ex.Message
                    ' Open reports are closed and the open is tried once more; a second failure
                    ' reaches the caller.
                    Case "Comando inválido para o documento atual"
                        Me.FecharRelatorio(TipoRelatorio.Gerencial)
                        Me.FecharRelatorio(TipoRelatorio.Vinculado)
                        mRetorno = InterfaceEpson.EPSON_NaoFiscal_Abrir_Relatorio_Gerencial(strIndice)
                        If mRetorno <> 0 Then Throw ProcessarRetorno(mRetorno, "EPSON_NaoFiscal_Abrir_Relatorio_Gerencial")
                    Case Else
                        Throw ex
                End Select
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Turns a Gerenciais value into the report name stored in the printer, looks up its index with
    ''' GetNumeroRG and opens that report. Unlike the other overloads, it closes any management
    ''' report first and has no retry, so the first failure is thrown.
    ''' </summary>
    Public Sub AbrirGerencial(tipoGerencial As Gerenciais) Implements [Interface].IECF.AbrirGerencial
        Try

            'Fecha o relatório se caso já esteja aberto.
            FecharRelatorio(TipoRelatorio.Gerencial)

            Dim vIndiceGerencial As Short
            ' A value not listed here, or a name missing from the printer's table, leaves the
            ' index at 0, and report "0" is requested. "CARTAO PRESENTE" is not among the names
            ' ConfigurarRelatorios registers, so it resolves only when the printer's table already
            ' holds it.
            If tipoGerencial = CalraRio.Mireria.Fiscal.Tipos.Gerenciais.ConferenciaMesa Then
                vIndiceGerencial = GetNumeroRG("CONFERENCIA MES")
            ElseIf tipoGerencial = CalraRio.Mireria.Fiscal.Tipos.Gerenciais.DavEmitidos Then
                vIndiceGerencial = GetNumeroRG("DAV EMITIDOS")
            ElseIf tipoGerencial = CalraRio.Mireria.Fiscal.Tipos.Gerenciais.MesasAbertas Then
                vIndiceGerencial = GetNumeroRG("MESAS ABERTAS")
            ElseIf tipoGerencial = CalraRio.Mireria.Fiscal.Tipos.Gerenciais.TransferenciaEntreMesas Then
                vIndiceGerencial = GetNumeroRG("TRANS ENTRE MES")
            ElseIf tipoGerencial = CalraRio.Mireria.Fiscal.Tipos.Gerenciais.MeiosPagto Then
                vIndiceGerencial = GetNumeroRG("MEIOS DE PAGTO")
            ElseIf tipoGerencial = CalraRio.Mireria.Fiscal.Tipos.Gerenciais.AbastecimentosPendentes Then
                vIndiceGerencial = GetNumeroRG("ABAST PENDENTE")
            ElseIf tipoGerencial = CalraRio.Mireria.Fiscal.Tipos.Gerenciais.ControleEncerrantes Then
                vIndiceGerencial = GetNumeroRG("CONT ENCERRANTE")
            ElseIf tipoGerencial = CalraRio.Mireria.Fiscal.Tipos.Gerenciais.CartaoPresente Then
                vIndiceGerencial = GetNumeroRG("CARTAO PRESENTE")
            End If

            ' A failed lookup is not caught before this point; the printer's answer to index "0"
            ' decides what error is thrown.
            mRetorno = InterfaceEpson.EPSON_NaoFiscal_Abrir_Relatorio_Gerencial(vIndiceGerencial.ToString())

            If mRetorno <> 0 Then Throw ProcessarRetorno(mRetorno, "EPSON_NaoFiscal_Abrir_Relatorio_Gerencial")
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Opens a linked credit/debit voucher for one payment. ObterNumeroFormaPagamento turns the
    ''' payment name into its two-character table number, and the amount is sent in thousandths. The
    ''' document argument is the fixed text "1".
    ''' </summary>
    Public Sub AbrirVinculado(formaPagamento As String, valorFormaPagamento As Decimal, numeroCupom As String) Implements [Interface].IECF.AbrirVinculado
        Try
            ' Convert.ToInt32 rounds the thousandths to the nearest integer, with halves going to
            ' the even neighbour: 10.5 becomes "10500", and 0.0005 becomes 0.5 and then "0".
            ' Amounts above 2,147,483.647 overflow Int32 and throw OverflowException.
            Dim strForma As String = ObterNumeroFormaPagamento(formaPagamento), strValor As String = Convert.ToInt32(valorFormaPagamento * 1000).ToString(), strDoc As String = "1"
            mRetorno = InterfaceEpson.EPSON_NaoFiscal_Abrir_CCD(strForma, strValor, 3, strDoc)
            If mRetorno <> 0 Then Throw ProcessarRetorno(mRetorno, "EPSON_NaoFiscal_Abrir_CCD")
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub AcionarGilhotina() Implements [Interface].IECF.AcionarGilhotina
        Try
            mRetorno = InterfaceEpson.EPSON_Impressora_Cortar_Papel()
            If mRetorno <> 0 Then Throw ProcessarRetorno(mRetorno, "EPSON_Impressora_Cortar_Papel")
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Metodo para acionar o avanço de linhas não-fiscais
    ''' </summary>
    ''' <param name="linhas"> numero de linhas a serem avançadas</param>
    ''' <param name="tipoDoc">tipo de documento a ter o avanço linhas realizado. Exemplo relatorio gerencial</param>
    ''' <remarks></remarks>
    Public Sub AvancarPapel(linhas As Integer, Optional tipoDoc As TipoRelatorio = TipoRelatorio.Gerencial) Implements [Interface].IECF.AvancarPapel
        ' The line count goes to EPSON_Impressora_Avancar_Papel unchanged; zero and negative
        ' counts are not filtered here, so the library's status decides.
        Try
            mRetorno = InterfaceEpson.EPSON_Impressora_Avancar_Papel(linhas)
            If mRetorno <> 0 Then Throw ProcessarRetorno(mRetorno, "EPSON_Impressora_Avancar_Papel")
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub AcrescentarUmCentavo(Optional numeroItem As Long = 1) Implements [Interface].IECF.AcrescentarUmCentavo
    End Sub

    ''' <summary>
    ''' Adjusts the value of an item. A positive valor sends False, the flag IniciarFechamento uses
    ''' for a surcharge; zero and negative values send True, the flag it uses for a discount. The
    ''' amount is always sent as an absolute value.
    ''' </summary>
    Public Sub AcrescentarValorItem(valor As Decimal) Implements [Interface].IECF.AcrescentarValorItem
        Try
            Dim vComplemento As Boolean = True

            If valor > 0 Then vComplemento = False

            ' Absolute value in thousandths, padded to at least four digits. 1.5 gives "1500", and
            ' 0.0025 gives "0003" because the custom format rounds the half away from zero. Larger
            ' values are not cut: 1234.5 gives "1234500".
            Dim strValor As String = (Math.Abs(valor) * 1000).ToString("0000")

            ' No item number is passed, so the printer decides which item receives the adjustment.
            mRetorno = InterfaceEpson.EPSON_Fiscal_Desconto_Acrescimo_Item(strValor, 3, vComplemento, False)
            If mRetorno <> 0 Then Throw ProcessarRetorno(mRetorno, "EPSON_Fiscal_Desconto_Acrescimo_Item")
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Cancels or closes whatever document VerificarDocumentoAberto reports. An open fiscal coupon
    ''' is cancelled; an open voucher, management report or non-fiscal receipt is closed with True.
    ''' With nothing open, EPSON_Fiscal_Cancelar_Cupom is still called. Any nonzero result raises a
    ''' fixed message instead of the ProcessarRetorno text.
    ''' </summary>
    Public Sub CancelarCupom(Optional vendaNaoSalva As Boolean = False) Implements [Interface].IECF.CancelarCupom
        Try
            ' Each ElseIf calls VerificarDocumentoAberto again, so every test is a separate
            ' printer query that also overwrites mRetorno. For state "03" or any unlisted code no
            ' branch runs, and the check below sees the status of the last state query.
            If VerificarDocumentoAberto() = CUPOM_FISCAL_ABERTO Then
                mRetorno = InterfaceEpson.EPSON_Fiscal_Cancelar_Cupom()
            ElseIf VerificarDocumentoAberto() = COMPROVANTE_DE_CREDITO_DEBITO_ABERTO Then
                mRetorno = InterfaceEpson.EPSON_NaoFiscal_Fechar_CCD(True)
            ElseIf VerificarDocumentoAberto() = RELATORIO_GERENCIAL_ABERTO Then
                mRetorno = InterfaceEpson.EPSON_NaoFiscal_Fechar_Relatorio_Gerencial(True)
            ElseIf VerificarDocumentoAberto() = CUPOM_NAO_FISCAL_ABERTO Then
                mRetorno = InterfaceEpson.EPSON_NaoFiscal_Fechar_Comprovante(True)
            ElseIf VerificarDocumentoAberto() = NAO_HA_CUPOM_ABERTO Then
                ' With no document open, the same cancel call as for an open coupon is made, and
                ' its status alone decides the outcome.
                mRetorno = InterfaceEpson.EPSON_Fiscal_Cancelar_Cupom()
            End If
            If mRetorno <> 0 Then Throw New Exception("Não foi possível cancelar o cupom fiscal.")
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' The item number is sent as decimal text, so item 3 becomes "3"; range checks are left to the
    ''' printer.
    ''' </summary>
    Public Sub CancelarItem(strItem As Integer) Implements [Interface].IECF.CancelarItem
        Try
            Dim item As String = strItem.ToString()
            mRetorno = InterfaceEpson.EPSON_Fiscal_Cancelar_Item(item)
            If mRetorno <> 0 Then Throw ProcessarRetorno(mRetorno, "EPSON_Fiscal_Cancelar_Item")
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Needs no number: the library cancels the last registered item.
    ''' </summary>
    Public Sub CancelarItem() Implements [Interface].IECF.CancelarItem
        Try
            mRetorno = InterfaceEpson.EPSON_Fiscal_Cancelar_Ultimo_Item()
            If mRetorno <> 0 Then Throw ProcessarRetorno(mRetorno, "EPSON_Fiscal_Cancelar_Ultimo_Item")
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Registers the nine management-report names used by GetNumeroRG and the Emitir* report
    ''' methods, then one non-fiscal totalizer. No registration's status is checked. A name the
    ''' printer refuses does not stop the rest, and no error reaches the caller; only an exception
    ''' thrown by the library call itself reaches the Catch.
    ''' </summary>
    Public Sub ConfigurarRelatorios() Implements [Interface].IECF.ConfigurarRelatorios
        Try

            Dim vRelatorio As String

            'Reconfigurar os nomes dos Relatórios Gerenciais
            vRelatorio = "MEIOS DE PAGTO"
            ' Every name is at most 15 characters. GetNumeroRG finds these names with
            ' String.Contains, which is ordinal and case-sensitive even under Option Compare Text,
            ' so lookups must use exactly these spellings.
            InterfaceEpson.EPSON_Config_Relatorio_Gerencial(vRelatorio)

            vRelatorio = "IDENT PAF-ECF"
            InterfaceEpson.EPSON_Config_Relatorio_Gerencial(vRelatorio)

            vRelatorio = "DAV EMITIDOS"
            InterfaceEpson.EPSON_Config_Relatorio_Gerencial(vRelatorio)

            vRelatorio = "CONFERENCIA MES"
            InterfaceEpson.EPSON_Config_Relatorio_Gerencial(vRelatorio)

            vRelatorio = "MESAS ABERTAS"
            InterfaceEpson.EPSON_Config_Relatorio_Gerencial(vRelatorio)

            vRelatorio = "TRANS ENTRE MES"
            InterfaceEpson.EPSON_Config_Relatorio_Gerencial(vRelatorio)

            vRelatorio = "ABAST PENDENTE"
            InterfaceEpson.EPSON_Config_Relatorio_Gerencial(vRelatorio)

            vRelatorio = "CONT ENCERRANTE"
            InterfaceEpson.EPSON_Config_Relatorio_Gerencial(vRelatorio)

            vRelatorio = "CONFIGURACAO"
            InterfaceEpson.EPSON_Config_Relatorio_Gerencial(vRelatorio)

            vRelatorio = "Receb.Debitos"
            Dim vAvanco As Integer = 0
            ' The totalizer goes through EPSON_Config_Totalizador_NaoFiscal with vAvanco set to 0,
            ' not into the management-report table.
            InterfaceEpson.EPSON_Config_Totalizador_NaoFiscal(vRelatorio, vAvanco)

        Catch ex As Exception
            ' Adds an Exception.Data entry whose key and value are both the object's ToString()
            ' text plus the method name, so a handler higher up can see where the exception
            ' passed.
            ex.Data.Add($"{ToString()}.{System.Reflection.MethodBase.GetCurrentMethod().Name}", $"{ToString()}.{System.Reflection.MethodBase.GetCurrentMethod().Name}")
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Converts the tax code that VenderItem gets from ECF.ConverterAliquota into the text it
    ''' sends: "01" and "02" become "Ta" and "Tb", doubled letters collapse to one, and any other
    ''' code passes unchanged. Under Option Compare Text, "ff" also becomes "F".
    ''' </summary>
    Private Function ConverterSituacao(s As String) As String
        Select Case s
            Case CUPOM_FISCAL_ABERTO
                Return "Ta"
            Case COMPROVANTE_DE_CREDITO_DEBITO_ABERTO
                Return "Tb"
            Case "FF"
                Return "F"
            Case "II"
                Return "I"
            Case "NN"
                Return "N"
            Case Else
                Return s
        End Select
    End Function

    ''' <summary>
    ''' Registers a payment in the open fiscal coupon. The payment name becomes its table number
    ''' through ObterNumeroFormaPagamento, and the amount goes through Double into thousandths: 25.5
    ''' gives 25500 and the text "25500". Double.ToString formats with the current culture.
    ''' </summary>
    Public Sub EfetuarPagamento(forma As String, valor As Decimal) Implements [Interface].IECF.EfetuarPagamento
        Try
            Dim strForma As String = ObterNumeroFormaPagamento(forma), strValor As String = (CDbl(valor) * 1000).ToString()
            mRetorno = InterfaceEpson.EPSON_Fiscal_Pagamento(strForma, strValor, 3, "", "")
            If mRetorno <> 0 Then Throw ProcessarRetorno(mRetorno, "EPSON_Fiscal_Pagamento")
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Reads the journey data first. When the journey is closed it opens a new one instead of
    ''' printing an X reading; otherwise it prints the X reading. The status of
    ''' EPSON_Obter_Dados_Jornada is not checked before its buffer is sliced.
    ''' </summary>
    Public Sub EmitirLeituraX() Implements [Interface].IECF.EmitirLeituraX
        Try
            '---------------------------------------------------------------------------
            'verifica se o relogio está configurado
            Dim vBuffer As System.Text.StringBuilder = New StringBuilder(68, 68)
            mRetorno = InterfaceEpson.EPSON_Obter_Dados_Jornada(vBuffer)
            ' Character 64 of the 68-character journey buffer is the same flag
            ' VerificarStatusFiscal reads as jornadaAberta.
            Dim vJornadaAberta As String = vBuffer.ToString.Substring(64, 1)
            ' This exception is built from the printer state before the journey is opened; a failed
            ' open below throws one built after the attempt instead.
            Dim vEX As EpsonFiscalException = ProcessarRetorno(mRetorno, "EPSON_RelatorioFiscal_Abrir_Jornada")
            '1 - Em vendas
            '2 - Pendente Z -se memória operacional esgotada
            '3 - Pendente Z Limite Fiscal
            '4 - Memória Fiscal inicializada
            '5 - Memória Fiscal não inicializada
            '6 - Requer intervenção técnica

            '----------------------------------------------------------------------------
            'Se a jornada estiver fechada, não emite leitura X e abre uma nova jornada.

            If CInt(vJornadaAberta) = False Then
                ' CInt turns the flag into a number, and False compares as 0. So "0" opens a
                ' journey, while "1" or any other digit takes the X-reading branch. A non-digit
                ' flag makes CInt throw InvalidCastException.
                mRetorno = InterfaceEpson.EPSON_RelatorioFiscal_Abrir_Jornada()
                If mRetorno <> 0 Then Throw ProcessarRetorno(mRetorno, "EPSON_RelatorioFiscal_Abrir_Jornada")
            Else
                'Ao executar um leitura X em sua impressora, a Epson ECF ag cria um rompimento da jornada
                '2013-10-01 , para que ele  saiba quando algum movimento ocorreu entre a ultima operaç ao efetuada
                '02.02.02.1 A rela çã o de redu çõ es bem como a primeira redução do período posterior à
                'intervenção, dispostas na Leitura da Memória Fiscal, devem ser gravadas, na arquivos que
                'continham esses dados -JORNADA.MF.
                mRetorno = InterfaceEpson.EPSON_RelatorioFiscal_LeituraX
                If mRetorno <> 0 Then Throw ProcessarRetorno(mRetorno, "EPSON_RelatorioFiscal_LeituraX")
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Has the library save the X reading as x.txt in the configured PAF folder, then returns the
    ''' whole file as text. The file is opened only after a zero status. Path.Combine adds a
    ''' separator when the folder lacks one.
    ''' </summary>
    Public Function ReceberLeituraX() As String Implements [Interface].IECF.ReceberLeituraX
        '31/10/2011
        Try
            Dim arqX = "x.txt", arqXCompleto = System.IO.Path.Combine(Global.Mireria.Configuracao.MireriaConfig.PAF_PastaDemaisArquivos, arqX)
            mRetorno = InterfaceEpson.EPSON_RelatorioFiscal_Salvar_LeituraX(arqXCompleto)
            If mRetorno <> 0 Then Throw ProcessarRetorno(mRetorno, "EPSON_RelatorioFiscal_Salvar_LeituraX")

            Using sr As New System.IO.StreamReader(arqXCompleto)
                Return sr.ReadToEnd
            End Using
        Catch ex As Exception
            ' Same Data tagging as in ConfigurarRelatorios, keyed with this method's name.
            ex.Data.Add($"{ToString()}.{System.Reflection.MethodBase.GetCurrentMethod().Name}", $"{ToString()}.{System.Reflection.MethodBase.GetCurrentMethod().Name}")
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Requests a fiscal-memory reading for a date range. Each date becomes ddMMyyyy, so day 5 of
    ''' month 3 gives "0503" followed by the four-digit year. Two codes are added into one argument:
    ''' simples picks 3 or 1, and modo picks 4 (Documento) or 16. Documento with simples sends 7;
    ''' the other mode without simples sends 17.
    ''' </summary>
    Public Sub EmitirMemoriaFiscal(dataInicial As Date, dataFinal As Date, simples As Boolean, modo As ImpressaoMF) Implements [Interface].IECF.EmitirMemoriaFiscal
        Dim vRetorno As Integer
        Try
            Dim Dados As String = Space(1024)
            'Montando strDataInicial
            Dim Data_Inicial As String = String.Format("{0:D2}", dataInicial.Day) + String.Format("{0:D2}", dataInicial.Month) + String.Format("{0:D4}", dataInicial.Year)
            'Montando strDataFinal
            Dim Data_Final As String = String.Format("{0:D2}", dataFinal.Day) + String.Format("{0:D2}", dataFinal.Month) + String.Format("{0:D4}", dataFinal.Year)

            Dim strTipoDownload As Integer = 0
            If simples = True Then
                strTipoDownload = 3
            Else
                strTipoDownload = 1
            End If

            Dim strTipoImpressao As Integer = 0
            If modo = ImpressaoMF.Documento Then
                strTipoImpressao = 4
            Else
                strTipoImpressao = 16
            End If

            Dim nomeArquivoXML As String = Global.Mireria.Configuracao.MireriaConfig.PAF_PastaMemoriaFiscal & "\MEMORIAFISCAL.txt"

            ' Dados is a 1024-character buffer whose size goes in the last argument. vRetorno is
            ' never assigned, so its text is "0". The file argument is MEMORIAFISCAL.txt joined to
            ' the folder with a backslash.
            mRetorno = InterfaceEpson.EPSON_RelatorioFiscal_Leitura_MF(Data_Inicial, Data_Final, strTipoImpressao + strTipoDownload, Dados, nomeArquivoXML, vRetorno.ToString, 1024)

            If mRetorno <> 0 Then Throw ProcessarRetorno(mRetorno, "EPSON_RelatorioFiscal_Leitura_MF")

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Same request over a range of Z-reduction counters. The CRZ numbers go as plain decimal text,
    ''' and the download code is 2 or 0 instead of 3 or 1, so the sums are 6, 4, 18 or 16.
    ''' </summary>
    Public Sub EmitirMemoriaFiscal(crziInicial As Integer, crzFinal As Integer, simples As Boolean, modo As ImpressaoMF) Implements [Interface].IECF.EmitirMemoriaFiscal
        Dim vRetorno As Integer
        Try
            Dim Dados As String = Space(1024)
            Dim strTipoDownload As Integer = 0
            If simples = True Then
                strTipoDownload = 2
            Else
                strTipoDownload = 0
            End If

            Dim strTipoImpressao As Integer = 0
            If modo = ImpressaoMF.Documento Then
                strTipoImpressao = 4
            Else
                strTipoImpressao = 16
            End If

            Dim nomeArquivoXML As String = Global.Mireria.Configuracao.MireriaConfig.PAF_PastaMemoriaFiscal & "\MEMORIAFISCAL.txt"

            mRetorno = InterfaceEpson.EPSON_RelatorioFiscal_Leitura_MF(crziInicial.ToString, crzFinal.ToString, strTipoImpressao + strTipoDownload, Dados, nomeArquivoXML, vRetorno.ToString, 1024)

            If mRetorno <> 0 Then Throw ProcessarRetorno(mRetorno, "EPSON_RelatorioFiscal_Leitura_MF")

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' When the last Z reduction's movement month differs from the printer clock's month, prints
    ''' the fiscal memory for that reduction's whole month, in Documento mode without simples. The
    ''' range runs from day 1 to Date.DaysInMonth, which is 29 for February in a leap year. Only
    ''' month numbers are compared, and DataHoraAtual falls back to Date.Now when the printer clock
    ''' can't be read.
    ''' </summary>
    Public Sub EmitirMemoriaFiscalAutomatica() Implements [Interface].IECF.EmitirMemoriaFiscalAutomatica
        Try
            Dim dadosRZ As DateTime = Me.DadosReducaoZ.DataMovimento
            Dim dataAtual = Me.DataHoraAtual

            If dadosRZ.Month <> Me.DataHoraAtual.Month Then
                Me.EmitirMemoriaFiscal(New DateTime(dadosRZ.Year,
                                        dadosRZ.Month, 1),
                               New Date(dadosRZ.Year, dadosRZ.Month, Date.DaysInMonth(dadosRZ.Year, dadosRZ.Month)),
                               False,
                               ImpressaoMF.Documento)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Finds a payment method's number in the 881-character payment table. InStr returns the
    ''' 1-based start of the first case-insensitive match, and Substring(start − 3, 2) returns the
    ''' two characters just before the name. Example: a table starting "01Dinheiro" and forma
    ''' "dinheiro" give InStr 3, then Substring(0, 2), which is "01". A name that is absent, or that
    ''' starts in the first two characters, gives a negative start, and Substring throws
    ''' ArgumentOutOfRangeException.
    ''' </summary>
    Private Function ObterNumeroFormaPagamento(forma As String) As String
        Try
            Dim vBuffer As String
            vBuffer = Space(881)
            mRetorno = InterfaceEpson.EPSON_Obter_Tabela_Pagamentos(vBuffer)
            ' The first occurrence wins: a name that also appears inside an earlier entry's text
            ' takes that entry's number.
            Dim IndexInicio As Integer = InStr(vBuffer, forma, CompareMethod.Text)
            Return vBuffer.Substring(IndexInicio - 3, 2)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Issues the Z reduction stamped with the printer clock as ddMMyyyy and HHmmss. If the clock
    ''' can't be read, DataHoraAtual supplies Date.Now instead. vMapaRetorno is a six-character
    ''' buffer of four spaces followed by CR LF.
    ''' </summary>
    Public Sub EmitirReducaoZ() Implements [Interface].IECF.EmitirReducaoZ
        Try
            Dim vMapaRetorno As String = Space(4) & vbCrLf
            Dim vDataAtual As Date = DataHoraAtual
            Dim vData As String = vDataAtual.ToString("ddMMyyyy")
            Dim vHora As String = vDataAtual.ToString("HHmmss")

            mRetorno = InterfaceEpson.EPSON_RelatorioFiscal_RZ(vData, vHora, 2, vMapaRetorno)
            If mRetorno <> 0 Then Throw ProcessarRetorno(mRetorno, "EPSON_RelatorioFiscal_RZ")
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Registers a cash withdrawal. The amount is rounded to two places and sent as digits with the
    ''' comma removed, which yields cents only where the current culture writes a comma decimal
    ''' separator: 150.5 becomes "150,50" and then "15050". Under a culture that writes a point, the
    ''' text keeps the point.
    ''' </summary>
    Public Sub EmitirSangria(valor As Decimal, mensagem As String) Implements [Interface].IECF.EmitirSangria
        Try
            ' Format rounds halves away from zero and CDec keeps both decimals, so 10.005 becomes
            ' 10.01 and 7 becomes 7.00. That keeps the last two digits of the text as cents.
            valor = CDec(Format(valor, "0.00"))
            Dim strValor = valor.ToString.Replace(",", "")
            Dim strFormato As Integer = 2

            mRetorno = InterfaceEpson.EPSON_NaoFiscal_Sangria(strValor, strFormato)
            If mRetorno <> 0 Then Throw ProcessarRetorno(mRetorno, "EPSON_NaoFiscal_Sangria")
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Registers a change-fund deposit with the same amount handling as EmitirSangria. When any
    ''' document is open (a state other than "00"), a cancel of the non-fiscal receipt is sent
    ''' first. Its status is overwritten by the next call and never checked, so the deposit call's
    ''' own status decides success.
    ''' </summary>
    Public Sub EmitirSuprimento(valor As Decimal, mensagem As String) Implements [Interface].IECF.EmitirSuprimento
        Try
            valor = CDec(Format(valor, "0.00"))

            If VerificarStatusCupomFiscalAberto() Then
                mRetorno = InterfaceEpson.EPSON_NaoFiscal_Cancelar_Comprovante()
            End If

            Dim strValor As String = valor.ToString.Replace(",", "")
            Dim strFormato As Integer = 2
            mRetorno = InterfaceEpson.EPSON_NaoFiscal_Fundo_Troco(strValor, strFormato)
            If mRetorno <> 0 Then Throw ProcessarRetorno(mRetorno, "EPSON_NaoFiscal_Fundo_Troco")
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Stores the logged-in company's data in the printer, each field cut with Left to its limit:
    ''' name 35, street 34, number 5, district 15, city 30, CEP 8, fax 10, phone 12, with "O MESMO"
    ''' as contact. It then exports MF/MFD data for the date range to the file SAIDAS in the
    ''' configured folder. A failed configuration throws before the export is attempted.
    ''' </summary>
    Public Sub EmitirSintegra(dataInicial As DateTime, dataFinal As DateTime, Optional registro As Short = 0, Optional convenio As String = "1") Implements [Interface].IECF.EmitirSintegra
        Try

            Dim strEstabel = Left(Global.CalraRio.Mireria.Util.Sessao.EmpresaLogada.RazaoSocial, 35)
            Dim strEndereco = Left(Global.CalraRio.Mireria.Util.Sessao.EmpresaLogada.Endereco, 34)
            Dim strNumero = Left(Global.CalraRio.Mireria.Util.Sessao.EmpresaLogada.Numero, 5)
            Dim strComplemento = " "
            Dim strBairro = Left(Global.CalraRio.Mireria.Util.Sessao.EmpresaLogada.Bairro, 15)
            Dim strCidade = Left(Global.CalraRio.Mireria.Util.Sessao.EmpresaLogada.Cidade, 30)
            Dim strCEP = Left(Global.CalraRio.Mireria.Util.Sessao.EmpresaLogada.CEP, 8)
            Dim strFax = Left(Global.CalraRio.Mireria.Util.Sessao.EmpresaLogada.Fax, 10)
            Dim strFone = Left(Global.CalraRio.Mireria.Util.Sessao.EmpresaLogada.Fone, 12)
            Dim strContato = "O MESMO"

            ' UF is passed whole, while the other company fields are cut with Left.
            mRetorno = InterfaceEpson.EPSON_Config_Dados_Sintegra(strEstabel, strEndereco, strNumero, strComplemento, strBairro, strCidade, strCEP, Global.CalraRio.Mireria.Util.Sessao.EmpresaLogada.UF, strFax, strFone, strContato)

            If mRetorno <> 0 Then Throw ProcessarRetorno(mRetorno, "EPSON_Config_Dados_Sintegra")

            Dim strDataInicial = dataInicial.Day.ToString("00") + dataInicial.Month.ToString("00") + dataInicial.Year.ToString("0000")
            Dim strDataFinal = dataFinal.Day.ToString("00") + dataFinal.Month.ToString("00") + dataFinal.Year.ToString("0000")
            Dim strNomeArquivo = Global.Mireria.Configuracao.MireriaConfig.PAF_PastaSintegra & "\SAIDAS"

            ' This call differs from the EmitirEspelhoMFD and EmitirArquivoMFD exports only in its
            ' numeric arguments and its target file.
            mRetorno = InterfaceEpson.EPSON_Obter_Dados_MF_MFD(strDataInicial, strDataFinal, 0, 0, 0, 127, strNomeArquivo)

            If mRetorno <> 0 Then Throw ProcessarRetorno(mRetorno, "EPSON_Obter_Dados_MF_MFD")

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Exports the MFD mirror for a date range to ESPELHO in the configured mirror folder. The call
    ''' is the same as EmitirArquivoMFD's, with different numeric arguments.
    ''' </summary>
    Public Sub EmitirEspelhoMFD(dataInicial As Date, dataFinal As Date) Implements [Interface].IECF.EmitirEspelhoMFD
        Try
            Dim strDataInicial = dataInicial.Day.ToString("00") + dataInicial.Month.ToString("00") + dataInicial.Year.ToString("0000")
            Dim strDataFinal = dataFinal.Day.ToString("00") + dataFinal.Month.ToString("00") + dataFinal.Year.ToString("0000")
            Dim strNomeArquivo = Global.Mireria.Configuracao.MireriaConfig.PAF_PastaEspelhoMFD & "\ESPELHO"

            mRetorno = InterfaceEpson.EPSON_Obter_Dados_MF_MFD(strDataInicial, strDataFinal, 0, 65535, 0, 0, strNomeArquivo)
            If mRetorno <> 0 Then Throw ProcessarRetorno(mRetorno, "EPSON_Obter_Dados_MF_MFD")
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Same export over a COO range. The numbers go as plain decimal text, and the third argument
    ''' is 2 instead of 0; the rest matches the date overload.
    ''' </summary>
    Public Sub EmitirEspelhoMFD(cooInicial As Integer, cooFinal As Integer) Implements [Interface].IECF.EmitirEspelhoMFD
        Try
            Dim strCooInicial = cooInicial.ToString, strCooFinal = cooFinal.ToString
            Dim strNomeArquivo = Global.Mireria.Configuracao.MireriaConfig.PAF_PastaEspelhoMFD & "\ESPELHO"

            mRetorno = InterfaceEpson.EPSON_Obter_Dados_MF_MFD(strCooInicial, strCooFinal, 2, 65535, 0, 0, strNomeArquivo)
            If mRetorno <> 0 Then Throw ProcessarRetorno(mRetorno, "EPSON_Obter_Dados_MF_MFD")
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Exports the MFD file for a date range to ARQUIVO in the configured folder, with 3 as the
    ''' fifth argument. The three-argument overload with a nonzero tipoDownload makes exactly this
    ''' call.
    ''' </summary>
    Public Sub EmitirArquivoMFD(dataInicial As Date, dataFinal As Date) Implements [Interface].IECF.EmitirArquivoMFD
        Try
            Dim strDataInicial = dataInicial.Day.ToString("00") + dataInicial.Month.ToString("00") + dataInicial.Year.ToString("0000")
            Dim strDataFinal = dataFinal.Day.ToString("00") + dataFinal.Month.ToString("00") + dataFinal.Year.ToString("0000")
            Dim strNomeArquivo = Global.Mireria.Configuracao.MireriaConfig.PAF_PastaArquivoMFD & "\ARQUIVO"

            mRetorno = InterfaceEpson.EPSON_Obter_Dados_MF_MFD(strDataInicial, strDataFinal, 0, 0, 3, 0, strNomeArquivo)
            If mRetorno <> 0 Then Throw ProcessarRetorno(mRetorno, "EPSON_Obter_Dados_MF_MFD")
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub EmitirArquivoMFD(dataInicial As Date, dataFinal As Date, tipoDownload As Integer) Implements [Interface].IECF.EmitirArquivoMFD
        Try
            Dim strTipoDownload As Integer
            ' tipoDownload 0 sends 9; every other value, negatives included, sends 3.
            If tipoDownload = 0 Then
                strTipoDownload = 9
            Else
                strTipoDownload = 3
            End If

            Dim strDataInicial = dataInicial.Day.ToString("00") + dataInicial.Month.ToString("00") + dataInicial.Year.ToString("0000")
            Dim strDataFinal = dataFinal.Day.ToString("00") + dataFinal.Month.ToString("00") + dataFinal.Year.ToString("0000")
            Dim strNomeArquivo = Global.Mireria.Configuracao.MireriaConfig.PAF_PastaArquivoMFD & "\ARQUIVO"

            mRetorno = InterfaceEpson.EPSON_Obter_Dados_MF_MFD(strDataInicial, strDataFinal, 0, 0, strTipoDownload, 0, strNomeArquivo)
            If mRetorno <> 0 Then Throw ProcessarRetorno(mRetorno, "EPSON_Obter_Dados_MF_MFD")
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub EmitirArquivoMFD(cooInicial As Integer, cooFinal As Integer) Implements [Interface].IECF.EmitirArquivoMFD
        ' Both COO-range overloads throw at once, so callers must use the date overloads with this
        ' printer.
        Throw New Exception("Função não suportada pelo modelo de ECF utilizado.")
    End Sub

    Public Sub EmitirArquivoMFD(cooInicial As Integer, cooFinal As Integer, tipoDownload As Integer) Implements [Interface].IECF.EmitirArquivoMFD
        Throw New Exception("Função não suportada pelo modelo de ECF utilizado.")
    End Sub

    ''' <summary>
    ''' Prints the payment-methods report inside the "MEIOS DE PGTO" management report, registering
    ''' that name first if the table lacks it. "MEIOS DE PAGTO", which ConfigurarRelatorios
    ''' registers and AbrirGerencial(MeiosPagto) opens, is spelled differently, so they are separate
    ''' table entries. The sections are fiscal totals, non-fiscal totals, per-day groups from
    ''' TotaisPorFormaAgrupado and a period total; the report is closed on success and, through the
    ''' Catch, on failure.
    ''' </summary>
    Public Sub EmitirMeiosPagto(dataInicial As Date, dataFinal As Date) Implements [Interface].IECF.EmitirMeiosPagto
        Try
            Dim strNomeRelatorio As String
            Dim numRelatorio As Short = GetNumeroRG("MEIOS DE PGTO")

            ' GetNumeroRG returns 0 for an unknown name. After registering, the lookup is
            ' repeated; if it still gives 0, report "0" is opened.
            If numRelatorio = 0 Then
                strNomeRelatorio = "MEIOS DE PGTO"
                mRetorno = InterfaceEpson.EPSON_Config_Relatorio_Gerencial(strNomeRelatorio)
                If mRetorno <> 0 Then Throw ProcessarRetorno(mRetorno, "EPSON_Config_Relatorio_Gerencial")
                numRelatorio = GetNumeroRG("MEIOS DE PGTO")
            End If

            ' If the printer answers "Comando inválido para o documento atual", the indexed
            ' overload closes open reports and retries once.
            Me.AbrirGerencial(numRelatorio)

            ' ImprimirLinhaRelatorio strips every CR and LF and splits text into 56-character
            ' pieces, so the vbCrLf added to lines here never produces blank lines.
            ImprimirLinhaRelatorio("IDENTIF.         TIPO DOC.      VL. ACUMUL. (R$)", False)
            ImprimirLinhaRelatorio("        DATA", False)
            ImprimirLinhaRelatorio("------------------------------------------------", False)
            ImprimirLinhaRelatorio("------------------------------------------------", True)
            ImprimirLinhaRelatorio(vbCrLf & "Operações fiscais: " & dataInicial.ToShortDateString & " a " & dataFinal.ToShortDateString & vbCrLf, True)
            ImprimirLinhaRelatorio("------------------------------------------------", True)

            'Emitir Totalizador através da classe TotaisPorFormaAgrupado
            'Ele é necessário para que as informações de TotaisPorForma sejam 
            'agrupadas referente ao seu Totalizador
            Dim listPagto As ArrayList = Nothing
            Dim TotalizadorAgrupado As New TotaisPorFormaAgrupado

            For Each tp As TotaisPorForma In listPagto
                Dim espacosAntesForma, espacosAposForma, recuoData As Integer

                ' Column layout: document id, 15 spaces, the payment name padded to 15 characters,
                ' then the value with two decimals. "DINHEIRO" (8 characters) gets 7 spaces after
                ' it. A name longer than 15 characters gives Space a negative count, and Space
                ' throws ArgumentException.
                espacosAntesForma = 15
                espacosAposForma = 15 - tp.FormaPagamento.Length
                recuoData = 8

                'Adicionando todas as formas agrupadas.
                TotalizadorAgrupado.Add(tp.IdDoc, tp.ValorAcumulado)

                ImprimirLinhaRelatorio(tp.IdDoc _
                                       & Space(espacosAntesForma) _
                                       & tp.FormaPagamento _
                                       & Space(espacosAposForma) _
                                       & tp.ValorAcumulado.ToString("0.00"), False)

                ' The date gets a line of its own, indented 8 spaces.
                ImprimirLinhaRelatorio(Space(recuoData) & tp.DataAcumulado, False)

            Next

            ImprimirLinhaRelatorio("------------------------------------------------", True)
            ImprimirLinhaRelatorio(vbCrLf & "Operações não fiscais: " & dataInicial.ToShortDateString & " a " & dataFinal.ToShortDateString & vbCrLf, True)
            ImprimirLinhaRelatorio("------------------------------------------------", True)

            Dim listPagtoNF As ArrayList = Nothing

            For Each tp As TotaisPorForma In listPagtoNF
                Dim espacosAntesForma, espacosAposForma, recuoData As Integer

                espacosAntesForma = 15
                espacosAposForma = 15 - tp.FormaPagamento.Length
                recuoData = 8

                'Adicionando todas as formas agrupadas para que seja exibida no acumulado.
                TotalizadorAgrupado.Add(tp.IdDoc, tp.ValorAcumulado)

                ' Here the value line and the date form one call. With CR/LF removed they print as
                ' one continuous text, broken only every 56 characters.
                ImprimirLinhaRelatorio(tp.IdDoc _
                                       & Space(espacosAntesForma) _
                                       & tp.FormaPagamento _
                                       & Space(espacosAposForma) _
                                       & tp.ValorAcumulado.ToString("0.00") & vbCrLf _
                                       & Space(recuoData) & tp.DataAcumulado & vbCrLf, True)

            Next

            ImprimirLinhaRelatorio("------------------------------------------------", True)
            ImprimirLinhaRelatorio(vbCrLf & "Totalizador por dia" & vbCrLf, True)
            ImprimirLinhaRelatorio("------------------------------------------------", True)

            For Each strTot As String In TotalizadorAgrupado.LinhaAcumulada
                ImprimirLinhaRelatorio(strTot, True)
            Next

            ImprimirLinhaRelatorio("------------------------------------------------", True)
            ImprimirLinhaRelatorio(vbCrLf & "Totalizador no periodo: " & dataInicial.ToShortDateString & " a " & dataFinal.ToShortDateString & vbCrLf, True)

            Dim valorAcumulado As Decimal

            ' The period total sums only the fiscal list. The non-fiscal amounts appear in the
            ' per-day groups but not in this figure.
            For Each t As TotaisPorForma In listPagto
                valorAcumulado += t.ValorAcumulado
            Next

            ImprimirLinhaRelatorio(valorAcumulado.ToString("0.00") & vbCrLf, True)

            FecharRelatorio(TipoRelatorio.Gerencial)
        Catch ex As Exception
            ' The report opened above is closed, so it does not block the next document (with none
            ' open, FecharRelatorio does nothing).
            FecharRelatorio(TipoRelatorio.Gerencial)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Prints the software identification inside the "IDENT PAF-ECF" management report, registering
    ''' the name when missing, then closes it. Each line is a label plus a value from the
    ''' configuration or the Informacoes settings, including the MD5 texts of the program files.
    ''' Unlike EmitirMeiosPagto, no Catch closes the report when a line fails.
    ''' </summary>
    Public Sub EmitirIdentificacaoPAFECF() Implements [Interface].IECF.EmitirIdentificacaoPAFECF
        Try
            Dim strNomeRelatorio As String
            Dim numRelatorio As Short = GetNumeroRG("IDENT PAF-ECF")

            If numRelatorio = 0 Then
                strNomeRelatorio = "IDENT PAF-ECF"
                mRetorno = InterfaceEpson.EPSON_Config_Relatorio_Gerencial(strNomeRelatorio)
                If mRetorno <> 0 Then Throw ProcessarRetorno(mRetorno, "EPSON_Config_Relatorio_Gerencial")
                numRelatorio = GetNumeroRG("IDENT PAF-ECF")
            End If

            Me.AbrirGerencial(numRelatorio)

            ImprimirLinhaRelatorio("Número Laudo: " & Global.Mireria.Configuracao.MireriaConfig.PAF_NumeroLaudo, False)
            ImprimirLinhaRelatorio("CNPJ Empresa Desenvolvedora: " & Global.Mireria.Configuracao.Informacoes.CNPJ, True)
            ImprimirLinhaRelatorio("Razão Social: " & Global.Mireria.Configuracao.Informacoes.RazaoSocial, True)
            ImprimirLinhaRelatorio("Endereço: " & Global.Mireria.Configuracao.Informacoes.Endereco, True)
            ImprimirLinhaRelatorio("Tefefone: " & Global.Mireria.Configuracao.Informacoes.Fone, True)
            ImprimirLinhaRelatorio("Contato: " & Global.Mireria.Configuracao.Informacoes.Contato, True)
            ImprimirLinhaRelatorio("Nome Comercial: " & Global.Mireria.Configuracao.Informacoes.NomeComercial, True)
            ImprimirLinhaRelatorio("Versão: " & Global.Mireria.Configuracao.Informacoes.Versao, True)
            ImprimirLinhaRelatorio("Principal Arquivo Executável: Mireria.exe", True)
            ImprimirLinhaRelatorio(Global.Mireria.Configuracao.Informacoes.MD5Aplicativo, True)
            ImprimirLinhaRelatorio("Demais arquivos", True)

            ImprimirLinhaRelatorio("Mireria.exe", True)
            ImprimirLinhaRelatorio(Global.Mireria.Configuracao.Informacoes.MD5Aplicativo, True)
            ImprimirLinhaRelatorio("Arquivo: " & Global.Mireria.Configuracao.Informacoes.NomeMireriaLib1, True)
            ImprimirLinhaRelatorio(Global.Mireria.Configuracao.Informacoes.MD5Lib1, True)
            ImprimirLinhaRelatorio("Arquivo: Bemafi32.dll", True)
            ImprimirLinhaRelatorio(Global.Mireria.Configuracao.Informacoes.MD5Bematech, True)
            ImprimirLinhaRelatorio("Arquivo: DarumaFrameWork.dll", True)
            ImprimirLinhaRelatorio(Global.Mireria.Configuracao.Informacoes.MD5Daruma, True)
            ImprimirLinhaRelatorio("Arquivo: Elgin.dll", True)
            ImprimirLinhaRelatorio(Global.Mireria.Configuracao.Informacoes.MD5Elgin, True)
            ImprimirLinhaRelatorio("Arquivo: InterfaceEpson.dll", True)
            ImprimirLinhaRelatorio(Global.Mireria.Configuracao.Informacoes.MD5Epson, True)
            ImprimirLinhaRelatorio("Arquivo: SWMFD.DLL", True)
            ImprimirLinhaRelatorio(Global.Mireria.Configuracao.Informacoes.MD5Sweda, True)
            ImprimirLinhaRelatorio("Arquivo: DLLG2.dll", True)
            ImprimirLinhaRelatorio(Global.Mireria.Configuracao.Informacoes.MD5Urano, True)
            ImprimirLinhaRelatorio("Arquivo: ListaArquivos.txt:", True)
            ImprimirLinhaRelatorio(Global.Mireria.Configuracao.Informacoes.MD5, True)
            ImprimirLinhaRelatorio("Versão ER PAF-ECF: " & Global.Mireria.Configuracao.Informacoes.VersaoER_PAF_ECF, True)
            ImprimirLinhaRelatorio("ECF: " & Global.Mireria.Configuracao.MireriaConfig.PAF_ECF_NumeroSerie, True)
            FecharRelatorio(TipoRelatorio.Gerencial)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Prints each element of dados as a line of the "DAV EMITIDOS" management report, registering
    ''' the name when missing, then closes the report. For Each converts each element to String, and
    ''' ImprimirLinhaRelatorio splits longer lines every 56 characters.
    ''' </summary>
    Public Sub EmitirDAVGerencial(dados As ArrayList) Implements [Interface].IECF.EmitirDAVGerencial
        Try
            Dim strNomeRelatorio As String

            Dim numRelatorio As Short = GetNumeroRG("DAV EMITIDOS")

            If numRelatorio = 0 Then
                strNomeRelatorio = "DAV EMITIDOS"
                mRetorno = InterfaceEpson.EPSON_Config_Relatorio_Gerencial(strNomeRelatorio)
                If mRetorno <> 0 Then Throw ProcessarRetorno(mRetorno, "EPSON_Config_Relatorio_Gerencial")
                numRelatorio = GetNumeroRG("DAV EMITIDOS")
            End If

            Me.AbrirGerencial(numRelatorio)
            For Each linha As String In dados
                ImprimirLinhaRelatorio(linha, False)
            Next
            FecharRelatorio(TipoRelatorio.Gerencial)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub EfetuarDescontoAcrescimoItem(item As String, ad As ItemTipoOperacao, vp As ItemFormaOperacao, valor As Decimal) Implements [Interface].IECF.EfetuarDescontoAcrescimoItem

    End Sub

    ''' <summary>
    ''' A failed close throws before portaAberta is cleared; VerificarEstado ignores that exception.
    ''' </summary>
    Public Sub FecharPorta() Implements [Interface].IECF.FecharPorta
        mRetorno = InterfaceEpson.EPSON_Serial_Fechar_Porta()
        If mRetorno <> 0 Then Throw ProcessarRetorno(mRetorno, "EPSON_Serial_Fechar_Porta")
        portaAberta = False
    End Sub

    ''' <summary>
    ''' Closes an open management report or linked voucher and swallows every exception, including
    ''' the one raised when no such document is open. Callers therefore call it before opening a
    ''' document without checking the state first. Other TipoRelatorio values do nothing.
    ''' </summary>
    Public Sub FecharRelatorio(tipo As TipoRelatorio) Implements [Interface].IECF.FecharRelatorio
        Try
            If tipo = TipoRelatorio.Gerencial Then
                ' Both closes pass True, as CancelarCupom does when it closes these documents.
                mRetorno = InterfaceEpson.EPSON_NaoFiscal_Fechar_Relatorio_Gerencial(True)
                If mRetorno <> 0 Then Throw ProcessarRetorno(mRetorno, "EPSON_NaoFiscal_Fechar_Relatorio_Gerencial")
            ElseIf tipo = TipoRelatorio.Vinculado Then
                mRetorno = InterfaceEpson.EPSON_NaoFiscal_Fechar_CCD(True)
                If mRetorno <> 0 Then Throw ProcessarRetorno(mRetorno, "EPSON_NaoFiscal_Fechar_CCD")
            End If
        Catch ex As Exception
            'Quando o relatório não está aberto o método emite exceção no Fechamento, então não faz  nada
        End Try
    End Sub

    ''' <summary>
    ''' Looks up a management report's index by name in the 421-character table. Twenty 21-character
    ''' records at offsets 0, 21, …, 399 are scanned, and the first record containing the name
    ''' returns its first two characters parsed as Short: a record starting "03" gives 3. Contains
    ''' is ordinal and case-sensitive even under Option Compare Text, and it matches anywhere in the
    ''' record. Returns 0 when no record matches.
    ''' </summary>
    Private Function GetNumeroRG(nomeRelatorio As String) As Short

        Try
            Dim vBuffer As String
            vBuffer = Space(421)
            ' A failed table read throws the printer's message instead of returning 0, so a read
            ' error never leads to report "0" being opened.
            mRetorno = InterfaceEpson.EPSON_Obter_Tabela_Relatorios_Gerenciais(vBuffer)
            If mRetorno <> 0 Then Throw ProcessarRetorno(mRetorno, "EPSON_Obter_Tabela_Relatorios_Gerenciais")
            Dim idx = 0
            Dim relatorio As String
            Do
                relatorio = vBuffer.Substring(idx, 21)
                ' Short.Parse throws FormatException if a matching record's first two characters
                ' are not digits.
                If relatorio.Contains(nomeRelatorio) Then Return Short.Parse(relatorio.Substring(0, 2))
                idx += 21
            Loop Until idx > 400
            '02
            Return 0
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Prints text into the open non-fiscal document. Every CR and LF is removed first, then the
    ''' text goes out in pieces of at most 56 characters, and the first nonzero status stops the
    ''' loop and throws. A Nothing texto fails at the first Replace.
    ''' </summary>
    Public Sub ImprimirLinhaRelatorio(texto As String, Optional parteTexto As Boolean = True, Optional tipoDoc As TipoRelatorio = TipoRelatorio.Gerencial, Optional tipoFonteECF As FonteECF.TipoFonte = FonteECF.TipoFonte.Padrao) Implements [Interface].IECF.ImprimirLinhaRelatorio
        Try

            'Remove quebras de linha devido a ocorrencia de erro na impressora EPson
            'O erro esta sendo tratado aqui para nao causar impacto na funcao chamadora
            texto = texto.Replace(vbCrLf, String.Empty)
            texto = texto.Replace(vbCr, String.Empty)
            texto = texto.Replace(vbLf, String.Empty)

            'Imprime o conteudo em package de 56 caracteres para evitar erros na impresso não fiscal da Epson 
            Dim max As Integer = Len(texto)
            Dim lenPackage As Integer = 56
            ' Example: 120 characters give pieces at 0, 56 and 112 of 56, 56 and 8 characters.
            ' When the length is a multiple of 56, zero included, the last pass sends an empty
            ' string.
            For i = 0 To max Step lenPackage
                Dim tamanho As Integer

                If Len(texto.Substring(i)) > lenPackage Then
                    tamanho = lenPackage
                Else
                    tamanho = Len(texto.Substring(i))
                End If

                mRetorno = InterfaceEpson.EPSON_NaoFiscal_Imprimir_Linha(texto.Substring(i, tamanho))
                If mRetorno <> 0 Then Throw ProcessarRetorno(mRetorno, "EPSON_NaoFiscal_Imprimir_Linha")
            Next

            If mRetorno <> 0 Then Throw ProcessarRetorno(mRetorno, "EPSON_NaoFiscal_Imprimir_Linha")
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Prints a complete non-fiscal receipt in one pass. It cancels a non-fiscal receipt left open,
    ''' opens a new one without customer data, registers item "3" with the amount, pays it with
    ''' forma and closes the receipt. forma goes to the printer as given, whereas EfetuarPagamento
    ''' converts the name to its table number. There is no Try: the first nonzero status throws
    ''' straight to the caller, and any receipt already opened is not cancelled here.
    ''' </summary>
    Public Sub ImprimirRecebimentoNaoFiscal(totalizador As String, valor As Decimal, forma As String, textoLivre As String) Implements [Interface].IECF.ImprimirRecebimentoNaoFiscal

        ' Same rounding as EmitirSangria. After it, valor has exactly two decimals, so the ×100
        ' products below are whole numbers.
        valor = CDec(Format(valor, "0.00"))
        Dim mapaRetorno As String

        mapaRetorno = Space(57)
        mRetorno = InterfaceEpson.EPSON_Obter_Estado_Cupom(mapaRetorno)

        Dim tipoDoc = mapaRetorno.Substring(0, 2)

        ' Only state "05" is cancelled here; other open documents are left as they are. The state
        ' query's own status is not checked.
        If tipoDoc = CUPOM_NAO_FISCAL_ABERTO Then
            mRetorno = InterfaceEpson.EPSON_NaoFiscal_Cancelar_Comprovante()
            If mRetorno <> 0 Then Throw ProcessarRetorno(mRetorno, "EPSON_NaoFiscal_Cancelar_Comprovante")
        End If

        'abrindo senha e cpf/cnpj em branco para não or solicitado o cpf ou senha
        'devido a operacao nao solicitatr cpf e senha

        mRetorno = InterfaceEpson.EPSON_NaoFiscal_Abrir_Comprovante("", "", "", "", 1)
        If mRetorno <> 0 Then Throw ProcessarRetorno(mRetorno, "EPSON_NaoFiscal_Abrir_Comprovante")

        Dim strItem As String = "3" 'mapa de retorno do ECF.
        ' Cents in 11 digits: 25.50 gives 2550.00 and then "00000002550".
        Dim strValor As String = (valor * 100).ToString("00000000000")
        Dim strFormato As Integer = 2 'Valor com duas casas decimais

        mRetorno = InterfaceEpson.EPSON_NaoFiscal_Vender_Item(strItem, strValor, strFormato)
        If mRetorno <> 0 Then Throw ProcessarRetorno(mRetorno, "EPSON_NaoFiscal_Vender_Item")


        Dim linha1 As String = Left(textoLivre, 40).ToUpper
        ' The free text fills two upper-case lines of at most 40 characters: characters 1–40 of
        ' the text as given, and characters 41–80 of the text with CR LF pairs removed.
        Dim linha2 As String = Mid(textoLivre.Replace(vbCrLf, ""), 41, 40).ToUpper

        ' The payment repeats the same amount in 13 digits: 25.50 gives "0000000002550".
        strValor = (valor * 100).ToString("0000000000000")
        mRetorno = InterfaceEpson.EPSON_NaoFiscal_Pagamento(forma, strValor, 2, linha1, linha2)
        If mRetorno <> 0 Then Throw ProcessarRetorno(mRetorno, "EPSON_NaoFiscal_Pagamento")

        mRetorno = InterfaceEpson.EPSON_NaoFiscal_Fechar_Comprovante(True)
        If mRetorno <> 0 Then Throw ProcessarRetorno(mRetorno, "EPSON_NaoFiscal_Fechar_Comprovante")

    End Sub

    ''' <summary>
    ''' Applies a subtotal discount and then a subtotal surcharge to the open coupon, each only when
    ''' positive, in thousandths through Convert.ToInt32: 12.3 gives "12300". True marks the
    ''' discount call and False the surcharge. mRetorno is zeroed first, so that when both values
    ''' are zero the checks below don't rethrow an earlier call's status. A failed discount throws
    ''' before the surcharge is tried.
    ''' </summary>
    Public Sub IniciarFechamento(desconto As Decimal, acrescimo As Decimal, Optional itensDescontoAcrescimo As List(Of Global.Mireria.DataManager.Modelo.PedidoItem) = Nothing) Implements [Interface].IECF.IniciarFechamento
        Try
            mRetorno = 0

            If desconto > 0 Then
                Dim descontoTotal As String = Convert.ToInt32(desconto * 1000).ToString()
                mRetorno = InterfaceEpson.EPSON_Fiscal_Desconto_Acrescimo_Subtotal(descontoTotal, 3, True, False)
            End If

            If mRetorno <> 0 Then Throw ProcessarRetorno(mRetorno, "EPSON_Fiscal_Desconto_Acrescimo_Subtotal")

            If acrescimo > 0 Then
                Dim acrescimoTotal As String = Convert.ToInt32(acrescimo * 1000).ToString()
                mRetorno = InterfaceEpson.EPSON_Fiscal_Desconto_Acrescimo_Subtotal(acrescimoTotal, 3, False, False)
            End If

            If mRetorno <> 0 Then Throw ProcessarRetorno(mRetorno, "EPSON_Fiscal_Desconto_Acrescimo_Subtotal")
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Prints the closing message and closes the coupon. Each msg entry is followed by a CR, so
    ''' {"A", "B"} sends "A" CR "B" CR, and an empty list sends an empty message. A failed close
    ''' throws an exception whose message is only the library function's name, not the printer's
    ''' text.
    ''' </summary>
    Public Sub TerminarFechamento(msg As ArrayList, Optional cliente As Global.Mireria.DataManager.Modelo.Cliente = Nothing) Implements [Interface].IECF.TerminarFechamento
        Try
            Dim txt As String = ""
            For Each s As String In msg
                txt += s & vbCr
            Next
            ' The message is checked before closing, so a refused message throws with the coupon
            ' still open.
            mRetorno = InterfaceEpson.EPSON_Fiscal_Imprimir_MensagemEX(txt)
            If mRetorno <> 0 Then Throw ProcessarRetorno(mRetorno, "EPSON_Fiscal_Imprimir_MensagemEX")
            mRetorno = InterfaceEpson.EPSON_Fiscal_Fechar_Cupom(True, False)
            If mRetorno <> 0 Then Throw New Exception("EPSON_Fiscal_Fechar_Cupom")
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Registers one item in the open fiscal coupon. Quantity and unit price are sent in
    ''' thousandths, and the code follows the configured identification setting. The description is
    ''' cut to 233 characters and the unit to 2, and the tax code passes through
    ''' ECF.ConverterAliquota and then ConverterSituacao.
    ''' </summary>
    Public Sub VenderItem(ByRef mercadoria As Global.Mireria.DataManager.Modelo.PedidoItem, quebraDecimal As Boolean) Implements [Interface].IECF.VenderItem
        Try
            Dim strQuantidade, strValor As String
            Dim strCodigo As String

            ' IIf evaluates both QuantidadeTruncada and Quantidade before choosing. Examples:
            ' quantity 1.5 gives "0001500" and price 12.99 gives "00012990". Values too large for
            ' the zero patterns simply gain digits instead of being cut.
            Dim quantidade As Decimal = IIf(quebraDecimal, mercadoria.QuantidadeTruncada, mercadoria.Quantidade)

            'ajusta o tamanho limite da quantidade
            strQuantidade = (quantidade * 1000).ToString("0000000")
            'Valor do item - Deve incluir os centavos. Colocado em Centavos para facilitar
            strValor = (mercadoria.PrecoCupomFiscal * 1000).ToString("00000000")
            'se estiver configurada a impressão via referencia-interno, enviar a referencia
            'caso contrario, se for configurado para codigo de barra. (existe maior possibilidade de 
            'itens estarem com codigo de barra)

            If Global.Mireria.Configuracao.MireriaConfig.Vendas_ImprimirReferencia Then
                ' Reference setting: a reference that is empty or "VAZIO" (any case, under Option
                ' Compare Text) falls back to the numeric MercadoriaID.
                If (mercadoria.Mercadoria.Referencia = "VAZIO") Or (mercadoria.Mercadoria.Referencia.Length = 0) Then
                    strCodigo = mercadoria.MercadoriaID.ToString()
                Else
                    strCodigo = mercadoria.Mercadoria.Referencia
                End If
            ElseIf Global.Mireria.Configuracao.MireriaConfig.Vendas_ImprimirCodigoBarra Then
                ' Barcode setting: a null, empty or "VAZIO" barcode falls back to MercadoriaID.
                ' With neither setting on, the ID is always sent.
                If (String.IsNullOrEmpty(mercadoria.Mercadoria.CodigoBarra) OrElse (mercadoria.Mercadoria.CodigoBarra = "VAZIO")) OrElse (mercadoria.Mercadoria.CodigoBarra.Length = 0) Then
                    strCodigo = mercadoria.MercadoriaID.ToString()
                Else
                    strCodigo = mercadoria.Mercadoria.CodigoBarra
                End If
            Else
                strCodigo = mercadoria.MercadoriaID.ToString()
            End If

            'Representando a quantidade em milésimos, hexadecimal quantidade de precisão 3 
            mRetorno = InterfaceEpson.EPSON_Fiscal_Vender_Item(strCodigo, Left(mercadoria.Mercadoria.Descricao, 233), strQuantidade, 3,
                                                               Left(mercadoria.Mercadoria.Unidade, 2), strValor, 3, ConverterSituacao(ECF.ConverterAliquota(mercadoria.Mercadoria.AliquotaCodigo)), 1)


            If mRetorno <> 0 Then Throw ProcessarRetorno(mRetorno, "EPSON_Fiscal_Vender_Item")
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Reads the open coupon's subtotal as text, removes blanks and double quotes, and divides by
    ''' 100: "1234" gives 12.34. The library status is not checked, and CDec throws on text that is
    ''' not a number in the current culture.
    ''' </summary>
    Public ReadOnly Property SubTotalCupomFiscal() As Decimal Implements [Interface].IECF_INFORMACOES.SubTotalCupomFiscal
        Get
            Dim strTotal = Space(20)
            mRetorno = InterfaceEpson.EPSON_Fiscal_Obter_SubTotal(strTotal)
            Dim valor = strTotal.Trim.Replace("""", String.Empty)
            Return (CDec(valor) / 100)
        End Get
    End Property

    ''' <summary>
    ''' Resets communication by closing the port, ignoring any error, and opening it again. Any open
    ''' failure is replaced by a generic communication message, so the printer's own text does not
    ''' reach the caller. The "Resultado sem erro" case inside AbrirPorta still returns normally.
    ''' </summary>
    Public Sub VerificarEstado() Implements [Interface].IECF.VerificarEstado
        Try
            FecharPorta()
        Catch ex As Exception

        End Try

        Try
            AbrirPorta()
        Catch ex As Exception
            Throw New Exception("Houve um erro de comunicação com a impressora.")
        End Try
    End Sub

    ''' <summary>
    ''' Reads the 68-character journey buffer, copies the remaining-reductions counter into
    ''' PAF_ReducoesRestantes, and classifies the journey from character 64 (open flag) and
    ''' character 65 (period flag).
    ''' </summary>
    Public Function VerificarStatusFiscal() As SituacaoFiscal Implements [Interface].IECF.VerificarStatusFiscal
        Dim retorno As SituacaoFiscal
        Try
            Dim mapaRetorno As System.Text.StringBuilder = New StringBuilder(68, 68)
            mRetorno = InterfaceEpson.EPSON_Obter_Dados_Jornada(mapaRetorno)
            If mRetorno <> 0 Then Throw ProcessarRetorno(mRetorno, "EPSON_Obter_Dados_Jornada")
            Dim jornadaAberta As String = mapaRetorno.ToString.Substring(64, 1)
            Dim jornadaperiodo As String = mapaRetorno.ToString.Substring(65, 1)
            Dim jornadaImpressao As String = mapaRetorno.ToString.Substring(66, 1)

            Dim StringReducoesRestantes As String = mapaRetorno.ToString.Substring(46, 6)

            Dim reducoesRestantes = 0
            ' TryParse leaves 0 when the six characters at position 46 are not a number, so an
            ' unreadable counter is stored as 0.
            Integer.TryParse(StringReducoesRestantes, reducoesRestantes)

            Global.Mireria.Configuracao.MireriaConfig.PAF_ReducoesRestantes = reducoesRestantes

            ' A combination not listed here, such as a flag with another character, leaves retorno
            ' at SituacaoFiscal's default value.
            If jornadaAberta = "1" AndAlso jornadaperiodo = "1" Then
                'Impede reducao Z
                retorno = SituacaoFiscal.ReducaoZPendenteLimiteFiscal
            ElseIf jornadaAberta = "1" AndAlso jornadaperiodo = "0" Then
                ' Permite reducao Z, mas informa que existe movimento de vendas
                retorno = SituacaoFiscal.ReducaoZPendenteEmVendas
            ElseIf jornadaAberta = "0" Then
                ' Situação permitida dentro do Mireria
                retorno = SituacaoFiscal.ReducaoZEmitida
            End If
        Catch ex As Exception
            Throw ex
        End Try
        Return retorno
    End Function

    ''' <summary>
    ''' True for any open document, not only a fiscal coupon; an open management report ("04") or
    ''' non-fiscal receipt ("05") also counts. The state query's status is not checked.
    ''' </summary>
    Public Function VerificarStatusCupomFiscalAberto() As Boolean Implements [Interface].IECF.VerificarStatusCupomFiscalAberto
        Dim vRetorno As Boolean

        Dim mapaRetorno As String = Space(57)
        mRetorno = InterfaceEpson.EPSON_Obter_Estado_Cupom(mapaRetorno)

        Dim tipoDoc = mapaRetorno.Substring(0, 2)

        If tipoDoc <> NAO_HA_CUPOM_ABERTO Then
            vRetorno = True
        Else

        End If

        Return vRetorno
    End Function

    ''' <summary>
    ''' Returns the two-character document state that the constants at the top describe. It also
    ''' overwrites mRetorno with the query's status, which CancelarCupom's final check then sees
    ''' when none of its branches matches.
    ''' </summary>
    Public Function VerificarDocumentoAberto() As String
        Dim strReturn As String
        Dim mapaRetorno As String
        mapaRetorno = Space(57)
        mRetorno = InterfaceEpson.EPSON_Obter_Estado_Cupom(mapaRetorno)
        strReturn = mapaRetorno.Substring(0, 2)
        Return strReturn
    End Function

    ''' <summary>
    ''' Builds the exception for a failed call from the printer's current status, not from iRetorno.
    ''' EPSON_Obter_Estado_Impressora fills a 20-character hexadecimal text that is cut into fields
    ''' of 2, 2, 4, 4, 4 and 4 characters. The message comes from the last field's error code and
    ''' the CodigoErro from the fifth field's bits; iRetorno and funcName do not change either one.
    ''' If the status query itself fails, the result is "Erro de comunicação." with
    ''' ErroDeComunicacao.
    ''' </summary>
    Private Function ProcessarRetorno(iRetorno As Integer, funcName As String) As EpsonFiscalException

        Dim sStatusImp As String,
            sEstadoImpressora As String,
            sEstadoFiscal As String,
            sEstadoNaoFiscal As String,
            sStatusUltimoComando As String,
            sCodErro As String,
            sStatus As String

        Dim simStatus As Integer,
            sifStatus As Integer

        Dim vb_impOffline As Boolean,
            vb_impSemPapel As Boolean,
            vb_FimLeituraMICR As Boolean,
            vb_FimLeituraCheque As Boolean,
            vb_FimPapelSuperior As Boolean,
            vb_FimPapelInferior As Boolean,
            vb_ModoFiscalizado As Boolean,
            vb_MemoriaFiscalCheia As Boolean,
            vb_CupomFiscalAberto As Boolean

        ' Default result, kept only when the status query fails. Once the query succeeds, the
        ' bit-128 test below always replaces it.
        Dim myex As New EpsonFiscalException("Erro de comunicação.")
        myex.Codigo = EpsonFiscalException.CodigoErro.ErroDeComunicacao

        sStatusImp = Space(2)
        sEstadoImpressora = Space(2)
        sEstadoFiscal = Space(4)
        sEstadoNaoFiscal = Space(4)
        sStatusUltimoComando = Space(4)
        sCodErro = Space(4)

        sStatus = Space(20)

        Dim sFuncao As String = ""
        Dim sCorrecoes As String = ""
        Dim sStatusComunicacao As String = ""
        Dim sStatusImpressao As String = ""
        Dim sEstadoFiscalTxt As String = ""
        Dim vMsg As String = "Erro de comunicação."
        Dim sDescZ As String = ""

        Dim vRetornoEstado As Integer = InterfaceEpson.EPSON_Obter_Estado_Impressora(sStatus)
        If vRetornoEstado <> 0 Then
            sDescZ = "ERRO"
        Else
            If iRetorno <> 0 Then sDescZ = "ERRO" Else sDescZ = "SUCESSO"

            ' Field positions: 0–1 and 2–3 feed sCorrecoes, 4–7 the port text, 8–11 the printing
            ' text, 12–15 the mode text and the code, and 16–19 the error code that becomes the
            ' message.
            sStatusImp = sStatus.Substring(0, 2)
            sEstadoImpressora = sStatus.Substring(2, 2)
            sEstadoFiscal = sStatus.Substring(4, 4)
            sEstadoNaoFiscal = sStatus.Substring(8, 4)
            sStatusUltimoComando = sStatus.Substring(12, 4)
            sCodErro = sStatus.Substring(16, 4)

            ' Integer.Parse with HexNumber throws FormatException for a field of blanks or
            ' non-hexadecimal characters. A malformed status therefore escapes as that exception
            ' instead of an EpsonFiscalException.
            Select Case Integer.Parse(sStatusImp, Globalization.NumberStyles.HexNumber)
                Case 0 : sCorrecoes = "Campos sem erro."
                Case 1 : sCorrecoes = "Campo deve ser um ponteiro para string."
                Case 2 : sCorrecoes = "String com data inválida."
                Case 3 : sCorrecoes = "String com hora inválida."
                Case 4 : sCorrecoes = "String não está vazia ou contém data inválida."
                Case 5 : sCorrecoes = "String não está vazia ou contém hora inválida."
                Case 6 : sCorrecoes = "String não pode ser vazia."
                Case Else : sCorrecoes = "Erro não mapeado."
            End Select

            If Integer.Parse(sStatusImp, Globalization.NumberStyles.HexNumber) <> 0 Then _
                sCorrecoes += " - Campo com erro: " + sEstadoImpressora

            Select Case Integer.Parse(sEstadoFiscal, Globalization.NumberStyles.HexNumber)
                Case 0 : sStatusComunicacao = "Porta aberta com sucesso."
                Case 1 : sStatusComunicacao = "Porta já está aberta."
                Case 2 : sStatusComunicacao = "Porta usada por outra aplicação."
                Case 4 : sStatusComunicacao = "Número de porta inválido."
                Case 5 : sStatusComunicacao = "Velocidade inválida."
                Case 16 : sStatusComunicacao = "String não está vazia ou contém hora inválida."
                Case Else : sStatusComunicacao = "Erro interno da biblioteca."
            End Select

            vb_MemoriaFiscalCheia = False
            vb_FimLeituraCheque = False
            sStatusImpressao = ""
            ' Bits are taken from the highest down, and each set bit is subtracted before the next
            ' test. Example: "C008" is 49160, which marks offline (32768) and print error (16384);
            ' the remainder 8 then adds "Sem papel - ".
            simStatus = Integer.Parse(sEstadoNaoFiscal, Globalization.NumberStyles.HexNumber)
            If (simStatus < 32768) = False Then
                sStatusImpressao = "Impressora(Offline) - "
                simStatus = simStatus - 32768
            End If
            If (simStatus < 16384) = False Then
                sStatusImpressao += "Erro de impressão - "
                simStatus = simStatus - 16384
            End If
            If (simStatus < 8192) = False Then
                sStatusImpressao += "Tampa superior aberta - "
                simStatus = simStatus - 8192
            End If
            If (simStatus < 4096) = False Then
                sStatusImpressao += "Estado da gaveta = 1 - "
                simStatus = simStatus - 4096
            End If
            If (simStatus < 1024) = False Then
                vb_MemoriaFiscalCheia = True
                simStatus = simStatus - 1024
            End If
            If (simStatus < 512) = False Then
                vb_FimLeituraCheque = True
                simStatus = simStatus - 512
            End If
            ' The 1024 and 512 bits are read as a pair. Each of the four combinations adds exactly
            ' one text, so this field always adds at least one.
            If vb_MemoriaFiscalCheia = True And vb_FimLeituraCheque = True Then
                sStatusImpressao += "Leitura do MICR - "
            ElseIf vb_MemoriaFiscalCheia = True And vb_FimLeituraCheque = False Then
                sStatusImpressao += "Estação Autenticação (TMH6000 e TMU675) - "
            ElseIf vb_MemoriaFiscalCheia = False And vb_FimLeituraCheque = True Then
                sStatusImpressao += "Estação cheque - "
            ElseIf vb_MemoriaFiscalCheia = False And vb_FimLeituraCheque = False Then
                sStatusImpressao += "Impressora Online - "
            End If

            If (simStatus < 256) = False Then
                sStatusImpressao += "Aguardando retirada do papel - "
                simStatus = simStatus - 256
            End If
            If (simStatus < 128) = False Then
                sStatusImpressao += "Aguardando inserção do papel - "
                simStatus = simStatus - 128
            End If
            If (simStatus < 64) = False Then
                sStatusImpressao += "Estado do sensor inferior da estação de cheque = 1 - "
                simStatus = simStatus - 64
            End If
            If (simStatus < 32) = False Then
                sStatusImpressao += "Estado do sensor superior da estação do cheque = 1 - "
                simStatus = simStatus - 32
            End If
            If (simStatus < 16) = False Then
                sStatusImpressao += "Estado do sensor de autenticação = 1 - "
                simStatus = simStatus - 16
            End If
            If (simStatus < 8) = False Then
                sStatusImpressao += "Sem papel - "
                simStatus = simStatus - 8
            End If
            If (simStatus < 4) = False Then
                sStatusImpressao += "Pouco papel - "
                simStatus = simStatus - 4
            End If
            If (simStatus < 2) = False Then
                sStatusImpressao += "Sem papel - "
                simStatus = simStatus - 2
            End If
            If (simStatus < 1) = False Then
                sStatusImpressao += "Pouco papel - "
                simStatus = simStatus - 1
            End If

            vb_ModoFiscalizado = False
            vb_FimLeituraMICR = False
            vb_FimPapelSuperior = False
            vb_FimPapelInferior = False
            vb_MemoriaFiscalCheia = False
            vb_CupomFiscalAberto = False

            sEstadoFiscalTxt = ""
            ' The same subtraction scheme runs on the fifth field, and this one decides the code.
            ' Example: "0081" is 129; bit 128 sets JornadaAberta and the remainder 1 then sets
            ' CupomFiscalAberto, while "0000" gives JornadaFechada.
            sifStatus = Integer.Parse(sStatusUltimoComando, Globalization.NumberStyles.HexNumber)
            If (sifStatus < 32768) = False Then
                vb_ModoFiscalizado = True
                sifStatus = sifStatus - 32768
            End If
            If (sifStatus < 16384) = False Then
                vb_FimLeituraMICR = True
                sifStatus = sifStatus - 16384
            End If
            ' The two top bits are read as a pair. Both set, only the top bit, or neither each add
            ' a text; only 16384 set adds none.
            If vb_ModoFiscalizado = True And vb_FimLeituraMICR = True Then
                sEstadoFiscalTxt += "Modo Fiscalizado - "
            ElseIf vb_ModoFiscalizado = True And vb_FimLeituraMICR = False Then
                sEstadoFiscalTxt += "Modo manufatura (Não-Fiscalizado) - "
            ElseIf vb_ModoFiscalizado = False And vb_FimLeituraMICR = False Then
                sEstadoFiscalTxt += "Modo bloqueado - "
            End If

            If (sifStatus < 4096) = False Then
                vb_FimPapelInferior = True
                sifStatus = sifStatus - 4096
            Else
                vb_FimPapelInferior = False
            End If
            If vb_FimPapelInferior = True Then
                sEstadoFiscalTxt += "Modo de Intervenção Técnica - "
            Else
                sEstadoFiscalTxt += "Modo de operação normal - "
            End If
            If (sifStatus < 2048) = False Then
                vb_FimPapelSuperior = True
                sifStatus = sifStatus - 2048
            End If
            If (sifStatus < 1024) = False Then
                vb_MemoriaFiscalCheia = True
                sifStatus = sifStatus - 1024
            End If
            If vb_FimPapelSuperior = True And vb_MemoriaFiscalCheia = True Then
                sEstadoFiscalTxt += "Erro de leitura/escrita da Memória Fiscal - "
            ElseIf vb_FimPapelSuperior = True And vb_MemoriaFiscalCheia = False Then
                sEstadoFiscalTxt += "Memória Fiscal cheia - "
            ElseIf vb_FimPapelSuperior = False And vb_MemoriaFiscalCheia = True Then
                sEstadoFiscalTxt += "Memória Fiscal em esgotamento - "
            ElseIf vb_FimPapelSuperior = False And vb_MemoriaFiscalCheia = False Then
                sEstadoFiscalTxt += "Memória Fiscal em operação normal - "
            End If

            ' Bit 128 alone decides between JornadaAberta and JornadaFechada. It runs on every
            ' successful status query, so ErroDeComunicacao never survives one.
            If (sifStatus < 128) = False Then
                vb_CupomFiscalAberto = True
                sifStatus = sifStatus - 128
            End If
            If vb_CupomFiscalAberto = True Then
                sEstadoFiscalTxt += "Período de vendas aberto - "
                myex = New EpsonFiscalException("Período de vendas aberto.")
                myex.Codigo = EpsonFiscalException.CodigoErro.JornadaAberta
            Else
                sEstadoFiscalTxt += "Período de vendas fechado - "
                myex = New EpsonFiscalException("Período de vendas fechado")
                myex.Codigo = EpsonFiscalException.CodigoErro.JornadaFechada
            End If

            ' The remainder is compared as a whole, so any untested bit still in it (8192, 512,
            ' 256, 64, 32 or 16) matches none of these values and keeps the code from the bit-128
            ' test.
            If sifStatus = 9 Then
                sEstadoFiscalTxt += "Cheque ou autenticação (TMH6000 e TMU675) - "
            ElseIf sifStatus = 8 Then
                sEstadoFiscalTxt += "Comprovante Não-Fiscal - "
            ElseIf sifStatus = 4 Then
                sEstadoFiscalTxt += "Relatório Gerencial - "
            ElseIf sifStatus = 3 Then
                sEstadoFiscalTxt += "Estorno de Comprovante de Crédito ou Débito - "
            ElseIf sifStatus = 2 Then
                sEstadoFiscalTxt += "Comprovante de Crédito ou Débito - "
            ElseIf sifStatus = 1 Then
                sEstadoFiscalTxt += "Cupom Fiscal aberto - "
                myex = New EpsonFiscalException("Cupom Fiscal aberto.")
                myex.Codigo = EpsonFiscalException.CodigoErro.CupomFiscalAberto
            ElseIf sifStatus = 0 Then
                sEstadoFiscalTxt += "Documento fechado - "
            End If
            ' ToUpper lets lower-case codes such as "020a" match, and unknown codes give "Erro
            ' desconhecido". "0000" gives the text AbrirPorta treats as success; "0102" gives the
            ' text several openers recover from.
            sCodErro = sCodErro.ToUpper
            Select Case sCodErro
                Case "0000" : vMsg = "Resultado sem erro"
                Case "0001" : vMsg = "Erro interno"
                Case "0002" : vMsg = "Erro de iniciação do equipamento"
                Case "0003" : vMsg = "Erro de processo interno"
                Case "0101" : vMsg = "Comando inválido para o estado atual"
                Case "0102" : vMsg = "Comando inválido para o documento atual"
                Case "0106" : vMsg = "Comando aceito apenas fora de intervenção"
                Case "0107" : vMsg = "Comando aceito apenas dentro de intervenção"
                Case "0108" : vMsg = "Comando inválido durante processo de scan"
                Case "0109" : vMsg = "Excesso de intervenções"
                Case "0201" : vMsg = "Comando com frame inválido"
                Case "0202" : vMsg = "Comando inválido"
                Case "0203" : vMsg = "Campos em excesso"
                Case "0204" : vMsg = "Campos em falta"
                Case "0205" : vMsg = "Campo não opcional"
                Case "0206" : vMsg = "Campo alfanumérico inválido"
                Case "0207" : vMsg = "Campo alfabético inválido"
                Case "0208" : vMsg = "Campo numérico inválido"
                Case "0209" : vMsg = "Campo binário inválido"
                Case "020A" : vMsg = "Campo imprimível inválido"
                Case "020B" : vMsg = "Campo hexadecimal inválido"
                Case "020C" : vMsg = "Campo data inválido"
                Case "020D" : vMsg = "Campo hora inválido"
                Case "020E" : vMsg = "Campo com atributos de impressão inválidos"
                Case "020F" : vMsg = "Campo booleano inválido"
                Case "0210" : vMsg = "Campo com tamanho inválido"
                Case "0211" : vMsg = "Extensão de comando inválida"
                Case "0212" : vMsg = "Código de barra não permitido"
                Case "0213" : vMsg = "Atributos de impressão não permitidos"
                Case "0214" : vMsg = "Atributos de impressão inválidos"
                Case "0215" : vMsg = "Código de barras incorretamente definido"
                Case "0217" : vMsg = "Comando invalido para a porta selecionada"
                Case "0301" : vMsg = "Erro de hardware"
                Case "0302" : vMsg = "Impressora não está pronta"
                Case "0303" : vMsg = "Erro de Impressão"
                Case "0304" : vMsg = "Falta de papel"
                Case "0305" : vMsg = "Pouco papel disponível"
                Case "0306" : vMsg = "Erro em carga ou expulsão do papel"
                Case "0307" : vMsg = "Característica não suportada pela impressora"
                Case "0308" : vMsg = "Erro de display"
                Case "0309" : vMsg = "Seqüência de scan inválida"
                Case "030A" : vMsg = "Número de área de recorte inválido"
                Case "030B" : vMsg = "Scanner não preparado"
                Case "030C" : vMsg = "Qualidade de Logotipo não suportada pela impressora"
                Case "030E" : vMsg = "Erro de leitura do microcódigo"
                Case "0401" : vMsg = "Número de série inválido"
                Case "0402" : vMsg = "Requer dados de fiscalização já configurados"
                Case "0501" : vMsg = "Data / Hora não configurada"
                Case "0502" : vMsg = "Data inválida"
                Case "0503" : vMsg = "Data em intervalo inválido"
                Case "0504" : vMsg = "Nome operador inválido"
                Case "0505" : vMsg = "Número de caixa inválido"
                Case "0508" : vMsg = "Dados de Cabeçalho ou rodapé inválidos"
                Case "0509" : vMsg = "Excesso de fiscalização"
                Case "050C" : vMsg = "Número máximo de meios de pagamento já definidos"
                Case "050D" : vMsg = "Meio de pagamento já definido"
                Case "050E" : vMsg = "Meio de pagamento inválido"
                Case "050F" : vMsg = "Descrição do meio de pagamento inválido"
                Case "0510" : vMsg = "Valor máximo de desconto inválido"
                Case "0513" : vMsg = "Logotipo do usuário inválido"
                Case "0514" : vMsg = "Seqüência de logotipo inválido"
                Case "0515" : vMsg = "Configuração de display inválida"
                Case "0516" : vMsg = "Dados do MICR inválidos"
                Case "0517" : vMsg = "Campo de endereço inválido"
                Case "0518" : vMsg = "Nome da loja não definido"
                Case "0519" : vMsg = "Dados fiscais não definidos"
                Case "051A" : vMsg = "Número seqüencial do ECF inválido"
                Case "051B" : vMsg = "Simbologia do GT inválida, devem ser todos diferentes"
                Case "051C" : vMsg = "Número de CNPJ inválido"
                Case "051D" : vMsg = "Senha de fiscalização inválida"
                Case "051E" : vMsg = "Último documento deve ser uma redução Z"
                Case "051F" : vMsg = "Símbolo da moeda igual ao atualmente cadastrado"
                Case "0520" : vMsg = "Identificação da alíquota não cadastrada"
                Case "0521" : vMsg = "Alíquota não cadastrada"
                Case "0601" : vMsg = "Memória de Fita-detalhe esgotada"
                Case "0605" : vMsg = "Número de série invalido para a Memória de Fita-detalhe"
                Case "0606" : vMsg = "Memória de Fita-detalhe não iniciada"
                Case "0607" : vMsg = "Memória de Fita-detalhe não pode estar iniciada"
                Case "0608" : vMsg = "Número de série da Memória de Fita-detalhe não confere"
                Case "0609" : vMsg = "Erro Interno na Memória de Fita-detalhe"
                Case "0701" : vMsg = "Valor inválido para o número do registro"
                Case "0702" : vMsg = "Valor inválido para o número do item"
                Case "0703" : vMsg = "Intervalo inválido para a leitura da MFD"
                Case "0704" : vMsg = "Número de usuário inválido para MFD"
                Case "0801" : vMsg = "Necessário emitir a Leitura X ou a Redução Z já foi emitida"
                Case "0802" : vMsg = "Abertura do dia já foi realizado pela Leitura X"
                Case "0803" : vMsg = "Memória Fiscal esgotada"
                Case "0804" : vMsg = "Jornada fiscal deve ser fechada"
                Case "0805" : vMsg = "Não há meios de pagamento definidos"
                Case "0806" : vMsg = "Excesso de meios de pagamento utilizados na jornada fiscal"
                Case "0807" : vMsg = "Jornada fiscal sem movimento de vendas"
                Case "0808" : vMsg = "Intervalo de jornada fiscal inválido"
                Case "0809" : vMsg = "Existem mais dados para serem lidos"
                Case "080A" : vMsg = "Não existem mais dados para serem lidos"
                Case "080B" : vMsg = "Não pode abrir jornada fiscal"
                Case "080C" : vMsg = "Não pode fechar jornada fiscal"
                Case "080D" : vMsg = "Limite máximo do período fiscal atingido(Redução Z Pendente)"
                Case "080E" : vMsg = "Limite máximo do período fiscal não atingido"
                Case "080F" : vMsg = "Abertura da jornada fiscal não permitida"
                Case "0901" : vMsg = "Valor muito grande"
                Case "0902" : vMsg = "Valor muito pequeno"
                Case "0903" : vMsg = "Itens em excesso"
                Case "0904" : vMsg = "Alíquotas em excesso"
                Case "0905" : vMsg = "Desconto ou acréscimos em excesso"
                Case "0906" : vMsg = "Meios de pagamento em excesso"
                Case "0907" : vMsg = "Item não encontrado"
                Case "0908" : vMsg = "Meio de pagamento não encontrado"
                Case "0909" : vMsg = "Total nulo"
                Case "090C" : vMsg = "Tipo de pagamento não definido"
                Case "090F" : vMsg = "Alíquota não encontrada"
                Case "0910" : vMsg = "Alíquota inválida"
                Case "0911" : vMsg = "Excesso de meios de pagamento com CDC"
                Case "0912" : vMsg = "Meio de pagamento com CDC já emitido"
                Case "0913" : vMsg = "Meio de pagamento com CDC ainda não emitido"
                Case "0914" : vMsg = "Leitura da Memória Fiscal – intervalo CRZ inválido"
                Case "0915" : vMsg = "Leitura da Memória Fiscal – intervalo de data inválido"
                Case "0A01" : vMsg = "Operação não permitida após desconto / acréscimo"
                Case "0A02" : vMsg = "Operação não permitida após registro de pagamentos"
                Case "0A03" : vMsg = "Tipo de item inválido"
                Case "0A04" : vMsg = "Linha de descrição em branco"
                Case "0A05" : vMsg = "Quantidade muito pequena"
                Case "0A06" : vMsg = "Quantidade muito grande"
                Case "0A07" : vMsg = "Total do item com valor muito alto"
                Case "0A08" : vMsg = "Operação não permitida antes do registro de pagamentos"
                Case "0A09" : vMsg = "Registro de pagamento incompleto"
                Case "0A0A" : vMsg = "Registro de pagamento finalizado"
                Case "0A0B" : vMsg = "Valor pago inválido"
                Case "0A0C" : vMsg = "Valor de desconto ou acréscimo não permitido"
                Case "0A0E" : vMsg = "Valor não pode ser zero"
                Case "0A0F" : vMsg = "Operação não permitida antes do registro de itens"
                Case "0A11" : vMsg = "Cancelamento de desconto e acréscimo somente para item atual"
                Case "0A12" : vMsg = "Não foi possível cancelar último Cupom Fiscal"
                Case "0A13" : vMsg = "Último Cupom Fiscal não encontrado"
                Case "0A14" : vMsg = "Último Comprovante Não-Fiscal não encontrado"
                Case "0A15" : vMsg = "Cancelamento de CDC necessária"
                Case "0A16" : vMsg = "Número de item em Cupom Fiscal inválido"
                Case "0A17" : vMsg = "Operação somente permitida após subtotalização"
                Case "0A18" : vMsg = "Operação somente permitida durante a venda de itens"
                Case "0A19" : vMsg = "Operação não permitida em item com desconto ou acréscimo"
                Case "0A1A" : vMsg = "Dígitos de quantidade inválidos"
                Case "0A1B" : vMsg = "Dígitos de valor unitário inválido"
                Case "0A1C" : vMsg = "Não há desconto ou acréscimo a cancelar"
                Case "0A1D" : vMsg = "Não há item para cancelar"
                Case "0A1E" : vMsg = "Desconto ou acréscimo somente no item atual"
                Case "0A1F" : vMsg = "Desconto ou acréscimo já efetuado"
                Case "0A20" : vMsg = "Desconto ou acréscimo nulo não permitido"
                Case "0A21" : vMsg = "Valor unitário inválido"
                Case "0A22" : vMsg = "Quantidade inválida"
                Case "0A23" : vMsg = "Código de item inválido"
                Case "0A24" : vMsg = "Descrição inválida"
                Case "0A25" : vMsg = "Operação de desconto ou acréscimo não permitida"
                Case "0A26" : vMsg = "Mensagem promocional já impressa"
                Case "0A27" : vMsg = "Linhas adicionais não podem ser impressas"
                Case "0A28" : vMsg = "Dados do consumidor já impresso"
                Case "0A29" : vMsg = "Dados do consumidor somente no fim do documento"
                Case "0A2A" : vMsg = "Dados do consumidor somente no inicio do documento"
                Case "0A2B" : vMsg = "Comando Inválido para o item"
                Case "0E01" : vMsg = "Número de linhas em documento excedido"
                Case "0E02" : vMsg = "Número do relatório inválido"
                Case "0E03" : vMsg = "Operação não permitida após registro de itens"
                Case "0E04" : vMsg = "Registro de valor nulo não permitido"
                Case "0E05" : vMsg = "Não há desconto a cancelar"
                Case "0E06" : vMsg = "Não há acréscimo a cancelar"
                Case "0E07" : vMsg = "Operação somente permitida após subtotalização"
                Case "0E08" : vMsg = "Operação somente permitida durante registro de itens"
                Case "0E09" : vMsg = "Operação não-fiscal inválida"
                Case "0E0A" : vMsg = "Último comprovante Não-Fiscal não encontrado"
                Case "0E0B" : vMsg = "Meio de pagamento não encontrado"
                Case "0E0C" : vMsg = "Não foi possível imprimir nova via"
                Case "0E0D" : vMsg = "Não foi possível realizar reimpressão"
                Case "0E0E" : vMsg = "Não foi possível imprimir nova parcela"
                Case "0E0F" : vMsg = "Não há mais parcelas a imprimir"
                Case "0E10" : vMsg = "Registro de item Não-Fiscal inválido"
                Case "0E11" : vMsg = "Desconto ou acréscimo já efetuado"
                Case "0E12" : vMsg = "Valor de desconto ou acréscimo inválido"
                Case "0E13" : vMsg = "Não foi possível cancelar o item"
                Case "0E14" : vMsg = "Itens em excesso"
                Case "0E15" : vMsg = "Operação Não-Fiscal não cadastrada"
                Case "0E16" : vMsg = "Excesso de relatórios / operações não-fiscais cadastradas"
                Case "0E17" : vMsg = "Relatório não encontrado"
                Case "0E18" : vMsg = "Comando não permitido"
                Case "0E19" : vMsg = "Comando não permitido em operações não-fiscais para movimento de monetário"
                Case "0E1A" : vMsg = "Comando permitido apenas em operações não-fiscais para movimento de monetário"
                Case "0E1B" : vMsg = "Número de parcelas inválido para a emissão de CCD"
                Case "0E1C" : vMsg = "Operação não fiscal já cadastrada"
                Case "0E1D" : vMsg = "Relatório gerencial já cadastrado"
                Case "0E1E" : vMsg = "Relatório Gerencial Inválido"
                Case "3001" : vMsg = "Configuração de cheque não registrada"
                Case "3002" : vMsg = "Configuração de cheque não encontrada"
                Case "3003" : vMsg = "Valor do cheque já impresso"
                Case "3004" : vMsg = "Nominal ao cheque já impresso"
                Case "3005" : vMsg = "Linhas adicionais no cheque já impresso"
                Case "3006" : vMsg = "Autenticação já impressa"
                Case "3007" : vMsg = "Número máximo de autenticações já impresso"
                Case Else : vMsg = "Erro desconhecido"
            End Select
        End If

        sFuncao = funcName
        ' A new exception is built each time from vMsg and myex.Codigo.
        Return New EpsonFiscalException(vMsg, myex.Codigo)
    End Function

    ''' <summary>
    ''' Each counter property queries the 100-character counters buffer again and returns a
    ''' six-character slice without trimming; CCF is characters 42–47. Reading several counters
    ''' costs one printer round trip each, and the values come from separate moments.
    ''' </summary>
    Public ReadOnly Property CCF() As String Implements [Interface].IECF_INFORMACOES.CCF
        Get
            Dim vBuffer As String
            vBuffer = Space(100)
            mRetorno = InterfaceEpson.EPSON_Obter_Contadores(vBuffer)
            If mRetorno <> 0 Then Throw ProcessarRetorno(mRetorno, "EPSON_Obter_Contadores")
            Return vBuffer.Substring(42, 6)
        End Get
    End Property

    ''' <summary>
    ''' Characters 24–29 of the counters buffer.
    ''' </summary>
    Public ReadOnly Property CDC() As String Implements [Interface].IECF_INFORMACOES.CDC
        Get
            Dim vBuffer As String
            vBuffer = Space(100)
            mRetorno = InterfaceEpson.EPSON_Obter_Contadores(vBuffer)
            If mRetorno <> 0 Then Throw ProcessarRetorno(mRetorno, "EPSON_Obter_Contadores")
            Return vBuffer.Substring(24, 6)
        End Get
    End Property

    ''' <summary>
    ''' Characters 12–17 of the counters buffer.
    ''' </summary>
    Public ReadOnly Property CRO() As String Implements [Interface].IECF_INFORMACOES.CRO
        Get
            Dim vBuffer As String
            vBuffer = Space(100)
            mRetorno = InterfaceEpson.EPSON_Obter_Contadores(vBuffer)
            If mRetorno <> 0 Then Throw ProcessarRetorno(mRetorno, "EPSON_Obter_Contadores")
            Return vBuffer.Substring(12, 6)
        End Get
    End Property

    ''' <summary>
    ''' Characters 6–11 of the counters buffer.
    ''' </summary>
    Public ReadOnly Property CRZ() As String Implements [Interface].IECF_INFORMACOES.CRZ
        Get
            Dim vBuffer As String
            vBuffer = Space(100)
            mRetorno = InterfaceEpson.EPSON_Obter_Contadores(vBuffer)
            If mRetorno <> 0 Then Throw ProcessarRetorno(mRetorno, "EPSON_Obter_Contadores")
            Return vBuffer.Substring(6, 6)
        End Get
    End Property

    ''' <summary>
    ''' Scans the same 21-character records as GetNumeroRG but keeps going after a match, so the
    ''' last record containing the name wins; it returns that record's characters 17–20 instead of
    ''' its index. Returns "0" when nothing matches. Any failure is passed to LogException.Main and
    ''' also yields "0", so callers cannot tell a failure from a missing name.
    ''' </summary>
    Public ReadOnly Property CER(nomeGerencial As String) As String
        Get
            Try
                Dim vBuffer As String
                vBuffer = Space(421)
                mRetorno = InterfaceEpson.EPSON_Obter_Tabela_Relatorios_Gerenciais(vBuffer)
                If mRetorno <> 0 Then Throw ProcessarRetorno(mRetorno, "EPSON_Obter_Tabela_Relatorios_Gerenciais")
                Dim relatorio As String
                Dim codigo = "0"
                Dim i = 0
                Do
                    relatorio = vBuffer.Substring(i, 21)
                    If relatorio.Contains(nomeGerencial) Then
                        codigo = relatorio.Substring(17, 4)
                    End If
                    i += 21
                Loop Until i > 400
                Return codigo
            Catch ex As Exception
                LogException.Main(ex, "", True)
                Return "0"
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Characters 1–18 of the 50-character user-data buffer, untrimmed; InscricaoEstadualUsuario
    ''' reads characters 19–32 of the same buffer.
    ''' </summary>
    Public ReadOnly Property CNPJUsuario() As String Implements [Interface].IECF_INFORMACOES.CNPJUsuario
        Get
            Dim vBuffer As String
            vBuffer = Space(50)
            mRetorno = InterfaceEpson.EPSON_Obter_Dados_Usuario(vBuffer)
            If mRetorno <> 0 Then Throw ProcessarRetorno(mRetorno, "EPSON_Obter_Dados_Usuario")
            Return vBuffer.Substring(1, 18)
        End Get
    End Property

    ''' <summary>
    ''' Decodes the 1167-character last-Z buffer: emission date and time as ddMMyyyyHHmmss from
    ''' position 0, movement date as ddMMyyyy from 1159, and the CRZ at 26. It also reads per-tax
    ''' totals, ICMS and ISSQN discounts, surcharges and cancellations, and the sum of twenty
    ''' non-fiscal amounts. Numeric fields are parsed strictly, so a blank or non-numeric slice
    ''' throws FormatException.
    ''' </summary>
    Public ReadOnly Property DadosReducaoZ() As ReducaoZ Implements [Interface].IECF_INFORMACOES.DadosReducaoZ
        Get
            Dim vBuffer As String
            vBuffer = Space(1167)
            mRetorno = InterfaceEpson.EPSON_Obter_Dados_Ultima_RZ(vBuffer)
            If mRetorno <> 0 Then Throw ProcessarRetorno(mRetorno, "EPSON_Obter_Dados_Ultima_RZ")

            '15
            Dim setHora As Short = Short.Parse(vBuffer.Substring(8, 2))
            ' An impossible date or time in these slices makes the DateTime constructor throw
            ' ArgumentOutOfRangeException.
            Dim setMinuto As Short = Short.Parse(vBuffer.Substring(10, 2))
            Dim setSegundo As Short = Short.Parse(vBuffer.Substring(12, 2))
            Dim setDia As Short = Short.Parse(vBuffer.Substring(0, 2))
            Dim setMes As Short = Short.Parse(vBuffer.Substring(2, 2))
            Dim setAno As Short = Short.Parse(vBuffer.Substring(4, 4))
            Dim setDataEmissao As New DateTime(setAno, setMes, setDia, setHora, setMinuto, setSegundo)

            setDia = Short.Parse(vBuffer.Substring(1159, 2))
            setMes = Short.Parse(vBuffer.Substring(1161, 2))
            setAno = Short.Parse(vBuffer.Substring(1163, 4))

            Dim setDataMovimento As New DateTime(setAno, setMes, setDia)

            Dim vReducaoZ As New ReducaoZ
            vReducaoZ.DataEmissao = setDataEmissao
            ' HoraEmissao receives the same DateTime as DataEmissao; readers take the date or the
            ' time part.
            vReducaoZ.HoraEmissao = setDataEmissao
            vReducaoZ.DataMovimento = setDataMovimento
            '02
            Dim crz As String = vBuffer.Substring(26, 6)
            vReducaoZ.CRZ = crz

            '11
            Dim setCancelamentosNF As String = vBuffer.Substring(257, 120)

            '12
            '35
            Dim setDescontosCancelamentosNF As String = vBuffer.Substring(383, 507)

            'Ok
            Dim reducaoTributos As ReducaoZTributos
            ' Tax slots: the 120-character block at position 257 holds 24 codes of 5 characters,
            ' and the block at 383 holds their values, 17 characters each, in the same order. The
            ' loop stops at the first blank code: with three codes filled, the fourth slot ends it
            ' and Indice runs 1, 2, 3. Values are stored as raw 17-character text.
            Dim posicaoValor = 0
            Dim indiceTributo = 1
            Dim posicao = 0
            Do
                reducaoTributos = New ReducaoZTributos
                reducaoTributos.Tipo = setCancelamentosNF.Substring(posicao, 5).Trim
                reducaoTributos.Indice = indiceTributo
                indiceTributo += 1
                If reducaoTributos.Tipo = String.Empty Then
                    Exit Do
                End If
                reducaoTributos.Valor = setDescontosCancelamentosNF.Substring(posicaoValor, 17)
                posicaoValor += 17
                vReducaoZ.Tributos.Add(reducaoTributos)
                posicao += 5
            Loop Until posicao >= 120

            'Ok
            Dim setValorDescricao As String = vBuffer.Substring(155, 17)
            ' Each amount is a 17-character field. Decimal.Parse accepts surrounding blanks and
            ' uses the current culture's separators.
            vReducaoZ.DescontoICMS = Decimal.Parse(setValorDescricao)
            setValorDescricao = vBuffer.Substring(172, 17)
            vReducaoZ.DescontoISSQN = Decimal.Parse(setValorDescricao)

            'Ok
            setValorDescricao = vBuffer.Substring(206, 17)
            vReducaoZ.AcrescimoICMS = Decimal.Parse(setValorDescricao)
            setValorDescricao = vBuffer.Substring(223, 17)
            vReducaoZ.AcrescimoISSQN = Decimal.Parse(setValorDescricao)

            'Ok
            setValorDescricao = vBuffer.Substring(104, 17)
            vReducaoZ.CancelamentoICMS = Decimal.Parse(setValorDescricao)
            setValorDescricao = vBuffer.Substring(121, 17)
            vReducaoZ.CancelamentoISSQN = Decimal.Parse(setValorDescricao)

            'Ok
            setDescontosCancelamentosNF = vBuffer.Substring(817, 339)
            Dim setOperacoesNaoFiscais As Decimal = 0
            posicaoValor = 0
            posicao = 0
            ' Twenty fields of 17 characters, at positions 0, 17, …, 323 of the 339-character
            ' block starting at 817. Only the first 13 characters of each field are trimmed and
            ' added.
            Do While posicao < 340
                setOperacoesNaoFiscais += CDec(setDescontosCancelamentosNF.Substring(posicao, 13).Trim)
                posicao += 17
            Loop

            vReducaoZ.OperacoesNaoFiscais = setOperacoesNaoFiscais
            Return vReducaoZ
        End Get
    End Property

    ''' <summary>
    ''' Reads the last document's 31-character information buffer. Whatever the local names say, the
    ''' DateTime takes its day from characters 2–3, month 4–5, year 6–9, hour 10–11, minute 12–13
    ''' and second 14–15, which reads ddMMyyyyHHmmss from position 2. HoraEmissaoRodape returns this
    ''' same value.
    ''' </summary>
    Public ReadOnly Property DataEmissaoRodape() As Date Implements [Interface].IECF_INFORMACOES.DataEmissaoRodape
        Get
            Dim vBuffer As String
            vBuffer = Space(31)
            mRetorno = InterfaceEpson.EPSON_Obter_Informacao_Ultimo_Documento(vBuffer)
            If mRetorno <> 0 Then Throw ProcessarRetorno(mRetorno, "EPSON_Obter_Informacao_Ultimo_Documento")
            '07
            Dim setHora As Short = Short.Parse(vBuffer.Substring(12, 2))
            Dim setMinuto As Short = Short.Parse(vBuffer.Substring(14, 2))
            Dim setSegundo As Short = Short.Parse(vBuffer.Substring(10, 2))
            Dim setDia As Short = Short.Parse(vBuffer.Substring(2, 9).Substring(2, 2))
            Dim setMes As Short = Short.Parse(vBuffer.Substring(2, 9).Substring(0, 2))
            Dim setAno As Short = Short.Parse(vBuffer.Substring(2, 9).Substring(4, 4))
            Dim setDataEmissao As New DateTime(setAno, setDia, setMes, setSegundo, setHora, setMinuto)
            Return setDataEmissao
        End Get
    End Property

    ''' <summary>
    ''' The same emission timestamp DadosReducaoZ reads, from a fresh query; HoraEmissaoZ returns it
    ''' as well.
    ''' </summary>
    Public ReadOnly Property DataEmissaoZ() As Date Implements [Interface].IECF_INFORMACOES.DataEmissaoZ
        Get
            Dim vBuffer As String
            vBuffer = Space(1167)
            mRetorno = InterfaceEpson.EPSON_Obter_Dados_Ultima_RZ(vBuffer)
            If mRetorno <> 0 Then Throw ProcessarRetorno(mRetorno, "EPSON_Obter_Dados_Ultima_RZ")

            Dim setHora As Short = Short.Parse(vBuffer.Substring(8, 2))
            Dim setMinuto As Short = Short.Parse(vBuffer.Substring(10, 2))
            Dim setSegundo As Short = Short.Parse(vBuffer.Substring(12, 2))
            Dim setDia As Short = Short.Parse(vBuffer.Substring(0, 2))
            Dim setMes As Short = Short.Parse(vBuffer.Substring(2, 2))
            Dim setAno As Short = Short.Parse(vBuffer.Substring(4, 4))

            Dim setDataEmissao As New DateTime(setAno, setMes, setDia, setHora, setMinuto, setSegundo)

            Return setDataEmissao
        End Get
    End Property

    ''' <summary>
    ''' Reads the basic-software data into buffers of 9, 9 and 7 characters. Whatever the local
    ''' names say, the DateTime takes year from characters 4–7 of str2, month from 2–3 and day from
    ''' 0–1, and takes hour from strData 0–1, minute from 2–3 and second from its last three
    ''' characters. An InvalidCastException is replaced by one asking to check for an open document.
    ''' HoraInstalacaoSB returns this same value.
    ''' </summary>
    Public ReadOnly Property DataInstalacaoSB() As Date Implements [Interface].IECF_INFORMACOES.DataInstalacaoSB
        Get
            Try
                Dim str1 As String = Space(9), str2 As String = Space(9), strData As String = Space(7)
                mRetorno = InterfaceEpson.EPSON_Obter_Versao_SWBasicoEX(str1, str2, strData)
                If mRetorno <> 0 Then Throw ProcessarRetorno(mRetorno, "EPSON_Obter_Versao_SWBasicoEX")

                Dim setHora As Short = Short.Parse(strData.Substring(2, 2))
                Dim setMinuto As Short = Short.Parse(Microsoft.VisualBasic.Right(strData, 3))
                Dim setSegundo As Short = Short.Parse(strData.Substring(0, 2))

                Dim setDia As Short = Short.Parse(str2.Substring(2, 2))
                Dim setMes As Short = Short.Parse(Microsoft.VisualBasic.Left(str2, 2))
                Dim setAno As Short = Short.Parse(str2.Substring(4, 4))

                Dim setDataInstalacao As New DateTime(setAno, setDia, setMes, setSegundo, setHora, setMinuto)

                Return setDataInstalacao
            Catch ex As InvalidCastException
                Throw New InvalidCastException("Verifique se há algum documento aberto no ECF.")
            Catch ex As Exception
                Throw ex
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Journey date from the 15-character buffer. Whatever the local names say, the Date takes day
    ''' from characters 0–1, month from 2–3 and year from 4–7, so the text is read as ddMMyyyy.
    ''' </summary>
    Public ReadOnly Property DataMovimento() As Date Implements [Interface].IECF_INFORMACOES.DataMovimento
        Get
            Dim vData As DateTime
            Dim vBuffer As String
            vBuffer = Space(15)
            mRetorno = InterfaceEpson.EPSON_Obter_Data_Hora_Jornada(vBuffer)

            If mRetorno <> 0 Then Throw ProcessarRetorno(mRetorno, "EPSON_Obter_Data_Hora_Jornada")
            '00
            Dim setDia As Short = Short.Parse(vBuffer.Substring(2, 2))
            Dim setMes As Short = Short.Parse(vBuffer.Substring(0, 2))
            Dim setAno As Short = Short.Parse(vBuffer.Substring(4, 4))

            vData = New Date(setAno, setDia, setMes)
            Return vData
        End Get
    End Property

    ''' <summary>
    ''' The same movement date DadosReducaoZ reads, from positions 1159–1166 of a fresh last-Z
    ''' query.
    ''' </summary>
    Public ReadOnly Property DataMovimentoRZ() As Date Implements [Interface].IECF_INFORMACOES.DataMovimentoRZ
        'Não utilizado
        Get
            Dim vData As DateTime
            Dim vBuffer As String

            vBuffer = Space(1167)
            mRetorno = InterfaceEpson.EPSON_Obter_Dados_Ultima_RZ(vBuffer)

            If mRetorno <> 0 Then Throw ProcessarRetorno(mRetorno, "EPSON_Obter_Dados_Ultima_RZ")

            Dim setDia As Short = Short.Parse(vBuffer.Substring(1159, 2))
            Dim setMes As Short = Short.Parse(vBuffer.Substring(1161, 2))
            Dim setAno As Short = Short.Parse(vBuffer.Substring(1163, 4))

            vData = New Date(setAno, setMes, setDia)
            Return vData
        End Get
    End Property

    ''' <summary>
    ''' Characters 18–23 of the counters buffer.
    ''' </summary>
    Public ReadOnly Property GNF() As String Implements [Interface].IECF_INFORMACOES.GNF
        Get
            Dim vBuffer As String
            vBuffer = Space(100)
            mRetorno = InterfaceEpson.EPSON_Obter_Contadores(vBuffer)
            If mRetorno <> 0 Then Throw ProcessarRetorno(mRetorno, "EPSON_Obter_Contadores")
            '04
            Return vBuffer.Substring(18, 6)
        End Get
    End Property

    ''' <summary>
    ''' Characters 36–41 of the counters buffer.
    ''' </summary>
    Public ReadOnly Property GRG() As String Implements [Interface].IECF_INFORMACOES.GRG
        Get
            Dim vBuffer As String
            vBuffer = Space(100)
            mRetorno = InterfaceEpson.EPSON_Obter_Contadores(vBuffer)
            If mRetorno <> 0 Then Throw ProcessarRetorno(mRetorno, "EPSON_Obter_Contadores")
            '05
            Return vBuffer.Substring(36, 6)
        End Get
    End Property

    ''' <summary>
    ''' Same text cleanup and division by 100 as SubTotalCupomFiscal, except that the status is
    ''' checked first.
    ''' </summary>
    Public ReadOnly Property GrandeTotal() As Decimal Implements [Interface].IECF_INFORMACOES.GrandeTotal
        Get
            Dim strTotal = Space(20)
            mRetorno = InterfaceEpson.EPSON_Obter_GT(strTotal)
            If mRetorno <> 0 Then Throw ProcessarRetorno(mRetorno, "EPSON_Obter_GT")
            Dim valor As String = strTotal.Trim.Replace("""", String.Empty)
            Return (CDec(valor) / 100)
        End Get
    End Property

    Public ReadOnly Property HoraEmissaoRodape() As Date Implements [Interface].IECF_INFORMACOES.HoraEmissaoRodape
        Get
            Return DataEmissaoRodape
        End Get
    End Property

    Public ReadOnly Property HoraEmissaoZ() As Date Implements [Interface].IECF_INFORMACOES.HoraEmissaoZ
        Get
            Return DataEmissaoZ
        End Get
    End Property

    ''' <summary>
    ''' Printer clock read as ddMMyyyyHHmmss. Whatever the local names say, the Date takes hour from
    ''' characters 8–9, minute 10–11 and second 12–13. A nonzero status returns the computer's
    ''' Date.Now instead of throwing, so callers cannot tell which clock they received.
    ''' </summary>
    Public ReadOnly Property DataHoraAtual() As Date Implements [Interface].IECF_INFORMACOES.DataHoraAtual
        Get
            Dim vBuffer As String
            vBuffer = Space(15)
            mRetorno = InterfaceEpson.EPSON_Obter_Hora_Relogio(vBuffer)
            If mRetorno <> 0 Then
                Return Date.Now()   'Add 13/01/2011
            Else
                'Devido a retorno da ECF EPSON estão incoerentes fizemos regras para tratar a data e hora
                '06
                Dim setSegundo As Short = Short.Parse(vBuffer.ToString.Substring(10, 2))
                Dim setMinuto As Short = Short.Parse(vBuffer.ToString.Substring(12, 2))
                Dim setHora As Short = Short.Parse(vBuffer.ToString.Substring(8, 2))
                Dim setMes As Short = Short.Parse(vBuffer.ToString.Substring(2, 2))
                Dim setDia As Short = Short.Parse(Microsoft.VisualBasic.Left(vBuffer.ToString, 2))
                Dim setAno As Short = Short.Parse(vBuffer.ToString.Substring(4, 4))

                Dim dt As New Date(setAno, setMes, setDia, setHora, setSegundo, setMinuto)
                Return dt
            End If
        End Get
    End Property

    Public ReadOnly Property HoraInstalacaoSB() As Date Implements [Interface].IECF_INFORMACOES.HoraInstalacaoSB
        Get
            Return DataInstalacaoSB
        End Get
    End Property

    Public ReadOnly Property IAT() As Char Implements [Interface].IECF_INFORMACOES.IAT
        Get
            Return ("T").ToCharArray(0, 1)(0)
        End Get
    End Property

    Public ReadOnly Property InscricaoEstadualUsuario() As String Implements [Interface].IECF_INFORMACOES.InscricaoEstadualUsuario
        Get
            Dim vBuffer As String
            vBuffer = Space(50)

            mRetorno = InterfaceEpson.EPSON_Obter_Dados_Usuario(vBuffer)

            If mRetorno <> 0 Then Throw ProcessarRetorno(mRetorno, "EPSON_Obter_Dados_Usuario")

            Return vBuffer.Substring(19, 14)
        End Get
    End Property

    Public ReadOnly Property InscricaoMunicipal() As String Implements [Interface].IECF_INFORMACOES.InscricaoMunicipal
        Get
            Return ""
        End Get
    End Property

    Public ReadOnly Property MarcaECF() As String Implements [Interface].IECF_INFORMACOES.MarcaECF
        Get
            Return "EPSON"
        End Get
    End Property

    ''' <summary>
    ''' Last character of the 20-character serial from NumeroFabricacao. A non-numeric character,
    ''' such as a letter, is returned as is; a digit gives " ". Each call queries the printer again.
    ''' </summary>
    Public ReadOnly Property MFAdicional() As String Implements [Interface].IECF_INFORMACOES.MFAdicional
        Get
            Try
                Dim strUltimoCaracter = Microsoft.VisualBasic.Right(NumeroFabricacao, 1)
                If Not IsNumeric(strUltimoCaracter) Then
                    Return strUltimoCaracter
                Else
                    Return " "
                End If
            Catch ex As Exception
                Throw ex
            End Try
        End Get
    End Property

    ''' <summary>
    ''' The printer-data properties read one 109-character buffer layout: serial at 0–19
    ''' (NumeroFabricacao, untrimmed), model at 61–80 and type at 81–99 (trimmed), and version at
    ''' 101–107 (untrimmed). Each property queries the printer again.
    ''' </summary>
    Public ReadOnly Property ModeloECF() As String Implements [Interface].IECF_INFORMACOES.ModeloECF
        Get
            Dim vBuffer As System.Text.StringBuilder = New StringBuilder(109, 109)
            mRetorno = InterfaceEpson.EPSON_Obter_Dados_Impressora(vBuffer)
            If mRetorno <> 0 Then Throw ProcessarRetorno(mRetorno, "EPSON_Obter_Dados_Impressora")
            Return vBuffer.ToString.Substring(61, 20).Trim
        End Get
    End Property

    ''' <summary>
    ''' Characters 0–5 of the counters buffer. Unlike the other counters its status is not checked,
    ''' so a failed query still returns the buffer's first six characters.
    ''' </summary>
    Public ReadOnly Property NumeroCupom() As String Implements [Interface].IECF_INFORMACOES.NumeroCupom
        Get
            Dim vBuffer As String
            vBuffer = Space(100)

            mRetorno = InterfaceEpson.EPSON_Obter_Contadores(vBuffer)

            Return vBuffer.Substring(0, 6)
        End Get
    End Property

    ''' <summary>
    ''' Characters 72–77 of the counters buffer.
    ''' </summary>
    Public ReadOnly Property NumeroCupomFiscal() As String Implements [Interface].IECF_INFORMACOES.NumeroCupomFiscal
        Get
            Dim vBuffer As String
            vBuffer = Space(100)

            mRetorno = InterfaceEpson.EPSON_Obter_Contadores(vBuffer)
            If mRetorno <> 0 Then Throw ProcessarRetorno(mRetorno, "EPSON_Obter_Contadores")
            Return vBuffer.Substring(72, 6)
        End Get
    End Property

    ''' <summary>
    ''' Six characters at position 20 of the last-Z buffer, from a fresh query.
    ''' </summary>
    Public ReadOnly Property NumeroCupomReducao() As String Implements [Interface].IECF_INFORMACOES.NumeroCupomReducao
        Get
            Dim vBuffer As String
            Dim vCCF As String

            vBuffer = Space(1167)

            mRetorno = InterfaceEpson.EPSON_Obter_Dados_Ultima_RZ(vBuffer)

            If mRetorno <> 0 Then Throw ProcessarRetorno(mRetorno, "EPSON_Obter_Dados_Ultima_RZ")

            vCCF = vBuffer.Substring(20, 6)
            Return vCCF
        End Get
    End Property

    Public ReadOnly Property NumeroFabricacao() As String Implements [Interface].IECF_INFORMACOES.NumeroFabricacao
        Get
            Dim vBuffer As System.Text.StringBuilder = New StringBuilder(109, 109)
            mRetorno = InterfaceEpson.EPSON_Obter_Dados_Impressora(vBuffer)
            If mRetorno <> 0 Then Throw ProcessarRetorno(mRetorno, "EPSON_Obter_Dados_Impressora")
            Return vBuffer.ToString.Substring(0, 20)
        End Get
    End Property

    ''' <summary>
    ''' First three characters of the 10-character buffer as a number: "001" gives 1.
    ''' Convert.ToInt16 throws FormatException on non-digits.
    ''' </summary>
    Public ReadOnly Property NumeroSequencial() As Integer Implements [Interface].IECF_INFORMACOES.NumeroSequencial
        Get
            Dim vBuffer As String
            vBuffer = Space(10)
            mRetorno = InterfaceEpson.EPSON_Obter_Numero_ECF_Loja(vBuffer)
            If mRetorno <> 0 Then Throw ProcessarRetorno(mRetorno, "EPSON_Obter_Numero_ECF_Loja")
            Dim vNumeroECF As String = vBuffer.Substring(0, 3)
            Return Convert.ToInt16(vNumeroECF)
        End Get
    End Property

    ''' <summary>
    ''' The whole two-character buffer goes through CShort: "01" gives 1.
    ''' </summary>
    Public ReadOnly Property NumeroUsuario() As Integer Implements [Interface].IECF_INFORMACOES.NumeroUsuario
        Get
            Dim vBuffer As String
            vBuffer = Space(2)

            mRetorno = InterfaceEpson.EPSON_Obter_Numero_Usuario(vBuffer)
            If mRetorno <> 0 Then Throw ProcessarRetorno(mRetorno, "EPSON_Obter_Numero_Usuario")

            Return CShort(vBuffer)
        End Get
    End Property

    Public ReadOnly Property TipoECF() As String Implements [Interface].IECF_INFORMACOES.TipoECF
        Get
            Dim vBuffer As System.Text.StringBuilder = New StringBuilder(109, 109)
            mRetorno = InterfaceEpson.EPSON_Obter_Dados_Impressora(vBuffer)
            If mRetorno <> 0 Then Throw ProcessarRetorno(mRetorno, "EPSON_Obter_Dados_Impressora")
            Return vBuffer.ToString.Substring(81, 19).Trim
        End Get
    End Property

    ''' <summary>
    ''' The second of the two gross-sales texts; VendaBrutaDiariaAtual reads the first. Both strip
    ''' blanks and quotes but, unlike SubTotalCupomFiscal and GrandeTotal, return the value without
    ''' dividing by 100.
    ''' </summary>
    Public ReadOnly Property VendaBrutaDiariaAnterior() As Decimal Implements [Interface].IECF_INFORMACOES.VendaBrutaDiariaAnterior
        Get
            Dim strTotal1 = Space(15)
            Dim strTotal2 = Space(15)
            mRetorno = InterfaceEpson.EPSON_Obter_Venda_Bruta(strTotal1, strTotal2)
            If mRetorno <> 0 Then Throw ProcessarRetorno(mRetorno, "EPSON_Obter_Venda_Bruta")
            Dim valor As String = strTotal2.Trim.Replace("""", String.Empty)
            Return CDec(valor)
        End Get
    End Property

    Public ReadOnly Property VendaBrutaDiariaAtual() As Decimal Implements [Interface].IECF_INFORMACOES.VendaBrutaDiariaAtual
        Get
            Dim strTotal1 = Space(15)
            Dim strTotal2 = Space(15)
            mRetorno = InterfaceEpson.EPSON_Obter_Venda_Bruta(strTotal1, strTotal2)
            If mRetorno <> 0 Then Throw ProcessarRetorno(mRetorno, "EPSON_Obter_Venda_Bruta")
            Dim valor As String = strTotal1.Trim.Replace("""", String.Empty)
            Return CDec(valor)
        End Get
    End Property

    Public ReadOnly Property VersaoSB() As String Implements [Interface].IECF_INFORMACOES.VersaoSB
        Get
            Dim vBuffer As System.Text.StringBuilder = New StringBuilder(109, 109)
            mRetorno = InterfaceEpson.EPSON_Obter_Dados_Impressora(vBuffer)
            If mRetorno <> 0 Then Throw ProcessarRetorno(mRetorno, "EPSON_Obter_Dados_Impressora")
            Return vBuffer.ToString.Substring(101, 7)
        End Get
    End Property

    ''' <summary>
    ''' Registers a tax rate unless its four-digit text is already in the printer's table. The
    ''' comparison ignores the ICMS/ISS type, so a rate equal to any existing one is refused.
    ''' icmsIss "ISS", in any letter case under Option Compare Text, selects ISS; any other text
    ''' selects ICMS.
    ''' </summary>
    Public Sub CadastrarAliquota(icmsIss As String, valor As Decimal) Implements [Interface].IECF.CadastrarAliquota
        Dim vBuffer As String
        vBuffer = Space(553)

        mRetorno = InterfaceEpson.EPSON_Obter_Tabela_Aliquotas(vBuffer)

        If mRetorno <> 0 Then Throw ProcessarRetorno(mRetorno, "EPSON_Obter_Tabela_Aliquotas")

        Dim aliquotaLista As String = ""
        Dim posicao As Integer = 0
        ' The 553-character table is cut into 23-character records. Twenty-four fit; the 25th
        ' Substring, at position 552, throws and ends the loop.
        For i = 0 To vBuffer.Length
            Try
                aliquotaLista &= vBuffer.Substring(posicao, 23) & ","
            Catch ex As Exception
                Exit For
            End Try

            posicao += 23
        Next

        Dim listaItensAliquota = aliquotaLista.Split(",")
        Dim aliquotaValorLista As New List(Of String)

        ' Characters 2–5 of each record are collected. The empty element after the last comma
        ' makes Substring throw, which ends this loop.
        For Each item In listaItensAliquota
            Try
                aliquotaValorLista.Add(item.Substring(2, 4))
            Catch ex As Exception
                Exit For
            End Try
        Next

        Dim strValor As String, aliss As Boolean

        If icmsIss = "ISS" Then
            aliss = True
        Else
            aliss = False
        End If

        ' The rate ×100 as four digits: 18 gives "1800", 7.5 gives "0750", and 12.345 gives
        ' 1234.5, which rounds half away from zero to "1235".
        strValor = (valor * 100).ToString("0000").Replace(",", String.Empty).PadLeft(4, "0")

        If aliquotaValorLista.Exists(Function(x) x = strValor) Then
            Throw New Exception("Aliquota já cadastrada")
        End If

        mRetorno = InterfaceEpson.EPSON_Config_Aliquota(strValor, aliss)

        If mRetorno <> 0 Then Throw ProcessarRetorno(mRetorno, "EPSON_Config_Aliquota")
    End Sub

End Class
End Namespace
