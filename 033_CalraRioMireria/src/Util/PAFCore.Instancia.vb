Imports Mireria.Configuracao

Namespace Util
 Partial Public Class PAFCore

    Private Shared mInstancia As PAFCore

    ''' <summary>
    ''' The one PAF-ECF helper of the program.
    ''' </summary>
    Public Shared Function GetInstancia() As PAFCore
        If mInstancia Is Nothing Then mInstancia = New PAFCore()
        Return mInstancia
    End Function

    ''' <summary>
    ''' Works out the MD5 of the program's executable into Informacoes.MD5 ("MD-5: " and the hash),
    ''' the value the PAF records and reports print.
    ''' </summary>
    Public Sub GerarMD5()
        Using md5 = System.Security.Cryptography.MD5.Create(), arquivo = IO.File.OpenRead(Reflection.Assembly.GetEntryAssembly().Location)
            Informacoes.MD5 = "MD-5: " & BitConverter.ToString(md5.ComputeHash(arquivo)).Replace("-", "").ToUpperInvariant()
        End Using
    End Sub

 End Class
End Namespace
