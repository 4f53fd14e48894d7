/*
 * Builds and sends NFC-e documents and their correction-letter events. EmissaoNF and
 * EmissaoNFAssincrono both build the request with getXmlEnviarNFe and check it against the enviNFe
 * schema. They then send it either through MFeController_400 or through NFeController, chosen by
 * _config.MFE. EmissaoNF answers with a receipt by waiting and querying it through
 * ConsultarRecibo. EmissaoNFAssincrono hands the receipt back to the caller instead.
 * TratarRetorno104 joins the sent note with its protocol and maps the protocol status onto
 * RetEventos, and getXMLCartaCorrecao builds a signed event envelope from the same _config.
 */
using NFeManager.API.Controllers;
using NFeManager.API.Models;
using NFeManager.API.Models.XSD4;
using NFeManager.Integracao.Models.XSD4;
using NFeManager.Integracao.Controllers.Services.Abstraction;
using NFeManager.Integracao.Models;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading;
using System.Xml;
namespace NFeManager.Integracao.Controllers.Services
{
    // NFeController here is 016's SEFAZ client, not this part's facade of the same name.
    using NFeController = NFeManager.API.Controllers.NFeController;
    internal partial class NFCe_400 :NF_Abstracao
    {
        /// <summary>
        /// Builds a one-event, one-lot envelope whose fields come from the access key, the
        /// request's sequence and text, and _config; the result is signed with the configured
        /// certificate.
        /// </summary>
        private XmlNode getXMLCartaCorrecao(ReqCartaCorrecao Correcao)
        {

            string Chave = Correcao.ChaveAcesso;
            // The first two characters of the key give the UF code, which getEnum turns into the
            // issuing body for cOrgao.
            string UF = Chave.Substring(0, 2);

            // Takes the 14 characters starting at index 6 of the key as the issuer's CNPJ, so the
            // key must be at least 20 characters long or Substring throws.
            string CNPJ = Chave.Substring(6, 14);
            string tpEvento = "110110";
            string versao = "1.00";
            TEnvEvento xmlEnvio = new TEnvEvento();
            xmlEnvio.idLote = "1";
            xmlEnvio.versao = versao;

                TEvento Eventos = new TEvento();
                Eventos.versao = versao;
                Eventos.infEvento = new TEventoInfEvento();
                // The Id joins "ID", the event type, the key and the sequence padded to two
                // digits; sequence 3 gives "...03" and sequence 12 gives "...12". The same Id is
                // reused below as the signature reference.
                Eventos.infEvento.Id = "ID" + tpEvento + Chave + Correcao.SequencialEvento.ToString("00");
                Eventos.infEvento.cOrgao = (TCOrgaoIBGE)XmlController.getEnum(typeof(TCOrgaoIBGE), UF);
                Eventos.infEvento.tpAmb = (TAmb)XmlController.getEnum(typeof(TAmb), _config.tpAmb);
                Eventos.infEvento.ItemElementName = ItemChoiceType9.CNPJ;
                Eventos.infEvento.Item = CNPJ;
                Eventos.infEvento.chNFe = Chave;
                // Local time with its UTC offset, for example "2024-05-10T14:30:00-03:00" for a
                // machine at -03:00.
                Eventos.infEvento.dhEvento = DateTime.Now.ToString("yyyy-MM-ddTHH:mm:sszzz");
                Eventos.infEvento.tpEvento = tpEvento;
                Eventos.infEvento.nSeqEvento = Correcao.SequencialEvento.ToString();
                Eventos.infEvento.verEvento = versao;
                Eventos.infEvento.detEvento = new TEventoInfEventoDetEvento();

                // detEvento is filled with raw XML nodes, so this document only acts as a factory
                // for the attribute and the elements.
                XmlDocument x = new XmlDocument();
                List<XmlElement> EvtElems = new List<XmlElement>();
                List<XmlAttribute> EvtAttrs = new List<XmlAttribute>();
                XmlAttribute versaoEvento = x.CreateAttribute("versao");
                versaoEvento.Value = versao;
                EvtAttrs.Add(versaoEvento);

                XmlElement descEvento = x.CreateElement("descEvento", "http://www.portalfiscal.inf.br/nfe");
                descEvento.InnerText = "Carta de Correcao";
                XmlElement xCorrecao = x.CreateElement("xCorrecao", "http://www.portalfiscal.inf.br/nfe");
                // Only surrounding whitespace is trimmed from the correction text; a null
                // CartaDeCorrecao throws here.
                xCorrecao.InnerText = Correcao.CartaDeCorrecao.Trim();
                XmlElement xCondUso = x.CreateElement("xCondUso", "http://www.portalfiscal.inf.br/nfe");
                xCondUso.InnerText = "A Carta de Correcao e disciplinada pelo paragrafo 1o-A do art. 7o do Convenio S/N, de 15 de dezembro de 1970 e pode ser utilizada para regularizacao de erro ocorrido na emissao de documento fiscal, desde que o erro nao esteja relacionado com: I - as variaveis que determinam o valor do imposto tais como: base de calculo, aliquota, diferenca de preco, quantidade, valor da operacao ou da prestacao; II - a correcao de dados cadastrais que implique mudanca do remetente ou do destinatario; III - a data de emissao ou de saida.";
                EvtElems.Add(descEvento);
                EvtElems.Add(xCorrecao);
                EvtElems.Add(xCondUso);

                Eventos.infEvento.detEvento.AnyAttr = EvtAttrs.ToArray();
                Eventos.infEvento.detEvento.Any = EvtElems.ToArray();

                // The envelope is serialized before any signature exists, because the signature
                // has to cover the unsigned content referenced by "#Id".
                xmlEnvio.evento = (new List<TEvento>() { Eventos }).ToArray();
                XmlDocument args = XmlController.CreateXmlDoc(xmlEnvio);
                string uri = "#" + Eventos.infEvento.Id;
                // Signs the serialized envelope over the element with the event Id, then parses
                // the returned signature XML back into a SignatureType and attaches it to the
                // event.
                Eventos.Signature = (SignatureType)XmlController.CreateObject(XmlController.AssinarXml(args, uri, new CertificadoController().getCertificado(_config.Certificado, _config.CertificadoTipo, _config.CertificadoSenha, true)).OuterXml, new SignatureType());
                // Rebuilds the event array with the signed event before the final serialization,
                // which is the value returned.
                xmlEnvio.evento = (new List<TEvento>() { Eventos }).ToArray();
                return XmlController.CreateXmlDoc(xmlEnvio);
        }
        /// <summary>
        /// Sends one note and, when the answer is a receipt, waits and queries it so the caller
        /// always gets a final outcome rather than a receipt number.
        /// </summary>
        public override RetEventos EmissaoNF(ReqNotaFiscal nf, bool EnvioSincrono = true)
        {
            NFeController _fiscal = new NFeController(_config);
            MFeController_400 _MFE = new MFeController_400(_config);
            RetEventos ret = new RetEventos();           

            // Builds the enviNFe request for this note, passing the synchronous flag through.
            XmlNode xmlRequisicao = getXmlEnviarNFe(nf, EnvioSincrono);
            ret.XmlRequisicao = xmlRequisicao;

            // Schema errors stop the flow before anything is sent; each message becomes its own
            // "XSD" error.
            List<string> Errosxsd = XmlController.ValidarXml(xmlRequisicao, LocalXSD + enviNFeXSD);

            if (Errosxsd.Count > 0)
            {
                foreach (var item in Errosxsd)
                    ret.ListaErros.Add(new Erro() { Codigo = "XSD", Descricao = item });
                ret.Autorizado = false;
                return ret;
            }

            NFeRetornoModel retorno = null;

            // _config.MFE picks the transmission channel; the answer is read the same way in both
            // cases.
            if (_config.MFE)
                retorno = _MFE.EnviarNF(xmlRequisicao);
            else
                retorno = _fiscal.NFCe4_Enviar(xmlRequisicao);

            //Lote com 1 nota
            if (retorno.cStat == "103")
            {
                // A 103 answer carries infRec in Item, holding the receipt number and the
                // suggested wait time in seconds.
                TRetEnviNFe nRet = new TRetEnviNFe();
                nRet = (TRetEnviNFe)XmlController.CreateObject(retorno.respXML.OuterXml, nRet);

                TRetEnviNFeInfRec nRec = new TRetEnviNFeInfRec();
                nRec = (TRetEnviNFeInfRec)nRet.Item;
                string nRecibo = nRec.nRec;
                // tMed is converted directly, so a missing or non-numeric value throws here.
                int nTmed = Convert.ToInt32(nRec.tMed);

                // Waits tMed seconds plus 100 ms before the first query; for example, tMed 2 gives
                // 2100 ms.
                Thread.Sleep(nTmed * 1000 + 100);
                var retConsSit = ConsultarRecibo(nRecibo, false);
                // A 104 query result is processed from the query's XML, which TratarRetorno104
                // reads through its receipt-query fallback. A 105 result waits twice tMed in
                // seconds (4000 ms for tMed 2) and queries once more.
                if (retConsSit.CodigoSucesso == "104")
                    return TratarRetorno104(xmlRequisicao, retConsSit.XMLRetornoSucesso);
                else if (retConsSit.CodigoSucesso == "105")
                {
                    //aguardar e refazer a consulta..
                    Thread.Sleep(nTmed * 2000);
                    // Only a 104 answer to the second query goes to TratarRetorno104; otherwise
                    // its status and errors are returned.
                    var retConsSit2 = ConsultarRecibo(nRecibo, false);
                    if (retConsSit2.CodigoSucesso != "104")
                    {
                        ret.Autorizado = false;
                        ret.CodigoSucesso = retConsSit2.CodigoSucesso;
                        ret.MensagemSucesso = retConsSit2.MensagemSucesso;
                        ret.ListaErros.AddRange(retConsSit2.ListaErros);
                        return ret;
                    }
                    return TratarRetorno104(xmlRequisicao, retConsSit2.XMLRetornoSucesso);
                }
                else
                {
                    // Any other receipt status is reported with the query's own cStat and xMotivo.
                    ret.Autorizado = false;
                    ret.ListaErros.AddRange(retConsSit.ListaErros);
                    return ret;
                }
            }
            else if (retorno.cStat == "104" || retorno.cStat == "100" || retorno.cStat == "150")
            {
                // These statuses come back with the protocol already in the send answer, so no
                // receipt query is made.
                return TratarRetorno104(xmlRequisicao, retorno.respXML);
            }
            else
            {
                // Any other send status becomes a single error built from cStat and xMotivo.
                ret.Autorizado = false;
                ret.ListaErros.Add(new Erro() { Codigo = retorno.cStat, Descricao = retorno.xMotivo });
                return ret;
            }
        }

