using NFeManager.Integracao.Controllers.Services.Abstraction;
using NFeManager.Integracao.Models;
using NFeManager.API.Controllers;
using NFeManager.API.Models.XSD;
using System.Xml;
using System.Linq;

namespace NFeManager.Integracao.Controllers.Services {

    partial class NFe_310: NF_Abstracao {

        /// <summary>
        /// A função MontarXMLDistribuicao da NF-e 3.10 retorna o XML de Distribuição
        /// Sobrescreve de NF_Abstracao do NFe_310
        /// </summary>
        /// <param name="nf">Objeto Nota fiscal (ReqNotaFiscal)</param>
        /// <param name="RetConsSituacao_AutorizacaoDaNF">XML retornado na função ConsultarProtocoloAutorizacao</param>
        /// <returns>RetEventos.XMLRetornoSucesso é o XMK de Distribuição</returns>
        public override RetEventos MontarXMLDistribuicao(ReqNotaFiscal nf, XmlNode RetConsSituacao_AutorizacaoDaNF) {
            RetEventos Ret = new RetEventos();
            
            //Buscamos o XML gerado da NF-e para preencher as TAGS referente a ele
            XmlNode xmlEnviaNFe = this.getXmlEnviarNFe(nf, false);
            TEnviNFe EnviaNFe = new TEnviNFe();
            EnviaNFe = (TEnviNFe)XmlController.CreateObject(xmlEnviaNFe.OuterXml, EnviaNFe);
            TNFe NFe = new TNFe();
            // Only the first invoice of the send batch is used; an empty batch leaves NFe null and
            // the later property reads throw.
            NFe = EnviaNFe.NFe.FirstOrDefault();
          
            //Buscamos o XML que retornou da consulta do protocolo de autorização a fim de montar o XML de distribuição
            TRetConsSitNFe RetConsSitNFe = new TRetConsSitNFe();
            RetConsSitNFe = (TRetConsSitNFe)XmlController.CreateObject(RetConsSituacao_AutorizacaoDaNF.OuterXml, RetConsSitNFe);
            TProtNFe protNFe = new TProtNFe();
            protNFe = RetConsSitNFe.protNFe;

            //Começamos a montar o XML padrão baseado na NF-e retornada e na consulta e passamos para um objeto
            TNfeProc _nfeProc = new TNfeProc {
                NFe = NFe,
                protNFe = protNFe,
                versao = protNFe.versao
            };
            
            
            //Demais parâmetros importantes para serem gravados ou enviados
            Ret.Autorizado = true;
            // The access key is the chNFe value with every "NFe" occurrence removed, so a prefixed
            // key such as "NFe3519..." becomes the bare 44-digit key stored in ChaveAcesso.
            Ret.ChaveAcesso = protNFe.infProt.chNFe.Replace("NFe", "");
            Ret.ProtocoloRetorno = protNFe.infProt.nProt;
            // Status 110, 301 or 302 from the situation query marks a denied invoice; it still gets a
            // distribution XML, but Autorizado is reset to false and Denegada set, so callers must
            // check both flags.
            if (RetConsSitNFe.cStat == "110" || RetConsSitNFe.cStat == "301" || RetConsSitNFe.cStat == "302") {
                Ret.Denegada = true;
                Ret.Autorizado = false;
            }
            // Both dates are parsed with Convert.ToDateTime under the current culture, so dhEmi
            // and dhRecbto must be in a format that culture accepts or an exception is raised.
            Ret.DataHoraEmissao = System.Convert.ToDateTime(_nfeProc.NFe.infNFe.ide.dhEmi);
            Ret.DataHoraRetornoSucesso = System.Convert.ToDateTime(protNFe.infProt.dhRecbto);
            Ret.CodigoSucesso = protNFe.infProt.cStat;
            Ret.MensagemSucesso = protNFe.infProt.xMotivo;
            Ret.XMLRetornoSucesso = XmlController.CreateXmlDoc(_nfeProc, true, false);
            // DigestValueRetorno comes from the protocol and DigestValueRequisicao from the signed
            // invoice, so the two can be compared to confirm the authorized document is the one
            // that was signed.
            Ret.DigestValueRetorno = protNFe.infProt.digVal.ToStringFromByteArrayNonAscii();
            Ret.DigestValueRequisicao = NFe.Signature.SignedInfo.Reference.DigestValue.ToStringFromByteArrayNonAscii();
            return Ret;
        }
        public override RetXMLAvulso GerarXMLAvulso(ReqNotaFiscal nf) {
            RetXMLAvulso Ret = new RetXMLAvulso();
            XmlNode xmlEnviaNFe = this.getXmlEnviarNFe(nf, false);
            TEnviNFe EnviaNFe = new TEnviNFe();
            EnviaNFe = (TEnviNFe)XmlController.CreateObject(xmlEnviaNFe.OuterXml, EnviaNFe);
            TNFe NFe = new TNFe();
            NFe = EnviaNFe.NFe.FirstOrDefault();
            // The signed XML is rebuilt without querying the service, so the key here comes from
            // the invoice Id rather than from a protocol.
            Ret.ChaveAcesso = NFe.infNFe.Id.Replace("NFe", "");
            Ret.XMLRequisicao = XmlController.CreateXmlDoc(NFe, true, false);
            Ret.DigestValueRequisicao = NFe.Signature.SignedInfo.Reference.DigestValue.ToStringFromByteArrayNonAscii();
            return Ret;
        }
    }
}
