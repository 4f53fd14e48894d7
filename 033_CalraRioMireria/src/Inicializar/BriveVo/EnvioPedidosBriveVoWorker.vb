' Runs a background loop that repeatedly asks IntegracaoBriveVoWorker to send orders, skipping a
' round while that worker reports it is busy. GetInstancia lazily creates the one shared instance,
' Iniciar starts the loop, and when the loop ends RetornoAtivacao is raised.
Imports System.ComponentModel
Imports System.Threading
Imports CalraRio.Mireria.DB.Util

Namespace Inicializar.BriveVo

''' <summary>
''' Classe worker para recuperar os pedidos do Alrarel Shop e inserir nas mesas do Mireria que não foram recebidas nas integrações normalmente
''' </summary>
Public Class EnvioPedidosBriveVoWorker

    Friend WithEvents MyBackgroundWorker As BackgroundWorker
    Public Event RetornoAtivacao(ByVal bloquearAplicacao As Boolean)

    Private mBloquearAplicacao As Boolean = False
    Private Shared worker As EnvioPedidosBriveVoWorker

    Private Sub New()
        'Inicialização do worker
        MyBackgroundWorker = New BackgroundWorker
        MyBackgroundWorker.WorkerReportsProgress = True
        MyBackgroundWorker.WorkerSupportsCancellation = True
    End Sub

    Public Shared Function GetInstancia() As EnvioPedidosBriveVoWorker

        If (worker Is Nothing) Then
            worker = New EnvioPedidosBriveVoWorker()

        End If

        Return worker

    End Function

    Public Sub Iniciar()
        ' RunWorkerAsync throws if the worker is already running, so repeated calls are ignored.
        If Not MyBackgroundWorker.IsBusy Then
            MyBackgroundWorker.RunWorkerAsync()
        End If
    End Sub

    Private Sub MyDoWork(sender As Object, e As DoWorkEventArgs) Handles MyBackgroundWorker.DoWork

        Dim iSleepInicial As Integer

        Do While (True)
            ' Avoids starting a second send while the previous one is still in progress.
            If Not IntegracaoBriveVoWorker.GetInstancia().EnviarPedidosIsBusy() Then
                IntegracaoBriveVoWorker.GetInstancia().EnviarPedidosBriveVo(False)
            End If
            ' 1,500,000 ms, which is 25 minutes between rounds.
            iSleepInicial = 1500000
            Thread.Sleep(iSleepInicial)

        Loop
    End Sub

    Private Sub MyRunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles MyBackgroundWorker.RunWorkerCompleted
        ' mBloquearAplicacao starts as False and is not reassigned in this class.
        RaiseEvent RetornoAtivacao(mBloquearAplicacao)
    End Sub

End Class

End Namespace
