' Downloads an executable from the configured URL to the user's desktop and starts it, first
' asking whether to refresh it when a copy already exists. AbrirRemoto chooses the path and
' decides; Util_DownloadFileUrl downloads and saves the bytes, throwing on any non-200 status, so
' Process.Start never runs after a failed download.
Option Compare Text

Imports System.IO
Imports Mireria.Configuracao

Namespace Util.AcessoRemoto
''' <summary>
'''     Módulo para acesso remoto
''' </summary>
Public Class AcessoRemoto


    Public Shared Sub AbrirRemoto()

        Dim url = MireriaConfig.AcessoRemoto_UrlDownload
        ' A name only: a rooted "\..." made Path.Combine drop the desktop folder.
        Dim SaveToPath = "ACESSO REMOTO.exe"
        Dim caminho As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Desktop), SaveToPath)

        If (File.Exists(caminho)) Then
            ' The second button (No) is the default, so pressing Enter keeps and runs the existing
            ' copy.
            If (MsgBox("Deseja atualizar o aplicativo remoto?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + vbDefaultButton2, "Aviso") = MsgBoxResult.Yes) Then
                Util_DownloadFileUrl(url, caminho)
                Process.Start(caminho)
            Else
                Process.Start(caminho)
            End If

        Else
            Util_DownloadFileUrl(url, caminho)
            Process.Start(caminho)
        End If

    End Sub


    Private Shared Sub Util_DownloadFileUrl(url As String, SaveToPath As String)

        url = "https://" & Replace(Replace(url, "https://", "", Compare:=vbTextCompare), "http://", "", Compare:=vbTextCompare)

        Dim objXmlHttpReq = CreateObject("Microsoft.XMLHTTP") 'Object    
        Dim objADOStream  'Object    

        With objXmlHttpReq
            ' False makes Send block until the response arrives.
            .Open("GET", url, False)
            ' A value matching no ETag keeps the server from answering 304 without a body.
            .setRequestHeader("If-None-Match", "\doesnt-match-anything\")
            .Send
        End With

        url = objXmlHttpReq.responseBody.ToString()

        If objXmlHttpReq.Status = 200 Then
            objADOStream = CreateObject("ADODB.Stream")
            objADOStream.Open
            ' Type 1 is binary, and SaveToFile option 2 overwrites an existing file.
            objADOStream.Type = 1
            objADOStream.Write(objXmlHttpReq.responseBody)
            objADOStream.SaveToFile(SaveToPath, 2)
            objADOStream.Close

        Else
            Throw New Exception("Erro ao baixar o aplicativo remoto (HTTP " & objXmlHttpReq.Status & ").")
        End If

    End Sub

End Class
End Namespace
