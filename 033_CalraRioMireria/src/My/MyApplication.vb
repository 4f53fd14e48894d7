' Reports errors to Sentry over the application's lifetime. Startup opens the SDK, unhandled
' exceptions are sent as crashes, and Shutdown waits for the sale-saving task before disposing the
' SDK handle.
Imports Sentry

Namespace My
    Partial Friend Class MyApplication

        ''' <summary>
        ''' Set by Startup and disposed in Shutdown, so Startup must run first.
        ''' </summary>
        Private _sentry As IDisposable


        Private Sub My_Shutdown(sender As Object, e As EventArgs) Handles Me.Shutdown
            If CalraRio.Mireria.Servicos.SalvarVendaTask.GetInstance.Finalizando Then
                Dim aguardando As Boolean = True
                ' Polls the flag while DoEvents keeps the UI thread pumping messages, and exits
                ' only once Finalizando reads False.
                Do While aguardando
                    aguardando = CalraRio.Mireria.Servicos.SalvarVendaTask.GetInstance.Finalizando
                    Application.DoEvents()
                Loop
            End If
            _sentry.Dispose()
        End Sub

        Private Sub MyApplication_Startup(sender As Object, e As ApplicationServices.StartupEventArgs) Handles Me.Startup
            ' debug ou release
            Dim environment As String = "debug"

            ' Global mode shares one scope across the whole process.
            Dim options As SentryOptions = New SentryOptions() With {
                .Dsn = Global.Mireria.Configuracao.MireriaConfig.Sentry_Dsn,
                .IsGlobalModeEnabled = True,
                .Environment = environment
            }

            _sentry = SentrySdk.Init(options)
        End Sub

        ' https://docs.sentry.io/platforms/dotnet/guides/winforms/
        Private Sub MyApplication_UnhandledException(sender As Object, e As ApplicationServices.UnhandledExceptionEventArgs) Handles Me.UnhandledException
            Dim exception = e.Exception
            ' These keys make Sentry record the error as an unhandled crash from the WinForms
            ' application base.
            exception.Data(Sentry.Protocol.Mechanism.HandledKey) = False
            exception.Data(Sentry.Protocol.Mechanism.MechanismKey) = "WindowsFormsApplicationBase.UnhandledException"
            SentrySdk.CaptureException(exception)
        End Sub

    End Class
End Namespace
