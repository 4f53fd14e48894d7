Imports NFeManager.API
Imports ZalreBex.API.Models.XSD4
Imports ZalreBex.API.Models.XSD
Imports System.IO
Imports System.Xml
Imports System.Xml.Serialization
Imports System.Text
Imports System.Security.Cryptography
Imports System.Security.Cryptography.Xml
Imports System.Security.Cryptography.X509Certificates
Imports System.Xml.Linq
Imports System.Xml.Schema

Namespace Controllers
Public Class XmlController
    ''' <summary>
    ''' Coleção de erros encontrados durante a validação do XML contra o XSD
    ''' </summary>
    <ThreadStatic>
    Private Shared ValidacaoErros As List(Of String)

    ''' <summary>
    ''' String auxiliar utilizada na validação do XML
    ''' </summary>
    <ThreadStatic>
    Private Shared ValidacaoRejeicao As String = ""

    ''' <summary>
    ''' String auxiliar utilizada na validação do XML
    ''' </summary>
    <ThreadStatic>
    Private Shared ValidacaoItem As String = ""

    ''' <summary>
    ''' Gera XML a partir de uma classe
    ''' </summary>
    Public Shared Function CreateXML(ByVal YourClassObject As Object, Optional nsNFe As Boolean = True) As String
        Dim x As XmlSerializer = New XmlSerializer(YourClassObject.GetType)
        'Remove os atributos xsi e xsd do arquivo XML gerado
        Dim ns As XmlSerializerNamespaces = If(nsNFe, New XmlSerializerNamespaces(New XmlQualifiedName() {New XmlQualifiedName("", "http://www.portalfiscal.inf.br/nfe")}), Nothing)

        'Codifica com UpperCase UTF8
        Dim xmlWriterSettings As New XmlWriterSettings()
        xmlWriterSettings.Encoding = New UpperCaseUTF8Encoding()
        xmlWriterSettings.OmitXmlDeclaration = False

        'Serializa o objeto em xml
        Using memoryStream As New MemoryStream()

            ' The writer must be disposed before reading so its output is flushed into the stream.
            Using xmlWriter As XmlWriter = XmlWriter.Create(memoryStream, xmlWriterSettings)
                x.Serialize(xmlWriter, YourClassObject, ns)
            End Using

            ' Rewind after writing. Reading uses the same encoding that wrote the bytes.
            memoryStream.Position = 0
            Using streamReader As New StreamReader(memoryStream, xmlWriterSettings.Encoding)
                Return streamReader.ReadToEnd()
            End Using

        End Using

    End Function

    ''' <summary>
    ''' Cria um objeto Classe a partir de um XML
    ''' </summary>
    Public Shared Function CreateObject(ByVal XMLString As String, ByVal YourClassObject As Object) As Object

        'Transformações adequando o XML de retorno a Classe
        XMLString = XMLString.Replace("<xPais>Brasil</xPais>", "<xPais>BRASIL</xPais>")

        Dim x As XmlSerializer = New XmlSerializer(YourClassObject.GetType)
        Return x.Deserialize(New StringReader(XMLString))

    End Function

    ''' <summary>
    ''' Gera um objeto XmlDocument a partir de uma classe
    ''' </summary>
    Public Shared Function CreateXmlDoc(ByVal YourClassObject As Object, Optional nsNFe As Boolean = True, Optional OmitirCabecalhoXML As Boolean = False) As XmlDocument
        Dim _xmlDoc As XmlDocument = New XmlDocument()
        Dim x As XmlSerializer = New XmlSerializer(YourClassObject.GetType)
        'Remove os atributos xsi e xsd do arquivo XML gerado
        Dim ns As XmlSerializerNamespaces = If(nsNFe, New XmlSerializerNamespaces(New XmlQualifiedName() {New XmlQualifiedName("", "http://www.portalfiscal.inf.br/nfe")}), Nothing)

        'Codifica com UpperCase UTF8 e omite cabeçalho xml
        Dim xmlWriterSettings As New XmlWriterSettings()
        xmlWriterSettings.OmitXmlDeclaration = OmitirCabecalhoXML
        xmlWriterSettings.Encoding = New UpperCaseUTF8Encoding()

        Using memoryStream As New MemoryStream()

            Using xmlWriter As XmlWriter = XmlWriter.Create(memoryStream, xmlWriterSettings)
                x.Serialize(xmlWriter, YourClassObject, ns)
            End Using

            memoryStream.Position = 0
            ' Loading must happen inside the Using block, before the stream is disposed.
            _xmlDoc.Load(XmlReader.Create(memoryStream))

        End Using

        Return _xmlDoc

    End Function

    ''' <summary>
    ''' Gera XML a partir de uma string
    ''' </summary>
    ''' <returns>FilePath</returns>
    Public Shared Function CreateXmlFile(ByVal XML As String, ByVal FolderPath As String, ByVal FileName As String, Optional ByVal Indent As Boolean = True) As String
        ' Nothing compares equal to "" in VB, so null arguments also return "" without writing
        ' anything.
        If XML = "" Then Return ""
        If FolderPath = "" Then Return ""
        If FileName = "" Then Return ""

        'Verifica as barras invertidas
        FolderPath = FolderPath & If(Right(FolderPath, 1) = "\", "", "\")

        'Caminho do Arquivo XML
        Dim XMLPath As String = FolderPath & FileName & ".xml"

        'Verifica se a pasta existe
        If Directory.Exists(FolderPath) = False Then
            ' Creates any missing parent folders too.
            Directory.CreateDirectory(FolderPath)
        End If

        ' The indented path parses the XML, so malformed input throws before any file is written.
        ' An existing file is overwritten.
        If Indent Then
            ' Create a file to write to.
            File.WriteAllText(XMLPath, PrettyXml(XML))
        Else
            File.WriteAllText(XMLPath, XML)
        End If


        Return XMLPath

    End Function

    ''' <summary>
    ''' Valida e formata o XML
    ''' </summary>
    Public Shared Function PrettyXml(ByVal xml As String) As String
        Dim stringBuilder As New StringBuilder()
        ' Throws XmlException on malformed XML. The XML declaration is dropped from the output.
        Dim element = XElement.Parse(xml)

        Dim settings As New XmlWriterSettings()
        settings.OmitXmlDeclaration = True
        settings.Indent = True
        settings.NewLineOnAttributes = False


        Using xmlWriter As XmlWriter = XmlWriter.Create(stringBuilder, settings)
            element.Save(xmlWriter)
        End Using

        Return stringBuilder.ToString()

    End Function

    Public Shared Function getKbFromString(ByVal strValor As String) As Double
        ' Counts characters, not bytes, rounded to two decimals. 1536 characters gives 1.5.
        Return CDbl((strValor.Length / 1024.0F).ToString("0.00"))
    End Function

    ''' <summary>
    ''' Retorna o número do item selecionado no enum
    ''' </summary>
    Public Shared Function getEnum(ByVal TipoEnum As Type, ByVal xValor As String) As Integer
        Try
            If TipoEnum.IsAssignableFrom(GetType(ZalreBex.API.Models.XSD.TUf)) Or
                TipoEnum.IsAssignableFrom(GetType(ZalreBex.API.Models.XSD.TUfEmi)) Or
                TipoEnum.IsAssignableFrom(GetType(ZalreBex.API.Models.XSD.TUfCons)) Or
                TipoEnum.IsAssignableFrom(GetType(ZalreBex.API.Models.XSD.TEnderEmiXPais)) Or
                TipoEnum.IsAssignableFrom(GetType(ZalreBex.API.Models.XSD4.TUf)) Or
                TipoEnum.IsAssignableFrom(GetType(ZalreBex.API.Models.XSD4.TUfEmi)) Or
                TipoEnum.IsAssignableFrom(GetType(ZalreBex.API.Models.XSD4.TNFeInfNFeIdeIndIntermed)) Or
                TipoEnum.IsAssignableFrom(GetType(ZalreBex.API.Models.XSD4.TEnderEmiXPais)) Then

                ' UF and country enums use the XSD values as names. The other enums are looked up
                ' with an "Item" prefix.
                Return CUInt([Enum].Parse(TipoEnum, xValor))
            Else
                Return CUInt([Enum].Parse(TipoEnum, "Item" & xValor))
            End If

        Catch ex As Exception
            ' Any failure, including an unknown value, returns 0, so 0 cannot be told apart from a
            ' failed lookup.
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Retorna o código do Estado com base na sua sigla
    ''' </summary>
    Public Shared Function getcUF(ByVal UF As String) As String
        Select Case UF
            Case "RO"
                Return "11"
            Case "AC"
                Return "12"
            Case "AM"
                Return "13"
            Case "RR"
                Return "14"
            Case "PA"
                Return "15"
            Case "AP"
                Return "16"
            Case "TO"
                Return "17"
            Case "MA"
                Return "21"
            Case "PI"
                Return "22"
            Case "CE"
                Return "23"
            Case "RN"
                Return "24"
            Case "PB"
                Return "25"
            Case "PE"
                Return "26"
            Case "AL"
                Return "27"
            Case "SE"
                Return "28"
            Case "BA"
                Return "29"
            Case "MG"
                Return "31"
            Case "ES"
                Return "32"
            Case "RJ"
                Return "33"
            Case "SP"
                Return "35"
            Case "PR"
                Return "41"
            Case "SC"
                Return "42"
            Case "RS"
                Return "43"
            Case "MS"
                Return "50"
            Case "MT"
                Return "51"
            Case "GO"
                Return "52"
            Case "DF"
                Return "53"
            Case "EX"
                Return "99"
            Case Else
                ' Any abbreviation not listed returns an empty string.
                Return ""
        End Select

    End Function

    ''' <summary>
    ''' Função para gerar a Chave da NFe a partir dos seus elementos
    ''' </summary>
    Public Shared Function getChNFe(ByVal cUF As String, ByVal AAMM As String, ByVal CNPJ As String, ByVal [mod] As String, ByVal serie As String, ByVal nNF As String, ByVal tpEmis As String, Optional ByVal cNF As String = "") As String

        'Verifica tamanhos
        cUF = Long.Parse(Left(CStr(Uteis.nz(cUF, 0)), 2)).ToString("00")
        ' Each field is cut to its width with Left, then padded with zeros. "5" becomes "05", and
        ' "123" as cUF becomes "12". Non-numeric text makes Long.Parse throw.
        AAMM = Long.Parse(Left(CStr(Uteis.nz(AAMM, 0)), 4)).ToString("0000")
        CNPJ = Long.Parse(Left(CStr(Uteis.nz(CNPJ, 0)), 14)).ToString("00000000000000")
        [mod] = Long.Parse(Left(CStr(Uteis.nz([mod], 0)), 2)).ToString("00")
        serie = Long.Parse(Left(CStr(Uteis.nz(serie, 0)), 3)).ToString("000")
        nNF = Long.Parse(Left(CStr(Uteis.nz(nNF, 0)), 9)).ToString("000000000")
        tpEmis = Long.Parse(Left(CStr(Uteis.nz(tpEmis, 0)), 1)).ToString("0")

        'Verifica cNF
        If cNF = "" Then
            ' When no cNF is given, it is derived from the other fields, so the same fields give
            ' the same cNF within a process.
            cNF = getcNF(cUF, AAMM, CNPJ, [mod], serie, nNF, tpEmis)
        Else
            cNF = Long.Parse(Left(CStr(Uteis.nz(cNF, 0)), 8)).ToString("00000000")
        End If

        'cdv is the parity control number, calculated based on all the above digits. 
        Dim w As New StringBuilder
        ' Field order and widths make the 43-digit body: 2+4+14+2+3+9+1+8. The check digit
        ' appended below brings it to 44.
        w.Append(cUF)
        w.Append(AAMM)
        w.Append(CNPJ)
        w.Append([mod])
        w.Append(serie)
        w.Append(nNF)
        w.Append(tpEmis)
        w.Append(cNF)

        w.Append(getChNFeDV(w.ToString))

        Return w.ToString
    End Function

    ''' <summary>
    ''' Gera o valor para o campo cNF
    ''' </summary>
    Public Shared Function getcNF(ByVal cUF As String, ByVal AAMM As String, ByVal CNPJ As String, ByVal [mod] As String, ByVal serie As String, ByVal nNF As String, ByVal tpEmis As String) As String

        'Verifica tamanhos
        cUF = Long.Parse(Left(CStr(Uteis.nz(cUF, 0)), 2)).ToString("00")
        AAMM = Long.Parse(Left(CStr(Uteis.nz(AAMM, 0)), 4)).ToString("0000")
        CNPJ = Long.Parse(Left(CStr(Uteis.nz(CNPJ, 0)), 14)).ToString("00000000000000")
        [mod] = Long.Parse(Left(CStr(Uteis.nz([mod], 0)), 2)).ToString("00")
        serie = Long.Parse(Left(CStr(Uteis.nz(serie, 0)), 3)).ToString("000")
        nNF = Long.Parse(Left(CStr(Uteis.nz(nNF, 0)), 9)).ToString("000000000")
        tpEmis = Long.Parse(Left(CStr(Uteis.nz(tpEmis, 0)), 1)).ToString("0")

        Dim w As New StringBuilder
        w.Append(cUF)
        w.Append(AAMM)
        w.Append(CNPJ)
        w.Append([mod])
        w.Append(serie)
        w.Append(nNF)
        w.Append(tpEmis)

        ' Absolute hash value, padded to at least 8 digits, then the first 8 are kept. 42 gives
        ' "00000042" and 1234567890 gives "12345678".
        Return Left(Math.Abs(w.ToString.GetHashCode).ToString("00000000"), 8)
    End Function

    ''' <summary>
    ''' Gera o valor do cNF utilizado pelo antigo sistema da ZalreBex baseado em uma sequencia crescente do número da nota
    ''' </summary>
    Public Shared Function getcNFAntigo(ByVal nNF As String) As String
        ' nNF must parse as Int32 or this throws.
        Dim cCalNF As Int32 = Convert.ToInt32(nNF)
        Dim cDv As String = cCalNF.ToString("00000000")
        For x As Int32 = 0 To 8
            Dim Sum As Int32 = 0
            For i As Int32 = 0 To 8
                Sum += Convert.ToInt32(cDv(i)) * (i + 1)
                cDv = (Sum Mod 11).ToString.Trim & cDv
            Next
        Next
        Return Convert.ToInt32(cDv.Substring(0, 8))
    End Function

    ''' <summary>
    ''' Retorna o DV da Chave da NFe com base no seu conteudo
    ''' </summary>
    Private Shared Function getChNFeDV(ByVal chNFe As String) As String
        Dim peso As Integer = 2
        Dim soma As Integer = 0
        Dim d1 As Integer
        For i = Len(chNFe) To 1 Step -1
            ' Check digit of the 43-digit key. Digits are weighted 2 to 9 from the right, cycling
            ' back to 2, and the sum is taken mod 11. A remainder of 0 or 1 gives 0; otherwise the
            ' digit is 11 minus the remainder. For "12": 2*2 + 1*3 = 7, and 11 - 7 = 4.
            soma = soma + Val(Mid(chNFe, i, 1) * peso)
            peso = IIf(peso >= 9, 2, peso + 1)
        Next
        d1 = soma Mod 11
        Select Case d1
            Case 0, 1
                d1 = 0
            Case Is > 1
                d1 = Str(Val(11 - d1))
        End Select
        Return d1
    End Function

    ''' <summary>
    ''' Assina um XML utilizando um certificado digital
    ''' </summary>
    ''' <param name="documentXml">Documento que será assinado</param>
    ''' <param name="referUri">Tag que será utilizada para assinar, com o nome do ID</param>
    ''' <param name="Certificado">Certificado utilizado para assinar</param>
    Public Shared Function AssinarXml(ByVal documentXml As XmlDocument, ByVal referUri As String, ByVal Certificado As X509Certificate2) As XmlElement
        Try

            'inicializa a classe que efetua a assinatura do objeto XML
            Dim sig As SignedXml
            'instancia a classe com o documento XML que será assinado
            sig = New SignedXml(documentXml)
            'utiliza a chave privada do certificado
            sig.SigningKey = Certificado.PrivateKey
            'o leiaute da NF-e pede RSA-SHA1
            sig.SignedInfo.SignatureMethod = SignedXml.XmlDsigRSASHA1Url

            'objeto do tipo reference que informa o caminho a ser seguido para encontrar
            'a informação que será assinada
            Dim reference As Reference = New Reference()
            reference.Uri = referUri
            reference.DigestMethod = SignedXml.XmlDsigSHA1Url

            'instancia o objeto do tipo XmlDsigEnvelopedSignatureTransform, pois a assinatura
            'é envelopada, isto é, ela está incluída dentro da NFe
            reference.AddTransform(New XmlDsigEnvelopedSignatureTransform())

            'instancia o objeto do tipo XmlDsigC14NTransform, que informa que é aplicado
            'a regra de formatação Canonicalization
            reference.AddTransform(New XmlDsigC14NTransform())

            'adiciona a referencia ao documento
            sig.AddReference(reference)

            'instancia um objeto com as informações doCertificado a ser utilizado na assinatura
            Dim keyInfo As KeyInfo = New KeyInfo()
            keyInfo.AddClause(New KeyInfoX509Data(Certificado))
            sig.KeyInfo = keyInfo

            sig.ComputeSignature()

            ' Only the Signature element is returned. The caller must append it inside the signed
            ' element for the enveloped transform to match. referUri is "#" followed by the Id
            ' attribute value, and the certificate must hold a private key.
            Return sig.GetXml()

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Valida um XML com base em um arquivo XSD
    ''' </summary>
    ''' <param name="FilePathXSD">Caminho do arquivo XSD a ser utilizado na Validação. Exemplo: "c:\Schemas\PL_006_V4\consReciNFe_v4.00.xsd"</param>
    Public Shared Function ValidarXml(ByVal documentXml As XmlNode, ByVal FilePathXSD As String) As List(Of String)
        Try
            Dim settings As XmlReaderSettings = New XmlReaderSettings()

            ' Errors and context live in per-thread shared fields.
            ' Each call starts a new list.
            ValidacaoErros = New List(Of String)

            If File.Exists(FilePathXSD) = False Then
                ValidacaoErros.Add("Arquivo de validação XSD não encontrado: " + FilePathXSD)
                ' A missing XSD is reported as an error entry instead of throwing.
                Return ValidacaoErros
            End If

            AddHandler settings.ValidationEventHandler, AddressOf ValidationEventHandler
            settings.ValidationType = ValidationType.Schema
            settings.ValidationFlags = XmlSchemaValidationFlags.AllowXmlAttributes
            ' Relative includes inside the XSD are resolved from its own file path.
            Using xsdReader As XmlReader = XmlReader.Create(FilePathXSD)
                settings.Schemas.Add("http://www.portalfiscal.inf.br/nfe", xsdReader)
            End Using

            Using reader As XmlReader = XmlReader.Create(New StringReader(documentXml.OuterXml), settings)
                While reader.Read()
                    If reader.Name = "det" And reader.NodeType = XmlNodeType.Element Then
                        ' The label uses the first attribute of det.
                        ValidacaoItem = "No item " & reader.GetAttribute(0) & " "
                    End If

                    If reader.Name = "det" And reader.NodeType = XmlNodeType.EndElement Then
                        ValidacaoItem = ""
                    End If

                    If reader.Name = "emit" And reader.NodeType = XmlNodeType.Element Then
                        ValidacaoItem = "No Emitente "
                    End If
                    If reader.Name = "emit" And reader.NodeType = XmlNodeType.EndElement Then
                        ValidacaoItem = ""
                    End If

                    If reader.Name = "dest" And reader.NodeType = XmlNodeType.Element Then
                        ValidacaoItem = "No Destinatario "
                    End If
                    If reader.Name = "dest" And reader.NodeType = XmlNodeType.EndElement Then
                        ValidacaoItem = ""
                    End If

                    ' The handler runs inside Read, so this check comes after the context updates.
                    ' An error on an opening tag gets that element's label. On a closing tag the
                    ' label is already cleared. Resetting afterwards adds each message once.
                    If ValidacaoRejeicao <> "" Then
                        ValidacaoErros.Add("Rejeição: " + ValidacaoItem + ValidacaoRejeicao)
                    End If
                    ValidacaoRejeicao = ""
                End While
            End Using

            Return ValidacaoErros

        Catch ex As Exception
            Throw
        End Try
    End Function

    Private Shared Sub ValidationEventHandler(ByVal sender As Object, ByVal args As ValidationEventArgs)
        ValidacaoRejeicao = ""

        ' These replacements only match the Portuguese wording of the runtime's validation
        ' messages. Other languages pass through unchanged.
        ValidacaoRejeicao = Replace(args.Exception.Message, "http://www.portalfiscal.inf.br/nfe:", "")
        ValidacaoRejeicao = Replace(ValidacaoRejeicao, " - Falha na restrição Enumeration.", "")
        ValidacaoRejeicao = Replace(ValidacaoRejeicao, " - Falha na restrição Pattern.", "")
        ValidacaoRejeicao = Replace(ValidacaoRejeicao, " no espaço para nome 'http://www.portalfiscal.inf.br/nfe'", "")
        ValidacaoRejeicao = Replace(ValidacaoRejeicao, " no espaço para nome 'http://www.w3.org/2000/09/xmldsig#'", "")

        If ValidacaoRejeicao.Contains("Lista de possíveis elementos esperados:") Then
            ValidacaoRejeicao = Replace(Trim(Mid(ValidacaoRejeicao, ValidacaoRejeicao.IndexOf("Lista de possíveis elementos esperados:"))), "Lista de possíveis elementos esperados:", "O elemento") + " era esperado."
            ' This removes every period, including the one just appended.
            ValidacaoRejeicao = Replace(ValidacaoRejeicao, ".", "")
        End If

        If ValidacaoRejeicao.Contains("é inválido dependendo do tipo de dados") Then
            ValidacaoRejeicao = Left(ValidacaoRejeicao, ValidacaoRejeicao.IndexOf("é inválido dependendo do tipo de dados")) + "não era esperado por ele." + If(ValidacaoRejeicao.Contains("O comprimento real é maior"), " O comprimento do valor é maior ou menor que o permitido.", "")
        End If

    End Sub

    ''' <summary>
    ''' Retorna o valor da TAG QRCode do XML
    ''' </summary>
    Public Shared Function getQRCodeHash(ByVal cUF As String, ByVal chNFe As String, ByVal tpAmb As String, ByVal dhEmi As String, ByVal vNF As String, ByVal vICMS As String, ByVal digVal As String, ByVal cIdToken As String, ByVal CSC As String, Optional ByVal cDest As String = "", Optional ByVal nVersao As String = "100", Optional ByVal Contingencia As Boolean = False) As String
        Try
            Dim strQRCodeHash As String = ""
            Dim strQRCodeParameter As String = ""

            'Retorna a URL do QR Code
            strQRCodeHash = getURL(cUF, tpAmb, nVersao, False)

            'Verifica versão do layout
            If nVersao = "100" Then
                'Layout 1.0

                'Monta o conteudo hash
                strQRCodeParameter = strQRCodeParameter & "chNFe=" & chNFe
                strQRCodeParameter = strQRCodeParameter & "&nVersao=" & nVersao
                strQRCodeParameter = strQRCodeParameter & "&tpAmb=" & tpAmb
                If cDest <> "" Then strQRCodeParameter = strQRCodeParameter & "&cDest=" & cDest
                strQRCodeParameter = strQRCodeParameter & "&dhEmi=" & DecimalToExa(dhEmi)
                strQRCodeParameter = strQRCodeParameter & "&vNF=" & vNF
                strQRCodeParameter = strQRCodeParameter & "&vICMS=" & vICMS
                strQRCodeParameter = strQRCodeParameter & "&digVal=" & DecimalToExa(digVal)

                'Acrecenta no final o IdToken e o CSC
                Dim cHashQRCode As String = getSHA1Hash(strQRCodeParameter & "&cIdToken=" & cIdToken & CSC)

                'Monta o link com os parametros
                strQRCodeParameter = strQRCodeHash & "?" & strQRCodeParameter

                strQRCodeParameter = strQRCodeParameter & "&cIdToken=" & cIdToken
                strQRCodeParameter = strQRCodeParameter & "&cHashQRCode=" & cHashQRCode
            Else
                'Layout 2.0

                'Monta o conteudo hash
                strQRCodeParameter = strQRCodeParameter & chNFe
                ' Every nVersao other than "100" uses this 2.0 layout.
                strQRCodeParameter = strQRCodeParameter & "|2"
                strQRCodeParameter = strQRCodeParameter & "|" & tpAmb
                ' In contingency the day of month, vNF and the hex digest also go into the hashed
                ' string. Online emission hashes only key, version and environment.
                If Contingencia Then
                    strQRCodeParameter = strQRCodeParameter & "|" & Convert.ToDateTime(dhEmi).ToString("dd")
                    strQRCodeParameter = strQRCodeParameter & "|" & vNF
                    strQRCodeParameter = strQRCodeParameter & "|" & DecimalToExa(digVal)
                End If

                If Not String.IsNullOrEmpty(cIdToken) Then
                    ' Leading zeros are removed so "000001" becomes "1". The same value then goes
                    ' into both the hash and the link. Non-numeric text throws.
                    cIdToken = Convert.ToInt32(cIdToken).ToString()
                End If

                Dim cHashQRCode As String = getSHA1Hash(strQRCodeParameter & "|" & cIdToken & CSC)

                'Monta o link com os parametros
                strQRCodeParameter = strQRCodeHash & "?p=" & strQRCodeParameter

                strQRCodeParameter = strQRCodeParameter & "|" & cIdToken
                strQRCodeParameter = strQRCodeParameter & "|" & cHashQRCode
            End If

            Return strQRCodeParameter

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Retorna a URL do QRCode ou URL de consulta
    ''' </summary>
    Public Shared Function getURL(cUF As String, tpAmb As String, Optional nVersao As String = "100", Optional UrlConsultaChave As Boolean = True) As String
        ' An unknown cUF gives Nothing here, and the array built next then throws
        ' NullReferenceException.
        Dim listaURLs As Alrarel.ConsultaUrlNfce.Api.Model.UrlsNfCe = Alrarel.ConsultaUrlNfce.Api.Consultar.GetUrls().FirstOrDefault(Function(x) x.CodigoUf = cUF)

        'INÍCIO - Definição da URL de QRCode
        'Dependendo da sua UF e do ambiente, a URL de QRCode é diferente
        'https://www.nfe.fazenda.gov.br/portal/exibirArquivo.aspx?conteudo=7R/eP0um5W4=
        Dim listaURLsQRCode = {listaURLs.UrlProducaoQrcode, listaURLs.UrlHomologacaoQrcode, "", "", listaURLs.UrlProducaoConsulta, listaURLs.UrlHomologacaoConsulta}

        Dim strURL As String

        If Not UrlConsultaChave Then
            ' Array slots: 0 production QR, 1 homologation QR, 2 and 3 empty, 4 production lookup,
            ' 5 homologation lookup. tpAmb "1" maps to production and "2" to homologation.
            strURL = listaURLsQRCode(Integer.Parse(tpAmb) - 1)
        Else
            If nVersao = "100" Then
                ' Version 100 lands on slot 2 or 3, so the lookup URL is empty for this layout.
                strURL = listaURLsQRCode(Integer.Parse(tpAmb) + 1)

            ElseIf nVersao = "200" Then
                ' Version 200 with tpAmb "2" gives slot 5, the homologation lookup URL.
                strURL = listaURLsQRCode(Integer.Parse(tpAmb) + 3)

            Else
                strURL = listaURLsQRCode(Integer.Parse(tpAmb) - 1)
            End If
        End If

        Return strURL
    End Function

    ''' <summary>
    ''' Retorna o valor da TAG QRCode do XML em uma seção CDATA
    ''' </summary>
    Public Shared Function getQRCodeHashCDATA(ByVal cUF As String, ByVal chNFe As String, ByVal tpAmb As String, ByVal dhEmi As String, ByVal vNF As String, ByVal vICMS As String, ByVal digVal As String, ByVal cIdToken As String, ByVal CSC As String, Optional ByVal cDest As String = "", Optional ByVal nVersao As String = "100", Optional ByVal Contingencia As Boolean = False) As XmlCDataSection
        Dim doc = New XmlDocument()
        ' The CDATA node belongs to this throwaway document. It must be imported into the target
        ' document before it is appended.
        Return doc.CreateCDataSection(getQRCodeHash(cUF, chNFe, tpAmb, dhEmi, vNF, vICMS, digVal, cIdToken, CSC, cDest, nVersao, Contingencia))
    End Function

    Private Shared Function DecimalToExa(Texto As String) As String
        Dim sValor As String
        sValor = String.Empty
        For i = 0 To Texto.Length - 1 Step 1
            Dim CharcodeN As Integer
            Dim hexa As String
            CharcodeN = Char.ConvertToUtf32(Texto, i)
            ' Lowercase hex with no padding. "A1" becomes "4131".
            hexa = CharcodeN.ToString("x")
            sValor = (sValor & hexa)
        Next
        Return sValor
    End Function

    Private Shared Function getSHA1Hash(strToHash As String) As String
        Dim strResult As String
        strResult = ""

        Dim sha1Obj As SHA1CryptoServiceProvider
        sha1Obj = New SHA1CryptoServiceProvider()
        Dim bytesToHash() As Byte
        ' ASCII encoding, so any non-ASCII character is hashed as '?'. The result is 40 lowercase
        ' hex characters.
        bytesToHash = System.Text.Encoding.ASCII.GetBytes(strToHash)
        bytesToHash = sha1Obj.ComputeHash(bytesToHash)

        For Each b As Byte In bytesToHash
            strResult += b.ToString("x2")
        Next

        Return strResult
    End Function

End Class
End Namespace
