Namespace Models.XSD
    ' Mono's xsd gives no motDesICMSSpecified to motDesICMS (in the optional vICMSDeson/motDesICMS pair),
    ' so the serializer would always write it; with this flag it is written only when set (or read).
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
