' Runs a card and cheque payment session with an external payment manager by exchanging files,
' then prints its receipts on the fiscal printer. Each Criar* method builds a request and stores
' its identification, and card and cheque requests also store the payment form, coupon and value.
' Sending writes the request file, waits for a status file, then waits for a response whose
' identification matches the stored one, so a request must be created on this instance before it
' is sent. Approved responses are cloned into a collection, logged to XML and the whole instance
' is binary-serialized. Confirmation, non-confirmation and cancellation then work on the last
' transaction collected, and the Imprimir* methods print receipts in chunks of LinhasPorImpressao
' lines.
Option Compare Text
Option Explicit On

Imports System
Imports System.IO
Imports System.Xml
Imports System.Text
Imports System.Threading
Imports System.Windows.Forms
Imports System.Runtime.Serialization
Imports CalraRio.Mireria.Fiscal.TEF.Exceptions
Imports Bematech.Util
Imports Mireria.PrintManager
Imports Mireria
Imports Mireria.DataManager
Imports Mireria.DataManager.ModeloTEF
Imports Mireria.Configuracao
Imports System.Runtime.InteropServices

Imports CalraRio.Mireria.Fiscal
Imports CalraRio.Mireria.Fiscal.Tipos
Imports CalraRio.Mireria.Fiscal.TEF.CORE.Impressoras

Namespace TEF.Core

    ''' <summary>
    ''' Serviço de alto-nível para operações do TEF Dial.
    ''' </summary>
    <Serializable()>
    Public NotInheritable Class TEFDiscadoTD
        Implements ISerializable

#Region " Declaração de Variáveis "

        ''' <summary>
        ''' Payment form of the last card or cheque request. It starts as an empty string and is
        ''' only ever assigned non-empty values, so GetObjectData can call GetType on it without
        ''' meeting Nothing. AguardarResposta copies it into each approved transaction, and the list
        ''' ImprimirModulado uses it to open the linked report.
        ''' </summary>
        Private formaPagamento As String = ""

        ''' <summary>
        ''' Identification of the most recent request created by a Criar* method. AguardarResposta
        ''' accepts a response file only when its "001" line carries this same value, so creating a
        ''' new request object changes which response is awaited.
        ''' </summary>
        Private _identificacao As Int64

        ''' <summary>
        ''' Coupon number linked to the last card or cheque request; it is copied into the approved
        ''' transaction together with the payment form and value.
        ''' </summary>
        Private numeroCupom As Int32

        Private Const TRANSACAO_APROVADA As String = "0"
        Private Const TRANSACAO_CARTAO As String = "CRT"
        Private Const TRANSACAO_CHEQUE As String = "CHQ"
        ''' <summary>
        ''' Set when an approved response is collected and cleared by ConfirmarTransacao,
        ''' ConfirmarTransacaoCancelamento or NaoConfirmarTransacao, so it stays true from approval
        ''' until one of them runs.
        ''' </summary>
        Private _transacaoNaoConfirmada As Boolean

        ''' <summary>
        ''' Approved transactions, kept in arrival order. The confirmation and non-confirmation
        ''' methods always work on the last item, so the order in which transactions are added
        ''' matters.
        ''' </summary>
        Private transacoesAprovadas As New TransacoesTD()

        Private valorFormaPagamento As Decimal

#End Region

