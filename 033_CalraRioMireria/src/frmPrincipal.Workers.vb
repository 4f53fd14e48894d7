Imports Mireria.Configuracao
Imports Mireria.Configuracao.Enuns

''' <summary>
''' The background services the main window starts as it opens: the memory cache (lbWorker and
''' ProgressBarWorker show it loading), the sales log to the server, the contingency NFC-e resend,
''' the back office's connectivity check and sales send, the promotions refresh, the audit sender,
''' the restaurant's print manager and the TEF transactions left pending by the last run.
''' </summary>
Partial Public Class frmPrincipal

    Private Sub IniciarWorkers(sender As Object, e As EventArgs) Handles Me.Load
        Dim cache = Utils.Inicializar.MemoryCache.MemoryCacheBackgroundWorker.GetInstance()
        AddHandler cache.AtualizarStatus, AddressOf CacheAtualizarStatus
        AddHandler cache.Finalizado, AddressOf CacheFinalizado
        ' Loaded once, as the program opens: a cache already there (a refresh of the catalogue
        ' reloads it) is not read over.
        If Not cache.GetEmExecucao() AndAlso CacheVazio() Then cache.Executar()

        ' An interval of 0 minutes leaves the periodic sends off.
        If MireriaConfig.Modulos_IntervaloSincronizacaoPedidosLog > 0 Then Inicializar.EnvioPedidoBgWorker.GetInstancia().Iniciar()
        If MireriaConfig.Promocoes_IntervaloSincronizacao > 0 Then AtualizacaoPromocoesWorker.GetInstancia().Iniciar()
        If MireriaConfig.NFCe_Ativado Then Inicializar.EnvioContingencia.EnvioContingenciasWorker.GetInstancia().Iniciar()
        If DB.Util.CacheUtil.ModoBackOffice() Then
            ' The connectivity check asks the back office's health-check service at its setting (empty: the code's address).
            If Not String.IsNullOrEmpty(MireriaConfig.BRIVEVO_UrlMonitor) Then Global.CalraRio.ApiManager.Util.HealthCheck.WsUrl = MireriaConfig.BRIVEVO_UrlMonitor
            Inicializar.BriveVo.VerificarConectividadeBriveVoWorker.GetInstancia().Iniciar()
            Inicializar.BriveVo.EnvioPedidosBriveVoWorker.GetInstancia().Iniciar()
        End If
        Util.Auditoria.IniciarAcaoDeEnviarAuditoriasParaAPI()
        ' The restaurant's print manager (its icon in the status bar): the tables' kitchen/bar and
        ' cancellation slips and check requests, printed in the background.
        pbGerenciadorImpressao.Visible = MireriaConfig.BAR_GerenciadorImpressao
        If MireriaConfig.BAR_GerenciadorImpressao AndAlso Not Bar.Impressoes.ServicoImpressao.EmExecucao Then
            Dim servicoImpressao As New Bar.Impressoes.ServicoImpressao()
            Call New Bar.Util.TaskManager().RunTask(AddressOf servicoImpressao.Imprimir)
        End If

        If MireriaConfig.Modulos_TEFApi OrElse MireriaConfig.TEF_Interativo_Ativado Then
            Try
                Inicializar.InicialTef.TEFApiOperacoesPendentes()
            Catch ex As Exception
                LogException.Main(ex, "", True)
            End Try
        End If
    End Sub

    Private Shared Function CacheVazio() As Boolean
        Return Global.Mireria.DataManager.MemoryCaching.CachingProvider(Of Global.Mireria.DataManager.Modelo.Mercadoria).GetItem() Is Nothing AndAlso
            Global.Mireria.DataManager.MemoryCaching.CachingProvider(Of Global.Mireria.DataManager.Modelo.Cliente).GetItem() Is Nothing AndAlso
            Global.Mireria.DataManager.MemoryCaching.CachingProvider(Of Global.Mireria.DataManager.Modelo.FormaPagamento).GetItem() Is Nothing AndAlso
            Global.Mireria.DataManager.MemoryCaching.CachingProvider(Of Global.Mireria.DataManager.Modelo.Cartao).GetItem() Is Nothing
    End Function

    Private Sub CacheAtualizarStatus(valor As Integer, mensagem As String)
        lbWorker.Text = mensagem
        ProgressBarWorker.Value = Math.Max(ProgressBarWorker.Minimum, Math.Min(ProgressBarWorker.Maximum, valor))
    End Sub

    Private Sub CacheFinalizado()
        lbWorker.Visible = False
        ProgressBarWorker.Visible = False
    End Sub

    ''' <summary>
    ''' The audit sender and the print manager stop with the window (the other loops end with the program, or on their
    ''' own once the main window is gone).
    ''' </summary>
    Private Sub PararWorkers(sender As Object, e As EventArgs) Handles Me.FormClosed
        Dim cache = Utils.Inicializar.MemoryCache.MemoryCacheBackgroundWorker.GetInstance()
        RemoveHandler cache.AtualizarStatus, AddressOf CacheAtualizarStatus
        RemoveHandler cache.Finalizado, AddressOf CacheFinalizado
        If Bar.Impressoes.ServicoImpressao.EmExecucao Then Bar.Impressoes.ServicoImpressao.CancelarExecucao = True
        Try
            Util.Auditoria.PararAcaoDeEnviarAuditorias()
        Catch ex As AggregateException
            LogException.Main(ex, "", True)
        End Try
    End Sub

End Class
