Imports Mireria.DataManager.ModeloTEF
Imports PrintManager

''' <summary>
''' The TEF entry the program builds (033's TEF/Util): its configuration chooses the payment host —
''' SiTef (DLLApiConfig, with the position of the interactive window), Scope (ScopeApiConfig) or the
''' TEF discado manager (ClientApiConfig) — and every ITEF call goes to that host's API.
''' </summary>
Public Class Api
    Implements ITEF

    Private WithEvents mTEF As ITEF

    Public Event RespostaCliente(intPos As Dictionary(Of String, String)) Implements ITEF.RespostaCliente
    Public Event AtualizacaoStatusOperacao(status As Dictionary(Of Integer, String)) Implements ITEF.AtualizacaoStatusOperacao

    Public Sub New(Configuracao As DLL.Configuracao.DLLApiConfig, Posicao As Point)
        mTEF = New DLL.DLLApi(Configuracao, Posicao)
    End Sub

    Public Sub New(Configuracao As Scope.Configuracao.ScopeApiConfig)
        mTEF = New Scope.ScopeApi(Configuracao)
    End Sub

    Public Sub New(Configuracao As Client.Configuracao.ClientApiConfig)
        mTEF = New Client.ClientApi(Configuracao)
    End Sub

    Private Sub mTEF_RespostaCliente(intPos As Dictionary(Of String, String)) Handles mTEF.RespostaCliente
        RaiseEvent RespostaCliente(intPos)
    End Sub

    Private Sub mTEF_AtualizacaoStatusOperacao(status As Dictionary(Of Integer, String)) Handles mTEF.AtualizacaoStatusOperacao
        RaiseEvent AtualizacaoStatusOperacao(status)
    End Sub

    Public Function Autorizar(ValorOperacao As Decimal, Optional DocumentoFiscalVinculado As String = "", Optional tipoOperacao As Integer = 1) As TransacaoTD Implements ITEF.Autorizar
        Return mTEF.Autorizar(ValorOperacao, DocumentoFiscalVinculado, tipoOperacao)
    End Function

    Public Function Confirmar(transacaoConfirmar As TransacaoTD) As Boolean Implements ITEF.Confirmar
        Return mTEF.Confirmar(transacaoConfirmar)
    End Function

    Public Function NaoConfirmar(transacaoNaoConfirmar As TransacaoTD) As Boolean Implements ITEF.NaoConfirmar
        Return mTEF.NaoConfirmar(transacaoNaoConfirmar)
    End Function

    Public Function Cancelar(transacaoCancelar As TransacaoTD) As TransacaoTD Implements ITEF.Cancelar
        Return mTEF.Cancelar(transacaoCancelar)
    End Function

    Public Function Finalizar() As Boolean Implements ITEF.Finalizar
        Return mTEF.Finalizar()
    End Function

    Public Function Finalizar(mOperacoes As List(Of TransacaoTD)) As Boolean Implements ITEF.Finalizar
        Return mTEF.Finalizar(mOperacoes)
    End Function

    Public Function ExistemTransacoesPendentes() As Boolean Implements ITEF.ExistemTransacoesPendentes
        Return mTEF.ExistemTransacoesPendentes()
    End Function

    Public Function GetTransacoesPendentes() As List(Of TransacaoTD) Implements ITEF.GetTransacoesPendentes
        Return mTEF.GetTransacoesPendentes()
    End Function

    Public Function GetAtivo() As Boolean Implements ITEF.GetAtivo
        Return mTEF.GetAtivo()
    End Function

    Public Function Administrativo() As TransacaoTD Implements ITEF.Administrativo
        Return mTEF.Administrativo()
    End Function

    Public Function RecargaCelular() As TransacaoTD Implements ITEF.RecargaCelular
        Return mTEF.RecargaCelular()
    End Function

    Public Function CorrespondenteBancario() As TransacaoTD Implements ITEF.CorrespondenteBancario
        Return mTEF.CorrespondenteBancario()
    End Function

    Public Function SolicitarCampoPinpad(MensagemColeta As String, MensagemConfirmacao As String, TamanhoMinimo As Integer, TamanhoMaximo As Integer, ByRef Retorno As String) As Boolean Implements ITEF.SolicitarCampoPinpad
        Return mTEF.SolicitarCampoPinpad(MensagemColeta, MensagemConfirmacao, TamanhoMinimo, TamanhoMaximo, Retorno)
    End Function

    Public Function SolicitarFinalizacao(ByRef mPedidoFinalizar As Mireria.DataManager.Modelo.Pedido) As Integer Implements ITEF.SolicitarFinalizacao
        Return mTEF.SolicitarFinalizacao(mPedidoFinalizar)
    End Function

    Public Function SolicitarFinalizacao(mDispositivo As Integer, ByRef mPedidoFinalizar As Mireria.DataManager.Modelo.Pedido) As Boolean Implements ITEF.SolicitarFinalizacao
        Return mTEF.SolicitarFinalizacao(mDispositivo, mPedidoFinalizar)
    End Function

    Public Function ImprimirDocumento(Documento As List(Of LinhaImpressao), Cabecalho As List(Of LinhaCabecalho)) As Boolean Implements ITEF.ImprimirDocumento
        Return mTEF.ImprimirDocumento(Documento, Cabecalho)
    End Function

    Public Function ImprimirDocumento(ByRef mDispositivo As Integer, Documento As List(Of LinhaImpressao), Cabecalho As List(Of LinhaCabecalho)) As Boolean Implements ITEF.ImprimirDocumento
        Return mTEF.ImprimirDocumento(mDispositivo, Documento, Cabecalho)
    End Function

    Public Function MostrarMensagemDisplay(ByRef mDispositivo As Integer, mMensagem As String) As Boolean Implements ITEF.MostrarMensagemDisplay
        Return mTEF.MostrarMensagemDisplay(mDispositivo, mMensagem)
    End Function

    Public Function SolicitarTeclaDisplay(mDispositivo As Integer, mMensagem As String, mTecla As Integer, mTimeoutSegundos As Integer) As Boolean Implements ITEF.SolicitarTeclaDisplay
        Return mTEF.SolicitarTeclaDisplay(mDispositivo, mMensagem, mTecla, mTimeoutSegundos)
    End Function

    Public Function FecharConexaoServidor() As Boolean Implements ITEF.FecharConexaoServidor
        Return mTEF.FecharConexaoServidor()
    End Function
End Class