#Region " Declaração de Constantes "
        ''' <summary>
        ''' Limit for the status-file poll in EnviarArquivoSolicitacao. The loop compares the
        ''' seconds part of the elapsed time with it, so it keeps polling while that part is 7 or
        ''' less, which comes to about 8 seconds.
        ''' </summary>
        Private Const TIMEOUT_RESPOSTA As Integer = 7

#End Region

#Region " Declaração de Propriedades "

        Private _arquivoResposta As String = ""
        Private _arquivoSolicitacao As String = ""
        Private _arquivoStatus As String = ""
        Private _corteParcialEntreComprovantes As Boolean = True
        ''' <summary>
        ''' Used to read the response file when it is logged to XML, and passed to TransacaoTD when
        ''' a response is parsed.
        ''' </summary>
        Private _encoding As System.Text.Encoding = System.Text.Encoding.UTF7
        Private _geraLogTransacoes As Boolean = True 'Default True
        ''' <summary>
        ''' Checked to be positive in its setter, but it is not read by any printing path here.
        ''' </summary>
        Private _linhasEntreComprovantes As Integer = 5
        ''' <summary>
        ''' Number of receipt lines sent per printer call. Every chunking loop steps by this value,
        ''' so a zero or negative value could never advance, which is why the setter rejects it. The
        ''' two-argument constructor lowers it to 1.
        ''' </summary>
        Private _linhasPorImpressao As Integer = 2
        Private _pathResposta As String = ""
        Private _pathSolicitacao As String = ""
        Private _printer As ImpressorasFiscais
        Private _timeoutEntreComprovantes As Integer = 3
        Private _timeoutGerencial As Integer = 30
        ''' <summary>
        ''' Copy count is validated and serialized, but the Diferenciada printing paths read
        ''' MireriaConfig.TEF_QTD_VIAS directly.
        ''' </summary>
        Private _vias As Integer = MireriaConfig.TEF_QTD_VIAS

        Public Property ArquivoResposta() As String
            Get
                Return _arquivoResposta
            End Get
            Set(ByVal value As String)
                ' Rejects Nothing and empty names, because the full paths are built by joining a
                ' folder, a backslash and this name.
                If value Is Nothing OrElse value.Length = 0 Then
                    Throw New ArgumentException("Valor inválido para a propriedade", "ArquivoResposta")
                End If
                _arquivoResposta = value
            End Set
        End Property

        Public Property ArquivoSolicitacao() As String
            Get
                Return _arquivoSolicitacao
            End Get
            Set(ByVal value As String)
                If value Is Nothing OrElse value.Length = 0 Then
                    Throw New ArgumentException("Valor inválido para a propriedade", "ArquivoSolicitacao")
                End If
                _arquivoSolicitacao = value
            End Set
        End Property

        Public Property ArquivoStatus() As String
            Get
                Return _arquivoStatus
            End Get
            Set(ByVal value As String)
                If value Is Nothing OrElse value.Length = 0 Then
                    Throw New ArgumentException("Valor inválido para a propriedade", "ArquivoStatus")
                End If
                _arquivoStatus = value
            End Set
        End Property

        Public Property CorteParcialEntreComprovantes() As Boolean
            Get
                Return _corteParcialEntreComprovantes
            End Get
            Set(ByVal value As Boolean)
                _corteParcialEntreComprovantes = value
            End Set
        End Property

        Public Property Encoding() As System.Text.Encoding
            Get
                Return _encoding
            End Get
            Set(ByVal value As System.Text.Encoding)
                _encoding = value
            End Set
        End Property

        Public Property GeraLogTransacoes() As Boolean
            Get
                Return _geraLogTransacoes
            End Get
            Set(ByVal value As Boolean)
                _geraLogTransacoes = value
            End Set
        End Property

        Public Property LinhasEntreComprovantes() As Integer
            Get
                Return _linhasEntreComprovantes
            End Get
            Set(ByVal value As Integer)
                If Not (value > 0) Then
                    Throw New ArgumentException("Valor inválido para a propriedade", "LinhasEntreComprovantes")
                End If
                _linhasEntreComprovantes = value
            End Set
        End Property

        Public Property LinhasPorImpressao() As Integer
            Get
                Return _linhasPorImpressao
            End Get
            Set(ByVal value As Integer)
                If Not (value > 0) Then
                    Throw New ArgumentException("Valor inválido para a propriedade", "LinhasPorImpressao")
                End If
                _linhasPorImpressao = value
            End Set
        End Property

        Public Property PathResposta() As String
            Get
                Return _pathResposta
            End Get
            Set(ByVal value As String)
                If value Is Nothing OrElse value.Length = 0 Then
                    Throw New ArgumentException("Valor inválido para a propriedade", "PathResposta")
                End If
                ' Trailing backslashes are stripped so that joining with "\" later gives a single
                ' separator. For example, "C:\resp\\" is stored as "C:\resp", and the status path
                ' becomes "C:\resp\intpos.sts".
                _pathResposta = value.TrimEnd(New Char() {"\"c})
            End Set
        End Property

        Public Property PathSolicitacao() As String
            Get
                Return _pathSolicitacao
            End Get
            Set(ByVal value As String)
                If value Is Nothing OrElse value.Length = 0 Then
                    Throw New ArgumentException("Valor inválido para a propriedade", "PathSolicitacao")
                End If
                _pathSolicitacao = value.TrimEnd(New Char() {"\"c})
            End Set
        End Property

        Friend Property Printer() As ImpressorasFiscais
            Get
                Return _printer
            End Get
            Set(ByVal value As ImpressorasFiscais)
                _printer = value
            End Set
        End Property

        Public Property TimeoutEntreComprovantes() As Integer
            Get
                Return _timeoutEntreComprovantes
            End Get
            Set(ByVal value As Integer)
                If Not (value > 0) Then
                    Throw New ArgumentException("Valor inválido para a propriedade", "TimeoutEntreComprovantes")
                End If
                _timeoutEntreComprovantes = value
            End Set
        End Property

        Public Property TimeoutGerencial() As Integer
            Get
                Return _timeoutGerencial
            End Get
            Set(ByVal value As Integer)
                ' Unlike the other timeouts, zero is accepted here; only negative values are
                ' rejected. The value is handed to the printer before a gerencial report is
                ' opened.
                If value < 0 Then
                    Throw New ArgumentException("Valor inválido para a propriedade", "TimeoutGerencial")
                End If
                _timeoutGerencial = value
            End Set
        End Property

        Public ReadOnly Property TransacaoNaoConfirmada() As Boolean
            Get
                Return _transacaoNaoConfirmada
            End Get
        End Property

        Public ReadOnly Property Transacoes() As TransacoesTD
            Get
                ' Returns a clone, so changes made by callers do not reach the collection that
                ' confirmation and non-confirmation work on. Use GetTransacoes for the live
                ' collection.
                Return CType(transacoesAprovadas.Clone(), TransacoesTD)
            End Get
        End Property

        Public Property GetTransacoes() As TransacoesTD
            Get
                ' Returns the live collection, and the setter replaces it, so callers can change
                ' the state that ConfirmarTransacao and NaoConfirmarTransacao rely on.
                Return transacoesAprovadas
            End Get
            Set(ByVal value As TransacoesTD)
                transacoesAprovadas = value
            End Set
        End Property

        Public Property Vias() As Integer
            Get
                Return _vias
            End Get
            Set(ByVal value As Integer)
                If Not (value > 0) Then
                    Throw New ArgumentException("Valor inválido para a propriedade", "Vias")
                End If
                _vias = value
            End Set
        End Property

#End Region

#Region " Declaração de Métodos "

#Region " Windows APIs "

        ''' <summary>
        ''' Win32 call that blocks or restores keyboard and mouse input for the whole session;
        ''' TravarTeclado is its only caller.
        ''' </summary>
        <DllImport("user32.dll")>
        Private Shared Function BlockInput(ByVal fBlockIt As Boolean) As Boolean
        End Function

#End Region

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Sets up a working instance for the given printer. The request and response files share
        ''' the name "intpos.001" but sit in different folders taken from configuration, and the
        ''' status file is looked for in the response folder.
        ''' </summary>
        Friend Sub New(ByVal printer As ImpressorasFiscais)
            _printer = printer
            'Declaração das variaveis para que não gere crash na hora pegar.
            _arquivoSolicitacao = "intpos.001"
            _arquivoResposta = "intpos.001"
            _arquivoStatus = "intpos.sts"
            _pathSolicitacao = MireriaConfig.TEF_TDREQ
            _pathResposta = MireriaConfig.TEF_TDRESP
            _linhasPorImpressao = 1
            _vias = MireriaConfig.TEF_QTD_VIAS
            _encoding = System.Text.Encoding.UTF7
            _geraLogTransacoes = True
        End Sub

        ''' <summary>
        ''' Deserialization constructor used when InstanciaTEF.xml is read back. Its keys must match
        ''' those written by GetObjectData. The printer and TimeoutGerencial are not stored, so
        ''' Printer stays Nothing until it is set again, and the gerencial timeout falls back to its
        ''' field initializer of 30.
        ''' </summary>
        Friend Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)

            _pathSolicitacao = info.GetString("pathSolicitacao")
            _pathResposta = info.GetString("pathResposta")
            _arquivoStatus = info.GetString("arquivoStatus")
            _arquivoSolicitacao = info.GetString("arquivoSolicitacao")
            _arquivoResposta = info.GetString("arquivoResposta")
            _identificacao = info.GetInt64("identificacao")
            _linhasPorImpressao = info.GetInt32("linhasPorImpressao")
            _vias = info.GetInt32("vias")
            _corteParcialEntreComprovantes = info.GetBoolean("corteParcialEntreComprovantes")
            _timeoutEntreComprovantes = info.GetInt32("timeoutEntreComprovantes")
            _linhasEntreComprovantes = info.GetInt32("linhasEntreComprovantes")
            _transacaoNaoConfirmada = info.GetBoolean("transacaoNaoConfirmada")

            ' The encoding and the collection are read back as whole serialized objects, using the
            ' runtime types of the instance fields set by the initializers.
            _encoding = CType(info.GetValue("encoding", Encoding.GetType), System.Text.Encoding)
            transacoesAprovadas = CType(info.GetValue("transacoesAprovadas", transacoesAprovadas.GetType), TransacoesTD)
            formaPagamento = info.GetString("formaPagamento")
            numeroCupom = info.GetInt32("numeroCupom")
            valorFormaPagamento = info.GetDecimal("valorFormaPagamento")
            GeraLogTransacoes = info.GetBoolean("geraLogTransacoes")
        End Sub

        Private Sub AdicionarTransacaoColecao(ByVal transacao As TransacaoTD)
            ' Stores a clone, so later changes to the returned TransacaoTD, such as the
            ' printed-copy lists filled in while printing, do not alter the collected copy.
            transacoesAprovadas.Adicionar(CType(transacao.Clone(), TransacaoTD))
        End Sub

        ''' <summary>
        ''' Blocks until the manager answers the request just sent. Control passes to the UI message
        ''' loop on each turn while it waits. When a response file appears, it is read until the
        ''' first line starting with "001", and the text from position 10 on is compared with
        ''' _identificacao. A 7-character key followed by " = " fills exactly those 10 positions. A
        ''' response for another request is deleted and the wait goes on. Any failure is wrapped in
        ''' TEFExceptionTD.
        ''' </summary>
        Private Function AguardarResposta(ByVal arquivoSolicitacao As String, ByVal arquivoResposta As String, ByVal arquivoStatus As String) As TransacaoTD
            Try
                Dim timeOut As Boolean = True

                While timeOut

                    If File.Exists(arquivoResposta) = False Then

                        'Precisa trazer a tela em Foco
                        Application.DoEvents()
                        Try
                            For Each p As Process In Process.GetProcesses
                                ' Brings to the front any process whose main window title contains
                                ' the fixed text, so the manager's window keeps focus while the
                                ' operator works in it; failures while listing processes are
                                ' ignored.
                                If p.MainWindowTitle.Contains("Auttar") Then
                                    AppActivate(p.Id)
                                End If
                            Next
                        Catch ex As Exception

                        End Try

                        ' Sleep(0) only yields the time slice, so this wait keeps polling for the
                        ' file with no fixed delay.
                        Thread.Sleep(0)
                        Continue While

                    End If

                    ' A short pause before opening lets the manager finish writing the file.
                    ' Opening is retried every second while it fails with an I/O error.
                    Thread.Sleep(100)
                    Dim sr As StreamReader = Nothing

                    ' Keeps retrying while the file cannot be opened because of an I/O error; any
                    ' other exception leaves the method as a TEFExceptionTD.
                    While sr Is Nothing
                        Try
                            sr = New StreamReader(arquivoResposta)
                        Catch ex As IOException
                            Thread.Sleep(1000)
                        End Try
                    End While
                    Dim line As String = ""

                    While Not line Is Nothing
                        line = sr.ReadLine()

                        If line.Substring(0, 3) = "001" Then
                            If line.Substring(10) = _identificacao.ToString() Then
                                timeOut = False
                            End If

                            ' Only the first "001" line decides; reading stops there whether or
                            ' not the identification matched.
                            Exit While
                        End If

                    End While

                    sr.Close()

                    If timeOut Then
                        ' A response that does not match is deleted so that the next loop waits
                        ' for a fresh file instead of reading the same one again.
                        ApagarArquivo(arquivoResposta)
                    End If
                End While

                ' The request file is removed only after a matching response arrives.
                ApagarArquivo(arquivoSolicitacao)

                Dim transacao As New TransacaoTD(Encoding, arquivoSolicitacao, arquivoResposta, arquivoStatus)

                ' A response with no receipt lines is returned but not collected, and the pending
                ' flag is left as it was.
                If Integer.Parse(transacao.QuantidadeLinhas) > 0 Then
                    transacao.FormaPagamento = formaPagamento
                    transacao.Valor = valorFormaPagamento
                    transacao.NumeroCupom = numeroCupom
                    _transacaoNaoConfirmada = True
                    AdicionarTransacaoColecao(transacao)

                    If GeraLogTransacoes Then
                        ' Must run while the response file still exists; the confirmation and
                        ' non-confirmation methods delete it later.
                        SalvarTransacaoXml(arquivoResposta)
                    End If
                End If

                Return transacao
            Catch ex As Exception
                Throw New TEFExceptionTD(ex.Message, ex)
            End Try
        End Function

        ''' <summary>
        ''' Apaga um arquivo sem indicar possíveis erros de I/O.
        ''' </summary>
        Private Sub ApagarArquivo(ByVal arquivo As String)
            Try
                If File.Exists(arquivo) Then
                    File.Delete(arquivo)
                End If
            Catch
            End Try
        End Sub

        ''' <summary>
        ''' Deletes both the XML transaction log and the serialized instance from the executable
        ''' folder. Errors are logged, not thrown, so clearing transactions never fails because of
        ''' these files.
        ''' </summary>
        Private Sub ApagarXmlTEF()
            Try
                If File.Exists(System.IO.Path.Combine(Informacoes.PastaExecutavel(), "TransacoesTEF.xml")) = True Then
                    File.Delete(System.IO.Path.Combine(Informacoes.PastaExecutavel(), "TransacoesTEF.xml"))
                End If

                If File.Exists(System.IO.Path.Combine(Informacoes.PastaExecutavel(), "InstanciaTEF.xml")) = True Then
                    File.Delete(System.IO.Path.Combine(Informacoes.PastaExecutavel(), "InstanciaTEF.xml"))
                End If

            Catch ex As Exception
                LogException.Main(ex, "", True)
            End Try
        End Sub

        ''' <summary>
        ''' Sends to the file names carried by the cancellation request, not to this instance's
        ''' configured paths. The manager-inactive and TEF exceptions pass through unchanged; any
        ''' other exception is wrapped with only its inner exception kept.
        ''' </summary>
        Public Function CancelarTransacao(ByVal solicitacaoCancelamento As SolicitacaoCancelamentoTD) As TransacaoTD
            Try
                EnviarArquivoSolicitacao(solicitacaoCancelamento.Buffer, solicitacaoCancelamento.ArquivoSolicitacao, solicitacaoCancelamento.ArquivoResposta, solicitacaoCancelamento.ArquivoStatus)
                Return AguardarResposta(solicitacaoCancelamento.ArquivoSolicitacao, solicitacaoCancelamento.ArquivoResposta, solicitacaoCancelamento.ArquivoStatus)
            Catch ex As TEFGerenciadorInativoException
                Throw
            Catch ex As TEFExceptionTD
                Throw
            Catch ex As Exception
                Throw New TEFExceptionTD(ex.Message, ex.InnerException)
            End Try
        End Function

        ''' <summary>
        ''' Empties the in-memory collection and removes its files on disk, so a later restore finds
        ''' nothing pending.
        ''' </summary>
        Public Sub ClearTransacoes()
            transacoesAprovadas.Clear()
            ApagarXmlTEF()
        End Sub

        ''' <summary>
        ''' A Nothing request returns at once without touching the collection. This pairs with
        ''' CriarSolicitacaoConfirmacao, which gives Nothing when the collection cannot supply a
        ''' last transaction.
        ''' </summary>
        Public Sub ConfirmarTransacao(ByVal solicitacaoConfirmacao As SolicitacaoConfirmacaoTD)
            Try
                If solicitacaoConfirmacao Is Nothing Then
                    Return
                End If

                EnviarArquivoSolicitacao(solicitacaoConfirmacao.Buffer, solicitacaoConfirmacao.ArquivoSolicitacao, solicitacaoConfirmacao.ArquivoResposta, solicitacaoConfirmacao.ArquivoStatus)

                'Para mimizar o problema de transacao
                'removida com uma quando a confirmacao da cancelada. Nao confirmar nao 
                'existe solucao pois pode ter sido autorizada, porem nao tenha sido paga.

                ' confirmando a cancelada....
                If transacoesAprovadas(transacoesAprovadas.Count - 1).Header = "CNC" Then

                    ' Looks for the original transaction on the same network whose NSU starts with
                    ' the NSU the cancellation refers to. The first match in collection order
                    ' wins.
                    Dim indice As Integer = Me.IndiceTransacao(transacoesAprovadas.Item(transacoesAprovadas.Count - 1).Rede, transacoesAprovadas.Item(transacoesAprovadas.Count - 1).NSUTransacaoCancelada)

                    If indice < 0 Then
                        ' When the cancelled original is not found, this returns before the
                        ' pending flag is cleared and before the response file is deleted, leaving
                        ' the state as it was.
                        Return
                    Else
                        ' remover as duas tranasacoes CNC
                        Me.transacoesAprovadas.Remover(transacoesAprovadas.Count - 1)
                        ' The cancellation record is removed before the original. When the
                        ' original sits before the last item, which is the usual case, removing
                        ' the last one first leaves its index unchanged.
                        Me.transacoesAprovadas.Remover(indice)
                    End If

                End If

                _transacaoNaoConfirmada = False
                ApagarArquivo(solicitacaoConfirmacao.ArquivoResposta)

                If transacoesAprovadas.Count = 0 Then
                    ' The files on disk are cleared only once the collection is empty, so any
                    ' remaining approvals stay recoverable.
                    ApagarXmlTEF()
                End If
            Catch ex As TEFExceptionTD
                Throw ex
            Catch ex As Exception
                Throw New TEFExceptionTD(ex.Message, ex.InnerException)
            End Try
        End Sub

        ''' <summary>
        ''' Same flow as ConfirmarTransacao, except that a Nothing request is not checked for.
        ''' </summary>
        Public Sub ConfirmarTransacaoCancelamento(ByVal solicitacaoConfirmacao As SolicitacaoConfirmacaoTD)
            Try
                EnviarArquivoSolicitacao(solicitacaoConfirmacao.Buffer, solicitacaoConfirmacao.ArquivoSolicitacao, solicitacaoConfirmacao.ArquivoResposta, solicitacaoConfirmacao.ArquivoStatus)

                'Para mimizar o problema de transacao
                'removida com uma quando a confirmacao da cancelada. Nao confirmar nao 
                'existe solucao pois pode ter sido autorizada, porem nao tenha sido paga.

                ' confirmando a cancelada....

                If transacoesAprovadas(transacoesAprovadas.Count - 1).Header = "CNC" Then

                    ' Unlike ConfirmarTransacao, this throws when no match exists instead of
                    ' returning.
                    Dim indice As Integer = Me.IndiceTransacao(transacoesAprovadas.Item(transacoesAprovadas.Count - 1).Rede, transacoesAprovadas.Item(transacoesAprovadas.Count - 1).NSUTransacaoCancelada)

                    If indice < 0 Then
                        ' The message quotes the network and NSU from the confirmation request,
                        ' while the lookup above used the values of the last collected
                        ' transaction.
                        Throw New TEFExceptionTD("Transação não encontrada na coleção de transações aprovadas." & vbLf & _
                         "Rede: " & solicitacaoConfirmacao.Rede & vbLf + " NSU: " & solicitacaoConfirmacao.NSU)
                    Else
                        ' remover as duas tranasacoes CNC
                        Me.transacoesAprovadas.Remover(transacoesAprovadas.Count - 1)
                        Me.transacoesAprovadas.Remover(indice)
                    End If

                End If

                _transacaoNaoConfirmada = False
                ApagarArquivo(solicitacaoConfirmacao.ArquivoResposta)

                If transacoesAprovadas.Count = 0 Then
                    ApagarXmlTEF()
                End If
            Catch ex As TEFExceptionTD
                Throw ex
            Catch ex As Exception
                Throw New TEFExceptionTD(ex.Message, ex.InnerException)
            End Try
        End Sub

        ''' <summary>
        ''' Retorna uma solicitação administrativa para ser enviada ao Gerenciador Padrão.
        ''' </summary>
        Public Function CriarSolicitacaoAdministrativa() As SolicitacaoAdministrativaTD
            Try
                Dim solicitacaoAdministrativa As New SolicitacaoAdministrativaTD
                ' Each Criar* method overwrites _identificacao, so only the most recently created
                ' request can be answered by AguardarResposta.
                _identificacao = solicitacaoAdministrativa.Identificacao

                Return solicitacaoAdministrativa
            Catch ex As Exception
                Throw New TEFExceptionTD(ex.Message, ex.InnerException)
            End Try
        End Function

        Public Function CriarSolicitacaoAtivo() As SolicitacaoAtivoTD
            Try
                Dim solicitacaoAtivo As New SolicitacaoAtivoTD
                _identificacao = solicitacaoAtivo.Identificacao

                Return solicitacaoAtivo
            Catch ex As Exception
                Throw New TEFExceptionTD(ex.Message, ex.InnerException)
            End Try
        End Function

        Public Function CriarSolicitacaoCancelamento(ByVal transacao As TransacaoTD) As SolicitacaoCancelamentoTD
            Try
                Dim solicitacaoCancelamento As New SolicitacaoCancelamentoTD(transacao)
                _identificacao = solicitacaoCancelamento.Identificacao

                Return solicitacaoCancelamento
            Catch ex As Exception
                Throw New TEFExceptionTD(ex.Message, ex.InnerException)
            End Try
        End Function

        ''' <summary>
        ''' Retorna a solicitação para operações de Cartão de Crédito ou Débito.
        ''' </summary>
        Public Function CriarSolicitacaoCartao(ByVal formaPagamento As String, ByVal valor As Decimal) As SolicitacaoCartaoTD
            ' Validation happens before the try block, so a missing payment form or a value of
            ' zero or less reaches the caller as ArgumentException rather than TEFExceptionTD.
            If Not formaPagamento Is Nothing AndAlso formaPagamento.Length > 0 Then

                If valor <= 0 Then
                    Throw New ArgumentException("O valor têm que ser maior que zero.", "valor")
                End If

                Try

                    Dim cupom As String
                    If (MireriaConfig.NFCe_Ativado) Or (MireriaConfig.SAT_Ativado) = True Then
                        ' With NFC-e or SAT active, the coupon sent is the printer's current
                        ' number plus one, except when that number is 1. For example, 41 gives
                        ' "42", while 1 stays "1". Otherwise the current number is used as it is.
                        cupom = (Integer.Parse(Printer.Cupom.NumeroCupom + IIf(Printer.Cupom.NumeroCupom = 1, 0, 1)).ToString())
                    Else
                        cupom = Printer.Cupom.NumeroCupom
                    End If

                    Dim solicitacaoCartao As SolicitacaoCartaoTD = New SolicitacaoCartaoTD(cupom, valor)
                    _identificacao = solicitacaoCartao.Identificacao
                    Me.formaPagamento = formaPagamento
                    ' The coupon stored for later linking is the one the request reports, not the
                    ' computed string above.
                    Me.numeroCupom = solicitacaoCartao.CupomVinculado
                    Me.valorFormaPagamento = valor

                    Return solicitacaoCartao
                Catch ex As Exception
                    Throw New TEFExceptionTD(ex.Message, ex.InnerException)
                End Try
            Else
                Throw New ArgumentException("A forma de pagamento deve ser informada.", "formaPagamento")
            End If
        End Function

        ''' <summary>
        ''' Retorna a solicitação para operações com Cheque.
        ''' </summary>
        Public Function CriarSolicitacaoCheque(ByVal formaPagamento As String, ByVal valor As Decimal) As SolicitacaoChequeTD
            If Not formaPagamento Is Nothing AndAlso formaPagamento.Length > 0 Then
                If valor <= 0 Then
                    Throw New ArgumentException("O valor têm que ser maior que zero.", "valor")
                End If

                Try
                    ' Cheque requests take the coupon number straight from the ECF instance, with
                    ' none of the NFC-e or SAT adjustment used for cards.
                    Dim solicitacaoCheque As New SolicitacaoChequeTD(ECF.GetInstancia.NumeroCupomFiscal, valor)
                    _identificacao = solicitacaoCheque.Identificacao
                    Me.formaPagamento = formaPagamento
                    Me.numeroCupom = solicitacaoCheque.CupomVinculado
                    Me.valorFormaPagamento = valor

                    Return solicitacaoCheque
                Catch ex As Exception
                    Throw New TEFExceptionTD(ex.Message, ex.InnerException)
                End Try
            Else
                Throw New ArgumentException("A forma de pagamento deve ser informada.", "formaPagamento")
            End If
        End Function

        ''' <summary>
        ''' Retorna uma solicitação de confirmação para ser enviada ao Gerenciador Padrão.
        ''' </summary>
        ''' <remarks>
        ''' Esta solicitação não incluí CHEQUES.
        ''' </remarks>
        Public Function CriarSolicitacaoConfirmacao() As SolicitacaoConfirmacaoTD
            ' Builds the confirmation for the last collected transaction. Its identification
            ' becomes the awaited one, although ConfirmarTransacao does not wait for a response.
            Dim solicitacaoConfirmacao As SolicitacaoConfirmacaoTD = Nothing

            Try
                solicitacaoConfirmacao = New SolicitacaoConfirmacaoTD(transacoesAprovadas(transacoesAprovadas.Count - 1))
                _identificacao = solicitacaoConfirmacao.Identificacao
            Catch ex As IndexOutOfRangeException
                ' Transação de Cheque e Administrativo não podem ser confirmadas. Retornar nulo.
            Catch ex As Exception
                Throw New TEFExceptionTD(ex.Message, ex.InnerException)
            End Try

            Return solicitacaoConfirmacao
        End Function

        Public Function CriarSolicitacaoNaoConfirmacao() As SolicitacaoNaoConfirmacaoTD
            Try
                ' Works on the last collected transaction, the same one NaoConfirmarTransacao
                ' removes after sending.
                Dim solicitacaoNaoConfirmacao As New SolicitacaoNaoConfirmacaoTD(transacoesAprovadas(transacoesAprovadas.Count - 1))
                _identificacao = solicitacaoNaoConfirmacao.Identificacao
                Return solicitacaoNaoConfirmacao
            Catch ex As Exception
                Throw New TEFExceptionTD(ex.Message, ex.InnerException)
            End Try
        End Function

        ''' <summary>
        ''' Overload for a transaction the caller chooses. It only builds the request and leaves the
        ''' collection alone.
        ''' </summary>
        Public Function CriarSolicitacaoNaoConfirmacao(ByVal transacao As TransacaoTD) As SolicitacaoNaoConfirmacaoTD
            Try
                Dim solicitacaoNaoConfirmacao As New SolicitacaoNaoConfirmacaoTD(transacao)
                _identificacao = solicitacaoNaoConfirmacao.Identificacao
                Return solicitacaoNaoConfirmacao
            Catch ex As Exception
                Throw New TEFExceptionTD(ex.Message, ex.InnerException)
            End Try
        End Function

        Private Sub EnviarArquivoSolicitacao(ByVal buffer As ArrayList, ByVal arquivoSolicitacao As String, ByVal arquivoResposta As String, ByVal arquivoStatus As String)
            ' Joins the request lines into a single string before they are written.
            EnviarArquivoSolicitacao(Conversoes.ArrayListToString(buffer), arquivoSolicitacao, arquivoResposta, arquivoStatus)
        End Sub

        Private Sub EnviarArquivoSolicitacao(ByVal buffer As String, ByVal arquivoSolicitacao As String, ByVal arquivoResposta As String, ByVal arquivoStatus As String)
            Try
                ' Old request, status and response files are removed first, so a leftover status
                ' or response cannot be taken as the answer to this request.
                ApagarArquivo(arquivoSolicitacao)
                ApagarArquivo(arquivoStatus)
                ApagarArquivo(arquivoResposta)

                Dim ts As TimeSpan
                ' Folder part of the request path, keeping its final backslash. For example,
                ' "C:\req\intpos.001" gives "C:\req\". A path with no backslash gives an empty
                ' prefix, so the temporary file goes in the current directory.
                Dim path As String = arquivoSolicitacao.Substring(0, arquivoSolicitacao.LastIndexOf("\") + 1)
                Dim swSolicitacao As New StreamWriter(path + "intpos.tmp")
                swSolicitacao.Write(buffer)
                swSolicitacao.Flush()
                swSolicitacao.Close()
                ' The content is written to a temporary name and then renamed, so the request file
                ' appears with its full content at once.
                File.Move(path + "intpos.tmp", arquivoSolicitacao)

                Thread.Sleep(0)

                Dim horaAnterior As DateTime = DateTime.Now

                Do
                    Thread.Sleep(0)

                    If File.Exists(arquivoStatus) Then
                        ' The status file shows the manager picked up the request. It is deleted
                        ' here so the next request waits for a fresh one.
                        ApagarArquivo(arquivoStatus)
                        Return
                    End If

                    ts = DateTime.Now - horaAnterior
                Loop While ts.Seconds <= TIMEOUT_RESPOSTA

                ' Raised when no status file appears within the poll window. GerenciadorAtivo
                ' turns this into False, and CancelarTransacao rethrows it unchanged.
                Throw New TEFGerenciadorInativoException("O Gerenciador Padrão não está ativo")
            Catch ex As TEFExceptionTD
                Throw ex
            Catch ex As Exception
                Throw New TEFExceptionTD(ex.Message, ex.InnerException)
            End Try
        End Sub

        ''' <summary>
        ''' Envia uma solicitação para o diretório de requisições do Gerenciador Padrão.
        ''' </summary>
        ''' <param name="solicitacao"></param>
        Public Function EnviarSolicitacao(ByVal solicitacao As SolicitacaoAdministrativaTD) As TransacaoTD
            Return EnviarSolicitacao(solicitacao.Buffer)
        End Function

        Public Function EnviarSolicitacao(ByVal solicitacao As SolicitacaoCartaoTD) As TransacaoTD
            Return EnviarSolicitacao(solicitacao.Buffer)
        End Function

        Public Function EnviarSolicitacao(ByVal solicitacao As SolicitacaoChequeTD) As TransacaoTD
            Return EnviarSolicitacao(solicitacao.Buffer)
        End Function

        ''' <remarks>
        ''' Toda transação cancelada via solicitação de cancelamento deve gerar automaticamente um cupom de NÃO-CONFIRMAÇÃO, 
        ''' para o cancelamento não se tornar  definitivo. Após o envio da solicitação de cancelamento ao 
        ''' Gerenciador Padrão  e recebimento da resposta de transação aprovada, deve ser impresso somente 
        ''' a  resposta da transação com as informações de NSU," Banco," Rede, etc.
        ''' 
        ''' Após a exibição destas informações o POS automaticamente deverá gerar um cupom de NÃO-CONFIRMAÇÃO. 
        ''' Toda informação do cancelamento que foi confirmada deve ser comparada com as informações contidas na 
        ''' Não-Confirmação para a identificação da transação negada.
        ''' 
        ''' Após a impressão da não-confirmação,  a aplicação POS deverá remover a transação do arquivo de 
        ''' transações presentes, para não fechar a soma das transações pendentes de confirmação.
        ''' </remarks>
        Public Function EnviarSolicitacao(ByVal solicitacao As SolicitacaoCancelamentoTD) As TransacaoTD
            Return EnviarSolicitacao(solicitacao.Buffer)
        End Function

        Private Function EnviarSolicitacao(ByVal bufferSolicitacao As ArrayList) As TransacaoTD
            ' The request goes in the request folder, while both the response and the status file
            ' are expected in the response folder.
            Dim caminhoSolicitacao As String = PathSolicitacao & "\" & ArquivoSolicitacao
            Dim caminhoResposta As String = PathResposta & "\" & ArquivoResposta
            Dim caminhoStatus As String = PathResposta & "\" & ArquivoStatus
            EnviarArquivoSolicitacao(bufferSolicitacao, caminhoSolicitacao, caminhoResposta, caminhoStatus)
            Return AguardarResposta(caminhoSolicitacao, caminhoResposta, caminhoStatus)
        End Function

        Public Function GerenciadorAtivo() As Boolean
            ' Uses a new request object and so leaves _identificacao unchanged. Only the status
            ' handshake is tested; no response is awaited.
            Return GerenciadorAtivo(New SolicitacaoAtivoTD)
        End Function

        Public Function GerenciadorAtivo(ByVal solicitacao As SolicitacaoAtivoTD) As Boolean
            Dim caminhoSolicitacao As String = PathSolicitacao & "\" & ArquivoSolicitacao
            Dim caminhoResposta As String = PathResposta & "\" & ArquivoResposta
            Dim caminhoStatus As String = PathResposta & "\" & ArquivoStatus

            Try
                EnviarArquivoSolicitacao(solicitacao.Buffer, caminhoSolicitacao, caminhoResposta, caminhoStatus)
            Catch ex As TEFGerenciadorInativoException
                Return False
            Catch ex As Exception
                Throw ex
            End Try

            Return True
        End Function

        ''' <summary>
        ''' Writes the state that the deserialization constructor reads back. The "timeoutResposta"
        ''' entry holds the constant and is not read back.
        ''' </summary>
        Public Sub GetObjectData(ByVal info As SerializationInfo, ByVal context As StreamingContext) Implements ISerializable.GetObjectData
            info.AddValue("pathSolicitacao", PathSolicitacao, PathSolicitacao.GetType())
            info.AddValue("pathResposta", PathResposta, PathResposta.GetType())
            info.AddValue("arquivoStatus", ArquivoStatus, ArquivoStatus.GetType())
            info.AddValue("arquivoSolicitacao", _arquivoSolicitacao, ArquivoSolicitacao.GetType())
            info.AddValue("arquivoResposta", _arquivoResposta, ArquivoResposta.GetType())
            info.AddValue("timeoutResposta", TIMEOUT_RESPOSTA)
            info.AddValue("identificacao", _identificacao)
            info.AddValue("linhasPorImpressao", _linhasPorImpressao)
            info.AddValue("vias", Vias)
            info.AddValue("corteParcialEntreComprovantes", CorteParcialEntreComprovantes)
            info.AddValue("timeoutEntreComprovantes", TimeoutEntreComprovantes)
            info.AddValue("linhasEntreComprovantes", LinhasEntreComprovantes)
            info.AddValue("transacoesAprovadas", transacoesAprovadas, transacoesAprovadas.GetType())
            info.AddValue("encoding", Encoding, Encoding.GetType())
            info.AddValue("transacaoNaoConfirmada", TransacaoNaoConfirmada)
            info.AddValue("formaPagamento", formaPagamento, formaPagamento.GetType())
            info.AddValue("numeroCupom", numeroCupom)
            info.AddValue("valorFormaPagamento", valorFormaPagamento)
            info.AddValue("geraLogTransacoes", GeraLogTransacoes)
        End Sub

        ''' <summary>
        ''' Imprime as transações TEF, usando ou não o modo Interativo.
        ''' </summary>
        Public Sub Imprimir(ByRef transacoes As List(Of TransacaoTD), ByVal gerencial As Boolean)
            ' Interactive mode prints through ImprimirInterativo, and any other mode prints
            ' through the list ImprimirModulado.
            If MireriaConfig.TEF_Interativo_Ativado Then
                ImprimirInterativo(transacoes, gerencial)
            Else
                ImprimirModulado(transacoes, gerencial)
            End If
        End Sub

        ''' <summary>
        ''' Imprime apenas uma transação.
        ''' </summary>
        Public Sub Imprimir(ByRef transacao As TransacaoTD, ByVal gerencial As Boolean)
            ImprimirModulado(transacao, gerencial)
        End Sub

        ''' <summary>
        ''' Opens the report the receipts are printed into. A gerencial report first cancels any
        ''' fiscal coupon still open. A linked report takes its payment form and coupon from the
        ''' first transaction and its value from the sum over all of them. An empty list makes the
        ''' index access fail.
        ''' </summary>
        Private Sub AbrirDocumentoTEF(ByVal transacoes As List(Of TransacaoTD), ByVal gerencial As Boolean)
            If gerencial Then
                If Printer.Cupom.VerificarStatusCupomFiscalAberto Then
                    Printer.Cupom.CancelarCupom(False)
                End If

                Printer.TimeOutGerencial = TimeoutGerencial
                Printer.Cupom.AbrirGerencial()
            Else
                Dim valor As Decimal = transacoes.Select(Function(item) item.ValorFormaPagamento).Sum()
                Printer.Cupom.AbrirVinculado(transacoes(0).FormaPagamento, valor, transacoes(0).NumeroCupom)
            End If
        End Sub

        Private Sub ImprimirInterativo(ByVal transacoes As List(Of TransacaoTD), ByVal gerencial As Boolean)
            Dim frmImpressao As New frmImpressaoTEF
            Dim qt_linhas As Integer
            ' Only the first transaction's customer and store line counts are checked. When both
            ' are zero, nothing is opened or printed.
            qt_linhas = transacoes(0).LinhasComprovante.Count
            qt_linhas = qt_linhas + transacoes(0).LinhasComprovanteEstabelecimento.Count
            If qt_linhas = 0 Then Exit Sub
            Dim tipodoc As TipoRelatorio

            Try
                AbrirDocumentoTEF(transacoes, gerencial)
                tipodoc = If(gerencial, TipoRelatorio.Gerencial, TipoRelatorio.Vinculado)

                For Each transacao As TransacaoTD In transacoes
                    frmImpressao.lblMensagem.Text = transacao.TextoOperador
                    frmImpressao.Show()
                    Application.DoEvents()

                    'Imprime Via Cliente
                    Dim index As Integer = 0

                    While index < transacao.LinhasComprovante.Count
                        Dim buffer As String

                        If index + LinhasPorImpressao > transacao.LinhasComprovante.Count Then
                            Dim tamanho As Integer = transacao.LinhasComprovante.Count - index
                            buffer = Conversoes.ArrayListToString(transacao.LinhasComprovante.GetRange(index, tamanho))
                        Else
                            buffer = Conversoes.ArrayListToString(transacao.LinhasComprovante.GetRange(index, LinhasPorImpressao))
                        End If

                        If Not String.IsNullOrEmpty(buffer) Then
                            Printer.Cupom.ImprimirLinhaRelatorio(buffer, False, tipodoc, FonteECF.TipoFonte.Padrao)
                        End If

                        index += LinhasPorImpressao
                    End While

                    'Imprime Via Estabelecimento
                    If transacao.LinhasComprovanteEstabelecimento.Count > 0 Then
                        Printer.Cupom.AvancarPapel(4, tipodoc)

                        ' The paper is cut only when both the setting and the printer allow it;
                        ' otherwise the code pauses for TimeoutEntreComprovantes seconds, so 3
                        ' gives a wait of 3000 ms.
                        If CorteParcialEntreComprovantes AndAlso ECF.GetInstancia.SuportaCortePapel Then
                            Printer.Cupom.AcionarGilhotina()
                        Else
                            Thread.Sleep(CInt(TimeoutEntreComprovantes * 1000))
                        End If
                    End If

                    index = 0
                    While index < transacao.LinhasComprovanteEstabelecimento.Count

                        Dim buffer As String
                        If index + LinhasPorImpressao > transacao.LinhasComprovanteEstabelecimento.Count Then
                            Dim tamanho As Integer = transacao.LinhasComprovanteEstabelecimento.Count - index
                            buffer = Conversoes.ArrayListToString(transacao.LinhasComprovanteEstabelecimento.GetRange(index, tamanho))
                        Else
                            buffer = Conversoes.ArrayListToString(transacao.LinhasComprovanteEstabelecimento.GetRange(index, LinhasPorImpressao))
                        End If

                        If Not String.IsNullOrEmpty(buffer) Then
                            Printer.Cupom.ImprimirLinhaRelatorio(buffer, False, tipodoc, FonteECF.TipoFonte.Padrao)
                        End If

                        index += LinhasPorImpressao
                    End While

                    ' Transactions after the first are separated by a paper advance and a cut, but
                    ' only on printers that can cut; no separator follows the last one.
                    If Not transacoes.Last().Equals(transacao) Then
                        If ECF.GetInstancia.SuportaCortePapel Then
                            Printer.Cupom.AvancarPapel(4, tipodoc)
                            Printer.Cupom.AcionarGilhotina()
                        End If
                    End If
                Next

                Printer.Cupom.FecharRelatorio(tipodoc)

                frmImpressao.Dispose()
                Application.DoEvents()
            Catch ex As Exception
                ' The progress form is disposed on both the success and the error path before the
                ' exception is rethrown.
                frmImpressao.Dispose()
                Application.DoEvents()
                Throw New TEFExceptionTD("Erro na impressão do comprovante TEF", ex.InnerException)
            End Try
        End Sub

        ''' <summary>
        ''' Prints one transaction into a new gerencial or linked report. Unlike AbrirDocumentoTEF,
        ''' the gerencial branch does not cancel an open fiscal coupon first.
        ''' </summary>
        Public Sub ImprimirModulado(ByRef transacao As TransacaoTD, ByVal gerencial As Boolean)

            Try
                If gerencial Then
                    Printer.TimeOutGerencial = TimeoutGerencial
                    Printer.Cupom.AbrirGerencial()
                Else
                    Printer.Cupom.AbrirVinculado(transacao.FormaPagamento, transacao.ValorFormaPagamento, transacao.NumeroCupom)
                End If

                Dim tipoDeDoc As TipoRelatorio = CType(IIf(gerencial, TipoRelatorio.Gerencial, TipoRelatorio.Vinculado), TipoRelatorio)
                Dim quantidadeVias As Integer = 0
                ' In Diferenciada mode the plain receipt lines are printed once per configured
                ' copy, with a separator only between copies. For 2 copies that is print,
                ' separate, print. The same lines are then recorded as both the customer and the
                ' store copy.
                If MireriaConfig.TEF_TipoVia = Global.Mireria.Configuracao.Fiscal.Tipos.TEF.TipoViaTEF.Diferenciada Then

                    'Via Cliente
                    For i As Integer = 1 To (MireriaConfig.TEF_QTD_VIAS)
                        If transacao.LinhasComprovante.Count > 0 Then
                            ImprimirBuffer(transacao.LinhasComprovante, gerencial, transacao.Header)
                            If i < MireriaConfig.TEF_QTD_VIAS Then
                                SepararComprovantes(CType(IIf(gerencial, TipoRelatorio.Gerencial, TipoRelatorio.Vinculado), TipoRelatorio))
                            End If
                        End If
                    Next
                    'Via Estb/Cli
                    transacao.ViaClienteImpressa.AddRange(transacao.LinhasComprovante)
                    transacao.ViaEstabelecimentoImpressa.AddRange(transacao.LinhasComprovante)
                Else
                    ' Otherwise a card transaction with a positive reduced-coupon size prints the
                    ' reduced coupon as the customer copy. Any other transaction prints through
                    ' Condicao_712. In every case a separator follows, and then Condicao_714
                    ' prints the store copy.
                    If transacao.Header = TRANSACAO_CARTAO Then
                        If GetVerificarRegistro(transacao.TamanhoCupomReduzido) Then
                            ImprimirBuffer(transacao.CupomReduzido, gerencial, transacao.Header)
                            transacao.ViaClienteImpressa.AddRange(transacao.CupomReduzido)
                            SepararComprovantes(CType(IIf(gerencial, TipoRelatorio.Gerencial, TipoRelatorio.Vinculado), TipoRelatorio))
                        Else
                            Condicao_712(transacao, gerencial)
                            SepararComprovantes(CType(IIf(gerencial, TipoRelatorio.Gerencial, TipoRelatorio.Vinculado), TipoRelatorio))
                        End If
                    Else
                        Condicao_712(transacao, gerencial)
                        SepararComprovantes(CType(IIf(gerencial, TipoRelatorio.Gerencial, TipoRelatorio.Vinculado), TipoRelatorio))
                    End If

                    Condicao_714(transacao, gerencial)
                End If
                ' Not applies before Or here, so the report is left open only when NFC-e is on,
                ' SAT is off and the transaction is a card one.
                If Not MireriaConfig.NFCe_Ativado Or MireriaConfig.SAT_Ativado Or transacao.Header <> TRANSACAO_CARTAO Then
                    Printer.Cupom.FecharRelatorio(tipoDeDoc)
                End If

            Catch ex As Exception
                LogException.Main(ex, "", True)
                Throw New TEFExceptionTD("Erro na impressão do comprovante TEF", ex.InnerException)
            End Try
        End Sub

        Public Sub ImprimirModulado(ByRef transacoes As List(Of TransacaoTD), ByVal gerencial As Boolean)
            Dim frmImpressao As New frmImpressaoTEF

            Try

                ' With NFC-e active no gerencial or linked report is opened here, and none is
                ' closed at the end.
                If MireriaConfig.NFCe_Ativado = False Then
                    If gerencial Then
                        If Printer.Cupom.VerificarStatusCupomFiscalAberto Then
                            Printer.Cupom.CancelarCupom(False)
                        End If
                        Printer.TimeOutGerencial = TimeoutGerencial
                        Printer.Cupom.AbrirGerencial()
                    Else
                        Dim valor = 0D
                        transacoes.ForEach(Sub(data)
                                               ' The linked value is each transaction's value less
                                               ' its immediate discount divided by 100. For
                                               ' example, a value of 50.00 with a discount field of
                                               ' "250" adds 47.50. An empty discount field counts
                                               ' as zero.
                                               Dim desconto = CDec(IIf(String.IsNullOrEmpty(data.DescontoImediato), 0, data.DescontoImediato))
                                               valor += data.Valor - IIf(desconto > 0, desconto / 100, 0)
                                           End Sub)
                        ' Uses the payment form from the last card or cheque request made on this
                        ' instance, and the first transaction's coupon number.
                        Printer.Cupom.AbrirVinculado(formaPagamento, valor, transacoes.Item(0).NumeroCupom)
                    End If
                End If


                Dim tipoDeDoc = CType(IIf(gerencial, TipoRelatorio.Gerencial, TipoRelatorio.Vinculado), TipoRelatorio)
                For Each transacao As TransacaoTD In transacoes
                    frmImpressao.lblMensagem.Text = transacao.TextoOperador
                    frmImpressao.Show()
                    Application.DoEvents()
                    Dim tipoDeComprovante As TipoRelatorio = CType(IIf(gerencial, TipoRelatorio.Gerencial, TipoRelatorio.Vinculado), TipoRelatorio)

                    ' Same per-copy and per-transaction logic as the single-transaction version,
                    ' run for each transaction in turn.
                    If MireriaConfig.TEF_TipoVia = Global.Mireria.Configuracao.Fiscal.Tipos.TEF.TipoViaTEF.Diferenciada Then

                        'Via Cliente
                        For i As Integer = 1 To (MireriaConfig.TEF_QTD_VIAS)
                            If transacao.LinhasComprovante.Count > 0 Then
                                ImprimirBuffer(transacao.LinhasComprovante, gerencial, transacao.Header)
                                If i < MireriaConfig.TEF_QTD_VIAS Then
                                    SepararComprovantes(CType(IIf(gerencial, TipoRelatorio.Gerencial, TipoRelatorio.Vinculado), TipoRelatorio))
                                End If
                            End If
                        Next

                        'Via Estb/Cli
                        transacao.ViaClienteImpressa.AddRange(transacao.LinhasComprovante)
                        transacao.ViaEstabelecimentoImpressa.AddRange(transacao.LinhasComprovante)
                    Else
                        If transacao.Header = TRANSACAO_CARTAO Then
                            ' Any nonzero reduced-coupon size counts here (an empty field is none), while the
                            ' single-transaction version requires a value above zero.
                            If Val(transacao.TamanhoCupomReduzido) <> 0 Then
                                ImprimirBuffer(transacao.CupomReduzido, gerencial, transacao.Header)
                                transacao.ViaClienteImpressa.AddRange(transacao.CupomReduzido)
                                SepararComprovantes(CType(IIf(gerencial, TipoRelatorio.Gerencial, TipoRelatorio.Vinculado), TipoRelatorio))
                            Else
                                Condicao_712(transacao, gerencial)
                                SepararComprovantes(CType(IIf(gerencial, TipoRelatorio.Gerencial, TipoRelatorio.Vinculado), TipoRelatorio))
                            End If
                        Else
                            Condicao_712(transacao, gerencial)
                            SepararComprovantes(CType(IIf(gerencial, TipoRelatorio.Gerencial, TipoRelatorio.Vinculado), TipoRelatorio))
                        End If

                        Condicao_714(transacao, gerencial)

                        ' Outside Diferenciada mode, transactions are separated only when the
                        ' printer can cut; in Diferenciada mode no extra separator is added
                        ' between transactions.
                        If Not transacoes.Last().Equals(transacao) Then
                            If ECF.GetInstancia.SuportaCortePapel Then
                                SepararComprovantes(CType(IIf(gerencial, TipoRelatorio.Gerencial, TipoRelatorio.Vinculado), TipoRelatorio))
                            End If
                        End If
                    End If
                Next
                If MireriaConfig.NFCe_Ativado = False Then
                    Printer.Cupom.FecharRelatorio(tipoDeDoc)
                End If

                frmImpressao.Dispose()
                Application.DoEvents()
            Catch ex As Exception
                frmImpressao.Dispose()
                Application.DoEvents()
                Throw New TEFExceptionTD("Erro na impressão do comprovante TEF", ex.InnerException)
            End Try
        End Sub

        ''' <summary>
        ''' True only for a positive size. Any other value falls through to the default False of a
        ''' Boolean function.
        ''' </summary>
        Private Function GetVerificarRegistro(ByVal campo As Integer) As Boolean

            If campo > 0 Then Return True

        End Function

        Private Sub Condicao_712(ByVal transacao As TransacaoTD, ByVal gerencial As Boolean)
            ' With a customer copy (712), it is printed. Otherwise the plain
            ' receipt lines are printed and recorded as the store copy.
            If GetVerificarRegistro(transacao.TamanhoViaCliente) Then
                ImprimirBuffer(transacao.ViaCliente, gerencial, transacao.Header)
                transacao.ViaClienteImpressa.Clear()
                transacao.ViaClienteImpressa.AddRange(transacao.ViaCliente)
            Else
                ImprimirBuffer(transacao.LinhasComprovante, gerencial, transacao.Header)
                transacao.ViaEstabelecimentoImpressa.Clear()
                transacao.ViaEstabelecimentoImpressa.AddRange(transacao.LinhasComprovante)
            End If
        End Sub

        ''' <summary>
        ''' Store copy: the dedicated store lines are printed when their size is positive; otherwise
        ''' the plain receipt lines are printed. Either way, the printed lines replace the recorded
        ''' store copy.
        ''' </summary>
        Private Sub Condicao_714(ByVal transacao As TransacaoTD, ByVal gerencial As Boolean)
            If GetVerificarRegistro(transacao.TamanhoViaEstabelecimento) Then
                ImprimirBuffer(transacao.ViaEstabelecimento, gerencial, transacao.Header)
                transacao.ViaEstabelecimentoImpressa.Clear()
                transacao.ViaEstabelecimentoImpressa.AddRange(transacao.ViaEstabelecimento)
            Else
                ImprimirBuffer(transacao.LinhasComprovante, gerencial, transacao.Header)
                transacao.ViaEstabelecimentoImpressa.Clear()
                transacao.ViaEstabelecimentoImpressa.AddRange(transacao.LinhasComprovante)
            End If
        End Sub

        ''' <summary>
        ''' Sends the buffer to the printer in blocks of LinhasPorImpressao lines, with a shorter
        ''' final block. The header argument is not used in choosing how to print.
        ''' </summary>
        Private Sub ImprimirBuffer(ByVal buffer As ArrayList, ByVal gerencial As Boolean, ByVal strHeader As String)
            For i As Integer = 0 To buffer.Count - 1 Step LinhasPorImpressao
                Dim strBuffer As String

                If i + LinhasPorImpressao > buffer.Count Then
                    Dim tamanho As Integer = buffer.Count - i
                    strBuffer = Conversoes.ArrayListToString(buffer.GetRange(i, tamanho))
                Else
                    strBuffer = Conversoes.ArrayListToString(buffer.GetRange(i, LinhasPorImpressao))
                End If
                Printer.Cupom.ImprimirLinhaRelatorio(strBuffer, False, CType(IIf(gerencial, TipoRelatorio.Gerencial, TipoRelatorio.Vinculado), TipoRelatorio), FonteECF.TipoFonte.Padrao)
            Next
        End Sub

        ''' <summary>
        ''' Imprime o comprovante da TEF Diferenciada
        ''' </summary>
        ''' <param name="tipodoc"></param>
        Private Sub SepararComprovantes(ByVal tipodoc As TipoRelatorio)
            ' The paper always advances 4 lines; the guillotine fires only when the ECF reports
            ' that it supports paper cutting.
            If ECF.GetInstancia.SuportaCortePapel Then
                Printer.Cupom.AvancarPapel(4, tipodoc)
                Printer.Cupom.AcionarGilhotina()
            Else
                Printer.Cupom.AvancarPapel(4, tipodoc)
            End If
        End Sub

        ''' <summary>
        ''' Returns the first index whose network matches exactly and whose NSU starts with the
        ''' given value, or -1 when none does.
        ''' </summary>
        Private Function IndiceTransacao(ByVal rede As String, ByVal nsu As String) As Integer
            For i As Integer = 0 To (transacoesAprovadas.Count - 1)
                If transacoesAprovadas(i).Rede = rede AndAlso transacoesAprovadas(i).NSU.StartsWith(nsu) Then
                    Return i
                End If
            Next

            Return -1
        End Function

        Private Function MontarMensagemNaoConfirmacao(ByVal transacao As TransacaoTD) As String
            Dim sb As New StringBuilder(200)

            ' Builds the operator message from the network, NSU and value, leaving out an empty
            ' network or NSU and a value that is not positive. For example, network "X", NSU "123"
            ' and value 10.5 give four lines after the title.
            sb.Append("Cancelada a Transação:" & vbLf)
            If transacao.Rede <> "" Then
                sb.Append(vbLf & "Rede: ")
                sb.Append(transacao.Rede)
            End If
            If transacao.NSU <> "" Then
                sb.Append(vbLf & "NSU:  ")
                sb.Append(transacao.NSU)
            End If

            ' The value is parsed from its string form, so it must be a valid decimal text in the
            ' current culture.
            Dim valor As Decimal = Decimal.Parse(transacao.Valor)
            If valor > 0 Then
                sb.Append(vbLf & "Valor: ")
                sb.Append(valor)
            End If

            Return sb.ToString()
        End Function

        ''' <remarks>
        ''' Sempre que o serviço que utiliza do item de confirmação de transação, é necessário que todas 
        ''' as entradas pai-filho para a transação nas fiscais seja reconhecida como item cancelado não 
        ''' apresentando a linha com itens. Trocar a quantidade pelo caractere "C". Para a loja 
        ''' identificar que o item foi cancelado por transação negada com TEF.
        ''' </remarks>
        Public Function NaoConfirmarTransacao(ByVal solicitacaoNaoConfirmacao As SolicitacaoNaoConfirmacaoTD) As String
            ' Sends the non-confirmation and drops the last collected transaction without waiting
            ' for a response file. The message is built before removal because it describes that
            ' same transaction.
            Try
                EnviarArquivoSolicitacao(solicitacaoNaoConfirmacao.Buffer, solicitacaoNaoConfirmacao.ArquivoSolicitacao, solicitacaoNaoConfirmacao.ArquivoResposta, solicitacaoNaoConfirmacao.ArquivoStatus)
                Dim mensagem As String = Nothing

                mensagem = Me.MontarMensagemNaoConfirmacao(transacoesAprovadas(transacoesAprovadas.Count - 1))

                transacoesAprovadas.Remover(transacoesAprovadas.Count - 1)
                _transacaoNaoConfirmada = False

                ApagarArquivo(solicitacaoNaoConfirmacao.ArquivoResposta)


                Return mensagem

            Catch ex As TEFExceptionTD
                Throw ex
            Catch ex As Exception
                Throw New TEFExceptionTD(ex.Message, ex.InnerException)
            End Try

        End Function

        Private Sub RemoverTransacaoColecao(ByVal indice As Integer)
            transacoesAprovadas.Remover(transacoesAprovadas.Count - 1)
        End Sub

        ''' <summary>
        ''' Appends one Transacao element per approved response to TransacoesTEF.xml in the
        ''' executable folder, creating a &lt;TEF&gt; root when the file is missing. It then
        ''' binary-serializes this whole instance to InstanciaTEF.xml, so the saved state includes
        ''' the transaction just collected.
        ''' </summary>
        Public Sub SalvarTransacaoXml(ByVal arquivoResposta As String)
            Dim document As New XmlDocument

            If Not File.Exists(System.IO.Path.Combine(Informacoes.PastaExecutavel(), "TransacoesTEF.xml")) Then
                document.LoadXml("<TEF></TEF>")
            Else
                document.Load(System.IO.Path.Combine(Informacoes.PastaExecutavel(), "TransacoesTEF.xml"))
            End If

            Dim element As XmlElement = document.CreateElement("Transacao")
            document.DocumentElement.AppendChild(element)
            Dim node As XmlNode = document.DocumentElement.LastChild
            Dim sr As StreamReader = New StreamReader(arquivoResposta, Encoding)

            Dim line As String = ""

            line = sr.ReadLine()

            While Not line Is Nothing
                Dim index As Integer = line.IndexOf("=") + 1
                ' Each line becomes an element named "c" plus its first 7 characters, because XML
                ' element names cannot start with a digit; for example, key "001-000" becomes
                ' "c001-000". The value is the trimmed text after the first "=". A line shorter
                ' than 7 characters makes Substring throw.
                Dim header As String = "c" & line.Substring(0, 7)
                Dim value As String = line.Substring(index).Trim()
                Dim subElement As XmlElement = document.CreateElement(header)
                subElement.InnerText = value
                node.AppendChild(subElement)
                line = sr.ReadLine()
            End While

            sr.Close()

            ' The log file is written indented through an XmlTextWriter opened with a null
            ' encoding.
            Dim xw As XmlTextWriter = New XmlTextWriter(System.IO.Path.Combine(Informacoes.PastaExecutavel(), "TransacoesTEF.xml"), Nothing)
            xw.Formatting = Formatting.Indented
            document.Save(xw)
            xw.Flush()
            xw.Close()

            Dim stream As Stream = Nothing

            Try
                Dim formatter As IFormatter = New Runtime.Serialization.Formatters.Binary.BinaryFormatter()
                ' The binary serializer goes through GetObjectData, and FileMode.Create replaces
                ' any earlier snapshot.
                stream = New FileStream(System.IO.Path.Combine(Informacoes.PastaExecutavel(), "InstanciaTEF.xml"), FileMode.Create, FileAccess.Write, FileShare.Read)
                formatter.Serialize(stream, Me)
            Finally
                If Not stream Is Nothing Then
                    stream.Close()
                End If
            End Try
        End Sub

        ''' <summary>
        ''' Blocks or restores user input through the Win32 call, except under an attached debugger
        ''' or with NFC-e active, when it does nothing.
        ''' </summary>
        Public Sub TravarTeclado(ByVal flag As Boolean)
            '' Condição no intuito de manter a função TravarTeclado, na assinatura habilitar o Teclado
            If Debugger.IsAttached Then
                Return
            End If

            If MireriaConfig.NFCe_Ativado Then
                Return
            End If

            BlockInput(flag)
        End Sub

        ''' <summary>
        ''' Replaces the contents of the collection with the given list. Unlike
        ''' AdicionarTransacaoColecao, the items are added as they are, not cloned, so later changes
        ''' to them show up in the collection.
        ''' </summary>
        Public Sub SalvarSerializacao(transacoes As List(Of TransacaoTD))

            Me.transacoesAprovadas.Clear()

            For Each transacao As TransacaoTD In transacoes
                Me.transacoesAprovadas.Adicionar(transacao)
            Next

        End Sub

#End Region

    End Class

End Namespace
