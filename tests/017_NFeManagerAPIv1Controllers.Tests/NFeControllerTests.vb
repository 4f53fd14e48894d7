Imports System.Security.Cryptography.X509Certificates
Imports System.Security.Cryptography.Xml
Imports NFeManager.API.v1.Models.XSD

''' <summary>
''' Cada serviço 3.10 de NFC-e pelo NFeController do 017 contra o SEFAZ de teste (stubs/Sefaz),
''' para onde a configuração SefazUrlBase aponta todos os clientes SOAP.
''' </summary>
Public Class NFeControllerTests
    Implements IClassFixture(Of SefazLocal)

    Private ReadOnly Sefaz As SefazLocal

    Public Sub New(sefaz As SefazLocal)
        Me.Sefaz = sefaz
    End Sub

    Private Shared Function Controller() As NFeController
        Return New NFeController(NFCe310.Config())
    End Function

    ''' <summary>Envia o lote como o 002: recibo (103), consulta do recibo (104 com protocolo 100).</summary>
    Private Shared Function Autorizar(nNF As Integer, ByRef chave As String) As TProtNFe
        Dim env = Controller().NFCe_Enviar(NFCe310.Lote(nNF, chave))
        Assert.Equal("103", env.cStat)
        Dim rec = CType(CType(XmlController.CreateObject(env.respXML.OuterXml, New TRetEnviNFe), TRetEnviNFe).Item, TRetEnviNFeInfRec)
        Dim ret = Controller().NFCe_ConsultarRecibo(rec.nRec)
        Assert.Equal("104", ret.cStat)
        Return CType(XmlController.CreateObject(ret.respXML.OuterXml, New TRetConsReciNFe), TRetConsReciNFe).protNFe(0)
    End Function

    <Fact>
    Public Sub StatusServico_EmOperacao()
        Dim ret = Controller().NFCe_StatusServico()
        Assert.Equal("107", ret.cStat)
        Assert.Equal("107", CType(XmlController.CreateObject(ret.respXML.OuterXml, New TRetConsStatServ), TRetConsStatServ).cStat)
    End Sub

    <Fact>
    Public Sub StatusServico_UFForaDaNFCe_RecusadaEUFDevolvida()
        Dim c = Controller()
        Dim ex = Assert.ThrowsAny(Of Exception)(Function() c.NFCe_StatusServico("SP"))
        Assert.Contains("não participa", ex.Message)
        Assert.Equal("RS", c.NFeConfig.UF)
    End Sub

    <Fact>
    Public Sub NFCe_AssinadaValidadaEnviadaAutorizadaEConsultadaPelaChave()
        Dim chave As String = Nothing
        Dim lote = NFCe310.Lote(101, chave)
        Assert.Contains(SignedXml.XmlDsigRSASHA1Url, lote.OuterXml)
        Assert.Contains(SignedXml.XmlDsigSHA1Url, lote.OuterXml)
        Assert.Empty(XmlController.ValidarXml(lote, Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "NFE", "schemas", "NFe", "enviNFe_v3.10.xsd")))

        Dim prot = Autorizar(102, chave)
        Assert.Equal("100", prot.infProt.cStat)
        Assert.Equal(chave, prot.infProt.chNFe)

        Dim cons = Controller().NFCe_ConsultarChave(chave)
        Assert.Equal("100", cons.cStat)
        Assert.Equal(prot.infProt.nProt, CType(XmlController.CreateObject(cons.respXML.OuterXml, New TRetConsSitNFe), TRetConsSitNFe).protNFe.infProt.nProt)
    End Sub

    <Fact>
    Public Sub Cancelamento_RegistradoEConsultaMostraCancelada()
        Dim chave As String = Nothing
        Dim prot = Autorizar(103, chave)

        Dim ret = Controller().NFCe_RegistrarEvento(NFCe310.Cancelamento(chave, prot.infProt.nProt))
        Assert.Equal("128", ret.cStat)
        Assert.Equal("135", CType(XmlController.CreateObject(ret.respXML.OuterXml, New TRetEnvEvento), TRetEnvEvento).retEvento(0).infEvento.cStat)

        Assert.Equal("101", Controller().NFCe_ConsultarChave(chave).cStat)
    End Sub

    <Fact>
    Public Sub InutilizarFaixa_Homologada()
        Dim ret = Controller().NFCe_InutilizarFaixa(NFCe310.Inutilizacao(500, 510))
        Assert.Equal("102", ret.cStat)
    End Sub

    <Fact>
    Public Sub AssinaturaAlterada_Recusada()
        Dim chave As String = Nothing
        Dim lote = NFCe310.Lote(104, chave)
        Dim ns As New XmlNamespaceManager(lote.NameTable)
        ns.AddNamespace("n", "http://www.portalfiscal.inf.br/nfe")
        lote.SelectSingleNode("//n:det/n:prod/n:xProd", ns).InnerText = "PRODUTO TROCADO DEPOIS DA ASSINATURA"

        Dim env = Controller().NFCe_Enviar(lote)
        Dim ret = Controller().NFCe_ConsultarRecibo(CType(CType(XmlController.CreateObject(env.respXML.OuterXml, New TRetEnviNFe), TRetEnviNFe).Item, TRetEnviNFeInfRec).nRec)
        Dim prot = CType(XmlController.CreateObject(ret.respXML.OuterXml, New TRetConsReciNFe), TRetConsReciNFe).protNFe(0)
        Assert.Equal("297", prot.infProt.cStat)
        Assert.NotEqual("100", Controller().NFCe_ConsultarChave(chave).cStat)
    End Sub

    <Fact>
    Public Sub CertificadoSemChavePrivada_NaoAssina()
        Dim semChave As New X509Certificate2(NFCe310.Certificado.RawData)
        Assert.False(semChave.HasPrivateKey)
        Dim chave As String = Nothing
        Assert.ThrowsAny(Of Exception)(Function() NFCe310.Lote(105, chave, semChave))
    End Sub

    <Fact>
    Public Sub ErroDeSchema_Apontado()
        Dim chave As String = Nothing
        Dim lote = NFCe310.Lote(106, chave)
        Dim ns As New XmlNamespaceManager(lote.NameTable)
        ns.AddNamespace("n", "http://www.portalfiscal.inf.br/nfe")
        lote.SelectSingleNode("//n:emit/n:CNPJ", ns).InnerText = "12345"
        Dim erros = XmlController.ValidarXml(lote, Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "NFE", "schemas", "NFe", "enviNFe_v3.10.xsd"))
        Assert.Single(erros)
        Assert.StartsWith("Rejeição: No Emitente ", erros(0))
    End Sub

    <Fact>
    Public Sub ServicoFora_Lanca()
        Dim antes = Global.NFeManager.API.v1.Controllers.My.MySettings.Default.SefazUrlBase
        Using fechada As New StandInHttp.PortaFechada()
            Global.NFeManager.API.v1.Controllers.My.MySettings.Default.SefazUrlBase = fechada.Url
            Assert.ThrowsAny(Of Net.WebException)(Function() Controller().NFCe_StatusServico())
        End Using
        Global.NFeManager.API.v1.Controllers.My.MySettings.Default.SefazUrlBase = antes
    End Sub

End Class
