Imports Mireria.Configuracao

''' <summary>
''' The alerts badge of the main window (AlertaSangria), kept up to date by tmrAlertas: the sangria
''' alert while its module is on, and the push notifications (OneSignalController limits its own requests).
''' </summary>
Partial Public Class frmPrincipal

    Private Sub IniciarAlertas(sender As Object, e As EventArgs) Handles Me.Load
        Visao.Alerta.AlertaController.Instance.Registrar(AlertaSangria)
        If MireriaConfig.Modulos_AtivarAlertaSangria Then
            Try
                Inicializar.Alerta.AlertaManager.Instance.InicializarValorEspecie()
                Inicializar.Alerta.AlertaManager.Instance.InicializarValorCaixa()
            Catch ex As Exception
                LogException.Main(ex, "", True)
            End Try
        End If
        tmrAlertas.Start()
    End Sub

    Private Sub tmrAlertas_Tick(sender As Object, e As EventArgs) Handles tmrAlertas.Tick
        Try
            Visao.Alerta.AlertaController.Instance.AtualizarExibicao(True)
        Catch ex As Exception
            LogException.Main(ex, "", True)
        End Try
    End Sub

End Class
