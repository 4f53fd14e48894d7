''' <summary>
''' Sobe o SEFAZ de teste (stubs/Sefaz) numa porta livre de 127.0.0.1 e aponta para ele a
''' configuração SefazUrlBase do 017.
''' </summary>
Public Class SefazLocal
    Implements IDisposable

    Private ReadOnly Servidor As Sefaz.SefazServer

    Public Sub New()
        Servidor = New Sefaz.SefazServer(StandInHttp.Portas.Livre())
        Servidor.Start()
        Global.NFeManager.API.v1.Controllers.My.MySettings.Default.SefazUrlBase = Servidor.Url
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Global.NFeManager.API.v1.Controllers.My.MySettings.Default.SefazUrlBase = ""
        Servidor.Dispose()
        ' Sem MONO_IOMAP os "\" do 017 viram parte dos nomes: apaga tudo o que começa pela pasta.
        Dim padrao = Path.GetFileName(NFCe310.PastaTemp) & "*"
        For Each d In Directory.GetDirectories(Path.GetTempPath(), padrao)
            Directory.Delete(d, True)
        Next
        For Each f In Directory.GetFiles(Path.GetTempPath(), padrao)
            File.Delete(f)
        Next
    End Sub

End Class
