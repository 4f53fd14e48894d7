' Runs one action on a BackgroundWorker and reports its end through events raised from
' RunWorkerCompleted. RunTask stores the action and its parameter in fields that the DoWork
' handler reads on the worker thread, so they are set before RunWorkerAsync starts it.
Imports System.ComponentModel

Namespace Bar.Util
    Public Class TaskManager

#Region "Variaveis"
        Private mWorker As BackgroundWorker
#End Region

#Region "Eventos"
        ''' <summary>
        ''' Both events carry the parameter given to RunTask, not a result. Cancelado is raised when
        ''' the action threw, not when CancelAsync was called.
        ''' </summary>
        Public Event Finalizado(ByVal mParametro As Object)
        Public Event Cancelado(ByVal mResult As Object)
#End Region

#Region "Parametros"
        Private mTaskParan As Action(Of Object)
        Private mTask As Action
        Private mParametro As Object
#End Region

#Region "Construtor"
        Public Sub New()
            mWorker = New BackgroundWorker With {.WorkerSupportsCancellation = True}
            AddHandler mWorker.RunWorkerCompleted, AddressOf EndWork
        End Sub
#End Region

#Region "Metodos Publicos"

        Public Function RunTask(ByVal mTask As Action(Of Object), ByVal mParametro As Object) As BackgroundWorker
            mTaskParan = mTask
            Me.mParametro = mParametro
            AddHandler mWorker.DoWork, AddressOf DoWorkParan
            mWorker.RunWorkerAsync()

            Return mWorker
        End Function

        Public Function RunTask(ByVal mTask As Action) As BackgroundWorker
            Me.mTask = mTask
            AddHandler mWorker.DoWork, AddressOf DoWork
            mWorker.RunWorkerAsync()
            Return mWorker
        End Function

#End Region

#Region "Metodos Privados"
        ''' <summary>
        ''' Runs on the worker thread. An exception thrown here reaches EndWork as e.Error.
        ''' </summary>
        Private Sub DoWorkParan()
            mTaskParan.Invoke(mParametro)


        End Sub

        Private Sub DoWork()
            mTask.Invoke()

        End Sub

        ''' <summary>
        ''' The BackgroundWorker raises this on the thread that started it when that thread had a
        ''' synchronization context, such as a form's thread.
        ''' </summary>
        Private Sub EndWork(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs)

            If e.Error IsNot Nothing Then
                RaiseEvent Cancelado(mParametro)
            Else
                RaiseEvent Finalizado(mParametro)
            End If

        End Sub

        ''' <summary>
        ''' CancelAsync only sets CancellationPending, which the actions run here are never given.
        ''' Clearing the field afterwards leaves this instance without a worker.
        ''' </summary>
        Public Sub CalcelThread()
            Try
                mWorker.CancelAsync()
                mWorker = Nothing

            Catch exp As Exception
                LogException.Main(exp, "", True)
            End Try
        End Sub

#End Region

    End Class
End Namespace
