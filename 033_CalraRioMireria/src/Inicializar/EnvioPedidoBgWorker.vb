' Periodically sends the sales log to the remote database from a background thread, shared as one
' instance through GetInstancia. Iniciar starts the loop once. Executar then sleeps for the
' configured interval and skips the round while sales are being imported. Otherwise it calls
' EnviarLog, but only when the remote connection test passes.
Imports System.ComponentModel
Imports Mireria.DataManager
Imports Mireria.DataManager.Util
Imports Newtonsoft.Json
Imports Mireria.DataManager.Driver
Imports GalbeVan
Imports Mireria.Configuracao

Namespace Inicializar

    Public Class EnvioPedidoBgWorker
        Inherits BackgroundWorker

        Private Shared instancia As EnvioPedidoBgWorker
        Private Const INTERVAL As Integer = 3000
        ''' <summary>
        ''' Set while a round is in progress and checked by Iniciar alongside the inherited IsBusy.
        ''' </summary>
        Private _isBusy As Boolean

        Public Shared Function GetInstancia() As EnvioPedidoBgWorker
            If instancia Is Nothing Then
                instancia = New EnvioPedidoBgWorker
            End If
            Return instancia
        End Function

        Sub New()
            ' DoWork runs Executar on the worker thread; the event arguments are not used.
            AddHandler DoWork, Sub() Executar()
        End Sub

        Public Overloads Sub Iniciar()
            If _isBusy Then Exit Sub
            If IsBusy Then Exit Sub

            Me.RunWorkerAsync()
        End Sub

        Private Sub Executar()
            While True
                ' Sleeps before each round, so the first send waits a full interval; a setting of
                ' 2 waits 120000 ms.
                Threading.Thread.Sleep(MireriaConfig.Modulos_IntervaloSincronizacaoPedidosLog * 60000)
                _isBusy = True

                ' While sales are being imported, the round is skipped and the loop goes back to
                ' sleeping.
                If Utils.ImportadorVendasLog.ImportadorVendasLogUtils.ImportandoVendas Then
                    Continue While
                End If

                Try

                    Dim driverRemoto = New Global.Mireria.DataManager.Driver.Driver(Of Object)(StringConexaoFactory.GetDefaultStringConnectionRemoto())
                    ' If the remote database cannot be reached, the round ends without sending.
                    Dim _testeConexao As Boolean = driverRemoto.TestarConexao()

                    If _testeConexao Then
                        Dim redundancia As New Util.Redundancia.Core2()
                        redundancia.EnviarLog()
                    End If

                Catch ex As Exception
                    ' Errors are logged and the loop moves on to the next round, so a failed send
                    ' does not stop the worker.
                    LogException.Main(ex, "", True)
                    'Server down or something else

                End Try

                _isBusy = False

            End While
        End Sub

        Protected Overrides Sub OnProgressChanged(e As ProgressChangedEventArgs)
            MyBase.OnProgressChanged(e)
        End Sub

        Protected Overrides Sub OnRunWorkerCompleted(e As RunWorkerCompletedEventArgs)
            MyBase.OnRunWorkerCompleted(e)
        End Sub

    End Class

End Namespace
