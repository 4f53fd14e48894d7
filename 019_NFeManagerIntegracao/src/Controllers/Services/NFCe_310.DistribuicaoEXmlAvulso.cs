/*
 * Rebuilds a note's send request from a ReqNotaFiscal and turns it into result objects for two
 * flows. MontarXMLDistribuicao joins the first NFe of that request with the protocol from a
 * status-query response into an nfeProc document. It reports authorization or denial, the access
 * key, the protocol number, the dates and both digest values. GerarXMLAvulso first checks the
 * request against the enviNFe schema and returns only the error list on failure; otherwise it
 * returns the NFe XML, its access key and its digest.
 */
using NFeManager.API.Controllers;
using XSD = NFeManager.API.Models.XSD;
using NFeManager.API.Models;
using NFeManager.Integracao.Controllers.Services.Abstraction;
using NFeManager.Integracao.Models;
using System;
using System.Linq;
using System.Xml;

namespace NFeManager.Integracao.Controllers.Services
{
    partial class NFCe_310 : NF_Abstracao
    {
        public override RetEventos MontarXMLDistribuicao(ReqNotaFiscal nf, XmlNode RetConsSituacao_AutorizacaoDaNF)
        {

            var retEventos = new RetEventos();

            XmlNode req = getXmlEnviarNFe(nf, false);

            XSD.TEnviNFe enviNfe = new XSD.TEnviNFe();
            enviNfe = (XSD.TEnviNFe)XmlController.CreateObject(req.OuterXml, enviNfe);

            XSD.TNFe nfe = new XSD.TNFe();
            // Only the first NFe of the batch is used.
            nfe = enviNfe.NFe.FirstOrDefault();

            XSD.TRetConsSitNFe retConsSitNFe = new XSD.TRetConsSitNFe();
            retConsSitNFe = (XSD.TRetConsSitNFe)XmlController.CreateObject(RetConsSituacao_AutorizacaoDaNF.OuterXml, retConsSitNFe);


            XSD.TProtNFe protNFe = new XSD.TProtNFe();
            protNFe = retConsSitNFe.protNFe;


            XSD.TNfeProc nfeProc = new XSD.TNfeProc();
            nfeProc.NFe = nfe;
            nfeProc.protNFe = protNFe;
            // The nfeProc version is taken from the protocol, not from the NFe.
            nfeProc.versao = protNFe.versao;

            retEventos.Autorizado = true;
            // The "NFe" prefix is stripped, so "NFe123" becomes "123".
            retEventos.ChaveAcesso = protNFe.infProt.chNFe.Replace("NFe", "");
            retEventos.ProtocoloRetorno = protNFe.infProt.nProt;


            // The query response's own cStat, not the one inside protNFe, decides denial: "110"
            // sets Denegada and undoes the Autorizado set above.
            if (retConsSitNFe.cStat == "110")
            {
                retEventos.Denegada = true;
                retEventos.Autorizado = false;
            }

            retEventos.DataHoraEmissao = Convert.ToDateTime(nfeProc.NFe.infNFe.ide.dhEmi);
            retEventos.DataHoraRetornoSucesso = Convert.ToDateTime(protNFe.infProt.dhRecbto);
            retEventos.CodigoSucesso = protNFe.infProt.cStat;
            retEventos.MensagemSucesso = protNFe.infProt.xMotivo;
            retEventos.XMLRetornoSucesso = XmlController.CreateXmlDoc(nfeProc, true, false);
            retEventos.DigestValueRetorno = Util.ToStringFromByteArrayNonAscii(protNFe.infProt.digVal);
            retEventos.DigestValueRequisicao = Util.ToStringFromByteArrayNonAscii(nfe.Signature.SignedInfo.Reference.DigestValue);


            return retEventos;
        }
        public override RetXMLAvulso GerarXMLAvulso(ReqNotaFiscal nf)
        {
            var retorno = new RetXMLAvulso();

            XmlNode req = getXmlEnviarNFe(nf, false);

            var validar = XmlController.ValidarXml(req, LocalXSD + enviNFeXSD);

            // Any schema message ends the call here: each becomes an Erro, Valido is false, and no
            // key or XML is filled in.
            if (validar.Count > 0)
            {
                foreach (var item in validar) retorno.ListaErros.Add(new Erro() { Descricao = item });
                retorno.Valido = false;
                return retorno;
            }

            XSD.TEnviNFe enviNfe = new XSD.TEnviNFe();

            enviNfe = (XSD.TEnviNFe)XmlController.CreateObject(req.OuterXml, enviNfe);
            

            XSD.TNFe nfe = new XSD.TNFe();
            nfe = enviNfe.NFe.FirstOrDefault();

            // The key here comes from the Id attribute of infNFe rather than from a protocol, with
            // the same "NFe" prefix removal.
            retorno.ChaveAcesso = nfe.infNFe.Id.Replace("NFe", "");

            retorno.XMLRequisicao = XmlController.CreateXmlDoc(nfe, true, false);
            retorno.DigestValueRequisicao = Util.ToStringFromByteArrayNonAscii(nfe.Signature.SignedInfo.Reference.DigestValue);

            return retorno;
        }
    }
}
