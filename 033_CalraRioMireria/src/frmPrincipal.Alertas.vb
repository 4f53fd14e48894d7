Imports Mireria.Configuracao

''' <summary>
''' The alerts badge of the main window (AlertaSangria), kept up to date by tmrAlertas while the
''' sangria alert module is on.
''' </summary>
Partial Public Class frmPrincipal

    Private Sub IniciarAlertas(sender As Object, e As EventArgs) Handles Me.Load
        Visao.Alerta.AlertaController.Instance.Registrar(AlertaSangria)
        If Not MireriaConfig.Modulos_AtivarAlertaSangria Then Return
        Try
            Inicializar.Alerta.AlertaManager.Instance.InicializarValorEspecie()
            Inicializar.Alerta.AlertaManager.Instance.InicializarValorCaixa()
        Catch ex As Exception
            LogException.Main(ex, "", True)
        End Try
        tmrAlertas.Start()
    End Sub

    Private Sub tmrAlertas_Tick(sender As Object, e As EventArgs) Handles tmrAlertas.Tick
        Visao.Alerta.AlertaController.Instance.AtualizarExibicao(False)
    End Sub

End Class
