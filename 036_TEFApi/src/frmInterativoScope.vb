' Runs an interactive card-payment (TEF) session through the Scope library in a form whose
' blocking work runs on a BackgroundWorker. Loading the form sets the layout and starts the
' worker. The worker stamps and backs up the transaction, then repeatedly calls a step machine
' that connects, shows a numbered menu, waits for the operator's typed choice, starts the chosen
' Scope operation and drives its parameter-collection loop until a final code. The UI thread and
' the worker share plain boolean flags: key handlers set entry-read, cancel and back-to-menu flags
' that the worker polls. When the worker ends, a zero outcome returns the filled TransacaoTD with
' DialogResult.OK; any other code keeps the form open.
Imports Mireria.DataManager.ModeloTEF
Imports System.Text
Imports System.ComponentModel
Imports TEFApi.Scope.Configuracao

Public Class frmInterativoScope

#Region "Definição de variaveis e Enumeracao"
    Private btnFecharCancelar As Boolean
    ''' <summary>
    ''' Set by Escape on the UI thread. It ends the worker's input wait and is consumed, then
    ''' cleared, by GetContinua.
    ''' </summary>
    Private mRetornarMenu As Boolean = False
    ''' <summary>
    ''' Last text accepted with Enter, read by the worker after GetEntradaValor returns. It is left
    ''' unchanged when a wait ends by cancel or back-to-menu.
    ''' </summary>
    Private mEntradaValor As String = String.Empty
    ''' <summary>
    ''' While True, Escape is ignored and a cancel request clears both flags in GetContinua.
    ''' </summary>
    Private mAcessandoPinPad As Boolean

    Private Enum TipoMascaraEntrada
        DATA
        NUMERO
        SENHA
    End Enum
#End Region
#Region "Propriedade publicas"
    Public Property IDTransacao As String
    Public Property ValorOperacao As Decimal
    Public Property DocumentoFiscal As String
    Public Property DataOperacao As String
    Public Property HorarioOperacao As String
#End Region
#Region "Propriedades Privadas"

    Private Property mConfiguracao As ScopeApiConfig
    Dim mTransacao As TransacaoTD

    ''' <summary>
    ''' Record filled during the session; the caller reads it after the form closes with OK.
    ''' </summary>
    Public ReadOnly Property Transacao As TransacaoTD
        Get
            Return mTransacao
        End Get
    End Property


    ''' <summary>
    ''' When True, Enter on an empty input box is ignored. ProcessarComando sets it from the
    ''' minimum-length argument, where zero allows an empty entry.
    ''' </summary>
    Private Property mNaoAceitarEntradaZerada As Boolean

#End Region
#Region "Variaveis privadas"
    Private mConsiderarMascara As Boolean = False
    Private mConsiderarMascaraData As Boolean = False
    Private mQuantidadeParcelas As Integer = 1
    Private mDigitacaoParcelas As Boolean = False
    Private mDigitacaoOperador As Boolean = False
    Private mSenhaOperador As String = String.Empty
    ''' <summary>
    ''' Handshake between threads: Enter sets it, GetEntradaValor polls it and resets it to False
    ''' when its wait ends.
    ''' </summary>
    Dim mEntradaLida As Boolean = False
    ''' <summary>
    ''' Raised by F2, by F4 while processing, or by Escape at the top menu level; GetContinua
    ''' consumes it.
    ''' </summary>
    Private mCancelaOperacao As Boolean = False
    ''' <summary>
    ''' Final code of the step loop. FinalizarTransacao treats only zero as success.
    ''' </summary>
    Private mRetornoOperacao As Integer
    Private mTipoOperacao As TipoOperacao
    ''' <summary>
    ''' Raw Scope operation value from the second constructor; here it is only written to the log.
    ''' </summary>
    Private mOpcaoSelecionada As Integer = 0
    ''' <summary>
    ''' True from Load until the worker completes; it decides whether F4 requests a cancel or closes
    ''' the form.
    ''' </summary>
    Private mProcessamentoIniciado As Boolean = False
    ''' <summary>
    ''' Accepted Enter presses minus Escapes. At zero, Escape cancels the operation instead of going
    ''' back a level.
    ''' </summary>
    Dim mMenusSelecionados As Integer = 0
#End Region

