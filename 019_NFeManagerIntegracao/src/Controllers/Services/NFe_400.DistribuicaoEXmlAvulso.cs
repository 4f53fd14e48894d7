/*
 * Partial NFe_400 members that turn a note request into finished XML. Both public methods rebuild
 * the enviNFe request with getXmlEnviarNFe(nf, false), deserialize it with
 * XmlController.CreateObject and keep only the first NFe inside it. MontarXMLDistribuicao then
 * parses a consultation reply into TRetConsSitNFe, pairs the note with its protNFe in a TNfeProc,
 * and copies the key, protocol, dates, status and digests into a RetEventos. GerarXMLAvulso
 * returns just the note, its key and its signature digest.
 */
using NFeManager.API.Controllers;
using NFeManager.API.Models.XSD4;
using NFeManager.Integracao.Controllers.Services.Abstraction;
using NFeManager.Integracao.Models;
using System;
using System.Linq;
using System.Xml;

namespace NFeManager.Integracao.Controllers.Services
{
    partial class NFe_400 : NF_Abstracao
    {
        public override RetEventos MontarXMLDistribuicao(ReqNotaFiscal nf, XmlNode RetConsSituacao_AutorizacaoDaNF)
        {
            var Itens_Processados = new RetEventos();

            XmlNode reqXML = getXmlEnviarNFe(nf, false);

            var XMLReq = new TEnviNFe();
            XMLReq = (TEnviNFe)XmlController.CreateObject(reqXML.OuterXml, XMLReq);
            var XMLNota = new TNFe();
            XMLNota = XMLReq.NFe.FirstOrDefault();

            var retSituacao = new TRetConsSitNFe();
            // Precondition: the reply holds a protNFe and the request holds at least one NFe,
            // because fields of both are dereferenced directly below.
            retSituacao = (TRetConsSitNFe)XmlController.CreateObject(RetConsSituacao_AutorizacaoDaNF.OuterXml, retSituacao);
            var TProt = new TProtNFe();
            TProt = retSituacao.protNFe;

            var XMLProc = new TNfeProc();
            XMLProc.NFe = XMLNota;
            XMLProc.protNFe = TProt;
            XMLProc.versao = TProt.versao;

            Itens_Processados.Autorizado = true;
            Itens_Processados.ChaveAcesso = TProt.infProt.chNFe.Replace("NFe", "");
            Itens_Processados.ProtocoloRetorno = TProt.infProt.nProt;
            // Denial statuses flag the result denied and not authorized; cancellation statuses flag it
            // not authorized; every other status counts as authorized.
            if (new[] { "110", "205", "301", "302", "303" }.Contains(retSituacao.cStat)) // Denegada
            {
                Itens_Processados.Denegada = true;
                Itens_Processados.Autorizado = false;
            }
            else if (new[] { "101", "151", "155" }.Contains(retSituacao.cStat)) // Cancelada
            {
                Itens_Processados.Autorizado = false;
            }
            // Convert.ToDateTime parses the text with the current culture; a timestamp that
            // carries an offset such as -03:00 is converted to the server's local time.
            Itens_Processados.DataHoraEmissao = Convert.ToDateTime(XMLProc.NFe.infNFe.ide.dhEmi);
            Itens_Processados.DataHoraRetornoSucesso = Convert.ToDateTime(TProt.infProt.dhRecbto);
            // This copies the protocol's own cStat, while the denial and cancellation test above
            // reads the reply's top-level cStat, so the two fields can hold different codes.
            Itens_Processados.CodigoSucesso = TProt.infProt.cStat;
            Itens_Processados.MensagemSucesso = TProt.infProt.xMotivo;
            Itens_Processados.XMLRetornoSucesso = XmlController.CreateXmlDoc(XMLProc, true, false);
            Itens_Processados.DigestValueRetorno = Util.ToStringFromByteArrayNonAscii(TProt.infProt.digVal);
            Itens_Processados.DigestValueRequisicao = Util.ToStringFromByteArrayNonAscii(XMLNota.Signature.SignedInfo.Reference.DigestValue);
            return Itens_Processados;
        }

        public override RetXMLAvulso GerarXMLAvulso(ReqNotaFiscal nf)
        {
            var Itens_Processados = new RetXMLAvulso();

            XmlNode reqXML = getXmlEnviarNFe(nf, false);

            var XMLReq = new TEnviNFe();
            XMLReq = (TEnviNFe)XmlController.CreateObject(reqXML.OuterXml, XMLReq);
            var XMLNota = new TNFe();
            XMLNota = XMLReq.NFe.FirstOrDefault();

            Itens_Processados.ChaveAcesso = XMLNota.infNFe.Id.Replace("NFe", "");
            Itens_Processados.XMLRequisicao = XmlController.CreateXmlDoc((TNFe)XMLNota, true, false);
            Itens_Processados.DigestValueRequisicao = Util.ToStringFromByteArrayNonAscii(XMLNota.Signature.SignedInfo.Reference.DigestValue);

            return Itens_Processados;
        }

        private XmlNode AdicionarNamespaceFaltante(XmlNode reqXML)
        {
            var xmlDoc = new XmlDocument();

            var ns = "http://www.portalfiscal.inf.br/nfe";
            var ans = xmlDoc.CreateAttribute("xmlns", "http://www.w3.org/2000/xmlns/");
            ans.Value = ns;

            xmlDoc.LoadXml(reqXML.OuterXml);
            // Index 1 assumes the loaded document has an XML declaration at index 0. The namespace
            // goes on the third child of an enviNFe root or on the first child of an nfeProc root.
            // Any other root is passed through CreateXmlDoc without change.
            var rootNode = xmlDoc.ChildNodes[1].Name;
            if (rootNode == "enviNFe")
                xmlDoc.ChildNodes[1].ChildNodes[2].Attributes.Append(ans);
            else if (rootNode == "nfeProc")
                xmlDoc.ChildNodes[1].ChildNodes[0].Attributes.Append(ans);

            return XmlController.CreateXmlDoc(xmlDoc, true, false);

        }
    }
}
