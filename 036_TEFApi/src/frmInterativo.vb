' Runs one interactive TEF session (card, PIX or a non-amount function) inside a modal window. The
' form's Load starts a BackgroundWorker, whose Iteracao opens the session through DLLApi and then
' calls the continuation function again for as long as it answers 10000. Each round either stores
' a result field in the TransacaoTD or hands a collection command to ProcessarComando.
' ProcessarComando shows prompts and, for entries, blocks the worker in GetEntradaValor until the
' Enter handler on the UI thread sets mEntradaLida. Keys on the UI thread only raise flags
' (mCancelaOperacao, mRetornarMenu), which GetContinua turns into the next continuation code. When
' the worker ends, FinalizarTransacao maps the return code to text and, on success, names brand
' and network and closes with DialogResult.OK.
Imports System.ComponentModel
Imports System.Text
Imports System.Threading
Imports Mireria.DataManager.ModeloTEF
Imports TEFApi.DLL
Imports TEFApi.DLL.Configuracao
Imports TEFApi.Util
Imports TEFApi.Util.Backup
Imports TEFApi.Util.Log

''' <summary>
''' Callers read Transacao after the dialog returns OK; DataOperacao and HorarioOperacao are filled
''' by Iteracao just before the session starts.
''' </summary>
Public Class frmInterativo

    ''' <summary>
    ''' Selects how SetMascaraEntrada shapes the entry box; DATA changes nothing.
    ''' </summary>
    Private Enum TipoMascaraEntrada

        DATA

        NUMERO

        SENHA

    End Enum

    ''' <summary>
    ''' Kind of session chosen by the constructor; it drives DefinirLayout, the last argument passed
    ''' to PopularTransacao, and whether FinalizarTransacao renames brand and network.
    ''' </summary>
    Public Enum TipoOperacao

        Administrativo = 0

        Transacao = 1

        Recarga = 2

        CorrespondenteBancario = 3

        Pix = 122

    End Enum

    Private btnFecharCancelar As Boolean

    Public Property IDTransacao As String

    Public Property ValorOperacao As Decimal

    Public Property DocumentoFiscal As String

    Public Property DataOperacao As String

    Public Property HorarioOperacao As String

    Private Property mConfiguracao As DLLApiConfig

    ''' <summary>
    ''' True when the current prompt has a non-zero minimum size, so the Enter handler ignores an
    ''' empty box; recomputed by every ProcessarComando call.
    ''' </summary>
    Private Property mNaoAceitarEntradaZerada As Boolean

    ''' <summary>
    ''' Shared exchange area for the continuation call: the library's message arrives in it, and the
    ''' replies written by ProcessarComando go out on the next round.
    ''' </summary>
    Private mBuffer() As Byte

    Private mMensagem As String

    ''' <summary>
    ''' Built in both constructors, saved to the backup before the session starts, filled during it
    ''' and exposed through Transacao.
    ''' </summary>
    Private mTransacao As TransacaoTD

    Public ReadOnly Property Transacao As TransacaoTD
        Get
            Return mTransacao
        End Get
    End Property

    ''' <summary>
    ''' Back-to-previous-menu request, set by Escape or by a wrong password on the UI thread; it
    ''' ends the entry wait and makes GetContinua answer 1 once.
    ''' </summary>
    Private mRetornarMenu As Boolean = False

    ''' <summary>
    ''' Last text accepted by Enter; written on the UI thread and read by the worker after the wait
    ''' ends.
    ''' </summary>
    Private mEntradaValor As String = String.Empty

    ''' <summary>
    ''' True only while the latest command is 23; while it holds, Escape is ignored and a cancel is
    ''' sent without touching the entry state.
    ''' </summary>
    Private mAcessandoPinPad As Boolean

    ''' <summary>
    ''' Turns on the two-decimal numeric filter in KeyPress; set for commands 34 and 41, cleared for
    ''' 30, and left as it is by every other command.
    ''' </summary>
    Private mConsiderarMascara As Boolean = False

    Private mConsiderarMascaraData As Boolean = False

    ''' <summary>
    ''' Starts at 1 and changes only when an entry follows a prompt containing "numero de parcelas";
    ''' copied into the transaction on success.
    ''' </summary>
    Private mQuantidadeParcelas As Integer = 1

    Private mDigitacaoParcelas As Boolean = False

    ''' <summary>
    ''' One-shot marker that the open prompt is field type 500, so the next accepted entry is
    ''' checked against the configured operator.
    ''' </summary>
    Private mDigitacaoOperador As Boolean = False

    Private mSenhaOperador As String = String.Empty

    ''' <summary>
    ''' Handshake flag: Enter sets it to release GetEntradaValor, which clears it again before
    ''' returning.
    ''' </summary>
    Private mEntradaLida As Boolean = False

    ''' <summary>
    ''' Cancel request from Escape at menu depth 0, from F2 or from the close action; GetContinua
    ''' consumes it and answers -1.
    ''' </summary>
    Private mCancelaOperacao As Boolean = False

    ''' <summary>
    ''' Code from the start and continuation calls; 10000 keeps the loop running, and the final
    ''' value decides the outcome text.
    ''' </summary>
    Private mRetornoOperacao As Integer

    Private mTipoOperacao As TipoOperacao

    ''' <summary>
    ''' Function code passed to the start call: 0 from the amount constructor, 122 for PIX, or the
    ''' Operacoes value given to the other constructor.
    ''' </summary>
    Private mOpcaoSelecionada As Int32 = 0

    ''' <summary>
    ''' True from Load until the worker completes, so the close action only requests a cancel while
    ''' a session is running.
    ''' </summary>
    Private mProcessamentoIniciado As Boolean = False

    ''' <summary>
    ''' Menu depth counter: each accepted entry adds 1 and each back step subtracts 1, so Escape
    ''' cancels only at 0. Example: two Enters give 2, two Escapes bring it back to 0, and a third
    ''' Escape cancels.
    ''' </summary>
    Private mMenusSelecionados As Integer = 0

    ''' <summary>
    ''' Amount-based session. DocumentoFiscal becomes the coupon number. Identificacao is the month,
    ''' day, hour, minute and second as ten digits parsed to Long, so a leading zero in the month is
    ''' dropped.
    ''' </summary>
    Public Sub New(mValorOperacao As Decimal, mIDTransacao As String, mDocumentoFiscal As String, mConfiguracao As DLLApiConfig, Optional tipoOperacaoSelecionada As TipoOperacao = TipoOperacao.Transacao)
        Me.New()
        IDTransacao = mIDTransacao
        ValorOperacao = mValorOperacao
        DocumentoFiscal = mDocumentoFiscal
        Me.mConfiguracao = mConfiguracao
        mTransacao = New TransacaoTD()
        mTransacao.NumeroCupom = mDocumentoFiscal
        mTransacao.Identificacao = Long.Parse(DateTime.Now.ToString("MMddHHmmss"))
        mTipoOperacao = tipoOperacaoSelecionada
        If tipoOperacaoSelecionada = TipoOperacao.Pix Then
            ' TipoOperacao.Pix (122) is the function code sent for PIX.
            mOpcaoSelecionada = TipoOperacao.Pix
        End If
    End Sub

    ''' <summary>
    ''' Session without amount or coupon: ValorOperacao stays 0, so "0.00" is sent, and the
    ''' Operacoes value itself becomes the function code. Any value other than the three listed is
    ''' laid out as a Transacao.
    ''' </summary>
    Public Sub New(mOperacao As DLL.DLLApi.Operacoes, mConfiguracao As DLLApiConfig)
        Me.New()
        Select Case mOperacao
            Case DLL.DLLApi.Operacoes.Administrativo
                mTipoOperacao = TipoOperacao.Administrativo
            Case DLL.DLLApi.Operacoes.Recarga
                mTipoOperacao = TipoOperacao.Recarga
            Case DLL.DLLApi.Operacoes.CorrespondenteBancario
                mTipoOperacao = TipoOperacao.CorrespondenteBancario
            Case Else
                mTipoOperacao = TipoOperacao.Transacao
        End Select

        mOpcaoSelecionada = mOperacao
        Me.mConfiguracao = mConfiguracao
        DocumentoFiscal = String.Empty
        mTransacao = New TransacaoTD()
    End Sub

    Private Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Turns off the cross-thread check for what the worker thread still touches directly. The
        ' label texts of SetMenu, SetTituloMenu and SetMensagemOperador and the text box changes go
        ' through Utils.InvokeAction to the form's thread (Mono's drawing is not thread-safe).
        CheckForIllegalCrossThreadCalls = False
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    ''' <summary>
    ''' Runs on the background worker. The transaction is backed up with Confirmada False before
    ''' anything is sent, and date and time are taken once so the library and the backup get the
    ''' same values.
    ''' </summary>
    Private Sub Iteracao()
        DataOperacao = String.Empty
        HorarioOperacao = String.Empty
        DataOperacao = System.DateTime.Today.ToString("yyyyMMdd")
        HorarioOperacao = System.DateTime.Now.ToString("HHmmss")

        Console.WriteLine(String.Format("Data assumida={0} / Hora assumida={1}", DataOperacao, HorarioOperacao))

        mTransacao.Data = DataOperacao
        mTransacao.Hora = HorarioOperacao
        mTransacao.Confirmada = False

        BackupWrapper.SalvarOperacao(mTransacao)

        Dim mComando As Int32
        Dim mTipoCampo As Int32

        Dim mTamanhoMinimo As Int16
        Dim mTamanhoEntrada As Int16
        Dim RestricoesTransacao As String = mConfiguracao.Restricoes

        ' Every text argument goes out as ASCII bytes. The amount is written with two decimals in
        ' the current culture, e.g. 12.5 becomes 12.50 or 12,50 depending on the decimal
        ' separator.
        mRetornoOperacao = DLLApi.IniciaFuncaoSiTefInterativo _
        (
            mOpcaoSelecionada,
            Encoding.ASCII.GetBytes(ValorOperacao.ToString("0.00")),
            Encoding.ASCII.GetBytes(DocumentoFiscal),
            Encoding.ASCII.GetBytes(DataOperacao),
            Encoding.ASCII.GetBytes(HorarioOperacao),
            Encoding.ASCII.GetBytes(mConfiguracao.Operador),
            Encoding.ASCII.GetBytes(RestricoesTransacao)
        )

        If mConfiguracao.GerarLog Then
            LogException.Main(String.Format("IniciaFuncaoSiTefInterativo | Opcao Selecionada: {0} | Retorno: {1}", mOpcaoSelecionada, mRetornoOperacao))
        End If

        ' Fresh buffer for the first round; its length is sent with it on every continuation call.
        SetValorInicialBuffer()

        ' Each round sends the reply left in mBuffer and the code from GetContinua, then reads the
        ' next command from the values the call leaves in mComando, mTipoCampo and the two sizes.
        While (mRetornoOperacao = 10000)
            mRetornoOperacao = DLLApi.ContinuaFuncaoSiTefInterativo(mComando, mTipoCampo, mTamanhoMinimo, mTamanhoEntrada, mBuffer, mBuffer.Length, GetContinua())

            ' A failure inside one round is logged, and the loop goes on with the next
            ' continuation call.
            Try
                If mConfiguracao.GerarLog Then
                    LogException.Main(String.Format("Comando: {0} | Retorno:{1} |Tipo do campo: {2} | Valor do campo:  {3}", mComando, mRetornoOperacao, mTipoCampo, Encoding.UTF8.GetString(mBuffer)))
                End If

                ' Command 0 carries a result field of type mTipoCampo, which is decoded and stored
                ' in the transaction; the last argument is True only for TipoOperacao.Transacao.
                If mComando = 0 Then
                    mMensagem = DLLApi.GetMensagemResultado(mTipoCampo, mBuffer)
                    Try

                        DLLApi.PopularTransacao(mTipoCampo, mMensagem, mTransacao, mTipoOperacao = TipoOperacao.Transacao)
                    Catch ex As Exception
                        LogException.Main(String.Format("Erro na execucao. PopularTransacao:{0}", ex.Message))
                    End Try
                Else
                    ' Any other command is a collection step. Its text is read from the buffer
                    ' before ProcessarComando may overwrite the buffer with a reply.
                    mMensagem = DLLApi.GetMensagemColeta(mComando, mBuffer)

                    ProcessarComando(mComando, mTamanhoEntrada, mTamanhoMinimo, mTipoCampo)
                End If

            Catch ex As Exception
                LogException.Main(String.Format("Erro na execucao. Geral:{0}", ex.Message))
            End Try
        End While
        ' Sets the outcome text here on the worker thread; FinalizarTransacao repeats the mapping
        ' once the worker completes.
        ProcessarRetorno()
        ProcessamentoFinalizadoSetLayout()
    End Sub

    ''' <summary>
    ''' Shows a QR code window with the amount when the transaction holds QR text, and otherwise
    ''' closes the last window shown. The parameter shadows the field of the same name.
    ''' </summary>
    Private Sub RotinaCarteiraDigital(ByRef mTransacao As TransacaoTD)
        ' Kept across calls, so a later command 50 with no QR code closes the window this one
        ' showed; both run on the form's thread.
        Static formQrCode As frmCarteiraDigitalQrCode
        If Not String.IsNullOrEmpty(mTransacao.CarteiraDigitalQrCode) Then
            formQrCode = New frmCarteiraDigitalQrCode(mTransacao.CarteiraDigitalQrCode, ValorOperacao)
            Utils.InvokeAction(Me, AddressOf formQrCode.Show)
        Else
            If (formQrCode IsNot Nothing) Then
                Utils.InvokeAction(Me, AddressOf formQrCode.Close)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns False only when the pending prompt was a password field and the accepted entry
    ''' differs from mConfiguracao.Operador. The marker is cleared either way, so a second call
    ''' returns True.
    ''' </summary>
    Public Function ValidarSenhaOperador() As Boolean

        If mDigitacaoOperador Then
            mDigitacaoOperador = False
            If (mEntradaValor <> mConfiguracao.Operador) Then
                Return False
            End If
            Return True

        End If

        Return True
    End Function

    ''' <summary>
    ''' Turns one collection command into screen changes and, for entry commands, into a reply in
    ''' mBuffer. The checks are separate Ifs, not a Select, so the mask and pin-pad steps run for
    ''' every command.
    ''' </summary>
    Private Sub ProcessarComando(ByVal mComando As Integer, ByVal mTamanhoEntrada As Int16, ByVal mTamanhoMinimo As Int16, ByVal mTipoCampo As Int32)

        ' With a minimum size of 0 an empty Enter is accepted; any larger minimum requires some
        ' text.
        mNaoAceitarEntradaZerada = True

        If (New Decimal(mTamanhoMinimo) = Decimal.Zero) Then
            mNaoAceitarEntradaZerada = False
        End If

        If (New Decimal(1) = mComando) Then
            SetMensagemOperador(mMensagem)
        End If

        ' Field type 500 masks the entry and arms the password check; every other type restores
        ' plain display.
        If (100 * 5 = mTipoCampo) Then
            SetMascaraEntrada(TipoMascaraEntrada.SENHA)
            mDigitacaoOperador = True
        Else
            SetMascaraEntrada(TipoMascaraEntrada.NUMERO)
        End If

        If (New Decimal(2) = mComando) Then
            SetMensagemCliente(mMensagem)
        End If


        If (New Decimal(3) = mComando) Then
            SetMensagemOperador(mMensagem)
            SetMensagemCliente(mMensagem)
        End If


        If (New Decimal(4) = mComando) Then
            SetTituloMenu(mMensagem)
        End If


        If (New Decimal(11) = mComando) Then
            SetMensagemOperador(String.Empty)
        End If


        If (New Decimal(12) = mComando) Then

        End If

        If (New Decimal(13) = mComando) Then
            SetMensagemCliente(String.Empty)
            SetMensagemOperador(String.Empty)
        End If

        If (New Decimal(14) = mComando) Then
            SetTituloMenu(String.Empty)
        End If


        ' Yes/no question. A message that is empty after trimming and removing NUL characters
        ' shows no dialog and leaves the buffer as it is.
        If (New Decimal(20) = mComando) Then



            If String.IsNullOrEmpty(Trim(mMensagem).Replace(Chr(0), String.Empty)) Then
            Else
                Dim result As MsgBoxResult = MessageBox.Show(Me, mMensagem, "Aviso", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)

                ' Yes clears the whole buffer before writing its first byte from 0; No overwrites
                ' only the first byte, from 1, leaving the message bytes after it.
                If result = MsgBoxResult.Yes Then
                    SetValorInicialBuffer()
                    mBuffer(0) = Encoding.ASCII.GetBytes(0)(0)
                Else
                    mBuffer(0) = Encoding.ASCII.GetBytes(1)(0)
                End If
            End If
        End If


        ' Menu: the options arrive separated by ";" and are shown one per line. Up to the first
        ' three characters typed go back as bytes, e.g. "12" gives the bytes for "1" and "2"
        ' followed by zeros.
        If (New Decimal(21) = mComando) Then
            SetMenu(mMensagem.Replace(";", vbCrLf))
            SetMensagemOperador(String.Empty)

            GetEntradaValor(mTamanhoEntrada)

            SetValorInicialBuffer()

            If (mEntradaValor <> String.Empty) Then
                ' A character above code 255 makes Convert.ToByte raise, and the round's catch in
                ' Iteracao logs it.
                mBuffer(0) = Convert.ToByte(mEntradaValor.ToCharArray()(0))

                If (mEntradaValor.Length > 1) Then
                    mBuffer(1) = Convert.ToByte(mEntradaValor.ToCharArray()(1))
                End If

                If (mEntradaValor.Length > 2) Then
                    mBuffer(2) = Convert.ToByte(mEntradaValor.ToCharArray()(2))
                End If
            Else
                SetTituloMenu(String.Empty)
                SetMensagemOperador(String.Empty)
            End If

            SetMenu(String.Empty)
        End If


        ' Shown as a modal dialog from the worker, which waits until it is closed; afterwards the
        ' menu depth drops by one.
        If (New Decimal(22) = mComando) Then
            MessageBox.Show(Me, mMensagem, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
            mMenusSelecionados -= 1
        End If


        ' Recomputed for every command, so the pin-pad flag is True only while command 23 is the
        ' latest one.
        If (New Decimal(23) = mComando) Then
            mAcessandoPinPad = True
        Else
            mAcessandoPinPad = False
        End If


        ' Free entry commands. The prompt is shown first so that SetMensagemOperador can spot an
        ' installment prompt before the entry is read.
        If (New Decimal(30) = mComando Or New Decimal(34) = mComando Or New Decimal(41) = mComando) Then
            'aqui aceita entrada de TEF

            If (New Decimal(30) = mComando) Then
                mConsiderarMascara = False
            Else
                mConsiderarMascara = True
            End If

            SetMensagemOperador(mMensagem)
            GetEntradaValor(mTamanhoEntrada)
            SetMensagemOperador(String.Empty)

            SetValorInicialBuffer()

            ' After an installment prompt, the entry becomes the installment count. Int32.Parse
            ' raises on non-digits, which ends this round in the catch of Iteracao before the
            ' reply is copied.
            If (mDigitacaoParcelas) Then
                If Not String.IsNullOrEmpty(mEntradaValor) Then
                    mQuantidadeParcelas = Int32.Parse(mEntradaValor)
                End If
                mDigitacaoParcelas = False
            End If

            ' Every typed character goes out as one byte; MaxLength keeps the count within the
            ' size the library asked for.
            Dim mEntrada = mEntradaValor.ToCharArray()
            Dim index As Integer = 0

            For Each numero As Char In mEntrada
                mBuffer(index) = Convert.ToByte(numero)
                index += 1
            Next
        End If


        Dim mNovaSenha As String
        ' Password-change entry: any returned value, even an empty one, is sent back like other
        ' entries; only Nothing turns into a return to the menu.
        If (New Decimal(31) = mComando) Then
            SetMensagemOperador(mMensagem)
            ' The operator's entry; the GetEntradaValor below then returns at once.
            GetEntradaValor(mTamanhoEntrada)
            mNovaSenha = mEntradaValor

            If (mNovaSenha IsNot Nothing) Then
                mEntradaLida = True
                mEntradaValor = mNovaSenha
                GetEntradaValor(mTamanhoEntrada)
                SetMensagemOperador(String.Empty)

                SetValorInicialBuffer()
                Dim mEntrada = mEntradaValor.ToCharArray()
                Dim index As Integer = 0

                For Each numero As Char In mEntrada
                    mBuffer(index) = Convert.ToByte(numero)
                    index += 1
                Next
            Else
                mRetornarMenu = True
                mMenusSelecionados -= 1
            End If
        End If


        ' QR code step; the QR text read there is whatever the result fields have stored so far.
        If (New Decimal(50) = mComando) Then
            RotinaCarteiraDigital(mTransacao)
        End If

        If (New Decimal(51) = mComando) Then

        End If

    End Sub

    ''' <summary>
    ''' Continuation code for the next round, checked in priority order. A cancel during the pin-pad
    ''' step gives -1 and clears both flags. Any other cancel gives -1, blanks the entry and title,
    ''' and marks the entry as read so a following GetEntradaValor returns at once. A back request
    ''' gives 1 unless the pin pad is in use. Otherwise the answer is 0.
    ''' </summary>
    Private Function GetContinua() As Integer

        If (mCancelaOperacao And mAcessandoPinPad) Then
            mCancelaOperacao = False
            mAcessandoPinPad = False
            Return -1
        End If

        If (mCancelaOperacao) Then
            mCancelaOperacao = False
            mEntradaLida = True
            SetTituloMenu(String.Empty)
            mEntradaValor = String.Empty
            Return -1
        End If

        If (mRetornarMenu And Not mAcessandoPinPad) Then
            mRetornarMenu = False
            Return 1
        End If

        Return 0
    End Function

    ''' <summary>
    ''' Maps the final code to text in lbMenu: every positive code means a denial, the listed
    ''' negatives have their own text, and other negatives get a generic error. Returns True only
    ''' for 0, leaving the label untouched; any other code also clears the operator line.
    ''' </summary>
    Private Function ProcessarRetorno() As Boolean

        If (New Decimal(mRetornoOperacao) > Decimal.Zero) Then
            lbMenu.Text = "negada pelo autorizador"
        Else
            If (New Decimal(mRetornoOperacao) = Decimal.MinusOne) Then
                lbMenu.Text = "módulo não inicializado"
            Else
                If (New Decimal(mRetornoOperacao) = -2) Then
                    lbMenu.Text = "operação cancelada pelo operador"
                Else
                    If (New Decimal(mRetornoOperacao) = -3) Then
                        lbMenu.Text = "fornecida uma modalidade inválida"
                    Else
                        If (New Decimal(mRetornoOperacao) = -4) Then
                            lbMenu.Text = "falta de memória para rodar a função"
                        Else
                            If (New Decimal(mRetornoOperacao) = -5) Then
                                lbMenu.Text = "sem comunicação com o SiTef"
                            Else
                                If (New Decimal(mRetornoOperacao) = -6) Then
                                    lbMenu.Text = "operação cancelada pelo usuário"
                                Else
                                    If (New Decimal(mRetornoOperacao) = -40) Then
                                        lbMenu.Text = "transação negada pelo Sitef"
                                    Else
                                        If (New Decimal(mRetornoOperacao) = -43) Then
                                            lbMenu.Text = "falha no pinpad"
                                        Else
                                            If (New Decimal(mRetornoOperacao) = -50) Then
                                                lbMenu.Text = "transação não segura"
                                            Else
                                                If (New Decimal(mRetornoOperacao) = -100) Then
                                                    lbMenu.Text = "erro interno do módulo"
                                                Else
                                                    If (New Decimal(mRetornoOperacao) < Decimal.Zero) Then
                                                        lbMenu.Text = "erro interno da rotina"
                                                    Else
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If


        If mRetornoOperacao <> 0 Then
            SetMensagemOperador(String.Empty)
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Runs on the UI thread once the worker completes. A non-zero code leaves the form open with
    ''' the outcome text and unlocks closing; success fills the remaining fields and closes the
    ''' form.
    ''' </summary>
    Private Sub FinalizarTransacao()
        Try
            If mConfiguracao.GerarLog Then
                LogException.Main(String.Format("Finalizando transacao. Retorno da operacao {0}", mRetornoOperacao))
            End If

            If Not ProcessarRetorno() Then
                DesbloquearFuncao()
                Return
            End If

            mTransacao.Valor = ValorOperacao
            mTransacao.Status = 0

            ' Only card transactions get names for brand and network; PIX and the non-amount kinds
            ' keep what PopularTransacao stored.
            If (mTipoOperacao = TipoOperacao.Transacao) Then

                Dim isConfiguradaPersonalizacao As Boolean = False

                Dim redeSiTef As String = mTransacao.Rede

                ' The codes are kept in the Origem fields before they are replaced by names.
                mTransacao.RedeOrigem = mTransacao.Rede
                mTransacao.BandeiraOrigem = mTransacao.Bandeira

                Try
                    If (mConfiguracao.BandeirasPersonalizadas IsNot Nothing) Then

                        ' The first configured entry whose Value equals the network code replaces
                        ' the network with its Key, and the table lookup below is then skipped, so
                        ' the brand stays a code.
                        For Each bandeira As KeyValuePair(Of String, String) In mConfiguracao.BandeirasPersonalizadas

                            If (bandeira.Value = redeSiTef) Then
                                mTransacao.Rede = bandeira.Key
                                isConfiguradaPersonalizacao = True
                                Exit For
                            End If

                        Next
                    End If

                    If Not isConfiguradaPersonalizacao Then
                        ' Otherwise both codes are read as numbers and replaced by the
                        ' descriptions of the matching Tabelas enum members. Any failure, such as
                        ' a non-numeric code, is swallowed and leaves the fields not yet converted
                        ' as they were.
                        Dim mBandeira As Tabelas.Bandeiras = DirectCast([Enum].Parse(GetType(Tabelas.Bandeiras), CInt(mTransacao.Bandeira)), Tabelas.Bandeiras)
                        mTransacao.Bandeira = EnunUtil.GetEnumDescription(mBandeira)

                        Dim mRede = DirectCast([Enum].Parse(GetType(Tabelas.Redes), CInt(mTransacao.Rede)), Tabelas.Redes)
                        mTransacao.Rede = EnunUtil.GetEnumDescription(mRede)
                    End If

                Catch e As Exception

                End Try
            End If


            mTransacao.QuantidadeParcelas = mQuantidadeParcelas
            mTransacao.NumeroCupom = DocumentoFiscal

            ' Setting DialogResult before Close makes ShowDialog return OK to the caller.
            Me.DialogResult = DialogResult.OK
            Me.Close()
        Catch ex As Exception
            DesbloquearFuncao()
            Throw ex
        End Try
    End Sub

    Private Sub DesbloquearFuncao()
        lbValor.Enabled = True
        btnFecharCancelar = True
    End Sub
    Private Sub SetMensagemCliente(msg As String)
    End Sub
    ''' <summary>
    ''' The label is updated on the form's thread. The text is also checked, case-sensitively, for
    ''' "numero de parcelas" to mark the next entry as an installment count; the flag is cleared
    ''' only after that entry.
    ''' </summary>
    Private Sub SetMensagemOperador(msg As String)
        Utils.InvokeAction(Me, Sub() lbMensagemOperador.Text = msg)

        If (msg.Contains("numero de parcelas")) Then
            mDigitacaoParcelas = True
        End If
    End Sub

    Private Sub SetTituloMenu(msg As String)
        Utils.InvokeAction(Me, Sub() lbMenu.Text = msg)
    End Sub

    ''' <summary>
    ''' Blocks the worker, polling every 300 ms, until Enter sets mEntradaLida or a cancel or back
    ''' request arrives. The box is shown, focused and limited to the requested size first.
    ''' </summary>
    Private Sub GetEntradaValor(tamanhoEntrada As Short)
        Utils.InvokeAction(txtCapturaEntrada, Sub() txtCapturaEntrada.Visible = True)
        Utils.InvokeAction(txtCapturaEntrada, Sub() txtCapturaEntrada.Focus())
        Utils.InvokeAction(txtCapturaEntrada, Sub() txtCapturaEntrada.MaxLength = tamanhoEntrada)

        While Not mEntradaLida
            Thread.Sleep(300)
            If mCancelaOperacao Then
                Exit While
            End If
            If mRetornarMenu Then
                Exit While
            End If
        End While
        ' Hidden before the flag is cleared, so an Enter in between is not taken as the next entry.
        Utils.InvokeAction(txtCapturaEntrada, Sub() txtCapturaEntrada.Visible = False)
        mEntradaLida = False
    End Sub
    ''' <summary>
    ''' NUMERO clears the password character and left-aligns the box; SENHA shows asterisks,
    ''' centered.
    ''' </summary>
    Private Sub SetMascaraEntrada(mTipoMascara As TipoMascaraEntrada)

        Select Case mTipoMascara
            Case TipoMascaraEntrada.DATA
            Case TipoMascaraEntrada.NUMERO
                Utils.InvokeAction(txtCapturaEntrada, Sub() txtCapturaEntrada.PasswordChar = String.Empty)
                Utils.InvokeAction(txtCapturaEntrada, Sub() txtCapturaEntrada.TextAlign = HorizontalAlignment.Left)
            Case TipoMascaraEntrada.SENHA

                Utils.InvokeAction(txtCapturaEntrada, Sub() txtCapturaEntrada.PasswordChar = "*"c)
                Utils.InvokeAction(txtCapturaEntrada, Sub() txtCapturaEntrada.TextAlign = HorizontalAlignment.Center)
        End Select
    End Sub


    Private Sub SetMenu(msg As String)
        Utils.InvokeAction(Me, Sub() lbMenu.Text = msg)
    End Sub

    ''' <summary>
    ''' VB array bounds are inclusive, so this creates 20001 zeroed bytes. Replacing the array
    ''' rather than reusing it is what leaves the bytes after a written reply at zero.
    ''' </summary>
    Private Sub SetValorInicialBuffer()
        mBuffer = New Byte((20000)) {}
    End Sub

    Private Sub HabilitarFechamentoLayout()
        btnFecharCancelar = True
    End Sub

    Private Sub PrcessamentoIniciadoSetLayout()
        Utils.InvokeAction(Me, Sub() lbAtalhos.Text = String.Format("ESC - VOLTAR{0}F2 -CANCELAR{0}", vbCrLf))
    End Sub

    ''' <summary>
    ''' Adds the F4 exit shortcut to the hint once the session has ended.
    ''' </summary>
    Private Sub ProcessamentoFinalizadoSetLayout()
        Utils.InvokeAction(Me, Sub() lbAtalhos.Text = String.Format("ESC - VOLTAR{0}F2 -CANCELAR{0}F4 -SAIR", vbCrLf))
    End Sub

    ''' <summary>
    ''' Non-amount kinds show a caption instead of the amount, hide the total label, move the window
    ''' up 100 pixels and set its height to 530; payment kinds show the amount with two decimals.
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

            Case TipoOperacao.Transacao
                btnFecharCancelar = True
                lbValor.Text = ValorOperacao.ToString("0.00")

            Case TipoOperacao.Pix
                btnFecharCancelar = True
                lbValor.Text = ValorOperacao.ToString("0.00")

        End Select
    End Sub

    Private Sub IniciarTread()
        bgwInteracao.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' Layout runs before the worker starts, so the captions are set when the first prompt arrives.
    ''' </summary>
    Private Sub frmInterativo_Load(sender As Object, e As EventArgs) Handles Me.Load
        DefinirLayout()

        mProcessamentoIniciado = True
        IniciarTread()

    End Sub

    Private Sub bgwInteracao_DoWork(sender As Object, e As DoWorkEventArgs) Handles bgwInteracao.DoWork
        Iteracao()

    End Sub

    ''' <summary>
    ''' Raised on the UI thread after Iteracao returns; FinalizarTransacao may already have closed
    ''' the form before the flag is cleared.
    ''' </summary>
    Private Sub bgwInteracao_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles bgwInteracao.RunWorkerCompleted
        FinalizarTransacao()
        mProcessamentoIniciado = False
    End Sub
    ''' <summary>
    ''' Enter (13) accepts the box text unless it is empty and an empty entry is not allowed, in
    ''' which case the worker keeps waiting. Escape (27) is ignored during the pin-pad step;
    ''' otherwise it cancels at menu depth 0 or steps back one level.
    ''' </summary>
    Private Sub txtCapturaEntrada_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCapturaEntrada.KeyDown

        If e.KeyCode = 13 Then

            If txtCapturaEntrada.Text <> String.Empty Or Not mNaoAceitarEntradaZerada Then

                mEntradaValor = txtCapturaEntrada.Text
                txtCapturaEntrada.Text = String.Empty

                ' A wrong operator password does not mark the entry as read; the back request ends
                ' the wait instead, and the next round is sent with code 1.
                If (Not ValidarSenhaOperador()) Then
                    System.Windows.Forms.MessageBox.Show(Me, "Senha incorreta! ", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    e.Handled = False
                    mEntradaLida = False
                    mRetornarMenu = True
                    mMenusSelecionados -= 1
                Else
                    mEntradaLida = True
                    mMenusSelecionados += 1
                End If

            End If

        ElseIf e.KeyCode = 27 And Not mAcessandoPinPad Then

            If (mMenusSelecionados = 0) Then
                mCancelaOperacao = True
            Else
                mRetornarMenu = True
                mMenusSelecionados -= 1
            End If

        End If

    End Sub

    Private Sub btnPagar_Click(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' F2 (113) requests a cancel at any time, pin-pad step included; F4 (115) acts like the close
    ''' action.
    ''' </summary>
    Private Sub frmInterativo_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        If e.KeyCode = 113 Then
            mCancelaOperacao = True
        End If

        If e.KeyCode = 115 Then
            btnFecharCancelar_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' While a session runs, this only asks GetContinua to cancel; afterwards it closes the form.
    ''' </summary>
    Private Sub btnFecharCancelar_Click(sender As Object, e As EventArgs)
        If mProcessamentoIniciado Then
            mCancelaOperacao = True
        Else
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Filtering applies only while mConsiderarMascara is set. The helper's result, given the text
    ''' typed so far, decides whether the key is swallowed.
    ''' </summary>
    Private Sub txtCapturaEntrada_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCapturaEntrada.KeyPress
        If Not mConsiderarMascara Then
            Return
        End If
        e.Handled = DLL.Util.DigitacaoNumerica.NumerosComPontuacaoDuasCasas(e, txtCapturaEntrada.Text)
    End Sub

    Private Sub cbOperacao_KeyPress(sender As Object, e As KeyPressEventArgs)
        If e.KeyChar = Chr(Keys.Return) Then
            btnPagar_Click(sender, e)
        End If
    End Sub

    Private Sub Label1_Click(sender As Object, e As EventArgs) Handles lbTotalPagar.Click

    End Sub
End Class
