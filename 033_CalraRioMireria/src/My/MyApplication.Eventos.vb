Namespace My

    ' Program.Main is the program's own Sub Main (MyType WindowsFormsWithCustomSubMain), so the
    ' application framework does not raise these events: Main raises them through the subs below,
    ' and the handlers of MyApplication.vb run at start, at an unhandled exception and at exit.
    Partial Friend Class MyApplication

        Public Event Startup As ApplicationServices.StartupEventHandler
        Public Event Shutdown As ApplicationServices.ShutdownEventHandler
        Public Event UnhandledException As ApplicationServices.UnhandledExceptionEventHandler

        Friend Sub IniciarAplicacao(args As String())
            RaiseEvent Startup(Me, New ApplicationServices.StartupEventArgs(New System.Collections.ObjectModel.ReadOnlyCollection(Of String)(args)))
        End Sub

        Friend Sub InformarExcecaoNaoTratada(ex As Exception)
            RaiseEvent UnhandledException(Me, New ApplicationServices.UnhandledExceptionEventArgs(False, ex))
        End Sub

        ''' <summary>
        ''' Lets the window messages be handled while the shutdown waits for a sale being saved.
        ''' </summary>
        Friend Sub DoEvents()
            System.Windows.Forms.Application.DoEvents()
        End Sub

        Friend Sub FinalizarAplicacao()
            RaiseEvent Shutdown(Me, EventArgs.Empty)
        End Sub

    End Class
End Namespace
