' Runs one background loop that periodically sends pending NFC-e notes, shared through
' GetInstancia. Iniciar starts the worker unless it is already running. The loop ends for good
' when the main form is gone or the connection check fails, and only another Iniciar call restarts
' it.
Option Compare Text
Imports System.ComponentModel
Imports Mireria.Configuracao

Namespace Inicializar.EnvioContingencia
    Public Class EnvioContingenciasWorker

#Region "Atributos"

        Friend WithEvents MyBackgroundWorker As BackgroundWorker
        Private Shared worker As EnvioContingenciasWorker
        ''' <summary>
        ''' Milliseconds in one minute, used to scale the configured interval; a setting of 5 sleeps
        ''' 300000 ms.
        ''' </summary>
        Const Minutos As Integer = 60000

#End Region
        Private Sub New()
            MyBackgroundWorker = New BackgroundWorker()
            MyBackgroundWorker.WorkerReportsProgress = True
            MyBackgroundWorker.WorkerSupportsCancellation = True

        End Sub

#Region "Métodos"

        ''' <summary>
        ''' Creates the single instance on the first call and returns the same one afterwards.
        ''' </summary>
        Public Shared Function GetInstancia() As EnvioContingenciasWorker
            If Not worker Is Nothing Then Return worker
            worker = New EnvioContingenciasWorker()
            Return worker
        End Function

        Public Sub Iniciar()
            If MyBackgroundWorker.IsBusy Then Exit Sub
            MyBackgroundWorker.RunWorkerAsync()
        End Sub

        Private Sub MyDoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles MyBackgroundWorker.DoWork
            While True
                If PodeParar() Then Exit Sub
                ' Online servers stop on a failed online check; every other server type stops when
                ' the system is flagged offline.
                If MireriaConfig.ServidorTipo = Enuns.TipoServidor.Online Then If Not Informacoes.BriveVoOnLine Then Exit Sub
                If Not MireriaConfig.ServidorTipo = Enuns.TipoServidor.Online Then If Informacoes.SistemaOFFLINE Then Exit Sub

                ' Skips the send when one is already in progress, so this loop does not start a
                ' second send while one runs.
                If Not Utils.NFCeUtils.mEnvioDeNotasPendentesEmAndamento Then Utils.NFCeUtils.RotinaEnvioNotasPendentes(True, Nothing)
                Threading.Thread.Sleep(MireriaConfig.NFCe_TempoEnvioContingencias * Minutos)
            End While
        End Sub

        Private Function PodeParar() As Boolean
            ' The loop keeps running only while a form named frmPrincipal is open.
            For Each fm As Form In Application.OpenForms
                If fm.Name = "frmPrincipal" Then Return False
            Next
            Return True
        End Function

#End Region

    End Class
End Namespace
