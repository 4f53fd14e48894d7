' Runs the licence check off the UI thread through one shared instance, created on the first
' request. Iniciar starts the worker unless a run is already in progress. The work calls
' Registro.Verificar, reads the status, and sets the block flag when Quit converts to 1. When the
' run ends, RetornoAtivacao is raised carrying that flag.
Imports System.ComponentModel

Public Class AtivacaoBackgroundWorker
    Friend WithEvents MyBackgroundWorker As BackgroundWorker
    Private mBloquearAplicacao As Boolean = False
    Private Shared worker As AtivacaoBackgroundWorker

    Public Event RetornoAtivacao(bloquearAplicacao As Boolean)

    Private Sub New()
        MyBackgroundWorker = New BackgroundWorker With {.WorkerReportsProgress = True, .WorkerSupportsCancellation = True}
    End Sub

    Public Shared Function GetInstancia() As AtivacaoBackgroundWorker
        If worker Is Nothing Then
            worker = New AtivacaoBackgroundWorker()
        End If
        Return worker
    End Function

    Public Sub Iniciar()
        If Not MyBackgroundWorker.IsBusy Then
            MyBackgroundWorker.RunWorkerAsync()
        End If
    End Sub

    Private Sub MyDoWork(sender As Object, e As DoWorkEventArgs) Handles MyBackgroundWorker.DoWork
        ' With a debugger attached the check is skipped, so the flag keeps its earlier value,
        ' which is False on the first run.
        If Not Diagnostics.Debugger.IsAttached Then
            Ativacao.Registro.Verificar()
            Dim lStatus As wsRegistro.wsRegistroModStatus = Ativacao.Registro.GetStatus()
            If Convert.ToInt32(lStatus.Quit) = 1 Then
                mBloquearAplicacao = True
            Else
                mBloquearAplicacao = False
            End If
        End If
    End Sub

    Private Sub MyRunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles MyBackgroundWorker.RunWorkerCompleted
        RaiseEvent RetornoAtivacao(mBloquearAplicacao)
    End Sub
End Class
