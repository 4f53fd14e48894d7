' Drives card-payment terminals through the PGW library: it picks a terminal, runs sales and
' administrative operations, confirms or undoes them, collects cash or card payments for an order
' and prints on the terminal. Most public operations pick a terminal (by dialog when none is
' given) and clear it with PGW_ClearKey. They then issue PGW calls whose return codes go through
' TratarRetorno, which turns any non-OK code into an exception. A sale runs Start, AddParam and
' Exec, then PopularTransacao reads the results with PGW_EFT_GetInfo before the receipt is
' printed, and Confirmar or NaoConfirmar then reports the outcome. The field
' mDispositivoSelecionado carries the last chosen terminal between calls, and Confirmar,
' NaoConfirmar, Finalizar and the short ImprimirDocumento overload act on it, while printing and
' the payment loop retry failed calls up to mTimeoutSeconds times.
Imports System.Text
Imports PrintManager
Imports PrintManager.PrintManager
Imports PrintManager.PrintManager.Enums
Imports PrintManager.Util
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.ModeloTEF
Imports System.Drawing
Imports System.Drawing.Printing
Imports TEFApi.PGWifi.Configuracao
Imports TEFApi.PGWifi.Enums
Imports TEFApi.PGWifi.Util

Namespace PGWifi
    Partial Public Class PGWifiApi
        Implements TEFApi.ITEF

        ''' <summary>
        ''' Connection settings read by the constructor and by every terminal-selection dialog
        ''' through NumeroTerminais.
        ''' </summary>
        Private mConfig As PGWifiApiConfig

        ''' <summary>
        ''' A menu entry for SolicitarMenu: Item is the text shown on the terminal, Indice is the
        ''' value handed back when that entry is picked, so the caller's numbering need not match
        ''' the on-screen position.
        ''' </summary>
        Structure MenuOption
            Dim Indice As Integer
            Dim Item As String
        End Structure

        ''' <summary>
        ''' Fiscal document reference stored by Autorizar and copied into NumeroCupom by
        ''' PopularTransacao; it is set nowhere else, so transactions from other paths carry
        ''' whatever the last Autorizar call left, or Nothing before any call.
        ''' </summary>
        Private mDocumentoFiscalVinculado As String
        ''' <summary>
        ''' Last terminal chosen; -1 means none yet, and methods that test for a negative id then
        ''' open the selection dialog.
        ''' </summary>
        Dim mDispositivoSelecionado As Integer = -1
        ''' <summary>
        ''' Despite the name, this counts failed attempts, not seconds: the retry loops in
        ''' ImprimirTexto, ImprimirQrCode and SolicitarFinalizacao give up after 120 failures, and
        ''' only attempts made while the terminal reports no connection also wait one second each.
        ''' </summary>
        Dim mTimeoutSeconds As Integer = 120

        ''' <summary>
        ''' Status texts sent in the AtualizacaoStatusOperacao dictionary, keyed by terminal id.
        ''' </summary>
        Private Const STATUS_SEM_CONEXAO As String = "Sem Conexao"
        Private Const STATUS_EM_EXECUCAO As String = "Em Execucao"

        ''' <summary>
        ''' Initializes the library once for all terminals with the configured log folder, base port
        ''' and terminal count; a non-OK result throws from TratarRetorno, so construction fails
        ''' instead of leaving an object whose initialization was refused.
        ''' </summary>
        Public Sub New(Configuracao As PGWifiApiConfig)
            mConfig = Configuracao
            Dim mRetorno As PGW_Retorno = PGW_Retorno.PGWRET_OK
            ' Both texts are padded with spaces to 40 characters; PadRight never shortens, so a
            ' longer name or version is passed whole.
            Declaracoes.PGW_Init(
                mConfig.NomeEmpresa.PadRight(40, " "c),
                mConfig.VersaoAutomacao.PadRight(40, " "c),
                mConfig.PastaLog,
                mConfig.PortaBase,
                mConfig.NumeroTerminais,
                mRetorno
            )
            TratarRetorno(mRetorno)
        End Sub


        Public Event RespostaCliente As ITEF.RespostaClienteEventHandler Implements ITEF.RespostaCliente
        Public Event AtualizacaoStatusOperacao(InformacaoStatus As Dictionary(Of Integer, String)) Implements ITEF.AtualizacaoStatusOperacao

        ''' <summary>
        ''' Runs an administrative operation on a terminal the operator picks; closing the dialog
        ''' without OK throws before any terminal call. The chosen id stays in
        ''' mDispositivoSelecionado for a later Confirmar or Finalizar.
        ''' </summary>
        Public Function Administrativo() As TransacaoTD Implements ITEF.Administrativo
            Dim mRetorno As PGW_Retorno
            Dim mFormSelecionar As New frmSelecionarDispositivo(mConfig.NumeroTerminais)
            If mFormSelecionar.ShowDialog = Windows.Forms.DialogResult.OK Then
                mDispositivoSelecionado = mFormSelecionar.IDTerminalSelecionado
            Else
                Throw New Exception("CANCELADO PELO USUÁRIO")
            End If

            Declaracoes.PGW_ClearKey(mDispositivoSelecionado, mRetorno)
            TratarRetorno(mRetorno)
            Dim mTransacao = New TransacaoTD()
            Declaracoes.PGW_EFT_Start(mDispositivoSelecionado, PGW_Operacoes.PGWOPER_ADMIN, mRetorno)
            TratarRetorno(mRetorno)
            ' The Exec result is not thrown: success prints the receipt with its result unchecked,
            ' any other code puts the idle message back, and in both cases the results are still
            ' read into the returned transaction.
            Declaracoes.PGW_EFT_Exec(mDispositivoSelecionado, mRetorno)

            If (mRetorno = PGW_Retorno.PGWRET_OK) Then
                Declaracoes.PGW_EFT_PrintReceipt(mDispositivoSelecionado, mRetorno)
            Else
                DefinirMensagemEmpresaDisplay(mDispositivoSelecionado)
            End If

            ' Runs after Exec whatever its outcome; Status is set only if an authorization code
            ' came back.
            PopularTransacao(mDispositivoSelecionado, mTransacao)
            Return mTransacao
        End Function

        ''' <summary>
        ''' Authorizes a sale for ValorOperacao on an operator-chosen terminal, remembering
        ''' DocumentoFiscalVinculado for PopularTransacao. The returned transaction has an empty
        ''' CodigoAutorizacao when the sale or its receipt failed; SolicitarFinalizacao tests that
        ''' field the same way.
        ''' </summary>
        Public Function Autorizar(ValorOperacao As Decimal, Optional DocumentoFiscalVinculado As String = "", Optional tipoOperacao As Integer = 1) As TransacaoTD Implements ITEF.Autorizar
            mDocumentoFiscalVinculado = DocumentoFiscalVinculado
            Dim mRetorno As PGW_Retorno
            Dim mTransacao As New TransacaoTD
            Dim mFormSelecionar As New frmSelecionarDispositivo(mConfig.NumeroTerminais)
            If mFormSelecionar.ShowDialog = Windows.Forms.DialogResult.OK Then
                mDispositivoSelecionado = mFormSelecionar.IDTerminalSelecionado
            Else
                Throw New Exception("CANCELADO PELO USUÁRIO")
            End If

            mTransacao = AutorizarTransacao(mDispositivoSelecionado, DocumentoFiscalVinculado, ValorOperacao)

            Select Case mRetorno
                Case PGW_Retorno.PGWRET_PRINTERR
                    Throw New Exception($"Erro na execução do metodo PGW_EFT_PrintReceipt. Erro Erro na impressora.")

                Case PGW_Retorno.PGWRET_NOPAPER
                    Throw New Exception($"Erro na execução do metodo PGW_EFT_PrintReceipt. Erro Impressora sem papel.")

                Case PGW_Retorno.PGWRET_INVPARAM
                    Throw New Exception($"Erro na execução do metodo PGW_EFT_PrintReceipt. Erro Parâmetro inválido passado à função.")

                Case PGW_Retorno.PGWRET_NOCONN
                    Throw New Exception($"Erro na execução do metodo PGW_EFT_PrintReceipt. Erro O terminal não está conectado ao Servidor de Automação Comercial.")

                Case PGW_Retorno.PGWRET_BUSY
                    Throw New Exception($"Erro na execução do metodo PGW_EFT_PrintReceipt. Erro O terminal está ocupado processando outro comando.")

                Case PGW_Retorno.PGWRET_NODATA
                    Throw New Exception($"Erro na execução do metodo PGW_EFT_PrintReceipt. Erro Não há recibo a ser impresso.")

            End Select
            Return mTransacao
        End Function

        ''' <summary>
        ''' Runs one sale on the given terminal and returns it filled from the terminal. Every step
        ''' before Exec throws on a non-OK code; Exec does not, so a declined or cancelled sale
        ''' comes back as a transaction with a blank CodigoAutorizacao. The parameter shadows the
        ''' field, so this method never changes mDispositivoSelecionado.
        ''' </summary>
        Private Function AutorizarTransacao(mDispositivoSelecionado As Integer, DocumentoFiscalVinculado As String, ValorOperacao As Decimal) As TransacaoTD


            Dim mRetorno As PGW_Retorno
            Declaracoes.PGW_ClearKey(mDispositivoSelecionado, mRetorno)
            TratarRetorno(mRetorno)
            Dim mTransacao As New TransacaoTD
            Declaracoes.PGW_EFT_Start(mDispositivoSelecionado, PGW_Operacoes.PGWOPER_SALE, mRetorno)
            TratarRetorno(mRetorno)
            Declaracoes.PGW_EFT_AddParam(mDispositivoSelecionado, PGW_OperacaoParametros.PGWPAR_FISCAL_REF, DocumentoFiscalVinculado, mRetorno)
            TratarRetorno(mRetorno)
            Declaracoes.PGW_EFT_AddParam(mDispositivoSelecionado, PGW_OperacaoParametros.PGWPAR_SMALLRCPT, 1, mRetorno)
            TratarRetorno(mRetorno)
            ' The amount goes as text without a decimal comma: in a culture with a comma
            ' separator, 12.5 formats as "12,50" and becomes "1250", matching the cents reading in
            ' PopularTransacao; a culture with a period separator keeps "12.50".
            Declaracoes.PGW_EFT_AddParam(mDispositivoSelecionado, PGW_OperacaoParametros.PGWPAR_AMOUNT, ValorOperacao.ToString("0.00").Replace(",", ""), mRetorno)
            TratarRetorno(mRetorno)
            Declaracoes.PGW_EFT_AddParam(mDispositivoSelecionado, PGW_OperacaoParametros.PGWPAR_CURRENCY, 986, mRetorno)
            TratarRetorno(mRetorno)
            Declaracoes.PGW_EFT_Exec(mDispositivoSelecionado, mRetorno)
            ' Results are read before printing, so the transaction keeps the terminal's data even
            ' when the receipt then fails.
            PopularTransacao(mDispositivoSelecionado, mTransacao)
            If mRetorno = PGW_Retorno.PGWRET_OK Then
                ' An approved sale is kept only if its receipt prints: on a print failure the
                ' authorization code is wiped and the terminal shows a cancellation notice for
                ' three seconds. SolicitarFinalizacao then calls NaoConfirmar because the code is
                ' empty.
                Declaracoes.PGW_EFT_PrintReceipt(mDispositivoSelecionado, mRetorno)
                If mRetorno <> PGW_Retorno.PGWRET_OK Then
                    mTransacao.CodigoAutorizacao = ""
                    ' mRetorno is overwritten here and not checked again; the print failure is
                    ' already recorded by the cleared code.
                    Declaracoes.PGW_ClearKey(mDispositivoSelecionado, mRetorno)
                    MostrarMensagemDisplay(mDispositivoSelecionado, $"Nao foi possivel {Chr(13)}imprimir a transacao " & $"{Chr(13)}sera cancelada.")
                    Threading.Thread.Sleep(3000)
                End If
            Else
                ' A non-OK Exec result also blanks the code, even if GetInfo reported one.
                mTransacao.CodigoAutorizacao = ""
            End If

            Return mTransacao
        End Function

        ''' <summary>
        ''' Copies the results of the last operation into mTransacao, one GetInfo call per field;
        ''' text fields are stored as returned, and a field the terminal does not report comes back
        ''' as an empty string.
        ''' </summary>
        Private Sub PopularTransacao(mDispositivoSelecionado As Integer, ByRef mTransacao As TransacaoTD)

            mTransacao.Bandeira = getInformacaoTransacao(mDispositivoSelecionado, PGW_OperacaoInformacoes.PGWINF_CARDNAME)
            mTransacao.CodigoAutorizacao = getInformacaoTransacao(mDispositivoSelecionado, PGW_OperacaoInformacoes.PGWINF_AUTHCODE)
            ' The terminal reports the total in cents as text, so "1250" / 100 gives 12.50. No
            ' total (an empty string) reads as 0.
            mTransacao.Valor = Val(getInformacaoTransacao(mDispositivoSelecionado, PGW_OperacaoInformacoes.PGWINF_AMNT_TOTAL)) / 100
            mTransacao.NSU = getInformacaoTransacao(mDispositivoSelecionado, PGW_OperacaoInformacoes.PGWINF_RRN)
            mTransacao.Rede = getInformacaoTransacao(mDispositivoSelecionado, PGW_OperacaoInformacoes.PGWINF_ACQUIRER)
            mTransacao.TextoOperador = getInformacaoTransacao(mDispositivoSelecionado, PGW_OperacaoInformacoes.PGWINF_MSG)
            mTransacao.Identificacao = getInformacaoTransacao(mDispositivoSelecionado, PGW_OperacaoInformacoes.PGWINF_STAN)
            mTransacao.Data = getInformacaoTransacao(mDispositivoSelecionado, PGW_OperacaoInformacoes.PGWINF_TIME)
            mTransacao.QuantidadeParcelas = getInformacaoTransacao(mDispositivoSelecionado, PGW_OperacaoInformacoes.PGWINF_INSTALLMENTS)
            mTransacao.DataPreDatado = getInformacaoTransacao(mDispositivoSelecionado, PGW_OperacaoInformacoes.PGWINF_PAYMENTDATE)
            mTransacao.DescontoImediato = getInformacaoTransacao(mDispositivoSelecionado, PGW_OperacaoInformacoes.PGWINF_AMNT_DISCOUNT)
            mTransacao.NumeroCupom = mDocumentoFiscalVinculado
            mTransacao.Administradora = getInformacaoTransacao(mDispositivoSelecionado, PGW_OperacaoInformacoes.PGWINF_AMNT_DISCOUNT)
            mTransacao.TextoOperador = getInformacaoTransacao(mDispositivoSelecionado, PGW_OperacaoInformacoes.PGWINF_MSG)

            ' Status becomes "0" only when an authorization code is present; otherwise Status
            ' keeps its earlier value.
            If Not String.IsNullOrEmpty(mTransacao.CodigoAutorizacao) Then
                mTransacao.Status = "0"
            End If

        End Sub

        ''' <summary>
        ''' Reads one result item into a 20001-byte buffer (VB array bounds are inclusive), decodes
        ''' it as UTF-8, strips NUL padding and trims. The return code is not checked; if the call
        ''' writes nothing, the zeroed buffer yields an empty string.
        ''' </summary>
        Private Function getInformacaoTransacao(mDispositivoSelecionado As Integer, mParametro As PGW_OperacaoInformacoes) As String
            Dim mRetorno As PGW_Retorno
            Dim Buffer(20000) As Byte
            Declaracoes.PGW_EFT_GetInfo(mDispositivoSelecionado, mParametro, Buffer.Length, Buffer, mRetorno)

            Return Encoding.UTF8.GetString(Buffer).Replace(vbNullChar, String.Empty).Trim
        End Function

        ''' <summary>
        ''' Confirms on mDispositivoSelecionado, not on a terminal taken from transacaoConfirmar, so
        ''' the field must already point at the terminal that ran the sale; SolicitarFinalizacao
        ''' sets it first. Only an OK result marks the transaction Confirmada, and any other code
        ''' returns False without throwing.
        ''' </summary>
        Public Function Confirmar(transacaoConfirmar As TransacaoTD) As Boolean Implements ITEF.Confirmar
            Dim mRetorno As PGW_Retorno
            Dim mSucesso As Boolean = False

            Declaracoes.PGW_EFT_Confirm(mDispositivoSelecionado, PGW_ResultadoFinalOperacao.PGWCNF_SUCCESS, mRetorno)
            If mRetorno = PGW_Retorno.PGWRET_OK Then
                transacaoConfirmar.Confirmada = True
                Return True
            Else
                Return False
            End If

        End Function

        ''' <summary>
        ''' There is no pending-transaction tracking: this reports none, and GetTransacoesPendentes
        ''' returns an empty list.
        ''' </summary>
        Public Function ExistemTransacoesPendentes() As Boolean Implements ITEF.ExistemTransacoesPendentes
            Return False
        End Function

        ''' <summary>
        ''' Clears keys on the last chosen terminal and restores the idle message; the clear result
        ''' is ignored and False is returned in every case. The list overload below does the same
        ''' and ignores its argument.
        ''' </summary>
        Public Function Finalizar() As Boolean Implements ITEF.Finalizar
            Dim mRetorno As PGW_Retorno
            Declaracoes.PGW_ClearKey(mDispositivoSelecionado, mRetorno)
            DefinirMensagemEmpresaDisplay(mDispositivoSelecionado)
            Return False
        End Function

        Public Function Finalizar(mOperacoes As List(Of TransacaoTD)) As Boolean Implements ITEF.Finalizar
            Dim mRetorno As PGW_Retorno
            Declaracoes.PGW_ClearKey(mDispositivoSelecionado, mRetorno)
            DefinirMensagemEmpresaDisplay(mDispositivoSelecionado)
            Return False
        End Function

        Public Function GetTransacoesPendentes() As List(Of TransacaoTD) Implements ITEF.GetTransacoesPendentes
            Return New List(Of TransacaoTD)
        End Function

        ''' <summary>
        ''' Delegates to the private overload on mDispositivoSelecionado; that overload either
        ''' returns True or throws.
        ''' </summary>
        Public Function NaoConfirmar(transacaoNaoConfirmar As TransacaoTD) As Boolean Implements ITEF.NaoConfirmar
            If NaoConfirmar(mDispositivoSelecionado, transacaoNaoConfirmar) Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Reports the transaction as not confirmed, using the PGWCNF_PRINTERR outcome for every
        ''' undo. A non-OK reply throws from TratarRetorno instead of returning False.
        ''' </summary>
        Private Function NaoConfirmar(mDispositivoSelecionado As Integer, transacaoNaoConfirmar As TransacaoTD) As Boolean
            Dim mRetorno As PGW_Retorno
            Declaracoes.PGW_EFT_Confirm(mDispositivoSelecionado, PGW_ResultadoFinalOperacao.PGWCNF_PRINTERR, mRetorno)
            TratarRetorno(mRetorno)
            Return True
        End Function


        ''' <summary>
        ''' An OK code returns normally; any other code goes to the single-argument overload and
        ''' throws.
        ''' </summary>
        Private Sub TratarRetorno(mRetorno As PGW_Retorno, mDispositivo As Integer)
            If mRetorno = PGW_Retorno.PGWRET_OK Then
                Dim DispositivosAguardandoResposta As New Dictionary(Of Integer, String)
                DispositivosAguardandoResposta.Add(mDispositivo, STATUS_EM_EXECUCAO)
            Else
                TratarRetorno(mRetorno)

            End If
        End Sub

        ''' <summary>
        ''' Maps every return code except PGWRET_OK to an exception, which stops a call sequence at
        ''' the first failing step. The message text names PGW_Init whichever call produced the
        ''' code, and unlisted codes fall to Case Else with the enum name.
        ''' </summary>
        Private Sub TratarRetorno(mRetorno As PGW_Retorno)
            Select Case mRetorno


                Case PGW_Retorno.PGWRET_INVPARAM
                    Throw New Exception($"Erro na execução do metodo PGW_Init. Erro Parâmetro inválido passado à função")

                Case PGW_Retorno.PGWRET_SOCKETERR
                    Throw New Exception($"Erro na execução do metodo PGW_Init. Erro Não foi possível iniciar a escuta das portas TCP definidas")

                Case PGW_Retorno.PGWRET_BUFOVRFLW
                    Throw New Exception($"Erro na execução do metodo PGW_Init. Erro O dado é maior que uiBufLen")

                Case PGW_Retorno.PGWRET_NOCONN
                    Throw New Exception($"Erro na execução do metodo PGW_Init. Erro O terminal não está conectado ao Servidor de Automação Comercial")

                Case PGW_Retorno.PGWRET_WRITEERR
                    Throw New Exception($"Erro na execução do metodo PGW_Init. Erro Não foi possível utilizar o diretório informado.")


                Case PGW_Retorno.PGWRET_NODATA
                    Throw New Exception($"Erro na execução do metodo PGW_Init. Erro Informação não disponível.")

                Case PGW_Retorno.PGWRET_BUSY
                    Throw New Exception($"Erro na execução do metodo PGW_Init. Erro O terminal está ocupado processando outro comando.")


                Case PGW_Retorno.PGWRET_TIMEOUT
                    Throw New Exception($"Erro na execução do metodo PGW_Init. Erro Não foi pressionada uma tecla no espaço de tempo definido.")

                Case PGW_Retorno.PGWRET_OK

                Case Else


                    Throw New Exception($"Erro na execução do metodo PGW_Init. Erro {mRetorno.ToString}")
            End Select
        End Sub


        ''' <summary>
        ''' Throws for each of the four listed statuses, including PGWSTAT_IDLE; any other status
        ''' value returns normally.
        ''' </summary>
        Private Sub TratarStatus(mStatus As PGW_Status)
            Select Case mStatus

                Case PGW_Status.PGWSTAT_BUSY
                    Throw New Exception($"Erro na execução do metodo PGW_CheckStatus. Erro Terminal conectado, porém ocupado.")

                Case PGW_Status.PGWSTAT_IDLE
                    Throw New Exception($"Erro na execução do metodo PGW_CheckStatus. Erro Terminal conectado e aguardando comandos.")

                Case PGW_Status.PGWSTAT_NOCONN
                    Throw New Exception($"Erro na execução do metodo PGW_CheckStatus. Erro Terminal não conectado.")

                Case PGW_Status.PGWSTAT_NOLISTEN
                    Throw New Exception($"Erro na execução do metodo PGW_CheckStatus. Erro Terminal fora da faixa definida em PGW_Init.")

            End Select
        End Sub


        ''' <summary>
        ''' Opens the terminal dialog (cancel throws "CANCELADO"), runs the payment loop on that
        ''' terminal and returns the terminal id; the loop's Boolean outcome is not passed on. The
        ''' local id shadows the field, which only the card path of the loop updates.
        ''' </summary>
        Public Function SolicitarFinalizacao(ByRef mPedidoFinalizar As Pedido) As Integer Implements ITEF.SolicitarFinalizacao
            Dim mDispositivoSelecionado = 0
            Dim mFormSelecionar As New frmSelecionarDispositivo(mConfig.NumeroTerminais)
            If mFormSelecionar.ShowDialog = Windows.Forms.DialogResult.OK Then
                mDispositivoSelecionado = mFormSelecionar.IDTerminalSelecionado
            Else
                Throw New Exception("CANCELADO")
            End If
            SolicitarFinalizacao(mDispositivoSelecionado, mPedidoFinalizar)
            Return mDispositivoSelecionado
        End Function

        ''' <summary>
        ''' Asks for an amount and returns it in currency units, or 0 when the prompt fails, nothing
        ''' is typed or change is refused. The digits arrive as cents text, so "1050" divided by 100
        ''' gives 10.50 through the implicit string-to-number conversion.
        ''' </summary>
        Private Function SolicitarValor(mDispositivo As Integer, mValoraPagar As Decimal, mPermitirTroco As Boolean, mDescricaoForma As String) As Decimal

            Dim mRetorno As PGW_Retorno
            Dim mValorDigitadoDecimal As Decimal = 0

            Dim mValorMinimo As Integer = 3
            Dim mValorMaximo As Integer = 20
            Dim mBOL_ModoInverso As Boolean = False
            Dim mBOL_ExibirTecla As Boolean = False
            Dim mBOL_MascaraSenha As Boolean = False
            ' Prompt lines are separated by Chr(13); the total is formatted with "0.00" in the
            ' current culture.
            Dim mValorMensagem As String = $"Total a pagar:{Chr(13)}R$ {mValoraPagar.ToString("0.00")}.{Chr(13)}Informe o valor:"
            Dim mMascaraCampo As String = " @@@.@@@.@@@,@@"
            Dim mINT_MostrarValor As Integer = 200
            Dim mUINT_Tecla As Integer
            Dim mTipoInfo As Integer = 4
            Dim mBUF_Informacao(20000) As Byte

            Declaracoes.PGW_ClearKey(mDispositivo, mRetorno)
            TratarRetorno(mRetorno)

            Declaracoes.PGW_GetData(mDispositivo, mValorMensagem, mMascaraCampo, mValorMinimo, mValorMaximo, mBOL_ModoInverso, mBOL_ExibirTecla, mBOL_MascaraSenha, mINT_MostrarValor, mBUF_Informacao, mTipoInfo, mRetorno)

            If mRetorno = PGW_Retorno.PGWRET_OK Then
                Dim mValorDigitado As String
                mValorDigitado = Encoding.UTF8.GetString(mBUF_Informacao).Replace(vbNullChar, String.Empty).Trim
                If mValorDigitado.Length > 0 Then
                    ' The conversion is implicit, so a non-numeric text would throw here instead
                    ' of returning 0.
                    mValorDigitadoDecimal = mValorDigitado / 100

                End If

                ' When change is not allowed (card), an over-entry is refused: the terminal shows
                ' the reason and waits for a key, and 0 is returned so the caller adds nothing.
                ' Example: with 50.00 due, 60.00 typed for Cartao gives 0.
                If Not mPermitirTroco AndAlso
                   mValorDigitadoDecimal > mValoraPagar Then
                    Declaracoes.PGW_ClearKey(mDispositivo, mRetorno)
                    TratarRetorno(mRetorno)
                    Declaracoes.PGW_Display(mDispositivo, $"Troco nao permitido{Chr(13)}para {mDescricaoForma}.{Chr(13)}Aperte qualquer{Chr(13)}tecla.", mRetorno)
                    TratarRetorno(mRetorno)
                    Declaracoes.PGW_WaitKey(mDispositivo, 3000, mUINT_Tecla, mRetorno)
                    TratarRetorno(mRetorno)
                    Return 0
                End If

            End If

            Return mValorDigitadoDecimal
        End Function

        ''' <summary>
        ''' Prompts for a text field with the given length limits and optional password masking,
        ''' returning True when the prompt succeeded. mValorDigitado is replaced only by a non-empty
        ''' entry, so an empty one keeps the caller's previous value.
        ''' </summary>
        Public Function SolicitarCampo(mDispositivo As Integer, mMensagemMenu As String, ByRef mValorDigitado As String,
                                       mMascaraSenha As Boolean, mTamnahoMinimo As Integer, mTamanhoMaximo As Integer) As Boolean

            Dim mRetorno As PGW_Retorno

            Dim mMascaraCampo As String = "       @@@@" + String.Empty
            mMensagemMenu &= vbCr
            Dim mVlrMin As Integer = mTamnahoMinimo
            Dim mVlrMax As Integer = mTamanhoMaximo
            Dim mBOL_ModoInverso As Boolean = False
            Dim mBOL_ExibirTecla As Boolean = False
            Dim mBOL_MascaraSenha As Boolean = mMascaraSenha
            Dim mINT_MostrarValor As Integer = 1000
            Dim mTipoInfo As Integer = 3
            Dim mBUF_Informacao(20000) As Byte

            Declaracoes.PGW_ClearKey(mDispositivo, mRetorno)

            TratarRetorno(mRetorno)
            Declaracoes.PGW_GetData(mDispositivo, mMensagemMenu, mMascaraCampo, mVlrMin, mVlrMax, mBOL_ModoInverso, mBOL_ExibirTecla, mBOL_MascaraSenha, mINT_MostrarValor, mBUF_Informacao, mTipoInfo, mRetorno)

            If mRetorno = PGW_Retorno.PGWRET_OK Then
                Dim mValorDigitado2 As String = Encoding.UTF8.GetString(mBUF_Informacao).Replace(vbNullChar, String.Empty).Trim
                If mValorDigitado2.Length > 0 Then mValorDigitado = mValorDigitado2
                Return True
            Else
                Return False
            End If

        End Function

        ''' <summary>
        ''' Returns True only for PGWRET_OK; failures are reported by the result, not thrown.
        ''' </summary>
        Public Function DisconectarDispositivo(mDispositivo As Integer) As Boolean

            Dim mRetorno As PGW_Retorno

            Declaracoes.PGW_Disconnect(mDispositivo, mRetorno)


            If mRetorno = PGW_Retorno.PGWRET_OK Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Returns the status from PGW_CheckStatus without checking its return code and discards
        ''' the model and MAC outputs. The retry loops use it to tell a lost connection from other
        ''' failures.
        ''' </summary>
        Private Function GetStatusTerminal(mDispositivo As Integer) As PGW_Status
            Dim mStatus As PGW_Status
            Dim mRetorno As PGW_Retorno
            Dim mModelo As String = ""
            Dim mMAC As String = ""
            Declaracoes.PGW_CheckStatus(mDispositivo, mStatus, mModelo, mMAC, mRetorno)

            Return mStatus

        End Function


        ''' <summary>
        ''' Wraps a line in printer codes from Impressora: style innermost, then alignment, then
        ''' size outermost, each closing code resetting to left alignment or normal size. Example:
        ''' size 8, Bold, Centralizado gives TamanhoPequeno, EscCentralizado, NegritoOn, text,
        ''' NegritoOff, EscEsquerda, TamanhoNormal; Strikeout and unlisted styles add nothing.
        ''' </summary>
        Private Function GetTextoFormatado(textoLinha As String, Tamanho As Integer, Estilo As FontStyle, Alinhamento As TipoAlinhamento) As String

            Select Case Estilo
                Case FontStyle.Bold
                    textoLinha = $"{Impressora.NegritoOn}{textoLinha}{Impressora.NegritoOff}"
                Case FontStyle.Italic
                    textoLinha = $"{Impressora.ItalicoOn}{textoLinha}{Impressora.ItalicoOff}"
                Case FontStyle.Regular
                    textoLinha = $"{Impressora.RegularOn}{textoLinha}{Impressora.RegularOff}"
                Case FontStyle.Strikeout

                Case FontStyle.Underline
                    textoLinha = $"{Impressora.SublinhadoOn}{textoLinha}{Impressora.SublinhadoOff}"
            End Select

            Select Case Alinhamento
                Case TipoAlinhamento.Centralizado
                    textoLinha = $"{Impressora.EscCentralizado}{textoLinha}{Impressora.EscEsquerda}"
                Case TipoAlinhamento.Direita
                    textoLinha = $"{Impressora.EscDireita}{textoLinha}{Impressora.EscEsquerda}"
                Case Else
                    textoLinha = $"{Impressora.EscEsquerda}{textoLinha}{Impressora.EscEsquerda}"
            End Select

            ' Sizes 1 to 9 print small and 10 or 11 print large; zero, negatives and 12 or more
            ' print normal.
            Select Case Tamanho
                Case 1 To 9
                    textoLinha = $"{Impressora.TamanhoPequeno}{textoLinha}{Impressora.TamanhoNormal}"

                Case 10 To 11
                    textoLinha = $"{Impressora.TamanhoGrande}{textoLinha}{Impressora.TamanhoNormal}"

                Case Else
                    textoLinha = $"{Impressora.TamanhoNormal}{textoLinha}{Impressora.TamanhoNormal}"

            End Select

            Return textoLinha

        End Function

        ''' <summary>
        ''' Prints text line by line on the terminal. The id arrives as a String and is converted to
        ''' UShort for the print call, so it must be a non-negative number; empty or Nothing text
        ''' prints nothing.
        ''' </summary>
        Private Sub ImprimirTexto(mDispositivo As String, strTexto As String)
            Dim mTratamento As Integer = 0
            If String.IsNullOrEmpty(strTexto) Then
                Exit Sub
            End If

            ' Characters are normalized before the ASCII encoding below.
            strTexto = Caracteres.ReplaceCaracteres(strTexto)

            Dim mRetorno As PGW_Retorno
            ' Lines are split on CR; LF left over from CRLF pairs is removed from each piece
            ' below.
            Dim linhas = strTexto.Split(vbCr)

            For LinhaAtual = 0 To linhas.Length - 1

                ' Each line goes through Tools.DividirString with a limit of 41, and each
                ' resulting piece is printed separately.
                For Each lstr In Tools.DividirString(linhas(LinhaAtual), 41)
                    Dim linha = lstr.Replace(vbLf, String.Empty)
                    ' An empty piece is sent as one space, so blank lines still reach the printer.
                    linha = IIf(String.IsNullOrEmpty(linha), " ", linha)

