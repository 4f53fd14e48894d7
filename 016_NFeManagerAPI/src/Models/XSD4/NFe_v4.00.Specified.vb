Namespace Models.XSD4
    ' Mono's xsd gives no UFPagSpecified to UFPag (an enum in the optional CNPJPag/UFPag pair of detPag),
    ' so the serializer would always write it; with this flag it is written only when set (or read).
    Partial Public Class TNFeInfNFePagDetPag
        <System.Xml.Serialization.XmlIgnore()> Public Property UFPagSpecified As Boolean
    End Class
End Namespace
