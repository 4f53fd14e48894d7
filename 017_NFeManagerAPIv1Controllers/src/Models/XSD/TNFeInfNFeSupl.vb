Namespace Global.NFeManager.API.v1.Models.XSD

    Partial Public Class TNFeInfNFeSupl

        ''' <summary>
        ''' O QR-Code como seção CDATA (XmlController.getQRCodeHashCDATA); seu texto é o de qrCode.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnore()>
        Public Property qrCodeCDATA As System.Xml.XmlCDataSection
            Get
                Return New System.Xml.XmlDocument().CreateCDataSection(qrCode)
            End Get
            Set(value As System.Xml.XmlCDataSection)
                qrCode = value.Data
            End Set
        End Property

    End Class

End Namespace