#Region "Implementação das operacoes"
    ''' <summary>
    ''' Builds a sale session for the given amount, with a fresh TransacaoTD whose coupon number is
    ''' the fiscal document.
    ''' </summary>
    Public Sub New(mValorOperacao As Decimal, mIDTransacao As String, mDocumentoFiscal As String, mConfiguracao As ScopeApiConfig, Optional pTipoOperacao As TipoOperacao = TipoOperacao.Transacao)

        Me.New()
        Me.IDTransacao = mIDTransacao
        Me.ValorOperacao = mValorOperacao
        Me.DocumentoFiscal = mDocumentoFiscal
        Me.mConfiguracao = mConfiguracao
        Me.mTransacao = New TransacaoTD()
        Me.mTransacao.NumeroCupom = mDocumentoFiscal
        ' The "MMddHHmmss" text has ten digits, and Long.Parse drops a leading zero of the month,
        ' so the identification has nine or ten digits.
        Me.mTransacao.Identificacao = Long.Parse(DateTime.Now.ToString("MMddHHmmss"))
        Me.mTipoOperacao = pTipoOperacao

    End Sub
    ''' <summary>
    ''' Builds a menu-driven session; Scope operations other than the three listed fall back to a
    ''' plain transaction.
    ''' </summary>
    Public Sub New(ByVal mOperacao As Scope.ScopeApi.Operacoes, mConfiguracao As ScopeApiConfig)
        Me.New()
        Select Case mOperacao
            Case Scope.ScopeApi.Operacoes.Administrativo
                Me.mTipoOperacao = TipoOperacao.Administrativo
            Case Scope.ScopeApi.Operacoes.Recarga
                Me.mTipoOperacao = TipoOperacao.Recarga
            Case Scope.ScopeApi.Operacoes.CorrespondenteBancario
                Me.mTipoOperacao = TipoOperacao.CorrespondenteBancario
            Case Else
                Me.mTipoOperacao = TipoOperacao.Transacao
        End Select
        ' The enum value is kept as an Integer, so mOpcaoSelecionada holds its numeric value.
        Me.mOpcaoSelecionada = mOperacao
        Me.mConfiguracao = mConfiguracao
        Me.DocumentoFiscal = String.Empty
        Me.mTransacao = New TransacaoTD()

    End Sub

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Form.CheckForIllegalCrossThreadCalls = False

    End Sub

    ''' <summary>
    ''' Worker-thread entry point. It drives ProcessarComando until the step machine stops returning
    ''' 10000, then records the outcome for FinalizarTransacao.
    ''' </summary>
    Private Sub Iteracao()

        DataOperacao = String.Empty
        HorarioOperacao = String.Empty

        DataOperacao = DateTime.Today.ToString("yyyyMMdd")
        HorarioOperacao = DateTime.Now.ToString("HHmmss")

        Console.WriteLine($"Data assumida={DataOperacao} / Hora assumida={HorarioOperacao}")

        mTransacao.Data = DataOperacao
        mTransacao.Hora = HorarioOperacao
        mTransacao.Confirmada = False
        ' The transaction is backed up as unconfirmed before any contact with the server.
        Util.Backup.BackupWrapper.SalvarOperacao(mTransacao)

        '10000 eh o codigo de processamento
        Dim iRet As Integer = 10000
        Dim mComando, mTipoCampo As Integer
        Dim mTamanhoEntrada, mTamanhoMinimo As Short
        mComando = 0
        mTipoCampo = 0
        mTamanhoEntrada = 0
        mTamanhoMinimo = 0

        If mConfiguracao.GerarLog = True Then Util.Log.LogException.Main($"Iteracao Scope | Opcao Selecionada: {mOpcaoSelecionada} | Retorno: {iRet}")

        ' Any value other than 10000 ends the loop, including 0 from a completed operation.
        While iRet = 10000
            Try
                If mConfiguracao.GerarLog = True Then Util.Log.LogException.Main($"Comando: {mComando} | Retorno:{iRet} |Tipo do campo: {mTipoCampo}")

                ' mComando is passed ByRef, so the step reached survives between calls and the
                ' next call resumes there.
                iRet = ProcessarComando(mComando, mTamanhoEntrada, mTamanhoMinimo, mTipoCampo)

                If iRet < 0 Then
                    Exit While
                End If
            Catch ex As Exception
                Util.Log.LogException.Main($"Erro na execucao. Geral:{ex.Message}")
            End Try
        End While
        mRetornoOperacao = iRet

        ' The boolean result is discarded here; the code itself stays in mRetornoOperacao for
        ' FinalizarTransacao.
        Call ProcessarRetorno()

        ProcessamentoFinalizadoSetLayout()
    End Sub

    ''' <summary>
    ''' Starts the Scope operation that matches the menu number and returns Scope's code. Numbers
    ''' without a case, such as 6, 7 or 8 from the ADM menu, call nothing and return 0, so the
    ''' caller goes straight on to FinalizaTransacaoTEF.
    ''' </summary>
    Private Function IniciaTransacaoTEF(iOp As Integer) As Integer
        Dim sValor As StringBuilder                     ' Valor (ja multiplicado por 100)
        Dim iRet As Integer

        'Valor da transação
        sValor = New StringBuilder((ValorOperacao * 100).ToString("0"))

        iRet = 0

        'chamada das funções de ALTO NÍVEL da DLL
        Select Case iOp
            ' Chamada da funcao de alto nivel: Credito
            Case 1
                iRet = Scope.ScopeDef.ScopeCompraCartaoCredito(sValor, New Text.StringBuilder(""))

                ' Chamada da funcao de alto nivel: Debito
            Case 2
                iRet = Scope.ScopeDef.ScopeCompraCartaoDebito(sValor)

                ' Chamada da funcao de alto nivel: Resumo de Vendas
            Case 3
                iRet = Scope.ScopeDef.ScopeResumoVendas()

                ' Chamada da funcao de alto nivel: Reimpressao de Comprovante
            Case 4
                iRet = Scope.ScopeDef.ScopeReimpressaoComprovante()

                ' Chamada da funcao de alto nivel: Recarga de Celular
            Case 5
                iRet = Scope.ScopeDef.ScopeRecargaCelular()

            ' Cancellation first asks the operator for the amount on the same input box.
            Case 11
                SetMenu("Digite o valor.")

                GetEntradaValor(12)
                If mEntradaValor <> String.Empty Then
                    ' An entry of "10" becomes "1000" before it is handed to ScopeCancelamento.
                    sValor = New StringBuilder((CDbl(mEntradaValor) * 100).ToString("0"))
                    iRet = Scope.ScopeDef.ScopeCancelamento(sValor, New StringBuilder(""))
                Else
                    ' An empty entry, for example after a cancel, returns -1 without calling
                    ' Scope, which ends the step loop.
                    Return -1
                End If

        End Select

        If iRet <> 0 Then
            String.Format("Erro na IniciaTransacaoTEF. iRet: {0:X}" & vbLf, iRet)
        End If
        Return iRet
    End Function

    ''' <summary>
    ''' Drives the collection loop after an operation has started. It polls Scope's status, answers
    ''' each request with an action and an optional typed value, and resumes until a code outside
    ''' 64512–64767 arrives. Its return is that final code, or the code current when the operator
    ''' stopped.
    ''' </summary>
    Private Function FinalizaTransacaoTEF() As Integer
        Dim iRet As Integer
        Dim eAcao As Integer
        Dim iTipoCampo As UShort
        Dim pParam As New Text.StringBuilder(320)
        Dim _stPARAM_COLETA As New Scope.ScopeDef.stPARAM_COLETA
        ' Inicializacao de variaveis locais
        eAcao = Scope.ScopeDef.eACAO_APL.ACAO_PROXIMO
        Do
            ' While the status stays at 65024, it polls every 200 ms and echoes the last collected
            ' Op2 text.
            While Scope.ScopeDef.ScopeStatus() = 65024
                If _stPARAM_COLETA.ParamColeta.Op2 IsNot Nothing Then
                    SetMensagemOperador(_stPARAM_COLETA.ParamColeta.Op2)
                End If
                System.Threading.Thread.Sleep(200)

            End While

            iRet = Scope.ScopeDef.ScopeStatus()
            ' This status is answered with an empty value and ACAO_PROXIMO, without any operator
            ' interaction.
            If iRet = 64764 Then
                eAcao = Scope.ScopeDef.eACAO_APL.ACAO_PROXIMO

                Scope.ScopeDef.ScopeResumeParam(iRet, New StringBuilder(""), 0, CType(eAcao, Scope.ScopeDef.eACAO_APL))
                Continue Do
            Else
                ' The buffer is cleared for every status except 64645.
                If iRet <> 64645 Then
                    pParam.Clear()
                End If
            End If
            ' Codes outside this range end the loop: zero shows the transaction data, and anything
            ' else shows Scope's last Op2 message as the error text.
            If iRet < 64512 OrElse iRet > 64767 Then
                If iRet = 0 Then
                    ExibeDadosTransacao()
                    SetMensagemOperador("TEF finalizado com Sucesso!")
                Else
                    pParam.Clear()
                    ObtemMsgOp2Erro(pParam)
                    SetMenu(String.Empty)
                    SetMensagemOperador(pParam.ToString())
                End If
                Exit Do
            End If

            eAcao = Scope.ScopeDef.eACAO_APL.ACAO_PROXIMO
            iTipoCampo = 4     'Campo pParam eh string
            'recebe a coleta do PD corrente
            Scope.ScopeDef.ScopeGetParam(iRet, _stPARAM_COLETA)
            SetMenu(String.Empty)
            SetMensagemOperador(String.Empty)
            ' The listed codes fetch the receipts, cancel the operation, pass through, or accept
            ' the prompt without typing. Any other code makes the operator type a value, which
            ' goes to Scope in pParam.
            Select Case iRet
                Case 64514, 64539, 64582
                    ExibeCupom()
                Case 64645
                    eAcao = Scope.ScopeDef.eACAO_APL.ACAO_CANCELAR
                Case 64765, 64766
                    'nop na funcao de alto nivel
                Case 64767
                    eAcao = ColetaAcao(_stPARAM_COLETA, False)
                Case 64755
                    eAcao = ColetaAcao(_stPARAM_COLETA, False)
                Case Else
                    eAcao = ColetaAcao(_stPARAM_COLETA, True)
                    pParam.Append(mEntradaValor)
            End Select

            ' A cancel or back-to-menu flag raised while collecting stops the loop and returns the
            ' current status code. That code is nonzero, so ProcessarComando ends with -1.
            If Not GetContinua() Then
                Exit Do
            End If
            iRet = Scope.ScopeDef.ScopeResumeParam(iRet, pParam, CShort(iTipoCampo), CType(eAcao, Scope.ScopeDef.eACAO_APL))
            If iRet <> 0 Then
                ExibeMsgErro()
                ' Only this resume error keeps the loop going; any other nonzero code stops it
                ' after the message is shown.
                If iRet <> 65296 Then       ' 0xFF10 - Apps Nao retornado ou Stopped
                    Exit Do
                End If
            End If
        Loop

        Return iRet
    End Function

    ''' <summary>
    ''' Reads fields of the finished transaction through a Scope handle, prints them and copies
    ''' brand, brand code, network and control number into mTransacao.
    ''' </summary>
    Private Sub ExibeDadosTransacao()
        Dim mHandle As Integer
        Dim sDados As New Text.StringBuilder(128)
        mHandle = Scope.ScopeDef.ScopeObtemHandle(0)
        ' Verifica erro
        If mHandle <= 65535 Then
            String.Format(vbCrLf + vbCrLf + "Erro ScopeObtemHandle, RC = 0x{0:X04}" + vbCrLf, mHandle)
            Exit Sub
        End If

        'Valores das variaveis de retorno dos campos de dados da transacao

        'NSU
        Scope.ScopeDef.ScopeObtemCampoExt(mHandle, 4, 0, Chr(0), sDados)
        Console.WriteLine($"{vbCrLf}NSU      = [{sDados.ToString()}]")
        ' The shared builder is emptied before each next field read.
        sDados.Remove(0, sDados.Length)

        ' Bandeira e Cartao
        Scope.ScopeDef.ScopeObtemCampoExt(mHandle, 8388608, 0, Chr(0), sDados)

        Console.WriteLine($"{vbCrLf}Bandeira = [{sDados.ToString()}]")
        mTransacao.Bandeira = sDados.ToString

        sDados.Remove(0, sDados.Length)

        ' The console shows this value under the label "Bandeira", but it is stored as
        ' CodigoBandeira.
        Scope.ScopeDef.ScopeObtemCampoExt(mHandle, 262144, 0, Chr(0), sDados)

        Console.WriteLine($"{vbCrLf}Bandeira = [{sDados.ToString()}]")
        mTransacao.CodigoBandeira = sDados.ToString

        sDados.Remove(0, sDados.Length)

        ' The card value is only printed, never stored.
        Scope.ScopeDef.ScopeObtemCampoExt(mHandle, 1, 0, Chr(0), sDados)

        Console.WriteLine($"{vbCrLf}Cartao   = [{sDados.ToString()}]")

        sDados.Remove(0, sDados.Length)

        ' Rede
        Scope.ScopeDef.ScopeObtemCampoExt(mHandle, 16777216, 0, Chr(0), sDados)
        Console.WriteLine($"{vbCrLf}Rede     = [{sDados.ToString()}]" + vbCrLf)
        mTransacao.Rede = sDados.ToString

        sDados.Remove(0, sDados.Length)
        ' Controle
        Scope.ScopeDef.ScopeObtemCampoExt(mHandle, 2097152, 0, Chr(0), sDados)
        Console.WriteLine($"{vbCrLf}Controle = [{sDados.ToString()}]" + vbCrLf)

        ' The value stored as NSU is the "Controle" field; the field printed as NSU above is not
        ' kept.
        mTransacao.NSU = sDados.ToString()

    End Sub

    ''' <summary>
    ''' Chooses the action for one collection request and shows its Op2 text. With coletar, it waits
    ''' for typed input. The input box length is 11 when Op1 reads "cancelamento" (ignoring case)
    ''' and 1 otherwise. A missing Op1 counts as no match.
    ''' </summary>
    Private Function ColetaAcao(ByVal pColeta As Scope.ScopeDef.stPARAM_COLETA, coletar As Boolean) As Integer
        Dim iTipoComp As Integer
        SetMensagemOperador(pColeta.ParamColeta.Op2)
        If coletar = True Then
            iTipoComp = If(pColeta.ParamColeta.Op1?.Equals("cancelamento", StringComparison.OrdinalIgnoreCase), 11, 1)
            GetEntradaValor(CShort(iTipoComp))

            If mEntradaValor <> String.Empty Then
                Return Scope.ScopeDef.eACAO_APL.ACAO_PROXIMO
            Else
                ' An empty entry only clears the labels; it still falls through to ACAO_PROXIMO
                ' below.
                SetMenu(String.Empty)
                SetMensagemOperador(String.Empty)
            End If
        Else
            ' Without typing, only "autorizado" or "cancelamento" in Op1 (ignoring case) continue;
            ' any other text cancels.
            If pColeta.ParamColeta.Op1.Equals("autorizado", StringComparison.OrdinalIgnoreCase) _
                Or pColeta.ParamColeta.Op1.Equals("cancelamento", StringComparison.OrdinalIgnoreCase) _
                Then

                Return Scope.ScopeDef.eACAO_APL.ACAO_PROXIMO
            End If
            Return Scope.ScopeDef.eACAO_APL.ACAO_CANCELAR
        End If

        Return Scope.ScopeDef.eACAO_APL.ACAO_PROXIMO
    End Function

    ''' <summary>
    ''' Shows Scope's last Op2 message in the menu label, or logs the failing return code.
    ''' </summary>
    Private Sub ExibeMsgErro()
        Dim iRet As Integer
        Dim pMsg As New Scope.ScopeDef.stCOLETA_MSG

        iRet = Scope.ScopeDef.ScopeGetLastMsg(pMsg)
        If iRet = 0 Then
            SetMenu(pMsg.Op2)
            SetMensagemOperador(String.Empty)
        Else
            Console.WriteLine($"erro ScopeGetLastMsg: {iRet:X04}\n")
        End If
    End Sub

    ''' <summary>
    ''' Fetches the receipt texts into buffers sized by their capacities. Each copy is split into
    ''' lines on the transaction.
    ''' </summary>
    Private Sub ExibeCupom()
        Dim iRet As Integer
        Dim cInfoAdic As Byte = 0
        Dim pBuffer As New Text.StringBuilder(1024)             ' Cupom Completo Nao Reduzido
        Dim pCVComp As New Text.StringBuilder(2048)             ' Cupom Nao Reduzido Comp Cli
        Dim pCVRest As New Text.StringBuilder(2048)             ' Cupom Nao Reduzido Rest Est
        Dim pCupomIR As New Text.StringBuilder(2048)            ' Cupom Reduzido
        iRet = Scope.ScopeDef.ScopeGetCupomEx(CUShort(pBuffer.Capacity), pBuffer, CUShort(pCVComp.Capacity), pCVComp, CUShort(pCVRest.Capacity), pCVRest, CUShort(pCupomIR.Capacity), pCupomIR, cInfoAdic)
        If iRet <> 0 Then
            Console.WriteLine($"{vbCrLf}ScopeGetCupomEx retornou RC = [{iRet:X04}]")
        Else
            PreencherArrayListComStringBuilder(pCVComp, mTransacao.ViaCliente)
            PreencherArrayListComStringBuilder(pCVRest, mTransacao.ViaEstabelecimento)
            ' The reduced receipt is kept only when Scope reports extra information above zero.
            If cInfoAdic > 0 Then
                PreencherArrayListComStringBuilder(pCupomIR, mTransacao.CupomReduzido)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Appends one entry per line of the text to the list and keeps what the list already holds. An
    ''' empty builder adds nothing.
    ''' </summary>
    Private Sub PreencherArrayListComStringBuilder(ByVal sb As StringBuilder, ByRef lista As ArrayList)
        Using sr = New IO.StringReader(sb.ToString)
            Dim line As String

            line = sr.ReadLine()
            While line IsNot Nothing
                lista.Add(line)
                line = sr.ReadLine()
            End While
        End Using
    End Sub

    ''' <summary>
    ''' Appends the last Op2 message to the caller's builder, so FinalizaTransacaoTEF can show it as
    ''' the error text.
    ''' </summary>
    Private Sub ObtemMsgOp2Erro(_MsgErro As StringBuilder)
        Dim iRet As Integer
        Dim pMsg As New Scope.ScopeDef.stCOLETA_MSG

        iRet = Scope.ScopeDef.ScopeGetLastMsg(pMsg)
        If iRet = 0 Then
            _MsgErro.Append(pMsg.Op2)
        Else
            String.Format("erro ObtemMsgOp2Erro: {0:X04}" + vbLf, iRet)
        End If
    End Sub

#End Region

#Region "Ciclo de vida da operação"
    ''' <summary>
    ''' Step machine run once per loop pass. Steps: 0 connects, 1 picks a menu, 2 or 3 shows it, 21
    ''' waits for a choice, 22 starts the operation, 23 runs the collection loop. Returns 10000 to
    ''' be called again, 0 on success or -1 to stop. Example: 0→1→2 shows "01: Crédito / 02: Débito"
    ''' and returns; the next call waits at 21, "1" leads through 22 to credit, and 23 finishes.
    ''' </summary>
    Private Function ProcessarComando(ByRef mComando As Integer, mTamanhoEntrada As Short, mTamanhoMinimo As Short, mTipoCampo As Integer) As Integer
        mNaoAceitarEntradaZerada = True
        If mTamanhoMinimo = 0 Then
            mNaoAceitarEntradaZerada = False
        End If

        Dim iRet As Integer
        iRet = 10000
        ' A pending cancel or back-to-menu ends the whole loop with -1 before any step runs.
        If GetContinua() = False Then
            Return -1
        End If

        ' The session is opened once; afterwards mComando never returns to 0.
        If mComando = 0 Then
            SetMensagemOperador("Conectando ao servidor...")

            If Scope.ScopeApi.AbreSessaoTEF() = False Then
                Return -1
            End If

            SetMensagemOperador("Servidor conectado.")
            mComando = 1
        End If
        SetMascaraEntrada(TipoMascaraEntrada.NUMERO)

        ' Plain transactions get the credit/debit menu; every other type gets the ADM menu.
        If 1 = mComando Then
            If mTipoOperacao = TipoOperacao.Transacao Then
                mComando = 2
            Else
                mComando = 3
            End If
        End If

        ' After a menu is shown the call returns at once, so the following call starts at the wait
        ' step.
        If 2 = mComando Then
            Dim mMenu As String = GetMenuForTransacao()
            SetMenu(mMenu)
            mTamanhoEntrada = 1
            mTamanhoMinimo = 1
            mComando = 21
            Return iRet
        ElseIf 3 = mComando Then
            Dim mMenu As String = GetMenuForADM()
            SetMenu(mMenu)
            mTamanhoEntrada = 2
            mTamanhoMinimo = 1
            mComando = 21
            Return iRet
        End If

        If 21 = mComando Then
            SetMensagemOperador(String.Empty)

            GetEntradaValor(mTamanhoEntrada)
            ' Only a whole number moves on; anything else resets to step 1, so the menu is shown
            ' again.
            If Integer.TryParse(mEntradaValor, Nothing) Then
                mComando = 22
            Else
                SetMenu(String.Empty)
                SetMensagemOperador(String.Empty)
                ' An empty or non-numeric choice goes back to step 1, so the menu is shown again
                ' on the next call.
                mComando = 1
            End If


        End If

        If 22 = mComando Then
            ' "03" and "3" both become 3, so the zero-padded menu numbers need not be typed in
            ' full.
            Select Case CInt(mEntradaValor)
                Case 9
                    ' 09 (Consulta dados da Transacao) starts nothing here; the menu is shown again.
                    mComando = 1
                Case Else
                    ' If the start fails, mComando stays 22 and the -1 ends the loop.
                    Dim mRetorno As Integer = IniciaTransacaoTEF(CInt(mEntradaValor))
                    If mRetorno = 0 Then
                        mComando = 23
                    Else
                        iRet = -1
                    End If
            End Select

        End If

        ' Success also sends the configured idle message to the PIN pad display.
        If 23 = mComando Then
            Dim iRetTEF As Integer = FinalizaTransacaoTEF()
            If iRetTEF = 0 Then
                Scope.ScopeDef.ScopePPDisplay(mConfiguracao.MensagemInicialDisplay)
                Return 0
            Else
                Return -1
            End If

        End If
        ' Reached after a menu reset or a failed start; returns 10000 to go on or -1 to stop.
        SetMenu(String.Empty)
        Return iRet
    End Function

    ''' <summary>
    ''' Consumes one pending interruption and reports whether the worker may go on. A cancel during
    ''' PIN pad access only clears the flags. A normal cancel also empties the entry and marks it
    ''' read. Back-to-menu is honoured only outside PIN pad access.
    ''' </summary>
    Private Function GetContinua() As Boolean

        If mCancelaOperacao = True And mAcessandoPinPad = True Then
            mCancelaOperacao = False
            mAcessandoPinPad = False
            Return False
        End If

        If mCancelaOperacao = True Then
            mCancelaOperacao = False
            ' Marking the entry as read makes the next GetEntradaValor wait return at once.
            mEntradaLida = True
            SetMenu(String.Empty)
            mEntradaValor = String.Empty
            Return False
        End If
        If mRetornarMenu = True And mAcessandoPinPad = False Then
            mRetornarMenu = False
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Zero-padded list numbered 03 to 09 plus 11, for example "03: Resumo Vendas". The numbers are
    ''' the codes IniciaTransacaoTEF and ProcessarComando dispatch on.
    ''' </summary>
    Private Shared Function GetMenuForADM() As String
        Dim mMenu As String
        mMenu = String.Format("{0:D02}: Resumo Vendas" & Environment.NewLine &
                        "{1:D02}: Reimpressão Comprovante" & Environment.NewLine &
                        "{2:D02}: Recarga de Celular" & Environment.NewLine &
                        "{3:D02}: Transação Financeira" & Environment.NewLine &
                        "{4:D02}: Consulta Saldo do Cliente" & Environment.NewLine &
                        "{5:D02}: Pré-autorização Crédito" & Environment.NewLine &
                        "{6:D02}: Consulta dados da Transação" & Environment.NewLine &
                        "{7:D02}: Cancelar Compra" & Environment.NewLine,
                        3, 4, 5, 6, 7, 8, 9, 11)
        Return mMenu
    End Function
    ''' <summary>
    ''' Two options, "01: Crédito" and "02: Débito", which match cases 1 and 2 of
    ''' IniciaTransacaoTEF.
    ''' </summary>
    Private Shared Function GetMenuForTransacao() As String
        Dim mMenu As String
        mMenu = String.Format("{0:D02}: Crédito" & Environment.NewLine &
                        "{1:D02}: Débito" & Environment.NewLine, 1, 2)

        Return mMenu
    End Function
    ''' <summary>
    ''' True only when the stored outcome is zero.
    ''' </summary>
    Private Function ProcessarRetorno() As Boolean

        If mRetornoOperacao <> 0 Then
            Return False
        End If


        Return True
    End Function

    ''' <summary>
    ''' Runs after the worker finishes. On a nonzero outcome it re-enables the value label and
    ''' leaves the form open. On success it copies amount, instalments and document into mTransacao
    ''' and closes with OK.
    ''' </summary>
    Private Sub FinalizarTransacao()
        Try
            If mConfiguracao.GerarLog = True Then Util.Log.LogException.Main($"Finalizando transacao. Retorno da operacao {mRetornoOperacao}")

            If ProcessarRetorno() <> True Then
                DesbloquearFuncao()
                Return
            End If

            mTransacao.Valor = ValorOperacao
            mTransacao.Status = 0

            ' Only plain transactions copy network and brand into their origin fields.
            If Me.mTipoOperacao = TipoOperacao.Transacao Then
                mTransacao.RedeOrigem = mTransacao.Rede
                mTransacao.BandeiraOrigem = mTransacao.Bandeira
            End If
            mTransacao.QuantidadeParcelas = mQuantidadeParcelas
            mTransacao.NumeroCupom = DocumentoFiscal

            Me.DialogResult = DialogResult.OK
            Me.Close()

        Catch ex As Exception
            DesbloquearFuncao()
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Restores the controls after a failed operation so the operator can act on the form again.
    ''' </summary>
    Private Sub DesbloquearFuncao()
        lbValor.Enabled = True
        btnFecharCancelar = True
    End Sub

    ''' <summary>
    ''' Goes through the Util helper so the label can be set from the worker thread.
    ''' </summary>
    Private Sub SetMenu(msg As String)
        Util.Utils.InvokeAction(Me, Sub() lbMenu.Text = msg)
    End Sub

    Private Sub SetMensagemOperador(msg As String)
        Util.Utils.InvokeAction(Me, Sub() lbMensagemOperador.Text = msg)
        ' A prompt containing this text marks that instalments are being typed.
        If msg.Contains("numero de parcelas") Then
            mDigitacaoParcelas = True
        End If

    End Sub


    ''' <summary>
    ''' Shows and focuses the input box with the given maximum length, then blocks the worker in 300
    ''' ms steps until Enter, cancel or back-to-menu. The read flag is reset and the box hidden
    ''' before returning.
    ''' </summary>
    Private Sub GetEntradaValor(tamanhoEntrada As Short)
        Util.Utils.InvokeAction(txtCapturaEntrada, Sub() txtCapturaEntrada.Visible = True)
        Util.Utils.InvokeAction(txtCapturaEntrada, Sub() txtCapturaEntrada.Focus())
        Util.Utils.InvokeAction(txtCapturaEntrada, Sub() txtCapturaEntrada.MaxLength = tamanhoEntrada)

        While mEntradaLida = False
            Threading.Thread.Sleep(300)
            If mCancelaOperacao = True Then
                Exit While
            End If
            If mRetornarMenu = True Then
                Exit While
            End If

        End While
        ' Resetting here keeps a previous Enter from satisfying the next wait.
        mEntradaLida = False
        Util.Utils.InvokeAction(txtCapturaEntrada, Sub() txtCapturaEntrada.Visible = False)

    End Sub
    ''' <summary>
    ''' NUMERO shows plain left-aligned text and SENHA masks with "*" centred; DATA changes nothing.
    ''' </summary>
    Private Sub SetMascaraEntrada(mTipoMascara As TipoMascaraEntrada)
        Select Case mTipoMascara
            Case TipoMascaraEntrada.DATA

            Case TipoMascaraEntrada.NUMERO
                Util.Utils.InvokeAction(txtCapturaEntrada, Sub() txtCapturaEntrada.PasswordChar = String.Empty)
                Util.Utils.InvokeAction(txtCapturaEntrada, Sub() txtCapturaEntrada.TextAlign = HorizontalAlignment.Left)

            Case TipoMascaraEntrada.SENHA
                Util.Utils.InvokeAction(txtCapturaEntrada, Sub() txtCapturaEntrada.PasswordChar = "*"c)
                Util.Utils.InvokeAction(txtCapturaEntrada, Sub() txtCapturaEntrada.TextAlign = HorizontalAlignment.Center)

        End Select
    End Sub
