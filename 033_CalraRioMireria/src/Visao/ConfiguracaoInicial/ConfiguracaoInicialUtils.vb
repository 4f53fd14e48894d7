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

    ''' <summary>True when a settings file was chosen and copied in.</summary>
    Public Shared Function ImportarConfiguracaoXML() As Boolean
        Using dialogo As New OpenFileDialog With {.Filter = "Configuração (*.xml)|*.xml", .Title = "Importar configuração"}
            If dialogo.ShowDialog() <> DialogResult.OK Then Return False
            IO.File.Copy(dialogo.FileName, ProvedorConfiguracao.PATH, True)
        End Using
        Call New MireriaConfig().Reload()
        Return True
    End Function

    ''' <summary>True when the configuration held settings and they were copied.</summary>
    Public Shared Function ClonarConfiguracao(configuracao As ECFConfig) As Boolean
        If String.IsNullOrEmpty(configuracao?.PDVConfig) Then Return False
        ' The settings are saved once, when the switch is turned off after the copy.
        Dim mireriaConfig As New MireriaConfig With {.DoNotRaisePropertyChanged = True}
        JsonConvert.PopulateObject(configuracao.PDVConfig, mireriaConfig)
        mireriaConfig.DoNotRaisePropertyChanged = False
        Return True
    End Function

End Class
End Namespace
