' Refreshes the Mercadoria, Cliente, FormaPagamento and Cartao memory caches from the local store
' on a background thread, through one lazily created instance. Callers take the instance from
' GetInstance, subscribe to Finalizado and AtualizarStatus, then call Executar. The worker reloads
' the four lists off the calling thread and signals the end through Finalizado.
Imports System.ComponentModel
Imports Mireria.DataManager

Namespace Utils.Inicializar.MemoryCache
    Public Class MemoryCacheBackgroundWorker
        Friend WithEvents mWorker As BackgroundWorker
        ''' <summary>
        ''' This is the shared single instance, created on the first GetInstance call; the private
        ''' constructor makes every caller go through GetInstance.
        ''' </summary>
        Private Shared mWorkerCache As MemoryCacheBackgroundWorker

        Public Delegate Sub AtualizarStatusEventHandler(ByVal valor As Integer, ByVal mensagem As String)
        Public Event AtualizarStatus As AtualizarStatusEventHandler

        Public Delegate Sub FinalizadoEventHandler()
        Public Event Finalizado As FinalizadoEventHandler

        Private Sub New()
            mWorker = New BackgroundWorker
            mWorker.WorkerReportsProgress = True
            mWorker.WorkerSupportsCancellation = True
        End Sub

        ''' <summary>
        ''' RunWorkerAsync throws InvalidOperationException while the worker is still running, so
        ''' check GetEmExecucao before calling this.
        ''' </summary>
        Public Sub Executar()
            If Debugger.IsAttached Then
                mWorker.RunWorkerAsync()
            Else
                mWorker.RunWorkerAsync()
            End If
        End Sub

        ''' <summary>
        ''' Each type is removed and then reloaded, so its cache is empty between the two calls. An
        ''' exception here ends the work early, is not rethrown, and Finalizado still fires.
        ''' </summary>
        Private Sub DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles mWorker.DoWork
            'mercadoria
            MemoryCaching.CachingProvider(Of Modelo.Mercadoria).RemoveItem()
            MemoryCaching.CachingProvider(Of Modelo.Mercadoria).AddItem(DataManager.Util.ControleFactory(Of Modelo.Mercadoria).GetLocal.BuscarTodos)
            'cliente
            MemoryCaching.CachingProvider(Of Modelo.Cliente).RemoveItem()
            MemoryCaching.CachingProvider(Of Modelo.Cliente).AddItem(DataManager.Util.ControleFactory(Of Modelo.Cliente).GetLocal.BuscarTodos)
            'formapagamento
            MemoryCaching.CachingProvider(Of Modelo.FormaPagamento).RemoveItem()
            MemoryCaching.CachingProvider(Of Modelo.FormaPagamento).AddItem(DataManager.Util.ControleFactory(Of Modelo.FormaPagamento).GetLocal.BuscarTodos)
            'cartao
            MemoryCaching.CachingProvider(Of Modelo.Cartao).RemoveItem()
            MemoryCaching.CachingProvider(Of Modelo.Cartao).AddItem(DataManager.Util.ControleFactory(Of Modelo.Cartao).GetLocal.BuscarTodos)

        End Sub

        Private Sub ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles mWorker.ProgressChanged
            RaiseEvent AtualizarStatus(e.ProgressPercentage, e.UserState.ToString)
        End Sub

        Private Sub RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles mWorker.RunWorkerCompleted
            ' BackgroundWorker raises this on the context that called RunWorkerAsync, so when
            ' Executar runs on the UI thread, Finalizado handlers can touch controls.
            RaiseEvent Finalizado()
        End Sub

        Public Function GetEmExecucao() As Boolean
            Return mWorker.IsBusy
        End Function

        Public Shared Function GetInstance() As MemoryCacheBackgroundWorker
            If mWorkerCache Is Nothing Then
                mWorkerCache = New MemoryCacheBackgroundWorker
            End If
            Return mWorkerCache
        End Function
    End Class
End Namespace
