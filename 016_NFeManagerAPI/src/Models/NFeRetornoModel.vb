Imports System.Xml

Namespace Models
    ''' <summary>
    ''' What a SEFAZ call returns to NFeController's callers: status code and reason, and the answer as XML.
    ''' </summary>
    Public Class NFeRetornoModel
        Public Property cStat As String
        Public Property xMotivo As String
        Public Property respXML As XmlNode
    End Class

    ''' <summary>
    ''' Answer of a look-up by access key, with the authorization protocol's data when there is one.
    ''' </summary>
    Public Class NFeRetornoModelNota
        Inherits NFeRetornoModel
        Public Property chNFe As String
        Public Property dhReciboNFe As String
        Public Property nProtNFe As String
        Public Property DigestValue As Byte()
    End Class
End Namespace
