Imports System.Net
Imports System.Security.Cryptography.X509Certificates
Imports NFeManager.API.Controllers
Imports NFeManager.API.Models

' Each job of 016's NFeController against the SEFAZ stand-in (stubs/Sefaz) on 127.0.0.1, through the
' setting SefazUrlBase. Data/teste-a1.pfx (password "teste") is a certificate made for these tests:
'   openssl req -x509 -newkey rsa:2048 -nodes -keyout k.pem -out c.pem -days 36500 -subj "/C=BR/O=TESTE/CN=EMPRESA TESTE NFCE:12345678000195"
'   openssl pkcs12 -export -in c.pem -inkey k.pem -out teste-a1.pfx -passout pass:teste -certpbe PBE-SHA1-3DES -keypbe PBE-SHA1-3DES -macalg sha1
'   openssl x509 -in c.pem -outform DER -out teste-a1.cer   (the same certificate without its private key)
Public Class NFeControllerTests
    Implements IDisposable

    Private Const CNPJ As String = "12345678000195"
    Private Const NsNFe As String = "http://www.portalfiscal.inf.br/nfe"
    Private Shared ReadOnly Pasta As String = AppDomain.CurrentDomain.BaseDirectory
    Private ReadOnly sefaz As Sefaz.SefazServer
    Private ReadOnly temp As String = Path.Combine(Path.GetTempPath(), "nfe016-" & Guid.NewGuid().ToString("N"))
    Private Shared nNFSeq As Integer = 100

    Public Sub New()
        sefaz = New Sefaz.SefazServer(StandInHttp.Portas.Livre())
        sefaz.Start()
        Global.NFeManager.API.My.MySettings.Default.SefazUrlBase = sefaz.Url
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        sefaz.Dispose()
        Global.NFeManager.API.My.MySettings.Default.SefazUrlBase = ""
        If Directory.Exists(temp) Then Directory.Delete(temp, True)
    End Sub

    Private Function Config(Optional uf As String = "RS") As NFeConfigModel
        Return New NFeConfigModel With {.UF = uf, .cUF = XmlController.getcUF(uf), .tpAmb = "2", .PathFolderTemp = temp,
            .CertificadoTipo = CertificadoController.CERTIFICADO_TYPE.FilePFX, .Certificado = Path.Combine(Pasta, "Data", "teste-a1.pfx"), .CertificadoSenha = "teste"}
    End Function

    Private Shared Function Certificado() As X509Certificate2
        Return New CertificadoController().getCertificado(Path.Combine(Pasta, "Data", "teste-a1.pfx"), CertificadoController.CERTIFICADO_TYPE.FilePFX, "teste")
    End Function

    Private Shared Function Ret(xml As XmlNode, nome As String) As String
        Return xml.SelectSingleNode("//*[local-name()='" & nome & "']")?.InnerText
    End Function

    ''' <summary>An NFC-e 4.00 built from the schema classes by XmlController (key, QR code), in an enviNFe batch, signed.</summary>
    Private Function MontarNFCe(ByRef chave As String, Optional sincrono As Boolean = False) As XmlDocument
        ' AtualizarUrlsNFCe (029) fills the QR-code and look-up addresses that the NFC-e needs (a fresh machine has none cached).
        Using urls As New ConsultaUrlNfce.ServidorUrlsNfce(StandInHttp.Portas.Livre())
            urls.Start()
            Alrarel.ConsultaUrlNfce.Api.Consultar.UrlWebService = urls.Url
            NFeController.AtualizarUrlsNFCe()
        End Using
        nNFSeq += 1
        Dim agora = DateTime.Now
        Dim dhEmi = agora.ToString("yyyy-MM-dd'T'HH:mm:ss") & agora.ToString("zzz")
        chave = XmlController.getChNFe("43", agora.ToString("yyMM"), CNPJ, "65", "1", nNFSeq.ToString(), "1")
        Dim qrCode = XmlController.getQRCodeHash("43", chave, "2", dhEmi, "10.00", "0.00", "", "000001", "CSC0000000000001", "", "200")
        Dim urlChave = XmlController.getURL("43", "2", "200", True)
        Dim xml = "<enviNFe xmlns=""" & NsNFe & """ versao=""4.00""><idLote>1</idLote><indSinc>0</indSinc><NFe><infNFe versao=""4.00"" Id=""NFe" & chave & """>" &
            "<ide><cUF>43</cUF><cNF>" & chave.Substring(35, 8) & "</cNF><natOp>VENDA</natOp><mod>65</mod><serie>1</serie><nNF>" & nNFSeq & "</nNF><dhEmi>" & dhEmi & "</dhEmi>" &
            "<tpNF>1</tpNF><idDest>1</idDest><cMunFG>4314902</cMunFG><tpImp>4</tpImp><tpEmis>1</tpEmis><cDV>" & chave.Substring(43) & "</cDV><tpAmb>2</tpAmb><finNFe>1</finNFe>" &
            "<indFinal>1</indFinal><indPres>1</indPres><procEmi>0</procEmi><verProc>1.0</verProc></ide>" &
            "<emit><CNPJ>" & CNPJ & "</CNPJ><xNome>EMPRESA TESTE</xNome><enderEmit><xLgr>RUA A</xLgr><nro>1</nro><xBairro>CENTRO</xBairro><cMun>4314902</cMun><xMun>PORTO ALEGRE</xMun>" &
            "<UF>RS</UF><CEP>90000000</CEP></enderEmit><IE>0960000000</IE><CRT>1</CRT></emit>" &
            "<det nItem=""1""><prod><cProd>1</cProd><cEAN>SEM GTIN</cEAN><xProd>NOTA FISCAL EMITIDA EM AMBIENTE DE HOMOLOGACAO - SEM VALOR FISCAL</xProd><NCM>21069090</NCM><CFOP>5102</CFOP>" &
            "<uCom>UN</uCom><qCom>1.0000</qCom><vUnCom>10.00</vUnCom><vProd>10.00</vProd><cEANTrib>SEM GTIN</cEANTrib><uTrib>UN</uTrib><qTrib>1.0000</qTrib><vUnTrib>10.00</vUnTrib><indTot>1</indTot></prod>" &
            "<imposto><ICMS><ICMSSN102><orig>0</orig><CSOSN>102</CSOSN></ICMSSN102></ICMS></imposto></det>" &
            "<total><ICMSTot><vBC>0.00</vBC><vICMS>0.00</vICMS><vICMSDeson>0.00</vICMSDeson><vFCP>0.00</vFCP><vBCST>0.00</vBCST><vST>0.00</vST><vFCPST>0.00</vFCPST><vFCPSTRet>0.00</vFCPSTRet>" &
            "<vProd>10.00</vProd><vFrete>0.00</vFrete><vSeg>0.00</vSeg><vDesc>0.00</vDesc><vII>0.00</vII><vIPI>0.00</vIPI><vIPIDevol>0.00</vIPIDevol><vPIS>0.00</vPIS><vCOFINS>0.00</vCOFINS>" &
            "<vOutro>0.00</vOutro><vNF>10.00</vNF></ICMSTot></total><transp><modFrete>9</modFrete></transp><pag><detPag><tPag>01</tPag><vPag>10.00</vPag></detPag></pag></infNFe>" &
            "<infNFeSupl><qrCode>" & qrCode & "</qrCode><urlChave>" & urlChave & "</urlChave></infNFeSupl></NFe></enviNFe>"
        Dim lote As Models.XSD4.TEnviNFe = XmlController.CreateObject(xml, New Models.XSD4.TEnviNFe)
        If sincrono Then lote.indSinc = Models.XSD4.TEnviNFeIndSinc.Item1
        Dim doc = XmlController.CreateXmlDoc(lote, True, False)
        Dim assinatura = XmlController.AssinarXml(doc, "#NFe" & chave, Certificado())
        doc.GetElementsByTagName("NFe")(0).AppendChild(doc.ImportNode(assinatura, True))
        Return doc
    End Function

    Private Shared Function Assinado(xml As String, id As String, pai As String) As XmlDocument
        Dim doc As New XmlDocument()
        doc.LoadXml(xml)
        Dim assinatura = XmlController.AssinarXml(doc, "#" & id, Certificado())
        doc.GetElementsByTagName(pai)(0).AppendChild(doc.ImportNode(assinatura, True))
        Return doc
    End Function

    <Fact>
    Public Sub StatusServico_Responde107()
        Dim r = New NFeController(Config()).NFCe4_StatusServico()
        Assert.Equal("107", r.cStat)
        Assert.Equal("retConsStatServ", r.respXML.LocalName)
        Assert.Equal("43", Ret(r.respXML, "cUF"))
    End Sub

    <Fact>
    Public Sub StatusServico310_ComCabecalho()
        Dim r = New NFeController(Config()).NFCe_StatusServico()
        Assert.Equal("107", r.cStat)
        Assert.Equal("3.10", r.respXML.Attributes("versao").Value)
    End Sub

    <Fact>
    Public Sub NFCe_AssinadaValidaEnviadaAutorizada_ReciboEChaveConsultados_CanceladaEConsultadaComoCancelada()
        Dim chave As String = Nothing
        Dim lote = MontarNFCe(chave)
        Assert.Empty(XmlController.ValidarXml(lote, Path.Combine(Pasta, "XSDs", "4_00", "enviNFe_v4.00.xsd")))
        Assert.Contains("<SignatureMethod Algorithm=""http://www.w3.org/2000/09/xmldsig#rsa-sha1""", lote.OuterXml)
        Assert.Contains("https://www.sefaz.rs.gov.br/NFCE/NFCE-COM.aspx?p=" & chave & "|2|2|1|", lote.OuterXml)

        Dim nfe As New NFeController(Config())
        Dim envio = nfe.NFCe4_Enviar(lote)
        Assert.Equal("103", envio.cStat)
        Dim nRec = Ret(envio.respXML, "nRec")

        Dim recibo = nfe.NFCe4_ConsultarRecibo(nRec)
        Assert.Equal("104", recibo.cStat)
        Assert.Equal("100", recibo.respXML.SelectSingleNode("//*[local-name()='protNFe']//*[local-name()='cStat']").InnerText)
        Dim nProt = Ret(recibo.respXML, "nProt")

        Dim consulta = nfe.NFCe4_ConsultarChave(chave)
        Assert.Equal("100", consulta.cStat)
        Assert.Equal(chave, consulta.chNFe)
        Assert.Equal(nProt, consulta.nProtNFe)
        Assert.Equal(Ret(lote, "DigestValue"), Convert.ToBase64String(consulta.DigestValue))

        Dim dhEvento = DateTime.Now.ToString("yyyy-MM-dd'T'HH:mm:ss") & DateTime.Now.ToString("zzz")
        Dim id = "ID110111" & chave & "01"
        Dim evento = Assinado("<envEvento xmlns=""" & NsNFe & """ versao=""1.00""><idLote>1</idLote><evento versao=""1.00""><infEvento Id=""" & id & """>" &
            "<cOrgao>43</cOrgao><tpAmb>2</tpAmb><CNPJ>" & CNPJ & "</CNPJ><chNFe>" & chave & "</chNFe><dhEvento>" & dhEvento & "</dhEvento><tpEvento>110111</tpEvento>" &
            "<nSeqEvento>1</nSeqEvento><verEvento>1.00</verEvento><detEvento versao=""1.00""><descEvento>Cancelamento</descEvento><nProt>" & nProt & "</nProt>" &
            "<xJust>Venda cancelada a pedido do cliente</xJust></detEvento></infEvento></evento></envEvento>", id, "evento")
        Dim cancelamento = nfe.NFCe4_RegistrarEvento(evento)
        Assert.Equal("128", cancelamento.cStat)
        Assert.Equal("135", cancelamento.respXML.SelectSingleNode("//*[local-name()='retEvento']//*[local-name()='cStat']").InnerText)

        Assert.Equal("101", nfe.NFCe4_ConsultarChave(chave).cStat)
    End Sub

    <Fact>
    Public Sub InutilizarFaixa_Homologada102()
        Dim id = "ID4326" & CNPJ & "65" & "001" & "000000010" & "000000020"
        Dim inut = Assinado("<inutNFe xmlns=""" & NsNFe & """ versao=""4.00""><infInut Id=""" & id & """><tpAmb>2</tpAmb><xServ>INUTILIZAR</xServ><cUF>43</cUF><ano>26</ano>" &
            "<CNPJ>" & CNPJ & "</CNPJ><mod>65</mod><serie>1</serie><nNFIni>10</nNFIni><nNFFin>20</nNFFin><xJust>Falha na sequencia da numeracao</xJust></infInut></inutNFe>", id, "inutNFe")
        Dim r = New NFeController(Config()).NFCe4_InutilizarFaixa(inut)
        Assert.Equal("102", r.cStat)
        Assert.Equal("retInutNFe", r.respXML.LocalName)
    End Sub

    <Fact>
    Public Sub ConsultaCadastro_ContribuinteQueEmitiu()
        Dim nfe As New NFeController(Config())
        Dim chave As String = Nothing
        Assert.Equal("100", nfe.NFCe4_Enviar(MontarNFCe(chave, True)).cStat)
        Dim r = nfe.NFe4_ConsultaCadastro("RS", CNPJ)
        Assert.Equal("111", r.cStat)
        Assert.Equal("EMPRESA TESTE", Ret(r.respXML, "xNome"))
        Assert.Equal("259", nfe.NFe4_ConsultaCadastro("RS", "11111111000191").cStat)
    End Sub

    <Fact>
    Public Sub AssinaturaAdulterada_Recusada297()
        Dim chave As String = Nothing
        Dim lote = MontarNFCe(chave, True)
        lote.GetElementsByTagName("xNome")(0).InnerText = "OUTRA EMPRESA"
        Dim nfe As New NFeController(Config())
        Assert.Equal("297", nfe.NFCe4_Enviar(lote).cStat)
        Assert.Equal("217", nfe.NFCe4_ConsultarChave(chave).cStat)
    End Sub

    ''' <summary>A SEFAZ that answers every send with a processing result holding no protocol (batch-level rejection 225).</summary>
    Private Class SefazLoteSemProtocolo
        Inherits StandInHttp.ServidorHttp
        Public ReadOnly Url As String
        Public Sub New(porta As Integer)
            MyBase.New(porta)
            Url = "http://127.0.0.1:" & porta & "/"
        End Sub
        Protected Overrides Sub Responder(ctx As HttpListenerContext)
            Dim soap = If(LerCorpo(ctx.Request).Contains("http://www.w3.org/2003/05/soap-envelope"), "http://www.w3.org/2003/05/soap-envelope", "http://schemas.xmlsoap.org/soap/envelope/")
            Escrever(ctx, 200, "<?xml version=""1.0"" encoding=""utf-8""?><soap:Envelope xmlns:soap=""" & soap & """><soap:Body>" &
                "<nfeResultMsg xmlns=""http://www.portalfiscal.inf.br/nfe/wsdl/NFeAutorizacao4""><retConsReciNFe xmlns=""" & NsNFe & """ versao=""4.00"">" &
                "<tpAmb>2</tpAmb><verAplic>T</verAplic><nRec>431000000000001</nRec><cStat>225</cStat><xMotivo>Rejeição: Falha no Schema XML do lote de NFe</xMotivo>" &
                "<cUF>43</cUF><dhRecbto>2026-01-01T10:00:00-03:00</dhRecbto></retConsReciNFe></nfeResultMsg></soap:Body></soap:Envelope>",
                If(soap.Contains("2003"), "application/soap+xml; charset=utf-8", "text/xml; charset=utf-8"))
        End Sub
    End Class

    ''' <summary>A synchronous send that the SEFAZ rejects as a batch, with no protocol, returns the rejection.</summary>
    <Fact>
    Public Sub EnvioSincrono_LoteRejeitadoSemProtocolo_DevolveRejeicao()
        Using rejeita As New SefazLoteSemProtocolo(StandInHttp.Portas.Livre())
            rejeita.Start()
            Global.NFeManager.API.My.MySettings.Default.SefazUrlBase = rejeita.Url
            Dim lote As New XmlDocument()
            lote.LoadXml("<enviNFe xmlns=""" & NsNFe & """ versao=""4.00""><idLote>1</idLote><indSinc>1</indSinc></enviNFe>")
            Dim r = New NFeController(Config()).NFCe4_Enviar(lote)
            Assert.Equal("225", r.cStat)
            Assert.Equal("225", Ret(r.respXML, "cStat"))
        End Using
    End Sub

    <Fact>
    Public Sub CertificadoSemChavePrivada_NaoEnvia()
        Dim cfg = Config()
        cfg.CertificadoTipo = CertificadoController.CERTIFICADO_TYPE.X509Certificate2
        cfg.Certificado = New X509Certificate2(Path.Combine(Pasta, "Data", "teste-a1.cer"))
        Dim ex = Assert.ThrowsAny(Of Exception)(Function() New NFeController(cfg).NFCe4_StatusServico())
        Assert.Equal("Certificado Digital não encontrado", ex.Message)
    End Sub

    <Fact>
    Public Sub ErroDeSchema_Apontado()
        Dim chave As String = Nothing
        Dim lote = MontarNFCe(chave)
        lote.GetElementsByTagName("CFOP")(0).InnerText = "51X2"
        Dim erros = XmlController.ValidarXml(lote, Path.Combine(Pasta, "XSDs", "4_00", "enviNFe_v4.00.xsd"))
        Assert.Single(erros)
        Assert.StartsWith("Rejeição: No item 1 ", erros(0))
    End Sub

    <Fact>
    Public Sub ServicoFora_Excecao()
        Using fechada As New StandInHttp.PortaFechada()
            Global.NFeManager.API.My.MySettings.Default.SefazUrlBase = fechada.Url
            Assert.ThrowsAny(Of WebException)(Function() New NFeController(Config()).NFCe4_StatusServico())
        End Using
    End Sub

End Class
