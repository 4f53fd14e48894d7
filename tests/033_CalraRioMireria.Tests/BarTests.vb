Imports System.Reflection
Imports Mireria.Configuracao
Imports Mireria.Configuracao.Enuns
Imports Mireria.DataManager.Modelo
Imports Mireria.DataManager.Util
Imports CalraRio.Mireria

''' <summary>
''' The tables (issue 19): F10 PAINEL MESAS reaches the table panel.
''' </summary>
Partial Public Class InicioTests

    <Fact>
    Public Sub PainelMesasDoF10AbreATelaQueAConfiguracaoNomeia()
        MireriaConfig.BAR_TipoAberturaRestaurante = Global.Mireria.Configuracao.Modelos.Tipos.TipoAberturaRestaurante.PainelMesas
        Using principal As New frmPrincipal
            principal.Show()
            Application.DoEvents()
            Assert.Equal({GetType(frmBar)}, Telas(principal, Sub() Clicar(principal.BotaoSemFoco2)))
        End Using
    End Sub

End Class
