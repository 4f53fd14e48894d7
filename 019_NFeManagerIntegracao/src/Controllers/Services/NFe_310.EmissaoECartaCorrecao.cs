/*
 * Sends NFe authorization requests and correction-letter events through the SEFAZ client and turns
 * the status codes in its replies into RetEventos results. Emission builds the send XML, checks it
 * against the XSD, and submits it to the normal or the contingency endpoint. On receipt status 103
 * the synchronous path polls the receipt, while the asynchronous path returns the receipt number
 * for a later query. Both paths pass 104 answers to TratarRetorno104, which joins the sent NFe
 * with its protocol and classifies it as authorized, denied or rejected. The correction letter
 * builds and signs an envEvento, registers it, and on lot status 128 pairs the sent event with its
 * return. Each public call creates its own NFeController from the shared _config.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using NFeManager.API.Controllers;
using NFeManager.API.Models;
using NFeManager.API.Models.XSD;
using NFeManager.Integracao.Controllers.Services.Abstraction;
using NFeManager.Integracao.Models;
using NFeManager.Integracao.Models.Enums;
using System.Xml;
using NFeManager.Integracao.Utils;
using System.Threading;
using static NFeManager.Integracao.Utils.Util;
using static NFeManager.API.Controllers.XmlController;
using static NFeManager.Integracao.Models.RetBase;

namespace NFeManager.Integracao.Controllers.Services
{
    // NFeController here is 016's SEFAZ client, not this part's facade of the same name.
    using NFeController = NFeManager.API.Controllers.NFeController;
    partial class NFe_310 : NF_Abstracao
    {
        /// <summary>
        /// There are two status levels: the lot cStat must be 128 before the event's own cStat is
        /// read, and only an event cStat of 135 or 136 fills the success fields.
        /// </summary>
        public override RetEventos CartaCorrecao(ReqCartaCorrecao Correcao)
        {
            var _nfeController = new NFeController(_config);
            var soapXML = getXMLCartaCorrecao(Correcao);

            var result = _nfeController.NFe_RegistrarEvento(soapXML);
            var retBase = new RetEventos();

            if (result.cStat == "128")
            {
                TRetEnvEvento retorno = new TRetEnvEvento();
                // Only the first retEvento is read, because getXMLCartaCorrecao always sends a lot
                // holding exactly one event.
                retorno = (TRetEnvEvento)XmlController.CreateObject(result.respXML.OuterXml, retorno);
                var cStat = retorno.retEvento.FirstOrDefault().infEvento.cStat;
                TProcEvento procEvento = new TProcEvento();
                TEnvEvento request = new TEnvEvento();
                // The signed request is parsed back so that procEvento carries exactly the event
                // that was sent, signature included, next to its return.
                request = (TEnvEvento)XmlController.CreateObject(soapXML.OuterXml, request);
                procEvento.evento = request.evento.FirstOrDefault();
                procEvento.retEvento = retorno.retEvento.FirstOrDefault();
                procEvento.versao = request.versao;
                // The serialized procEvento, which holds the request event, its return and the
                // request versao, becomes XMLRetornoSucesso on success.
                var retornoXML = XmlController.CreateXmlDoc(procEvento, true);

                if (cStat == "135" || cStat == "136")
                {
                    retBase.CodigoSucesso = retorno.retEvento.FirstOrDefault().infEvento.cStat;
                    retBase.MensagemSucesso = retorno.retEvento.FirstOrDefault().infEvento.xMotivo;
                    retBase.XMLRetornoSucesso = retornoXML;
                    // The key is stored without the "NFe" text; Replace removes every occurrence,
                    // not only a prefix.
                    retBase.ChaveAcesso = retorno.retEvento.FirstOrDefault().infEvento.chNFe.Replace("NFe", "");
                    retBase.DataHoraRetornoSucesso = Convert.ToDateTime(retorno.retEvento.FirstOrDefault().infEvento.dhRegEvento);
                    retBase.ProtocoloRetorno = retorno.retEvento.FirstOrDefault().infEvento.nProt;
                    retBase.CodigoEvento = retorno.retEvento.FirstOrDefault().infEvento.tpEvento;
                    // nSeqEvento arrives as a string and is converted to int here.
                    retBase.SequenciaEvento = Convert.ToInt32(retorno.retEvento.FirstOrDefault().infEvento.nSeqEvento);
                }
                else
                {
                    retBase.Autorizado = false;
                    retBase.ListaErros.Add(new Erro { Codigo = retorno.retEvento.FirstOrDefault().infEvento.cStat, Descricao = retorno.retEvento.FirstOrDefault().infEvento.xMotivo });
                }
            }
            else
            {
                // Any lot status other than 128 is reported with the lot-level cStat and xMotivo,
                // and no event data is read.
                retBase.Autorizado = false;
                retBase.ListaErros.Add(new Erro { Codigo = result.cStat, Descricao = result.xMotivo });
            }

            return retBase;
        }

        /// <summary>
        /// The envEvento is serialized twice: once without a signature so that infEvento can be
        /// signed by its Id, and again after the signature is attached.
        /// </summary>
        private XmlNode getXMLCartaCorrecao(ReqCartaCorrecao Correcao)
        {

            var chNFe = Correcao.ChaveAcesso;
            // The standard 44-digit access key carries the UF code in digits 0–1 and the issuer
            // CNPJ in digits 6–19, so both are sliced from the key rather than taken from the
            // request.
            var cUF = chNFe.Substring(0, 2);
            var cnpj = chNFe.Substring(6, 14);
            // The same type code goes into both the event Id and tpEvento, so the two always
            // agree.
            var tipo = "110110";
            var versao = "1.00";
            TEnvEvento enviEvento = new TEnvEvento();

            // The lot id is fixed at "1", and each call sends one event per lot.
            enviEvento.idLote = "1";

            enviEvento.versao = versao;
            TEvento evento = new TEvento();
            evento.versao = versao;
            evento.infEvento = new TEventoInfEvento();
            // For sequence 1 the Id is "ID" + "110110" + the 44-digit key + "01". The "00" format
            // pads values below 10 to two digits.
            evento.infEvento.Id = "ID" + tipo + chNFe + Correcao.SequencialEvento.ToString("00");
            // getEnum maps the two-digit UF code from the key to the receiving-organ enum.
            evento.infEvento.cOrgao = (TCOrgaoIBGE)XmlController.getEnum(typeof(TCOrgaoIBGE), cUF);
            evento.infEvento.tpAmb = (TAmb)XmlController.getEnum(typeof(TAmb), _config.tpAmb);
            evento.infEvento.ItemElementName = ItemChoiceType7.CNPJ;
            evento.infEvento.Item = cnpj;
            evento.infEvento.chNFe = chNFe;
            // The "zzz" format appends the local UTC offset, for example "-03:00", to the event
            // time.
            evento.infEvento.dhEvento = DateTime.Now.ToString("yyyy-MM-ddTHH:mm:sszzz");
            evento.infEvento.tpEvento = tipo;
            evento.infEvento.nSeqEvento = Correcao.SequencialEvento.ToString();
            evento.infEvento.verEvento = versao;
            evento.infEvento.detEvento = new TEventoInfEventoDetEvento();

            // This document only serves as a factory for the detEvento attribute and elements.
            // They are attached through Any/AnyAttr and serialized with the object graph.
            XmlDocument doc = new XmlDocument();


            List<XmlElement> detEvento = new List<XmlElement>();
            List<XmlAttribute> atributos = new List<XmlAttribute>();

            XmlAttribute atributo1 = doc.CreateAttribute("versao");
            atributo1.Value = versao;
            atributos.Add(atributo1);


            // The child elements are created in the NFe namespace so they serialize in the same
            // namespace as their parent.
            XmlElement descEvento = doc.CreateElement("descEvento", "http://www.portalfiscal.inf.br/nfe");
            descEvento.InnerText = "Carta de Correcao";

            XmlElement xCorrecao = doc.CreateElement("xCorrecao", "http://www.portalfiscal.inf.br/nfe");
            // Surrounding whitespace is trimmed from the user's correction text.
            xCorrecao.InnerText = Correcao.CartaDeCorrecao.Trim();

            XmlElement xCondUso = doc.CreateElement("xCondUso", "http://www.portalfiscal.inf.br/nfe");
            xCondUso.InnerText = "A Carta de Correcao e disciplinada pelo paragrafo 1o-A do art. 7o do Convenio S/N, de 15 de dezembro de 1970 e pode ser utilizada para regularizacao de erro ocorrido na emissao de documento fiscal, desde que o erro nao esteja relacionado com: I - as variaveis que determinam o valor do imposto tais como: base de calculo, aliquota, diferenca de preco, quantidade, valor da operacao ou da prestacao; II - a correcao de dados cadastrais que implique mudanca do remetente ou do destinatario; III - a data de emissao ou de saida.";

            // The Any array is serialized in list order, so this sequence sets the element order
            // inside detEvento.
            detEvento.Add(descEvento);
            detEvento.Add(xCorrecao);
            detEvento.Add(xCondUso);


            evento.infEvento.detEvento.AnyAttr = atributos.ToArray();
            evento.infEvento.detEvento.Any = detEvento.ToArray();

            enviEvento.evento = (new List<TEvento> { evento }).ToArray();

            // This first, unsigned serialization exists only as input for signing. The "#"+Id
            // reference ties the signature to the infEvento with that Id.
            XmlDocument soap = XmlController.CreateXmlDoc(enviEvento, true);
            var _Tag = "#" + evento.infEvento.Id;
            var _cert = new CertificadoController().getCertificado(_config.Certificado, _config.CertificadoTipo, _config.CertificadoSenha, true);

            // The signed XML's OuterXml is deserialized as a SignatureType and stored on the same
            // evento object.
            evento.Signature = (SignatureType)XmlController.CreateObject((XmlController.AssinarXml(soap, _Tag, _cert).OuterXml), new SignatureType());

            // The array is rebuilt so that the final serialization includes the signed evento.
            enviEvento.evento = new List<TEvento>() { evento }.ToArray();

            return XmlController.CreateXmlDoc(enviEvento, true);
        }

        /// <summary>
        /// EnvioSincrono is passed to the XML builder. In either case this method waits and polls
        /// itself whenever the answer is a receipt (103).
        /// </summary>
        public override RetEventos EmissaoNF(ReqNotaFiscal nf, bool EnvioSincrono = true)
        {

            var nfeController = new NFeController(_config);
            var retBase = new RetEventos();

            XmlNode xmlEnviarNFe = getXmlEnviarNFe(nf, EnvioSincrono);
            retBase.XmlRequisicao = xmlEnviarNFe;
            // Each XSD validation message becomes an Erro holding only a Descricao, and any error
            // at all stops the method before anything is sent.
            ValidarXml(xmlEnviarNFe, LocalXSD + enviNFeXSD).ForEach(erro => retBase.ListaErros.Add(new Erro { Descricao = erro }));

            if (retBase.ListaErros.Count > 0)
            {
                retBase.Autorizado = false;
                return retBase;
            }

            NFeRetornoModel result;

            // The flag keeps the receipt queries on the same endpoint family, normal or
            // contingency, that was used for the send.
            bool isContingencia = false;

            if (nf.TipoEmissao == enumTipoEmissao.Emissao1)
                result = nfeController.NFe_Enviar(xmlEnviarNFe);
            else
            {
                result = nfeController.NFe_EnviarContingencia(xmlEnviarNFe);
                isContingencia = true;
            }

            // Status 103 means the lot was accepted for later processing and the reply carries a
            // receipt number and an average wait, tMed, in seconds.
            if (result.cStat == "103")
            {
                TRetEnviNFe retorno = new TRetEnviNFe();
                retorno = (TRetEnviNFe)XmlController.CreateObject(result.respXML.OuterXml, retorno);
                TRetEnviNFeInfRec infRec = new TRetEnviNFeInfRec();
                infRec = (TRetEnviNFeInfRec)retorno.Item;

                var recibo = infRec.nRec;
                var tMed = Convert.ToInt32(infRec.tMed);
                // The thread blocks for tMed seconds plus 100 ms; for example, tMed = 2 gives 2100
                // ms before the first query.
                System.Threading.Thread.Sleep((tMed * 1000) + 100);

                var respRecibo = ConsultarRecibo(recibo, isContingencia);

                // The receipt-query XML is handed to TratarRetorno104, which falls back to parsing
                // it as a retConsReciNFe.
                if (respRecibo.CodigoSucesso == "104")
                    return TratarRetorno104(xmlEnviarNFe, respRecibo.XMLRetornoSucesso);
                else if (respRecibo.CodigoSucesso == "105")
                {
                    // 105 means processing is still in progress, so the receipt is polled once
                    // more after twice tMed (6000 ms for tMed = 3); only a 104 answer is
                    // interpreted, anything else is reported as an error.
                    Thread.Sleep(tMed * 2000);

                    var respRecibo2 = ConsultarRecibo(recibo, isContingencia);
                    if (respRecibo2.CodigoSucesso == "104")
                        return TratarRetorno104(xmlEnviarNFe, respRecibo2.XMLRetornoSucesso);
                    respRecibo = respRecibo2;
                }

                // This point is reached when neither query answered 104.
                retBase.Autorizado = false;
                // A rejected receipt query already holds its status, reason and XML as errors.
                if (respRecibo.ListaErros.Count > 0)
                {
                    retBase.ListaErros.AddRange(respRecibo.ListaErros);
                    return retBase;
                }
                // The query XML is cut to its first 8100 characters; a 9000-character reply keeps
                // characters 0–8099.
                var xmlStr = respRecibo.XMLRetornoSucesso?.OuterXml;
                if (xmlStr != null && xmlStr.Length > 8100)
                    xmlStr = xmlStr.Substring(0, 8100);

                retBase.ListaErros.Add(new Erro
                {
                    Codigo = respRecibo.CodigoSucesso,
                    Descricao = respRecibo.MensagemSucesso,
                    XMLRetorno = xmlStr
                });
                return retBase;
            }
            else if (result.cStat == "104")
            {
                // A 104 in the send reply itself means the lot was processed at once, and the
                // protocol is the reply's Item.
                return TratarRetorno104(xmlEnviarNFe, result.respXML);
            }
            else
            {
                // Other send statuses are reported with the lot cStat, the lot xMotivo and the
                // reply XML, truncated to 8100 characters as above.
                var xmlStr = result.respXML.OuterXml;
                if (xmlStr != null && xmlStr.Length > 8100)
                    xmlStr = xmlStr.Substring(0, 8100);

                retBase.Autorizado = false;
                retBase.ListaErros.Add(new Erro
                {
                    Codigo = result.cStat,
                    Descricao = result.xMotivo,
                    XMLRetorno = xmlStr
                });
                return retBase;
            }
        }

        /// <summary>
        /// Unlike EmissaoNF, this method never waits or polls. A 103 answer is returned as a
        /// pending receipt that the caller must query later.
        /// </summary>
        public override RetEventos EmissaoNFAssincrono(ReqNotaFiscal nf)
        {
            var nfeController = new NFeController(_config);
            var retBase = new RetEventos();
            // The builder always gets false as the synchronous flag here.
            XmlNode xmlEnviarNFe = getXmlEnviarNFe(nf, false);
            retBase.XmlRequisicao = xmlEnviarNFe;

            ValidarXml(xmlEnviarNFe, LocalXSD + enviNFeXSD).ForEach(erro => retBase.ListaErros.Add(new Erro { Descricao = erro }));

            if (retBase.ListaErros.Count > 0)
            {
                retBase.Autorizado = false;
                return retBase;
            }

            NFeRetornoModel result;

            // As in the synchronous path, only Emissao1 uses the normal endpoint; every other
            // emission type goes to the contingency endpoint.
            if (nf.TipoEmissao == enumTipoEmissao.Emissao1)
                result = nfeController.NFe_Enviar(xmlEnviarNFe);
            else
                result = nfeController.NFe_EnviarContingencia(xmlEnviarNFe);
            if (result.cStat == "103")
            {
                TRetEnviNFe retorno = new TRetEnviNFe();
                retorno = (TRetEnviNFe)XmlController.CreateObject(result.respXML.OuterXml, retorno);
                TRetEnviNFeInfRec infRec = new TRetEnviNFeInfRec();
                infRec = (TRetEnviNFeInfRec)retorno.Item;

                var recibo = infRec.nRec;
                var tMed = Convert.ToInt32(infRec.tMed);

                // Autorizado false together with EhRecibo true marks a pending result, and
                // TempoConsultaAssincrono passes on how many seconds to wait before querying.
                retBase.Autorizado = false;
                retBase.EhRecibo = true;
                retBase.NumeroRecibo = recibo;
                retBase.TempoConsultaAssincrono = tMed;
                retBase.CodigoSucesso = result.cStat;
                retBase.MensagemSucesso = result.xMotivo;
                retBase.XMLRetornoSucesso = result.respXML;
                return retBase;
            }
            else if (result.cStat == "104")
            {
                return TratarRetorno104(xmlEnviarNFe, result.respXML);
            }
            else
            {
                // Unlike the synchronous path, this error carries no reply XML.
                retBase.Autorizado = false;
                retBase.ListaErros.Add(new Erro
                {
                    Codigo = result.cStat,
                    Descricao = result.xMotivo
                });
                return retBase;
            }
        }

        /// <summary>
        /// This accepts either a send reply (retEnviNFe) or a receipt-query reply (retConsReciNFe),
        /// and in both cases it uses only the first protocol.
        /// </summary>
        private RetEventos TratarRetorno104(XmlNode reqXML, XmlNode retornoXML)
        {
            var retNfe = new RetEventos();
            retNfe.XmlRequisicao = reqXML;
            TProtNFe protNFe = new TProtNFe();
            try
            {
                TRetEnviNFe retorno = new TRetEnviNFe();
                retorno = (TRetEnviNFe)XmlController.CreateObject(retornoXML.OuterXml, retorno);
                // If deserializing as retEnviNFe or casting its Item to a protocol throws, the
                // catch parses the same XML as a receipt-query reply instead.
                protNFe = (TProtNFe)retorno.Item;
            }
            catch (Exception)
            {
                TRetConsReciNFe retConsReci = new TRetConsReciNFe();
                retConsReci = (TRetConsReciNFe)XmlController.CreateObject(retornoXML.OuterXml, retConsReci);
                protNFe = retConsReci.protNFe.FirstOrDefault();
            }
            TNfeProc procNFe = new TNfeProc();
            TEnviNFe request = new TEnviNFe();
            // The request is parsed back so that nfeProc pairs the first NFe of the sent lot with
            // its protocol, under the request's versao.
            request = (TEnviNFe)XmlController.CreateObject(reqXML.OuterXml, request);
            procNFe.NFe = request.NFe.FirstOrDefault();
            procNFe.protNFe = protNFe;
            procNFe.versao = request.versao;
            var xml = XmlController.CreateXmlDoc(procNFe, true);

            var cStat = protNFe.infProt.cStat;
            //NENHUM PROBLEMA - SUCESSO
            if (cStat == "100" || cStat == "150")
            {
                retNfe.CodigoSucesso = protNFe.infProt.cStat;
                retNfe.MensagemSucesso = protNFe.infProt.xMotivo;
                retNfe.XMLRetornoSucesso = xml;
                retNfe.ChaveAcesso = protNFe.infProt.chNFe.Replace("NFe", "");
                retNfe.DataHoraEmissao = Convert.ToDateTime(procNFe.NFe.infNFe.ide.dhEmi);
                retNfe.DataHoraRetornoSucesso = Convert.ToDateTime(protNFe.infProt.dhRecbto);
                retNfe.ProtocoloRetorno = protNFe.infProt.nProt;
                retNfe.DigestValueRetorno = Util.ToStringFromByteArrayNonAscii(protNFe.infProt.digVal);
            }
            //USO DENEGADO
            else if (cStat == "110" || cStat == "301" || cStat == "302" || cStat == "303")
            {
                // Denied invoices keep the key, protocol and nfeProc XML like a success, but are
                // flagged Denegada and also carry the status as an error.
                retNfe.Autorizado = false;
                retNfe.Denegada = true;
                retNfe.XMLRetornoSucesso = xml;
                retNfe.ChaveAcesso = protNFe.infProt.chNFe.Replace("NFe", "");
                retNfe.DataHoraEmissao = Convert.ToDateTime(procNFe.NFe.infNFe.ide.dhEmi);
                retNfe.DataHoraRetornoSucesso = Convert.ToDateTime(protNFe.infProt.dhRecbto);
                retNfe.ProtocoloRetorno = protNFe.infProt.nProt;
                retNfe.DigestValueRetorno = Util.ToStringFromByteArrayNonAscii(protNFe.infProt.digVal);
                retNfe.ListaErros.Add(new Erro
                {
                    Codigo = protNFe.infProt.cStat,
                    Descricao = protNFe.infProt.xMotivo
                });
            }
            else //DEMAIS ERROS (PARANDO O ENVIO) - FALHA
            {
                // Every other code is reported only as an error, with no XML or key attached.
                retNfe.Autorizado = false;
                retNfe.ListaErros.Add(new Erro
                {
                    Codigo = protNFe.infProt.cStat,
                    Descricao = protNFe.infProt.xMotivo
                });

            }

            return retNfe;
        }
    }
}
