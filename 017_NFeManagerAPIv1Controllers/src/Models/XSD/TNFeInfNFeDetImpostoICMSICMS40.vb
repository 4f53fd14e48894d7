Namespace Global.NFeManager.API.v1.Models.XSD

    ''' <summary>
    ''' Mono's xsd gives motDesICMS (in the optional vICMSDeson/motDesICMS pair of the schema) no
    ''' Specified flag, so the serializer always wrote it, alone, which the schema refuses: with
    ''' motDesICMSSpecified the element is written only when set (as xsd.exe generates it).
    ''' </summary>
    Partial Public Class TNFeInfNFeDetImpostoICMSICMS40

        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Public Property motDesICMSSpecified As Boolean

    End Class

End Namespace
