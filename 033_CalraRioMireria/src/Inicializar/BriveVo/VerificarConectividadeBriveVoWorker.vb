Imports System.ComponentModel
Imports CalraRio.ApiManager.Controller
Imports Mireria.Configuracao

Namespace Inicializar.BriveVo
''' <summary>
''' Checks cloud availability every 30 s on a background thread and stores the result in
''' Informacoes.BriveVoOnLine.
''' </summary>
Public Class VerificarConectividadeBriveVoWorker
    Private Shared worker As VerificarConectividadeBriveVoWorker
    Friend WithEvents MyBackgroundWorker As BackgroundWorker
    Private mBloquearAplicacao As Boolean = False
    Public Event RetornoAtivacao(ByVal bloquearAplicacao As Boolean)

    Private Sub New()
        MyBackgroundWorker = New BackgroundWorker
        MyBackgroundWorker.WorkerReportsProgress = True
        MyBackgroundWorker.WorkerSupportsCancellation = True
    End Sub

    Public Shared Function GetInstancia() As VerificarConectividadeBriveVoWorker
        If worker Is Nothing Then worker = New VerificarConectividadeBriveVoWorker
        Return worker
    End Function

    ''' <summary>
    ''' Does nothing while the loop is already running.
    ''' </summary>
    Public Sub Iniciar()
        If Not MyBackgroundWorker.IsBusy Then
            MyBackgroundWorker.RunWorkerAsync()
        End If
    End Sub

    Private Sub MyDoWork(sender As Object, e As DoWorkEventArgs) Handles MyBackgroundWorker.DoWork
        While True
            ' The flag is also set inside BriveVoOnLine. Assigning it here keeps it False
            ' when the check fails.
            Informacoes.BriveVoOnLine = BriveVoOnLine()
            Threading.Thread.Sleep(30000)
        End While
    End Sub

    ''' <summary>
    ''' Raised only if the polling loop ends, which needs an exception outside BriveVoOnLine's
    ''' own handler.
    ''' </summary>
    Private Sub MyRunWorkerCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs) Handles MyBackgroundWorker.RunWorkerCompleted
        RaiseEvent RetornoAtivacao(mBloquearAplicacao)
    End Sub

    ''' <summary>
    ''' Any exception during the test counts as offline.
    ''' </summary>
    Public Function BriveVoOnLine() As Boolean
        Try
            Informacoes.BriveVoOnLine = ApiManagerController.TestarSistemaOnline
            Return Informacoes.BriveVoOnLine
        Catch ex As Exception
            Return False
        End Try
    End Function

End Class
End Namespace
