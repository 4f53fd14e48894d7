Imports Mireria.Configuracao
Imports Mireria.DataManager.Modelo
Imports CalraRio.Mireria.Inicializar.Alerta
Imports Newtonsoft.Json.Linq
Imports StandInHttp

''' <summary>
''' The alerts badge's count of the back office's push notifications (AlertaManager.GetBadgeCount
''' through OneSignalController), read from the stand-in (stubs/OneSignal) the setting OneSignal_UrlApi names.
''' </summary>
Partial Public Class InicioTests

    <Fact>
    Public Sub BadgeContaAsNotificacoesDosSegmentosDoTerminal()
        MireriaConfig.Modulos_AtivarAlertaSangria = False
        MireriaConfig.Outros_UltimoIdLidoOneSignal = ""
        CalraRio.Mireria.Util.Sessao.EmpresaLogada = New Empresa With {.Nome = "LOJA", .UF = "SP", .Cidade = "SAO PAULO"}
        Using servidor As New OneSignal.ServidorOneSignal(Portas.Livre())
            servidor.Start()
            MireriaConfig.OneSignal_UrlApi = servidor.Url
            Dim enviar = Sub(segmentos As String) servidor.Enviar(JObject.Parse("{""app_id"":""YOUR_ONESIGNAL_APP_ID"",""included_segments"":" & segmentos &
                                                                                ",""contents"":{""pt"":""Aviso""},""data"":{""icon_type"":""Novidade""}}"))
            ' To every subscriber, and to two segments this terminal is in none of.
            enviar("[""Subscribed Users""]")
            enviar("[""BRIVEVO"",""UF RJ""]")
            Assert.Equal(1, AlertaManager.Instance.GetBadgeCount())
        End Using
    End Sub

    <Fact>
    Public Sub NotificacaoChegaAoBadgeDoPrincipalNumTick()
        MireriaConfig.Modulos_AtivarAlertaSangria = False
        MireriaConfig.Outros_UltimoIdLidoOneSignal = ""
        CalraRio.Mireria.Util.Sessao.EmpresaLogada = New Empresa With {.Nome = "LOJA", .UF = "SP", .Cidade = "SAO PAULO"}
        ' A controller of its own: the shared one keeps what an earlier test read for 90 s.
        GetType(OneSignalController).GetField("_instance", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).SetValue(Nothing, Nothing)
        Using servidor As New OneSignal.ServidorOneSignal(Portas.Livre())
            servidor.Start()
            MireriaConfig.OneSignal_UrlApi = servidor.Url
            servidor.Enviar(JObject.Parse("{""app_id"":""YOUR_ONESIGNAL_APP_ID"",""included_segments"":[""Subscribed Users""],""contents"":{""en"":""Aviso""},""data"":{""icon_type"":""Novidade""}}"))
            Using principal As New frmPrincipal
                principal.Show()
                Aguardar(Function() principal.AlertaSangria.Visible, 10)
                Assert.Equal("1", principal.AlertaSangria.lbCount.Text)
            End Using
        End Using
    End Sub

End Class
