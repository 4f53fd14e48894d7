Namespace Models.XSD4
    ' Mono's xsd gives no UFPagSpecified to UFPag (an enum in the optional CNPJPag/UFPag pair of detPag),
    ' so the serializer would always write it; with this flag it is written only when set (or read).
    Partial Public Class TNFeInfNFePagDetPag
        <System.Xml.Serialization.XmlIgnore()> Public Property UFPagSpecified As Boolean
    End Class
    ' The same for motDesICMS (in the optional vICMSDeson/motDesICMS pair) and ICMS15's motRedAdRem.
    Partial Public Class TNFeInfNFeDetImpostoICMSICMS15
        <System.Xml.Serialization.XmlIgnore()> Public Property motRedAdRemSpecified As Boolean
    End Class
    Partial Public Class TNFeInfNFeDetImpostoICMSICMS20
        <System.Xml.Serialization.XmlIgnore()> Public Property motDesICMSSpecified As Boolean
    End Class
    Partial Public Class TNFeInfNFeDetImpostoICMSICMS30
        <System.Xml.Serialization.XmlIgnore()> Public Property motDesICMSSpecified As Boolean
    End Class
    Partial Public Class TNFeInfNFeDetImpostoICMSICMS40
        <System.Xml.Serialization.XmlIgnore()> Public Property motDesICMSSpecified As Boolean
    End Class
    Partial Public Class TNFeInfNFeDetImpostoICMSICMS70
        <System.Xml.Serialization.XmlIgnore()> Public Property motDesICMSSpecified As Boolean
    End Class
    Partial Public Class TNFeInfNFeDetImpostoICMSICMS90
        <System.Xml.Serialization.XmlIgnore()> Public Property motDesICMSSpecified As Boolean
    End Class
End Namespace
