''' <summary>
''' Runs a single background loop that registers new goods and then refreshes promotions through
''' CacheUtil, every Promocoes_IntervaloSincronizacao minutes. The instance is created on the first
''' GetInstancia call and reused after that. Iniciar starts the loop only when the worker is idle,
''' so repeat calls don't start a second loop. A cycle is skipped while frmPrincipal's
''' registration-update thread is alive.
''' </summary>
Public Class AtualizacaoPromocoesWorker

    Friend WithEvents MyBackgroundWorker As System.ComponentModel.BackgroundWorker
    Private Shared worker As AtualizacaoPromocoesWorker


    Private Sub New()
        MyBackgroundWorker = New System.ComponentModel.BackgroundWorker()
        MyBackgroundWorker.WorkerReportsProgress = True
        MyBackgroundWorker.WorkerSupportsCancellation = True
    End Sub

    Public Shared Function GetInstancia() As AtualizacaoPromocoesWorker
        If IsNothing(worker) Then
            worker = New AtualizacaoPromocoesWorker
        End If
        Return worker
    End Function

    Public Sub Iniciar()
        If Not MyBackgroundWorker.IsBusy Then
            MyBackgroundWorker.RunWorkerAsync()
        End If
    End Sub

    Private Sub MyDoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) _
        Handles MyBackgroundWorker.DoWork
        While True
            ' The interval is in minutes, so a setting of 5 sleeps 300000 ms, and the wait comes
            ' before the first sync.
            Threading.Thread.Sleep(Global.Mireria.Configuracao.MireriaConfig.Promocoes_IntervaloSincronizacao * 60000)
            If VerificarAtualizacaoEmExecucao() = False Then
                Try
                    DB.Util.CacheUtil.CadastrarNovasMercadorias()
                    DB.Util.CacheUtil.AtualizarConverterPromocoes()
                Catch ex As Exception
                    ' Errors are logged and the loop goes on to the next interval.
                    LogException.Main(ex)
                End Try
            End If
        End While
    End Sub

    Private Shared Function VerificarAtualizacaoEmExecucao() As Boolean
        If (frmPrincipal.atualizarCadastrosThread IsNot Nothing) Then
            If frmPrincipal.atualizarCadastrosThread.IsAlive Then
                Return True
            End If
        End If

        Return False
    End Function

    Private Sub MyRunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) _
        Handles MyBackgroundWorker.RunWorkerCompleted
    End Sub
End Class
