Imports Mireria.Configuracao
Imports Mireria.DataManager.Modelo
Imports Newtonsoft.Json

Namespace Visao.ConfiguracaoInicial
''' <summary>
''' The two ways frmConfiguracaoInicial gives a new terminal its configuration: a settings file
''' chosen by the user, or the configuration another terminal keeps on the server (ECFConfig.PDVConfig,
''' the JSON that frmPrincipal writes there).
''' </summary>
Public Class ConfiguracaoInicialUtils

    Public Shared Sub ImportarConfiguracaoXML()
        Using dialogo As New OpenFileDialog With {.Filter = "Configuração (*.xml)|*.xml", .Title = "Importar configuração"}
            If dialogo.ShowDialog() <> DialogResult.OK Then Exit Sub
            IO.File.Copy(dialogo.FileName, ProvedorConfiguracao.PATH, True)
        End Using
        Call New MireriaConfig().Reload()
    End Sub

    Public Shared Sub ClonarConfiguracao(configuracao As ECFConfig)
        If String.IsNullOrEmpty(configuracao?.PDVConfig) Then Exit Sub
        ' The settings are saved once, when the switch is turned off after the copy.
        Dim mireriaConfig As New MireriaConfig With {.DoNotRaisePropertyChanged = True}
        JsonConvert.PopulateObject(configuracao.PDVConfig, mireriaConfig)
        mireriaConfig.DoNotRaisePropertyChanged = False
    End Sub

End Class
End Namespace