        /// <summary>
        /// Sends one note and returns the receipt to the caller for a later query, rather than
        /// waiting for it here.
        /// </summary>
        public override RetEventos EmissaoNFAssincrono(ReqNotaFiscal nf)
        {
            NFeController _fiscal = new NFeController(_config);
            MFeController_400 _MFE = new MFeController_400(_config);
            RetEventos ret = new RetEventos();

            XmlNode xmlRequisicao = getXmlEnviarNFe(nf, false);
            ret.XmlRequisicao = xmlRequisicao;

            List<string> Errosxsd = XmlController.ValidarXml(xmlRequisicao, LocalXSD + enviNFeXSD);

            if (Errosxsd.Count > 0)
            {
                foreach (var item in Errosxsd)
                    ret.ListaErros.Add(new Erro() { Codigo = "XSD", Descricao = item });
                ret.Autorizado = false;
                return ret;
            }

            NFeRetornoModel retorno = null;

            if (_config.MFE)
            {
                // The MFE channel has no asynchronous send, so a made-up status "0" is used and
                // falls into the error branch below.
                retorno = new NFeRetornoModel() {cStat="0", xMotivo = "Envio Assincrono não ativado para NFCe-CE" };
               
            }
            else
                 retorno = _fiscal.NFCe4_Enviar(xmlRequisicao);

            //Lote com 1 nota
            if (retorno.cStat == "103")
            {
                TRetEnviNFe nRet = new TRetEnviNFe();
                nRet = (TRetEnviNFe)XmlController.CreateObject(retorno.respXML.OuterXml, nRet);

                // The sent request is parsed again only to read the signature digest of its first
                // note, which is returned alongside the receipt.
                var enviada = (TEnviNFe)XmlController.CreateObject(xmlRequisicao.OuterXml, new TEnviNFe());

                TRetEnviNFeInfRec nRec = new TRetEnviNFeInfRec();
                nRec = (TRetEnviNFeInfRec)nRet.Item;
                string nRecibo = nRec.nRec;
                int nTmed = Convert.ToInt32(nRec.tMed);

                // A receipt is not an authorization: Autorizado stays false, EhRecibo marks the
                // result, and tMed is passed on as the suggested wait.
                ret.Autorizado = false;
                ret.EhRecibo = true;
                ret.NumeroRecibo = nRecibo;
                ret.TempoConsultaAssincrono = nTmed;
                ret.CodigoSucesso = retorno.cStat;
                ret.MensagemSucesso = retorno.xMotivo;
                ret.XMLRetornoSucesso = retorno.respXML;
                ret.DigestValueRequisicao = Util.ToStringFromByteArrayNonAscii(enviada.NFe.FirstOrDefault().Signature.SignedInfo.Reference.DigestValue);
                return ret;
            }
            //Lote com 1 nota 104
            if (retorno.cStat == "104")
            {
                // Unlike EmissaoNF, only 104 goes to TratarRetorno104 here; 100 and 150 are
                // reported as errors.
                return TratarRetorno104(xmlRequisicao, retorno.respXML);
            }
            else
            {
                ret.Autorizado = false;
                ret.ListaErros.Add(new Erro() { Codigo = retorno.cStat, Descricao = retorno.xMotivo });
                return ret;
            }
        }

