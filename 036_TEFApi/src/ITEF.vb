' Autorizar, Administrativo, RecargaCelular, CorrespondenteBancario and Cancelar return a
' TransacaoTD that Confirmar, NaoConfirmar and Cancelar take back. GetTransacoesPendentes returns
' a list of the same type, which the second Finalizar overload accepts.
Imports PrintManager
Public Interface ITEF
    Event RespostaCliente(ByVal intPos As Dictionary(Of String, String))
    Event AtualizacaoStatusOperacao(ByVal status As Dictionary(Of Integer, String))

    ''' <summary>
    ''' Omitted arguments pass "" and 1. VB compiles optional defaults into each caller, so changing
    ''' them here reaches only rebuilt callers.
    ''' </summary>
    Function Autorizar(ByVal ValorOperacao As Decimal, Optional ByVal DocumentoFiscalVinculado As String = "", Optional tipoOperacao As Integer = 1) As Mireria.DataManager.ModeloTEF.TransacaoTD
    Function Confirmar(ByVal transacaoConfirmar As Mireria.DataManager.ModeloTEF.TransacaoTD) As Boolean
    Function NaoConfirmar(ByVal transacaoNaoConfirmar As Mireria.DataManager.ModeloTEF.TransacaoTD) As Boolean
    Function Cancelar(ByVal transacaoCancelar As Mireria.DataManager.ModeloTEF.TransacaoTD) As Mireria.DataManager.ModeloTEF.TransacaoTD
    Function Finalizar() As Boolean
    Function Finalizar(ByVal mOperacoes As List(Of Mireria.DataManager.ModeloTEF.TransacaoTD)) As Boolean
    Function ExistemTransacoesPendentes() As Boolean
    Function GetTransacoesPendentes() As List(Of Mireria.DataManager.ModeloTEF.TransacaoTD)
    Function GetAtivo() As Boolean
    Function Administrativo() As Mireria.DataManager.ModeloTEF.TransacaoTD
    Function RecargaCelular() As Mireria.DataManager.ModeloTEF.TransacaoTD
    Function CorrespondenteBancario() As Mireria.DataManager.ModeloTEF.TransacaoTD
    ''' <summary>
    ''' Retorno is ByRef, so the collected text comes back through it while the Boolean reports the
    ''' outcome.
    ''' </summary>
    Function SolicitarCampoPinpad(ByVal MensagemColeta As String, ByVal MensagemConfirmacao As String, ByVal TamanhoMinimo As Integer, ByVal TamanhoMaximo As Integer, ByRef Retorno As String) As Boolean
    Function SolicitarFinalizacao(ByRef mPedidoFinalizar As Mireria.DataManager.Modelo.Pedido) As Integer
    Function SolicitarFinalizacao(ByVal mDispositivo As Integer, ByRef mPedidoFinalizar As Mireria.DataManager.Modelo.Pedido) As Boolean
    Function ImprimirDocumento(ByVal Documento As List(Of LinhaImpressao), ByVal Cabecalho As List(Of LinhaCabecalho)) As Boolean
    Function ImprimirDocumento(ByRef mDispositivo As Integer, ByVal Documento As List(Of LinhaImpressao), ByVal Cabecalho As List(Of LinhaCabecalho)) As Boolean
    Function MostrarMensagemDisplay(ByRef mDispositivo As Integer, ByVal mMensagem As String) As Boolean
    Function SolicitarTeclaDisplay(mDispositivo As Integer, mMensagem As String, mTecla As Integer, mTimeoutSegundos As Integer) As Boolean
    Function FecharConexaoServidor() As Boolean
End Interface
