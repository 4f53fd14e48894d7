Imports System.Runtime.InteropServices
Imports System.Text
Imports Mireria.DataManager.ModeloTEF
Imports PrintManager
Imports TEFApi.DLL.Configuracao
Imports TEFApi.Util.Backup

Namespace DLL
    ''' <summary>
    ''' SiTef through its client library (CliSiTef.dll): the library is configured once, and each
    ''' operation runs in frmInterativo, which drives IniciaFuncaoSiTefInterativo /
    ''' ContinuaFuncaoSiTefInterativo and fills the TransacaoTD from the result fields.
    ''' </summary>
    Public Class DLLApi
        Implements ITEF

        ''' <summary>SiTef function codes, handed to IniciaFuncaoSiTefInterativo as they are.</summary>
        Public Enum Operacoes
            Venda = 0
            Debito = 2
            Credito = 3
            Administrativo = 110
            Cancelamento = 200
            CorrespondenteBancario = 310
            Recarga = 314
        End Enum

        Private Const LIB_SITEF As String = "CliSiTef.dll"

        <DllImport(LIB_SITEF, EntryPoint:="ConfiguraIntSiTefInterativoEx")>
        Private Shared Function ConfiguraIntSiTefInterativoEx(pEnderecoIP As Byte(), pCodigoLoja As Byte(), pNumeroTerminal As Byte(), ConfiguraResultado As Short, pParametrosAdicionais As Byte()) As Integer
        End Function

        <DllImport(LIB_SITEF, EntryPoint:="IniciaFuncaoSiTefInterativo")>
        Private Shared Function IniciaFuncaoSiTefInterativoNativo(Funcao As Integer, pValor As Byte(), pCupomFiscal As Byte(), pDataFiscal As Byte(), pHorario As Byte(), pOperador As Byte(), pRestricoes As Byte()) As Integer
        End Function

        <DllImport(LIB_SITEF, EntryPoint:="ContinuaFuncaoSiTefInterativo")>
        Private Shared Function ContinuaFuncaoSiTefInterativoNativo(ByRef pComando As Integer, ByRef pTipoCampo As Integer, ByRef pTamMinimo As Short, ByRef pTamMaximo As Short, pBuffer As Byte(), TamBuffer As Integer, Continua As Integer) As Integer
        End Function

        <DllImport(LIB_SITEF, EntryPoint:="FinalizaFuncaoSiTefInterativo")>
        Private Shared Sub FinalizaFuncaoSiTefInterativo(Confirma As Short, pCupomFiscal As Byte(), pDataFiscal As Byte(), pHorario As Byte(), pParamAdic As Byte())
        End Sub

        <DllImport(LIB_SITEF, EntryPoint:="VerificaPresencaPinPad")>
        Private Shared Function VerificaPresencaPinPad() As Integer
        End Function

        <DllImport(LIB_SITEF, EntryPoint:="EscreveMensagemPermanentePinPad")>
        Private Shared Function EscreveMensagemPermanentePinPad(pMensagem As Byte()) As Integer
        End Function

        ''' <summary>The texts go to the library ending in NUL (the callers hand plain ASCII bytes).</summary>
        Private Shared Function Texto(mBytes As Byte()) As Byte()
            Dim mRetorno(mBytes.Length) As Byte
            Array.Copy(mBytes, mRetorno, mBytes.Length)
            Return mRetorno
        End Function

        Private Shared Function Texto(mTexto As String) As Byte()
            Return Texto(Encoding.ASCII.GetBytes(If(mTexto, String.Empty)))
        End Function

        Public Shared Function IniciaFuncaoSiTefInterativo(Funcao As Integer, pValor As Byte(), pCupomFiscal As Byte(), pDataFiscal As Byte(), pHorario As Byte(), pOperador As Byte(), pRestricoes As Byte()) As Integer
            Return IniciaFuncaoSiTefInterativoNativo(Funcao, Texto(pValor), Texto(pCupomFiscal), Texto(pDataFiscal), Texto(pHorario), Texto(pOperador), Texto(pRestricoes))
        End Function

        Public Shared Function ContinuaFuncaoSiTefInterativo(ByRef pComando As Integer, ByRef pTipoCampo As Integer, ByRef pTamMinimo As Short, ByRef pTamMaximo As Short, pBuffer As Byte(), TamBuffer As Integer, Continua As Integer) As Integer
            Return ContinuaFuncaoSiTefInterativoNativo(pComando, pTipoCampo, pTamMinimo, pTamMaximo, pBuffer, TamBuffer, Continua)
        End Function

        ''' <summary>The text of a result field (command 0): the buffer up to its first NUL.</summary>
        Public Shared Function GetMensagemResultado(mTipoCampo As Integer, mBuffer As Byte()) As String
            Return GetTextoBuffer(mBuffer)
        End Function

        ''' <summary>The text the library shows or asks with (commands 1 to 50).</summary>
        Public Shared Function GetMensagemColeta(mComando As Integer, mBuffer As Byte()) As String
            Return GetTextoBuffer(mBuffer)
        End Function

        Private Shared Function GetTextoBuffer(mBuffer As Byte()) As String
            Dim mFim = Array.IndexOf(mBuffer, CByte(0))
            If mFim < 0 Then mFim = mBuffer.Length
            Return Encoding.GetEncoding("ISO-8859-1").GetString(mBuffer, 0, mFim)
        End Function

        ''' <summary>
        ''' Stores a result field in the transaction: 121/122 the customer's and the store's receipt
        ''' (one line per entry), 131 the network and 132 the card brand codes (sales only), 133 the
        ''' NSU, 135 the authorization code, 105 the host's date and time, 107 a digital-wallet QR code.
        ''' </summary>
        Public Shared Sub PopularTransacao(mTipoCampo As Integer, mMensagem As String, mTransacao As TransacaoTD, mTransacaoVenda As Boolean)
            Select Case mTipoCampo
                Case 121
                    mTransacao.ViaCliente.AddRange(Linhas(mMensagem))
                Case 122
                    mTransacao.ViaEstabelecimento.AddRange(Linhas(mMensagem))
                Case 131
                    If mTransacaoVenda Then mTransacao.Rede = mMensagem
                Case 132
                    If mTransacaoVenda Then mTransacao.Bandeira = mMensagem
                Case 133
                    mTransacao.NSU = mMensagem
                Case 135
                    mTransacao.CodigoAutorizacao = mMensagem
                Case 105
                    mTransacao.TimeStampHost = mMensagem
                Case 107
                    mTransacao.CarteiraDigitalQrCode = mMensagem
            End Select
        End Sub

        Private Shared Function Linhas(mTexto As String) As String()
            Return mTexto.Replace(vbCr, String.Empty).Split(New Char() {vbLf(0)}, StringSplitOptions.RemoveEmptyEntries)
        End Function

        Private ReadOnly mConfig As DLLApiConfig
        Private ReadOnly mPosicao As Point

        Public Event RespostaCliente(intPos As Dictionary(Of String, String)) Implements ITEF.RespostaCliente
        Public Event AtualizacaoStatusOperacao(status As Dictionary(Of Integer, String)) Implements ITEF.AtualizacaoStatusOperacao

        ''' <summary>Configures the library for the store's SiTef server; throws when it refuses.</summary>
        Public Sub New(Configuracao As DLLApiConfig, Posicao As Point)
            mConfig = Configuracao
            mPosicao = Posicao
            Dim mParametros = $"{mConfig.ParametrosAdicionais}{mConfig.Circula12}"
            Dim mRetorno = ConfiguraIntSiTefInterativoEx(Texto(mConfig.Endereco), Texto(mConfig.Loja), Texto(mConfig.Terminal), 0, Texto(mParametros))
            Select Case mRetorno
                Case 0
                Case 1
                    Throw New Exception("SiTef: endereço IP inválido ou não resolvido.")
                Case 2
                    Throw New Exception("SiTef: código da loja inválido.")
                Case 3
                    Throw New Exception("SiTef: número do terminal inválido.")
                Case 6
                    Throw New Exception("SiTef: erro na inicialização do TCP/IP.")
                Case Else
                    Throw New Exception($"SiTef: erro {mRetorno} na configuração.")
            End Select
        End Sub

        ''' <summary>Runs one interactive session; the transaction when it ends approved, else Nothing.</summary>
        Private Function Executar(mForm As frmInterativo) As TransacaoTD
            Using mForm
                mForm.StartPosition = FormStartPosition.Manual
                mForm.Location = mPosicao
                If mForm.ShowDialog() = DialogResult.OK Then
                    Return mForm.Transacao
                End If
                Return Nothing
            End Using
        End Function

        Public Function Autorizar(ValorOperacao As Decimal, Optional DocumentoFiscalVinculado As String = "", Optional tipoOperacao As Integer = 1) As TransacaoTD Implements ITEF.Autorizar
            Return Executar(New frmInterativo(ValorOperacao, String.Empty, DocumentoFiscalVinculado, mConfig, CType(tipoOperacao, frmInterativo.TipoOperacao)))
        End Function

        Public Function Administrativo() As TransacaoTD Implements ITEF.Administrativo
            Return Executar(New frmInterativo(Operacoes.Administrativo, mConfig))
        End Function

        Public Function RecargaCelular() As TransacaoTD Implements ITEF.RecargaCelular
            Return Executar(New frmInterativo(Operacoes.Recarga, mConfig))
        End Function

        Public Function CorrespondenteBancario() As TransacaoTD Implements ITEF.CorrespondenteBancario
            Return Executar(New frmInterativo(Operacoes.CorrespondenteBancario, mConfig))
        End Function

        ''' <summary>The cancellation session asks for the original transaction's data itself.</summary>
        Public Function Cancelar(transacaoCancelar As TransacaoTD) As TransacaoTD Implements ITEF.Cancelar
            Return Executar(New frmInterativo(Operacoes.Cancelamento, mConfig))
        End Function

        ''' <summary>Ends the pending session: 1 confirms, 0 undoes it. The backup of the transaction goes.</summary>
        Private Function FinalizarSessao(mTransacao As TransacaoTD, mConfirma As Short) As Boolean
            FinalizaFuncaoSiTefInterativo(mConfirma, Texto(mTransacao.NumeroCupom), Texto(mTransacao.Data), Texto(mTransacao.Hora), Texto(String.Empty))
            mTransacao.Confirmada = (mConfirma = 1)
            BackupWrapper.RemoverOperacao(mTransacao)
            Return True
        End Function

        Public Function Confirmar(transacaoConfirmar As TransacaoTD) As Boolean Implements ITEF.Confirmar
            Return FinalizarSessao(transacaoConfirmar, 1)
        End Function

        Public Function NaoConfirmar(transacaoNaoConfirmar As TransacaoTD) As Boolean Implements ITEF.NaoConfirmar
            Return FinalizarSessao(transacaoNaoConfirmar, 0)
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

        Public Function GetAtivo() As Boolean Implements ITEF.GetAtivo
            Return VerificaPresencaPinPad() = 1
        End Function

        Public Function MostrarMensagemDisplay(ByRef mDispositivo As Integer, mMensagem As String) As Boolean Implements ITEF.MostrarMensagemDisplay
            Return EscreveMensagemPermanentePinPad(Texto(mMensagem)) = 0
        End Function

        ' What follows belongs to the PG Wi-Fi terminal (tables closed and documents printed on the POS):
        ' the pin pad of SiTef has none of it.
        Public Function SolicitarCampoPinpad(MensagemColeta As String, MensagemConfirmacao As String, TamanhoMinimo As Integer, TamanhoMaximo As Integer, ByRef Retorno As String) As Boolean Implements ITEF.SolicitarCampoPinpad
            Return False
        End Function

        Public Function SolicitarFinalizacao(ByRef mPedidoFinalizar As Mireria.DataManager.Modelo.Pedido) As Integer Implements ITEF.SolicitarFinalizacao
            Throw New NotSupportedException("O SiTef não fecha mesas no terminal.")
        End Function

        Public Function SolicitarFinalizacao(mDispositivo As Integer, ByRef mPedidoFinalizar As Mireria.DataManager.Modelo.Pedido) As Boolean Implements ITEF.SolicitarFinalizacao
            Throw New NotSupportedException("O SiTef não fecha mesas no terminal.")
        End Function

        Public Function ImprimirDocumento(Documento As List(Of LinhaImpressao), Cabecalho As List(Of LinhaCabecalho)) As Boolean Implements ITEF.ImprimirDocumento
            Return False
        End Function

        Public Function ImprimirDocumento(ByRef mDispositivo As Integer, Documento As List(Of LinhaImpressao), Cabecalho As List(Of LinhaCabecalho)) As Boolean Implements ITEF.ImprimirDocumento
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
