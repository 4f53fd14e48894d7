Imports System.Security.Cryptography.X509Certificates
Imports System.Security.Cryptography.Xml
Imports System.Reflection
Imports System.IO
Imports System.Xml.Serialization
Imports System.Xml
Imports System.Text

''' <summary>
''' Shared helpers only; the validation fields further down are the class's only state.
''' </summary>
Public Class XmlController

    ''' <summary>
    ''' Function para gerar o XML de uma classe objeto
    ''' </summary>
    ''' <param name="YourClassObject">Informe a classe que será convertida para XML.</param>
    ''' <param name="nsNFe">Opcional. Variavel Boolean para definir se o XML gerado possuirá o Namespace da NFe (xmlns="http://www.portalfiscal.inf.br/nfe"). Valor padrão "True".</param>
    Public Shared Function CreateXML(ByVal YourClassObject As Object, Optional nsNFe As Boolean = True) As String

        Dim xmlDoc As New XmlDocument() 'Represents an XML document, 
        ' Initializes a new instance of the XmlDocument class.          
        Dim xmlSerializer As New XmlSerializer(YourClassObject.GetType())
        Dim xmlns As New XmlSerializerNamespaces
        ' The empty prefix makes the NFe namespace the default one. Passing these namespaces
        ' also stops the serializer from adding its xsi and xsd declarations, which it adds
        ' when nsNFe is False.
        xmlns.Add("", "http://www.portalfiscal.inf.br/nfe")

        ' Creates a stream whose backing store is memory. 
        Using xmlStream As New MemoryStream()
            If nsNFe = True Then
                xmlSerializer.Serialize(xmlStream, YourClassObject, xmlns)
            Else
                xmlSerializer.Serialize(xmlStream, YourClassObject)
            End If
            ' Serialize leaves the stream at its end; without rewinding, Load finds no content
            ' and throws.
            xmlStream.Position = 0
            'Loads the XML document from the specified string.
            xmlDoc.Load(xmlStream)

            Return xmlDoc.InnerXml
        End Using

    End Function

    ''' <summary>
    ''' Function para gerar uma instância de um objeto XML
    ''' </summary>
    ''' <param name="XMLString">Cadeia de caracteres XML que define o Objeto que será instanciado.</param>
    ''' <param name="YourClassObject">Informe a Classe que receberá as propriedades instanciadas.</param>
    Public Shared Function CreateObject(XMLString As String, YourClassObject As Object) As Object

        ' Only this exact text is rewritten to uppercase before deserializing; other spellings
        ' of the country name pass through unchanged.
        XMLString = XMLString.Replace("<xPais>Brasil</xPais>", "<xPais>BRASIL</xPais>")

        ' YourClassObject only supplies the type. A new instance is returned and the caller's
        ' object is left untouched.
        Dim xmlSerializer As New XmlSerializer(YourClassObject.GetType())
        Return xmlSerializer.Deserialize(New System.IO.StringReader(XMLString))

    End Function

    ''' <summary>
    ''' Cria um Objeto do Tipo XML (System.Xml.XmlDocument) a partir de uma Classe.
    ''' </summary>
    ''' <param name="YourClassObject">Classe que deseja atribuir ao objeto XML</param>
    ''' <param name="nsNFe">Opcional. Variavel Boolean para definir se o XML gerado possuirá o Namespace da NFe (xmlns="http://www.portalfiscal.inf.br/nfe"). Valor padrão "True".</param>
    ''' <returns>Retorna um objeto XML</returns>
    Public Shared Function CreateXmlDoc(YourClassObject As Object, Optional nsNFe As Boolean = True) As System.Xml.XmlDocument

        Dim xmlDoc As New XmlDocument() 'Represents an XML document, 
        ' Initializes a new instance of the XmlDocument class.          
        Dim xmlSerializer As New XmlSerializer(YourClassObject.GetType())
        Dim xmlns As New XmlSerializerNamespaces
        xmlns.Add("", "http://www.portalfiscal.inf.br/nfe")

        ' Creates a stream whose backing store is memory. 
        Using xmlStream As New MemoryStream()
            ' Same serialization as CreateXML, but the loaded document is returned instead of
            ' its text.
            If nsNFe = True Then
                xmlSerializer.Serialize(xmlStream, YourClassObject, xmlns)
            Else
                xmlSerializer.Serialize(xmlStream, YourClassObject)
            End If
            xmlStream.Position = 0
            'Loads the XML document from the specified string.
            xmlDoc.Load(xmlStream)

            Return xmlDoc
        End Using

    End Function

    ''' <summary>
    ''' Function para gerar um arquivo XML
    ''' </summary>
    ''' <param name="XML">Informe a string que contém o XML. <example>Exemplo: System.IO.File.ReadAllText(System.IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "teste.xml")).ToString()</example></param>
    ''' <param name="FolderPath">Informe a caminho da pasta onde deseja criar o arquivo.<example>Exemplo: Utils.Config.AppPath & "\Arquivos"</example></param>
    ''' <param name="FileName">Informe o nome do arquivo que deseja criar.<example>Exemplo: "NotaFinal.xml"</example></param>
    ''' <param name="Indent">Opcional. Marque <see cref="Indent"></see> como [True] para FORMATAÇÂO AUTOMÀTICA DO XML. Isso tornará o arquivo maior (em bytes) mas será mais... visivel aos olhos, quando visualizado este XML 
    ''' em uma pagina ou no Bloco de Notas.</param>
    Public Shared Function CreateXmlFile(XML As String, FolderPath As String, FileName As String, Optional Indent As Boolean = True) As String

        ' Nothing compares equal to "" here, so a missing value also returns "" and no file is
        ' written.
        If XML = "" Or FolderPath = "" Or FileName = "" Then Return ""

        ' Se a String termina com "\", concatena vazio, senão concatena "\".
        FolderPath = FolderPath & If((Right(FolderPath, 1) = "\"), "", "\")

        ' ".xml" is always appended, so FileName is passed without an extension. An existing
        ' file with that name is overwritten.
        Dim pathAndFileName As String = FolderPath & FileName & ".xml"
        If Not Directory.Exists(FolderPath) Then Directory.CreateDirectory(FolderPath)

        If Indent = True Then
            File.WriteAllText(pathAndFileName, PrettyXml(XML))  'formatando e identando o xml
        Else
            File.WriteAllText(pathAndFileName, XML)
        End If

        Return pathAndFileName

    End Function

    ''' <summary>
    ''' Função para indentar o conteúdo XML
    ''' </summary>
    ''' <param name="xml">String XML</param>
    ''' <returns>String XML</returns>
    Public Shared Function PrettyXml(ByVal xml As String) As String

        Dim stringBuilder As StringBuilder = New StringBuilder()
        ' Parsing into an XElement drops any XML declaration, and OmitXmlDeclaration keeps it
        ' out, so the text starts at the root element. Malformed XML throws.
        Dim element As XElement = XElement.Parse(xml)
        Dim settings As XmlWriterSettings = New XmlWriterSettings()

        settings.OmitXmlDeclaration = True
        settings.Indent = True
        settings.NewLineOnAttributes = False

        Using xmlWriter As XmlWriter = XmlWriter.Create(stringBuilder, settings)
            element.Save(xmlWriter)
        End Using

        Return stringBuilder.ToString()

    End Function

    ''' <summary>
    ''' Devolve em Kilobytes de uma cadeia de caracteres. 
    ''' </summary>
    ''' <param name="strValor"></param>
    ''' <returns>Kb em formato Double</returns>
    ''' <remarks>Importante: Para uma cadeia codificada em Unicode , o método GetByteCount retorna a contagem em bytes de uma cadeia, incluindo todos os caracteres ao lado da contagem de bytes de qualquer caractere substituto ou unidades de código de substituição sem par.</remarks>
    Public Shared Function getKbFromString(strValor As String) As Double
        ' Counts characters, not bytes: 1536 characters give 1.5.
        Dim bt As Single = strValor.Length / 1024.0F
        Return bt.ToString("0.00")
    End Function

    ''' <summary>
    ''' Função para verificar uma enumeração
    ''' </summary>
    Public Shared Function getEnum(TipoEnum As Type, xValor As String) As Integer

        Try
            If TipoEnum.IsAssignableFrom(GetType(NFeManager.API.v1.Models.XSD.TUf)) Or _
                TipoEnum.IsAssignableFrom(GetType(NFeManager.API.v1.Models.XSD.TUfEmi)) Or _
                TipoEnum.IsAssignableFrom(GetType(NFeManager.API.v1.Models.XSD.TUfCons)) Or _
                TipoEnum.IsAssignableFrom(GetType(NFeManager.API.v1.Models.XSD.TEnderEmiXPais)) Then
                ' State and country enums are parsed by member name as given. Other enums are
                ' parsed by "Item" plus the value, so "1" looks up Item1. Parsing is
                ' case-sensitive.
                Return CInt(CUInt([Enum].Parse(TipoEnum, xValor)))

            End If
            Return CInt(CUInt([Enum].Parse(TipoEnum, "Item" & xValor)))
        Catch ex As Exception
            ' Any failure returns 0, which cannot be told apart from a member whose value is
            ' 0.
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Função retorna o código da UF 
    ''' </summary>
    ''' <param name="UF">Informe a o estado (ex: Rondônia = "RO")</param>
    ''' <returns>Devolve o Código da UF (ex: Rondônia = "11")</returns>
    Public Shared Function getcUF(UF As String) As String

        ' Matching is exact and case-sensitive; an unknown or lowercase abbreviation returns
        ' "".
        Select Case UF
            Case "RO" : Return "11"
            Case "AC" : Return "12"
            Case "AM" : Return "13"
            Case "RR" : Return "14"
            Case "PA" : Return "15"
            Case "AP" : Return "16"
            Case "TO" : Return "17"
            Case "MA" : Return "21"
            Case "PI" : Return "22"
            Case "CE" : Return "23"
            Case "RN" : Return "24"
            Case "PB" : Return "25"
            Case "PE" : Return "26"
            Case "AL" : Return "27"
            Case "SE" : Return "28"
            Case "BA" : Return "29"
            Case "MG" : Return "31"
            Case "ES" : Return "32"
            Case "RJ" : Return "33"
            Case "SP" : Return "35"
            Case "PR" : Return "41"
            Case "SC" : Return "42"
            Case "RS" : Return "43"
            Case "MS" : Return "50"
            Case "MT" : Return "51"
            Case "GO" : Return "52"
            Case "DF" : Return "53"
            Case Else : Return ""
        End Select


    End Function

    ''' <summary>
    ''' função para retornar a chave da NFe
    ''' </summary>
    ''' <param name="cUF">Caracter [2] / Código da UF do emitente do Documento Fiscal</param>
    ''' <param name="AAMM">Caracter [4] / Ano e Mês de emissão da NF-e</param>
    ''' <param name="CNPJ">Caracter [14] / CNPJ do emitente</param>
    ''' <param name="mod">Caracter [2] / Modelo do Documento Fiscal</param>
    ''' <param name="serie">Caracter [3] / Série do Documento Fiscal</param>
    ''' <param name="nNF">Caracter [9] / Número do Documento Fiscal</param>
    ''' <param name="tpEmis">Caracter [1] / Forma de emissão da NF-e</param>
    ''' <param name="cNF">Caracter [8] / Código Numérico que compõe a Chave de Acesso</param>
    ''' <returns>Retorna a chave da NFe em uma String</returns>
    Public Shared Function getChNFe(cUF As String, AAMM As String, CNPJ As String, [mod] As String, serie As String, nNF As String, _
                                    tpEmis As String, Optional cNF As String = "") As String

        ' verifica se a formatação dos campos esta padronizada, com zeros a esquerda, 
        ' para os campos numéricos e converte tudo para string.

        cUF = Long.Parse(Left(Uteis.nz(cUF, 0), 2)).ToString("00")
        ' Each field is cut to its length from the left before parsing and then zero-padded
        ' back. For example, nNF "1234567890" becomes "123456789" and "15" becomes
        ' "000000015". Non-digit text makes Long.Parse throw.
        AAMM = Long.Parse(Left(Uteis.nz(AAMM, 0), 4)).ToString("0000")
        CNPJ = Long.Parse(Left(Uteis.nz(CNPJ, 0), 14)).ToString("00000000000000")
        [mod] = Long.Parse(Left(Uteis.nz([mod], 0), 2)).ToString("00")
        serie = Long.Parse(Left(Uteis.nz(serie, 0), 3)).ToString("000")
        nNF = Long.Parse(Left(Uteis.nz(nNF, 0), 9)).ToString("000000000")
        tpEmis = Long.Parse(Left(Uteis.nz(tpEmis, 0), 1)).ToString("0")
        ' An empty cNF is derived from the other normalized fields through getcNF; a given cNF
        ' is normalized to 8 digits instead.
        If cNF = "" Then
            cNF = getcNF(cUF, AAMM, CNPJ, [mod], serie, nNF, tpEmis)
        Else
            cNF = Long.Parse(Left(Uteis.nz(cNF, 0), 8)).ToString("00000000")
        End If

        ' cria uma stringbuilder para montar a chave
        Dim strBuffer As System.Text.StringBuilder = New System.Text.StringBuilder

        ' The append order fixes each field's position in the 43-digit key (2+4+14+2+3+9+1+8).
        ' The check digit depends on those positions, so the order cannot change. With the
        ' check digit the key has 44 digits.
        strBuffer.Append(cUF)
        strBuffer.Append(AAMM)
        strBuffer.Append(CNPJ)
        strBuffer.Append([mod])
        strBuffer.Append(serie)
        strBuffer.Append(nNF)
        strBuffer.Append(tpEmis)
        strBuffer.Append(cNF)

        ' pega o dígito verificador usando o módulo 11 da chave
        strBuffer.Append(getChNFeDV(strBuffer.ToString))
        Return strBuffer.ToString

    End Function

    ''' <summary>
    ''' Função que retorna o Código Numérico que compõe a Chave de Acesso da NFe
    ''' </summary>
    ''' <param name="cUF">Caracter [2] / Código da UF do emitente do Documento Fiscal</param>
    ''' <param name="AAMM">Caracter [4] / Ano e Mês de emissão da NF-e</param>
    ''' <param name="CNPJ">Caracter [14] / CNPJ do emitente</param>
    ''' <param name="mod">Caracter [2] / Modelo do Documento Fiscal</param>
    ''' <param name="serie">Caracter [3] / Série do Documento Fiscal</param>
    ''' <param name="nNF">Caracter [9] / Número do Documento Fiscal</param>
    ''' <param name="tpEmis">Caracter [1] / Forma de emissão da NF-e</param>
    ''' <returns>Retorna o Código Numérico que compõe a Chave de Acesso da NFe</returns>
    Public Shared Function getcNF(cUF As String, AAMM As String, CNPJ As String, [mod] As String, serie As String, nNF As String, tpEmis As String) As String

        ' verifica se a formatação dos campos esta padronizada, com zeros a esquerda, 
        ' para os campos numéricos e converte tudo para string.

        cUF = Long.Parse(Left(Uteis.nz(cUF, 0), 2)).ToString("00")
        ' Normalized exactly as in getChNFe, so both functions work on the same field text.
        AAMM = Long.Parse(Left(Uteis.nz(AAMM, 0), 4)).ToString("0000")
        CNPJ = Long.Parse(Left(Uteis.nz(CNPJ, 0), 14)).ToString("00000000000000")
        [mod] = Long.Parse(Left(Uteis.nz([mod], 0), 2)).ToString("00")
        serie = Long.Parse(Left(Uteis.nz(serie, 0), 3)).ToString("000")
        nNF = Long.Parse(Left(Uteis.nz(nNF, 0), 9)).ToString("000000000")
        tpEmis = Long.Parse(Left(Uteis.nz(tpEmis, 0), 1)).ToString("0")

        ' cria uma stringbuilder para montar a chave
        Dim strBuffer As System.Text.StringBuilder = New System.Text.StringBuilder

        strBuffer.Append(cUF)
        strBuffer.Append(AAMM)
        strBuffer.Append(CNPJ)
        strBuffer.Append([mod])
        strBuffer.Append(serie)
        strBuffer.Append(nNF)
        strBuffer.Append(tpEmis)

        ' gera o cNF (código numérico da chave) com 8 digitos
        Return Left(Math.Abs(strBuffer.ToString.GetHashCode).ToString("00000000"), 8)

    End Function

    ''' <summary>
    ''' Função que calcula o dígito verificador da chave da NFe
    ''' </summary>
    ''' <param name="chNFe">chave da NFe</param>
    ''' <returns>retorna um string contendo o dígito verificador da NFe</returns>
    Private Shared Function getChNFeDV(chNFe As String) As String

        Dim sumWeights As Integer = 0
        Dim modulos As Integer

        Dim peso As Integer = 2
        For i As Integer = Len(chNFe) To 1 Step -1
            ' Weights run 2, 3, ..., 9 from the rightmost digit and then restart at 2; a
            ' non-digit character makes the multiplication throw.
            sumWeights += Val(Mid(chNFe, i, 1) * peso)
            peso = IIf(peso >= 9, 2, peso + 1)
        Next

        ' Worked example for the key "12": 2*2 + 1*3 = 7, 7 Mod 11 = 7, so the check digit is
        ' 11 - 7 = 4.
        modulos = sumWeights Mod 11

        ' A remainder of 0 or 1 gives digit 0; any other remainder r gives 11 - r, so the
        ' result is always one digit from 0 to 9.
        Select Case modulos
            Case 0, 1 : modulos = 0
            Case Is > 1 : modulos = Str(Val(11 - modulos))
        End Select

        Return modulos

    End Function

    ''' <summary>
    ''' Assina Digitalmente um XML
    ''' </summary>
    ''' <param name="documentXml">Objeto XML</param>
    ''' <param name="referUri">URI referente a tag a ser assinada</param>
    ''' <param name="Certificado">Certificado Digital</param>
    ''' <returns>Retorna a tag assinada</returns>
    Public Shared Function AssinarXml(documentXml As System.Xml.XmlDocument, referUri As String, Certificado As X509Certificate2) As System.Xml.XmlElement

        Try

            Dim xmlSign As New SignedXml(documentXml)
            ' The certificate must hold a private key; without one, signing fails.
            xmlSign.SigningKey = Certificado.PrivateKey
            ' O leiaute da NF-e pede RSA-SHA1 e digest SHA1.
            xmlSign.SignedInfo.SignatureMethod = SignedXml.XmlDsigRSASHA1Url

            Dim reference As New Reference()
            ' referUri picks the signed content: "#" followed by an Id value signs that
            ' element, and "" signs the whole document.
            reference.Uri = referUri
            reference.DigestMethod = SignedXml.XmlDsigSHA1Url

            ' The enveloped transform leaves the signature's own content out of the digest;
            ' C14N then canonicalizes without comments.
            reference.AddTransform(New XmlDsigEnvelopedSignatureTransform())
            reference.AddTransform(New XmlDsigC14NTransform())

            xmlSign.AddReference(reference)

            Dim keyInfo As New KeyInfo()
            keyInfo.AddClause(New KeyInfoX509Data(Certificado))
            xmlSign.KeyInfo = keyInfo
            xmlSign.ComputeSignature()

            ' The Signature element is returned, not inserted. The enveloped transform
            ' excludes it from the digest once it is placed inside the referenced content.
            Return xmlSign.GetXml()

        Catch ex As System.Exception
            Throw
        End Try

    End Function

    'variaveis de controle da validação
    <System.ThreadStatic> Private Shared ValidacaoErros As List(Of String)
    <System.ThreadStatic> Private Shared ValidacaoRejeicao As String = ""
    <System.ThreadStatic> Private Shared ValidacaoItem As String = ""

    ''' <summary>
    ''' Valida um XML utilizando o arquivo XSD
    ''' </summary>
    ''' <param name="documentXml">Objeto XML</param>
    ''' <param name="FilePathXSD">Informe o caminho do arquivo XSD</param>
    ''' <returns>Retorna uma lista de String com os erros de validação do XML</returns>
    Public Shared Function ValidarXml(ByVal documentXml As XmlNode, FilePathXSD As String) As List(Of String)

        Try

            Dim xmlSettings As New XmlReaderSettings()
            ValidacaoErros = New List(Of String)

            'verifica se o arquivo de validação existe
            If Not File.Exists(FilePathXSD) Then
                ValidacaoErros.Add("Arquivo de validação XSD não encontrado: " & FilePathXSD)
                Return ValidacaoErros
            End If

            'associa um evento a validação (delegate)
            AddHandler xmlSettings.ValidationEventHandler, AddressOf ValidationEventHandler
            xmlSettings.ValidationType = ValidationType.Schema
            ' Setting the flags replaces the default set, so identity constraints (key,
            ' unique) declared in the schema are not checked. Attributes in the xml namespace
            ' are accepted.
            xmlSettings.ValidationFlags = System.Xml.Schema.XmlSchemaValidationFlags.AllowXmlAttributes

            'define qual o arquivo de schema usar para a validação
            Using xsdReader As XmlReader = XmlReader.Create(FilePathXSD)
                xmlSettings.Schemas.Add("http://www.portalfiscal.inf.br/nfe", xsdReader)
            End Using

            'lê o XML e valida de acordo com o arquivo de schema
            Using reader As XmlReader = XmlReader.Create(New StringReader(documentXml.OuterXml), xmlSettings)

                Do While (reader.Read())

                    ' det must carry at least one attribute; its first attribute labels the
                    ' item.
                    If reader.Name = "det" And reader.NodeType = XmlNodeType.Element Then ValidacaoItem = "No item " & reader.GetAttribute(0) & " "
                    If reader.Name = "det" And reader.NodeType = XmlNodeType.EndElement Then ValidacaoItem = ""
                    If reader.Name = "emit" And reader.NodeType = XmlNodeType.Element Then ValidacaoItem = "No Emitente "
                    If reader.Name = "emit" And reader.NodeType = XmlNodeType.EndElement Then ValidacaoItem = ""
                    If reader.Name = "dest" And reader.NodeType = XmlNodeType.Element Then ValidacaoItem = "No Destinatario "
                    If reader.Name = "dest" And reader.NodeType = XmlNodeType.EndElement Then ValidacaoItem = ""


                    ' The handler runs inside reader.Read, so the message collected here
                    ' belongs to the node just read. It is prefixed with the section (det,
                    ' emit, dest) open at that point.
                    If ValidacaoRejeicao <> "" Then
                        ValidacaoErros.Add("Rejeição: " & ValidacaoItem & ValidacaoRejeicao)
                    End If
                    ValidacaoRejeicao = ""
                Loop

            End Using

            ' An empty list means the XML passed the schema.
            Return ValidacaoErros

        Catch ex As Exception
            Throw
        End Try

    End Function

    Private Shared Sub ValidationEventHandler(ByVal sender As Object, ByVal args As System.Xml.Schema.ValidationEventArgs)

        ' Only the last message raised during one Read survives, because each call overwrites
        ' the field and the loop reads it once per Read.
        ValidacaoRejeicao = ""

        ' These replacements match only the Portuguese-localized framework messages; in
        ' another UI language the text passes through unchanged.
        ValidacaoRejeicao = Replace(args.Exception.Message, "http://www.portalfiscal.inf.br/nfe:", "")
        ValidacaoRejeicao = Replace(ValidacaoRejeicao, " - Falha na restrição Enumeration.", "")
        ValidacaoRejeicao = Replace(ValidacaoRejeicao, " - Falha na restrição Pattern.", "")
        ValidacaoRejeicao = Replace(ValidacaoRejeicao, " no espaço para nome 'http://www.portalfiscal.inf.br/nfe'", "")
        ValidacaoRejeicao = Replace(ValidacaoRejeicao, " no espaço para nome 'http://www.w3.org/2000/09/xmldsig#'", "")

        ' Everything before the list of expected elements is dropped and the phrase becomes "O
        ' elemento ... era esperado"; every period in the result is then removed.
        If ValidacaoRejeicao.Contains("Lista de possíveis elementos esperados:") Then
            ValidacaoRejeicao = Replace(Trim(Mid(ValidacaoRejeicao, ValidacaoRejeicao.IndexOf("Lista de possíveis elementos esperados:"))), "Lista de possíveis elementos esperados:", "O elemento") & " era esperado."
            ValidacaoRejeicao = Replace(ValidacaoRejeicao, ".", "")
        End If

        ' Keeps the text up to the phrase about the data type. The length note is added only
        ' when the message reports a length problem.
        If ValidacaoRejeicao.Contains("é inválido dependendo do tipo de dados") Then
            ValidacaoRejeicao = Left(ValidacaoRejeicao, ValidacaoRejeicao.IndexOf("é inválido dependendo do tipo de dados")) & "não era esperado por ele." & If(ValidacaoRejeicao.Contains("O comprimento real é maior"), " O comprimento do valor é maior ou menor que o permitido.", "")
        End If

    End Sub

    ''' <summary>
    ''' Obtem o código QR da NFCe
    ''' </summary>
    ''' <param name="cUF">Informe o código da UF. Verifique a função getcUF.</param>
    ''' <param name="chNFe">Informe a chave da NFe</param>
    ''' <param name="tpAmb">Informe o tipo do ambiente da NFe. 1=Produção, 2=Homologação</param>
    ''' <param name="dhEmi">Informe a data e hora da NFe no formato texto (ex: 2016-02-11T17:52:05-02:00)</param>
    ''' <param name="vNF">Informe o valor total da NFe formatado em Texto.</param>
    ''' <param name="vICMS">Informe o valor total do ICMS destacado na NFe formatado em Texto.</param>
    ''' <param name="digVal">Informe o valor da tag DigestValue. Encontrada no XML de retorno da consulta da NFe.</param>
    ''' <param name="cIdToken">Informe o código do Token, alguns estado chamam de IDToken. Crie um inscrição no site da SEFAZ para gerar o seu Token. 
    ''' Um exemplo <example>Exemplo: cIdToken = "000003"</example></param>
    ''' <param name="CSC">Informe o código de segurança gerado atraves do site da SEFAZ. O código deve ser armazenado e inserido aqui. Esta informação não pode ser divulgada.</param>
    ''' <param name="cDest">Informe o CPF ou o CNPJ do destinátario, sem pontos ou barras. Opcional.</param>
    ''' <param name="nVersao">Informe a versão da URL do QRCode da Nota Fiscal do Consumidor</param>
    ''' <returns>Retorna o preenchimento de Tag de QRCode de uma NFCe</returns>
    Public Shared Function getQRCodeHash(cUF As String, chNFe As String, tpAmb As String, dhEmi As String, vNF As String, vICMS As String, digVal As String, cIdToken As String, CSC As String, Optional cDest As String = "", Optional nVersao As String = "100") As String

        Try

            Dim urlsAmbiente As String()
            Dim sUrlConsulta = "", sQRCode = ""
            Dim SHA As String

            'Conforme o manual valido a partir 04.09a, os QRCodes tem uma versao, 
            'no caso como estamos trabalhando com a versao 100 foi removido a referencia ao parametro versao 
            Select Case cUF
                Case "11" '	RO	
                    urlsAmbiente = New String() {"http://www.nfce.sefin.ro.gov.br/consultanfce/consulta.jsp", "http://www.nfce.sefin.ro.gov.br/consultanfce/consulta.jsp"}
                Case "12" '	AC	
                    urlsAmbiente = New String() {"http://www.sefaznet.ac.gov.br/nfe", "http://hml.sefaznet.ac.gov.br/nfce"}
                Case "13" '	AM	
                    urlsAmbiente = New String() {"http://sistemas.sefaz.am.gov.br/nfceweb/consultarNFCe.jsp", "http://homnfce.sefaz.am.gov.br/nfceweb/consultarNFCe.jsp"}
                Case "21" '	MA	
                    urlsAmbiente = New String() {"http://www.nfce.sefaz.ma.gov.br/portal/consultarNFCe.jsp", "http://www.hom.nfce.sefaz.ma.gov.br/portal/consultarNFCe.jsp"}
                Case "22" '	PI	
                    urlsAmbiente = New String() {"http://webas.sefaz.pi.gov.br/nfceweb/consultarNFCe.jsf", "http://webas.sefaz.pi.gov.br/nfceweb-homologacao/consultarNFCe.jsf"}
                Case "24" '	RN	
                    urlsAmbiente = New String() {"http://nfce.set.rn.gov.br/consultarNFCe.aspx", "http://nfce.set.rn.gov.br/consultarNFCe.aspx"}
                Case "25" '	PB	
                    urlsAmbiente = New String() {"http://www.receita.pb.gov.br/nfce", "http://www.receita.pb.gov.br/nfcehom"}
                Case "26" '	PE	
                    urlsAmbiente = New String() {"http://nfce.sefaz.pe.gov.br/nfce-web/consultarNFCe", "http://nfcehomolog.sefaz.pe.gov.br/nfce-web/consultarNFCe"}
                Case "27" '	AL	
                    urlsAmbiente = New String() {"http://nfce.sefaz.al.gov.br/QRCode/consultarNFCe.jsp", "http://nfce.sefaz.al.gov.br/QRCode/consultarNFCe.jsp"}
                Case "28" '	SE	
                    urlsAmbiente = New String() {"http://www.nfce.se.gov.br/portal/consultarNFCe.jsp", "http://www.hom.nfe.se.gov.br/portal/consultarNFCe.jsp"}
                Case "29" '	BA	
                    urlsAmbiente = New String() {"http://nfe.sefaz.ba.gov.br/servicos/nfce/modulos/geral/NFCEC_consulta_chave_acesso.aspx", "http://hnfe.sefaz.ba.gov.br/servicos/nfce/modulos/geral/NFCEC_consulta_chave_acesso.aspx"}
                Case "33" '	RJ	
                    urlsAmbiente = New String() {"http://www4.fazenda.rj.gov.br/consultaNFCe/QRCode", "http://www4.fazenda.rj.gov.br/consultaNFCe/QRCode"}
                Case "35" '	SP	
                    urlsAmbiente = New String() {"https://www.nfce.fazenda.sp.gov.br/NFCeConsultaPublica/Paginas/ConsultaQRCode.aspx", "https://www.homologacao.nfce.fazenda.sp.gov.br/NFCeConsultaPublica/Paginas/ConsultaQRCode.aspx"}
                Case "41" '	PR	
                    urlsAmbiente = New String() {"http://www.dfeportal.fazenda.pr.gov.br/dfe-portal/rest/servico/consultaNFCe", "http://www.dfeportal.fazenda.pr.gov.br/dfe-portal/rest/servico/consultaNFCe"}
                Case "51" '	MT	
                    urlsAmbiente = New String() {"http://www.sefaz.mt.gov.br/nfce/consultanfce", "http://homologacao.sefaz.mt.gov.br/nfce/consultanfce"}
                ' A cUF not listed above gets the RS address for both environments.
                Case Else '	RS ou Outros
                    urlsAmbiente = New String() {"https://www.sefaz.rs.gov.br/NFCE/NFCE-COM.aspx", "https://www.sefaz.rs.gov.br/NFCE/NFCE-COM.aspx"}
            End Select

            ' tpAmb must be "1" (first URL, production) or "2" (second URL, homologation); any
            ' other value throws.
            sUrlConsulta = urlsAmbiente(Integer.Parse(tpAmb) - 1) & "?"
            ' The hash covers exactly the text built from here on, so parameter order, names
            ' and formatting must not change.
            sQRCode = sQRCode & "chNFe=" & chNFe
            sQRCode = sQRCode & "&nVersao=" & nVersao
            sQRCode = sQRCode & "&tpAmb=" & tpAmb
            If cDest <> "" Then sQRCode = sQRCode & "&cDest=" & cDest

            ' dhEmi and digVal go in as lowercase hex of each character's code point, e.g.
            ' "2016" becomes "32303136".
            sQRCode = sQRCode & "&dhEmi=" & DecimalToExa(dhEmi)
            sQRCode = sQRCode & "&vNF=" & vNF
            sQRCode = sQRCode & "&vICMS=" & vICMS
            sQRCode = sQRCode & "&digVal=" & DecimalToExa(digVal)

            'calcular o SHA1 dos dados dos valores do QR-Code com o ID CSC ao final
            'presente no parâmetro p+ codRespSeg (cHashQRCode)
            ' codRespSeg = SHA1(ID_CSC+p)

            SHA = getSHA1Hash(sQRCode & "&cIdToken=" & cIdToken & CSC)

            'completando o link do QR-Code
            sQRCode = sUrlConsulta & sQRCode
            'gera codigo para consulta do qr code
            sQRCode = sQRCode & "&cIdToken=" & cIdToken

            'inserindo o parâmetro no link do QR-Code codRespSeg
            sQRCode = sQRCode & "&cHashQRCode=" & SHA

            ' The CSC is appended right after the token with no separator and enters only the
            ' hash. The link carries cIdToken and cHashQRCode but never the CSC.
            Return sQRCode

        Catch ex As Exception
            Throw
        End Try

    End Function

    Public Shared Function getQRCodeHashCDATA(cUF As String, chNFe As String, tpAmb As String, dhEmi As String, vNF As String, vICMS As String, digVal As String, cIdToken As String, CSC As String, Optional cDest As String = "", Optional nVersao As String = "100") As System.Xml.XmlCDataSection

        Dim doc As New XmlDocument
        ' The CDATA node belongs to doc. To place it in another document, the caller must
        ' import it there, because inserting a node from another document throws.
        Return doc.CreateCDataSection(getQRCodeHash(cUF, chNFe, tpAmb, dhEmi, vNF, vICMS, digVal, cIdToken, CSC, cDest, nVersao))

    End Function

    Private Shared Function DecimalToExa(Texto As String) As String
        Dim resultado As String = String.Empty

        For I As Integer = 0 To Texto.Length - 1
            Dim codigo As Integer = Char.ConvertToUtf32(Texto, I)
            ' No padding is added, so a code point below 16 yields a single hex digit.
            Dim hexadecimal As String = codigo.ToString("x")
            resultado = resultado + hexadecimal
        Next
        Return resultado

    End Function

    Private Shared Function getSHA1Hash(strToHash As String) As String

        Dim sha1Obj As New System.Security.Cryptography.SHA1CryptoServiceProvider
        Dim bytesToHash() As Byte
        Dim strResult As String = ""
        ' ASCII encoding turns every non-ASCII character into "?", so such characters all hash
        ' alike. The result is 40 lowercase hex characters.
        bytesToHash = System.Text.Encoding.ASCII.GetBytes(strToHash)

        bytesToHash = sha1Obj.ComputeHash(bytesToHash)

        For Each b As Byte In bytesToHash
            strResult += b.ToString("x2")
        Next
        Return strResult
    End Function


End Class
