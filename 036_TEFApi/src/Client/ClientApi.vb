Imports System.IO
Imports System.Text
Imports System.Threading
Imports Mireria.DataManager.ModeloTEF
Imports PrintManager
Imports TEFApi.Client.Configuracao
Imports TEFApi.Client.Operacoes
Imports TEFApi.Util.Backup

Namespace Client
    ''' <summary>
    ''' TEF discado: each operation is written as intpos.001 (lines "NNN-NNN = value") into the
    ''' request folder for the payment manager program; the manager acknowledges it with intpos.sts
    ''' and answers with intpos.001 in the response folder, under the same identification (001-000).
    ''' Confirmations (CNF/NCN) get only the acknowledgement.
    ''' </summary>
    Public Class ClientApi
        Implements ITEF

        Private Const ARQUIVO_OPERACAO As String = "intpos.001"
        Private Const ARQUIVO_STATUS As String = "intpos.sts"
        Private Const ARQUIVO_TEMPORARIO As String = "intpos.tmp"

        ''' <summary>The configuration the operations read (OperacaoCRT sends the store's names from it).</summary>
        Public Shared Property Config As ClientApiConfig

        ''' <summary>How long the manager has to acknowledge a request before it counts as not running.</summary>
        Public Property TempoStatus As TimeSpan = TimeSpan.FromSeconds(7)

        Public Event RespostaCliente(intPos As Dictionary(Of String, String)) Implements ITEF.RespostaCliente
        Public Event AtualizacaoStatusOperacao(status As Dictionary(Of Integer, String)) Implements ITEF.AtualizacaoStatusOperacao

        Public Sub New(Configuracao As ClientApiConfig)
            Config = Configuracao
        End Sub

        ''' <summary>
        ''' Sends the request and waits for the acknowledgement; with mAguardarResposta, also for the
        ''' answer to this identification, which is handed back (and raised as RespostaCliente).
        ''' Throws when the manager does not acknowledge in TempoStatus.
        ''' </summary>
        Private Function Enviar(mOperacao As IOperacao, mAguardarResposta As Boolean) As Dictionary(Of String, String)
            Dim mRequisicao = mOperacao.GetIntPos()
            Dim mIdentificacao = mRequisicao("001-000")
            Dim mArquivoStatus = Path.Combine(Config.DretorioResposta, ARQUIVO_STATUS)
            Dim mArquivoResposta = Path.Combine(Config.DretorioResposta, ARQUIVO_OPERACAO)
            Dim mArquivoRequisicao = Path.Combine(Config.DretorioRequisicao, ARQUIVO_OPERACAO)
            Apagar(mArquivoStatus)
            Apagar(mArquivoResposta)

            ' Written under a temporary name and moved, so the manager never reads half a request.
            Dim mTemporario = Path.Combine(Config.DretorioRequisicao, ARQUIVO_TEMPORARIO)
            File.WriteAllLines(mTemporario, mRequisicao.Select(Function(c) $"{c.Key} = {c.Value}"), Encoding.GetEncoding("ISO-8859-1"))
            File.Move(mTemporario, mArquivoRequisicao)

            Dim mLimite = DateTime.Now + TempoStatus
            While Not Resposta(mArquivoStatus, mIdentificacao, Nothing)
                If DateTime.Now > mLimite Then
                    Apagar(mArquivoRequisicao)
                    Throw New Exception("Gerenciador Padrão não está ativo.")
                End If
                Thread.Sleep(100)
            End While
            Apagar(mArquivoStatus)
            If Not mAguardarResposta Then Return Nothing

            Dim mResposta As Dictionary(Of String, String) = Nothing
            While Not Resposta(mArquivoResposta, mIdentificacao, mResposta)
                Thread.Sleep(100)
            End While
            Apagar(mArquivoResposta)
            RaiseEvent RespostaCliente(mResposta)
            Return mResposta
        End Function

        ''' <summary>Reads a reply file when it is there, whole and for this identification; a reply for another one is dropped.</summary>
        Private Shared Function Resposta(mArquivo As String, mIdentificacao As String, ByRef mCampos As Dictionary(Of String, String)) As Boolean
            If Not File.Exists(mArquivo) Then Return False
            Try
                mCampos = New Dictionary(Of String, String)
                For Each mLinha In File.ReadAllLines(mArquivo, Encoding.GetEncoding("ISO-8859-1"))
                    Dim mIgual = mLinha.IndexOf("="c)
                    If mIgual > 0 Then mCampos(mLinha.Substring(0, mIgual).Trim()) = mLinha.Substring(mIgual + 1).Trim()
                Next
            Catch ex As IOException
                Return False
            End Try
            If Not mCampos.ContainsKey("999-999") Then Return False
            If mCampos.ContainsKey("001-000") AndAlso mCampos("001-000") = mIdentificacao Then Return True
            Apagar(mArquivo)
            Return False
        End Function

        Private Shared Sub Apagar(mArquivo As String)
            If File.Exists(mArquivo) Then File.Delete(mArquivo)
        End Sub

        ''' <summary>A sale. An approved one (status "0") is kept as pending until confirmed.</summary>
        Public Function Autorizar(ValorOperacao As Decimal, Optional DocumentoFiscalVinculado As String = "", Optional tipoOperacao As Integer = 1) As TransacaoTD Implements ITEF.Autorizar
            Dim mTransacao = New OperacaoCRT(Enviar(New OperacaoCRT(ValorOperacao, DocumentoFiscalVinculado), True)).GetTransacao()
            If mTransacao.Status = "0" Then BackupWrapper.SalvarOperacao(mTransacao)
            Return mTransacao
        End Function

        Public Function Confirmar(transacaoConfirmar As TransacaoTD) As Boolean Implements ITEF.Confirmar
            Enviar(New OperacaoCNF(transacaoConfirmar), False)
            transacaoConfirmar.Confirmada = True
            BackupWrapper.RemoverOperacao(transacaoConfirmar)
            Return True
        End Function

        Public Function NaoConfirmar(transacaoNaoConfirmar As TransacaoTD) As Boolean Implements ITEF.NaoConfirmar
            Enviar(New OperacaoNCN(transacaoNaoConfirmar), False)
            BackupWrapper.RemoverOperacao(transacaoNaoConfirmar)
            Return True
        End Function

        Public Function Cancelar(transacaoCancelar As TransacaoTD) As TransacaoTD Implements ITEF.Cancelar
            Return New OperacaoCNC(Enviar(New OperacaoCNC(transacaoCancelar), True)).GetTransacao()
        End Function

        Public Function Administrativo() As TransacaoTD Implements ITEF.Administrativo
            Return New OperacaoADM(Enviar(New OperacaoADM(), True)).GetTransacao()
        End Function

        Public Function Finalizar() As Boolean Implements ITEF.Finalizar
            Return Finalizar(GetTransacoesPendentes())
        End Function

        Public Function Finalizar(mOperacoes As List(Of TransacaoTD)) As Boolean Implements ITEF.Finalizar
            For Each mTransacao In mOperacoes.Where(Function(t) Not t.Confirmada)
                Confirmar(mTransacao)
            Next
            Return True
        End Function

        Public Function ExistemTransacoesPendentes() As Boolean Implements ITEF.ExistemTransacoesPendentes
            Return GetTransacoesPendentes().Count > 0
        End Function

        Public Function GetTransacoesPendentes() As List(Of TransacaoTD) Implements ITEF.GetTransacoesPendentes
            Return BackupWrapper.GetOperacoesPendentes()
        End Function

        ''' <summary>Whether the manager answers: an ATV request it acknowledges.</summary>
        Public Function GetAtivo() As Boolean Implements ITEF.GetAtivo
            Try
                Enviar(New OperacaoATV(), False)
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        ' The manager program has no other operations: top-ups and banking go through its own
        ' administrative menu, and tables are closed on the PG Wi-Fi terminal.
        Public Function RecargaCelular() As TransacaoTD Implements ITEF.RecargaCelular
            Return Administrativo()
        End Function

        Public Function CorrespondenteBancario() As TransacaoTD Implements ITEF.CorrespondenteBancario
            Return Administrativo()
        End Function

        Public Function SolicitarCampoPinpad(MensagemColeta As String, MensagemConfirmacao As String, TamanhoMinimo As Integer, TamanhoMaximo As Integer, ByRef Retorno As String) As Boolean Implements ITEF.SolicitarCampoPinpad
            Return False
        End Function

        Public Function SolicitarFinalizacao(ByRef mPedidoFinalizar As Mireria.DataManager.Modelo.Pedido) As Integer Implements ITEF.SolicitarFinalizacao
            Throw New NotSupportedException("O TEF discado não fecha mesas no terminal.")
        End Function

        Public Function SolicitarFinalizacao(mDispositivo As Integer, ByRef mPedidoFinalizar As Mireria.DataManager.Modelo.Pedido) As Boolean Implements ITEF.SolicitarFinalizacao
            Throw New NotSupportedException("O TEF discado não fecha mesas no terminal.")
        End Function

        Public Function ImprimirDocumento(Documento As List(Of LinhaImpressao), Cabecalho As List(Of LinhaCabecalho)) As Boolean Implements ITEF.ImprimirDocumento
            Return False
        End Function

        Public Function ImprimirDocumento(ByRef mDispositivo As Integer, Documento As List(Of LinhaImpressao), Cabecalho As List(Of LinhaCabecalho)) As Boolean Implements ITEF.ImprimirDocumento
            Return False
        End Function

        Public Function MostrarMensagemDisplay(ByRef mDispositivo As Integer, mMensagem As String) As Boolean Implements ITEF.MostrarMensagemDisplay
            Return False
        End Function

        Public Function SolicitarTeclaDisplay(mDispositivo As Integer, mMensagem As String, mTecla As Integer, mTimeoutSegundos As Integer) As Boolean Implements ITEF.SolicitarTeclaDisplay
            Return False
        End Function

        Public Function FecharConexaoServidor() As Boolean Implements ITEF.FecharConexaoServidor
            Return True
        End Function
    End Class
End Namespace
