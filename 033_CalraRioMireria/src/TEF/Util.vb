' Picks and caches one TEF payment API object based on configuration, relays its status updates
' through one shared event, and runs administrative TEF transactions through to receipt printing.
' GetTEFApi builds the cached instance on first use through one of the private builder functions,
' and SetCloseApi clears it so the next call rebuilds it. Builders that wire
' AtualizacaoStatusOperacao to ReturnEvent forward each status dictionary to
' AtualizarStatusOperacao subscribers. IniciarTefAdm and IniciarTefAdmPaygo run an administrative
' operation, get a TransacaoTD, and repeat ImprimirTefTransacaoAdm until printing succeeds or the
' operator gives up. Option Compare Text makes string comparisons made with =, <> and Select Case
' case-insensitive.
Option Compare Text
Imports Mireria.Api.TEF
Imports Mireria.DataManager.Controle
Imports Mireria.DataManager.ModeloTEF
Imports Mireria.DataManager.Util
Imports Mireria.Configuracao.Fiscal.Tipos
Imports Mireria.Configuracao.Enuns
Imports TEFApi
Imports System.IO
Imports Newtonsoft.Json
Imports CalraRio.Mireria.Util
Imports System.Runtime.InteropServices
Namespace TEF
Public Class Util

    ''' <summary>
    ''' Win32 call that blocks keyboard and mouse input from reaching applications when given True
    ''' and releases it when given False; BloquearTeclado is its only caller here.
    ''' </summary>
    Private Declare Function BlockInput Lib "user32.dll" (ByVal fBlockIt As Boolean) As Boolean

    ''' <summary>
    ''' Raised by ReturnEvent with each status dictionary from the current API; the event is Shared,
    ''' so one subscription covers whichever instance is cached.
    ''' </summary>
    Public Shared Event AtualizarStatusOperacao(ByVal status As Dictionary(Of Integer, String))
    ''' <summary>
    ''' Shared list of table-closing requests; this class only reads it, in CancelarOperacao.
    ''' </summary>
    Public Shared Property FechamentoMesasSolicitados As New List(Of Operacao)

    ''' <summary>
    ''' Cached instance returned by GetTEFApi. It is typed Object because the builders return
    ''' unrelated types, so callers reach members such as Administrativo and Finalizar through late
    ''' binding.
    ''' </summary>
    Private Shared mTEFApi As Object
    ''' <summary>
    ''' Builds the API only when the cache is empty, then returns the same instance on every call.
    ''' If table closing is enabled and interactive TEF is off, the device type picks between the
    ''' two PGWifi builders. Otherwise, if interactive TEF is on, the type string decides. Otherwise
    ''' the client API is used. Example: interactive on with type "scope" matches the "SCOPE" case,
    ''' because comparison is case-insensitive.
    ''' </summary>
    Public Shared Function GetTEFApi() As Object
        If (mTEFApi Is Nothing) Then
            ' Interactive TEF takes priority: when it is on, this branch is skipped even if table
            ' closing is enabled.
            If (Configuracao.MireriaConfig.BAR_HabilitarSolicitarFechamento And Not Configuracao.MireriaConfig.TEF_Interativo_Ativado) Then
                If (Configuracao.MireriaConfig.TEF_PGWifi_TipoDispositivo = Configuracao.Enuns.TEF_POSWIFI_TIPO.Bluetooth) Then
                    mTEFApi = GetPGWifiBluetoothApi()
                Else
                    mTEFApi = GetPGWifiApi()
                End If
                ' Removed first, so a rebuild of the cache after SetCloseApi joins the handler only once.
                RemoveHandler frmStatusFechamento.CancelarOperacao, AddressOf CancelarOperacao
                AddHandler frmStatusFechamento.CancelarOperacao, AddressOf CancelarOperacao
            Else
                If (Configuracao.MireriaConfig.TEF_Interativo_Ativado) Then
                    Select Case Configuracao.MireriaConfig.TEF_InterativoTipo
                        Case "PGWifi"
                            mTEFApi = GetPGWifiBluetoothApi()
                            ' Same remove-then-add pairing as the first branch, so this branch
                            ' also leaves exactly one cancellation handler.
                            RemoveHandler frmStatusFechamento.CancelarOperacao, AddressOf CancelarOperacao
                            AddHandler frmStatusFechamento.CancelarOperacao, AddressOf CancelarOperacao
                        Case "SITEF"
                            mTEFApi = GetSITEFApi()
                        Case "PAYGO"
                            mTEFApi = GetPayGoApi()
                        Case "SCOPE"
                            mTEFApi = GetScopeApi()
                        ' Any unrecognised type string builds the same API as the "SITEF" case.
                        Case Else
                            mTEFApi = GetSITEFApi()
                    End Select
                Else
                    ' Like the PayGo and non-Bluetooth PGWifi builders, the client API is returned
                    ' without a status handler, so it raises nothing through
                    ' AtualizarStatusOperacao.
                    mTEFApi = GetClientApi()
                End If
            End If
        End If
        Return mTEFApi
    End Function
    ''' <summary>
    ''' ativoTransacoesPositivo becomes True only when the configured receipt type is FornecidaTEF.
    ''' parmsClient has the form "[ParmsClient=1=A;2=B]". Here A is the logged-in company CNPJ
    ''' passed through GetApenasNumeros, and B is Informacoes.CNPJ().
    ''' </summary>
    Private Shared Function GetSITEFApi() As ITEF
        Dim ativoTransacoesPositivo As Boolean = False

        If (Configuracao.MireriaConfig.TEF_TipoVia = Configuracao.Fiscal.Tipos.TEF.TipoViaTEF.FornecidaTEF) Then
            ativoTransacoesPositivo = True
        End If
        Dim parmsClient As String = $"[ParmsClient=1={Sessao.EmpresaLogada.CNPJ.GetApenasNumeros()};2={Configuracao.Informacoes.CNPJ()}]"
        ' The custom-brands setting is deserialised from JSON into a string dictionary inside this
        ' call. There is no Try here, so a parse error propagates out of GetTEFApi and leaves the
        ' cache empty.
        Dim mConfiguracao As New DLL.Configuracao.DLLApiConfig(Configuracao.MireriaConfig.TEF_SITEF_Endereco,
                                                           Configuracao.MireriaConfig.TEF_SITEF_Loja,
                                                           Configuracao.MireriaConfig.TEF_SITEF_Terminal,
                                                           ativoTransacoesPositivo,
                                                           Configuracao.MireriaConfig.TEF_SITEF_Supervisor,
                                                           Configuracao.MireriaConfig.TEF_SITEF_ParamAdicionais,
                                                           Configuracao.MireriaConfig.TEF_SITEF_Restricoes,
                                                           JsonConvert.DeserializeObject(Of Dictionary(Of String, String))(Configuracao.MireriaConfig.TEF_SITEF_BandeirasPersonalizadas),
                                                           parmsClient,
                                                           Configuracao.MireriaConfig.TEF_SITEF_GerarLog)
        Dim mTEF As New Api(mConfiguracao, New Point(415, 457))
        ' Wiring the handler before returning means status updates from the first operation
        ' already reach AtualizarStatusOperacao.
        AddHandler mTEF.AtualizacaoStatusOperacao, AddressOf ReturnEvent
        Return mTEF
    End Function
    ''' <summary>
    ''' Needs scope.ini in the application base folder, rewrites its section for the configured
    ''' company and store, then builds the API. Any failure (missing file, ini write, constructor)
    ''' is logged, shown in a message box and returned as Nothing. GetTEFApi then caches Nothing and
    ''' retries the build on its next call.
    ''' </summary>
    Private Shared Function GetScopeApi() As ITEF
        Try
            Dim iniPath As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "scope.ini")
            ' Checking up front makes a missing file surface as a FileNotFoundException whose
            ' message names only the file, which is what ShowErrorMessage then shows the operator.
            ValidateFileExists(iniPath)

            Dim iniHandler As New IniFileHandler(iniPath)
            ConfigureIniFile(iniHandler)

            ' The company and store codes here are the same ones that identify the ini section
            ' written just above.
            Dim mConfiguracao As New Scope.Configuracao.ScopeApiConfig(Configuracao.MireriaConfig.SCOPE_CodigoEmpresa,
                                                                          Configuracao.MireriaConfig.SCOPE_CodigoLoja,
                                                                          Configuracao.MireriaConfig.SCOPE_CodigoTerminal,
                                                                          BuildInitialPinpadMessage(),
                                                                          Configuracao.MireriaConfig.SCOPE_GerarLog)


            Dim mTEF As New Api(mConfiguracao)
            AddHandler mTEF.AtualizacaoStatusOperacao, AddressOf ReturnEvent
            Return mTEF
        Catch ex As Exception
            LogException.Main(ex, ex.Message, True)
            ShowErrorMessage(ex.Message)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Clears the cache so the next GetTEFApi call rebuilds the API from the current settings.
    ''' </summary>
    Public Shared Sub SetCloseApi()
        mTEFApi = Nothing
    End Sub
    ''' <summary>
    ''' Used both for the Bluetooth device type and for the interactive "PGWifi" type. Name and
    ''' version come from Informacoes; log folder, base port and terminal count come from settings.
    ''' </summary>
    Private Shared Function GetPGWifiBluetoothApi() As ITEF
        Dim mConfiguracao As New PGWifi.Configuracao.PGWifiApiConfig(Configuracao.Informacoes.NomeComercial,
                                                           Configuracao.Informacoes.Versao(),
                                                           Configuracao.MireriaConfig.TEF_PGWifi_PastaLog,
                                                           Configuracao.MireriaConfig.TEF_PGWifi_PortaBase,
                                                           Configuracao.MireriaConfig.TEF_PGWifi_QuantidadeTerminais)
        Dim mTEF As New PGWifi.PGWifiApi(mConfiguracao)
        AddHandler mTEF.AtualizacaoStatusOperacao, AddressOf ReturnEvent
        Return mTEF
    End Function
    ''' <summary>
    ''' Non-Bluetooth variant, returned untyped. Only the log folder, port and terminal count come
    ''' from settings; the other constructor values are fixed literals. The 10000 literal is
    ''' converted to a string and parsed back as a UShort.
    ''' </summary>
    Private Shared Function GetPGWifiApi()
        Dim mConfiguracao As TEFs.NTKPGWeb.NTKPGWebConfig = New TEFs.NTKPGWeb.NTKPGWebConfig(Configuracao.MireriaConfig.TEF_PGWifi_PastaLog,
                                                           Configuracao.MireriaConfig.TEF_PGWifi_PortaBase,
                                                           Configuracao.MireriaConfig.TEF_PGWifi_QuantidadeTerminais,
                                                           UShort.Parse(10000),
                                                           "EMPRESA EXEMPLO",
                                                           False,
                                                           False,
                                                           False,
                                                           False,
                                                           False,
                                                           False)
        Return New Bar.Fechamento.Web.Core(mConfiguracao)
    End Function
    ''' <summary>
    ''' Passes the two configured TD settings, company names, version and receipt type; the instance
    ''' is returned without a status handler.
    ''' </summary>
    Private Shared Function GetClientApi() As ITEF
        Dim mConfiguracao As New Client.Configuracao.ClientApiConfig(Configuracao.MireriaConfig.TEF_TDRESP,
                                                           Configuracao.MireriaConfig.TEF_TDREQ,
                                                           Configuracao.Informacoes.NomeComercial,
                                                           Configuracao.Informacoes.RazaoSocial(),
                                                           Configuracao.Informacoes.Versao(),
                                                           Configuracao.MireriaConfig.TEF_TipoVia)

        Dim mTEF As New Api(mConfiguracao)
        Return mTEF
    End Function
    ''' <summary>
    ''' Public and untyped, and it builds a new instance on every call instead of using the cache;
    ''' IniciarTefAdmPaygo calls it directly. The CNPJ is passed as stored, without digit filtering,
    ''' and the authentication and pinpad fields are fixed strings.
    ''' </summary>
    Public Shared Function GetPayGoApi()
        Dim mConfiguracao As New TEFs.Paygoweb.PaygowebConfig
        mConfiguracao.Pdc = Configuracao.MireriaConfig.TEF_PaygoPdc
        mConfiguracao.IpDestino = Configuracao.MireriaConfig.TEF_PaygoIpDestino
        mConfiguracao.AutenticacaoUsuario = "PAYGO_AUTENTICACAO_USUARIO"
        mConfiguracao.CnpjLogista = Sessao.EmpresaLogada.CNPJ
        mConfiguracao.UsarPinPad = "1"
        Dim mTEF As New TEFs.Paygoweb.PaygowebApi(mConfiguracao)

        Return mTEF
    End Function
    ''' <summary>
    ''' Forwards the dictionary unchanged, so AtualizarStatusOperacao subscribers receive the same
    ''' object the API raised.
    ''' </summary>
    Private Shared Sub ReturnEvent(ByVal mDicionario As Dictionary(Of Integer, String))
        RaiseEvent AtualizarStatusOperacao(mDicionario)
    End Sub
    ''' <summary>
    ''' Throws with only the file name in the message, not the full path.
    ''' </summary>
    Private Shared Sub ValidateFileExists(filePath As String)
        If Not File.Exists(filePath) Then
            Throw New FileNotFoundException($"Arquivo {Path.GetFileName(filePath)} não encontrado.")
        End If
    End Sub

    ''' <summary>
    ''' Writes the Name, Port and EMPRESASIGN keys into the section identified by the company and
    ''' store codes; the port is stored as text.
    ''' </summary>
    Private Shared Sub ConfigureIniFile(iniHandler As IniFileHandler)
        Dim sectionDataList As New Dictionary(Of String, String)() From {
                {"Name", Configuracao.MireriaConfig.SCOPE_Servidor},
                {"Port", Configuracao.MireriaConfig.SCOPE_ServidorPorta.ToString()},
                {"EMPRESASIGN", Configuracao.MireriaConfig.SCOPE_Ambiente}
            }

        iniHandler.CreateOrUpdateDynamicSection(Configuracao.MireriaConfig.SCOPE_CodigoEmpresa, Configuracao.MireriaConfig.SCOPE_CodigoLoja, sectionDataList)
    End Sub

    ''' <summary>
    ''' Fixed padded text followed by the configured contact phone, passed to the Scope config as
    ''' the initial pinpad message.
    ''' </summary>
    Private Shared Function BuildInitialPinpadMessage() As String
        Return $"    EXEMPLO       {Configuracao.MireriaConfig.TelefoneContatoAlrarel}"
    End Function

    Private Shared Sub ShowErrorMessage(message As String)
        MessageBox.Show(message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    Private Shared mControleMesaAdiantamento As ControleMesaAdiantamento
    ''' <summary>
    ''' Creates the controller on the first call using the server connection string for the
    ''' configured bar database type, and reuses it afterwards.
    ''' </summary>
    Private Shared Function GetControleMesaAdiantamento() As ControleMesaAdiantamento
        If mControleMesaAdiantamento Is Nothing Then
            mControleMesaAdiantamento = New ControleMesaAdiantamento(StringConexaoFactory.GetStringConexao(Configuracao.MireriaConfig.BAR_TipoBanco, TipoLocal.Server))
        End If
        Return mControleMesaAdiantamento
    End Function
    Private Shared mControleMesa As DataManager.Controle.ControleMesa
    Private Shared Function GetControleMesa() As DataManager.Controle.ControleMesa
        If mControleMesa Is Nothing Then
            mControleMesa = New DataManager.Controle.ControleMesa(StringConexaoFactory.GetStringConexao(Configuracao.MireriaConfig.BAR_TipoBanco, TipoLocal.Server))
        End If
        Return mControleMesa
    End Function

    ''' <summary>
    ''' Opens one report, then prints the customer copy, two line breaks, an optional paper cut and
    ''' the store copy, and closes the report. A management report is the default; other types open
    ''' a linked report with the payment method, a zero value and the coupon number. On any error it
    ''' logs and rethrows, so callers get an exception rather than False.
    ''' </summary>
    Public Shared Function ImprimirTransacao(mTransacao As TransacaoTD, Optional mTipoRelatorio As Fiscal.Tipos.TipoRelatorio = Fiscal.Tipos.TipoRelatorio.Gerencial) As Boolean
        Try
            Dim mBuscaProximaVia As Boolean = True
            ' With NFC-e enabled, lines are sent as they are; otherwise each line gets a CR LF
            ' appended.
            Dim mComplemento As String = IIf(Configuracao.MireriaConfig.NFCe_Ativado, String.Empty, vbCrLf)
            Dim ValorF As Decimal = 0 'VALOR DESCONSIDERADO PARA IMPRESSÃO
            Dim mFormaPagamento As String = mTransacao.FormaPagamento
            Dim mNumeroComprovante As String = mTransacao.NumeroCupom

            If mTipoRelatorio = Fiscal.Tipos.TipoRelatorio.Gerencial Then
                Fiscal.ECF.GetInstancia.AbrirGerencial()
            Else
                Fiscal.ECF.GetInstancia.AbrirVinculado(mFormaPagamento, ValorF, mNumeroComprovante)
            End If
            Dim mLinhaCorrigida As String
            For Each item As String In mTransacao.ViaCliente
                mLinhaCorrigida = item
                ' Strips embedded NUL characters from each receipt line before it is sent to the
                ' printer.
                mLinhaCorrigida = mLinhaCorrigida.Replace("" & vbNullChar, String.Empty)
                Fiscal.ECF.GetInstancia.ImprimirLinhaRelatorio(mLinhaCorrigida & mComplemento, True, mTipoRelatorio, Fiscal.Tipos.FonteECF.TipoFonte.Padrao)
            Next

            Fiscal.ECF.GetInstancia.ImprimirLinhaRelatorio(vbCrLf & vbCrLf, True, mTipoRelatorio, Fiscal.Tipos.FonteECF.TipoFonte.Padrao)
            mBuscaProximaVia = False
            ' Cutting between the two copies separates them on printers that support a cut; on
            ' other printers they stay joined.
            If (Fiscal.ECF.GetInstancia().SuportaCortePapel()) Then
                Fiscal.ECF.GetInstancia().AcionarGilhotina()
            End If
            For Each item As String In mTransacao.ViaEstabelecimento
                mLinhaCorrigida = item
                mLinhaCorrigida = mLinhaCorrigida.Replace("" & vbNullChar, String.Empty)
                Fiscal.ECF.GetInstancia.ImprimirLinhaRelatorio(mLinhaCorrigida & mComplemento, True, mTipoRelatorio, Fiscal.Tipos.FonteECF.TipoFonte.Padrao)
            Next

            ' Closes with the same report type used to open, matching the open call above.
            Fiscal.ECF.GetInstancia.FecharRelatorio(mTipoRelatorio)
            Return True
        Catch ex As Exception
            LogException.Main(ex, "", True)
            ImprimirTransacao = False
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Does nothing when a debugger is attached, when NFC-e is enabled or when SAT is enabled. In
    ''' those cases blocking and unblocking are both no-ops; otherwise flag is passed straight to
    ''' BlockInput.
    ''' </summary>
    Public Shared Sub BloquearTeclado(flag As Boolean)

        If (System.Diagnostics.Debugger.IsAttached) Then
            Exit Sub
        End If
        If (Configuracao.MireriaConfig.NFCe_Ativado) Then
            Exit Sub 'ECF modo emulação nfce não respeita LOCK de teclado e sempre trava.
        End If
        If (Configuracao.MireriaConfig.SAT_Ativado) Then
            Exit Sub
        End If

        'Block input or unblock
        BlockInput(flag)
    End Sub

    ''' <summary>
    ''' ID and status pair held in FechamentoMesasSolicitados. Because it is a Structure, items read
    ''' from the list are copies.
    ''' </summary>
    Public Structure Operacao
        Public ID As Integer
        Public Status As String
    End Structure
    ''' <summary>
    ''' Handler for the status form's cancel event, wired in GetTEFApi. It takes the first request
    ''' whose ID matches; with no match, mOperacao stays a default Operacao.
    ''' </summary>
    Private Shared Sub CancelarOperacao(ByVal mID As Integer)
        Dim mOperacao As New Operacao
        Dim q = From x As Operacao In FechamentoMesasSolicitados
                Where x.ID = mID
        If q.Count > 0 Then
            mOperacao = q.FirstOrDefault
        End If
    End Sub
    ''' <summary>
    ''' Runs the administrative function on a new PayGo instance. An empty NSU is replaced by
    ''' "000000" so that the conversion fills in the transaction instead of returning an empty
    ''' TransacaoTD. It then prints or shows messages. Unlike IniciarTefAdm, it does not call
    ''' Finalizar.
    ''' </summary>
    Public Shared Sub IniciarTefAdmPaygo()
        Dim mTef = GetPayGoApi()
        Dim mTransacao = mTef.Administrativo
        If String.IsNullOrEmpty(mTransacao.NSU) Then
            mTransacao.NSU = "000000"
        End If
        Dim mTrandacaoTd = ConverterTransacaoPaygoParaTransacaoTd(mTransacao)
        If (Not mTrandacaoTd Is Nothing) Then
            If String.IsNullOrEmpty(mTrandacaoTd.Status) = False Then
                ' "0" is the approved status, which the conversion sets when TransacaoAprovada is
                ' True.
                Select Case mTrandacaoTd.Status
                    Case "0"
                        ' Printing is attempted only when at least one copy has lines; 0 customer
                        ' lines plus 0 store lines skips it.
                        If mTrandacaoTd.ViaCliente.Count + mTrandacaoTd.ViaEstabelecimento.Count > 0 Then
                            ' Repeats until printing succeeds or the operator answers No. Input is
                            ' unblocked before each prompt so the operator can answer it.
                            While True
                                If ImprimirTefTransacaoAdm(mTrandacaoTd) = False Then
                                    BloquearTeclado(False)
                                    If MessageBox.Show("Impressora não responde. Deseja tentar novamente?", "Aviso", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                                        Continue While
                                    Else
                                        ' On giving up, the NSU is shown so the operator can
                                        ' reprint the receipt later.
                                        Dim mNSUErrorImpressao As String = $"{vbCrLf}NSU: {mTrandacaoTd.NSU}"
                                        Utils.MsgUtils.MsgAviso($"Última transação TEF foi efetuada. Favor reimprimir o Cupom. Caso Cielo utilizar apenas 6 últimos dígitos.{mNSUErrorImpressao}")
                                        Exit While  ' Sai do loop se o usuário escolher NÃO tentar novamente
                                    End If
                                Else
                                    Exit While  ' Sai do loop se a impressão for bem-sucedida
                                End If
                            End While
                        End If
                    Case Else
                        ' A non-approved status shows the operator text, if there is any.
                        If String.IsNullOrEmpty(mTrandacaoTd.TextoOperador) = False Then
                            Utils.MsgUtils.MsgInfo(mTrandacaoTd.TextoOperador)
                        End If
                End Select
            Else
                ' A result without a status shows only the customer text.
                If String.IsNullOrEmpty(mTrandacaoTd.TextoCliente) = False Then
                    Utils.MsgUtils.MsgInfo(mTrandacaoTd.TextoCliente)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Converts only when the interactive type is "PAYGO"; otherwise it returns the input
    ''' unchanged. A missing NSU, including a Nothing input through the ?. operator, yields an empty
    ''' TransacaoTD. Otherwise it copies the NSU, both receipt lists, the amounts and card data,
    ''' maps approval to "0" or "1", and converts Tipo with ToString.
    ''' </summary>
    Public Shared Function ConverterTransacaoPaygoParaTransacaoTd(ByVal origem) As Object
        If (Configuracao.MireriaConfig.TEF_InterativoTipo <> "PAYGO") Then
            Return origem
        End If
        ' PayGo
        Dim mTransacao As Global.Mireria.Api.TEF.Modelo.Transacao = origem
        If (String.IsNullOrEmpty(origem?.NSU) = True) Then
            Return New TransacaoTD
        End If

        ' TD
        Dim mTransacaoConvertida As New TransacaoTD
        mTransacaoConvertida.NSU = mTransacao.NSU

        If Not mTransacao.ViaCliente Is Nothing Then
            ' ArrayList copies the source elements, so later changes to the source list do not
            ' reach the converted copy. When the source is Nothing, the target keeps whatever
            ' TransacaoTD starts with.
            mTransacaoConvertida.ViaCliente = New ArrayList(mTransacao.ViaCliente)
        End If

        If Not mTransacao.ViaEstabelecimento Is Nothing Then
            mTransacaoConvertida.ViaEstabelecimento = New ArrayList(mTransacao.ViaEstabelecimento)
        End If

        mTransacaoConvertida.Status = IIf(mTransacao.TransacaoAprovada = True, "0", "1")


        mTransacaoConvertida.Valor = mTransacao.Valor
        mTransacaoConvertida.ValorFormaPagamento = mTransacao.ValorFormaPagamento
        mTransacaoConvertida.Bandeira = mTransacao.Bandeira
        mTransacaoConvertida.QuantidadeParcelas = mTransacao.QuantidadeParcelas
        mTransacaoConvertida.CodigoAutorizacao = mTransacao.CodigoAutorizacao
        mTransacaoConvertida.ValidadeCartao = mTransacao.ValidadeCartao
        mTransacaoConvertida.NomeImpresso = mTransacao.NomeImpresso

        ' The field is treated as a full card number: only at 16 or more characters are its first
        ' six and last four taken, each kept only if IsNumeric accepts it. Example:
        ' "1234567890123456" gives "123456" and "3456"; a six-character value sets neither field.
        If (Not mTransacao.PrimeirosSeisDigitos Is Nothing AndAlso mTransacao.PrimeirosSeisDigitos.Length >= 16) Then
            Dim valor As String = mTransacao.PrimeirosSeisDigitos.Substring(0, 6)
            If IsNumeric(valor) Then mTransacaoConvertida.PrimeiroSeisDigitos = mTransacao.PrimeirosSeisDigitos.Substring(0, 6)
            valor = Right(mTransacao.PrimeirosSeisDigitos, 4)
            If IsNumeric(valor) Then mTransacaoConvertida.QuatroUltimosDigitos = Right(mTransacao.PrimeirosSeisDigitos, 4)
        End If

        mTransacaoConvertida.Tipo = mTransacao.Tipo.ToString()
        Return mTransacaoConvertida
    End Function
    ''' <summary>
    ''' Uses the cached API. The ?. operator turns a Nothing cache, such as after a failed Scope
    ''' build, into a Nothing result that skips everything. A result with a status goes to Finalizar
    ''' in a one-item list before any printing, so a printer failure cannot prevent that call. Both
    ''' GetTEFApi calls return the same cached instance.
    ''' </summary>
    Public Shared Sub IniciarTefAdm()
        Dim mTransacao As TransacaoTD = GetTEFApi?.Administrativo
        If Not mTransacao Is Nothing Then 'Foi cancelado
            If String.IsNullOrEmpty(mTransacao.Status) = False Then
                Dim mTransacoes As New List(Of TransacaoTD)
                mTransacoes.Add(mTransacao)
                GetTEFApi.Finalizar(mTransacoes)
                Select Case mTransacao.Status
                    Case "0"
                        If mTransacao.ViaCliente.Count + mTransacao.ViaEstabelecimento.Count > 0 Then
                            While True
                                If ImprimirTefTransacaoAdm(mTransacao) = False Then
                                    BloquearTeclado(False)
                                    If MessageBox.Show("Impressora não responde. Deseja tentar novamente?", "Aviso", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                                        Continue While
                                    Else
                                        Dim mNSUErrorImpressao As String = $"{vbCrLf}NSU: {mTransacao.NSU}"
                                        Utils.MsgUtils.MsgAviso($"Última transação TEF foi efetuada. Favor reimprimir o Cupom. Caso Cielo utilizar apenas 6 últimos dígitos.{mNSUErrorImpressao}")
                                        Exit While  ' Sai do loop se o usuário escolher NÃO tentar novamente
                                    End If
                                Else
                                    Exit While  ' Sai do loop se a impressão for bem-sucedida
                                End If
                            End While
                        End If
                    Case Else
                        If String.IsNullOrEmpty(mTransacao.TextoOperador) = False Then
                            Utils.MsgUtils.MsgInfo(mTransacao.TextoOperador, Nothing)
                        End If
                End Select
            Else
                If String.IsNullOrEmpty(mTransacao.TextoCliente) = False Then
                    Utils.MsgUtils.MsgInfo(mTransacao.TextoCliente, Nothing)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs ImprimirTransacao as a management report inside a modal processing form. The result is
    ''' True only when the dialog closes with OK. Exceptions from showing the dialog are logged and
    ''' give False, and the form is disposed in every case.
    ''' </summary>
    Private Shared Function ImprimirTefTransacaoAdm(mTransacao As TransacaoTD) As Boolean
        ' The transaction is handed to the form as the state object, and the lambda casts it back
        ' to TransacaoTD.
        Dim mAcao As Action(Of Object) = Sub(ByVal s As Object) ImprimirTransacao(CType(s, TransacaoTD), Fiscal.Tipos.TipoRelatorio.Gerencial)
        Dim mFrmProcessamento As New frmProcessamento("Aguarde a Impressão...", mAcao, mTransacao)
        Dim impresso As Boolean = False
        Try
            If mFrmProcessamento.ShowDialog() = DialogResult.OK Then
                impresso = True
            End If
        Catch ex As Exception
            LogException.Main(ex, "", True)
            impresso = False
        Finally
            mFrmProcessamento.Dispose()
            mFrmProcessamento = Nothing
        End Try
        Return impresso
    End Function
End Class
End Namespace
