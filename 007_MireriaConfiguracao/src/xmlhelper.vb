Public Class XmlHelper

    Public Shared Function RecuperarPathParaItemDeConfiguracao(item As String) As String

        Dim path = String.Empty

        ' Define o path dependendo se é uma propriedade simples ou listada por tipo.

        Dim partes = item.Split("_")

        ' The group is the text before the first underscore, so "TEF_SITEF_HabilitarPix" gives
        ' "TEF". Without an underscore the group is "Outros".
        If partes.Length >= 2 Then
            path = partes(0)
        Else
            path = "Outros"
        End If

        Return path

    End Function

    ''' <summary>
    ''' Checks that the settings file (ProvedorConfiguracao.PATH) can be read as XML. A missing file
    ''' is made anew; a damaged one is made anew when recriar is True, else the read error is passed
    ''' on.
    ''' </summary>
    Public Shared Sub ValidarIntegridadeXMLsNecessarios(recriar As Boolean)
        Try
            ProvedorConfiguracao.RecriarArquivo()
            Dim documento As New Xml.XmlDocument
            documento.Load(ProvedorConfiguracao.PATH)
        Catch ex As Xml.XmlException When recriar
            IO.File.Delete(ProvedorConfiguracao.PATH)
            ProvedorConfiguracao.RecriarArquivo()
        End Try
    End Sub

End Class
