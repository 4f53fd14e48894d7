Imports System.Security.Cryptography.X509Certificates
Imports NFeManager.API.v1.Models
Imports NFeManager.API.v1.Models.XSD
Imports Canc = NFeManager.API.v1.Models.XSD.EventoCanc

''' <summary>
''' Monta as mensagens 3.10 como o 002 (FileCreator/Wrapper) as monta com as classes do 017.
''' Dados\teste.pfx é um certificado feito só para estes testes (senha 1234):
'''   openssl req -x509 -newkey rsa:2048 -nodes -keyout k.pem -out c.pem -days 36500 -subj "/C=BR/O=Teste/CN=EMPRESA DE TESTE LTDA:11222333000181"
'''   openssl pkcs12 -export -certpbe PBE-SHA1-3DES -keypbe PBE-SHA1-3DES -macalg sha1 -in c.pem -inkey k.pem -out teste.pfx -passout pass:1234
''' </summary>
Friend Module NFCe310

    Friend Const CNPJ As String = "11222333000181"

    Friend ReadOnly Certificado As New X509Certificate2(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Dados", "teste.pfx"), "1234", X509KeyStorageFlags.Exportable)

    Friend ReadOnly PastaTemp As String = Path.Combine(Path.GetTempPath(), "017-testes-" & Guid.NewGuid().ToString("N"))

    ''' <summary>Como Wrapper.GetControllerApiNFCe do 002: certificado A3 já carregado, homologação.</summary>
    Friend Function Config(Optional cert As X509Certificate2 = Nothing) As NFeConfigModel
        Return New NFeConfigModel With {.UF = "RS", .tpAmb = "2",
                                        .CertificadoTipo = CertificadoController.CERTIFICADO_TYPE.A3,
                                        .Certificado = If(cert, Certificado), .PathFolderTemp = PastaTemp}
    End Function

    Private Function Assinatura(Of T)(doc As XmlDocument, id As String, cert As X509Certificate2) As T
        Return CType(XmlController.CreateObject(XmlController.AssinarXml(doc, "#" & id, cert).OuterXml, Activator.CreateInstance(GetType(T))), T)
    End Function

    ''' <summary>Lote (TEnviNFe, assíncrono) com uma NFC-e 3.10 assinada e com QR-Code.</summary>
    Friend Function Lote(nNF As Integer, ByRef chave As String, Optional cert As X509Certificate2 = Nothing) As XmlDocument
        Dim agora = DateTime.Now
        chave = XmlController.getChNFe("43", agora.ToString("yyMM"), CNPJ, "65", "1", nNF.ToString(), "1")
        Dim nfe As New TNFe With {.infNFe = New TNFeInfNFe With {.versao = "3.10", .Id = "NFe" & chave}}
        With nfe.infNFe
            .ide = New TNFeInfNFeIde With {
                .cUF = XmlController.getEnum(GetType(TCodUfIBGE), "43"), .cNF = chave.Substring(35, 8), .natOp = "VENDA",
                .indPag = TNFeInfNFeIdeIndPag.Item0, .[mod] = TMod.Item65, .serie = "1", .nNF = nNF.ToString(),
                .dhEmi = agora.ToString("yyyy-MM-ddTHH:mm:sszzz"), .tpNF = TNFeInfNFeIdeTpNF.Item1,
                .idDest = TNFeInfNFeIdeIdDest.Item1, .cMunFG = "4314902", .tpImp = TNFeInfNFeIdeTpImp.Item4,
                .tpEmis = TNFeInfNFeIdeTpEmis.Item1, .cDV = chave.Substring(43), .tpAmb = TAmb.Item2,
                .finNFe = TFinNFe.Item1, .indFinal = TNFeInfNFeIdeIndFinal.Item1, .indPres = TNFeInfNFeIdeIndPres.Item1,
                .procEmi = TProcEmi.Item0, .verProc = "1.0"}
            .emit = New TNFeInfNFeEmit With {
                .Item = CNPJ, .ItemElementName = ItemChoiceType2.CNPJ, .xNome = "EMPRESA DE TESTE LTDA",
                .enderEmit = New TEnderEmi With {.xLgr = "RUA A", .nro = "1", .xBairro = "CENTRO", .cMun = "4314902",
                                                 .xMun = "PORTO ALEGRE", .UF = TUfEmi.RS, .CEP = "90000000"},
                .IE = "0960000000", .CRT = TNFeInfNFeEmitCRT.Item1}
            .det = {New TNFeInfNFeDet With {
                .nItem = "1",
                .prod = New TNFeInfNFeDetProd With {
                    .cProd = "1", .cEAN = "", .xProd = "NOTA FISCAL EMITIDA EM AMBIENTE DE HOMOLOGACAO - SEM VALOR FISCAL",
                    .NCM = "21069090", .CFOP = "5102", .uCom = "UN", .qCom = "1.0000", .vUnCom = "10.00", .vProd = "10.00",
                    .cEANTrib = "", .uTrib = "UN", .qTrib = "1.0000", .vUnTrib = "10.00", .indTot = TNFeInfNFeDetProdIndTot.Item1},
                .imposto = New TNFeInfNFeDetImposto With {
                    .Items = {New TNFeInfNFeDetImpostoICMS With {.Item = New TNFeInfNFeDetImpostoICMSICMSSN102 With {
                        .orig = Torig.Item0, .CSOSN = TNFeInfNFeDetImpostoICMSICMSSN102CSOSN.Item102}}},
                    .PIS = New TNFeInfNFeDetImpostoPIS With {.Item = New TNFeInfNFeDetImpostoPISPISNT With {.CST = TNFeInfNFeDetImpostoPISPISNTCST.Item07}},
                    .COFINS = New TNFeInfNFeDetImpostoCOFINS With {.Item = New TNFeInfNFeDetImpostoCOFINSCOFINSNT With {.CST = TNFeInfNFeDetImpostoCOFINSCOFINSNTCST.Item07}}}}}
            .total = New TNFeInfNFeTotal With {.ICMSTot = New TNFeInfNFeTotalICMSTot With {
                .vBC = "0.00", .vICMS = "0.00", .vICMSDeson = "0.00", .vBCST = "0.00", .vST = "0.00", .vProd = "10.00",
                .vFrete = "0.00", .vSeg = "0.00", .vDesc = "0.00", .vII = "0.00", .vIPI = "0.00", .vPIS = "0.00",
                .vCOFINS = "0.00", .vOutro = "0.00", .vNF = "10.00"}}
            .transp = New TNFeInfNFeTransp With {.modFrete = TNFeInfNFeTranspModFrete.Item9}
            .pag = {New TNFeInfNFePag With {.tPag = TNFeInfNFePagTPag.Item01, .vPag = "10.00"}}
        End With
        ' Assina o infNFe e só então põe o QR-Code, que leva o DigestValue da assinatura.
        nfe.Signature = Assinatura(Of SignatureType)(XmlController.CreateXmlDoc(nfe), nfe.infNFe.Id, If(cert, Certificado))
        nfe.infNFeSupl = New TNFeInfNFeSupl With {.qrCodeCDATA = XmlController.getQRCodeHashCDATA("43", chave, "2", nfe.infNFe.ide.dhEmi, "10.00", "0.00",
                                                       Convert.ToBase64String(nfe.Signature.SignedInfo.Reference.DigestValue), "000001", "CSC-TESTE")}
        Dim lote1 As New TEnviNFe With {.versao = "3.10", .idLote = "1", .indSinc = TEnviNFeIndSinc.Item0, .NFe = {nfe}}
        Return XmlController.CreateXmlDoc(lote1)
    End Function

    ''' <summary>Pedido de cancelamento (evento 110111) como FileCreator.CriarSolicitacaoCancelamento.</summary>
    Friend Function Cancelamento(chave As String, nProt As String) As XmlDocument
        Dim ev As New Canc.TEvento With {.versao = "1.00", .infEvento = New Canc.TEventoInfEvento With {
            .Id = "ID110111" & chave & "01", .cOrgao = [Enum].Parse(GetType(Canc.TCOrgaoIBGE), "Item43"),
            .tpAmb = [Enum].Parse(GetType(Canc.TAmb), "1"), .ItemElementName = Canc.ItemChoiceType.CNPJ, .Item = CNPJ,
            .chNFe = chave, .dhEvento = DateTime.Now.ToString("yyyy-MM-ddTHH:mm:sszzz"),
            .tpEvento = Canc.TEventoInfEventoTpEvento.Item110111, .nSeqEvento = "1", .verEvento = Canc.TEventoInfEventoVerEvento.Item100,
            .detEvento = New Canc.TEventoInfEventoDetEvento With {.versao = Canc.TEventoInfEventoDetEventoVersao.Item100,
                .descEvento = Canc.TEventoInfEventoDetEventoDescEvento.Cancelamento, .nProt = nProt, .xJust = "Problema na venda"}}}
        ev.Signature = Assinatura(Of Canc.SignatureType)(XmlController.CreateXmlDoc(ev), ev.infEvento.Id, Certificado)
        Return XmlController.CreateXmlDoc(New Canc.TEnvEvento With {.versao = "1.00", .idLote = "1", .evento = {ev}})
    End Function

    ''' <summary>Pedido de inutilização como Wrapper.InutilizarFaixa do 002.</summary>
    Friend Function Inutilizacao(nIni As Integer, nFin As Integer) As XmlDocument
        Dim ano = DateTime.Now.ToString("yy")
        Dim inut As New TInutNFe With {.versao = "3.10", .infInut = New TInutNFeInfInut With {
            .Id = "ID43" & ano & CNPJ & "65" & "001" & nIni.ToString("000000000") & nFin.ToString("000000000"),
            .tpAmb = TAmb.Item2, .xServ = TInutNFeInfInutXServ.INUTILIZAR, .cUF = XmlController.getEnum(GetType(TCodUfIBGE), "43"),
            .ano = ano, .CNPJ = CNPJ, .[mod] = TMod.Item65, .serie = "1", .nNFIni = nIni.ToString(), .nNFFin = nFin.ToString(),
            .xJust = "Numeracao pulada por falha no sistema"}}
        inut.Signature = Assinatura(Of SignatureType)(XmlController.CreateXmlDoc(inut), inut.infInut.Id, Certificado)
        Return XmlController.CreateXmlDoc(inut)
    End Function

End Module
