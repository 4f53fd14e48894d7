Imports Mireria.DataManager.ModeloTEF
Imports PrintManager
Imports TEFApi.Scope.Configuracao
Imports TEFApi.Util.Backup

Namespace Scope
    ''' <summary>
    ''' Scope through its client library (ScopeDef): each operation runs in frmInterativoScope, which
    ''' opens the TEF session (AbreSessaoTEF) and drives the steps; the session is closed here,
    ''' confirming or undoing what it did.
    ''' </summary>
    Public Class ScopeApi
        Implements ITEF

        Public Enum Operacoes
            Transacao = 1
            Administrativo = 2
            Recarga = 3
            CorrespondenteBancario = 4
        End Enum

        Private Shared mConfig As ScopeApiConfig
        Private Shared mSessaoAberta As Boolean

        Public Event RespostaCliente(intPos As Dictionary(Of String, String)) Implements ITEF.RespostaCliente
        Public Event AtualizacaoStatusOperacao(status As Dictionary(Of Integer, String)) Implements ITEF.AtualizacaoStatusOperacao

        Public Sub New(Configuracao As ScopeApiConfig)
            mConfig = Configuracao
        End Sub

        ''' <summary>Connects to the Scope server for the configured store and opens a TEF session.</summary>
        Public Shared Function AbreSessaoTEF() As Boolean
            Dim mRetorno = ScopeDef.ScopeOpen("2", mConfig.CodigoEmpresa, mConfig.CodigoLoja, mConfig.CodigoTerminal)
            If mRetorno <> 0 Then
                If mConfig.GerarLog Then Util.Log.LogException.Main($"ScopeOpen retornou {mRetorno:X04}")
                Return False
            End If
            mSessaoAberta = ScopeDef.ScopeAbreSessaoTEF() = 0
            Return mSessaoAberta
        End Function

        ''' <summary>Closes the open session: Acao 1 confirms, 0 undoes. Nothing happens with no session open.</summary>
        Private Shared Function FechaSessaoTEF(mAcao As Integer) As Boolean
            If Not mSessaoAberta Then Return False
            Dim mDesfez As Integer
            Dim mRetorno = ScopeDef.ScopeFechaSessaoTEF(mAcao, mDesfez)
            ScopeDef.ScopeClose()
            mSessaoAberta = False
            Return mRetorno = 0
        End Function

        Private Function Executar(mForm As frmInterativoScope) As TransacaoTD
            Using mForm
                If mForm.ShowDialog() = DialogResult.OK Then
                    Return mForm.Transacao
                End If
            End Using
            ' A session that did not end well is undone.
            FechaSessaoTEF(0)
            Return Nothing
        End Function

        Public Function Autorizar(ValorOperacao As Decimal, Optional DocumentoFiscalVinculado As String = "", Optional tipoOperacao As Integer = 1) As TransacaoTD Implements ITEF.Autorizar
            Return Executar(New frmInterativoScope(ValorOperacao, String.Empty, DocumentoFiscalVinculado, mConfig, CType(tipoOperacao, frmInterativoScope.TipoOperacao)))
        End Function

        ''' <summary>The administrative menu holds the summary, reprint, top-up and cancellation.</summary>
        Public Function Administrativo() As TransacaoTD Implements ITEF.Administrativo
            Return Executar(New frmInterativoScope(Operacoes.Administrativo, mConfig))
        End Function

        Public Function RecargaCelular() As TransacaoTD Implements ITEF.RecargaCelular
            Return Executar(New frmInterativoScope(Operacoes.Recarga, mConfig))
        End Function

        Public Function CorrespondenteBancario() As TransacaoTD Implements ITEF.CorrespondenteBancario
            Return Executar(New frmInterativoScope(Operacoes.CorrespondenteBancario, mConfig))
        End Function

        ''' <summary>Cancellation is the administrative menu's "Cancelar Compra".</summary>
        Public Function Cancelar(transacaoCancelar As TransacaoTD) As TransacaoTD Implements ITEF.Cancelar
            Return Administrativo()
        End Function

        Public Function Confirmar(transacaoConfirmar As TransacaoTD) As Boolean Implements ITEF.Confirmar
            BackupWrapper.RemoverOperacao(transacaoConfirmar)
            transacaoConfirmar.Confirmada = FechaSessaoTEF(1)
            Return transacaoConfirmar.Confirmada
        End Function

        Public Function NaoConfirmar(transacaoNaoConfirmar As TransacaoTD) As Boolean Implements ITEF.NaoConfirmar
            BackupWrapper.RemoverOperacao(transacaoNaoConfirmar)
            Return FechaSessaoTEF(0)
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
            Return mConfig IsNot Nothing
        End Function

        Public Function MostrarMensagemDisplay(ByRef mDispositivo As Integer, mMensagem As String) As Boolean Implements ITEF.MostrarMensagemDisplay
            Return ScopeDef.ScopePPDisplay(mMensagem) = 0
        End Function

        ' What follows belongs to the PG Wi-Fi terminal (tables closed and documents printed on the POS).
        Public Function SolicitarCampoPinpad(MensagemColeta As String, MensagemConfirmacao As String, TamanhoMinimo As Integer, TamanhoMaximo As Integer, ByRef Retorno As String) As Boolean Implements ITEF.SolicitarCampoPinpad
            Return False
        End Function

        Public Function SolicitarFinalizacao(ByRef mPedidoFinalizar As Mireria.DataManager.Modelo.Pedido) As Integer Implements ITEF.SolicitarFinalizacao
            Throw New NotSupportedException("O Scope não fecha mesas no terminal.")
        End Function

        Public Function SolicitarFinalizacao(mDispositivo As Integer, ByRef mPedidoFinalizar As Mireria.DataManager.Modelo.Pedido) As Boolean Implements ITEF.SolicitarFinalizacao
            Throw New NotSupportedException("O Scope não fecha mesas no terminal.")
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
            FechaSessaoTEF(0)
            Return True
        End Function
    End Class
End Namespace
