Namespace Global.NFeManager.API.v1.Models

    ''' <summary>
    ''' Resultado de uma chamada à SEFAZ: situação, motivo e o XML de resposta.
    ''' </summary>
    Public Class NFeRetornoModel
        Public Property cStat As String
        Public Property xMotivo As String
        Public Property respXML As System.Xml.XmlNode
    End Class

End Namespace