#End Region

#Region "Ciclo de Vida do Form"
    ''' <summary>
    ''' Once processing ends, the shortcut label lists Escape, F2 and F4.
    ''' </summary>
    Private Sub ProcessamentoFinalizadoSetLayout()
        Util.Utils.InvokeAction(Me, Sub() lbAtalhos.Text = String.Format("ESC - VOLTAR{0}F2 -CANCELAR{0}F4 -SAIR", vbNewLine))
    End Sub
    ''' <summary>
    ''' Non-sale types replace the amount with a caption, hide the total label, move the form up 100
    ''' px and fix its height at 530. Sales and Pix show the amount with two decimals, so 12.5 shows
    ''' as "12.50".
    ''' </summary>
    Private Sub DefinirLayout()
        Select Case mTipoOperacao
            Case TipoOperacao.Administrativo
                btnFecharCancelar = True
                lbValor.Text = "ADM"
                lbValor.Dock = DockStyle.Left
                lbTotalPagar.Visible = False
                Me.Top = Me.Top - 100
                Me.Size = New Size(Me.Size.Width, 530)
            Case TipoOperacao.Recarga
                btnFecharCancelar = True
                lbValor.Text = "RECARGA"
                lbValor.Dock = DockStyle.Left
                lbTotalPagar.Visible = False
                Me.Top = Me.Top - 100
                Me.Size = New Size(Me.Size.Width, 530)
            Case TipoOperacao.CorrespondenteBancario
                btnFecharCancelar = True
                lbValor.Text = "CORRESPONDENTE"
                lbValor.Dock = DockStyle.Left
                lbTotalPagar.Visible = False
                Me.Top = Me.Top - 100
                Me.Size = New Size(Me.Size.Width, 530)
            Case TipoOperacao.Transacao, TipoOperacao.Pix

                btnFecharCancelar = True
                lbValor.Text = ValorOperacao.ToString("0.00")
        End Select
    End Sub

    Private Sub IniciarTread()

        bgwInteracao.RunWorkerAsync()

    End Sub

    ''' <summary>
    ''' The layout is set before the worker starts, so the worker runs with the final form state.
    ''' </summary>
    Private Sub frmInterativoScope_Load(sender As Object, e As EventArgs) Handles Me.Load

        DefinirLayout()
        mProcessamentoIniciado = True
        IniciarTread()
    End Sub


    ''' <summary>
    ''' Runs on the BackgroundWorker thread, which is why all UI updates inside go through
    ''' InvokeAction.
    ''' </summary>
    Private Sub bgwInteracao_DoWork(sender As Object, e As DoWorkEventArgs) Handles bgwInteracao.DoWork

        Iteracao()

    End Sub
    ''' <summary>
    ''' Called by F4. While processing, it only raises the cancel flag for the worker to consume;
    ''' otherwise it closes the form.
    ''' </summary>
    Private Sub btnFecharCancelar_Click(sender As Object, e As EventArgs)
        If mProcessamentoIniciado = True Then
            mCancelaOperacao = True
        Else
            Me.Close()
        End If


    End Sub


    ''' <summary>
    ''' F2 always raises the cancel flag; F4 behaves like the close/cancel button.
    ''' </summary>
    Private Sub frmInterativoScope_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        If e.KeyCode = Keys.F2 Then
            mCancelaOperacao = True
        End If

        If e.KeyCode = Keys.F4 Then
            btnFecharCancelar_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Input is filtered only when the mask flag is set, and then only numeric input with two
    ''' decimals is accepted.
    ''' </summary>
    Private Sub txtCapturaEntrada_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCapturaEntrada.KeyPress
        If Not mConsiderarMascara Then
            Return
        End If
        e.Handled = DLL.Util.DigitacaoNumerica.NumerosComPontuacaoDuasCasas(e, txtCapturaEntrada.Text)
    End Sub

    ''' <summary>
    ''' Enter hands the typed text to the waiting worker. Escape cancels at the top level, or goes
    ''' back one menu level, but never during PIN pad access.
    ''' </summary>
    Private Sub txtCapturaEntrada_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCapturaEntrada.KeyDown

        If e.KeyCode = Keys.Enter Then
            ' An empty box is accepted only when empty entry is allowed.
            If txtCapturaEntrada.Text <> String.Empty Or mNaoAceitarEntradaZerada = False Then
                mEntradaValor = txtCapturaEntrada.Text
                txtCapturaEntrada.Text = String.Empty
                mEntradaLida = True
                mMenusSelecionados += 1
            End If
        ElseIf e.KeyCode = Keys.Escape And mAcessandoPinPad = False Then
            If mMenusSelecionados = 0 Then
                mCancelaOperacao = True

                Exit Sub
            End If

            mRetornarMenu = True
            mMenusSelecionados -= 1
        End If

    End Sub

    ''' <summary>
    ''' Fires after Iteracao returns, on the UI thread, so FinalizarTransacao can close the form
    ''' directly.
    ''' </summary>
    Private Sub bgwInteracao_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles bgwInteracao.RunWorkerCompleted
        FinalizarTransacao()
        mProcessamentoIniciado = False
    End Sub

#End Region

#Region "Enumerators"
    Public Enum TipoOperacao
        Administrativo
        Transacao
        Recarga
        CorrespondenteBancario
        ''' <summary>
        ''' Pix has an explicit value, 122, and the other members keep 0 to 3.
        ''' </summary>
        Pix = 122
    End Enum

#End Region


End Class