' Retries jump back here and resend only the current piece, so earlier pieces are not printed
' twice.
TentarNovamente:
                    Try
                        ' Encoding.ASCII turns any character above 127 into "?", so text must
                        ' already be plain ASCII at this point. The library reads a NUL-terminated text.
                        Declaracoes.PGW_Print(CType(mDispositivo, UShort), System.Text.Encoding.ASCII.GetBytes(linha & vbNullChar), mRetorno)

                        TratarRetorno(mRetorno, CType(mDispositivo, Integer))
                    Catch ex As Exception

                        ' mTratamento counts failures across the whole text and is not reset per
                        ' line, so 120 failures in total end the print with "Erro na Impressao".
                        ' Only a no-connection status waits one second and reports
                        ' STATUS_SEM_CONEXAO through AtualizacaoStatusOperacao.
                        If mTimeoutSeconds > mTratamento Then


                            Dim mStatus = GetStatusTerminal(CType(mDispositivo, Integer))
                            If mStatus = PGW_Status.PGWSTAT_NOCONN Then
                                Dim DispositivosAguardandoResposta As New Dictionary(Of Integer, String)
                                DispositivosAguardandoResposta.Add(mDispositivo, STATUS_SEM_CONEXAO)
                                RaiseEvent AtualizacaoStatusOperacao(DispositivosAguardandoResposta)
                                Threading.Thread.Sleep(1000)
                                mTratamento += 1
                                GoTo TentarNovamente
                            End If
                            mTratamento += 1
                            GoTo TentarNovamente
                        Else
                            Throw New Exception("Erro na Impressao")
                        End If


                    End Try
                Next
            Next
        End Sub

        ''' <summary>
        ''' Prints a QR code with the same retry rule as ImprimirTexto: up to mTimeoutSeconds
        ''' failures, with the one-second pause and the status event only while the terminal reports
        ''' no connection.
        ''' </summary>
        Private Sub ImprimirQrCode(mDispositivo As Integer, mDados As String)
            Dim mTratamento As Integer = 0
TentarNovamente:
            Try
                Dim mRetorno As PGW_Retorno
                Declaracoes.PGW_PrnSymbolCode(mDispositivo, mDados, Constantes.CODESYMB_QRCODE, mRetorno)

                TratarRetorno(mRetorno, mDispositivo)
            Catch ex As Exception
                If mTimeoutSeconds > mTratamento Then

                    Dim mStatus = GetStatusTerminal(mDispositivo)
                    If mStatus = PGW_Status.PGWSTAT_NOCONN Then
                        Dim DispositivosAguardandoResposta As New Dictionary(Of Integer, String)
                        DispositivosAguardandoResposta.Add(mDispositivo, STATUS_SEM_CONEXAO)
                        RaiseEvent AtualizacaoStatusOperacao(DispositivosAguardandoResposta)
                        Threading.Thread.Sleep(1000)
                        mTratamento += 1
                        GoTo TentarNovamente
                    End If
                    mTratamento += 1
                    GoTo TentarNovamente
                Else
                    Throw New Exception("Erro na Impressao")
                End If


            End Try
        End Sub


        ''' <summary>
        ''' Repeats the payment menu for an order on the given terminal until nothing remains due or
        ''' Cancelar is chosen. Cash and card payments are appended to mPedidoFinalizar.Pagamentos
        ''' and change is added to Troco, so the order object carries the result. Returns False
        ''' after Cancelar or after mTimeoutSeconds failures, and True when the order is fully paid.
        ''' </summary>
        Public Function SolicitarFinalizacao(mDispositivo As Integer, ByRef mPedidoFinalizar As Pedido) As Boolean Implements ITEF.SolicitarFinalizacao
            Dim mTempoTentarNovamente As Integer = 0
            Dim mProcessamentoConcluido As Boolean = True


            Dim mRetorno As PGW_Retorno
            Dim mOpcaoSelecionada As Decimal
            Dim mValorRecebido As Decimal = 0
            Dim mTransacoesPagas As New List(Of TransacaoTD)
            Dim mPagamentos As New List(Of Pagamento)
            Dim mTroco As Decimal = 0
            ' Rounded to two decimals through text, so 10.567 becomes 10.57, using the current
            ' culture in both directions.
            Dim mValorTotalTransacao As Decimal = mPedidoFinalizar.ValorTotal.ToString("0.00")
            Dim mValorTotalPago As Boolean = False
            Dim mPagamentosEfetuados As Decimal
            For Each mPagto In mPedidoFinalizar.Pagamentos
                mPagamentosEfetuados += mPagto.ValorPago
            Next

            ' The amount remaining is the total minus the payments already on the order minus the
            ' discount. Example: a total of 100.00, earlier payments of 30.00 and a discount of
            ' 5.00 leave 65.00; at 0 or less the loop is skipped and True is returned.
            Dim mValorRestante = mValorTotalTransacao - mPagamentosEfetuados
            mValorRestante -= mPedidoFinalizar.DescontoValor.ToString("0.00")

            While (mValorRestante > 0)
                Try
                    Declaracoes.PGW_ClearKey(mDispositivo, mRetorno)
                    TratarRetorno(mRetorno)
                    ' Menu options are numbered from 0 in the order added, which the Select Case
                    ' below relies on: 0 Dinheiro, 1 Cartao, 2 Cancelar.
                    Declaracoes.PGW_StartMenu(mDispositivo, mRetorno)
                    TratarRetorno(mRetorno, mDispositivo)

                    Declaracoes.PGW_AddMenuOption(mDispositivo, $"Dinheiro ", mRetorno)
                    TratarRetorno(mRetorno, mDispositivo)
                    Declaracoes.PGW_AddMenuOption(mDispositivo, $"Cartao ", mRetorno)
                    TratarRetorno(mRetorno, mDispositivo)
                    Declaracoes.PGW_AddMenuOption(mDispositivo, $"Cancelar ", mRetorno)
                    TratarRetorno(mRetorno, mDispositivo)
                    mOpcaoSelecionada = 0
                    Declaracoes.PGW_ExecMenu(mDispositivo, "ESCOLHA A OPCAO:", 200, mOpcaoSelecionada, mRetorno)

                    ' A non-OK menu result, such as a timeout or the cancel key, shows the menu
                    ' again without counting toward the retry limit.
                    If mRetorno = PGW_Retorno.PGWRET_OK Then
                        Select Case mOpcaoSelecionada
                            Case 0
                                ' Keeps the amount due before this payment, so change is computed
                                ' against it.
                                Dim mValorFaltante As Decimal = mValorRestante

                                ' Cash allows change: with 65.00 due and 80.00 typed, the
                                ' remainder becomes -15.00 and ends the loop, Troco grows by
                                ' 15.00, and the payment records 65.00 paid and 80.00 typed.
                                Dim mValorDigitado = SolicitarValor(mDispositivo, mValorFaltante, True, "Dinheiro")

                                If mValorDigitado > 0 Then
                                    mValorRestante -= mValorDigitado
                                    mValorRecebido += mValorDigitado
                                    Declaracoes.PGW_Display(mDispositivo, "Recebido", mRetorno)
                                    TratarRetorno(mRetorno, mDispositivo)

                                    Dim mValorTroco As Decimal = 0
                                    If mValorDigitado > mValorFaltante Then
                                        mValorTroco = mValorDigitado - mValorFaltante
                                        mPedidoFinalizar.Troco += mValorTroco
                                    End If
                                    mPedidoFinalizar.Pagamentos.Add(GerarPagamentoEspecie(mValorDigitado - mValorTroco, mValorDigitado))
                                End If
                            Case 1
                                ' Change is refused for card, so the card amount cannot exceed
                                ' what remains.
                                Dim mValorDigitado = SolicitarValor(mDispositivo, mValorRestante, False, "Cartao")

                                If mValorDigitado > 0 Then

                                    ' AutorizarTransacao does not throw on a declined sale; an
                                    ' empty CodigoAutorizacao is the signal checked below.
                                    Dim mTransacao = AutorizarTransacao(mDispositivo, mPedidoFinalizar.NumeroCupomFiscal, mValorDigitado)
                                    ' Must come before Confirmar, which acts on the field rather
                                    ' than on a parameter; without it the confirmation would go to
                                    ' the terminal chosen earlier.
                                    mDispositivoSelecionado = mDispositivo

                                    If Not String.IsNullOrEmpty(mTransacao.CodigoAutorizacao) Then
                                        If Confirmar(mTransacao) Then
                                            mTransacoesPagas.Add(mTransacao)

                                            mValorRestante -= mValorDigitado
                                            mPedidoFinalizar.Pagamentos.Add(GerarPagamentoCartao(mTransacao))
                                        Else
                                            ' Undone when the host takes no confirmation, so it is not charged.
                                            NaoConfirmar(mDispositivoSelecionado, mTransacao)
                                        End If
                                    Else
                                        ' A sale with no authorization code, whether declined or
                                        ' blanked after a failed receipt, is undone; a failing
                                        ' undo throws from TratarRetorno and goes to the Catch
                                        ' below.
                                        If Not NaoConfirmar(mDispositivoSelecionado, mTransacao) Then
                                            Throw New Exception("Não foi possível des-confirmar a transação, favor fazer isso no gerenciador")
                                        End If
                                    End If
                                End If

                            ' Cancelar leaves the loop with False, even if part of the order is
                            ' already paid.
                            Case 2
                                mProcessamentoConcluido = False
                                Exit While
                        End Select
                    Else
                        Continue While
                    End If

                    ' Reached only after a menu choice; mRetorno then holds the code of the last
                    ' call made in that branch.
                    Select Case mRetorno
                        Case PGW_Retorno.PGWRET_NOTSUPORTED
                            MessageBox.Show(Me, "Erro na execução do metodo PGW_ExecMenu. Erro Funcionalidade não suportada para o equipamento.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Hand)
                        Case PGW_Retorno.PGWRET_INVLICENSE
                            MessageBox.Show(Me, "Erro na execução do metodo PGW_ExecMenu. Erro Licença do Servidor inválida.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Hand)
                        Case PGW_Retorno.PGWRET_INVPARAM
                            MessageBox.Show(Me, "Erro na execução do metodo PGW_ExecMenu. Erro Parâmetro inválido passado à função.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Hand)
                        Case PGW_Retorno.PGWRET_NOCONN
                            MessageBox.Show(Me, "Erro na execução do metodo PGW_ExecMenu. Erro O terminal não está conectado ao Servidor de Automação Comercial.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Hand)
                        Case PGW_Retorno.PGWRET_BUSY
                            MessageBox.Show(Me, "Erro na execução do metodo PGW_ExecMenu. Erro O terminal está ocupado processando outro comando.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Hand)
                        Case PGW_Retorno.PGWRET_TIMEOUT
                            MessageBox.Show(Me, "Erro na execução do metodo PGW_ExecMenu. Erro Não foi pressionada uma tecla no espaço de tempo definido.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Hand)
                        Case PGW_Retorno.PGWRET_CANCEL
                            MessageBox.Show(Me, "Erro na execução do metodo PGW_ExecMenu. Erro O usuário pressionou a tecla [CANCEL].", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Hand)
                    End Select

                Catch ex As Exception


                    ' Every failure counts toward mTimeoutSeconds; only a lost connection also
                    ' pauses one second per try.
                    If mTimeoutSeconds > mTempoTentarNovamente Then


                        Dim mStatus = GetStatusTerminal(mDispositivo)
                        If mStatus = PGW_Status.PGWSTAT_NOCONN Then
                            Dim DispositivosAguardandoResposta As New Dictionary(Of Integer, String)
                            DispositivosAguardandoResposta.Add(mDispositivo, STATUS_SEM_CONEXAO)
                            RaiseEvent AtualizacaoStatusOperacao(DispositivosAguardandoResposta)
                            Threading.Thread.Sleep(1000)
                            mTempoTentarNovamente += 1
                            Continue While
                        End If
                        mTempoTentarNovamente += 1
                    Else
                        ' After mTimeoutSeconds failures, False is returned without restoring the
                        ' idle message.
                        Return False
                    End If
                End Try

            End While

            ' Restores the idle message when the loop ends, whether the order is fully paid or
            ' cancelled.
            DefinirMensagemEmpresaDisplay(mDispositivo)
            Return mProcessamentoConcluido
        End Function


        ''' <summary>
        ''' Shows mMenu on the terminal and writes the chosen entry's Indice to mOpcaoSelecionada.
        ''' Returns False for an empty menu or any failure, including a timeout or cancel, and then
        ''' leaves mOpcaoSelecionada unchanged.
        ''' </summary>
        Public Function SolicitarMenu(mDispositivo As Integer, mMensagemMenu As String, mMenu As List(Of MenuOption), ByRef mOpcaoSelecionada As Integer) As Boolean
            Dim mRetorno As PGW_Retorno

            Try
                Declaracoes.PGW_ClearKey(mDispositivo, mRetorno)
                TratarRetorno(mRetorno)
                Declaracoes.PGW_StartMenu(mDispositivo, mRetorno)
                TratarRetorno(mRetorno, mDispositivo)

                If mMenu.Count > 0 Then
                    For Each mItem In mMenu
                        Declaracoes.PGW_AddMenuOption(mDispositivo, mItem.Item, mRetorno)
                        TratarRetorno(mRetorno, mDispositivo)
                    Next


                    Dim mOpcao As Decimal = 0

                    Declaracoes.PGW_ExecMenu(mDispositivo, mMensagemMenu, 6000, mOpcao, mRetorno)
                    TratarRetorno(mRetorno, mDispositivo)
                    ' The terminal returns the zero-based position: with entries (7,"A") and
                    ' (9,"B"), picking the second gives 1, and mOpcaoSelecionada becomes 9.
                    mOpcaoSelecionada = mMenu(mOpcao).Indice
                    Return True
                Else
                    Return False
                End If

            Catch ex As Exception
                Return False
            End Try


        End Function


        ''' <summary>
        ''' Prints the header lines, then the document lines, with each line's QRCode symbol after
        ''' it. A negative id opens the selection dialog, and because the id is ByRef the choice
        ''' goes back to the caller. Returns True once everything is sent; print failures surface as
        ''' exceptions from ImprimirTexto or ImprimirQrCode.
        ''' </summary>
        Public Function ImprimirDocumento(ByRef mDispositivo As Integer, Documento As List(Of LinhaImpressao),
                                          Cabecalho As List(Of LinhaCabecalho)) As Boolean Implements ITEF.ImprimirDocumento

            Dim mRetorno As PGW_Retorno
            If mDispositivo < 0 Then
                Dim mFormSelecionar As New frmSelecionarDispositivo(mConfig.NumeroTerminais)
                If mFormSelecionar.ShowDialog = Windows.Forms.DialogResult.OK Then
                    mDispositivo = mFormSelecionar.IDTerminalSelecionado
                Else
                    Throw New Exception("CANCELADO")
                End If

            End If


            Dim mImpresso As Boolean = False
            Dim mTextoLinha As New StringBuilder
            For Each itm In Cabecalho
                ImprimirTexto(mDispositivo, itm.Texto)
            Next

            Dim mTextoSegRiscado As New StringBuilder()
            For Each itm In Documento

                ImprimirTexto(mDispositivo, itm.Texto)

                ' The VB string comparison treats Nothing as equal to String.Empty, so lines
                ' without a code skip this block.
                If itm.QRCode <> String.Empty Then
                    ImprimirTexto(mDispositivo, mTextoSegRiscado.ToString)

                    TratarRetorno(mRetorno)
                    mTextoSegRiscado = New StringBuilder
                    ImprimirQrCode(mDispositivo, itm.QRCode)
                End If

            Next
            ' Feeds paper after the document; the feed result is not checked.
            Declaracoes.PGW_PrnFeed(mDispositivo, 10)
            mImpresso = True

            Return mImpresso


        End Function


        ''' <summary>
        ''' ValorPago is the part that covers the order and ValorDigitado is the amount handed over,
        ''' so their difference is the change.
        ''' </summary>
        Private Function GerarPagamentoEspecie(mValorPago As Decimal, mValorDigitado As Decimal) As Pagamento

            Dim mPagamento As New Pagamento
            mPagamento.DataVenda = Date.Now
            mPagamento.Descricao = "ESPÉCIE"
            mPagamento.ValorDigitado = mValorDigitado
            mPagamento.ValorPago = mValorPago
            Return mPagamento
        End Function

        ''' <summary>
        ''' Both the paid and typed values are the amount the terminal reported, and the
        ''' authorization code becomes the document number.
        ''' </summary>
        Private Function GerarPagamentoCartao(mTransacao As TransacaoTD) As Pagamento

            Dim mPagamento As New Pagamento

            mPagamento.Descricao = "CARTÃO"

            mPagamento.Transacao = mTransacao
            mPagamento.ValorPago = mTransacao.Valor
            mPagamento.NomeCartao = mTransacao.Bandeira
            mPagamento.NumeroDocumento = mTransacao.CodigoAutorizacao
            mPagamento.NumeroParcelas = mTransacao.QuantidadeParcelas
            mPagamento.Rede = mTransacao.Rede
            mPagamento.ValorDigitado = mTransacao.Valor
            mPagamento.TpIntegra = 1
            mPagamento.Vencimento = Date.Now

            Return mPagamento
        End Function

        ''' <summary>
        ''' Shows text on the terminal display; a negative id opens the selection dialog, and the
        ''' ByRef id returns the choice. A non-OK result throws, so True is returned only after
        ''' success.
        ''' </summary>
        Public Function MostrarMensagemDisplay(ByRef mDispositivo As Integer, mMensagem As String) As Boolean Implements ITEF.MostrarMensagemDisplay

            If mDispositivo < 0 Then
                Dim mFormSelecionar As New frmSelecionarDispositivo(mConfig.NumeroTerminais)
                If mFormSelecionar.ShowDialog = Windows.Forms.DialogResult.OK Then
                    mDispositivo = mFormSelecionar.IDTerminalSelecionado
                Else
                    Throw New Exception("CANCELADO")
                End If

            End If
            Dim mRetorno As PGW_Retorno
            Declaracoes.PGW_Display(mDispositivo, mMensagem, mRetorno)
            TratarRetorno(mRetorno)
            Return True
        End Function

        ''' <summary>
        ''' Shows the message, then waits for a key up to mTimeoutSegundos; a timeout or other
        ''' non-OK code throws. mTecla and mDispositivo are ByVal, so neither the key read nor a
        ''' terminal chosen in the dialog reaches the caller.
        ''' </summary>
        Public Function SolicitarTeclaDisplay(mDispositivo As Integer, mMensagem As String, mTecla As Integer, mTimeoutSegundos As Integer) As Boolean Implements ITEF.SolicitarTeclaDisplay
            Dim mRetorno As PGW_Retorno

            If mDispositivo < 0 Then
                Dim mFormSelecionar As New frmSelecionarDispositivo(mConfig.NumeroTerminais)
                If mFormSelecionar.ShowDialog = Windows.Forms.DialogResult.OK Then
                    mDispositivo = mFormSelecionar.IDTerminalSelecionado
                Else
                    Throw New Exception("CANCELADO")
                End If
            End If
            MostrarMensagemDisplay(mDispositivo, mMensagem)

            TratarRetorno(mRetorno)
            Declaracoes.PGW_WaitKey(mDispositivo, mTimeoutSegundos, mTecla, mRetorno)
            TratarRetorno(mRetorno)
            Return True
        End Function

        ''' <summary>
        ''' Prints on mDispositivoSelecionado; the field is passed ByRef, so a terminal chosen in
        ''' the dialog is kept for later calls.
        ''' </summary>
        Public Function ImprimirDocumento(Documento As List(Of LinhaImpressao), Cabecalho As List(Of LinhaCabecalho)) As Boolean Implements ITEF.ImprimirDocumento
            Return ImprimirDocumento(mDispositivoSelecionado, Documento, Cabecalho)
        End Function

        ''' <summary>
        ''' Puts the fixed two-line idle text back on the display. The parameter is ByVal, so a
        ''' terminal chosen in the dialog for a negative id does not update the caller's value.
        ''' </summary>
        Private Sub DefinirMensagemEmpresaDisplay(mDispositivoSelecionado As Integer)

            MostrarMensagemDisplay(mDispositivoSelecionado, $" Empresa Exemplo{Chr(13)}    00-00000000")
        End Sub


    End Class

End Namespace
