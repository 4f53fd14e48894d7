Imports Newtonsoft.Json

''' <summary>
''' The table closing away from the panel: the remote table commands (Inicializar.BriveVo.Comandos)
''' start with the panel, and with BAR_HabilitarSolicitarFechamento each active terminal
''' (PGWifi_ListaTerminaisAtivos, frmContaInterativaTerminais) runs its waiter menu on a thread of its
''' own, the Bluetooth PG Wi-Fi one or the web NTK one as TEF_PGWifi_TipoDispositivo says, once per run;
''' btnFechamentoInterativoStatus lists the closings running (frmStatusFechamento).
''' </summary>
Partial Public Class frmBar

    Private Shared mTerminaisIniciados As Boolean

    Private Sub IniciarFechamentoInterativo(sender As Object, e As EventArgs) Handles Me.Load
        Inicializar.BriveVo.Comandos.ComandosBackgroundWorker.GetInstancia().Iniciar()
        If Not MireriaConfig.BAR_HabilitarSolicitarFechamento Then Return
        btnFechamentoInterativoStatus.Visible = True
        If mTerminaisIniciados OrElse String.IsNullOrEmpty(MireriaConfig.PGWifi_ListaTerminaisAtivos) Then Return
        mTerminaisIniciados = True
        For Each terminal In JsonConvert.DeserializeObject(Of List(Of Integer))(MireriaConfig.PGWifi_ListaTerminaisAtivos)
            Dim menu As Action
            If MireriaConfig.TEF_PGWifi_TipoDispositivo = Enuns.TEF_POSWIFI_TIPO.BLUETOOTH Then
                menu = AddressOf New Bar.Fechamento.Bluetooth.ContaInterativa(terminal).IniciarMenu
            Else
                menu = AddressOf New Bar.Fechamento.Web.ContaInterativaWeb(terminal).IniciarMenu
            End If
            Call New Threading.Thread(Sub() menu()) With {.IsBackground = True}.Start()
        Next
    End Sub

    Private Sub btnFechamentoInterativoStatus_Click(sender As Object, e As EventArgs) Handles btnFechamentoInterativoStatus.Click
        Using frm As New frmStatusFechamento()
            frm.ShowDialog(Me)
        End Using
    End Sub

End Class