        /// <summary>
        /// Accepts either a send answer or a receipt-query answer, and returns the signed note
        /// together with its protocol.
        /// </summary>
        private RetEventos TratarRetorno104(XmlNode reqXML, XmlNode retornoXML)
        {
            RetEventos ret = new RetEventos();
            ret.XmlRequisicao = reqXML;

            TProtNFe protNFe = new TProtNFe();
            // First reads the answer as a send answer whose Item is the protocol. If parsing or
            // the cast fails, it reads the answer as a receipt query and takes the first protocol.
            try
            {
                TRetEnviNFe nRet = new TRetEnviNFe();
                nRet = (TRetEnviNFe)XmlController.CreateObject(retornoXML.OuterXml, nRet);
                protNFe = (TProtNFe)nRet.Item;
            }
            catch(Exception)
            {
                TRetConsReciNFe nCons;
                nCons = new TRetConsReciNFe();
                nCons = (TRetConsReciNFe)XmlController.CreateObject(retornoXML.OuterXml, nCons);
               protNFe = nCons.protNFe.FirstOrDefault();
            }

            // The processed document joins the first note of the request with the protocol and
            // takes its version from the request.
            TNfeProc TNfe = new TNfeProc();
            var req = new TEnviNFe();
            req = (TEnviNFe)XmlController.CreateObject(reqXML.OuterXml, req);
            TNfe.NFe = req.NFe.FirstOrDefault();
            TNfe.protNFe = protNFe;
            TNfe.versao = req.versao;           

            var xml = XmlController.CreateXmlDoc(TNfe);
            // Statuses 100 and 150 mark the note as authorized. Statuses 110 and 301 to 303 mark
            // it as denied, but still return the XML, key and protocol. Any other status returns
            // only an error.
            switch (protNFe.infProt.cStat)
            {
                case "100":
                case "150":
                    ret.Autorizado = true;
                    ret.CodigoSucesso = protNFe.infProt.cStat;
                    ret.MensagemSucesso = protNFe.infProt.xMotivo;
                    ret.XMLRetornoSucesso = xml;
                    // Removes the "NFe" prefix from the protocol key, so "NFe3519..." becomes
                    // "3519...".
                    ret.ChaveAcesso = protNFe.infProt.chNFe.Replace("NFe", "");
                    ret.DataHoraEmissao = Convert.ToDateTime(TNfe.NFe.infNFe.ide.dhEmi);
                    ret.DataHoraRetornoSucesso = Convert.ToDateTime(protNFe.infProt.dhRecbto);
                    ret.ProtocoloRetorno = protNFe.infProt.nProt;
                    ret.DigestValueRetorno = protNFe.infProt.digVal == null ? null : Util.ToStringFromByteArrayNonAscii(protNFe.infProt.digVal);
                    break;
                case "110":
                case "301":
                case "302":
                case "303":
                    ret.Autorizado = false;
                    ret.Denegada = true;
                    ret.XMLRetornoSucesso = xml;
                    ret.ChaveAcesso = protNFe.infProt.chNFe.Replace("NFe", "");
                    ret.DataHoraEmissao = Convert.ToDateTime(TNfe.NFe.infNFe.ide.dhEmi);
                    ret.DataHoraRetornoSucesso = Convert.ToDateTime(protNFe.infProt.dhRecbto);
                    ret.ProtocoloRetorno = protNFe.infProt.nProt;
                    ret.DigestValueRetorno = protNFe.infProt.digVal == null ? null : Util.ToStringFromByteArrayNonAscii(protNFe.infProt.digVal);
                    ret.ListaErros.Add(new Erro() { Codigo = protNFe.infProt.cStat, Descricao = protNFe.infProt.xMotivo });
                    break;
                // Unknown protocol statuses return no XML or key, only the status code and reason
                // as an error.
                default:
                    ret.Autorizado = false;
                    ret.ListaErros.Add(new Erro() { Codigo = protNFe.infProt.cStat, Descricao = protNFe.infProt.xMotivo });
                    break;
            }
            return ret;
        }
    }
}
