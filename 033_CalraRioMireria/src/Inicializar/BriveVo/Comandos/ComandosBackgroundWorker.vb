' Runs web command processing on a background thread. The single shared instance owns a
' BackgroundWorker whose DoWork creates one ContaInterativaWebComandos and calls ExecutarComandos
' every 3 seconds. Iniciar starts the worker only when it is not already busy, so repeated calls
' never start a second loop.
Imports System.ComponentModel
Imports System.Threading
Imports CalraRio.Mireria.Bar.Fechamento.WebComandos

Namespace Inicializar.BriveVo.Comandos
Public Class ComandosBackgroundWorker
    Private Shared worker As ComandosBackgroundWorker

    Friend WithEvents mBackgroundWorker As BackgroundWorker
    Private mBloquearAplicacao As Boolean = False

    Private Sub New()
        mBackgroundWorker = New BackgroundWorker
        mBackgroundWorker.WorkerReportsProgress = True
        mBackgroundWorker.WorkerSupportsCancellation = True
    End Sub

    Public Shared Function GetInstancia() As ComandosBackgroundWorker
        If worker Is Nothing Then worker = New ComandosBackgroundWorker
        Return worker
    End Function

    Public Sub Iniciar()
        If Not mBackgroundWorker.IsBusy Then
            mBackgroundWorker.RunWorkerAsync()
        End If
    End Sub

    ''' <summary>
    ''' The loop has no exit condition. It ends only if ExecutarComandos throws, and
    ''' BackgroundWorker then passes the exception to RunWorkerCompleted.
    ''' </summary>
    Private Sub DoWork(sender As Object, e As DoWorkEventArgs) Handles mBackgroundWorker.DoWork
        Dim comandos As ContaInterativaWebComandos = New ContaInterativaWebComandos()
        While True
            comandos.ExecutarComandos()
            Thread.Sleep(3000)
        End While
    End Sub

    Private Sub RunWorkerCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs) Handles mBackgroundWorker.RunWorkerCompleted

    End Sub

End Class
End Namespace
